' Edits the export-format part of a task configuration: it reads the shared
' TaskConfigurationManagement object into its controls, writes most choices back to that same
' configuration as the user changes them, and serializes the result into the task properties on
' save. The required order is the three-argument constructor, then LoadData, which disables the
' control, fills the variable lists and file-name controls and starts the BackgroundWorker. DoWork
' marshals itself onto the UI thread to fill the combo boxes and restore saved values, and
' RunWorkerCompleted then applies the licence-dependent layout and re-enables the control. The
' blLoad flag keeps the level and start-exe handlers inert until the restore has succeeded.
' StoreData copies the remaining control values and writes the configuration string.
#Region "Imports"

Imports System.IO

Imports EPDM.Interop.epdm
Imports System.Windows.Media
Imports System.ComponentModel

#End Region
Public Class ucTaskFormatExport

#Region "Declarations"

#Region "Module Data"

    ''' <summary>
    ''' Configuration is read during loading and written by StoreData and by most change handlers.
    ''' The parameterless constructor leaves it Nothing, so those handlers need the three-argument
    ''' constructor to have run.
    ''' </summary>
    Private rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData)             'Pointer to the task configuration Manager
    ''' <summary>
    ''' Source of the vault variables listed in LoadData, and the vault passed to
    ''' CheckAndCreateFolder when the exchange folders are created.
    ''' </summary>
    Private _riedmVault As Global.EPDM.Interop.epdm.IEdmVault11
    ''' <summary>
    ''' Set True only at the end of a successful DoWork pass. Until then
    ''' swfrbMonoNiveau_CheckedChanged and cbxStartExe_CheckedChanged do nothing, so restoring the
    ''' saved values neither rewrites MultiNiveau/PartOnly nor opens the start-exe dialog.
    ''' </summary>
    Private blLoad As Boolean
#End Region

#End Region
    ''' <summary>
    ''' Sibling task controls handed over by LoadData. The XSLT and export-variable references are
    ''' tested for Nothing before each use.
    ''' </summary>
    Private spTransformationXSLT As ucTaskTransformationXSLT
    Private spExporterVariable As ucTaskExportVariable

    Private spImport As ucTaskImport

    ''' <summary>
    ''' Provides translations (Traduction2, TraductionsForm), logging, the licence type, help
    ''' display and folder creation for every method here.
    ''' </summary>
    Private ePDMGStandard As ePDMGatewayStandard2014.Standard

    ''' <summary>
    ''' Command kept from LoadData. Its mpoVault feeds the three file-name controls.
    ''' </summary>
    Private _edmCmd As EdmCmd

    ''' <summary>
    ''' Backing field of isSwExport. DoWork also sets it directly for Nammed nomenclature, which
    ''' skips the property setter's visibility logic. rbXML_CheckedChanged reads it to decide
    ''' whether ucfArticleFileName is enabled.
    ''' </summary>
    Private _IsSwExport As Boolean
    ''' <summary>
    ''' Cancellation support exists so that StoreData can call CancelAsync while loading is still
    ''' running. DoWork never checks CancellationPending.
    ''' </summary>
    Private WithEvents BackgroundWorker1 As New BackgroundWorker With {.WorkerSupportsCancellation = True}

    ''' <summary>
    ''' Designer constructor: the manager, vault and standard stay Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Only the reference held in the ByRef parameter is stored, so later edits go to the caller's
    ''' manager object.
    ''' </summary>
    Public Sub New(ByVal v_riedmVault As Global.EPDM.Interop.epdm.IEdmVault11, ByRef r_rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), _ePDMGStandard As ePDMGatewayStandard2014.Standard)
        InitializeComponent()
        Me._riedmVault = v_riedmVault
        Me.rtcmTaskConfigMng = r_rtcmTaskConfigMng
        ePDMGStandard = _ePDMGStandard

    End Sub
    ''' <summary>
    ''' Setting True hides the XML type combo and enables the article file name only when CSV is not
    ''' selected. Setting False shows the combo and always enables the article file name.
    ''' </summary>
    Public Property isSwExport As Boolean
        Get
            Return _IsSwExport
        End Get
        Set(value As Boolean)
            _IsSwExport = value
            If _IsSwExport = True Then
                swfcbTypeXML.Visible = False
                If rbCSV.Checked = True Then
                    ucfArticleFileName.Enabled = False
                Else
                    ucfArticleFileName.Enabled = True
                End If
            Else
                swfcbTypeXML.Visible = True
                ucfArticleFileName.Enabled = True

            End If

        End Set
    End Property

    ''' <summary>
    ''' RunWorkerAsync throws InvalidOperationException if the worker is already busy; LoadData's
    ''' catch logs that case.
    ''' </summary>
    Private Sub LoadDataBackground()

        BackgroundWorker1.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' Raised on a thread-pool thread, so the first pass finds InvokeRequired True, re-runs this
    ''' same method on the UI thread and returns. Invoke blocks until that second pass ends, so the
    ''' worker completes, and RunWorkerCompleted fires, only after the controls are populated.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Control access must happen on the thread that owns the controls.
        If Me.InvokeRequired Then
            Me.Invoke(New DoWorkEventHandler(AddressOf BackgroundWorker1_DoWork), sender, e)
            Return
        End If
        ' Any exception is logged and swallowed. blLoad then stays False, which leaves the level
        ' and start-exe handlers inert.
        Try

            ' Captions and tooltips are translated first, so the combo items added below are not
            ' overwritten.
            ePDMGStandard.mcmyCAD.TraductionsForm(Me, Me, ToolTip1)


            ' Each list is cleared and deselected before its items are re-added, so a reload does
            ' not duplicate the format choices.
            swfcbTypeXML.Items.Clear()
            swfcbTypeXML.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskFormatExport.msg001", "", "", "", "", "", ""))
            swfcbTypeXML.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskFormatExport.msg002", "", "", "", "", "", ""))
            swfcbTypeXML.SelectedIndex = -1

            swfcbTypeCsv.Items.Clear()
            swfcbTypeCsv.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskFormatExport.msg003", "", "", "", "", "", ""))
            swfcbTypeCsv.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskFormatExport.msg004", "", "", "", "", "", ""))
            swfcbTypeCsv.SelectedIndex = -1

            swfcbEncodageCSV.Items.Clear()
            swfcbEncodageCSV.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskFormatExport.msg005", "", "", "", "", "", ""))
            swfcbEncodageCSV.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskFormatExport.msg006", "", "", "", "", "", ""))
            swfcbEncodageCSV.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskFormatExport.msg007", "", "", "", "", "", ""))
            ' Added without translation as the fourth item. FormatEncodage stores the position, 0
            ' to 3, and not the text.
            swfcbEncodageCSV.Items.Add("iso-8859-1")
            swfcbEncodageCSV.SelectedIndex = -1

            ' Stored enum values are used directly as list positions. Assigning SelectedIndex
            ' raises the type handlers, which write the value back. A stored -1 falls back to
            ' index 1 for XML and 0 for CSV; an out-of-range value throws and lands in the catch.
            swfcbTypeXML.SelectedIndex = CType(rtcmTaskConfigMng.Configuration.ExportTypeXml, Integer)
            If swfcbTypeXML.SelectedIndex = -1 Then swfcbTypeXML.SelectedIndex = 1
            swfcbTypeCsv.SelectedIndex = CType(rtcmTaskConfigMng.Configuration.ExportTypeCsv, Integer)
            If swfcbTypeCsv.SelectedIndex = -1 Then swfcbTypeCsv.SelectedIndex = 0
            ' Only enables the combo, and only for index 0. Any other index leaves Enabled as the
            ' designer set it.
            If swfcbTypeCsv.SelectedIndex = 0 Then swfcbTypeCsv.Enabled = True

            swfcbEncodageCSV.SelectedIndex = CType(rtcmTaskConfigMng.Configuration.FormatEncodage, Integer)
            If swfcbEncodageCSV.SelectedIndex = -1 Then swfcbEncodageCSV.SelectedIndex = 0

            ' Two separate assignments, so an ExportMode that is neither XML nor CSV leaves both
            ' radios unchecked. Each change raises rbXML_CheckedChanged, which writes ExportMode
            ' back and refreshes the dependent controls.
            rbXML.Checked = (rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.XML)
            rbCSV.Checked = (rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.CSV)

            ' BOMAsBuilt True selects As-Build; False selects the last-version radio.
            If rtcmTaskConfigMng.Configuration.BOMAsBuilt = True Then
                swfrbLastVersion.Checked = False
                swfrbAsBuild.Checked = True

            Else
                swfrbLastVersion.Checked = True
                swfrbAsBuild.Checked = False
            End If

            tbxExchangePath.Text = rtcmTaskConfigMng.Configuration.ExportDirectory
            cbxMultiFile.Checked = rtcmTaskConfigMng.Configuration.ExportMultiFiles

            swfupNbMax.Value = 1

            ' A stored count of 0 means unset and shows 1000, while 250 shows 250. Values outside
            ' the up-down control's Minimum/Maximum throw and are logged.
            If rtcmTaskConfigMng.Configuration.MigrationXMLCountItem = 0 Then
                swfupNbMax.Value = 1000
            Else
                swfupNbMax.Value = CType(rtcmTaskConfigMng.Configuration.MigrationXMLCountItem, Decimal)
            End If

            swfcbExportInProgress.Checked = rtcmTaskConfigMng.Configuration.MigrationExportXMLInProgress

            ' Semicolon, comma and tab are always offered. A non-empty stored separator is
            ' appended as an extra item and shown; an empty one defaults to ";". Setting Text
            ' raises TextChanged, which writes stSeparateurCSV back.
            swfcbSeparateur.Items.Add(";")
            swfcbSeparateur.Items.Add(",")

            swfcbSeparateur.Items.Add(ControlChars.Tab)

            If rtcmTaskConfigMng.Configuration.stSeparateurCSV = "" Then
                swfcbSeparateur.Text = ";"
            Else
                swfcbSeparateur.Items.Add(rtcmTaskConfigMng.Configuration.stSeparateurCSV)
                swfcbSeparateur.Text = rtcmTaskConfigMng.Configuration.stSeparateurCSV
            End If
            cbxExportHeadLigne.Checked = rtcmTaskConfigMng.Configuration.ExportHeadLine
            ' The two flags map to three radios: MultiNiveau False gives mono-level; True with
            ' PartOnly False gives multi-level; True with PartOnly True gives parts-only.
            ' Multiply-quantity is visible only for multi-level.
            If rtcmTaskConfigMng.Configuration.MultiNiveau = True Then
                If rtcmTaskConfigMng.Configuration.PartOnly = False Then
                    swfrbMonoNiveau.Checked = False
                    swfrbMultiNiveau.Checked = True
                    swfrbPartOnly.Checked = False
                    swfcbMultiplyQuantity.Visible = True
                Else
                    swfrbMonoNiveau.Checked = False
                    swfrbMultiNiveau.Checked = False
                    swfrbPartOnly.Checked = True
                    swfcbMultiplyQuantity.Visible = False
                End If
            Else
                swfrbMonoNiveau.Checked = True
                swfrbMultiNiveau.Checked = False
                swfrbPartOnly.Checked = False
                swfcbMultiplyQuantity.Visible = False
            End If
            swfcbAddToExisting.Checked = rtcmTaskConfigMng.Configuration.AddToExistingFile

            'Cas ou on est dans un export sldworks
            If rtcmTaskConfigMng.Configuration.NomenclatureType = TaskConfigData.eNomenclatureType.Nammed Then
                ' Writes the backing field rather than the property, so only these three panels
                ' are hidden and the setter's article-file and XML-combo logic does not run.
                _IsSwExport = True
                UserPanel3.Visible = False
                swfpCSVFormat.Visible = False
                swfgbBomLevel.Visible = False

            End If
            ' Condition choices. Their position is what SelectedIndex restores from, and StoreData
            ' saves into, Clipper_VariableCondition.
            swfcbEqual.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskFormatExport.Equal", "", "", "", "", "", ""))
            swfcbEqual.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskFormatExport.Diff", "", "", "", "", "", ""))

            cbxStartExe.Checked = rtcmTaskConfigMng.Configuration.MigrationStartExe
            swfcbExportLink.Checked = rtcmTaskConfigMng.Configuration.ExportLink
            swfcbRevisedVersion.Checked = rtcmTaskConfigMng.Configuration.ExportOnlyRevisedVersion
            swfExportOnlyLastVersion.Checked = rtcmTaskConfigMng.Configuration.ExportOnlyLastVersion

            ' With no stored user, the user defaults to "admin" and the password field is cleared.
            ' Otherwise both are copied as stored.
            If rtcmTaskConfigMng.Configuration.MigrationePDMUser Is Nothing Then
                swfePDMUser.Text = "admin"
                swftxtePDMPassword.Text = ""
            Else
                swfePDMUser.Text = rtcmTaskConfigMng.Configuration.MigrationePDMUser
                swftxtePDMPassword.Text = rtcmTaskConfigMng.Configuration.MigrationePDMPassword
            End If

            swfcbMultiplyQuantity.Checked = rtcmTaskConfigMng.Configuration.ApplyQteASMToComponant
            lClipperFab.Checked = rtcmTaskConfigMng.Configuration.Clipper_CheckPiece
            swftxtFabriquerVariable.Text = rtcmTaskConfigMng.Configuration.Clipper_VariablePiece
            swfcbForceRang.Checked = rtcmTaskConfigMng.Configuration.Clipper_ForceRang
            swftxtRangVariable.Text = rtcmTaskConfigMng.Configuration.Clipper_VariableRang
            swftxtFabriquerValue.Text = rtcmTaskConfigMng.Configuration.Clipper_VariablePieceValue
            swfcbEqual.SelectedIndex = rtcmTaskConfigMng.Configuration.Clipper_VariableCondition
            swfvVarPoidsClipper.Text = rtcmTaskConfigMng.Configuration.Clipper_VarQTEPoidsBrut
            ' The Clipper panels are shown only for CSV with CSV type index 1 and multi-level. The
            ' same test appears in swfcbTypeCsv_SelectedIndexChanged and in case 1 of the level
            ' handler, so change all three together.
            If rbCSV.Checked AndAlso swfcbTypeCsv.SelectedIndex = 1 AndAlso swfrbMultiNiveau.Checked Then
                swptlpClipperFab.Visible = True
                swflpRang.Visible = True
                swfcbAddToExisting.Visible = False
                cbxExportHeadLigne.Visible = False
            Else
                swptlpClipperFab.Visible = False
                swflpRang.Visible = False
            End If

            ' Reached only when every restore step succeeded. From here on, radio and checkbox
            ' changes are treated as user edits.
            blLoad = True
        Catch ex As Exception

            ePDMGStandard.myCAD_WriteInLog("Error in BackgroundWorker1", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

    End Sub
    ''' <summary>
    ''' Runs on the UI thread after DoWork. LoadData left the control disabled, and only the licence
    ''' branches below that set Enabled True make it usable; any other licence keeps it disabled.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Try

            Select Case ePDMGStandard.mcmyCAD.TypeLicence
                ' Migration licence: XML is forced, CSV cannot be selected, and the CSV format
                ' panel is disabled.
                Case ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.e_migration
                    Me.Enabled = True
                    rbXML.Checked = True
                    rbCSV.Checked = False
                    Me.swfpCSVFormat.Enabled = False
                    ' Direct call to refresh the CSV-dependent controls after forcing XML. With
                    ' CSV unchecked it re-enables the BOM level group and hides the header-line
                    ' option.
                    swfcbTypeCsv_SelectedIndexChanged(Nothing, Nothing)
                    rbCSV.Enabled = False
                Case ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.e_migration_Solidworks, ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.e_complete

                    ' Migration tool under these licences: XML only, mono-level, with the level
                    ' and CSV panels hidden and the folder file-name field shown.
                    If rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Migration Then
                        Me.Label7.Visible = False

                        rbXML.Checked = True

                        ' The configuration is written here as well as the radio, because
                        ' rbXML_CheckedChanged only writes ExportMode when the checked state
                        ' actually changes. The level radios are not updated to match MultiNiveau
                        ' False.
                        rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.XML
                        rtcmTaskConfigMng.Configuration.MultiNiveau = False
                        Me.UserPanel1.Visible = False
                        ' The name/path panel is moved into the place of the hidden UserPanel1 and
                        ' grown to 600 pixels high. The path box and its label are placed at fixed
                        ' y positions 134 and 141.
                        Me.upNamePathFile.Location = Me.UserPanel1.Location

                        Me.UserPanel3.Visible = False
                        Me.Enabled = True
                        Me.swflNameFolder.Visible = True
                        Me.ucfFolderFileName.Visible = True
                        upNamePathFile.Size = New Size(upNamePathFile.Width, 600)
                        Me.tbxExchangePath.Location = New Point(tbxExchangePath.Location.X, 134)
                        Me.swflPathFile.Location = New Point(swflPathFile.Location.X, 141)

                        Me.swfcbTypeXML.Visible = False
                    Else
                        ' Non-migration tools keep the compact 210-pixel layout and the CSV panel
                        ' enabled.
                        upNamePathFile.Size = New Size(upNamePathFile.Width, 210)
                        Me.swfpCSVFormat.Enabled = True
                        Me.Enabled = True
                    End If
                Case Else
                    Me.Enabled = False


            End Select

            Me.Refresh()
            ' Re-syncs the Clipper field states with their checkboxes. Assigning an unchanged
            ' Checked value raises no CheckedChanged event, so the handlers may never have run.
            Me.swftxtFabriquerVariable.Enabled = Me.lClipperFab.Checked
            Me.swftxtRangVariable.Enabled = Me.swfcbForceRang.Checked
            Me.swftxtFabriquerValue.Enabled = Me.lClipperFab.Checked
            Me.swfcbEqual.Enabled = Me.lClipperFab.Checked
            Me.swftxtRangVariable.Enabled = Me.swfcbForceRang.Checked
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in BackgroundWorker1_RunWorkerCompleted", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

    End Sub

    ''' <summary>
    ''' Initialise l'apparence des boutons et des checkbox dans le composant utilisateur
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadData(ByVal r_edmCmd As EdmCmd, Optional ByVal _TransformationXSLT As ucTaskTransformationXSLT = Nothing, Optional ByVal _Import As ucTaskImport = Nothing, Optional ByVal _ExporterVariable As ucTaskExportVariable = Nothing)
        ' The control stays disabled until RunWorkerCompleted decides from the licence. The
        ' sibling references are taken only on the first call that supplies them; later calls keep
        ' the first ones.
        Try
            Me.Enabled = False


            If spTransformationXSLT Is Nothing Then
                spTransformationXSLT = _TransformationXSLT
            End If

            If spImport Is Nothing Then
                spImport = _Import
            End If

            If spExporterVariable Is Nothing Then
                spExporterVariable = _ExporterVariable
            End If

            _edmCmd = r_edmCmd
            ' The file-name controls use the command's vault, not the one given to the
            ' constructor.
            ucfArticleFileName.loadData(_edmCmd.mpoVault, ePDMGStandard, True)
            ucfBomFileName.loadData(_edmCmd.mpoVault, ePDMGStandard, True)

            ucfFolderFileName.loadData(_edmCmd.mpoVault, ePDMGStandard, True)
            Dim oVariable As IEdmVariable5
            Dim oVaultms As IEdmVariableMgr5
            ' The vault is used through its variable-manager interface. Positions are walked until
            ' IsNull, and each variable name is offered in the three Clipper variable combos.
            oVaultms = _riedmVault
            Dim oVariableList As IEdmPos5
            oVariableList = oVaultms.GetFirstVariablePosition
            While oVariableList.IsNull = False
                oVariable = oVaultms.GetNextVariable(oVariableList)
                swftxtFabriquerVariable.Items.Add(oVariable.Name)
                swftxtRangVariable.Items.Add(oVariable.Name)
                swfvVarPoidsClipper.Items.Add(oVariable.Name)
            End While

            ' A Nothing FolderFileName is shown as an empty string.
            ucfArticleFileName.TextValue = rtcmTaskConfigMng.Configuration.ArticleFileName

            ucfBomFileName.TextValue = rtcmTaskConfigMng.Configuration.BomFileName

            If rtcmTaskConfigMng.Configuration.FolderFileName Is Nothing Then
                ucfFolderFileName.TextValue = ""
            Else
                ucfFolderFileName.TextValue = rtcmTaskConfigMng.Configuration.FolderFileName
            End If

            ' The brut panel follows the stored flag only here. Multiply-quantity and the Clipper
            ' panel start hidden until DoWork decides from the restored level and format.
            swfcbAddBrutClipper.Checked = rtcmTaskConfigMng.Configuration.Clipper_AddBrut
            Me.swfpBrutClipper.Visible = swfcbAddBrutClipper.Checked
            swfcbMultiplyQuantity.Visible = False
            swptlpClipperFab.Visible = False

            ' Started last, after the synchronous setup, so DoWork sees the file-name controls
            ' already filled.
            LoadDataBackground()
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in LoadData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)

        End Try

    End Sub

    ''' <summary>
    ''' Met a jour les données métier dans la configuration de la tâche
    ''' </summary>
    ''' <param name="r_edmCmd"></param>
    ''' <remarks></remarks>
    Public Sub StoreData(ByVal r_edmCmd As EdmCmd)
        ' Saves the settings into the task properties. A busy worker is cancelled and the method
        ' returns with nothing saved and mbCancel untouched. On success the configuration string
        ' is written under two keys and the method returns early. Every other path ends by setting
        ' mbCancel: task properties missing, manager missing, serialization returning False, or an
        ' exception.
        Dim poTaskProperties As IEdmTaskProperties
        Dim stTaskConfigString As String = ""

        Try
            If Me.BackgroundWorker1.IsBusy Then
                Me.BackgroundWorker1.CancelAsync()
                Exit Sub
            End If
            ' CreateFolderExchange logs its own errors. This empty catch only keeps folder
            ' creation from stopping the save.
            Try
                CreateFolderExchange()
            Catch
            End Try
            ' CType throws InvalidCastException if mpoExtra does not implement IEdmTaskProperties;
            ' the outer catch logs it and the save is cancelled.
            poTaskProperties = CType(r_edmCmd.mpoExtra, IEdmTaskProperties)
            If Not poTaskProperties Is Nothing Then
                If Not rtcmTaskConfigMng Is Nothing Then

                    ' Copies only the values that no change handler has already written. Mode,
                    ' types, encoding, separator, levels, multi-file, header line and
                    ' add-to-existing are written to the configuration as they change.
                    rtcmTaskConfigMng.Configuration.ExportLink = swfcbExportLink.Checked
                    rtcmTaskConfigMng.Configuration.ArticleFileName = ucfArticleFileName.TextValue

                    rtcmTaskConfigMng.Configuration.ExportDirectory = tbxExchangePath.Text

                    rtcmTaskConfigMng.Configuration.BomFileName = ucfBomFileName.TextValue
                    rtcmTaskConfigMng.Configuration.FolderFileName = ucfFolderFileName.TextValue

                    ' A list with nothing selected stores -1, which DoWork turns back into the
                    ' default index on the next load.
                    rtcmTaskConfigMng.Configuration.ExportTypeXml = swfcbTypeXML.SelectedIndex
                    rtcmTaskConfigMng.Configuration.ExportTypeCsv = swfcbTypeCsv.SelectedIndex
                    ' The up-down value is converted to a whole count. The next load shows 1000
                    ' only when the stored value is 0.
                    rtcmTaskConfigMng.Configuration.MigrationXMLCountItem = Convert.ToInt32(swfupNbMax.Value)
                    rtcmTaskConfigMng.Configuration.MigrationExportXMLInProgress = swfcbExportInProgress.Checked
                    rtcmTaskConfigMng.Configuration.MigrationStartExe = cbxStartExe.Checked
                    rtcmTaskConfigMng.Configuration.ExportOnlyRevisedVersion = swfcbRevisedVersion.Checked
                    rtcmTaskConfigMng.Configuration.ExportOnlyLastVersion = swfExportOnlyLastVersion.Checked

                    rtcmTaskConfigMng.Configuration.MigrationePDMUser = swfePDMUser.Text
                    rtcmTaskConfigMng.Configuration.MigrationePDMPassword = swftxtePDMPassword.Text


                    rtcmTaskConfigMng.Configuration.BOMAsBuilt = swfrbAsBuild.Checked
                    rtcmTaskConfigMng.Configuration.ApplyQteASMToComponant = swfcbMultiplyQuantity.Checked
                    rtcmTaskConfigMng.Configuration.Clipper_CheckPiece = lClipperFab.Checked
                    rtcmTaskConfigMng.Configuration.Clipper_VariablePiece = swftxtFabriquerVariable.Text
                    rtcmTaskConfigMng.Configuration.Clipper_ForceRang = swfcbForceRang.Checked
                    rtcmTaskConfigMng.Configuration.Clipper_VariableRang = swftxtRangVariable.Text
                    rtcmTaskConfigMng.Configuration.Clipper_VariablePieceValue = swftxtFabriquerValue.Text
                    ' The condition position is stored as the enum value; no selection stores -1.
                    rtcmTaskConfigMng.Configuration.Clipper_VariableCondition = CType(swfcbEqual.SelectedIndex, TaskConfigData.enconditionVar)
                    rtcmTaskConfigMng.Configuration.Clipper_AddBrut = swfcbAddBrutClipper.Checked
                    rtcmTaskConfigMng.Configuration.Clipper_VarQTEPoidsBrut = swfvVarPoidsClipper.Text

                    ' An empty serialized string is not written but still counts as success, so
                    ' the save is not cancelled.
                    If Me.rtcmTaskConfigMng.SaveConfigurationToConfigString(stTaskConfigString) = True Then
                        If stTaskConfigString <> "" Then
                            'Initialisation de la configuration de la tâche
                            poTaskProperties.SetValEx("Set-" & poTaskProperties.TaskName, stTaskConfigString)
                            poTaskProperties.SetValEx("ePDMGateway-Settings", stTaskConfigString)
                        End If
                        Exit Sub
                    End If
                End If
            End If

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in StoreData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
        ' Cancels the host command, so a failed save does not close as if it had succeeded.
        r_edmCmd.mbCancel = True

    End Sub

    ''' <summary>
    ''' Multi-file output forbids appending to an existing file, so append is disabled and cleared.
    ''' Without multi-file, append is allowed for XML and for CSV type index 0 only.
    ''' </summary>
    Private Sub cbxMultiFile_CheckedChanged(sender As Object, e As EventArgs) Handles cbxMultiFile.CheckedChanged
        Try
            rtcmTaskConfigMng.Configuration.ExportMultiFiles = Me.cbxMultiFile.Checked
            If cbxMultiFile.Checked Then
                swfcbAddToExisting.Enabled = False
                swfcbAddToExisting.Checked = False
            Else
                If rbXML.Checked Then
                    swfcbAddToExisting.Enabled = True
                Else
                    If rbCSV.Checked AndAlso swfcbTypeCsv.SelectedIndex = 0 Then
                        swfcbAddToExisting.Enabled = True
                    Else
                        swfcbAddToExisting.Enabled = False
                        swfcbAddToExisting.Checked = False
                    End If
                End If
            End If

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in cbxMultiFile_CheckedChanged", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Written immediately; StoreData does not copy this flag again.
    ''' </summary>
    Private Sub cbxExportHeadLigne_CheckedChanged(sender As Object, e As EventArgs) Handles cbxExportHeadLigne.CheckedChanged
        rtcmTaskConfigMng.Configuration.ExportHeadLine = Me.cbxExportHeadLigne.Checked
    End Sub

    ''' <summary>
    ''' For a non-empty exchange path, ensures its four subfolders. For example, "D:\Exchange" gives
    ''' "D:\Exchange\EPDM", "D:\Exchange\ERP", "D:\Exchange\Logs" and "D:\Exchange\Archives". An
    ''' empty path creates nothing, and an invalid one throws inside the try and is logged.
    ''' </summary>
    Private Sub CreateFolderExchange()
        Try
            Dim InPath As String
            Dim OUTPath As String
            Dim LogsPath As String
            Dim ArchivesPath As String
            If Not Me.tbxExchangePath.Text = "" Then

                InPath = Path.Combine(tbxExchangePath.Text, "EPDM")
                OUTPath = Path.Combine(tbxExchangePath.Text, "ERP")
                LogsPath = Path.Combine(tbxExchangePath.Text, "Logs")
                ArchivesPath = Path.Combine(tbxExchangePath.Text, "Archives")


                ePDMGStandard.mcPdm.CheckAndCreateFolder(InPath, _riedmVault)



                ePDMGStandard.mcPdm.CheckAndCreateFolder(OUTPath, _riedmVault)
                ePDMGStandard.mcPdm.CheckAndCreateFolder(LogsPath, _riedmVault)
                ePDMGStandard.mcPdm.CheckAndCreateFolder(ArchivesPath, _riedmVault)


            End If


        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in CreateFolderExchange", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub


    ''' <summary>
    ''' Shared by both radios and driven by their current state, not by the sender. A switch raises
    ''' it twice, and both passes produce the same result. The link and Clipper controls are hidden
    ''' first, so if neither radio is checked, only that hiding happens.
    ''' </summary>
    Private Sub rbXML_CheckedChanged(sender As Object, e As EventArgs) Handles rbCSV.CheckedChanged, rbXML.CheckedChanged
        Try
            swfcbExportLink.Visible = False
            ucExportLink.Visible = False

            swptlpClipperFab.Visible = False
            swflpRang.Visible = False
            If rbXML.Checked Then

                rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.XML

                ' XML mode uses the generic multi/mono captions and offers parts-only, but never
                ' the header-line option.
                swfrbMultiNiveau.Text = ePDMGStandard.mcmyCAD.Traduction2("ucTaskFormatExport.msg008", "", "", "", "", "", "")
                swfrbMonoNiveau.Text = ePDMGStandard.mcmyCAD.Traduction2("ucTaskFormatExport.msg009", "", "", "", "", "", "")
                swfrbPartOnly.Visible = True
                cbxExportHeadLigne.Visible = False

                ' Applies the XML-type-dependent settings (export variable list, XSLT panel)
                ' immediately after the mode switch.
                swfcbTypeXML_SelectedIndexChanged(Nothing, Nothing)

                ' The BOM level group sits at y 85 for XML and at y 108 for CSV.
                swfgbBomLevel.Location = New System.Drawing.Point(swfgbBomLevel.Location.X, 85)
                spImport.swfpReponseFile.Enabled = True
                If _IsSwExport = True Then
                    ucfArticleFileName.Enabled = True
                End If
                swfpCSVFormat.Enabled = False
                swfcbAddToExisting.Enabled = True
            ElseIf rbCSV.Checked = True Then
                ' The CSV type handler sets captions, header and append options according to the
                ' CSV type index.
                rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.CSV
                swfcbTypeCsv_SelectedIndexChanged(Nothing, Nothing)

                cbxExportHeadLigne.Visible = True

                swfcbAddToExisting.Visible = True

                swfgbBomLevel.Location = New System.Drawing.Point(swfgbBomLevel.Location.X, 108)
                spImport.swfpReponseFile.Enabled = False
                If _IsSwExport = True Then
                    ucfArticleFileName.Enabled = False
                Else
                    ucfArticleFileName.Enabled = True

                End If
                swfpCSVFormat.Enabled = True

            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in rbXML_CheckedChanged", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try


    End Sub


    ''' <summary>
    ''' Only in XML mode does it store ExportTypeXml, hide the link controls for any type other than
    ''' index 1, and reload the export variable list in XML form with its first type selected. The
    ''' XSLT panel is enabled only for XML, except under the migration licence, where it is left as
    ''' it is.
    ''' </summary>
    Private Sub swfcbTypeXML_SelectedIndexChanged(sender As Object, e As EventArgs) Handles swfcbTypeXML.SelectedIndexChanged
        Try
            If rbXML.Checked Then

                swfgbBomLevel.Enabled = True
                swptlpClipperFab.Visible = False
                swflpRang.Visible = False
                rtcmTaskConfigMng.Configuration.ExportTypeXml = swfcbTypeXML.SelectedIndex
                If swfcbTypeXML.SelectedIndex <> 1 Then
                    swfcbExportLink.Visible = False
                    ucExportLink.Visible = False
                End If

                If Not spExporterVariable Is Nothing Then
                    spExporterVariable.loadListExport(True)
                    spExporterVariable.swfcbTypeVar.SelectedIndex = 0
                End If

            End If
            If Not spTransformationXSLT Is Nothing Then
                If ePDMGStandard.mcmyCAD.TypeLicence <> ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.e_migration Then

                    spTransformationXSLT.swfpXslt.Enabled = rbXML.Checked
                End If
            End If

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in swfcbTypeXML_SelectedIndexChanged", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try


    End Sub

    ''' <summary>
    ''' The BOM level group is always re-enabled. In CSV mode the selected type is stored first, and
    ''' the comparison below reads that stored value back.
    ''' </summary>
    Private Sub swfcbTypeCsv_SelectedIndexChanged(sender As Object, e As EventArgs) Handles swfcbTypeCsv.SelectedIndexChanged
        Try
            swfgbBomLevel.Enabled = True
            If rbCSV.Checked Then

                rtcmTaskConfigMng.Configuration.ExportTypeCsv = swfcbTypeCsv.SelectedIndex

                ' Generic is the plain CSV type, which keeps the parts-only level and the
                ' header-line option.
                If rtcmTaskConfigMng.Configuration.ExportTypeCsv = TaskConfigData.eExportTypeCsv.Generic Then 'CSV
                    swfrbPartOnly.Visible = True
                    cbxMultiFile.Enabled = True
                    cbxExportHeadLigne.Enabled = True
                    swptlpClipperFab.Visible = False
                    swflpRang.Visible = False
                    If cbxMultiFile.Checked Then
                        swfcbAddToExisting.Enabled = False
                        swfcbAddToExisting.Checked = False
                    Else
                        swfcbAddToExisting.Enabled = True
                    End If
                    swfrbMultiNiveau.Text = ePDMGStandard.mcmyCAD.Traduction2("ucTaskFormatExport.msg008", "", "", "", "", "", "")
                    swfrbMonoNiveau.Text = ePDMGStandard.mcmyCAD.Traduction2("ucTaskFormatExport.msg009", "", "", "", "", "", "")

                    swfcbAddToExisting.Visible = True
                    cbxExportHeadLigne.Visible = True
                ElseIf rtcmTaskConfigMng.Configuration.ExportTypeCsv = TaskConfigData.eExportTypeCsv.Clipper Then

                    cbxExportHeadLigne.Enabled = False
                    cbxExportHeadLigne.Checked = False
                    swfrbPartOnly.Visible = False
                    cbxMultiFile.Enabled = True
                    swfcbAddToExisting.Enabled = False
                    swfcbAddToExisting.Checked = False
                    ' Parts-only becomes hidden, so a parts-only selection is moved to mono-level.
                    ' After loading, this raises the level handler, which stores MultiNiveau False
                    ' and PartOnly False.
                    If swfrbPartOnly.Checked Then
                        swfrbMonoNiveau.Checked = True
                        swfrbMultiNiveau.Checked = False
                        swfrbPartOnly.Checked = False
                    End If
                    If rbCSV.Checked AndAlso swfrbMultiNiveau.Checked Then
                        swfcbAddToExisting.Visible = False
                        cbxExportHeadLigne.Visible = False
                        swptlpClipperFab.Visible = True
                        swflpRang.Visible = True
                    Else
                        swfcbAddToExisting.Visible = True
                        cbxExportHeadLigne.Visible = True
                        swptlpClipperFab.Visible = False
                        swflpRang.Visible = False
                    End If
                    swfrbMultiNiveau.Text = ePDMGStandard.mcmyCAD.Traduction2("ucTaskFormatExport.msg010", "", "", "", "", "", "")
                    swfrbMonoNiveau.Text = ePDMGStandard.mcmyCAD.Traduction2("ucTaskFormatExport.msg011", "", "", "", "", "", "")

                End If

                ' The CSV form of the export variable list is loaded (False), where XML mode loads
                ' True.
                If Not spExporterVariable Is Nothing Then
                    spExporterVariable.loadListExport(False)
                    spExporterVariable.swfcbTypeVar.SelectedIndex = 0
                End If
            Else
                ' Outside CSV mode only the header-line option is hidden.
                cbxExportHeadLigne.Visible = False

            End If
            If Not spTransformationXSLT Is Nothing Then
                If ePDMGStandard.mcmyCAD.TypeLicence <> ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.e_migration Then

                    spTransformationXSLT.swfpXslt.Enabled = rbXML.Checked
                End If
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in swfcbTypeCsv_SelectedIndexChanged", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

    End Sub

    ''' <summary>
    ''' Written immediately, including when other handlers clear the box programmatically.
    ''' </summary>
    Private Sub swfcbAddToExisting_CheckedChanged(sender As Object, e As EventArgs) Handles swfcbAddToExisting.CheckedChanged
        rtcmTaskConfigMng.Configuration.AddToExistingFile = swfcbAddToExisting.Checked
    End Sub

    ''' <summary>
    ''' Stores the list position 0 to 3, matching the order of items added in DoWork.
    ''' </summary>
    Private Sub swfcbEncodageCSV_SelectedIndexChanged(sender As Object, e As EventArgs) Handles swfcbEncodageCSV.SelectedIndexChanged
        rtcmTaskConfigMng.Configuration.FormatEncodage = swfcbEncodageCSV.SelectedIndex
    End Sub

    ''' <summary>
    ''' Raised for typed text too, so a custom separator such as "|" is stored as typed, and an
    ''' empty box stores an empty string.
    ''' </summary>
    Private Sub swfcbSeparateur_TextChanged(sender As Object, e As EventArgs) Handles swfcbSeparateur.TextChanged
        rtcmTaskConfigMng.Configuration.stSeparateurCSV = swfcbSeparateur.Text
    End Sub

    ''' <summary>
    ''' Shared by the three level radios and ignored until loading has finished. The first checked
    ''' radio, tested in the order multi, mono, parts-only, picks the case. With none checked,
    ''' intCss stays 0 and nothing changes. A radio switch raises this twice, and both passes read
    ''' the same final state.
    ''' </summary>
    Private Sub swfrbMonoNiveau_CheckedChanged(sender As Object, e As EventArgs) Handles swfrbMultiNiveau.CheckedChanged, _
                                                                                    swfrbPartOnly.CheckedChanged, _
                                                                                    swfrbMonoNiveau.CheckedChanged


        If blLoad Then

            Dim intCss As Integer = 0
            Select Case True

                Case swfrbMultiNiveau.Checked = True : intCss = 1
                Case swfrbMonoNiveau.Checked = True : intCss = 2
                Case swfrbPartOnly.Checked = True : intCss = 3
            End Select

            Select Case intCss

                ' Multi-level stores MultiNiveau True and PartOnly False. The Clipper panels
                ' replace the append and header options only for CSV with type index 1.
                Case 1
                    rtcmTaskConfigMng.Configuration.MultiNiveau = True
                    rtcmTaskConfigMng.Configuration.PartOnly = False
                    swfcbMultiplyQuantity.Visible = True

                    If rbCSV.Checked AndAlso swfcbTypeCsv.SelectedIndex = 1 AndAlso swfrbMultiNiveau.Checked Then
                        swptlpClipperFab.Visible = True
                        swflpRang.Visible = True
                        swfcbAddToExisting.Visible = False
                        cbxExportHeadLigne.Visible = False
                    ElseIf rbCSV.Checked Then
                        swptlpClipperFab.Visible = False
                        swflpRang.Visible = False
                        swfcbAddToExisting.Visible = True
                        cbxExportHeadLigne.Visible = True
                    Else

                        cbxExportHeadLigne.Visible = False
                        swptlpClipperFab.Visible = False
                        swflpRang.Visible = False
                    End If
                ' Mono-level clears both flags and hides multiply-quantity and the Clipper panels.
                ' The header option is shown back only for CSV.
                Case 2
                    rtcmTaskConfigMng.Configuration.MultiNiveau = False
                    rtcmTaskConfigMng.Configuration.PartOnly = False
                    swfcbMultiplyQuantity.Visible = False
                    swptlpClipperFab.Visible = False
                    swflpRang.Visible = False
                    swfcbAddToExisting.Visible = True
                    If rbCSV.Checked Then
                        cbxExportHeadLigne.Visible = True
                    End If

                ' Parts-only is stored as MultiNiveau True plus PartOnly True, the same pairing
                ' DoWork decodes.
                Case 3
                    rtcmTaskConfigMng.Configuration.MultiNiveau = True
                    rtcmTaskConfigMng.Configuration.PartOnly = True
                    swfcbMultiplyQuantity.Visible = False
                    swptlpClipperFab.Visible = False
                    swflpRang.Visible = False

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Revised-only and last-version-only exclude each other. Clearing the other box re-enters its
    ''' handler, which does nothing because that box is now unchecked, so there is no loop.
    ''' </summary>
    Private Sub swfcbRevisedVersion_CheckedChanged(sender As Object, e As EventArgs) Handles swfcbRevisedVersion.CheckedChanged
        If swfcbRevisedVersion.Checked Then
            swfExportOnlyLastVersion.Checked = False
        End If
    End Sub

    Private Sub swfExportOnlyLastVersion_CheckedChanged(sender As Object, e As EventArgs) Handles swfExportOnlyLastVersion.CheckedChanged
        If swfExportOnlyLastVersion.Checked Then
            swfcbRevisedVersion.Checked = False
        End If
    End Sub

    Private Sub ucTaskFormatExport_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub swfrbLastVersion_CheckedChanged(sender As Object, e As EventArgs) Handles swfrbLastVersion.CheckedChanged

    End Sub

    ''' <summary>
    ''' Also wired to swfcbAddBrutClipper, but only lClipperFab's state is read, so toggling the
    ''' brut box re-applies the same enabled states.
    ''' </summary>
    Private Sub lClipperFab_CheckedChanged(sender As Object, e As EventArgs) Handles lClipperFab.CheckedChanged, swfcbAddBrutClipper.CheckedChanged
        swftxtFabriquerVariable.Enabled = Me.lClipperFab.Checked
        swftxtFabriquerValue.Enabled = Me.lClipperFab.Checked
        swfcbEqual.Enabled = Me.lClipperFab.Checked
    End Sub


    ''' <summary>
    ''' When Help button clicked
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Show Help</remarks>
    Private Sub swfpbOptions_Click(sender As Object, e As EventArgs) Handles swfpbOptions.Click, swfpbOptions1.Click, swfpbOptions2.Click
        ' The help topic comes from the clicked button's Tag, read late-bound from sender.
        ePDMGStandard.mcmyCAD.ShowHelp(sender.tag, "", Nothing)
    End Sub

    Private Sub swfcbForceRang_CheckedChanged(sender As Object, e As EventArgs) Handles swfcbForceRang.CheckedChanged
        Me.swftxtRangVariable.Enabled = Me.swfcbForceRang.Checked
    End Sub

    ''' <summary>
    ''' Opens the start-exe settings dialog filled from the configuration. Only an OK result writes
    ''' the values back.
    ''' </summary>
    Private Sub bSettingsSW2D_Click(sender As Object, e As EventArgs) Handles bSettingsExe.Click


        Using ofSettings As New swffStartExeOptions

        ePDMGStandard.mcmyCAD.TraductionsForm(ofSettings, ofSettings, Nothing)
        ofSettings.ePDMGStandard = ePDMGStandard
        ofSettings.swftxtPathexe.Text = rtcmTaskConfigMng.Configuration.MigrationStartExePath
        ofSettings.swftxtPathArg.Text = rtcmTaskConfigMng.Configuration.MigrationStartExeArg
        ofSettings.swfbExitCode.Text = rtcmTaskConfigMng.Configuration.MigrationStartExeReturnCodeSucess

        ' A stored type matching neither case leaves both dialog radios as the designer set them.
        Select Case rtcmTaskConfigMng.Configuration.MigrationStartExeType
            Case TaskConfigData.enmStartExe.ForEachGeneratedFile
                ofSettings.swfrEachFile.Checked = True
                ofSettings.swfrbOne.Checked = False
            Case TaskConfigData.enmStartExe.OneAtEnd
                ofSettings.swfrEachFile.Checked = False
                ofSettings.swfrbOne.Checked = True
        End Select

        If ofSettings.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            rtcmTaskConfigMng.Configuration.MigrationStartExePath = ofSettings.swftxtPathexe.Text
            rtcmTaskConfigMng.Configuration.MigrationStartExeArg = ofSettings.swftxtPathArg.Text
            ' Val reads the leading number: "0" gives 0, "12abc" gives 12, and "" gives 0.
            rtcmTaskConfigMng.Configuration.MigrationStartExeReturnCodeSucess = Val(ofSettings.swfbExitCode.Text)

            ' If neither dialog radio is checked, the stored start type is kept.
            Select Case True

                Case ofSettings.swfrEachFile.Checked = True : rtcmTaskConfigMng.Configuration.MigrationStartExeType = TaskConfigData.enmStartExe.ForEachGeneratedFile
                Case ofSettings.swfrbOne.Checked = True : rtcmTaskConfigMng.Configuration.MigrationStartExeType = TaskConfigData.enmStartExe.OneAtEnd
            End Select


        End If
        End Using

    End Sub

    ''' <summary>
    ''' After loading, checking the box opens the settings dialog; unchecking it does not. DoWork
    ''' restores the box before blLoad becomes True, so loading never opens the dialog.
    ''' MigrationStartExe itself is stored only by StoreData.
    ''' </summary>
    Private Sub cbxStartExe_CheckedChanged(sender As Object, e As EventArgs) Handles cbxStartExe.CheckedChanged
        If blLoad Then
            If cbxStartExe.Checked Then
                bSettingsSW2D_Click(Nothing, Nothing)

            End If
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles bSettingsExtension.Click
        ' An empty list is seeded with the default extensions, and the default stays in the
        ' configuration even if the user then cancels.
        If (String.IsNullOrEmpty(rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)) Then
            rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension = ".prn;.txt;.csv;.xml;.html;.htm;.log;.ods;.docx;.xlsx;.xls;.out;.ps1;.cim"

        End If
        Dim swst As String
        swst = InputBox(ePDMGStandard.mcmyCAD.Traduction2("ucTaskFormatExport.msg008-1", "", "", "", "", "", ""), "PDM Gateway", rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)

        ' InputBox returns an empty string on Cancel, so both Cancel and an emptied box keep the
        ' current list.
        If Not String.IsNullOrEmpty(swst) Then
            rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension = swst
        End If
    End Sub
End Class
