' Shows a modal picker in which the user chooses a node in the swftvInfo tree, returning the
' node's Tag and Text through SelectFolderID and SelectFolderName with a DialogResult of OK.
' loadData must be called before Apply is clicked, because the warning text comes from the stored
' Standard object. Only nodes with image index 1 are accepted. Cancel closes without setting
' either property.
Imports EPDM.Interop.epdm
Public Class fmSelectEspaceDoc

    Private _SelectFolderID As String
    Private _SelectFolderName As String
    Private myPDMStandard As ePDMGatewayStandard2014.Standard

    Public Property SelectFolderID As String
        Get
            Return _SelectFolderID
        End Get
        Set(value As String)
            _SelectFolderID = value
        End Set
    End Property

    Public Property SelectFolderName As String
        Get
            Return _SelectFolderName
        End Get
        Set(value As String)
            _SelectFolderName = value
        End Set
    End Property

    ''' <summary>
    ''' Only stores the shared Standard object and has no Return, so it yields False; if it is
    ''' skipped, myPDMStandard stays Nothing when a warning is shown.
    ''' </summary>
    Public Function loadData(ByVal _myStandard As ePDMGatewayStandard2014.Standard) As Boolean
        myPDMStandard = _myStandard
    End Function

    Private Sub swffExportvDoc_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub swfbApply_Click(sender As Object, e As EventArgs) Handles swfbApply.Click
        Dim swNode As TreeNode

        swNode = swftvInfo.SelectedNode()
        If swNode Is Nothing Then
            MessageBox.Show(myPDMStandard.mcmyCAD.Traduction2("msg240", "", "", "", "", "", ""), "PDM Gateway", MessageBoxButtons.OK)
            Exit Sub
        End If

        ' An unselected tree and any node whose image index is not 1 get the same msg240 warning,
        ' and the dialog stays open.
        If swNode.ImageIndex = 1 Then
            'Folder Model
            Me.SelectFolderID = swNode.Tag()
            Me.SelectFolderName = swNode.Text()
            ' DialogResult is set before Close so the caller's ShowDialog returns OK and can then
            ' read both properties.
            Me.DialogResult = DialogResult.OK
            Close()
        Else
            MessageBox.Show(myPDMStandard.mcmyCAD.Traduction2("msg240", "", "", "", "", "", ""), "PDM Gateway", MessageBoxButtons.OK)
            Exit Sub
        End If



    End Sub

    Private Sub swfbCancel_Click(sender As Object, e As EventArgs) Handles swfbCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub swftvInfo_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles swftvInfo.AfterSelect

    End Sub
End Class
