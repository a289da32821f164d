' Confirmation form: the constructor stores the text and sets translated captions on two buttons,
' Load shows the text, and each button returns the OK or Cancel stored in its Tag.
Option Strict Off
Option Explicit On
Public Class MessageBoxShow

    Dim stApplicationName As String
    Dim stQuestion As String
    Dim stMessage As String

    Dim mcmyCAD As ePDMGatewayStandard2014.Standard
    Public Sub New(_myCAD As ePDMGatewayStandard2014.Standard, _Message As String, Optional _ApplicationName As String = "")
        InitializeComponent()
        mcmyCAD = _myCAD
        If _ApplicationName = "" Then _ApplicationName = Application.ProductName
        stApplicationName = _ApplicationName
        stMessage = _Message
        ' For "a§b§c" the shown text is "b", the part between the first and second "§", while
        ' stMessage keeps the whole string.
        If _Message.Contains("§") Then
            stQuestion = _Message.Split("§")(1)
        Else
            stQuestion = _Message
        End If
        swfpbIcon.Image = swfilIcons.Images(2)
        swfbButton2.Text = mcmyCAD.mcmyCAD.Traduction("msg253", "", "", "", "", "")
        swfbButton3.Text = mcmyCAD.mcmyCAD.Traduction("msg254", "", "", "", "", "")
        swfbButton2.Tag = System.Windows.Forms.DialogResult.OK
        swfbButton3.Tag = System.Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub swfbButtons_Click(sender As System.Object, e As System.EventArgs) Handles swfbButton2.Click, swfbButton3.Click
        ' Tag is read late-bound, which Option Strict Off allows, and holds the DialogResult set
        ' in the constructor.
        Me.DialogResult = sender.tag
        Me.Close()
    End Sub

    Private Sub MessageBoxShow_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        swflMessage.Text = stQuestion
        Me.Text = stApplicationName
        ' If a result was already set before Load, the form closes at once.
        If Me.DialogResult <> Windows.Forms.DialogResult.None Then Me.Close()
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub
End Class
