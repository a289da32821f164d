''' <summary>
''' Dialog that lets the user edit a tree of backslash-separated paths shown in swftvInfo. loadData
''' builds the tree from a list of paths through CreatePath, and SaveAllNode turns it back into one
''' path per leaf via TreeNode.FullPath, so a saved list reloads into the same tree. The node with
''' image index 2 marks the root, which the handlers never rename or remove; nodes with image index
''' 1 are the editable ones. loadData must run before the rename and new-model commands, since they
''' read their prompt text through myPDMStandard.
''' </summary>
Public Class swfModel
    Private myPDMStandard As ePDMGatewayStandard2014.Standard

    Public Function loadData(ByVal _myStandard As ePDMGatewayStandard2014.Standard, ByVal stPath As List(Of String)) As Boolean
        myPDMStandard = _myStandard
        ' With no paths, a lone "$model" root is added; otherwise the first top-level node built
        ' from the paths becomes the root below.
        If stPath.Count = 0 Then
            swftvInfo.Nodes.Add("$model", "$model", 2, 2)
        Else
            For Each elt As String In stPath
                CreatePath(swftvInfo.Nodes, elt)
            Next
        End If
        ' Marks whichever node is first at top level as the root (image 2), so it is protected
        ' from rename and delete even when CreatePath created it with image 1.
        swftvInfo.Nodes(0).SelectedImageIndex = 2
        swftvInfo.Nodes(0).ImageIndex = 2
        swftvInfo.SelectedNode = swftvInfo.Nodes(0)
        swftvInfo.ExpandAll()

        myPDMStandard.mcmyCAD.TraductionsForm(Me, Me, Nothing)
        myPDMStandard.mcmyCAD.TraductionsForm(swfcmsMenu, Me, Nothing)
    End Function

    ''' <summary>
    ''' Walks every top-level node and collects the FullPath of each leaf through GetAllSubNodes.
    ''' For $model with children A (holding B) and C, the result is "$model\A\B" and "$model\C",
    ''' given the default backslash PathSeparator that CreatePath splits on.
    ''' </summary>
    Public Function SaveAllNode() As List(Of String)
        Dim result As New List(Of String)
        If swftvInfo.Nodes Is Nothing Then
            Return Nothing
        End If
        For Each currentNode As TreeNode In swftvInfo.Nodes
            If currentNode.Nodes.Count = 0 Then
                result.Add(currentNode.FullPath)
            Else
                GetAllSubNodes(currentNode, result)
            End If
        Next
        ' A tree holding only the bare root counts as empty, so callers get Nothing instead of a
        ' one-item list.
        If result.Count = 1 AndAlso result(0) = "$model" Then
            Return Nothing
        End If

        Return result
    End Function

    ''' <summary>
    ''' Recursive depth-first helper that appends only leaf paths; a node with children adds nothing
    ''' itself. Any exception is swallowed, leaving the list as collected so far.
    ''' </summary>
    Private Sub GetAllSubNodes(ByRef oParentTreeNode As TreeNode, ByRef clAllNodes As List(Of String))
        Try
            For Each oTreeNode As TreeNode In oParentTreeNode.Nodes
                If oTreeNode.Nodes.Count = 0 Then
                    clAllNodes.Add(oTreeNode.FullPath)
                Else
                    GetAllSubNodes(oTreeNode, clAllNodes)
                End If
            Next
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Consumes one segment per call and recurses on the rest, reusing a child with the same text
    ''' or adding one with image 1. For "$model\A\B" it finds or adds "$model", then "A" under it,
    ''' then "B", and returns the "B" node, so paths sharing a prefix merge into one branch.
    ''' </summary>
    Public Function CreatePath(ByVal nodeList As TreeNodeCollection, ByVal path As String) As TreeNode
        Dim rootNode As TreeNode = Nothing
        Dim currentNode As TreeNode = Nothing
        Dim tmpPath As String = String.Empty
        Dim pos As Integer
        pos = path.IndexOf("\"c)
        If pos = -1 Then
            tmpPath = path
            path = ""
        Else
            tmpPath = path.Substring(0, pos)
            path = path.Substring(pos + 1, path.Length - (pos + 1))
        End If

        currentNode = Nothing
        ' No early exit: if siblings share a text, the last one wins.
        For Each tn As TreeNode In nodeList
            If tn.Text = tmpPath Then
                currentNode = tn
            End If
        Next

        If currentNode Is Nothing Then
            currentNode = New TreeNode(tmpPath, 1, 1)
            nodeList.Add(currentNode)
            rootNode = currentNode
        Else
            rootNode = currentNode
        End If
        If path <> "" Then
            rootNode = CreatePath(currentNode.Nodes, path)
        End If

        Return rootNode
    End Function

    Private Sub swffExportvDoc_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub swfbApply_Click(sender As System.Object, e As System.EventArgs) Handles swfbApply.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub swfbCancel_Click(sender As System.Object, e As System.EventArgs) Handles swfbCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub swftvInfo_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles swftvInfo.KeyDown
        If e.KeyCode = Keys.Delete Then
            Dim elt As TreeNode = swftvInfo.SelectedNode
            ' Only image-1 nodes are deletable; Remove also drops the node's whole subtree.
            If Not elt Is Nothing AndAlso elt.ImageIndex = 1 Then
                elt.Remove()
            End If
        End If
    End Sub

    Private Sub swftvInfo_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles swftvInfo.MouseClick
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' Right-click moves the selection to the node under the cursor so the menu items
                ' act on it; clicking empty space keeps the previous selection.
                Dim elt As TreeNode = swftvInfo.GetNodeAt(e.Location)
                If Not elt Is Nothing Then
                    swftvInfo.SelectedNode = elt
                End If
                If Not swftvInfo.SelectedNode Is Nothing Then
                    If swftvInfo.SelectedNode.ImageIndex = 1 Then
                        swftsmRename.Enabled = True
                        swftsmDelete.Enabled = True
                        swftbmDelete.Enabled = True
                    Else
                        swftsmRename.Enabled = False
                        swftsmDelete.Enabled = False
                        swftbmDelete.Enabled = False
                    End If
                Else
                    swftsmRename.Enabled = False
                    swftsmDelete.Enabled = False
                    swftbmDelete.Enabled = False
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub swftsmRename_Click(sender As System.Object, e As System.EventArgs) Handles swftsmRename.Click
        Dim elt As TreeNode = swftvInfo.SelectedNode
        If Not elt Is Nothing AndAlso elt.ImageIndex = 1 Then
            Dim newName As String = InputBox(myPDMStandard.mcmyCAD.Traduction2("msg243", "", "", "", "", "", ""), myPDMStandard.mcmyCAD.Traduction2("msg255", "", "", "", "", "", ""), elt.Text)
            ' InputBox also returns an empty string when cancelled, so both cases leave the name
            ' unchanged.
            If newName <> "" Then
                ' GetInvalidPathChars does not contain a backslash, so one is added here; a name with
                ' one would split into nested folders on reload.
                newName = System.Text.RegularExpressions.Regex.Replace(newName, "[" + System.Text.RegularExpressions.Regex.Escape(New String(System.IO.Path.GetInvalidPathChars) + "\") + "]", "_")
                ' Two siblings may now share a name; after SaveAllNode and a reload through
                ' CreatePath they merge into one node.
                elt.Text = newName
            End If
        End If
    End Sub

    Private Sub swftsmDelete_Click(sender As System.Object, e As System.EventArgs) Handles swftsmDelete.Click, swftbmDelete.Click
        Dim elt As TreeNode = swftvInfo.SelectedNode
        If Not elt Is Nothing AndAlso elt.ImageIndex = 1 Then
            elt.Remove()
        End If
    End Sub

    Private Sub swfsbCreateNewModel_Click(sender As System.Object, e As System.EventArgs) Handles swfsbCreateNewModel.Click, swftsmNewModel.Click
        Dim elt As TreeNode = swftvInfo.SelectedNode
        If Not elt Is Nothing Then
            Dim newName As String = InputBox(myPDMStandard.mcmyCAD.Traduction2("msg243", "", "", "", "", "", ""), myPDMStandard.mcmyCAD.Traduction2("msg250", "", "", "", "", "", ""), "")
            If newName <> "" Then
                ' Same cleanup as rename, so a typed backslash cannot turn into extra levels when
                ' FullPath is split on reload.
                newName = System.Text.RegularExpressions.Regex.Replace(newName, "[" + System.Text.RegularExpressions.Regex.Escape(New String(System.IO.Path.GetInvalidPathChars) + "\") + "]", "_")
                ' The new node goes under whatever is selected, root included, and is then
                ' selected so a further command nests under it.
                Dim newNode As TreeNode = elt.Nodes.Add(newName, newName, 1, 1)
                elt.ExpandAll()
                swftvInfo.SelectedNode = newNode
            End If
        End If
    End Sub

    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
    End Sub

    Private Sub swftvInfo_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles swftvInfo.AfterSelect
        If Not swftvInfo.SelectedNode Is Nothing Then
            If swftvInfo.SelectedNode.ImageIndex = 2 Then

                ' Only the root disables the toolbar delete; the click handler still requires
                ' image 1 before removing anything.
                swftbmDelete.Enabled = False
            Else
                swftbmDelete.Enabled = True
            End If
            swfsbCreateNewModel.Enabled = True
        Else
            swftbmDelete.Enabled = False
            swfsbCreateNewModel.Enabled = False
        End If
    End Sub
End Class
