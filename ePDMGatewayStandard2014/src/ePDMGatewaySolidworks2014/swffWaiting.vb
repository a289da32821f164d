Namespace ePDMGatewaySolidworks2014
    ''' <summary>
    ''' Asks the user to start the CAD program. OK means the user says it is started (the caller then
    ''' looks for the process again); Cancel gives up.
    ''' </summary>
    Public Class swffWaiting
        Inherits System.Windows.Forms.Form

        Public Sub New(ByVal stMessage As String)
            Dim swflMessage As New Label With {.Text = stMessage, .Dock = DockStyle.Fill, .Padding = New Padding(10)}
            Dim swfpButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
            Dim swfbCancel As New Button With {.Name = "swfbCancel", .Text = "Cancel", .DialogResult = DialogResult.Cancel}
            Dim swfbOK As New Button With {.Name = "swfbOK", .Text = "OK", .DialogResult = DialogResult.OK}
            swfpButtons.Controls.Add(swfbCancel)
            swfpButtons.Controls.Add(swfbOK)
            Controls.Add(swflMessage)
            Controls.Add(swfpButtons)
            Name = "swffWaiting"
            Text = System.Windows.Forms.Application.ProductName
            AcceptButton = swfbOK
            CancelButton = swfbCancel
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(380, 130)
        End Sub

    End Class
End Namespace
