' Provides a task setup page that edits BOM export settings held in a shared
' TaskConfigurationManagement object. LoadData disables the control and starts a BackgroundWorker.
' Its DoWork marshals itself onto the UI thread, fills lists from the vault, copies the
' configuration into the controls, then applies licence-dependent restrictions; RunWorkerCompleted
' then sets which table-settings buttons are enabled. Change handlers keep dependent controls
' enabled or hidden, and the BOM type handler also toggles sibling task setup pages and writes
' NomenclatureType straight into the configuration. StoreData copies the remaining control values
' back, serializes the configuration and stores it on the task, or cancels the command when it
' cannot.
Imports EPDM.Interop.epdm
Imports ePDMGatewayStandard2014.Standard

Public Class ucTaskBOM
    ''' <summary>
    ''' Configuration shared with the caller; the load reads it, and the handlers, the option
    ''' dialogs and StoreData write into it.
    ''' </summary>
    Private rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData)
    ''' <summary>
    ''' Vault used to fetch BOM layouts and to enumerate vault variables for the combo boxes.
    ''' </summary>
    Private _riedmVault As IEdmVault11
    Private ePDMGStandard As ePDMGatewayStandard2014.Standard

    ''' <summary>
    ''' Designer constructor: the vault, configuration manager and ePDMGStandard fields stay
    ''' Nothing, and the load and store code dereferences all of them.
    ''' </summary>
    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub
    ''' <summary>
    ''' Takes the vault, the shared configuration manager and the translation/log/licence helper;
    ''' all three must be set before LoadData or StoreData is called.
    ''' </summary>
    Public Sub New(ByVal v_riedmVault As IEdmVault11, ByRef r_rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), ByVal _ePDMGStandard As ePDMGatewayStandard2014.Standard)
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        _riedmVault = v_riedmVault
        rtcmTaskConfigMng = r_rtcmTaskConfigMng
        ePDMGStandard = _ePDMGStandard
    End Sub

    ''' <summary>
    ''' Worker that drives the deferred load; cancellation support lets StoreData call CancelAsync
    ''' while a load is running.
    ''' </summary>
    Private WithEvents BackgroundWorker1 As New System.ComponentModel.BackgroundWorker With {.WorkerSupportsCancellation = True}

    Private Sub LoadDataBackground()
        BackgroundWorker1.RunWorkerAsync()
    End Sub
    ''' <summary>
    ''' The worker thread cannot touch controls. Once the control's handle exists, InvokeRequired is
    ''' true, so the whole body reruns on the UI thread through Invoke, which blocks the worker
    ''' until it finishes. The outer call then exits and RunWorkerCompleted follows.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            If Me.InvokeRequired Then
                Me.Invoke(New System.ComponentModel.DoWorkEventHandler(AddressOf BackgroundWorker1_DoWork), sender, e)
                Exit Sub
            End If
            ' Applies the translated texts to this control and its tooltips before any values are
            ' filled in.
            ePDMGStandard.mcmyCAD.TraductionsForm(Me, Me, ToolTip1)

            Dim tabBomTemplate() As EdmBomLayout = Nothing
            ' Asks the vault's BOM manager for its layouts; their names become the choices of the
            ' exported BOM combo.
            CType(_riedmVault.CreateUtility(EdmUtility.EdmUtil_BomMgr), IEdmBomMgr).GetBomLayouts(tabBomTemplate)
            tbxExportedNom.Items.Clear()
            For Each BomLayout As EdmBomLayout In tabBomTemplate
                tbxExportedNom.Items.Add(BomLayout.mbsLayoutName)
            Next

            tbxExportedNom.Text = rtcmTaskConfigMng.Configuration.ExportedNomenclature
            ' Only the Calculated type enables the layout combo; any other stored type is shown as
            ' a named BOM with the combo disabled.
            If rtcmTaskConfigMng.Configuration.NomenclatureType = TaskConfigData.eNomenclatureType.Calculated Then
                rbCalculatedNom.Checked = True
                rbNammedNom.Checked = False
                tbxExportedNom.Enabled = True
                tbxExportedNom.Text = rtcmTaskConfigMng.Configuration.ExportedNomenclature
            Else
                rbCalculatedNom.Checked = False
                rbNammedNom.Checked = True
                tbxExportedNom.Enabled = False

            End If

            ' Exactly one of the 3D and 2D export boxes ends up checked: 3D when
            ' ExportSWTableBOM3D is True, otherwise 2D.
            If rtcmTaskConfigMng.Configuration.ExportSWTableBOM3D Then
                cbExport3D.Checked = True
                cbExport2D.Checked = False
            Else
                cbExport3D.Checked = False
                cbExport2D.Checked = True
            End If
            swfcbTopAssembly.Checked = rtcmTaskConfigMng.Configuration.ExportSWParent
            ' The header-variable button is usable only when the top assembly is exported, the
            ' same rule swfcbTopAssembly_CheckedChanged keeps later.
            swfbManageVarHeader.Enabled = swfcbTopAssembly.Checked

            swfcbExportCutList.Checked = rtcmTaskConfigMng.Configuration.ExportCutListFolder
            swfcbConfigOrPerso.Checked = rtcmTaskConfigMng.Configuration.IsConfigOrCustom
            swfNoDefautConfig.Checked = rtcmTaskConfigMng.Configuration.NotExportDefaultConfigIfNotCorresponding

            cbEpdmVar.Items.Clear()

            Dim riedmvar As IEdmVariable5
            Dim riedmVarMgr As IEdmVariableMgr5 = _riedmVault
            Dim riedmVarPos As IEdmPos5
            ' The vault variables are walked with a position cursor: GetNextVariable returns the
            ' current variable and advances the position until IsNull.
            riedmVarPos = riedmVarMgr.GetFirstVariablePosition
            While Not riedmVarPos.IsNull
                riedmvar = riedmVarMgr.GetNextVariable(riedmVarPos)
                cbEpdmVar.Items.Add(riedmvar.Name)
            End While
            tbxExportedConfig.Text = rtcmTaskConfigMng.Configuration.ExportedConfiguration
            If Not rtcmTaskConfigMng.Configuration.ConfigFilter Is Nothing Then
                ' The saved index is applied to the list just enumerated. An index beyond that
                ' list throws, which jumps to the Catch and skips every later step of this first
                ' block.
                cbEpdmVar.SelectedIndex = rtcmTaskConfigMng.Configuration.ConfigFilter.SelectedIndex
                txtFiltreValue.Text = rtcmTaskConfigMng.Configuration.ConfigFilter.FilterValue
            End If
            ' Three-way choice: FiltredConfig and AllConfig are matched explicitly, and any other
            ' stored value selects the named configuration.
            If rtcmTaskConfigMng.Configuration.teExportConfigType = TaskConfigData.eExportConfigType.FiltredConfig Then
                rbFiltredConfig.Checked = True
                rbNammedConfig.Checked = False
                rbAllConfig.Checked = False
            ElseIf rtcmTaskConfigMng.Configuration.teExportConfigType = TaskConfigData.eExportConfigType.AllConfig Then
                rbAllConfig.Checked = True
                rbFiltredConfig.Checked = False
                rbNammedConfig.Checked = False
            Else : rbFiltredConfig.Checked = False
                rbNammedConfig.Checked = True
                rbAllConfig.Checked = False
            End If

            swfcbAskUserConfig.Checked = rtcmTaskConfigMng.Configuration.AskUserConfig
            swfcbErrorIfnoBOM.Checked = rtcmTaskConfigMng.Configuration.SOLIDWORKSBOMErrorIfnoBOM


            ' Hands the stored SOLIDWORKS BOM variables to the embedded list manager, then
            ' replaces its two column headers with translated texts.
            uExportBOM.Initialize(_riedmVault, rtcmTaskConfigMng.Configuration.SWBomVariables, ucExportedVarCutListMgr.enmType.Standard)
            uExportBOM.lvItemsCutList.Columns(0).Text = ePDMGStandard.mcmyCAD.Traduction2("ucTaskBOM.lvItemsCutList.Columns.1.Text", "", "", "", "", "", "")
            uExportBOM.lvItemsCutList.Columns(1).Text = ePDMGStandard.mcmyCAD.Traduction2("ucTaskBOM.lvItemsCutList.Columns.2.Text", "", "", "", "", "", "")

            ' Priority order: ExportAllConfigurations wins over ExportRefBOMArticle, and when
            ' neither is set the article-by-name option is selected.
            If rtcmTaskConfigMng.Configuration.ExportAllConfigurations Then
                swfrbArtRef.Checked = False
                swfrbArtNom.Checked = False
                swfcbAllConfigurations.Checked = True
            ElseIf rtcmTaskConfigMng.Configuration.ExportRefBOMArticle Then
                swfrbArtRef.Checked = True
                swfrbArtNom.Checked = False
                swfcbAllConfigurations.Checked = False
            Else
                swfrbArtRef.Checked = False
                swfrbArtNom.Checked = True
                swfcbAllConfigurations.Checked = False
            End If


            ' When ExportAllArticles is False, the page shows "only task articles".
            If rtcmTaskConfigMng.Configuration.ExportAllArticles Then
                swfbOnlyTaskArticles.Checked = False
                swfbAllArticles.Checked = True
            Else
                swfbOnlyTaskArticles.Checked = True
                swfbAllArticles.Checked = False
            End If


        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in BackgroundWorker1_DoWork", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

        Try

            ' Licence rules run in their own Try, so they still apply when the configuration load
            ' above failed part way.
            Select Case ePDMGStandard.mcmyCAD.TypeLicence
                ' The CadReview licence forces a calculated BOM and a named configuration,
                ' disables filtering, and selects the article-by-reference option regardless of
                ' the stored values.
                Case ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.CadReview
                    Me.Enabled = True
                    rbNammedNom.Enabled = False

                    rbNammedNom.Checked = False
                    rbCalculatedNom.Checked = True


                    rbFiltredConfig.Enabled = False
                    Label7.Enabled = False
                    cbEpdmVar.Enabled = False
                    Label6.Enabled = False
                    txtFiltreValue.Enabled = False

                    rbFiltredConfig.Checked = False
                    rbNammedConfig.Checked = True
                    swfupOptionsConfig.Enabled = True
                    swfrbArtNom.Checked = False
                    swfrbArtRef.Checked = True

                ' For licence values 2 and 3 the control is enabled. With the Migration tool,
                ' panels, the named BOM option and the cut-list box are hidden, and the early exit
                ' skips the two handler calls below.
                Case CType(2, ePDMGatewayStandard2014.clmyCAD.e_TypeLicence), CType(3, ePDMGatewayStandard2014.clmyCAD.e_TypeLicence)
                    Me.Enabled = True
                    If rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Migration Then
                        UserPanel2.Visible = False
                        UserPanel3.Visible = False
                        rbCalculatedNom.Checked = True
                        rbNammedNom.Visible = False
                        swfcbExportCutList.Visible = False
                        Me.Refresh()
                        Exit Sub
                    End If
                ' Any other licence leaves the whole control disabled, as LoadData set it.
                Case Else
                    Me.Enabled = False

            End Select
            ' The handlers are called directly because setting Checked to a value it already had
            ' raises no event, so their enable and visibility rules would otherwise not be applied
            ' to the loaded state.
            rbNammedConfig_CheckedChanged(Nothing, Nothing)
            rbNammedNom_CheckedChanged(Nothing, Nothing)
            Me.Refresh()
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in BackgroundWorker1_DoWork", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)

        End Try
    End Sub
    ''' <summary>
    ''' Runs after DoWork returns. It sets the settings buttons from the export boxes, overriding
    ''' the bSettingsSW3D state that rbNammedNom_CheckedChanged set during the load.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        bSettingsSW3D.Enabled = cbExport3D.Checked
        bSettingsSW2D.Enabled = cbExport2D.Checked
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Task properties kept from LoadData; rbNammedNom_CheckedChanged uses them to reach the other
    ''' setup pages of the same task.
    ''' </summary>
    Dim riedmTaskProperties As IEdmTaskProperties
    ''' <summary>
    ''' The task properties must be stored before the worker starts, because the load calls
    ''' rbNammedNom_CheckedChanged, which reads them.
    ''' </summary>
    Public Sub LoadData(ByVal r_edmCmd As EdmCmd, ByVal _riedmTaskProperties As IEdmTaskProperties)
        Try

            riedmTaskProperties = _riedmTaskProperties
            ' Keeps the page disabled until the licence check in DoWork decides whether to enable
            ' it.
            Me.Enabled = False
            LoadDataBackground()
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in LoadData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the page back into the configuration and onto the task. The command is cancelled
    ''' unless serialization succeeds.
    ''' </summary>
    Public Sub StoreData(ByVal r_edmCmd As EdmCmd)
        ' While a load is still running, it requests cancellation and returns without saving and
        ' without cancelling the command.
        If BackgroundWorker1.IsBusy Then
            BackgroundWorker1.CancelAsync()
            Exit Sub
        End If

        Dim riedmTaskProperty As IEdmTaskProperties
        Dim sSetting As String = ""
        Try
            ' The command's extra object is expected to be the task properties; when it is
            ' Nothing, or the manager is Nothing, execution falls through to the cancel at the
            ' end.
            riedmTaskProperty = r_edmCmd.mpoExtra
            If Not riedmTaskProperty Is Nothing Then
                If Not rtcmTaskConfigMng Is Nothing Then
                    rtcmTaskConfigMng.Configuration.ExportCutListFolder = swfcbExportCutList.Checked
                    rtcmTaskConfigMng.Configuration.ExportedNomenclature = tbxExportedNom.Text
                    rtcmTaskConfigMng.Configuration.ExportRefBOMArticle = swfrbArtRef.Checked
                    rtcmTaskConfigMng.Configuration.IsConfigOrCustom = swfcbConfigOrPerso.Checked
                    rtcmTaskConfigMng.Configuration.NotExportDefaultConfigIfNotCorresponding = swfNoDefautConfig.Checked
                    rtcmTaskConfigMng.Configuration.ExportAllConfigurations = swfcbAllConfigurations.Checked
                    rtcmTaskConfigMng.Configuration.ExportSWParent = swfcbTopAssembly.Checked
                    rtcmTaskConfigMng.Configuration.ExportSWTableBOM3D = cbExport3D.Checked

                    ' The BOM variable list is rebuilt from the embedded manager each time, so
                    ' removed entries do not survive; a Nothing list from the manager stores an
                    ' empty list.
                    rtcmTaskConfigMng.Configuration.SWBomVariables = New List(Of TaskConfigData.ExportData)
                    If Not uExportBOM.ExportedVariables Is Nothing Then
                        rtcmTaskConfigMng.Configuration.SWBomVariables.AddRange(uExportBOM.ExportedVariables)
                    End If
                    ' Only the branch that applies updates its companion value: the filter is
                    ' replaced only for a filtered selection and the configuration name only for a
                    ' named one. The other value keeps what was stored before.
                    If rbFiltredConfig.Checked Then
                        rtcmTaskConfigMng.Configuration.teExportConfigType = TaskConfigData.eExportConfigType.FiltredConfig
                        ' The filter keeps the variable name, the value and the combo index; the
                        ' index is what the load later restores.
                        Dim configfilter As New TaskConfigData.SWConfigFilter(cbEpdmVar.SelectedItem.ToString, txtFiltreValue.Text, cbEpdmVar.SelectedIndex)
                        rtcmTaskConfigMng.Configuration.ConfigFilter = configfilter
                    ElseIf rbAllConfig.Checked Then
                        rtcmTaskConfigMng.Configuration.teExportConfigType = TaskConfigData.eExportConfigType.AllConfig
                    Else
                        rtcmTaskConfigMng.Configuration.teExportConfigType = TaskConfigData.eExportConfigType.NammedConfig
                        rtcmTaskConfigMng.Configuration.ExportedConfiguration = tbxExportedConfig.Text
                    End If

                    rtcmTaskConfigMng.Configuration.AskUserConfig = swfcbAskUserConfig.Checked
                    rtcmTaskConfigMng.Configuration.SOLIDWORKSBOMErrorIfnoBOM = swfcbErrorIfnoBOM.Checked
                    rtcmTaskConfigMng.Configuration.ExportAllArticles = swfbAllArticles.Checked
                    ' On success the setting string is written under the task-specific key and
                    ' under the shared key. An empty string is not written, yet it still counts as
                    ' success and skips the cancel.
                    If rtcmTaskConfigMng.SaveConfigurationToConfigString(sSetting) Then
                        If sSetting <> "" Then
                            riedmTaskProperty.SetValEx("Set-" & riedmTaskProperty.TaskName, sSetting)
                            riedmTaskProperty.SetValEx("ePDMGateway-Settings", sSetting)
                        End If
                        Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in StoreData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
        ' Reached when there are no task properties, no manager, serialization reports failure, or
        ' an exception was logged. Setting mbCancel cancels the command.
        r_edmCmd.mbCancel = True
    End Sub
    ''' <summary>
    ''' Handles both BOM type radios and is also called with Nothing from the load. Select Case True
    ''' runs the first checked branch; with neither checked only the layout combo state changes.
    ''' </summary>
    Private Sub rbNammedNom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbNammedNom.CheckedChanged, rbCalculatedNom.CheckedChanged
        tbxExportedNom.Enabled = rbCalculatedNom.Checked
        Select Case True
            Case rbNammedNom.Checked
                Title1.mcHelpTitle = "BOMSOLIDWORKS"
                swfpbOptions.Tag = "BOMSOLIDWORKS"
                cbExport3D.Enabled = True
                bSettingsSW3D.Enabled = True
                ' The BOM type is written into the configuration as soon as it changes, not in
                ' StoreData.
                rtcmTaskConfigMng.Configuration.NomenclatureType = TaskConfigData.eNomenclatureType.Nammed
                ' Under the CadReview licence the other setup pages and this page's panels are
                ' left untouched.
                If Not ePDMGStandard.mcmyCAD.TypeLicence = ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.CadReview Then
                    Dim Tabtaskpages() As EdmTaskSetupPage = Nothing
                    riedmTaskProperties.GetSetupPages(Tabtaskpages)
                    ' Each page is handled in its own Try so a page whose implementation has no
                    ' matching name member or is not the expected type is skipped instead of
                    ' stopping the loop.
                    For Each Page As EdmTaskSetupPage In Tabtaskpages
                        Try
                            Select Case Page.mpoPageImpl.name
                                Case "ucTaskFilterExport", "ucTaskExportPDF", "ucTaskExportVariable", "ucTaskClassesArticle"
                                    Page.mpoPageImpl.Enabled = False
                                Case "ucTaskFormatExport"
                                    ' The format page is switched to the SOLIDWORKS export mode,
                                    ' hiding its CSV format and BOM level options.
                                    Dim d As Gateway.ucTaskFormatExport = Page.mpoPageImpl
                                    d.isSwExport = True
                                    d.UserPanel3.Visible = False
                                    d.swfpCSVFormat.Visible = False
                                    d.swfgbBomLevel.Visible = False
                            End Select
                        Catch
                        End Try
                    Next
                    UserPanel3.Visible = False
                    UserPanel2.Visible = False
                    swfcbExportCutList.Visible = False
                    ' With the panels hidden, the first panel is stretched to 665 to fill the
                    ' page; the calculated branch sets it back to 100.
                    UserPanel1.Height = 665
                End If
            ' The calculated BOM restores everything the named branch hid or disabled, here and on
            ' the sibling pages.
            Case rbCalculatedNom.Checked
                cbExport3D.Enabled = False
                bSettingsSW3D.Enabled = False
                Title1.mcHelpTitle = "BOM"
                swfpbOptions.Tag = "BOM"
                rtcmTaskConfigMng.Configuration.NomenclatureType = TaskConfigData.eNomenclatureType.Calculated
                tbxExportedNom.Enabled = True
                swfupOptionsConfig.Enabled = True
                rbFiltredConfig.Enabled = True
                cbEpdmVar.Enabled = True
                txtFiltreValue.Enabled = True
                UserPanel1.Height = 100
                UserPanel3.Visible = True
                UserPanel2.Visible = True
                swfcbExportCutList.Visible = True
                ' As in the named branch, sibling pages are only touched when the licence is not
                ' CadReview.
                If Not ePDMGStandard.mcmyCAD.TypeLicence = ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.CadReview Then
                    Dim Tabtaskpages() As EdmTaskSetupPage = Nothing
                    riedmTaskProperties.GetSetupPages(Tabtaskpages)
                    For Each Page As EdmTaskSetupPage In Tabtaskpages
                        Try
                            Select Case Page.mpoPageImpl.name
                                Case "ucTaskFilterExport", "ucTaskExportPDF", "ucTaskClassesArticle", "ucTaskExportVariable"
                                    Page.mpoPageImpl.Enabled = True
                                Case "ucTaskFormatExport"
                                    Dim d As Gateway.ucTaskFormatExport = Page.mpoPageImpl
                                    d.isSwExport = False
                                    d.UserPanel3.Visible = True
                                    d.swfpCSVFormat.Visible = True
                                    d.swfgbBomLevel.Visible = True
                            End Select
                        Catch
                        End Try
                    Next
                End If
        End Select

       
    End Sub

    ''' <summary>
    ''' Called for either of its two radios and directly from the load. When rbAllConfig is chosen
    ''' instead, neither is checked, so both the named text box and the filter controls end up
    ''' disabled.
    ''' </summary>
    Private Sub rbNammedConfig_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbNammedConfig.CheckedChanged, rbFiltredConfig.CheckedChanged
        If rbNammedConfig.Checked Then
            tbxExportedConfig.Enabled = True
        Else
            tbxExportedConfig.Enabled = False
        End If

        If rbFiltredConfig.Checked Then
            cbEpdmVar.Enabled = True

            txtFiltreValue.Enabled = True
        Else
            cbEpdmVar.Enabled = False
        
        txtFiltreValue.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' With only task articles and all configurations both checked, both article options are
    ''' disabled and unchecked, and swfcbAllConfigurations is forced on; otherwise their checked
    ''' states are left as they were. The handler only ever turns swfcbAllConfigurations on, never
    ''' off.
    ''' </summary>
    Private Sub rbAllConfig_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAllConfig.CheckedChanged
        swfrbArtNom.Enabled = swfbOnlyTaskArticles.Checked AndAlso (Not rbAllConfig.Checked)
        swfrbArtRef.Enabled = swfbOnlyTaskArticles.Checked AndAlso (Not rbAllConfig.Checked)
        swfrbArtNom.Checked = (Not swfbOnlyTaskArticles.Checked OrElse Not rbAllConfig.Checked) AndAlso swfrbArtNom.Checked
        swfrbArtRef.Checked = (Not swfbOnlyTaskArticles.Checked OrElse Not rbAllConfig.Checked) AndAlso swfrbArtRef.Checked
        swfcbAllConfigurations.Checked = (swfbOnlyTaskArticles.Checked AndAlso rbAllConfig.Checked) OrElse swfcbAllConfigurations.Checked

    End Sub

    ''' <summary>
    ''' Opens the header-variable dialog for the top assembly and copies its variable list and
    ''' drawing/assembly choice into the configuration only when the user clicks OK.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfbManageVarHeader.Click
        Dim swfVarAssembly As New swfVarExportSolidWorksASM
        ePDMGStandard.mcmyCAD.TraductionsForm(swfVarAssembly, swfVarAssembly, Nothing)

        Dim riedmvar As IEdmVariable5
        Dim SelectedItem As String
        Dim riedmVarMgr As IEdmVariableMgr5
        Dim riedmVarPos As IEdmPos5
        Try
            ' The current combo text is read before the list is cleared and put back after
            ' refilling, so a typed or default value is kept.
            SelectedItem = swfVarAssembly.UcExportedVarMgr1.cbEpdmArticleVar.Text
            riedmVarMgr = _riedmVault
            riedmVarPos = riedmVarMgr.GetFirstVariablePosition
            swfVarAssembly.UcExportedVarMgr1.cbEpdmArticleVar.Items.Clear()
            ' Four special entries precede the vault variables in the article variable list.
            swfVarAssembly.UcExportedVarMgr1.cbEpdmArticleVar.Items.Add("|I#pdmweid|")
            swfVarAssembly.UcExportedVarMgr1.cbEpdmArticleVar.Items.Add("RefCount")
            swfVarAssembly.UcExportedVarMgr1.cbEpdmArticleVar.Items.Add("|H#" & ePDMGStandard.mcmyCAD.Traduction("ucTaskExportVariable.msg018", "", "", "", "", "") & "|")
            swfVarAssembly.UcExportedVarMgr1.cbEpdmArticleVar.Items.Add("|I#Level|")


            While Not riedmVarPos.IsNull
                riedmvar = riedmVarMgr.GetNextVariable(riedmVarPos)
                swfVarAssembly.UcExportedVarMgr1.cbEpdmArticleVar.Items.Add(riedmvar.Name)
            End While
            swfVarAssembly.UcExportedVarMgr1.cbEpdmArticleVar.Text = SelectedItem

            swfVarAssembly.swfrbExportBomSW_DRW.Checked = rtcmTaskConfigMng.Configuration.UseDrawingSWVariables
            ' When the drawing option is not stored, the assembly option is selected so one of the
            ' two is always set.
            If swfVarAssembly.swfrbExportBomSW_DRW.Checked = False Then swfVarAssembly.swfrbExportBomSW_ASM.Checked = True

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in AddVarToList", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
        ' Initialize runs outside the Try, so the dialog still opens with the stored header
        ' variables when the variable enumeration fails.
        swfVarAssembly.UcExportedVarMgr1.Initialize(_riedmVault, ePDMGStandard, rtcmTaskConfigMng, Nothing, Nothing, Nothing, Nothing, Nothing, rtcmTaskConfigMng.Configuration.BOMHeaderSWVariables)
        swfVarAssembly.UcExportedVarMgr1.ShowVarInList(ucExportedVarMgr.enmTypeVar.HeaderSW)
        If swfVarAssembly.ShowDialog() = Windows.Forms.DialogResult.OK Then
            rtcmTaskConfigMng.Configuration.BOMHeaderSWVariables = swfVarAssembly.UcExportedVarMgr1.lstVariablesHeaderSW
            rtcmTaskConfigMng.Configuration.UseDrawingSWVariables = swfVarAssembly.swfrbExportBomSW_DRW.Checked
        End If
    End Sub

    Private Sub swfcbTopAssembly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbTopAssembly.CheckedChanged
        swfbManageVarHeader.Enabled = swfcbTopAssembly.Checked
    End Sub

    Private Sub swfbOnlyTaskArticles_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfbOnlyTaskArticles.CheckedChanged
        ' The article options stay disabled while all configurations is chosen, whatever the
        ' only-task-articles box says.
        swfrbArtNom.Enabled = If(rbAllConfig.Checked, False, swfbOnlyTaskArticles.Checked)
        swfrbArtRef.Enabled = If(rbAllConfig.Checked, False, swfbOnlyTaskArticles.Checked)
        swfcbAllConfigurations.Enabled = swfbOnlyTaskArticles.Checked
        swfNoDefautConfig.Enabled = swfbOnlyTaskArticles.Checked
        swfcbAllVersions.Enabled = swfbOnlyTaskArticles.Checked
        swflAllAricles.Enabled = Not swfbOnlyTaskArticles.Checked

        ' These three lines ignore the only-task-articles box: all configurations clears both
        ' article options and forces swfcbAllConfigurations on.
        swfrbArtNom.Checked = Not rbAllConfig.Checked AndAlso swfrbArtNom.Checked
        swfrbArtRef.Checked = Not rbAllConfig.Checked AndAlso swfrbArtRef.Checked
        swfcbAllConfigurations.Checked = rbAllConfig.Checked OrElse swfcbAllConfigurations.Checked

    End Sub

    Private Sub bSettingsSW3D_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSettingsSW3D.Click
        TableOptions(True)
    End Sub

    Private Sub bSettingsSW2D_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSettingsSW2D.Click
        TableOptions(False)
    End Sub


    ''' <summary>
    ''' Shows the SOLIDWORKS table options dialog; True selects the 3D layout with the change-state
    ''' panel visible at height 320, False hides that panel at height 237.
    ''' </summary>
    Private Sub TableOptions(ByVal bl3D As Boolean)
        Dim dlg As New swfSettingsExportSW
        ePDMGStandard.mcmyCAD.TraductionsForm(dlg, dlg, Nothing)

        ' A None table type is changed to FirstTable and stored in the configuration even when the
        ' dialog is later cancelled.
        If rtcmTaskConfigMng.Configuration.TypeExportSWTableBOM = TaskConfigData.eTypeExportSWTableBOM.None Then rtcmTaskConfigMng.Configuration.TypeExportSWTableBOM = TaskConfigData.eTypeExportSWTableBOM.FirstTable
        Select Case rtcmTaskConfigMng.Configuration.TypeExportSWTableBOM
            Case TaskConfigData.eTypeExportSWTableBOM.FirstTable
                dlg.swfrbFirstTableBOM.Checked = True
                dlg.swftbNamedTableBOM.Enabled = False
                dlg.swfrbAllTableBOM.Checked = False
                dlg.swfrbNamedTableBOM.Checked = False
            ' Only the named-table choice enables and fills the table name box.
            Case TaskConfigData.eTypeExportSWTableBOM.NammedTable
                dlg.swfrbNamedTableBOM.Checked = True
                dlg.swftbNamedTableBOM.Enabled = True
                dlg.swftbNamedTableBOM.Text = rtcmTaskConfigMng.Configuration.NamedTableBOM
                dlg.swfrbFirstTableBOM.Checked = False
                dlg.swfrbAllTableBOM.Checked = False
            Case TaskConfigData.eTypeExportSWTableBOM.AllTable
                dlg.swfrbAllTableBOM.Checked = True
                dlg.swftbNamedTableBOM.Enabled = False
                dlg.swfrbFirstTableBOM.Checked = False
                dlg.swfrbNamedTableBOM.Checked = False
        End Select

        ' True selects "all" in the 3D change-state radios, False selects "header only".
        If rtcmTaskConfigMng.Configuration.ExportSWTableBOM3DAllChangeState Then
            dlg.swfrb3DHeader.Checked = False
            dlg.swfrb3DAll.Checked = True
        Else
            dlg.swfrb3DHeader.Checked = True
            dlg.swfrb3DAll.Checked = False
        End If

        If bl3D Then
            dlg.UserPanel1.Visible = True
            dlg.Height = 320
        Else
            dlg.UserPanel1.Visible = False
            dlg.Height = 237
        End If

        ' Settings change only on OK. Select Case True stores the first checked radio, and the
        ' table name is stored only for the named-table choice.
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Select Case True
                Case dlg.swfrbFirstTableBOM.Checked
                    rtcmTaskConfigMng.Configuration.TypeExportSWTableBOM = TaskConfigData.eTypeExportSWTableBOM.FirstTable

                Case dlg.swfrbNamedTableBOM.Checked
                    rtcmTaskConfigMng.Configuration.TypeExportSWTableBOM = TaskConfigData.eTypeExportSWTableBOM.NammedTable
                    rtcmTaskConfigMng.Configuration.NamedTableBOM = dlg.swftbNamedTableBOM.Text

                Case dlg.swfrbAllTableBOM.Checked
                    rtcmTaskConfigMng.Configuration.TypeExportSWTableBOM = TaskConfigData.eTypeExportSWTableBOM.AllTable
            End Select

            Select Case True
                Case dlg.swfrb3DHeader.Checked
                    rtcmTaskConfigMng.Configuration.ExportSWTableBOM3DAllChangeState = False
                Case dlg.swfrb3DAll.Checked
                    rtcmTaskConfigMng.Configuration.ExportSWTableBOM3DAllChangeState = True
            End Select
        End If
    End Sub

    Private Sub ucTaskBOM_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub


    Private Sub tbxExportedNom_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxExportedNom.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Opens help for the topic held in the clicked picture's Tag; for swfpbOptions,
    ''' rbNammedNom_CheckedChanged sets it to "BOM" or "BOMSOLIDWORKS".
    ''' </summary>
    Private Sub swfpbOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfpbOptions1.Click, swfpbOptions.Click
        ePDMGStandard.mcmyCAD.ShowHelp(sender.tag, "", Nothing)
    End Sub

    ''' <summary>
    ''' Keeps the 2D settings button usable only while 2D export is checked.
    ''' </summary>
    Private Sub cbExport2D_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbExport2D.CheckedChanged
        bSettingsSW2D.Enabled = cbExport2D.Checked

    End Sub

    ''' <summary>
    ''' Keeps the 3D settings button in step with the 3D export box after the load.
    ''' </summary>
    Private Sub cbExport3D_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbExport3D.CheckedChanged
        bSettingsSW3D.Enabled = cbExport3D.Checked
    End Sub
End Class
