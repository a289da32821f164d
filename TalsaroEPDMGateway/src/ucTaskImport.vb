' A user control that edits the import settings of a task and writes them back to the task's
' properties. Its configuration object is shared with the caller. LoadData records the command,
' fills the two file-name sub-controls, disables the control and starts a background worker. The
' worker's DoWork hands its whole body to the UI thread through Invoke, which lists the vault
' variables and copies configuration values into the controls. RunWorkerCompleted then decides
' whether to enable the control. Most change handlers write into the configuration as the user
' edits, and StoreData rebuilds the mapping list, serializes the configuration and stores the
' resulting string on the task.
Imports EPDM.Interop.epdm
Imports System.IO
Imports System.ComponentModel
Imports ePDMGatewayStandard2014

Public Class ucTaskImport
    ''' <summary>
    ''' Notre Class ConfigurationManagement
    ''' </summary>
    ''' <remarks></remarks>
    Private rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData)



    'Reference à une variable de type IEdmVault11
    Private _riedmVault As Global.EPDM.Interop.epdm.IEdmVault11

    ''' <summary>
    ''' Type de police utilisé dans l'application
    ''' </summary>
    ''' <remarks></remarks>

    Private _ValidatedFont As Font
    Private _DefautFont As Font


    ''' <summary>
    ''' Property-editing form; the Enter handler closes, disposes and clears it when it is still
    ''' visible.
    ''' </summary>
    Private oFormPropValue As swffModifyProp
    ''' <summary>
    ''' Supplies translation, help, licence type, variable-type lookup and the logging used by every
    ''' catch block here.
    ''' </summary>
    Private ePDMGStandard As ePDMGatewayStandard2014.Standard

    'Commande EdmCmd reçue
    Private _edmCmd As Global.EPDM.Interop.epdm.EdmCmd

    ''' <summary>
    ''' DoWork runs on a pool thread but Invokes straight back to the UI thread, so the worker
    ''' mostly defers loading until after LoadData returns and gives RunWorkerCompleted a place to
    ''' re-enable the control.
    ''' </summary>
    Private WithEvents BackgroundWorker1 As New BackgroundWorker()

    ''' <summary>
    ''' Only the reference is copied, so edits made through rtcmTaskConfigMng.Configuration are seen
    ''' by whoever passed the same object in.
    ''' </summary>
    Public Sub New(ByVal v_riedmVault As Global.EPDM.Interop.epdm.IEdmVault11, ByRef r_rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), ByVal _ePDMGStandard As ePDMGatewayStandard2014.Standard)
        MyBase.New()
        Me.InitializeComponent()
        Me._riedmVault = v_riedmVault
        rtcmTaskConfigMng = r_rtcmTaskConfigMng
        Me.ePDMGStandard = _ePDMGStandard
    End Sub
    Private Sub LoadDataBackground()
        ' RunWorkerAsync throws InvalidOperationException if the worker is already busy;
        ' LoadData's catch then logs it.
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            ' Invoke blocks the worker thread until the UI thread has run this block, and an
            ' exception raised inside comes back out of Invoke to the catch below.
            Me.Invoke(Sub()
            ePDMGStandard.mcmyCAD.TraductionsForm(Me, Me, Me.ToolTip1) 'CAD traduction ADD
            Dim oEdmVarMgr As IEdmVariableMgr5 = _riedmVault
            Dim varloop As IEdmVariable5
            ' Walks the vault's variables with a position cursor until it is null, putting each
            ' name into both the mapping and the search-attribute combo boxes.
            Dim oPos As IEdmPos5 = oEdmVarMgr.GetFirstVariablePosition
            While Not oPos.IsNull
                varloop = oEdmVarMgr.GetNextVariable(oPos)
                swfcbEPDMVar.Items.Add(varloop.Name)
                swfcbIDEPDMVar.Items.Add(varloop.Name)
            End While

            ' Setting control values here raises their change handlers, which write the same
            ' values back into the configuration.
            swfcbReponseFile.Checked = rtcmTaskConfigMng.Configuration.ImportUseReponseFile
            swfgbReponse.Enabled = swfcbReponseFile.Checked
            swfcbReponseApplyXsltArt.Checked = rtcmTaskConfigMng.Configuration.ImportUseXSLTArt
            swfcbReponseApplyXsltBOM.Checked = rtcmTaskConfigMng.Configuration.ImportUseXSLTBOM
            swftxtXSLTImportArticle.Enabled = swfcbReponseApplyXsltArt.Checked
            swftxtXSLTImportArticle.Text = rtcmTaskConfigMng.Configuration.ImportPathXSLTArt
            swftxtXSLTImportBOM.Enabled = swfcbReponseApplyXsltBOM.Checked
            swftxtXSLTImportBOM.Text = rtcmTaskConfigMng.Configuration.ImportPathXSLTBOM
            swfcbUseMappingVariable.Checked = rtcmTaskConfigMng.Configuration.ImportUseListVariables
            swfgbVariable.Enabled = swfcbUseMappingVariable.Checked
            swfcbIDEPDMVar.Text = rtcmTaskConfigMng.Configuration.TaskImport_SearchAttribut
            ' Assigning Text raises swdnupWait_TextChanged, which parses it back into
            ' ImportWaitReponseFile.
            swdnupWait.Text = CStr(rtcmTaskConfigMng.Configuration.ImportWaitReponseFile)
            ' The folder handler stores the path and colours the box only when the directory
            ' exists.
            swftxtCheckFolder.Text = rtcmTaskConfigMng.Configuration.ImportPathCheckFolder
            swflvMapping.Items.Clear()
            Dim ListMapping As List(Of TaskConfigData.ExportData) = rtcmTaskConfigMng.Configuration.ImportListVariables
            ' A Nothing list leaves the mapping view empty; otherwise each entry becomes one row
            ' through AddListMapping.
            If ListMapping IsNot Nothing Then ListMapping.ForEach(AddressOf AddListMapping)
            swfApplyAllConfig.Checked = rtcmTaskConfigMng.Configuration.ImportApplyAllConfiguration
            ' Any value other than API or SQL is shown as API; checking a radio button runs
            ' swfrbAPI_CheckedChanged, which also sets whether the replace option is enabled.
            Select Case (rtcmTaskConfigMng.Configuration.ImportTypeModification)
                Case TaskConfigData.eTypeModificationImport.API
                    swfrbAPI.Checked = True
                Case TaskConfigData.eTypeModificationImport.SQL
                    swfrbSQL.Checked = True
                Case Else
                    swfrbAPI.Checked = True
            End Select
            swfrbReplaceAPI.Checked = rtcmTaskConfigMng.Configuration.Import_CheckInReplace
            ' The four entries are added in a fixed order because their position is the
            ' TaskImport_TypeSearch value; index 2 is the one that shows the attribute combo.
            swfcbIdentifiantArt.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskImportOptions.msg004", "", "", "", "", "", ""))
            swfcbIdentifiantArt.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskImportOptions.msg005", "", "", "", "", "", ""))
            swfcbIdentifiantArt.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskImportOptions.msg005-1", "", "", "", "", "", ""))
            swfcbIdentifiantArt.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskImportOptions.msg005-2", "", "", "", "", "", ""))
            ' An enum value outside 0 to 3 makes SelectedIndex throw ArgumentOutOfRangeException,
            ' which is logged by the catch below.
            swfcbIdentifiantArt.SelectedIndex = CInt(rtcmTaskConfigMng.Configuration.TaskImport_TypeSearch)
                      End Sub)
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in BackgroundWorker1", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' The control is enabled only for the Standard, Pro or Max licence and only when the tool
        ' in use is not Migration; for example a Pro licence with Migration leaves it disabled.
        Select Case ePDMGStandard.mcmyCAD.TypeLicence
            Case clmyCAD.e_TypeLicence.Standard, clmyCAD.e_TypeLicence.Pro, clmyCAD.e_TypeLicence.Max
                Me.Enabled = True
                If (rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Migration) Then
                    Me.Enabled = False
                End If
            Case Else
                Me.Enabled = False
        End Select
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Must run before StoreData; the control stays disabled from here until RunWorkerCompleted
    ''' decides.
    ''' </summary>
    Public Sub LoadData(ByVal r_edmCmd As EdmCmd)
        Try
            _edmCmd = r_edmCmd 'Reprise des données complettes de la commande
            Me.Enabled = False
            ' The file-name sub-controls are loaded synchronously, before the worker starts, so
            ' their values are set even if the background load fails.
            ucfXMLImportFileNameArticle.loadData(_riedmVault, ePDMGStandard, False)
            ucfXMLImportFileNameBOM.loadData(_riedmVault, ePDMGStandard, False)
            ucfXMLImportFileNameArticle.TextValue = rtcmTaskConfigMng.Configuration.ImportNameXMLArticle
            ucfXMLImportFileNameBOM.TextValue = rtcmTaskConfigMng.Configuration.ImportNameXMLBOM
            ' CancelAsync in StoreData throws InvalidOperationException unless cancellation
            ' support is on.
            BackgroundWorker1.WorkerSupportsCancellation = True
            LoadDataBackground()
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in LoadData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' If loading is still running it requests cancellation and returns without saving and without
    ''' cancelling the command.
    ''' </summary>
    Public Sub StoreData(ByVal r_edmCmd As EdmCmd)
        Dim oNewExportVariables As List(Of TaskConfigData.ExportData)
        Try
            If (BackgroundWorker1.IsBusy() = True) Then
                BackgroundWorker1.CancelAsync()
                Return
            End If

            Dim configString As String = ""

            oNewExportVariables = New List(Of TaskConfigData.ExportData)
            If (swflvMapping.Items.Count <> 0) Then
                Dim oExvar As TaskConfigData.ExportData
                ' Each row gives one ExportData: a "*.*" pattern, the row text as the ERP field,
                ' subitem 1 as the PDM variable, then the type code and type name from
                ' GetTypeVariable.
                For Each valoop As ListViewItem In swflvMapping.Items
                    Dim oType2 As Integer
                    ' oType2 is passed to GetTypeVariable, and its value after the call is stored
                    ' as the type code.
                    Dim _TypeVar As String = ePDMGStandard.mcPdm.GetTypeVariable(_riedmVault, valoop.SubItems(1).Text, oType2)
                    oExvar = New TaskConfigData.ExportData("*.*", valoop.Text, valoop.SubItems(1).Text, oType2, _TypeVar, "")
                    oNewExportVariables.Add(oExvar)
                Next
            End If
            rtcmTaskConfigMng.Configuration.ImportNameXMLArticle = ucfXMLImportFileNameArticle.TextValue
            rtcmTaskConfigMng.Configuration.ImportNameXMLBOM = ucfXMLImportFileNameBOM.TextValue
            rtcmTaskConfigMng.Configuration.ImportListVariables = oNewExportVariables
            ' The command's extra object is used as the task's property store.
            Dim msgHandleET As IEdmTaskProperties = r_edmCmd.mpoExtra
            ' On a non-empty string the same text is stored under two keys, for example
            ' "Set-ImportERP" for a task named ImportERP plus the fixed "ePDMGateway-Settings"; an
            ' empty string stores nothing but still counts as success.
            If (rtcmTaskConfigMng.SaveConfigurationToConfigString(configString) = True) Then
                If (configString <> "") Then
                    msgHandleET.SetValEx("Set-" & msgHandleET.TaskName, configString)
                    msgHandleET.SetValEx("ePDMGateway-Settings", configString)
                End If
                Return
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in StoreData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
        ' Reached only when serialization reports failure or an exception occurs, and it cancels
        ' the command.
        r_edmCmd.mbCancel = True
    End Sub

    ''' <summary>
    ''' Fonction qui Load notre collection de la class ExportData
    ''' </summary>
    Private Sub AddListMapping(ByVal edMapping As TaskConfigData.ExportData)
        Try
            ' Image index 0 and the subitem order must match what StoreData reads back: row text
            ' is the ERP field, subitem 1 is the PDM variable.
            With swflvMapping.Items.Add(edMapping.ERPField, 0)
                .SubItems.Add(edMapping.EPDMVar)
            End With
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in AddListMapping", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    'On ferme la fenêtre de modification des propriétés si elle est encore ouverte
    Private Sub ucClassesDefinition_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        Try
            ' Runs whenever this control gains focus, so an open property form cannot stay visible
            ' alongside it.
            If (Not oFormPropValue Is Nothing) Then
                If (oFormPropValue.Visible) Then
                    oFormPropValue.Close()
                    oFormPropValue.Dispose()
                    oFormPropValue = Nothing
                End If
            End If
        Catch ex As Exception
            ' Dropping the reference after a failed close keeps the next Enter from retrying on
            ' the same form.
            oFormPropValue = Nothing
            ePDMGStandard.myCAD_WriteInLog("Error in ucClassesDefinition_Enter", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub swfbAddMapping_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfbAddMapping.Click
        Try
            ' Both fields must be non-empty; duplicate rows are not checked.
            If (swftxtVarErp.Text = "" Or swfcbEPDMVar.Text = "") Then
                MessageBox.Show(ePDMGStandard.mcmyCAD.Traduction("msg005", "", "", "", "", ""), "PDM Gateway", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                With swflvMapping.Items.Add(swftxtVarErp.Text, 0)
                    .SubItems.Add(swfcbEPDMVar.Text)
                End With
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in swfbAddMapping_Click", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub swfcbReponseFile_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles swfcbReponseFile.CheckedChanged
        ' Writes through at once, so the value reaches the configuration even before StoreData
        ' runs.
        rtcmTaskConfigMng.Configuration.ImportUseReponseFile = swfcbReponseFile.Checked
        swfgbReponse.Enabled = swfcbReponseFile.Checked
    End Sub

    Private Sub swfcbReponseApplyXslt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles swfcbReponseApplyXsltArt.CheckedChanged
        rtcmTaskConfigMng.Configuration.ImportUseXSLTArt = swfcbReponseApplyXsltArt.Checked
        swftxtXSLTImportArticle.Enabled = swfcbReponseApplyXsltArt.Checked
    End Sub

    Private Sub swfcbUseMappingVariable_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles swfcbUseMappingVariable.CheckedChanged
        rtcmTaskConfigMng.Configuration.ImportUseListVariables = swfcbUseMappingVariable.Checked
        swfgbVariable.Enabled = swfcbUseMappingVariable.Checked
    End Sub

    Private Sub swdnupWait_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swdnupWait.TextChanged
        ' Val then CInt rounds: "12.6" gives 13; non-numeric text such as "abc" is replaced by the
        ' stored value, which raises this handler again with valid text.
        If (IsNumeric(swdnupWait.Text)) Then
            rtcmTaskConfigMng.Configuration.ImportWaitReponseFile = CInt(Val(swdnupWait.Text))
        Else
            swdnupWait.Text = CStr(rtcmTaskConfigMng.Configuration.ImportWaitReponseFile)
        End If
    End Sub

    ''' <summary>
    ''' Also wired to the BOM box, so a BOM edit re-checks the article path too; a path is stored
    ''' and the box coloured blue only when the file exists, otherwise the earlier path stays in the
    ''' configuration.
    ''' </summary>
    Private Sub swftxtXSLTImport_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swftxtXSLTImportArticle.TextChanged, swftxtXSLTImportBOM.TextChanged
        If (File.Exists(swftxtXSLTImportArticle.Text) = True) Then
            rtcmTaskConfigMng.Configuration.ImportPathXSLTArt = swftxtXSLTImportArticle.Text
            swftxtXSLTImportArticle.Font = _ValidatedFont
            swftxtXSLTImportArticle.ForeColor = Color.Blue
        End If
    End Sub
    Private Sub swftxtXSLTImportBOM_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swftxtXSLTImportBOM.TextChanged
        ' The BOM path is stored only when the file exists.
        If (File.Exists(swftxtXSLTImportBOM.Text) = True) Then
            rtcmTaskConfigMng.Configuration.ImportPathXSLTBOM = swftxtXSLTImportBOM.Text
            swftxtXSLTImportBOM.Font = _ValidatedFont
            swftxtXSLTImportBOM.ForeColor = Color.Blue
        End If
    End Sub
    Private Sub swftxtCheckFolder_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swftxtCheckFolder.TextChanged
        If (Directory.Exists(swftxtCheckFolder.Text) = True) Then
            rtcmTaskConfigMng.Configuration.ImportPathCheckFolder = swftxtCheckFolder.Text
            swftxtCheckFolder.Font = _ValidatedFont
            swftxtCheckFolder.ForeColor = Color.Blue
        End If
    End Sub

    Private Sub swfApplyAllConfig_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles swfApplyAllConfig.CheckedChanged
        rtcmTaskConfigMng.Configuration.ImportApplyAllConfiguration = swfApplyAllConfig.Checked
    End Sub

    ''' <summary>
    ''' Fires for both buttons on each switch; Select Case True takes the first checked button, and
    ''' if neither is checked mid-switch nothing is written.
    ''' </summary>
    Private Sub swfrbAPI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfrbAPI.CheckedChanged, swfrbSQL.CheckedChanged
        Select Case True
            Case swfrbAPI.Checked
                rtcmTaskConfigMng.Configuration.ImportTypeModification = TaskConfigData.eTypeModificationImport.API
            Case swfrbSQL.Checked
                rtcmTaskConfigMng.Configuration.ImportTypeModification = TaskConfigData.eTypeModificationImport.SQL
        End Select
        ' The check-in replace option applies only to the API mode.
        swfrbReplaceAPI.Enabled = swfrbAPI.Checked
    End Sub

    Private Sub swfcbReponseApplyXsltBOM_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles swfcbReponseApplyXsltBOM.CheckedChanged
        rtcmTaskConfigMng.Configuration.ImportUseXSLTBOM = swfcbReponseApplyXsltBOM.Checked
        swftxtXSLTImportBOM.Enabled = swfcbReponseApplyXsltBOM.Checked
    End Sub

    Private Sub tsmiRemove_Click(sender As System.Object, e As System.EventArgs) Handles tsmiRemove.Click
        'on parcours les élément sélectionné et on les supprimés de la liste de selection
        For i As Integer = swflvMapping.SelectedItems.Count - 1 To 0 Step -1
            ' Counting down keeps the index valid, since each removal also drops the item from
            ' SelectedItems.
            swflvMapping.Items.Remove(swflvMapping.SelectedItems(i))
            swflvMapping.Refresh()
        Next
    End Sub

    Private Sub swfgbReponse_EnabledChanged(sender As System.Object, e As System.EventArgs) Handles swfgbReponse.EnabledChanged
        If (swfgbReponse.Enabled = True) Then
            ' The checkbox image follows the group's enabled state.
            swfcbReponseFile.BackgroundImage = My.Resources.TitleBlack
        Else
            swfcbReponseFile.BackgroundImage = My.Resources.TitleEnable
        End If
    End Sub

    Private Sub swflvMapping_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles swflvMapping.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                ' Delete removes the selected rows backwards for the same index reason as
                ' tsmiRemove_Click; Ctrl+A selects every row.
                For i As Integer = swflvMapping.SelectedItems.Count - 1 To 0 Step -1
                    swflvMapping.Items.Remove(swflvMapping.SelectedItems(i))
                    swflvMapping.Refresh()
                Next
            Case Keys.A
                If e.Control Then
                    For Each item As ListViewItem In swflvMapping.Items
                        item.Selected = True
                    Next
                End If
        End Select
    End Sub

    Private Sub ucTaskImport_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub swfpbOptions_Click(sender As System.Object, e As System.EventArgs) Handles swfpbOptions.Click
        ' Tag is read late-bound from the clicked control and passed as the help topic.
        ePDMGStandard.mcmyCAD.ShowHelp(sender.tag, "", Nothing)
    End Sub

    Private Sub swfcbIDEPDMVar_TextChanged(sender As System.Object, e As System.EventArgs) Handles swfcbIDEPDMVar.TextChanged
        ' Any typed text is stored, not only names from the vault list.
        rtcmTaskConfigMng.Configuration.TaskImport_SearchAttribut = swfcbIDEPDMVar.Text
    End Sub

    Private Sub swfcbIdentifiantArt_SelectedIndexChanged_1(sender As System.Object, e As System.EventArgs) Handles swfcbIdentifiantArt.SelectedIndexChanged
        ' The index is cast straight to eTypeSearch, so the list order added in DoWork defines the
        ' mapping; only index 2 shows the attribute combo and its label.
        rtcmTaskConfigMng.Configuration.TaskImport_TypeSearch = CType(swfcbIdentifiantArt.SelectedIndex, TaskConfigData.eTypeSearch)
        Select Case swfcbIdentifiantArt.SelectedIndex
            Case 2
                swfcbIDEPDMVar.Visible = True
                Label2.Visible = True
            Case Else
                swfcbIDEPDMVar.Visible = False
                Label2.Visible = False
        End Select
    End Sub

    Private Sub swfrbReplaceAPI_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles swfrbReplaceAPI.CheckedChanged
        ' Stored as soon as it changes, and StoreData serializes it with the rest of the
        ' configuration.
        rtcmTaskConfigMng.Configuration.Import_CheckInReplace = swfrbReplaceAPI.Checked
    End Sub
End Class
