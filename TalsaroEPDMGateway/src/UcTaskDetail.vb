''' <summary>
''' User control that displays the log text stored on an EPDM task instance.
''' </summary>
Public Class UcTaskDetail

    Private Sub UcTaskDetail_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Public Sub LoadData(ByRef inst As Global.EPDM.Interop.epdm.IEdmTaskInstance)
        swftxtLog.Text = CStr(inst.GetValEx("ePDMGateway-myLog"))
        ' Moves the caret to the start so the log's beginning is shown first.
        swftxtLog.SelectionStart = 0
    End Sub

End Class
