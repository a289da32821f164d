''' <summary>
''' Dialog whose OK and Cancel buttons set the matching DialogResult and close it, so a ShowDialog
''' caller learns which was chosen.
''' </summary>
Public Class ufAddVar
  Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
    Me.DialogResult = Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub

  Private Sub Button_Cancel_Click(sender As Object, e As EventArgs) Handles Button_Cancel.Click
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub
  Private Sub ufAddVar_Load(sender As Object, e As EventArgs) Handles MyBase.Load

  End Sub

  Private Sub ufAddVar_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
    ' Runs on Shown, not Load, so the field is added once the form first appears.
    ucfVarInfo.AddField()
  End Sub
End Class
