''' <summary>
''' The password module's dialog (clmyCAD.CheckPassword). OK closes it only when the typed password
''' matches the one stored, encoded, in the settings as swfTbPasswordTools.Text beside the module's
''' switch swfCbPasswordTools.Checked (product myCADpassport, CheckPassword's default).
''' </summary>
Public Class swfformPassword
    Inherits System.Windows.Forms.Form

    Private ReadOnly mcmyCAD As clmyCAD
    Private ReadOnly stVersion As String
    Private ReadOnly swftbPassword As New TextBox With {.Name = "swftbPassword", .UseSystemPasswordChar = True, .Dock = DockStyle.Top}
    Private ReadOnly swflError As New Label With {.Name = "swflError", .ForeColor = Color.Red, .Dock = DockStyle.Top, .Height = 24}

    Public Sub New(ByVal LibraryVersion As String, ByVal omyCAD As clmyCAD)
        mcmyCAD = omyCAD
        stVersion = LibraryVersion
        Dim swflPassword As New Label With {.Name = "swflPassword", .Text = "Password", .Dock = DockStyle.Top, .Height = 22}
        Dim swfpButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
        Dim swfbCancel As New Button With {.Name = "swfbCancel", .Text = "Cancel", .DialogResult = DialogResult.Cancel}
        ' OK has no DialogResult, so pressing it (or Enter, as AcceptButton) leaves the dialog
        ' open until swfbOK_Click accepts the password; Cancel and Escape close it directly.
        Dim swfbOK As New Button With {.Name = "swfbOK", .Text = "OK"}
        AddHandler swfbOK.Click, AddressOf swfbOK_Click
        swfpButtons.Controls.Add(swfbCancel)
        swfpButtons.Controls.Add(swfbOK)
        ' Docked controls are laid out from the last one added, so this reverse order gives, from
        ' the top: the Password label, the text box, then the error label, with the buttons along
        ' the bottom.
        Controls.Add(swflError)
        Controls.Add(swftbPassword)
        Controls.Add(swflPassword)
        Controls.Add(swfpButtons)
        Name = "swfformPassword"
        Text = Application.ProductName
        AcceptButton = swfbOK
        CancelButton = swfbCancel
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(300, 120)
        Padding = New Padding(8)
    End Sub

    Private Sub swfbOK_Click(sender As Object, e As EventArgs)
        ' LibraryVersion from the constructor selects which version's settings are read.
        Dim stStored As String = mcmyCAD.GetXMLSetting("Settings", "swfTbPasswordTools.Text", "", stVersion, "myCADpassport")
        ' An empty stored value is never decoded and rejects every entry, including an empty one.
        If stStored <> "" AndAlso mcmyCAD.mcStandard.DecodingText(stStored) = swftbPassword.Text Then
            DialogResult = DialogResult.OK
        Else
            ' On a mismatch the dialog stays open, and selecting the typed text lets the user
            ' retype it at once.
            swflError.Text = "Wrong password"
            swftbPassword.SelectAll()
        End If
    End Sub

End Class
