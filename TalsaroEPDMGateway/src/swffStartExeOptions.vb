Public Class swffStartExeOptions

    Property ePDMGStandard As ePDMGatewayStandard2014.Standard

    Private Sub swfbSelectXSL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfbSelectXSL.Click
        OpenFileDialog.FileName = swftxtPathexe.Text
        ' ePDMGStandard must be set before browsing, since the filter text comes from it.
        OpenFileDialog.Filter = ePDMGStandard.mcmyCAD.Traduction2("ucTaskFormatExport.msg012", "", "", "", "", "", "")
        OpenFileDialog.FilterIndex = 1
        If OpenFileDialog.ShowDialog = DialogResult.OK Then
            swftxtPathexe.Text = OpenFileDialog.FileName
            ' Case-insensitive match on the chosen file name; it replaces any typed arguments,
            ' with the log file beside the program.
            If System.IO.Path.GetFileName(OpenFileDialog.FileName).ToLower = "MicrosoftDynamicsGateway.exe".ToLower Then
                swftxtPathArg.Text = """XMLPath:=$file"" ""LogFile:=" & System.IO.Path.GetDirectoryName(OpenFileDialog.FileName) & "\log.txt"""
            End If
        End If
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub swfbOK_Click(sender As Object, e As EventArgs) Handles swfbOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub swfbCancel_Click(sender As Object, e As EventArgs) Handles swfbCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles swfbExitCode.TextChanged
        ' Val keeps only the leading number, so "12abc" becomes "12"; empty text or a lone minus sign
        ' is left as typed. The text is only reassigned when it differs, with the caret put at the end;
        ' the reassignment raises TextChanged once more, which then settles because the text no longer
        ' changes.
        Dim sValue As String = swfbExitCode.Text
        If sValue = "" OrElse sValue = "-" Then Exit Sub
        Dim sNew As String = CStr(Val(sValue))
        If sNew <> sValue Then
            swfbExitCode.Text = sNew
            swfbExitCode.SelectionStart = sNew.Length
        End If
    End Sub
End Class
