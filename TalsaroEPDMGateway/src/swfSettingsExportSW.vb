''' <summary>
''' Form whose one working handler, shared by three radio buttons' CheckedChanged events, enables
''' the swftbNamedTableBOM text box only while swfrbNamedTableBOM is checked.
''' </summary>
Public Class swfSettingsExportSW

    Private Sub Button_OK_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub swfSettingsExportSW_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub


    Private Sub swfrbFirstTableBOM_CheckedChanged(sender As Object, e As EventArgs) Handles swfrbFirstTableBOM.CheckedChanged, swfrbAllTableBOM.CheckedChanged, swfrbNamedTableBOM.CheckedChanged
        ' Select Case True runs the first branch whose button is checked; if none is checked, the
        ' text box keeps its current Enabled state.
        Select Case True
            Case swfrbFirstTableBOM.Checked
                swftbNamedTableBOM.Enabled = False
            Case swfrbNamedTableBOM.Checked
                swftbNamedTableBOM.Enabled = True
            Case swfrbAllTableBOM.Checked
                swftbNamedTableBOM.Enabled = False
        End Select
    End Sub
End Class
