''' <summary>
''' Status form whose public blCancel flag becomes True in Button1_Click; on load the form places
''' itself in a screen corner.
''' </summary>
Public Class frmStatusMigration
    Public Property blCancel As Boolean

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        blCancel = True

    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim r As Rectangle = Screen.PrimaryScreen.WorkingArea
        ' Subtracting the form's size from WorkingArea's Right and Bottom puts it flush in the
        ' lower-right corner of the primary screen's working area.
        Me.Location = New Point(r.Right - Me.Width, r.Bottom - Me.Height)

    End Sub

    Private Sub swflNumberAll_Click(sender As Object, e As EventArgs) Handles swflNumberAll.Click

    End Sub
End Class
