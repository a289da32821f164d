''' <summary>
''' Dialog that lets the user pick documents by ticking nodes in the swftvListDoc tree, then closes
''' with OK or Cancel so the caller can read the ticks. Toolbar buttons tick or clear every node,
''' and context-menu items do the same for the selected node and everything below it, both through
''' the recursive CheckedAllChild. A right click first selects the node under the mouse, so the
''' context menu acts on that node. The swfcbCheckChild box reuses the toolbar handlers, passing
''' Nothing because they ignore their arguments.
''' </summary>
Public Class swffAddFileArticle

    Private Sub swfbApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfbApply.Click
        ' Setting DialogResult before Close lets the ShowDialog caller tell Apply from Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub swfbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfbCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private blChangeCheck As Boolean

    Private Sub swftvListDoc_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles swftvListDoc.AfterCheck

    End Sub

    ''' <summary>
    ''' Searches depth-first and stops at the first ticked node at any depth below onodeParent, so a
    ''' parent counts as ticked even if only a grandchild is. With no children, or after a swallowed
    ''' exception, the function falls through and returns the Boolean default False.
    ''' </summary>
    Private Function IsChildNodeChecked(ByVal onodeParent As TreeNode) As Boolean

        Try
            For Each onode As TreeNode In onodeParent.Nodes
                If onode.Checked = True Then
                    Return True
                Else
                    If Me.IsChildNodeChecked(onode) = True Then
                        Return True
                    End If
                End If
            Next
            Return False
        Catch ex As Exception
            'Do nothing
        End Try

    End Function

    ''' <summary>
    ''' Walks from onode up to the root, ticking each ancestor exactly when some node beneath it is
    ''' ticked. For example, unticking one leaf while its sibling stays ticked leaves the parent and
    ''' all higher ancestors ticked, while unticking the last ticked leaf clears them all.
    ''' </summary>
    Private Sub CheckedAllParentWithAllUnchecked(ByVal onode As TreeNode)
        Try
            'Get Parent
            Dim onodeParent As TreeNode = onode.Parent

            If onodeParent Is Nothing = False Then
                'This is a child node
                If Me.IsChildNodeChecked(onodeParent) = True Then
                    onodeParent.Checked = True
                Else
                    onodeParent.Checked = False
                End If
                'Check if the parent is itself a child of another parent
                Me.CheckedAllParentWithAllUnchecked(onodeParent)
            End If


        Catch ex As Exception
            'do nothing

        End Try
    End Sub

    ''' <summary>
    ''' Unlike CheckedAllParentWithAllUnchecked, copies blChecked to every ancestor regardless of
    ''' the state of the other children.
    ''' </summary>
    Private Sub CheckedAllParent(ByVal onode As TreeNode, ByVal blChecked As Boolean)
        Try
            'Get Parent
            Dim onodeParent As TreeNode = onode.Parent

            If onodeParent Is Nothing = False Then
                'This is a child node
                onodeParent.Checked = blChecked

                Me.CheckedAllParent(onodeParent, blChecked)
            End If

        Catch ex As Exception
            'do nothing

        End Try
    End Sub


    ''' <summary>
    ''' Changes only descendants, not onode itself, so callers tick the node first. Each assignment
    ''' raises the tree's AfterCheck event, so code placed in that handler would run once per node
    ''' here.
    ''' </summary>
    Private Sub CheckedAllChild(ByVal onode As TreeNode, ByVal blChecked As Boolean)
        Try
            For Each onodeChild As TreeNode In onode.Nodes
                onodeChild.Checked = blChecked
                Me.CheckedAllChild(onodeChild, blChecked)
            Next

        Catch ex As Exception
            'do nothing

        End Try
    End Sub


    Private Sub swftsmAllCheched_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swftsbAllCheched.Click
        Try
            ' Only roots are looped here, and CheckedAllChild covers all deeper levels.
            For Each onode As TreeNode In swftvListDoc.Nodes
                onode.Checked = True
                Me.CheckedAllChild(onode, True)
            Next
        Catch ex As Exception
            'Do nothing
        End Try
    End Sub

    Private Sub swftsbAllUnCheched_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swftsbAllUnCheched.Click
        Try
            For Each onode As TreeNode In swftvListDoc.Nodes
                onode.Checked = False
                CheckedAllChild(onode, False)
            Next
        Catch ex As Exception
            'Do nothing
        End Try
    End Sub

    Private Sub swftsmAllCheched_Click_1(ByVal sender As Object, ByVal e As EventArgs) Handles swftsmAllCheched.Click
        Try
            ' When no node is selected, the menu item does nothing.
            If swftvListDoc.SelectedNode Is Nothing = False Then
                swftvListDoc.SelectedNode.Checked = True
                Me.CheckedAllChild(swftvListDoc.SelectedNode, True)
            End If
        Catch ex As Exception
            'Do nothing
        End Try
    End Sub

    Private Sub swftsmAllUnCheched_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swftsmAllUnCheched.Click
        Try
            If swftvListDoc.SelectedNode Is Nothing = False Then
                swftvListDoc.SelectedNode.Checked = False
                Me.CheckedAllChild(swftvListDoc.SelectedNode, False)
            End If

        Catch ex As Exception
            'Do nothing
        End Try
    End Sub

    Private Sub swftvListDoc_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles swftvListDoc.MouseClick
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' GetNodeAt returns Nothing when the click lands on empty space, leaving the
                ' previous selection in place.
                Dim onode As TreeNode = Me.swftvListDoc.GetNodeAt(e.Location)
                If onode Is Nothing = False Then
                    'Select the node under Mouse
                    Me.swftvListDoc.SelectedNode = onode
                End If
            End If
        Catch ex As Exception
            'Do nothing
        End Try
    End Sub

    Private Sub swffAddFileArticle_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' When the box is cleared every node gets checked. When it is checked, everything is unchecked
    ''' and then only the top-level nodes are checked again, so children start unchecked.
    ''' </summary>
    Private Sub swfcbCheckChild_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbCheckChild.CheckedChanged
        ' sender is typed Object, so Checked is resolved by late binding at run time, which works
        ' only while this handler is wired to a control with a Checked property.
        If Not sender.Checked Then
            Me.swftsmAllCheched_Click(Nothing, Nothing)
        Else
            Me.swftsbAllUnCheched_Click(Nothing, Nothing)

            For Each ochild As TreeNode In swftvListDoc.Nodes
                ochild.Checked = True
            Next
        End If
    End Sub
End Class
