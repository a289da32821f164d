''' <summary>
''' A dialog that hosts the embedded UcExportedVarMgr1 control and closes itself from either button,
''' telling the caller through DialogResult whether the user confirmed or cancelled.
''' </summary>
Public Class swfVarExportSolidWorksASM
    '-----------------------------------------------------------------------------------------------
    Private Sub swfbOK_Click(sender As Object, e As EventArgs) Handles swfbOK.Click
        ' DialogResult is set before Close so that a caller using ShowDialog can tell OK from
        ' Cancel.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub swfbCancel_Click(sender As Object, e As EventArgs) Handles swfbCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub swfVarExportSolidWorksASM_Load(sender As Object, e As EventArgs) Handles Me.Load
    End Sub

    Private Sub swfVarExportSolidWorksASM_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    End Sub

    Private Sub UcExportedVarMgr1_Load(sender As Object, e As EventArgs) Handles UcExportedVarMgr1.Load
        ' Focus goes to the embedded control as soon as it loads, so keyboard input reaches it
        ' first.
        UcExportedVarMgr1.Select()
    End Sub

    '-----------------------------------------------------------------------------------------------
End Class
