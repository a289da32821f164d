''' <summary>
''' Dialog that shows a stored value in a larger concatenated-name editor. The three-argument
''' constructor keeps the vault, the standard object and the value. Load passes the first two to the
''' control's loadData, then the value to SetValue, and disables the fourth context-menu item of the
''' name field. Errors raised during Load are written to the standard object's log.
''' </summary>
Public Class swffEnLarge

    Dim EdmVault As Global.EPDM.Interop.epdm.IEdmVault5
    Dim myPDMStandard As ePDMGatewayStandard2014.Standard
    Dim Value As String
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez toute initialisation après l'appel InitializeComponent().

    End Sub

    Public Sub New(ByVal _EdmVault As Global.EPDM.Interop.epdm.IEdmVault5, ByVal _myPDMStandard As ePDMGatewayStandard2014.Standard, ByVal _Value As String)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez toute initialisation après l'appel InitializeComponent().
        EdmVault = _EdmVault
        myPDMStandard = _myPDMStandard
        Value = _Value
    End Sub

    Private Sub swffEnLarge_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            UcConcatFileNameEnLarge.loadData(EdmVault, myPDMStandard, False)
            UcConcatFileNameEnLarge.SetValue(Value)

            'Elargir
            UcConcatFileNameEnLarge.UcConcatValue.swfpDefineName.ContextMenuStrip.Items(3).Enabled = False
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("Error in swffEnLarge_load", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub swfbOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfbOK.Click
        ' Setting DialogResult on a form shown with ShowDialog hides it, so the OK and Cancel
        ' handlers need no Close call.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub swfbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfbCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
