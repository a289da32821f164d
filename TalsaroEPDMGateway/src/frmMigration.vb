''' <summary>
''' Shows migration options translated through the Standard passed to the constructor. Two check
''' boxes drive the date picker, the upDate control and the info label. The label shows message
''' msg265 when export-all and the date filter are both checked, and msg264 otherwise. The
''' constructor must set myStandard before Load or the handler reads it.
''' </summary>
Public Class frmMigration
    Dim myStandard As ePDMGatewayStandard2014.Standard
    ''' <summary>
    ''' Both check boxes share this handler, so either toggle re-syncs both enabled states and the
    ''' label together.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles swfcbFilterDate.CheckedChanged, swfExportAll.CheckedChanged
        swfdtpDate.Enabled = swfcbFilterDate.Checked
        upDate.Enabled = swfExportAll.Checked


        If swfExportAll.Checked AndAlso swfcbFilterDate.Checked Then
            swfInfo.Text = myStandard.mcmyCAD.Traduction("msg265", "", "", "", "", "")
        Else
            swfInfo.Text = myStandard.mcmyCAD.Traduction("msg264", "", "", "", "", "")
        End If

    End Sub


    Private Sub frmMigration_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The label gets the same choice as the handler, so it is correct before any box is
        ' toggled.
        swfInfo.Text = myStandard.mcmyCAD.Traduction(If(swfExportAll.Checked AndAlso swfcbFilterDate.Checked, "msg265", "msg264"), "", "", "", "", "")
    End Sub

    Public Sub New(_myStandard As ePDMGatewayStandard2014.Standard)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        myStandard = _myStandard

        myStandard.mcmyCAD.TraductionsForm(Me, Me, Nothing)

    End Sub
End Class
