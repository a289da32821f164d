''' <summary>
''' Asks for configuration-export options in a modal dialog. The caller passes a vault to the
''' constructor, and on load the form fills cbEpdmVar with the name of each variable from that
''' vault's variable manager. OK and Cancel set DialogResult before closing, so the caller can read
''' the choice after ShowDialog. One shared handler enables the configuration text box or the
''' variable and filter-value pair, depending on which radio button is checked.
''' </summary>
Public Class frmAskOptionsConfigExport
    Dim edmVault As Global.EPDM.Interop.epdm.IEdmVault5

    Private Sub swfbOK_Click(sender As Object, e As EventArgs) Handles swfbOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub swfbCancel_Click(sender As Object, e As EventArgs) Handles swfbCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmAskOptionsConfigExport_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim myEdmVar As Global.EPDM.Interop.epdm.IEdmVariable5
        Dim mycfg As Global.EPDM.Interop.epdm.IEdmVariableMgr5 = CType(edmVault, Global.EPDM.Interop.epdm.IEdmVariableMgr5)
        Dim myEdmCfgPos As Global.EPDM.Interop.epdm.IEdmPos5 = mycfg.GetFirstVariablePosition

        ' GetNextVariable advances the position, so the loop ends once it becomes null, and a
        ' vault with no variables leaves the list empty.
        While Not (myEdmCfgPos.IsNull)
            myEdmVar = mycfg.GetNextVariable(myEdmCfgPos)
            cbEpdmVar.Items.Add(myEdmVar.Name)
        End While
    End Sub


    Public Sub New(_edmVault As Global.EPDM.Interop.epdm.IEdmVault5)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        edmVault = _edmVault
    End Sub

    ''' <summary>
    ''' Both radio buttons raise this handler, so each change re-checks both groups, and if neither
    ''' is checked all three inputs are disabled.
    ''' </summary>
    Private Sub rbFiltredConfig_CheckedChanged(sender As Object, e As EventArgs) Handles rbNammedConfig.CheckedChanged, rbFiltredConfig.CheckedChanged

        If rbNammedConfig.Checked = True Then
            tbxExportedConfig.Enabled = True
        Else
            tbxExportedConfig.Enabled = False
        End If

        If rbFiltredConfig.Checked = True Then
            cbEpdmVar.Enabled = True
            txtFiltreValue.Enabled = True
        Else
            cbEpdmVar.Enabled = False
            txtFiltreValue.Enabled = False
        End If
    End Sub
End Class
