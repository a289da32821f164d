' Adds a PDM task add-in that exports bills of materials, migration data and documents, imports
' ERP data, and keeps publication lists in the vault. PDM calls GetAddInInfo once to register
' hooks and menus, then routes every hooked command through OnCmd. OnCmd sends setup events to
' processTaskConfigEvent, client-side launch to processTaskExecutionLaunch, and server-side
' execution to processTaskExecutionRun. Launch and run pass data to each other through
' task-instance values keyed by strings such as "SelectFolderID", "FileAndParentID" and
' "LaunchLog". The setup pages are built on TaskSetup and read back on TaskSetupButton, so both
' events must reach the same add-in instance. The ExternalDll resolver is created on demand and
' disposed at the end of most entry points.
Option Explicit On

Imports EPDM.Interop.epdm
Imports ePDMGatewayStandard2014
Imports ePDMGatewayStandard2014.Talsaro.Library
Imports ePDMGatewayStandard2014.Talsaro.Library.TaskListFilesAndFolders
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library


''' <summary>
''' Implements IEdmAddIn5 and keeps state in fields between PDM callbacks: two vault references, the
''' last command, the setup pages, the shared dictionary object and the assembly resolver. Each
''' entry point copies the vault it receives into whichever vault field is empty, so helpers can use
''' either field.
''' </summary>
Public Class Addins_ePDMGateway
    Implements IEdmAddIn5


#Region "Variables"
    'Variable DEBUG
    Private Const _vsbDEBUG As Boolean = False
    ''' <summary>
    ''' Reported to PDM as mlAddInVersion in GetAddInInfo. Change it whenever the add-in must
    ''' register as a newer build in the vault.
    ''' </summary>
    Private Const _vsi32AddinVersion As Int32 = 20260919

    'Variable Information de version d'assembly
    Private stVersionFull As String = "2026 SP0"
    ''' <summary>
    ''' stVersion is the short version passed to RegistrationsPDM and to the general page's
    ''' LoadData. stVersionFull goes into the add-in description and every setup page title, and
    ''' stNameTools is the caption used in message boxes and log prefixes.
    ''' </summary>
    Private stVersion As String = "2026"
    Private stNameTools As String = "PDM Gateway"

    ''' <summary>
    ''' The vault from GetAddInInfo and the vault carried by each OnCmd command. The entry points
    ''' and getDictionaryManagement copy one into the other when only one is set, so after that
    ''' point code can dereference either.
    ''' </summary>
    Private _riedmGlobalVault As IEdmVault11
    Private _riedmOnCmdVault As IEdmVault11
    Private _riedmCmdMgr As IEdmCmdMgr5
    ''' <summary>
    ''' The command currently being handled, overwritten on each OnCmd. Helpers read mpoExtra and
    ''' mpoVault from this field rather than from a parameter, so they must only run inside OnCmd
    ''' after it is assigned.
    ''' </summary>
    Private _redmCmd As EdmCmd
    ''' <summary>
    ''' Shared dictionary object. getDictionaryManagement creates it lazily, and GetNextCounterTask
    ''' replaces it with a fresh instance on every run.
    ''' </summary>
    Private _rdmDictionaryManagement As DictionaryManagement
    ''' <summary>
    ''' Created lazily by getConfigurationManagement. The setup and execution paths shown here build
    ''' their own local TaskConfigurationManagement instances instead.
    ''' </summary>
    Private _rcmConfigurationManagement As TaskConfigurationManagement(Of TaskConfigData)

    ''' <summary>
    ''' Text that ends up in the task status line. processTaskExecutionRun clears it at the start of
    ''' each run and helpers append to it. For every tool except Import, any non-empty value makes
    ''' the run report failure.
    ''' </summary>
    Private _rssLastMessageTask As String

    'Tasks things
    Private spTaskGeneral As ucTaskGeneral
    ''' <summary>
    ''' Setup pages, one field per page type. processTaskConfigEvent creates them on TaskSetup,
    ''' reads them back with StoreData on TaskSetupButton, then disposes them and sets them to
    ''' Nothing. A field left Nothing means its page was not shown for the chosen tool, and the save
    ''' step skips it.
    ''' </summary>
    Private spTaskFormatExport As ucTaskFormatExport
    Private spTaskBOM As ucTaskBOM
    Private spTaskFilterExport As ucTaskFilterExport
    Private spTaskExportVariable As ucTaskExportVariable
    Private spTaskExportPDF As ucTaskExportPDF
    Private spTaskClassesDefinition As ucTaskClassesArticle
    Private spTaskClassesFolders As ucTaskClassesFolders
    Private spTaskTransformationXSLT As ucTaskTransformationXSLT
    Private spTaskImport As ucTaskImport
    Private spTaskImportOptions As ucTaskImportOptions
    Private spTaskImportVariable As ucTaskImportVariable
    Private spTaskImportAvanced As ucTaskImportAvanced
    Private spTaskexportdocOptions As ucTaskExportDocOptions
    Private spTaskexportdocOptionsEx As ucTaskExportDocOptionsEx
    Private spucTaskExportDocVariable As ucTaskExportDocVariable
    Private spucTaskExportDocClassesArticle As ucTaskExportDocClassesArticle
    ''' <summary>
    ''' Assembly resolver. The three-line creation block appears inline in several methods as well
    ''' as in AddAssemblyResolve, and it runs only when the field is Nothing. GetAddInInfo,
    ''' processTaskExecutionRun and processTaskExecutionLaunch dispose it in their Finally blocks,
    ''' and the setup-button path disposes it too, so the next call builds a new one.
    ''' </summary>
    Private raledExternallDll As ePDMGatewayStandard2014.Talsaro.Library.ExternalDll
    ''' <summary>
    ''' Localisation and licence object used while the setup dialog is open. It is created on
    ''' TaskSetup, used for page titles, and closed on TaskSetupButton or when the registration
    ''' check fails.
    ''' </summary>
    Private ePDMGStandardTaskConfig As ePDMGatewayStandard2014.Standard
#End Region

#Region "Configuration du compléments"
    ''' <summary>
    ''' Chargement du compléments
    ''' </summary>
    ''' <param name="r_poInfo"></param>
    ''' <param name="v_poVault"></param>
    ''' <param name="v_poCmdMgr"></param>
    ''' <remarks></remarks>
    Public Sub GetAddInInfo(ByRef r_poInfo As EdmAddInInfo, ByVal v_poVault As IEdmVault5, ByVal v_poCmdMgr As IEdmCmdMgr5) Implements IEdmAddIn5.GetAddInInfo
        ' Fills the add-in info that PDM displays, stores the vault and command manager, registers
        ' hooks and menu commands, and finally loads the general options to decide whether the
        ' extra context-menu command is added.
        Try
            'Informations de la DLL

            r_poInfo.mbsAddInName = stNameTools
            r_poInfo.mbsCompany = "SYSAZA"
            r_poInfo.mbsDescription = "PDM Gateway " & stVersionFull
            ' Taken from the constant above. Keep it in step with any version check on the PDM
            ' side.
            r_poInfo.mlAddInVersion = _vsi32AddinVersion

            'Version minimum de PDM requise
            r_poInfo.mlRequiredVersionMajor = 10
            r_poInfo.mlRequiredVersionMinor = 0

            'Initialisation des variable
            _riedmGlobalVault = v_poVault
            _riedmCmdMgr = v_poCmdMgr

            ' Whichever vault reference is present is copied into the empty one. If both are
            ' missing the method stops before AddHook, so PDM will never call OnCmd for task
            ' events.
            If _riedmGlobalVault Is Nothing AndAlso Not _riedmOnCmdVault Is Nothing Then
                _riedmGlobalVault = _riedmOnCmdVault
            ElseIf _riedmOnCmdVault Is Nothing AndAlso Not _riedmGlobalVault Is Nothing Then
                _riedmOnCmdVault = _riedmGlobalVault
            ElseIf _riedmGlobalVault Is Nothing AndAlso _riedmOnCmdVault Is Nothing Then
                Exit Sub
            End If

            'Evènement intercepté
            v_poCmdMgr.AddHook(EdmCmdType.EdmCmd_TaskRun)
            ' These five hooks are what make PDM call OnCmd for task run, setup, launch, details
            ' and setup-button events. A command type that is not hooked here never reaches the
            ' Select Case in OnCmd.
            v_poCmdMgr.AddHook(EdmCmdType.EdmCmd_TaskSetup)
            v_poCmdMgr.AddHook(EdmCmdType.EdmCmd_TaskLaunch)
            v_poCmdMgr.AddHook(EdmCmdType.EdmCmd_TaskDetails)
            v_poCmdMgr.AddHook(EdmCmdType.EdmCmd_TaskSetupButton)

            'Ajouter le menu de déclaration des informations dans general option et dans l'outils
            v_poCmdMgr.AddCmd(10, "Registration", 512)

            'Chargement de la libraire Sysaza
            AddAssemblyResolve()

            'Chargement du menu contextuel
            Dim riedmDictionaryManagement As ePDMGatewayStandard2014.Talsaro.EPDM.Library.DictionaryManagement = Nothing
            ' Reads the general options from the vault dictionary to decide on the context menu.
            ' LoadGeneralOptions returns Nothing on failure, and the Configuration access then
            ' throws into the Catch below, so no context menu is added in that case.
            Dim cmTaskGeneral As OptionsConfigManagement(Of EPDMGateway_GeneralOptions) = LoadGeneralOptions(_riedmGlobalVault, riedmDictionaryManagement)
            If cmTaskGeneral.Configuration.TaskList_ContextMenu IsNot Nothing Then
                If cmTaskGeneral.Configuration.TaskList_ContextMenu.CheckMenu = True Then
                    ' Command ID 7700 is handled in OnCmd and opens the publication list form. The
                    ' menu name comes from the stored general options.
                    v_poCmdMgr.AddCmd(7700, cmTaskGeneral.Configuration.TaskList_ContextMenu.NameContextMenu, 131072, "PDM Gateway", "PDM Gateway")
                End If
            End If


		Catch ex As Exception
			Try
				' Errors are only written to the log. The inner Try with an empty Catch keeps a
				' logging failure from escaping back into PDM.
				Dim obStandard As New ePDMGatewayStandard2014.Standard("FARO2013")
				obStandard.myCAD_WriteInLog(stNameTools & ": Error in GetAddInInfo")
				obStandard.myCAD_WriteErrInLog(ex, Err)
				obStandard.Close()
			Catch

			End Try

		Finally
            ' AddAssemblyResolve created the resolver only for this call, so it is released
            ' whether registration succeeded or not.
            If Not raledExternallDll Is Nothing Then
                raledExternallDll.Dispose()
                raledExternallDll = Nothing
            End If

        End Try

    End Sub
#End Region

#Region "Evènements Compléments"
    ' This function gets called every time a PDM menu command is processed or
    ' the task notifier executes the tasks
    Public Sub OnCmd(ByRef poCmd As EdmCmd, ByRef ppoData As EdmCmdData()) Implements IEdmAddIn5.OnCmd
        ' Set ByRef by processTaskConfigEvent. When True, the setup command is cancelled.
        Dim blError As Boolean


		Try

			' Stored in a field because processTaskConfigEvent, processTaskExecutionRun,
			' ProcessExportDocument and others read the command from _redmCmd, not from a
			' parameter.
			_redmCmd = poCmd

			' Each command carries its own vault. It replaces the OnCmd vault every time, while
			' the global vault keeps the one from GetAddInInfo unless that was Nothing.
			_riedmOnCmdVault = _redmCmd.mpoVault

			' Same reconciliation as in GetAddInInfo. If neither vault is known the command is
			' dropped silently.
			If _riedmGlobalVault Is Nothing AndAlso Not _riedmOnCmdVault Is Nothing Then
				_riedmGlobalVault = _riedmOnCmdVault
			ElseIf _riedmOnCmdVault Is Nothing AndAlso Not _riedmGlobalVault Is Nothing Then
				_riedmOnCmdVault = _riedmGlobalVault
			ElseIf _riedmGlobalVault Is Nothing AndAlso _riedmOnCmdVault Is Nothing Then
				Exit Sub
			End If

			' Menu commands are routed by ID, and the task events by command type.
			Select Case _redmCmd.meCmdType
                Case EdmCmdType.EdmCmd_Menu
                    Select Case _redmCmd.mlCmdID
                        ' ID 10 is the "Registration" command added in GetAddInInfo. It loads the
                        ' general options only to learn the UI language for the registration
                        ' dialog.
                        Case 10
                            Dim riedmDictionaryManagement As ePDMGatewayStandard2014.Talsaro.EPDM.Library.DictionaryManagement = Nothing
                            Dim cmTaskGeneral As OptionsConfigManagement(Of EPDMGateway_GeneralOptions) = LoadGeneralOptions(_riedmGlobalVault, riedmDictionaryManagement)

                            ' General_Language is converted with CInt, so a stored language value
                            ' that is not numeric throws into the outer Catch and nothing is
                            ' shown.
                            Dim strLocaleD As ePDMGatewayStandard2014.Standard = New ePDMGatewayStandard2014.Standard("FARO2013", CInt(cmTaskGeneral.Configuration.General_Language))
                            strLocaleD.mcmyCAD.LoadXml("NLSePDMGateway.xml")
                            Try
                                ' Registration errors here are swallowed on purpose: the menu
                                ' command simply does nothing visible.
                                strLocaleD.mcmyCAD.RegistrationsPDM(stVersion, _riedmGlobalVault.Name, _riedmGlobalVault, clmyCAD.enmShowRegistration.ShowRegistration)
                            Catch ex As Exception



                            End Try

                        ' ID 7700 is the optional context-menu command. The resolver is set up
                        ' first because the list form and its library types are loaded from the
                        ' add-in folder.
                        Case 7700
                            'Chargement de la libraire Sysaza
                            AddAssemblyResolve()
                            Dim riedmDictionaryManagement As ePDMGatewayStandard2014.Talsaro.EPDM.Library.DictionaryManagement = Nothing
                            Dim cmTaskGeneral As OptionsConfigManagement(Of EPDMGateway_GeneralOptions) = LoadGeneralOptions(_riedmGlobalVault, riedmDictionaryManagement)

                            ' The form only opens when the general options contain a context-menu
                            ' section. ListName is left empty, and AllowDeletebyOption lets the
                            ' form delete entries according to the options.
                            If cmTaskGeneral.Configuration.TaskList_ContextMenu IsNot Nothing Then
                                Dim frmDocPublication As swfShowList = New swfShowList
                                Dim strLocale As ePDMGatewayStandard2014.Standard = New ePDMGatewayStandard2014.Standard("FARO2013", CInt(cmTaskGeneral.Configuration.General_Language))
                                strLocale.mcmyCAD.LoadXml("NLSePDMGateway.xml")
                                frmDocPublication.Vault = _riedmGlobalVault
                                frmDocPublication._rdmDictionaryManagement = Nothing
                                frmDocPublication.myPDMstandard = strLocale
                                frmDocPublication.ListName = ""
                                frmDocPublication.r_rtcmTaskGeneral = cmTaskGeneral
                                frmDocPublication.AllowDeletebyOption = True
                                frmDocPublication.ShowDialog()
                            End If

                    End Select
                ' Setup-dialog events all go to one handler. TaskSetupButton is in the hook list
                ' above, and TaskLaunchButton is routed here as well.
                Case EdmCmdType.EdmCmd_TaskSetup, EdmCmdType.EdmCmd_TaskSetupButton, EdmCmdType.EdmCmd_TaskLaunchButton
                    processTaskConfigEvent(blError)

                    ' Setting mbCancel to -1 tells PDM to cancel the operation. Only the
                    ' registration failure path in processTaskConfigEvent sets blError.
                    If blError = True Then poCmd.mbCancel = -1
                Case EdmCmdType.EdmCmd_TaskDetails
                    ' Supplies the control PDM shows in the task details pane.
                    OnTaskDetails(poCmd, ppoData)
                Case EdmCmdType.EdmCmd_TaskLaunch
                    'Lancement de la tâche sur le poste client
                    If processTaskExecutionLaunch(poCmd, ppoData) = False Then
                        poCmd.mbCancel = -1
                    End If
                ' Runs in the task host process. Its return value is not used, because success or
                ' failure is reported through the task instance status.
                Case EdmCmdType.EdmCmd_TaskRun
                    'Exécute la tâche
                    processTaskExecutionRun(ppoData, poCmd)
            End Select


		Catch ex As Exception
			' Same log-only error handling as GetAddInInfo, so no exception propagates into PDM.
			Try
				Dim obStandard As New ePDMGatewayStandard2014.Standard("FARO2013")
				obStandard.myCAD_WriteInLog(stNameTools & ": Error in IedmAddins5_OnCmd")
				obStandard.myCAD_WriteErrInLog(ex, Err)
				obStandard.Close()
			Catch

			End Try


		End Try

	End Sub

    ''' <summary>
    ''' Opens the vault dictionary named by _rssAddinName and parses the value stored under that
    ''' same key into the general options. The dictionary is returned through the ByRef argument so
    ''' the setup-button path can write the options back with SetValue. Any failure returns Nothing,
    ''' and callers then throw when they read Configuration.
    ''' </summary>
    Private Function LoadGeneralOptions(ByVal poVault As IEdmVault5, Optional ByRef _rdmDictionaryManagement As DictionaryManagement = Nothing) As OptionsConfigManagement(Of EPDMGateway_GeneralOptions)

        Try
            ' The True argument is passed to the library constructor unchanged. Each call creates
            ' a new DictionaryManagement bound to the given vault.
            _rdmDictionaryManagement = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.DictionaryManagement(poVault, _rssAddinName, True)
            Dim cmTaskGeneral As OptionsConfigManagement(Of EPDMGateway_GeneralOptions) = New OptionsConfigManagement(Of EPDMGateway_GeneralOptions)()
            ' The general options live in one string value whose key equals the dictionary name.
            cmTaskGeneral.LoadConfigurationFromConfigString(_rdmDictionaryManagement.GetValue(_rssAddinName))
            Return cmTaskGeneral
        Catch ex As Exception
            ' Swallows the error and returns Nothing. No log entry is written here.
            Return Nothing
        End Try

    End Function
#End Region

#Region "Configuration tools"

    ''' <summary>
    ''' Evènement lors de la création de la tâche, 
    ''' pendant ou en edition
    ''' </summary>
    ''' <param name="blError"></param>
    ''' <remarks></remarks>
    Private Function processTaskConfigEvent(ByRef blError As Boolean) As Boolean
        'déclaration des onglets dans la tâches et récupération des informations
        'Variable
        Dim blreturn As Boolean = False
        ' Handles both ends of the setup dialog. On TaskSetup it loads any saved task settings,
        ' checks the registration and licence, then builds and registers the setup pages for the
        ' configured tool. On TaskSetupButton it saves every page and the general options, updates
        ' the context menu, and always disposes the pages. blError is set only when the
        ' registration check throws.
        Dim cmTaskROperationLaunchClasses As TaskConfigurationManagement(Of TaskConfigData) = New TaskConfigurationManagement(Of TaskConfigData)()
        Dim stConfigDiscover As String = ""

        Try
            ' TaskSetup: PDM passes the task properties in mpoExtra. The pages must be created and
            ' handed to SetSetupPages during this event.
            If _redmCmd.meCmdType = EdmCmdType.EdmCmd_TaskSetup Then
                Dim ieProperties As IEdmTaskProperties = _redmCmd.mpoExtra

                ' Default flag value, overwritten below by each tool branch with its own value.
                ieProperties.TaskFlags = 23

                Try
                    'Recherche de parametre déjà existant
                    stConfigDiscover = DirectCast(ieProperties.GetValEx("Set-" & ieProperties.TaskName), String)
                    If stConfigDiscover = "" Then
                        stConfigDiscover = DirectCast(ieProperties.GetValEx("ePDMGateway-Settings"), String)
                        If stConfigDiscover = "" Then
                            stConfigDiscover = DirectCast(ieProperties.GetValEx(ieProperties.TaskName), String)
                        End If
                    End If
                Catch

                End Try


                'Vérification s'il existe de sparamètres
				If raledExternallDll Is Nothing Then
					' Builds the assembly resolver for the add-in's own folder so the page
					' controls and library types can be found while the dialog is open.
					Dim assembly As System.Reflection.Assembly = Reflection.Assembly.GetAssembly(Me.GetType())
					raledExternallDll = New ePDMGatewayStandard2014.Talsaro.Library.ExternalDll(assembly.FullName)
					raledExternallDll.AddFolder(System.IO.Path.GetDirectoryName(New Uri(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Assembly.CodeBase).LocalPath))
					raledExternallDll.SetAssemblyResolve()
				End If
				Dim riedmDictionaryManagement As ePDMGatewayStandard2014.Talsaro.EPDM.Library.DictionaryManagement = Nothing
                Dim cmTaskGeneral As OptionsConfigManagement(Of EPDMGateway_GeneralOptions) = LoadGeneralOptions(_riedmGlobalVault, riedmDictionaryManagement)

                ' The localisation object for page titles and messages. Its language comes from
                ' the general options, so a failed options load throws here into the outer Catch.
                ePDMGStandardTaskConfig = New ePDMGatewayStandard2014.Standard("FARO2013", CInt(cmTaskGeneral.Configuration.General_Language))
                ePDMGStandardTaskConfig.mcmyCAD.LoadXml("NLSePDMGateway.xml")
                Dim intLanguage As Integer = CInt(Val(cmTaskGeneral.Configuration.General_Language))

                ' A saved string that will not parse produces a warning, and two of the three
                ' lookup keys are blanked so the corrupt value is not found again. The task-name
                ' key is left as it is.
                If Not stConfigDiscover = "" Then
                    'chargement
                    If cmTaskROperationLaunchClasses.LoadConfigurationFromConfigString(stConfigDiscover) = False Then
                        MessageBox.Show(ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg004"), stNameTools, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ieProperties.SetValEx("ePDMGateway-Settings", "")
                        ieProperties.SetValEx("Set-" & ieProperties.TaskName, "")
                    End If
                End If

                Try
                    ' A thrown registration check shows a stop message, releases the resolver and
                    ' localisation object, and sets blError so OnCmd cancels the setup.
                    ePDMGStandardTaskConfig.mcmyCAD.RegistrationsPDM(stVersion, _redmCmd.mpoVault.Name, _redmCmd.mpoVault, clmyCAD.enmShowRegistration.ShowInTask)
                Catch ex As Exception
                    MessageBox.Show(ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg007"), stNameTools, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    If Not raledExternallDll Is Nothing Then
                        raledExternallDll.Dispose()
                        raledExternallDll = Nothing
                    End If
                    If Not ePDMGStandardTaskConfig Is Nothing Then
                        ePDMGStandardTaskConfig.Close()
                        ePDMGStandardTaskConfig = Nothing
                    End If
                    ' This is the only path that makes OnCmd cancel. The licence refusals below
                    ' return False without setting blError.
                    blError = True
                    Return False
                End Try

                Dim blNoSettings As Boolean
                ' A task with no saved settings starts with the default tool, or with
                ' ExportDocument when the licence is Free. blNoSettings is forwarded only to the
                ' ExportDocument general page.
                If stConfigDiscover = "" Then
                    If ePDMGStandardTaskConfig.mcmyCAD.TypeLicence = clmyCAD.e_TypeLicence.Free Then
                        'Activation de démo de l'export document pour les versions gratuites
                        cmTaskROperationLaunchClasses.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.ExportDocument
                    End If
                    blNoSettings = True
                End If

                ' The configured tool decides which pages are shown, how many there are, and which
                ' licence is required. Report and any other value fall into Case Else.
                Select Case cmTaskROperationLaunchClasses.Configuration.Task_ToolsUsed
                    Case TaskConfigData.ToolsName.Import
                        ' Import is refused on a Free licence. The method returns before any page
                        ' is built, so the dialog opens without pages from this add-in.
                        If ePDMGStandardTaskConfig.mcmyCAD.TypeLicence = clmyCAD.e_TypeLicence.Free Then
                            MessageBox.Show(ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg007-2"), stNameTools, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            Return False
                        End If

                        'declaration des outils
                        ieProperties.TaskFlags = 31 'Set new task flags
                        ' VB arrays take an upper bound, so (3) gives four pages: general, import
                        ' options, variables and advanced.
                        Dim EpdmPages(3) As EdmTaskSetupPage

                        'option generale
                        spTaskGeneral = New ucTaskGeneral(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig, cmTaskGeneral, _redmCmd)
                        ' CreateControl forces the window handle to exist before Handle is read
                        ' for mlPageHwnd further down. The Title1 properties then set the header,
                        ' help topic and language of each page.
                        spTaskGeneral.CreateControl()
                        spTaskGeneral.LoadData(_redmCmd, ieProperties.TaskName, stVersion)
                        spTaskGeneral.Title1.mcTitle = stNameTools
                        spTaskGeneral.Title1.mcVersion = stVersionFull
                        spTaskGeneral.Title1.mcHelpTitle = "OptionsDoc"
                        spTaskGeneral.Title1.mcShowHelp = True
                        spTaskGeneral.Title1.mcLanguage = intLanguage
                        ' Clears only the local references. The general page keeps its own
                        ' reference to the options object it was given.
                        riedmDictionaryManagement = Nothing
                        cmTaskGeneral = Nothing
                        'Variables
                        spTaskImportVariable = New ucTaskImportVariable(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig)
                        spTaskImportVariable.CreateControl()
                        spTaskImportVariable.LoadData(_redmCmd)
                        spTaskImportVariable.Title1.mcTitle = stNameTools
                        spTaskImportVariable.Title1.mcVersion = stVersionFull
                        spTaskImportVariable.Title1.mcHelpTitle = "ImportVariable"
                        spTaskImportVariable.Title1.mcShowHelp = True
                        spTaskImportVariable.Title1.mcLanguage = intLanguage

                        'Variables
                        spTaskImportAvanced = New ucTaskImportAvanced(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig)
                        spTaskImportAvanced.CreateControl()
                        spTaskImportAvanced.LoadData(_redmCmd)
                        spTaskImportAvanced.Title1.mcTitle = stNameTools
                        spTaskImportAvanced.Title1.mcVersion = stVersionFull
                        spTaskImportAvanced.Title1.mcHelpTitle = "ImportAdvanced"
                        spTaskImportAvanced.Title1.mcShowHelp = True
                        spTaskImportAvanced.Title1.mcLanguage = intLanguage

                        'Options import
                        spTaskImportOptions = New ucTaskImportOptions(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig, spTaskImportAvanced, spTaskImportVariable)
                        spTaskImportOptions.CreateControl()
                        spTaskImportOptions.LoadData(_redmCmd)
                        spTaskImportOptions.Title1.mcTitle = stNameTools
                        spTaskImportOptions.Title1.mcVersion = stVersionFull
                        spTaskImportOptions.Title1.mcHelpTitle = "ImportOptions"
                        spTaskImportOptions.Title1.mcShowHelp = True
                        spTaskImportOptions.Title1.mcLanguage = intLanguage

                        EpdmPages(0).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg008")
                        ' PDM embeds each page by its window handle, and mpoPageImpl is the object
                        ' PDM calls back for that page.
                        EpdmPages(0).mlPageHwnd = spTaskGeneral.Handle.ToInt32()
                        EpdmPages(0).mpoPageImpl = spTaskGeneral

                        EpdmPages(1).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg009")
                        EpdmPages(1).mlPageHwnd = spTaskImportOptions.Handle.ToInt32()
                        EpdmPages(1).mpoPageImpl = spTaskImportOptions

                        EpdmPages(2).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg010")
                        EpdmPages(2).mlPageHwnd = spTaskImportVariable.Handle.ToInt32()
                        EpdmPages(2).mpoPageImpl = spTaskImportVariable

                        EpdmPages(3).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg011")
                        EpdmPages(3).mlPageHwnd = spTaskImportAvanced.Handle.ToInt32()
                        EpdmPages(3).mpoPageImpl = spTaskImportAvanced

                        ' Registers the pages with PDM, which shows them in the array order given
                        ' here.
                        ieProperties.SetSetupPages(EpdmPages)

                    Case TaskConfigData.ToolsName.Migration
                        ' Migration requires the EnterpriseEdrawing licence type. Any other type
                        ' is refused before pages are built.
                        If ePDMGStandardTaskConfig.mcmyCAD.TypeLicence <> clmyCAD.e_TypeLicence.EnterpriseEdrawing Then
                            MessageBox.Show(ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg007-1"), stNameTools, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            Return False
                        End If

                        'declaration des outils
                        ieProperties.TaskFlags = 22 'Set new task flags
                        ' Seven pages: general, BOM, format, XSLT, folder classes, article classes
                        ' and variables. The filter and import pages are created but not added to
                        ' this array.
                        Dim EpdmPages(6) As EdmTaskSetupPage

                        'option generale
                        spTaskGeneral = New ucTaskGeneral(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig, cmTaskGeneral, _redmCmd)
                        spTaskGeneral.CreateControl()
                        spTaskGeneral.LoadData(_redmCmd, ieProperties.TaskName, stVersion)
                        spTaskGeneral.Title1.mcTitle = stNameTools
                        spTaskGeneral.Title1.mcVersion = stVersionFull
                        spTaskGeneral.Title1.mcHelpTitle = "OptionsExport"
                        spTaskGeneral.Title1.mcShowHelp = True
                        spTaskGeneral.Title1.mcLanguage = intLanguage
                        riedmDictionaryManagement = Nothing
                        cmTaskGeneral = Nothing
                        'PDF
                        spTaskExportPDF = New ucTaskExportPDF(_riedmGlobalVault, cmTaskROperationLaunchClasses, getDictionaryManagement(), ePDMGStandardTaskConfig)
                        spTaskExportPDF.CreateControl()
                        spTaskExportPDF.LoadData(_redmCmd)
                        spTaskExportPDF.Title1.mcTitle = stNameTools
                        spTaskExportPDF.Title1.mcVersion = stVersionFull
                        spTaskExportPDF.Title1.mcHelpTitle = "PDF"
                        spTaskExportPDF.Title1.mcShowHelp = True
                        spTaskExportPDF.Title1.mcLanguage = intLanguage

                        'XSLT
                        spTaskTransformationXSLT = New ucTaskTransformationXSLT(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig)
                        spTaskTransformationXSLT.CreateControl()
                        spTaskTransformationXSLT.LoadData(_redmCmd)
                        spTaskTransformationXSLT.Title1.mcTitle = stNameTools
                        spTaskTransformationXSLT.Title1.mcVersion = stVersionFull
                        spTaskTransformationXSLT.Title1.mcHelpTitle = "XSL"
                        spTaskTransformationXSLT.Title1.mcShowHelp = True
                        spTaskTransformationXSLT.Title1.mcLanguage = intLanguage

                        'Export/Import
                        spTaskImport = New ucTaskImport(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig)
                        spTaskImport.CreateControl()
                        spTaskImport.LoadData(_redmCmd)
                        spTaskImport.Title1.mcTitle = stNameTools
                        spTaskImport.Title1.mcVersion = stVersionFull
                        spTaskImport.Title1.mcHelpTitle = "ExportImport"
                        spTaskImport.Title1.mcShowHelp = True
                        spTaskImport.Title1.mcLanguage = intLanguage

                        'Variables
                        spTaskExportVariable = New ucTaskExportVariable(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig)
                        spTaskExportVariable.CreateControl()
                        spTaskExportVariable.LoadData(_redmCmd)
                        spTaskExportVariable.Title1.mcTitle = stNameTools
                        spTaskExportVariable.Title1.mcVersion = stVersionFull
                        spTaskExportVariable.Title1.mcHelpTitle = "Variables"
                        spTaskExportVariable.Title1.mcShowHelp = True
                        spTaskExportVariable.Title1.mcLanguage = intLanguage

                        'Format
                        spTaskFormatExport = New ucTaskFormatExport(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig)
                        spTaskFormatExport.CreateControl()
                        ' The format page is linked to the XSLT, import and variable pages, so
                        ' those must be built before this LoadData call.
                        spTaskFormatExport.LoadData(_redmCmd, spTaskTransformationXSLT, spTaskImport, spTaskExportVariable)
                        spTaskFormatExport.Title1.mcTitle = stNameTools
                        spTaskFormatExport.Title1.mcVersion = stVersionFull
                        spTaskFormatExport.Title1.mcHelpTitle = "Format"
                        spTaskFormatExport.Title1.mcShowHelp = True
                        spTaskFormatExport.Title1.mcLanguage = intLanguage

                        'BOM
                        spTaskBOM = New ucTaskBOM(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig)
                        spTaskBOM.CreateControl()
                        ' Only the BOM page receives the task properties object as well as the
                        ' command.
                        spTaskBOM.LoadData(_redmCmd, ieProperties)
                        spTaskBOM.Title1.mcTitle = stNameTools
                        spTaskBOM.Title1.mcVersion = stVersionFull
                        spTaskBOM.Title1.mcHelpTitle = "BOM"
                        spTaskBOM.Title1.mcShowHelp = True
                        spTaskBOM.Title1.mcLanguage = intLanguage

                        'Filter
                        spTaskFilterExport = New ucTaskFilterExport(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig)
                        spTaskFilterExport.CreateControl()
                        spTaskFilterExport.LoadData(_redmCmd)
                        spTaskFilterExport.Title1.mcTitle = stNameTools
                        spTaskFilterExport.Title1.mcVersion = stVersionFull
                        spTaskFilterExport.Title1.mcHelpTitle = "Filter"
                        spTaskFilterExport.Title1.mcShowHelp = True
                        spTaskFilterExport.Title1.mcLanguage = intLanguage
                        'Classes
                        spTaskClassesFolders = New ucTaskClassesFolders(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig)
                        spTaskClassesFolders.CreateControl()
                        ' Both class pages are linked to the variable and XSLT pages built
                        ' earlier.
                        spTaskClassesFolders.LoadData(_redmCmd, spTaskExportVariable, spTaskTransformationXSLT)
                        spTaskClassesFolders.Title1.mcTitle = stNameTools
                        spTaskClassesFolders.Title1.mcVersion = stVersionFull
                        spTaskClassesFolders.Title1.mcLanguage = intLanguage
                        'Classes
                        spTaskClassesDefinition = New ucTaskClassesArticle(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig)
                        spTaskClassesDefinition.CreateControl()
                        spTaskClassesDefinition.LoadData(_redmCmd, spTaskExportVariable, spTaskTransformationXSLT)
                        spTaskClassesDefinition.Title1.mcTitle = stNameTools
                        spTaskClassesDefinition.Title1.mcVersion = stVersionFull
                        spTaskClassesDefinition.Title1.mcHelpTitle = "Type"
                        spTaskClassesDefinition.Title1.mcShowHelp = True
                        spTaskClassesDefinition.Title1.mcLanguage = intLanguage

                        ' The index decides page order in the dialog. Creation order only follows
                        ' the dependencies between pages.
                        EpdmPages(0).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg008")
                        EpdmPages(0).mlPageHwnd = spTaskGeneral.Handle.ToInt32()
                        EpdmPages(0).mpoPageImpl = spTaskGeneral

                        EpdmPages(1).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg012")
                        EpdmPages(1).mlPageHwnd = spTaskBOM.Handle.ToInt32()
                        EpdmPages(1).mpoPageImpl = spTaskBOM

                        EpdmPages(2).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg013")
                        EpdmPages(2).mlPageHwnd = spTaskFormatExport.Handle.ToInt32()
                        EpdmPages(2).mpoPageImpl = spTaskFormatExport

                        EpdmPages(3).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg014")
                        EpdmPages(3).mlPageHwnd = spTaskTransformationXSLT.Handle.ToInt32()
                        EpdmPages(3).mpoPageImpl = spTaskTransformationXSLT

                        EpdmPages(4).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg015")
                        EpdmPages(4).mlPageHwnd = spTaskClassesFolders.Handle.ToInt32()
                        EpdmPages(4).mpoPageImpl = spTaskClassesFolders


                        'passage de param en variable global
                        EpdmPages(5).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg016")
                        EpdmPages(5).mlPageHwnd = spTaskClassesDefinition.Handle.ToInt32()
                        EpdmPages(5).mpoPageImpl = spTaskClassesDefinition

                        EpdmPages(6).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg017")
                        EpdmPages(6).mlPageHwnd = spTaskExportVariable.Handle.ToInt32()
                        EpdmPages(6).mpoPageImpl = spTaskExportVariable

                        ieProperties.SetSetupPages(EpdmPages)
                    Case TaskConfigData.ToolsName.ExportDocument
                        ' With a scheduling list the task gets flag value 15, otherwise 23. The
                        ' same rule is repeated in Case Else.
                        If cmTaskROperationLaunchClasses.Configuration.Task_StartSchedulingList = True Then
                            ieProperties.TaskFlags = 15 'Set new task flags
                        Else
                            ieProperties.TaskFlags = 23 'Set new task flags
                        End If

                        'declaration des outils
                        Dim EpdmPages(4) As EdmTaskSetupPage

                        'option generale
                        spTaskGeneral = New ucTaskGeneral(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig, cmTaskGeneral, _redmCmd)
                        spTaskGeneral.CreateControl()
                        spTaskGeneral.LoadData(_redmCmd, ieProperties.TaskName, stVersion)
                        spTaskGeneral.Title1.mcTitle = stNameTools
                        spTaskGeneral.Title1.mcVersion = stVersionFull
                        spTaskGeneral.Title1.mcHelpTitle = "OptionsExport"
                        spTaskGeneral.Title1.mcShowHelp = True
                        spTaskGeneral.Title1.mcLanguage = intLanguage
                        ' Tells the general page that no saved settings were found, for example
                        ' when a Free licence forced the ExportDocument tool.
                        spTaskGeneral.noSettings = blNoSettings

                        riedmDictionaryManagement = Nothing
                        cmTaskGeneral = Nothing

                        'Nomenclature system
                        spucTaskExportDocVariable = New ucTaskExportDocVariable(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig)
                        spucTaskExportDocVariable.CreateControl()
                        spucTaskExportDocVariable.LoadData(_redmCmd)
                        spucTaskExportDocVariable.Title1.mcTitle = stNameTools
                        spucTaskExportDocVariable.Title1.mcVersion = stVersionFull
                        spucTaskExportDocVariable.Title1.mcHelpTitle = "MoovappsTechCenter4"
                        spucTaskExportDocVariable.Title1.mcShowHelp = True
                        spucTaskExportDocVariable.Title1.mcLanguage = intLanguage
                        'Class ap-prod
                        spucTaskExportDocClassesArticle = New ucTaskExportDocClassesArticle(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig)
                        spucTaskExportDocClassesArticle.CreateControl()
                        spucTaskExportDocClassesArticle.LoadData(_redmCmd, spucTaskExportDocVariable)
                        spucTaskExportDocClassesArticle.Title1.mcTitle = stNameTools
                        spucTaskExportDocClassesArticle.Title1.mcVersion = stVersionFull
                        spucTaskExportDocClassesArticle.Title1.mcHelpTitle = "MoovappsTechCenter3"
                        spucTaskExportDocClassesArticle.Title1.mcShowHelp = True
                        spucTaskExportDocClassesArticle.Title1.mcLanguage = intLanguage

                        'nomenclature system Search
                        spTaskexportdocOptionsEx = New ucTaskExportDocOptionsEx(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig)
                        spTaskexportdocOptionsEx.CreateControl()
                        spTaskexportdocOptionsEx.LoadData(_redmCmd)
                        spTaskexportdocOptionsEx.Title1.mcTitle = stNameTools
                        spTaskexportdocOptionsEx.Title1.mcVersion = stVersionFull
                        spTaskexportdocOptionsEx.Title1.mcShowHelp = True
                        spTaskexportdocOptionsEx.Title1.mcHelpTitle = "MoovappsTechCenter2"
                        spTaskexportdocOptionsEx.Title1.mcShowHelp = True
                        spTaskexportdocOptionsEx.Title1.mcLanguage = intLanguage

                        'nomenclature system options
                        spTaskexportdocOptions = New ucTaskExportDocOptions(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig, spucTaskExportDocVariable, spucTaskExportDocClassesArticle, spTaskexportdocOptionsEx)
                        spTaskexportdocOptions.CreateControl()
                        spTaskexportdocOptions.LoadData(_redmCmd)
                        spTaskexportdocOptions.Title1.mcTitle = stNameTools
                        spTaskexportdocOptions.Title1.mcVersion = stVersionFull
                        spTaskexportdocOptions.Title1.mcHelpTitle = "MoovappsTechCenter1"
                        spTaskexportdocOptions.Title1.mcShowHelp = True
                        spTaskexportdocOptions.Title1.mcLanguage = intLanguage

                        EpdmPages(0).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg008")
                        EpdmPages(0).mlPageHwnd = spTaskGeneral.Handle.ToInt32()
                        EpdmPages(0).mpoPageImpl = spTaskGeneral

                        EpdmPages(1).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg229-1")
                        EpdmPages(1).mlPageHwnd = spTaskexportdocOptions.Handle.ToInt32()
                        EpdmPages(1).mpoPageImpl = spTaskexportdocOptions
                        EpdmPages(2).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg229")
                        EpdmPages(2).mlPageHwnd = spTaskexportdocOptionsEx.Handle.ToInt32()
                        EpdmPages(2).mpoPageImpl = spTaskexportdocOptionsEx

                        ' Two translated strings are joined to form this page's title.
                        EpdmPages(3).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg016") & ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg016-1")
                        EpdmPages(3).mlPageHwnd = spucTaskExportDocClassesArticle.Handle.ToInt32()
                        EpdmPages(3).mpoPageImpl = spucTaskExportDocClassesArticle

                        EpdmPages(4).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg017")
                        EpdmPages(4).mlPageHwnd = spucTaskExportDocVariable.Handle.ToInt32()
                        EpdmPages(4).mpoPageImpl = spucTaskExportDocVariable

                        ieProperties.SetSetupPages(EpdmPages)

                    ' The List tool shows only the general page.
                    Case TaskConfigData.ToolsName.List
                        'declaration des outils
                        ieProperties.TaskFlags = 23 'Set new task flags
                        'ajout de liste de publication
                        'declaration des outils
                        Dim EpdmPages(0) As EdmTaskSetupPage

                        'option generale
                        spTaskGeneral = New ucTaskGeneral(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig, cmTaskGeneral, _redmCmd)
                        spTaskGeneral.CreateControl()
                        spTaskGeneral.LoadData(_redmCmd, ieProperties.TaskName, stVersion)
                        spTaskGeneral.Title1.mcTitle = stNameTools
                        spTaskGeneral.Title1.mcVersion = stVersionFull
                        spTaskGeneral.Title1.mcHelpTitle = "OptionsDoc"
                        spTaskGeneral.Title1.mcShowHelp = True
                        spTaskGeneral.Title1.mcLanguage = intLanguage
                        riedmDictionaryManagement = Nothing
                        cmTaskGeneral = Nothing

                        EpdmPages(0).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg008")
                        EpdmPages(0).mlPageHwnd = spTaskGeneral.Handle.ToInt32()
                        EpdmPages(0).mpoPageImpl = spTaskGeneral

                        ieProperties.SetSetupPages(EpdmPages)

                    ' Report and any unmatched tool value use the full nine-page set, and a Free
                    ' licence is refused first.
                    Case Else 'Report and PDF
                        If ePDMGStandardTaskConfig.mcmyCAD.TypeLicence = clmyCAD.e_TypeLicence.Free Then
                            MessageBox.Show(ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg007-2"), stNameTools, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            Return False
                        End If

                        ' Same flag choice as ExportDocument, driven by Task_StartSchedulingList.
                        If cmTaskROperationLaunchClasses.Configuration.Task_StartSchedulingList = True Then
                            ieProperties.TaskFlags = 15 'Set new task flags
                        Else
                            ieProperties.TaskFlags = 23 'Set new task flags
                        End If
                        'declaration des outils
                        Dim EpdmPages(8) As EdmTaskSetupPage

                        'option generale
                        spTaskGeneral = New ucTaskGeneral(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig, cmTaskGeneral, _redmCmd)
                        spTaskGeneral.CreateControl()
                        spTaskGeneral.LoadData(_redmCmd, ieProperties.TaskName, stVersion)
                        spTaskGeneral.Title1.mcTitle = stNameTools
                        spTaskGeneral.Title1.mcVersion = stVersionFull
                        spTaskGeneral.Title1.mcHelpTitle = "options"
                        spTaskGeneral.Title1.mcShowHelp = True
                        spTaskGeneral.Title1.mcLanguage = intLanguage
                        riedmDictionaryManagement = Nothing
                        cmTaskGeneral = Nothing

                        'PDF
                        spTaskExportPDF = New ucTaskExportPDF(_riedmGlobalVault, cmTaskROperationLaunchClasses, getDictionaryManagement(), ePDMGStandardTaskConfig)
                        spTaskExportPDF.CreateControl()
                        spTaskExportPDF.LoadData(_redmCmd)
                        spTaskExportPDF.Title1.mcTitle = stNameTools
                        spTaskExportPDF.Title1.mcVersion = stVersionFull
                        spTaskExportPDF.Title1.mcHelpTitle = "PDF"
                        spTaskExportPDF.Title1.mcShowHelp = True
                        spTaskExportPDF.Title1.mcLanguage = intLanguage


                        'XSLT
                        spTaskTransformationXSLT = New ucTaskTransformationXSLT(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig)
                        spTaskTransformationXSLT.CreateControl()
                        spTaskTransformationXSLT.LoadData(_redmCmd)
                        spTaskTransformationXSLT.Title1.mcTitle = stNameTools
                        spTaskTransformationXSLT.Title1.mcVersion = stVersionFull
                        spTaskTransformationXSLT.Title1.mcHelpTitle = "XSL"
                        spTaskTransformationXSLT.Title1.mcShowHelp = True
                        spTaskTransformationXSLT.Title1.mcLanguage = intLanguage

                        'Export/Import
                        spTaskImport = New ucTaskImport(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig)
                        spTaskImport.CreateControl()
                        spTaskImport.LoadData(_redmCmd)
                        spTaskImport.Title1.mcTitle = stNameTools
                        spTaskImport.Title1.mcVersion = stVersionFull
                        spTaskImport.Title1.mcHelpTitle = "ExportImport"
                        spTaskImport.Title1.mcShowHelp = True
                        spTaskImport.Title1.mcLanguage = intLanguage

                        'Variables
                        spTaskExportVariable = New ucTaskExportVariable(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig)
                        spTaskExportVariable.CreateControl()
                        spTaskExportVariable.LoadData(_redmCmd)
                        spTaskExportVariable.Title1.mcTitle = stNameTools
                        spTaskExportVariable.Title1.mcVersion = stVersionFull
                        spTaskExportVariable.Title1.mcHelpTitle = "Variables"
                        spTaskExportVariable.Title1.mcShowHelp = True
                        spTaskExportVariable.Title1.mcLanguage = intLanguage

                        'Format
                        spTaskFormatExport = New ucTaskFormatExport(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig)
                        spTaskFormatExport.CreateControl()
                        spTaskFormatExport.LoadData(_redmCmd, spTaskTransformationXSLT, spTaskImport, spTaskExportVariable)
                        spTaskFormatExport.Title1.mcTitle = stNameTools
                        spTaskFormatExport.Title1.mcVersion = stVersionFull
                        spTaskFormatExport.Title1.mcHelpTitle = "Format"
                        spTaskFormatExport.Title1.mcShowHelp = True
                        spTaskFormatExport.Title1.mcLanguage = intLanguage

                        'BOM
                        spTaskBOM = New ucTaskBOM(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig)
                        spTaskBOM.CreateControl()
                        spTaskBOM.LoadData(_redmCmd, ieProperties)
                        spTaskBOM.Title1.mcTitle = stNameTools
                        spTaskBOM.Title1.mcVersion = stVersionFull
                        spTaskBOM.Title1.mcHelpTitle = "BOM"
                        spTaskBOM.Title1.mcShowHelp = True
                        spTaskBOM.Title1.mcLanguage = intLanguage

                        'Filter
                        spTaskFilterExport = New ucTaskFilterExport(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig)
                        spTaskFilterExport.CreateControl()
                        spTaskFilterExport.LoadData(_redmCmd)
                        spTaskFilterExport.Title1.mcTitle = stNameTools
                        spTaskFilterExport.Title1.mcVersion = stVersionFull
                        spTaskFilterExport.Title1.mcHelpTitle = "Filter"
                        spTaskFilterExport.Title1.mcShowHelp = True
                        spTaskFilterExport.Title1.mcLanguage = intLanguage

                        'Classes

                        spTaskClassesDefinition = New ucTaskClassesArticle(_riedmGlobalVault, cmTaskROperationLaunchClasses, ePDMGStandardTaskConfig)
                        spTaskClassesDefinition.CreateControl()
                        spTaskClassesDefinition.LoadData(_redmCmd, spTaskExportVariable, spTaskTransformationXSLT)
                        spTaskClassesDefinition.Title1.mcTitle = stNameTools
                        spTaskClassesDefinition.Title1.mcVersion = stVersionFull
                        spTaskClassesDefinition.Title1.mcHelpTitle = "Type"
                        spTaskClassesDefinition.Title1.mcShowHelp = True
                        spTaskClassesDefinition.Title1.mcLanguage = intLanguage

                        ' Nine entries, indices 0 to 8. The import page is added last.
                        EpdmPages(0).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg008")
                        EpdmPages(0).mlPageHwnd = spTaskGeneral.Handle.ToInt32()
                        EpdmPages(0).mpoPageImpl = spTaskGeneral

                        EpdmPages(1).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg012")
                        EpdmPages(1).mlPageHwnd = spTaskBOM.Handle.ToInt32()
                        EpdmPages(1).mpoPageImpl = spTaskBOM

                        EpdmPages(2).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg018")
                        EpdmPages(2).mlPageHwnd = spTaskFilterExport.Handle.ToInt32()
                        EpdmPages(2).mpoPageImpl = spTaskFilterExport

                        EpdmPages(3).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg019")
                        EpdmPages(3).mlPageHwnd = spTaskExportPDF.Handle.ToInt32()
                        EpdmPages(3).mpoPageImpl = spTaskExportPDF

                        EpdmPages(4).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg013")
                        EpdmPages(4).mlPageHwnd = spTaskFormatExport.Handle.ToInt32()
                        EpdmPages(4).mpoPageImpl = spTaskFormatExport

                        EpdmPages(5).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg014")
                        EpdmPages(5).mlPageHwnd = spTaskTransformationXSLT.Handle.ToInt32()
                        EpdmPages(5).mpoPageImpl = spTaskTransformationXSLT

                        EpdmPages(6).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg016")
                        EpdmPages(6).mlPageHwnd = spTaskClassesDefinition.Handle.ToInt32()
                        EpdmPages(6).mpoPageImpl = spTaskClassesDefinition

                        'passage de param en variable global
                        EpdmPages(7).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg017")
                        EpdmPages(7).mlPageHwnd = spTaskExportVariable.Handle.ToInt32()
                        EpdmPages(7).mpoPageImpl = spTaskExportVariable

                        ' The import page is built in the same branch because the format page
                        ' links to it.
                        EpdmPages(8).mbsPageName = ePDMGStandardTaskConfig.mcmyCAD.Traduction2("msg020")
                        EpdmPages(8).mlPageHwnd = spTaskImport.Handle.ToInt32()
                        EpdmPages(8).mpoPageImpl = spTaskImport
                        ieProperties.SetSetupPages(EpdmPages)
                End Select
            ElseIf _redmCmd.meCmdType = EdmCmdType.EdmCmd_TaskSetupButton Then
                ' TaskSetupButton: the save step runs only when pages exist from a previous
                ' TaskSetup and the command comment is "OK". Any other button skips saving, but
                ' the pages are still disposed below.
                If Not spTaskGeneral Is Nothing AndAlso _redmCmd.mbsComment = "OK" Then

                    Dim ieProperties As IEdmTaskProperties = _redmCmd.mpoExtra
                    Dim riedmDictionaryManagement As ePDMGatewayStandard2014.Talsaro.EPDM.Library.DictionaryManagement = Nothing
                    ' The general options are reloaded fresh, updated by the general page, then
                    ' written back into the vault dictionary under _rssAddinName. This uses the
                    ' dictionary returned ByRef from LoadGeneralOptions.
                    Dim cmTaskGeneral As OptionsConfigManagement(Of EPDMGateway_GeneralOptions) = LoadGeneralOptions(_riedmGlobalVault, riedmDictionaryManagement)

                    spTaskGeneral.StoreData(_redmCmd, cmTaskGeneral)
                    cmTaskGeneral.SaveConfigurationToConfigString(stConfigDiscover)
                    riedmDictionaryManagement.SetValue(_rssAddinName, stConfigDiscover)
                    riedmDictionaryManagement = Nothing
                    cmTaskGeneral = Nothing

                    ' Every page that was built stores its values through the command. A Nothing
                    ' check skips pages not used by the chosen tool.
                    If Not spTaskFormatExport Is Nothing Then
                        spTaskFormatExport.StoreData(_redmCmd)
                    End If
                    If Not spTaskExportVariable Is Nothing Then
                        spTaskExportVariable.StoreData(_redmCmd)
                    End If
                    If Not spTaskExportPDF Is Nothing Then
                        spTaskExportPDF.StoreData(_redmCmd)
                    End If
                    If Not spTaskBOM Is Nothing Then
                        spTaskBOM.StoreData(_redmCmd)
                    End If
                    If Not spTaskFilterExport Is Nothing Then
                        spTaskFilterExport.StoreData(_redmCmd)
                    End If
                    If Not spTaskClassesDefinition Is Nothing Then
                        spTaskClassesDefinition.StoreData(_redmCmd)
                    End If

                    If Not spTaskClassesFolders Is Nothing Then
                        spTaskClassesFolders.StoreData(_redmCmd)
                    End If
                    If Not spTaskTransformationXSLT Is Nothing Then
                        spTaskTransformationXSLT.StoreData(_redmCmd)
                    End If
                    If Not spTaskImport Is Nothing Then
                        spTaskImport.StoreData(_redmCmd)
                    End If
                    If Not spTaskImportVariable Is Nothing Then
                        spTaskImportVariable.StoreData(_redmCmd)
                    End If
                    If Not spTaskImportOptions Is Nothing Then
                        spTaskImportOptions.StoreData(_redmCmd)
                    End If
                    If Not spTaskImportAvanced Is Nothing Then
                        spTaskImportAvanced.StoreData(_redmCmd)
                    End If
                    If Not spTaskexportdocOptions Is Nothing Then
                        spTaskexportdocOptions.StoreData(_redmCmd)
                    End If
                    If Not spTaskexportdocOptionsEx Is Nothing Then
                        spTaskexportdocOptionsEx.StoreData(_redmCmd)
                    End If

                    If Not spucTaskExportDocVariable Is Nothing Then
                        spucTaskExportDocVariable.StoreData(_redmCmd)
                    End If
                    If Not spucTaskExportDocClassesArticle Is Nothing Then
                        spucTaskExportDocClassesArticle.StoreData(_redmCmd)
                    End If

                    'Mémorisation de l'option pour la supervision
                    Try
                        ' Reads back the value stored under the task name after the pages have
                        ' saved, so it holds the current settings.
                        stConfigDiscover = DirectCast(ieProperties.GetValEx(ieProperties.TaskName), String)
                    Catch
                    End Try

                    If Not stConfigDiscover = "" Then
                        ' A non-empty value is copied into the shared dictionary under
                        ' "ConfigAddin". The value is not written when the read fails or returns
                        ' empty.
                        getDictionaryManagement().SetValue("ConfigAddin", stConfigDiscover)
                    End If

                    'Ajout de la commande de menu
                    AddContextMenu(ieProperties)

                End If
                ' Runs whether or not OK was pressed, so the pages never outlive one dialog
                ' session. Errors during disposal are ignored.
                Try
                    If Not spTaskFormatExport Is Nothing Then
                        spTaskFormatExport.Dispose()

                    End If
                    If Not spTaskExportVariable Is Nothing Then
                        spTaskExportVariable.Dispose()

                    End If
                    If Not spTaskExportPDF Is Nothing Then
                        spTaskExportPDF.Dispose()

                    End If
                    If Not spTaskBOM Is Nothing Then
                        spTaskBOM.Dispose()

                    End If
                    If Not spTaskFilterExport Is Nothing Then
                        spTaskFilterExport.Dispose()

                    End If
                    If Not spTaskClassesDefinition Is Nothing Then
                        spTaskClassesDefinition.Dispose()

                    End If

                    If Not spTaskClassesFolders Is Nothing Then
                        spTaskClassesFolders.Dispose()

                    End If
                    If Not spTaskTransformationXSLT Is Nothing Then
                        spTaskTransformationXSLT.Dispose()

                    End If
                    If Not spTaskImportVariable Is Nothing Then
                        spTaskImportVariable.Dispose()

                    End If
                    If Not spTaskImportOptions Is Nothing Then
                        spTaskImportOptions.Dispose()

                    End If
                    If Not spTaskImportAvanced Is Nothing Then
                        spTaskImportAvanced.Dispose()

                    End If
                    If Not spTaskImport Is Nothing Then
                        spTaskImport.Dispose()

                    End If
                    If Not spTaskexportdocOptions Is Nothing Then
                        spTaskexportdocOptions.Dispose()

                    End If
                    If Not spTaskexportdocOptionsEx Is Nothing Then
                        spTaskexportdocOptionsEx.Dispose()

                    End If
                    If Not spucTaskExportDocVariable Is Nothing Then
                        spucTaskExportDocVariable.Dispose()

                    End If
                    If Not spucTaskExportDocClassesArticle Is Nothing Then
                        spucTaskExportDocClassesArticle.Dispose()

                    End If

                Catch ex As Exception

                End Try
                ' Nulling every field means the next TaskSetupButton without a new TaskSetup fails
                ' the spTaskGeneral check and saves nothing.
                spTaskExportVariable = Nothing
                spTaskExportPDF = Nothing
                spTaskGeneral = Nothing
                spTaskFormatExport = Nothing
                spTaskBOM = Nothing
                spTaskFilterExport = Nothing
                spTaskClassesDefinition = Nothing
                spTaskClassesFolders = Nothing
                spTaskTransformationXSLT = Nothing
                spTaskImport = Nothing
                spTaskImportOptions = Nothing
                spTaskImportVariable = Nothing
                spTaskImportAvanced = Nothing
                spTaskexportdocOptionsEx = Nothing
                spTaskexportdocOptions = Nothing
                spucTaskExportDocVariable = Nothing
                spucTaskExportDocClassesArticle = Nothing
                Try
                    ' The resolver and localisation object from TaskSetup are released here at the
                    ' end of the dialog.
                    If Not raledExternallDll Is Nothing Then
                        raledExternallDll.Dispose()
                        raledExternallDll = Nothing
                    End If
                    If Not ePDMGStandardTaskConfig Is Nothing Then
                        ePDMGStandardTaskConfig.Close()
                        ePDMGStandardTaskConfig = Nothing
                    End If

                Catch ex As Exception

                End Try


            End If

        Catch ex As Exception
            ' Unexpected errors are only logged and return False. blError stays unchanged, so
            ' OnCmd does not cancel.
            Try
                Dim obStandard As New ePDMGatewayStandard2014.Standard("FARO2013")
                obStandard.myCAD_WriteInLog(stNameTools & ": Error in processTaskConfigEvent")
                obStandard.myCAD_WriteErrInLog(ex, Err)
                obStandard.Close()
            Catch

            End Try
            Return False
        End Try
        ' OnCmd ignores this return value and decides cancellation from blError alone.
        Return blreturn
    End Function

    ''' <summary>
    ''' Builds the single explorer menu command for the task from the general page's controls. With
    ''' the checkbox cleared it removes the command instead. It needs spTaskGeneral to still be
    ''' alive, so it must run before the pages are disposed.
    ''' </summary>
    Private Function AddContextMenu(ByVal riedmTaskProperties As IEdmTaskProperties) As EdmTaskMenuCmd()
        'Ajout du menu dans l'explorateur
        If spTaskGeneral.ckbMenu.Checked = True Then
            Dim theCommandMenu(0) As EdmTaskMenuCmd
            theCommandMenu(0).mbsMenuString = spTaskGeneral.txtCmdMenu.Text
            theCommandMenu(0).mbsStatusBarHelp = spTaskGeneral.txtHelpStateBar.Text
            ' The command ID is fixed at 101, so each task exposes at most one menu entry.
            theCommandMenu(0).mlCmdID = 101
            ' The combo index picks the menu flag value: index 2 or 3 gives 33, index 1 gives
            ' 132096, and index 0 or anything else gives 34.
            If spTaskGeneral.swfcbType.SelectedIndex = 2 Then
                theCommandMenu(0).mlEdmMenuFlags = 33
            ElseIf spTaskGeneral.swfcbType.SelectedIndex = 1 Then
                theCommandMenu(0).mlEdmMenuFlags = 132096
            ElseIf spTaskGeneral.swfcbType.SelectedIndex = 3 Then
                theCommandMenu(0).mlEdmMenuFlags = 33
            Else
                theCommandMenu(0).mlEdmMenuFlags = 34
            End If

            riedmTaskProperties.SetMenuCmds(theCommandMenu)

            Return theCommandMenu

        Else

            ' Passing Nothing clears any menu command set earlier for this task.
            riedmTaskProperties.SetMenuCmds(Nothing)

        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Server-side execution. It runs only inside a task host process, checks the registration,
    ''' loads the task settings, and dispatches to the import, document export, list or
    ''' BOM/migration handler. It then updates the scheduling list and writes the final task status
    ''' and log. The returned flag is True when a handler failed.
    ''' </summary>
    Private Function processTaskExecutionRun(ByRef v_ppoData As EdmCmdData(), r_poCmd As EdmCmd) As Boolean

        'Le point d'entrèe pour l'exécutions de la transaction est sollicité.
        'Par 2 moyens
        '1 notifier pour avoir des erreurs
        '2 par l'execution manuel pas de bouton execute

        Dim _gliedmFilesAndParents As List(Of FileAndParent) = Nothing
        Dim r_iei6TaskInstance As IEdmTaskInstance = Nothing
        'Variable
        Dim blreturn As Boolean = False
        Dim cmTaskROperationLaunchClasses As TaskConfigurationManagement(Of TaskConfigData) = New TaskConfigurationManagement(Of TaskConfigData)()
        Dim stConfigDiscover As String = ""
        ' Despite its name, this flag becomes True when a handler reports failure. It chooses the
        ' failed status below and is the returned value.
        Dim blWithoutError As Boolean = False

		'se lancer seulement en tache.
		Dim oprocess As System.Diagnostics.Process = Process.GetCurrentProcess()
		Dim ePDMGStandardTaskLog As ePDMGatewayStandard2014.Standard
		Dim _pDMGTW As String
		Dim cmRemovedList As List(Of TaskListFilesAndFolders.FileList) = New List(Of TaskListFilesAndFolders.FileList)()
		' The process name must contain "task", in any case. In any other process the method
		' returns False immediately and does nothing.
		If Not oprocess.ProcessName.ToLower.Contains("Task".ToLower) Then
			Return blWithoutError
		End If

		r_iei6TaskInstance = _redmCmd.mpoExtra
		' Cleared per run because the field persists on the add-in instance and helpers only
		' append to it.
		_rssLastMessageTask = ""

		' The resolver folder is also handed to the BOM export as the add-in path through
		' GetPathDll.
		If raledExternallDll Is Nothing Then
			Dim assembly As System.Reflection.Assembly = Reflection.Assembly.GetAssembly(Me.GetType())
			raledExternallDll = New ePDMGatewayStandard2014.Talsaro.Library.ExternalDll(assembly.FullName)
			raledExternallDll.AddFolder(System.IO.Path.GetDirectoryName(New Uri(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Assembly.CodeBase).LocalPath))
			raledExternallDll.SetAssemblyResolve()
		End If
		_pDMGTW = raledExternallDll.GetPathDll
		'Note l'option fait l'objet d'un clonage a éviter sous le 2009
		Dim riedmDictionaryManagement As ePDMGatewayStandard2014.Talsaro.EPDM.Library.DictionaryManagement = Nothing
		' Used for the log language and, in the List tool, passed on to the list handler.
		Dim cmGeneralOptions As OptionsConfigManagement(Of EPDMGateway_GeneralOptions) = LoadGeneralOptions(_riedmGlobalVault, riedmDictionaryManagement)

		ePDMGStandardTaskLog = New ePDMGatewayStandard2014.Standard("FARO2013", CInt(cmGeneralOptions.Configuration.General_Language))
		ePDMGStandardTaskLog.mcmyCAD.LoadXml("NLSePDMGateway.xml")

		Try
			' A False registration creates the log, writes the refusal, stores the log under
			' "ePDMGateway-myLog" and marks the task failed. A thrown check marks it failed with a
			' different message.
			If Not ePDMGStandardTaskLog.mcmyCAD.RegistrationsPDM(stVersion, _riedmGlobalVault.Name, _riedmGlobalVault, clmyCAD.enmShowRegistration.ShowInLog) Then
				ePDMGStandardTaskLog.CreateLogFile("PDM Gateway")
				ePDMGStandardTaskLog.myCAD_WriteInLog(ePDMGStandardTaskLog.mcmyCAD.Traduction2("msg021"))
				r_iei6TaskInstance.SetValEx("ePDMGateway-myLog", ePDMGStandardTaskLog.GetLogString())
				' The status details text uses the log with each CRLF replaced by "<BR>", while
				' the raw log is kept in the task value.
				r_iei6TaskInstance.SetStatus(EdmTaskStatus.EdmTaskStat_DoneFailed, -1, ePDMGStandardTaskLog.mcmyCAD.Traduction2("msg021"), Nothing, ePDMGStandardTaskLog.GetLogString.Replace(vbCrLf, "<BR>"))
				Return False
			End If
		Catch ex As Exception
			' If the check throws, the status is set without writing the log value first.
			r_iei6TaskInstance.SetStatus(EdmTaskStatus.EdmTaskStat_DoneFailed, -1, ePDMGStandardTaskLog.mcmyCAD.Traduction2("msg007"), Nothing, ePDMGStandardTaskLog.GetLogString.Replace(vbCrLf, "<BR>"))

			Return False

		End Try

		Try
			' Recherche de parametre déjà existant
			Try
				' Same three-key lookup order as in setup: "Set-" plus task name,
				' "ePDMGateway-Settings", then the task name. An empty result skips all processing
				' and sets no status here.
				stConfigDiscover = DirectCast(r_iei6TaskInstance.GetValEx("Set-" & r_iei6TaskInstance.TaskName), String)
				If stConfigDiscover = "" Then
					stConfigDiscover = DirectCast(r_iei6TaskInstance.GetValEx("ePDMGateway-Settings"), String)
					If stConfigDiscover = "" Then
						stConfigDiscover = DirectCast(r_iei6TaskInstance.GetValEx(r_iei6TaskInstance.TaskName), String)
					End If
				End If

			Catch ex As Exception
				stConfigDiscover = ""
			End Try

			If Not stConfigDiscover = "" Then
				'chargement
				If cmTaskROperationLaunchClasses.LoadConfigurationFromConfigString(stConfigDiscover) Then
					' After a successful parse, IsLoaded gates the real work. The task counter is
					' read and incremented from the vault dictionary by TaskGUID, so numbering
					' survives the add-in being unloaded between runs.
					If cmTaskROperationLaunchClasses.IsLoaded Then

						If cmTaskROperationLaunchClasses.Configuration.NotificationWindows = True Then
							'Notification Demarage
							NotifyStatus(r_iei6TaskInstance.TaskName, ePDMGStandardTaskLog.mcmyCAD.Traduction2("TaskNotification.msg001-1"))
						End If

						'INC0031978 - Windchill - Le numéro de site n’est pas systèmatiquement incrémenté
						' Le compteur est prit depuis la base du coffre.
						GTW_Global.InternalTaskCounter = GetNextCounterTask(_riedmGlobalVault, r_iei6TaskInstance.TaskGUID)
						' GetVersion fills the two locals with the vault's version numbers.
						Dim inYear, InPeriod As Integer
						_riedmGlobalVault.GetVersion(inYear, InPeriod)
						' Import failure sets both flags. blreturn then blocks the scheduling-list
						' update below.
						If cmTaskROperationLaunchClasses.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Import Then
							If ProcessImport(cmTaskROperationLaunchClasses, ePDMGStandardTaskLog, _gliedmFilesAndParents, r_iei6TaskInstance, v_ppoData) = False Then
								blWithoutError = True
								blreturn = True
							End If
							r_iei6TaskInstance.SetValEx("ePDMGateway-myLog", ePDMGStandardTaskLog.GetLogString())
						Else
							If cmTaskROperationLaunchClasses.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.ExportDocument Then

								' ProcessExportDocument fills _gliedmFilesAndParents through its
								' ByRef argument, and cmRemovedList collects list entries whose
								' objects could not be opened.
								If Not ProcessExportDocument(cmTaskROperationLaunchClasses, ePDMGStandardTaskLog, _gliedmFilesAndParents, r_iei6TaskInstance, v_ppoData, cmRemovedList) Then
									blWithoutError = True
								End If
							ElseIf cmTaskROperationLaunchClasses.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.List Then
								' The List tool writes its own status and log, under the key
								' "myPDMtools-myLog", inside the handler.
								processTaskAddFileToList(ePDMGStandardTaskLog, _riedmGlobalVault, v_ppoData, cmTaskROperationLaunchClasses, cmGeneralOptions, r_iei6TaskInstance)
							Else
								' All remaining tools, including Report and Migration, go through
								' the BOM export, which also fills the file list ByRef.
								If Not ProcessExportBOM(cmTaskROperationLaunchClasses, ePDMGStandardTaskLog, _gliedmFilesAndParents, r_iei6TaskInstance, v_ppoData, _pDMGTW, r_poCmd, cmRemovedList) Then
									blWithoutError = True
									If cmTaskROperationLaunchClasses.Configuration.ExportMultiFiles = False Then
										blreturn = False
									End If
									If cmTaskROperationLaunchClasses.Configuration.ExportMode = TaskConfigData.eExportMode.XML AndAlso cmTaskROperationLaunchClasses.Configuration.ImportUseReponseFile = True Then
										blreturn = False
									End If
								End If
							End If
						End If
						' The scheduling list is pruned only when a list is configured, a file
						' list was built, and no import failure occurred. ProcessImport does not
						' fill the file list, so Import runs never reach this call.
						If cmTaskROperationLaunchClasses.Configuration.Task_StartSchedulingList AndAlso _gliedmFilesAndParents IsNot Nothing AndAlso Not String.IsNullOrEmpty(cmTaskROperationLaunchClasses.Configuration.Task_ListName) AndAlso blreturn = False Then
							UptateListAfterProcess(_gliedmFilesAndParents, cmTaskROperationLaunchClasses, ePDMGStandardTaskLog, cmRemovedList) 'Suppression
						End If


						If cmTaskROperationLaunchClasses.Configuration.NotificationWindows = True Then
							'Notification fin de traintement
							NotifyStatus(r_iei6TaskInstance.TaskName, ePDMGStandardTaskLog.mcmyCAD.Traduction2("TaskNotification.msg001-2"))
						End If
					Else
						'probleme
						ePDMGStandardTaskLog.myCAD_WriteInLog(ePDMGStandardTaskLog.mcmyCAD.Traduction2("msg026"))
						' Reached when the settings parsed but IsLoaded is False. The non-empty
						' message then forces the failed status below.
						_rssLastMessageTask = ePDMGStandardTaskLog.mcmyCAD.Traduction2("msg026")
					End If

					If r_iei6TaskInstance IsNot Nothing Then
						' For Import only blWithoutError decides the result. A message such as "no
						' files found" still ends as DoneOK, with that message as the status text.
						If cmTaskROperationLaunchClasses.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Import Then
							If blWithoutError = True Then
								r_iei6TaskInstance.SetValEx("ePDMGateway-myLog", ePDMGStandardTaskLog.GetLogString())
								r_iei6TaskInstance.SetStatus(EdmTaskStatus.EdmTaskStat_DoneFailed, -1, _rssLastMessageTask & ePDMGStandardTaskLog.mcmyCAD.Traduction2("msg027"), Nothing, ePDMGStandardTaskLog.GetLogString.Replace(vbCrLf, "<BR>"))
							Else
								'Transformation du log vide par le message dernier.
								Dim rssImportLog As String = ePDMGStandardTaskLog.GetLogString
								' An empty log is replaced by the last message, and an empty
								' message by "OK", so the status line and log are never blank on
								' success.
								If rssImportLog = "" Then
									rssImportLog = _rssLastMessageTask
								End If
								r_iei6TaskInstance.SetValEx("ePDMGateway-myLog", rssImportLog)
								If String.IsNullOrEmpty(_rssLastMessageTask) Then
									_rssLastMessageTask = "OK"
								End If
								r_iei6TaskInstance.SetStatus(EdmTaskStatus.EdmTaskStat_DoneOK, -1, _rssLastMessageTask, Nothing, rssImportLog)
							End If
						Else
							' For other tools any accumulated message counts as failure. Example:
							' a Report run on two files where one selected item is a folder
							' appends the "msg024" text for that item, so the task ends DoneFailed
							' even though the export succeeded.
							If blWithoutError = True Or Not _rssLastMessageTask = "" Then
								r_iei6TaskInstance.SetValEx("ePDMGateway-myLog", ePDMGStandardTaskLog.GetLogString())
								r_iei6TaskInstance.SetStatus(EdmTaskStatus.EdmTaskStat_DoneFailed, -1, _rssLastMessageTask & ePDMGStandardTaskLog.mcmyCAD.Traduction2("msg027"), Nothing, ePDMGStandardTaskLog.GetLogString.Replace(vbCrLf, "<BR>"))
							Else
								'Transformation du log vide par le message dernier.
								Dim rssLog As String = ePDMGStandardTaskLog.GetLogString
								If rssLog = "" Then
									rssLog = _rssLastMessageTask
								End If
								r_iei6TaskInstance.SetValEx("ePDMGateway-myLog", rssLog)
								If String.IsNullOrEmpty(_rssLastMessageTask) Then
									_rssLastMessageTask = "OK"
								End If
								r_iei6TaskInstance.SetStatus(EdmTaskStatus.EdmTaskStat_DoneOK, -1, _rssLastMessageTask, Nothing, ePDMGStandardTaskLog.GetLogString.Replace(vbCrLf, "<BR>"))
							End If
						End If
					End If
				Else
					' Reached when the stored string does not parse into settings: the task is
					' marked failed with its own message pair.
					ePDMGStandardTaskLog.myCAD_WriteInLog(ePDMGStandardTaskLog.mcmyCAD.Traduction2("msg029"))
					r_iei6TaskInstance.SetStatus(EdmTaskStatus.EdmTaskStat_DoneFailed, -1, ePDMGStandardTaskLog.mcmyCAD.Traduction2("msg028"), Nothing, ePDMGStandardTaskLog.GetLogString.Replace(vbCrLf, "<BR>"))
					r_iei6TaskInstance.SetValEx("ePDMGateway-myLog", ePDMGStandardTaskLog.GetLogString())
					_rssLastMessageTask = ePDMGStandardTaskLog.mcmyCAD.Traduction2("msg029")
				End If
			End If

        Catch ex As Exception
            ' Any unexpected error is appended to the status message, and the current log is
            ' stored before the task is marked failed.
            _rssLastMessageTask += ex.Message
			If Not r_iei6TaskInstance Is Nothing Then
				r_iei6TaskInstance.SetValEx("ePDMGateway-myLog", ePDMGStandardTaskLog.GetLogString())
				r_iei6TaskInstance.SetStatus(EdmTaskStatus.EdmTaskStat_DoneFailed, -1, _rssLastMessageTask & ePDMGStandardTaskLog.mcmyCAD.Traduction2("msg027"), Nothing, ePDMGStandardTaskLog.GetLogString.Replace(vbCrLf, "<BR>"))
			End If
		Finally
            ' Always releases the resolver and the log object, even after an early failure.
            cmTaskROperationLaunchClasses = Nothing
			If Not raledExternallDll Is Nothing Then
				raledExternallDll.Dispose()
				raledExternallDll = Nothing
			End If
			If Not ePDMGStandardTaskLog Is Nothing Then
				If Not ePDMGStandardTaskLog.mcStandard Is Nothing Then
					' The export temp folder is deleted at the end of every run, so nothing in it
					' survives from one run to the next.
					ePDMGStandardTaskLog.mcStandard.DeleteTempFolder("EpdmGatewayExport")
				End If

				ePDMGStandardTaskLog.Close()
				ePDMGStandardTaskLog = Nothing
			End If
		End Try

        _gliedmFilesAndParents = New List(Of FileAndParent)()

        ' The value is True when a handler failed. OnCmd does not read it.
        Return blWithoutError
    End Function

    ''' <summary>
    ''' Removes processed entries from the named scheduling list and saves it back. Files not marked
    ''' Err are dropped, and so are the entries that could not be opened while the file list was
    ''' built. Errors are logged and never rethrown.
    ''' </summary>
    Private Sub UptateListAfterProcess(_gliedmFilesAndParents As List(Of FileAndParent), rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), epdmGatewayStandard As ePDMGatewayStandard2014.Standard, _gErrorList As List(Of TaskListFilesAndFolders.FileList))
        Try
            Dim _mdmDictionnary As ePDMGatewayStandard2014.Talsaro.EPDMCore.Library.DictionaryManagement = Nothing
            ' The list loads from the OnCmd vault. The dictionary variable is passed in as Nothing
            ' and is used afterwards to save, so it relies on LoadListDocPublication to supply it.
            Dim lfaoListFilesAndFolders As ListFilesAndFolders_SaveLoadOptions(Of TaskListFilesAndFolders) = epdmGatewayStandard.mcPdm.LoadListDocPublication(_riedmOnCmdVault, rtcmTaskConfigMng.Configuration.Task_ListName, _mdmDictionnary)
            Dim i As Integer
            ' Entries in state NoTread or OK are removed, and only entries marked Err stay in the
            ' list for a later run.
            For Each FileAndParent As FileAndParent In _gliedmFilesAndParents.FindAll(Function(m) m.Status <> FileAndParent.enmStatus.Err)

                If lfaoListFilesAndFolders.Configuration.DocPublication_ListFile Is Nothing Then
                    Exit For
                End If
                Try
                    ' List IDs are compared as numbers through CDbl. When nothing matches,
                    ' FindIndex returns -1, RemoveAt throws, and the inner Try skips that file.
                    i = lfaoListFilesAndFolders.Configuration.DocPublication_ListFile.FindIndex(Function(m1 As FileList) CDbl(m1.EpdmFileID) = FileAndParent.EpdmFile.ID AndAlso
                                                                                                                  CDbl(m1.ParentFolderID) = FileAndParent.ParentFolder.ID)
                    lfaoListFilesAndFolders.Configuration.DocPublication_ListFile.RemoveAt(i)
                Catch ex As Exception
                End Try

            Next
            Try
                ' Entries that could not be opened, collected by GetFilesAndParents, are removed
                ' by plain comparison of the stored IDs.
                For Each errFile As FileList In _gErrorList
                    If lfaoListFilesAndFolders.Configuration.DocPublication_ListFile Is Nothing Then
                        Exit For
                    End If
                    i = lfaoListFilesAndFolders.Configuration.DocPublication_ListFile.FindIndex(Function(m1 As FileList) m1.EpdmFileID = errFile.EpdmFileID AndAlso
                                                                                                                  m1.ParentFolderID = errFile.ParentFolderID)
                    lfaoListFilesAndFolders.Configuration.DocPublication_ListFile.RemoveAt(i)
                Next

            Catch ex As Exception
            End Try

            Dim strvalue As String = ""

            ' The whole list is serialised again and stored under the list name.
            lfaoListFilesAndFolders.SaveConfigurationToConfigString(strvalue)
            _mdmDictionnary.SetValue(rtcmTaskConfigMng.Configuration.Task_ListName, strvalue)
            _mdmDictionnary = Nothing

        Catch ex As Exception
            epdmGatewayStandard.myCAD_WriteInLog("Erreur dans UptateListAfterProcess")
            epdmGatewayStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the BOM, Report and Migration export. It creates the log under ExportDirectory\Logs,
    ''' refuses a Free licence, collects the files, adjusts the settings for Migration or plain
    ''' export, and hands everything to TaskProcessor. Failures add their text to
    ''' _rssLastMessageTask.
    ''' </summary>
    Private Function ProcessExportBOM(rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), epdmGatewayStandard As ePDMGatewayStandard2014.Standard, ByRef _gliedmFilesAndParents As List(Of FileAndParent), riedmtiTaskInstance As IEdmTaskInstance, v_ppoData As EdmCmdData(), stPathdll As String, r_poCmd As EdmCmd, _gErrorList As List(Of TaskListFilesAndFolders.FileList)) As Boolean

        Dim _gclProcess As TaskProcessor = Nothing


		' Example: an ExportDirectory of "C:\Out" puts the log under "C:\Out\Logs".
		epdmGatewayStandard.CreateLogFile("PDM Gateway", System.IO.Path.Combine(rtcmTaskConfigMng.Configuration.ExportDirectory, "Logs"))

		' A Free licence sets the failed status here and returns False. The caller later sets the
		' status again.
		If epdmGatewayStandard.mcmyCAD.TypeLicence = clmyCAD.e_TypeLicence.Free Then
			epdmGatewayStandard.myCAD_WriteInLog(epdmGatewayStandard.mcmyCAD.Traduction2("msg021"))
			riedmtiTaskInstance.SetStatus(EdmTaskStatus.EdmTaskStat_DoneFailed, -1, epdmGatewayStandard.mcmyCAD.Traduction2("msg021"), Nothing, epdmGatewayStandard.GetLogString.Replace(vbCrLf, "<BR>"))
			Return False
		End If

		Try


            ' In scheduling-list mode the files come from the stored list, otherwise from the
            ' selection in v_ppoData.
            _gliedmFilesAndParents = GetFilesAndParents(epdmGatewayStandard, v_ppoData, rtcmTaskConfigMng, _gErrorList)
            If _gliedmFilesAndParents Is Nothing Then
                epdmGatewayStandard.myCAD_WriteInLog("No files to process")
                Return True
            End If

            ' Migration reports a usage statistic, ignoring errors, then requires the
            ' EnterpriseEdrawing licence.
            If rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Migration Then
                Try
                    epdmGatewayStandard.mcmyCAD.SendStat(_riedmGlobalVault, "Migration", "ePDMGateway")
                Catch ex As Exception

                End Try


				If Not epdmGatewayStandard.mcmyCAD.TypeLicence = clmyCAD.e_TypeLicence.EnterpriseEdrawing Then
					epdmGatewayStandard.myCAD_WriteInLog(epdmGatewayStandard.mcmyCAD.Traduction2("msg021"))
					riedmtiTaskInstance.SetStatus(EdmTaskStatus.EdmTaskStat_DoneFailed, -1, epdmGatewayStandard.mcmyCAD.Traduction2("msg021"), Nothing, epdmGatewayStandard.GetLogString.Replace(vbCrLf, "<BR>"))
					Return False
				End If

                ' Migration overrides the saved settings in memory: links and all configurations
                ' on, filters, multi-level, multi-file, PDF and response-file options off, XML in
                ' Format2015. Nothing here writes these overrides back to the task.
                rtcmTaskConfigMng.Configuration.ExportLink = True

                ' ExportAllVersions is the inverse of ExportOnlyLastVersion. Example: OnlyLast
                ' False gives AllVersions True.
                If rtcmTaskConfigMng.Configuration.ExportOnlyLastVersion Then
                    rtcmTaskConfigMng.Configuration.ExportAllVersions = False
                Else
                    rtcmTaskConfigMng.Configuration.ExportAllVersions = True
                End If
                rtcmTaskConfigMng.Configuration.ExportAllConfigurations = True
                rtcmTaskConfigMng.Configuration.ExportCutListFolder = False
                rtcmTaskConfigMng.Configuration.UseExportFilter = False
                rtcmTaskConfigMng.Configuration.ImportUseReponseFile = False
                rtcmTaskConfigMng.Configuration.MultiNiveau = False
                rtcmTaskConfigMng.Configuration.PartOnly = False
                rtcmTaskConfigMng.Configuration.ExportMultiFiles = False
                rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.XML
                rtcmTaskConfigMng.Configuration.ExportTypeXml = TaskConfigData.eExportTypeXml.Format2015
                rtcmTaskConfigMng.Configuration.PDFExportInFolder = False
                rtcmTaskConfigMng.Configuration.PDFExportInfoInFile = False
                rtcmTaskConfigMng.Configuration.PDFGenerateFile = False
            Else

                Try
                    epdmGatewayStandard.mcmyCAD.SendStat(_riedmGlobalVault, "Export", "ePDMGateway")
                Catch ex As Exception

                End Try

                ' A plain export never exports all versions or only revised versions, whatever was
                ' saved.
                rtcmTaskConfigMng.Configuration.ExportAllVersions = False
                rtcmTaskConfigMng.Configuration.ExportOnlyRevisedVersion = False
            End If

            ' TaskProcessor receives the stored command, the file list and the task instance taken
            ' from r_poCmd.mpoExtra.
            _gclProcess = New TaskProcessor(_riedmGlobalVault, _redmCmd, rtcmTaskConfigMng, _gliedmFilesAndParents, epdmGatewayStandard, r_poCmd.mpoExtra)
            _gclProcess.stPathAddins = stPathdll

            ' The export mode chosen in settings selects the generation path inside TaskProcessor.
            If Not _gclProcess.ProcessExportGeneration(rtcmTaskConfigMng.Configuration.ExportMode) Then

                ' With no detail from the processor, only the generic failure text is logged.
                ' Otherwise the processor's message is appended to it.
                If _gclProcess.LastErrorMessage = "" Then
                    epdmGatewayStandard.myCAD_WriteInLog(epdmGatewayStandard.mcmyCAD.Traduction2("msg025") & vbCrLf)
                    _rssLastMessageTask += epdmGatewayStandard.mcmyCAD.Traduction2("msg025") & vbCrLf
                Else
                    epdmGatewayStandard.myCAD_WriteInLog(epdmGatewayStandard.mcmyCAD.Traduction2("msg025") & _gclProcess.LastErrorMessage & vbCrLf)
                    _rssLastMessageTask += epdmGatewayStandard.mcmyCAD.Traduction2("msg025") & _gclProcess.LastErrorMessage & vbCrLf
                End If

                Return False
            End If
            Return True
        Catch ex As Exception
            ' Exceptions are turned into a False result with the message kept for the status line.
            _rssLastMessageTask += ex.Message
            epdmGatewayStandard.myCAD_WriteInLog(ex.Message)
            Return False
        End Try



    End Function

    ''' <summary>
    ''' Runs the document export on the server. One branch only deletes source files after the
    ''' datasheet action, and the other exports using the folder and notification values that
    ''' processTaskExecutionLaunch stored on the client. It returns True when there is nothing to
    ''' process.
    ''' </summary>
    Private Function ProcessExportDocument(ByVal rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), epdmGatewayStandard As ePDMGatewayStandard2014.Standard, ByRef _gliedmFilesAndParents As List(Of FileAndParent), ByVal riedmtiTaskInstance As IEdmTaskInstance, v_ppoData As EdmCmdData(), _gErrorList As List(Of TaskListFilesAndFolders.FileList)) As Boolean
        Try
            'Nomenclature Moovapps sous contrôle de la version
            Try
                ' The statistic category depends on the export target, and errors from the call
                ' are ignored.
                If rtcmTaskConfigMng.Configuration.TaskExportDoc_Exportvdoc = True Then
                    epdmGatewayStandard.mcmyCAD.SendStat(_riedmGlobalVault, "MoovappsTechCenter", "ePDMGateway")
                Else
                    epdmGatewayStandard.mcmyCAD.SendStat(_riedmGlobalVault, "ExportDocumentWindows", "ePDMGateway")
                End If

            Catch ex As Exception

            End Try
            ' An empty folder argument is passed for the log location.
            epdmGatewayStandard.CreateLogFile("PDM Gateway", "")
            'cas particulier version windows : suppression des fichiers source aprés export
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_Exportvdoc = True AndAlso
               rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocAction = enuVdocAction.ExportDataSheet Then
                ' Datasheet action: the log gets a header, a blank line and the client-side log
                ' from "Notification_logs", then each file is optionally deleted from PDM.
                epdmGatewayStandard.myCAD_WriteInLog(epdmGatewayStandard.mcmyCAD.Traduction2("msg283"))
                epdmGatewayStandard.myCAD_WriteInLog("")
                epdmGatewayStandard.myCAD_WriteInLog(riedmtiTaskInstance.GetValEx("Notification_logs"))
                _gliedmFilesAndParents = GetFilesAndParents(epdmGatewayStandard, v_ppoData, rtcmTaskConfigMng, _gErrorList)
                If _gliedmFilesAndParents Is Nothing Then
                    epdmGatewayStandard.myCAD_WriteInLog("No files to process")
                    Return True
                End If

                If _gliedmFilesAndParents.Count = 0 Then
                    epdmGatewayStandard.myCAD_WriteInLog("No files to process")
                    Return True
                End If

                For Each FileParent As FileAndParent In _gliedmFilesAndParents
                    ' Deletion is per file, and a failure on one file is ignored so the others are
                    ' still tried.
                    If rtcmTaskConfigMng.Configuration.TaskExportDoc_DeletePDMFile = True Then
                        Try
                            FileParent.ParentFolder.DeleteFile(0, FileParent.EpdmFile.ID, True)
                        Catch ex As Exception

                        End Try

                    End If
                Next
            Else
                epdmGatewayStandard.myCAD_WriteInLog(riedmtiTaskInstance.GetValEx("Notification_logs"))
                ' Built before the file list so the analysis and export below can use it.
                Dim cmExportDoc As clExportDocumentaire = New clExportDocumentaire(_riedmGlobalVault, epdmGatewayStandard, rtcmTaskConfigMng)

                _gliedmFilesAndParents = GetFilesAndParents(epdmGatewayStandard, v_ppoData, rtcmTaskConfigMng, _gErrorList)
                If _gliedmFilesAndParents Is Nothing Then
                    epdmGatewayStandard.myCAD_WriteInLog("No files to process")
                    Return True
                End If

                If _gliedmFilesAndParents.Count = 0 Then
                    epdmGatewayStandard.myCAD_WriteInLog("No files to process")
                    Return True
                End If


                ' These values come from task-instance keys written during launch, so a run
                ' without that launch step sees them empty.
                cmExportDoc.SelectFolderID = riedmtiTaskInstance.GetValEx("SelectFolderID")
                cmExportDoc.stLanguage = riedmtiTaskInstance.GetValEx("Notification_Language")
                cmExportDoc.stMailList = riedmtiTaskInstance.GetValEx("Notification_MailList")
                cmExportDoc.stMessage = riedmtiTaskInstance.GetValEx("Notification_Message")
                cmExportDoc.stSubject = riedmtiTaskInstance.GetValEx("Notification_Subject")
                cmExportDoc.stAutoNotify = riedmtiTaskInstance.GetValEx("Notification_AutoNotify")
                ' With no folder ID from launch, the analysis runs here on the server and its
                ' result is stored back for later use.
                If cmExportDoc.SelectFolderID Is Nothing Then
                    If Not cmExportDoc.AnalyseExportFiles(_gliedmFilesAndParents) Then
                        cmExportDoc.Dispose()
                        cmExportDoc = Nothing
                        Return False
                    Else
                        riedmtiTaskInstance.SetValEx("SelectFolderID", cmExportDoc.SelectFolderID)
                    End If
                End If


                'option task export ou local
                If Not rtcmTaskConfigMng.Configuration.TaskExportDoc_Exportvdoc AndAlso rtcmTaskConfigMng.Configuration.TaskExportDoc_WindSyncMode = True Then
                    ' Sync mode is used only for a local export with WindSyncMode on. Every other
                    ' combination uses ExportFiles.
                    If cmExportDoc.ExportFilesSync(_gliedmFilesAndParents, _redmCmd, riedmtiTaskInstance, v_ppoData) = False Then
                        Return False
                    End If
                Else
                    If cmExportDoc.ExportFiles(_gliedmFilesAndParents, _redmCmd, riedmtiTaskInstance, v_ppoData) = False Then
                        Return False
                    End If
                End If
                cmExportDoc.Dispose()
                cmExportDoc = Nothing

            End If


            Return True
        Catch ex As Exception
            ' Errors are logged with details and turned into False, which the caller treats as
            ' failure.
            epdmGatewayStandard.myCAD_WriteInLog("Erreur dans ProcessExportDocument")
            epdmGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shows a tray balloon with the task name and text, then hides and disposes the icon. Errors
    ''' are swallowed so a notification problem never stops the task.
    ''' </summary>
    Private Sub NotifyStatus(stTools As String, stInfo As String)
        Try
            Dim riconAlert As NotifyIcon = New NotifyIcon()
            riconAlert.Icon = My.Resources.PDM_Gateway
            riconAlert.Text = stTools
            riconAlert.Visible = True
            riconAlert.ContextMenuStrip = Nothing

            riconAlert.BalloonTipTitle = stTools
            riconAlert.Visible = True
            riconAlert.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
            riconAlert.BalloonTipText = stInfo
            ' The timeout passed to the balloon is 8000 milliseconds.
            riconAlert.ShowBalloonTip(8000)
            'Libere les resources
            If Not riconAlert Is Nothing Then
                ' The icon is hidden and disposed right after ShowBalloonTip returns.
                riconAlert.Visible = False
                riconAlert.Dispose()
                riconAlert = Nothing
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Process Import
    ''' </summary>
    ''' <param name="rtcmTaskConfigMng"></param>
    ''' <param name="epdmGatewayStandard"></param>
    ''' <param name="_gliedmFilesAndParents"></param>
    ''' <param name="riedmtiTaskInstance"></param>
    ''' <param name="v_ppoData"></param>
    ''' <returns></returns>
    Private Function ProcessImport(rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), epdmGatewayStandard As ePDMGatewayStandard2014.Standard, _gliedmFilesAndParents As List(Of FileAndParent), riedmtiTaskInstance As IEdmTaskInstance, v_ppoData As EdmCmdData()) As Boolean
        'Send stat WebServices
        Try
            ' Reports an import statistic and ignores failures of that call. A Free licence is
            ' then refused, so imports need a paid licence both in setup and at run time.
            epdmGatewayStandard.mcmyCAD.SendStat(_riedmGlobalVault, "Import", "ePDMGateway")
        Catch ex As Exception

        End Try
		' Sets the failed status directly and returns False. The caller then sets the status again
		' from the flags.
		If epdmGatewayStandard.mcmyCAD.TypeLicence = clmyCAD.e_TypeLicence.Free Then
			epdmGatewayStandard.myCAD_WriteInLog(epdmGatewayStandard.mcmyCAD.Traduction2("msg021"))
			riedmtiTaskInstance.SetStatus(EdmTaskStatus.EdmTaskStat_DoneFailed, -1, epdmGatewayStandard.mcmyCAD.Traduction2("msg021"), Nothing, epdmGatewayStandard.GetLogString.Replace(vbCrLf, "<BR>"))
			Return False
		End If
		Try
            ' ERP files are read from an "ERP" subfolder. Example: an ImportDirectory of "C:\In"
            ' is searched in "C:\In\ERP".
            Dim stImportFolder As String = System.IO.Path.Combine(rtcmTaskConfigMng.Configuration.TaskImport_ImportDirectory, "ERP")
            ' PDM mode skips the folder check and goes straight to the synchronised import.
            If rtcmTaskConfigMng.Configuration.TaskImport_TypeMode = TaskConfigData.eTypeModeImport.PDM Then
                'Traitement import via intégrateur PDM
                If Not processImportExecution(epdmGatewayStandard, rtcmTaskConfigMng, _rssLastMessageTask, riedmtiTaskInstance) Then
                    Return False
                End If
                Return True

            End If
            Select Case rtcmTaskConfigMng.Configuration.TaskImport_ImportMode
                Case TaskConfigData.eExportMode.XML
                    ' Only the top level of the ERP folder is searched. Finding no file of the
                    ' chosen type is not an error: the message is set and True is returned, which
                    ' gives DoneOK with that message.
                    If System.IO.Directory.GetFiles(stImportFolder, "*.xml", System.IO.SearchOption.TopDirectoryOnly).Length <> 0 Then
                        If Not processImportExecution(epdmGatewayStandard, rtcmTaskConfigMng, _rssLastMessageTask, riedmtiTaskInstance) Then
                            Return False
                        End If
                    Else
                        ' The translated message takes the file type as a parameter, and the
                        ' folder path is appended to it.
                        _rssLastMessageTask = epdmGatewayStandard.mcmyCAD.Traduction2("msg023", "XML") & stImportFolder
                        epdmGatewayStandard.myCAD_WriteInLog(_rssLastMessageTask)
                    End If

                Case TaskConfigData.eExportMode.CSV
                    If System.IO.Directory.GetFiles(stImportFolder, "*.csv", System.IO.SearchOption.TopDirectoryOnly).Length <> 0 Then
                        If Not processImportExecution(epdmGatewayStandard, rtcmTaskConfigMng, _rssLastMessageTask, riedmtiTaskInstance) Then
                            Return False
                        End If
                    Else
                        _rssLastMessageTask = epdmGatewayStandard.mcmyCAD.Traduction2("msg023", "CSV") & stImportFolder
                        epdmGatewayStandard.myCAD_WriteInLog(_rssLastMessageTask)
                    End If


            End Select
            ' Also reached when the import mode is neither XML nor CSV, so such a run reports
            ' success with no work done.
            Return True
        Catch ex As Exception
            _rssLastMessageTask += ex.Message
            epdmGatewayStandard.myCAD_WriteInLog(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds the selected files to the named publication list, each with the version recorded at
    ''' launch and the current user's name, then sets the task status itself. The _riedmOnCmdVault
    ''' parameter hides the field of the same name, and the caller passes the global vault into it.
    ''' </summary>
    Private Function processTaskAddFileToList(epdmGatewayStandard As ePDMGatewayStandard2014.Standard, _riedmOnCmdVault As EdmVault5, v_ppoData As Array, rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), Options_General As OptionsConfigManagement(Of EPDMGateway_GeneralOptions), riedmtiTaskInstance As IEdmTaskInstance) As Boolean
        Dim _gliedmFiles As List(Of FileList) = New List(Of FileList)()

        Try

            Try
                ' Copies the client-side log written by AddVersionToppoData under "LaunchLog" into
                ' this log.
                epdmGatewayStandard.myCAD_WriteInLog(riedmtiTaskInstance.GetValEx("LaunchLog"))
            Catch

            End Try

            Dim listName As String = rtcmTaskConfigMng.Configuration.Task_ListName

            ' With no list name the task is marked failed, yet the method returns True.
            If listName = "" Then
                epdmGatewayStandard.myCAD_WriteInLog(epdmGatewayStandard.mcmyCAD.Traduction2("DocPublication.msg067"))
                riedmtiTaskInstance.SetValEx("myPDMtools-myLog", epdmGatewayStandard.GetLogString())
                riedmtiTaskInstance.SetStatus(EdmTaskStatus.EdmTaskStat_DoneFailed, -1, epdmGatewayStandard.mcmyCAD.Traduction2("myPDMtools.msg010"), , Nothing)
                Return True

            End If
            Dim _glstFile As List(Of FileAndParent) = New List(Of FileAndParent)()
            Try
                ' The user name recorded with each entry is that of the user logged into the
                ' vault.
                Dim oUser As IEdmUser5 = CType(_riedmGlobalVault, IEdmUserMgr5).GetLoggedInUser()
                ' The versions captured at launch. GetVersionToppoData returns an empty list
                ' rather than Nothing when they are missing or unreadable.
                Dim _gliedmFiles4VVersion As List(Of FileAndParentID) = GetVersionToppoData(epdmGatewayStandard, riedmtiTaskInstance)
                If _gliedmFiles4VVersion Is Nothing Then
                    _gliedmFiles4VVersion = New List(Of FileAndParentID)()
                End If
                For Each objData As Object In v_ppoData
                    Dim ieccdData As EdmCmdData = CType(objData, EdmCmdData)
                    Dim iedmf5File As IEdmFile5 = Nothing
                    Dim iedmfParent As IEdmFolder5 = Nothing
                    Dim inFileID As Long = 0
                    Dim inParentID As Long = 0
                    inFileID = ieccdData.mlObjectID1
                    inParentID = ieccdData.mlObjectID2

                    ' ID 0 means no object, so the lookup is skipped and the entry is ignored
                    ' below.
                    If Not inFileID = 0 Then
                        iedmf5File = _riedmOnCmdVault.GetObject(EdmObjectType.EdmObject_File, CInt(inFileID))
                    Else
                        iedmf5File = Nothing
                    End If

                    If Not inParentID = 0 Then
                        iedmfParent = _riedmOnCmdVault.GetObject(EdmObjectType.EdmObject_Folder, CInt(inParentID))
                    Else
                        iedmfParent = Nothing
                    End If
                    ' Only entries with both a file and a folder are added.
                    If Not iedmf5File Is Nothing AndAlso Not iedmfParent Is Nothing AndAlso Not iedmf5File Is Nothing Then
                        Dim inVersion As Integer
                        ' The version is matched on both file ID and folder ID. Example: a file
                        ' launched from folder 12 but run with folder 15 finds no match, is
                        ' logged, and gets version -1.
                        Dim iVersionMem As FileAndParentID = _gliedmFiles4VVersion.Find(Function(m) m.IDFile = inFileID AndAlso m.IDFolder = inParentID)
                        If iVersionMem IsNot Nothing Then
                            inVersion = iVersionMem.Version
                        Else
                            epdmGatewayStandard.myCAD_WriteInLog(iedmf5File.Name & " -> Version no found")
                            inVersion = -1
                        End If
                        epdmGatewayStandard.myCAD_WriteInLog(epdmGatewayStandard.mcmyCAD.Traduction2("DocPublication.msg069", iedmf5File.Name, oUser.Name,
                                                                                                     CStr(inVersion)))

                        ' The entry stores name, IDs as strings, version, user and local path. The
                        ' path comes from GetLocalPath for that folder.
                        _gliedmFiles.Add(New FileList(iedmf5File.Name, CStr(inFileID), CStr(inParentID),
                                                          inVersion, oUser.Name, iedmf5File.GetLocalPath(CInt(inParentID))))


                        _glstFile.Add(New FileAndParent(iedmf5File, iedmfParent))

                    End If
                Next

            Catch ex As Exception
                epdmGatewayStandard.myCAD_WriteInLog("Error on processTaskDocPublication, Add _gliedmFilesAndParents")
                epdmGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            End Try

            ' The list dictionary is named "PDM_Gateway_List". The last argument decides, from the
            ' task settings, how duplicates are handled.
            Dim ompMemoryDictionnary As New ePDMGatewayStandard2014.Talsaro.EPDMCore.Library.DictionaryManagement(_riedmGlobalVault, "PDM_Gateway_List", True)
            epdmGatewayStandard.mcPdm.AddFileToListDocPublication(_riedmGlobalVault, listName, _gliedmFiles, ompMemoryDictionnary, rtcmTaskConfigMng.Configuration.Task_ListFileUsedVersionCheckDoublon)

            riedmtiTaskInstance.SetValEx("myPDMtools-myLog", epdmGatewayStandard.GetLogString())
            riedmtiTaskInstance.SetStatus(EdmTaskStatus.EdmTaskStat_DoneOK, -1, epdmGatewayStandard.mcmyCAD.Traduction2("myPDMtools.msg009"), Nothing, epdmGatewayStandard.GetLogString().Replace(vbCrLf, "<BR>"))
            Return True
        Catch ex As Exception
            epdmGatewayStandard.myCAD_WriteInLog(ex.Message)
            Return False
        Finally
            ' The log object passed in is closed here, so the caller's log has already been closed
            ' when control returns.
            If Not epdmGatewayStandard Is Nothing Then
                epdmGatewayStandard.Close()
                epdmGatewayStandard = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' Reads the "FileAndParentID" value written by AddVersionToppoData and deserialises it as XML
    ''' into a list. A missing value or an unreadable one yields an empty list, and the error case
    ''' is logged.
    ''' </summary>
    Private Function GetVersionToppoData(myPDMStandard As ePDMGatewayStandard2014.Standard, otaskInstance As IEdmTaskInstance) As List(Of FileAndParentID)
        Try
            Dim strFileAndParentID As String = ""
            strFileAndParentID = CStr(otaskInstance.GetValEx("FileAndParentID"))
            Dim rliedmfImportList As List(Of FileAndParentID)
            ' GetValEx gives Nothing when the key was never set, for example when the task was not
            ' launched through processTaskExecutionLaunch.
            If strFileAndParentID Is Nothing Then
                Return New List(Of FileAndParentID)()
            End If
            Dim ser As New System.Xml.Serialization.XmlSerializer(GetType(List(Of FileAndParentID)))
            Dim mstream As System.IO.Stream = New System.IO.MemoryStream()
            Dim mwriter As System.IO.StreamWriter = New System.IO.StreamWriter(mstream)
            mwriter.Write(strFileAndParentID)
            mwriter.Flush()
            mstream.Position = 0
            ' The type must match the one passed to XmlSerializer in AddVersionToppoData, or
            ' deserialisation throws and the empty list is returned.
            rliedmfImportList = CType(ser.Deserialize(mstream), List(Of FileAndParentID))

            Return rliedmfImportList
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("Erreur dans GetVersionToppoData")
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return New List(Of FileAndParentID)()
        End Try

    End Function

    ''' <summary>
    ''' Builds the list of file and folder pairs to process, either from the stored scheduling list
    ''' or from the command data. Every path returns a list object, empty when nothing resolves.
    ''' Entries of the scheduling list that throw on lookup are added to _gErrorList when one is
    ''' given.
    ''' </summary>
    Private Function GetFilesAndParents(epdmGatewayStandard As ePDMGatewayStandard2014.Standard, v_ppoData As Array, rtcmTaskConfig As TaskConfigurationManagement(Of TaskConfigData), _gErrorList As List(Of TaskListFilesAndFolders.FileList)) As List(Of FileAndParent)
        Dim _gliedmFilesAndParents As List(Of FileAndParent) = New List(Of FileAndParent)()
        Try
            Dim _eToolsUsed As TaskConfigData.ToolsName = rtcmTaskConfig.Configuration.Task_ToolsUsed
            'Verification si utilisation de la liste
            If rtcmTaskConfig.Configuration.Task_StartSchedulingList Then
                ' Passed to LoadListDocPublication with no value. It is not used after that call.
                Dim omdmDictionnary As ePDMGatewayStandard2014.Talsaro.EPDMCore.Library.DictionaryManagement = Nothing
                'get list files
                Dim listName As String = rtcmTaskConfig.Configuration.Task_ListName
                ' An unnamed list is logged and gives an empty result, not an error.
                If String.IsNullOrEmpty(listName) Then
                    epdmGatewayStandard.myCAD_WriteInLog(epdmGatewayStandard.mcmyCAD.Traduction2("DocPublication.msg067"))
                    Return _gliedmFilesAndParents

                End If

                ' Lists load from the OnCmd vault. Its ID values are strings converted with CInt
                ' below.
                Dim lfaoListFilesAndFolders As ListFilesAndFolders_SaveLoadOptions(Of TaskListFilesAndFolders) = epdmGatewayStandard.mcPdm.LoadListDocPublication(_riedmOnCmdVault, listName, omdmDictionnary)

                ' A missing or empty list is logged with its name, and an empty result is
                ' returned.
                If lfaoListFilesAndFolders.Configuration.DocPublication_ListFile Is Nothing OrElse lfaoListFilesAndFolders.Configuration.DocPublication_ListFile.Count = 0 Then
                    epdmGatewayStandard.myCAD_WriteInLog(epdmGatewayStandard.mcmyCAD.Traduction2("DocPublication.msg068", listName))
                    Return _gliedmFilesAndParents
                End If
                _gliedmFilesAndParents = New List(Of FileAndParent)()
                For Each FileList As TaskListFilesAndFolders.FileList In lfaoListFilesAndFolders.Configuration.DocPublication_ListFile

                    Try

                        Dim iedmf5ToDrawingReference As IEdmFile5 = Nothing
                        Dim iedmfFolderDrw As IEdmFolder5 = Nothing
                        'vérification dans la liste on verifie si le fichier est encore present ou si il était déjà supprimé.

                        'recherche du fichier
                        iedmf5ToDrawingReference = Nothing
                        iedmfFolderDrw = Nothing
                            ' Lookups that return Nothing are skipped without a log entry. Only
                            ' lookups that throw reach the Catch and the error list.
                            iedmf5ToDrawingReference = _riedmOnCmdVault.GetObject(EdmObjectType.EdmObject_File, CInt(FileList.EpdmFileID))
                            iedmfFolderDrw = _riedmOnCmdVault.GetObject(EdmObjectType.EdmObject_Folder, CInt(FileList.ParentFolderID))

                        If Not iedmf5ToDrawingReference Is Nothing AndAlso Not iedmfFolderDrw Is Nothing Then
                            _gliedmFilesAndParents.Add(New FileAndParent(iedmf5ToDrawingReference, iedmfFolderDrw))
                        End If
                    Catch ex As Exception
                        ' The error list later lets UptateListAfterProcess remove these entries
                        ' from the stored list.
                        epdmGatewayStandard.myCAD_WriteInLog(epdmGatewayStandard.mcmyCAD.Traduction2("myPDMtools.msg001-3", FileList.EpdmFileID, FileList.ParentFolderID))
                            epdmGatewayStandard.myCAD_WriteInLog(epdmGatewayStandard.mcmyCAD.Traduction2("myPDMtools.msg001-4"))
                            epdmGatewayStandard.myCAD_WriteErrInLog(ex, Err)
                            If _gErrorList IsNot Nothing Then
                                _gErrorList.Add(FileList)
                            End If
                        End Try
                Next
            Else
                ' Without a scheduling list, the selection in v_ppoData is resolved, adding to the
                ' empty list passed in.
                _gliedmFilesAndParents = GetFilesAndParentsForppoData(epdmGatewayStandard, v_ppoData, _eToolsUsed, _gliedmFilesAndParents)
            End If
            Return _gliedmFilesAndParents
        Catch ex As Exception
            epdmGatewayStandard.myCAD_WriteInLog("Error on GetFilesAndParents " & ex.Message)
            Return _gliedmFilesAndParents
        End Try
    End Function

    ''' <summary>
    ''' Turns the command data into file and folder pairs. mlLongData1 equal to 1 marks a file; any
    ''' other value is treated as a folder whose ID is in mlObjectID1. Migration and ExportDocument
    ''' accept folders, and every other tool accepts only files.
    ''' </summary>
    Private Function GetFilesAndParentsForppoData(epdmGatewayStandard As ePDMGatewayStandard2014.Standard, v_ppoData As Array, Task_ToolsUsed As TaskConfigData.ToolsName, _gliedmFilesAndParents As List(Of FileAndParent)) As List(Of FileAndParent)
        Dim iedmf5File As IEdmFile5
        Dim iedmfParent As IEdmFolder5
        Dim inFileID As Integer
        Dim inParentID As Integer
        Dim ieName As String
        For Each objData As Object In v_ppoData
            Dim ieccdData As EdmCmdData = CType(objData, EdmCmdData)
            iedmf5File = Nothing
            iedmfParent = Nothing

            inFileID = ieccdData.mlObjectID1
            inParentID = ieccdData.mlObjectID2
            ' The same marker is written as 1 for each file entry built in
            ' processTaskExecutionLaunch.
            Dim ieType As Long = ieccdData.mlLongData1
            ieName = ieccdData.mbsStrData1

            ' Migration and ExportDocument log lookup failures per item and carry on with the next
            ' one.
            If Task_ToolsUsed = TaskConfigData.ToolsName.Migration Or Task_ToolsUsed = TaskConfigData.ToolsName.ExportDocument Then
                Try
                    If ieType = 1 Then
                        'File
                        If Not inFileID = 0 Then
                            iedmf5File = _riedmOnCmdVault.GetObject(EdmObjectType.EdmObject_File, inFileID)
                        Else
                            iedmf5File = Nothing
                        End If
                        If Not inParentID = 0 Then
                            iedmfParent = _riedmOnCmdVault.GetObject(EdmObjectType.EdmObject_Folder, inParentID)
                        Else
                            iedmfParent = Nothing
                        End If
                        If Not iedmf5File Is Nothing AndAlso Not iedmfParent Is Nothing Then
                            _gliedmFilesAndParents.Add(New FileAndParent(iedmf5File, iedmfParent))
                        End If
                    Else
                        'Folder
                        If Not inFileID = 0 Then
                            ' For ExportDocument a folder expands to all its files, including
                            ' those in nested subfolders. For Migration the folder itself is added
                            ' with a Nothing file.
                            iedmfParent = _riedmOnCmdVault.GetObject(EdmObjectType.EdmObject_Folder, inFileID)
                        Else
                            iedmfParent = Nothing
                        End If
                        'Add file from folder
                        If Task_ToolsUsed = TaskConfigData.ToolsName.ExportDocument Then
                            'sousdossier
                            GetFileToFilesInFolder(_riedmGlobalVault, iedmfParent, _gliedmFilesAndParents)
                            ProcessSubFolder(_riedmGlobalVault, iedmfParent, _gliedmFilesAndParents)
                        Else
                            ' Code using this list for Migration must allow EpdmFile to be Nothing
                            ' on folder entries.
                            _gliedmFilesAndParents.Add(New FileAndParent(Nothing, iedmfParent))
                        End If
                    End If
                Catch ex As Exception
                    epdmGatewayStandard.myCAD_WriteInLog("Impossible to get file id " & inFileID & " Folder ID : " & inParentID)
                    epdmGatewayStandard.myCAD_WriteInLog("Message : " & ex.Message)
                End Try
            Else
                ' For other tools a folder item leaves both objects Nothing, so it only adds the
                ' "msg024" text and the item name to the status message.
                If ieType = 1 Then
                    'File

                    Try
                        If Not inFileID = 0 Then
                            iedmf5File = _riedmOnCmdVault.GetObject(EdmObjectType.EdmObject_File, inFileID)
                        Else
                            iedmf5File = Nothing
                        End If


                        If Not inParentID = 0 Then
                            iedmfParent = _riedmOnCmdVault.GetObject(EdmObjectType.EdmObject_Folder, inParentID)
                        Else
                            iedmfParent = Nothing
                        End If

                    Catch ex As Exception
                    End Try

                End If

                ' Any unresolved item appends to _rssLastMessageTask, which later makes a
                ' non-import run report failure.
                If iedmf5File Is Nothing OrElse iedmfParent Is Nothing Then
                    _rssLastMessageTask += epdmGatewayStandard.mcmyCAD.Traduction2("msg024") & ieName & vbCrLf
                ElseIf Not iedmf5File Is Nothing Then
                    _gliedmFilesAndParents.Add(New FileAndParent(iedmf5File, iedmfParent))
                End If
            End If
        Next
        Return _gliedmFilesAndParents
    End Function

    ''' <summary>
    ''' Client-side launch step, run before the task is queued. It returns True at once inside a
    ''' task host process. Otherwise it loads the settings, then prepares what the server run needs:
    ''' version data for List, a possibly rebuilt file list and user choices for Report, folder and
    ''' notification data for ExportDocument, and a database reset for Migration. False cancels the
    ''' launch.
    ''' </summary>
    Private Function processTaskExecutionLaunch(ByRef poCmd As EdmCmd, ByRef ppoData As EdmCmdData()) As Boolean
        'Variable
        Dim blreturn As Boolean = False
        'se lancer seulement en tache.
        Dim oProcess As System.Diagnostics.Process = Process.GetCurrentProcess()
        Dim _gliedmFilesAndParents As List(Of FileAndParent)
        Dim inFileID As Long
        Dim inParentID As Long
        Dim stName As String
        Dim riedmFile As IEdmFile5 = Nothing
        Dim riedmFolder As IEdmFolder5 = Nothing
        Dim esPDMGStandardTaskLaunch As ePDMGatewayStandard2014.Standard = Nothing
        Dim iei6TaskInstance As IEdmTaskInstance = Nothing
        Dim cmTaskROperationLaunchClasses As TaskConfigurationManagement(Of TaskConfigData) = New TaskConfigurationManagement(Of TaskConfigData)()
        Dim stConfigDiscover As String = ""
        Dim inLanguage As Integer

        Try
            ' The opposite test to processTaskExecutionRun: in a process whose name contains
            ' "task" this step is skipped and the launch goes ahead.
            If oProcess.ProcessName.ToLower.Contains("Task".ToLower) Then
                Return True
            End If

            ' La tache n'est pas en cours d'excécution au moment du chargement de la tache sur le client
            'get list data for the task
            Try
                ' PDM passes the task instance in mpoExtra, and every value stored with SetValEx
                ' below is written to it for the server run.
                iei6TaskInstance = _redmCmd.mpoExtra

                Try
                    'Recherche de parametre déjà existant
                    stConfigDiscover = DirectCast(iei6TaskInstance.GetValEx("Set-" & iei6TaskInstance.TaskName), String)
                    If stConfigDiscover = "" Then
                        stConfigDiscover = DirectCast(iei6TaskInstance.GetValEx("ePDMGateway-Settings"), String)
                        If stConfigDiscover = "" Then
                            stConfigDiscover = DirectCast(iei6TaskInstance.GetValEx(iei6TaskInstance.TaskName), String)
                        End If
                    End If
                Catch ex As Exception

                End Try

            Catch ex As Exception
                _rssLastMessageTask = ex.Message
            End Try

            'Note l'option fait l'objet d'un clonage a éviter sous le 2009
            If Not stConfigDiscover = "" Then
                'Chargement de la libraire Sysaza
                AddAssemblyResolve()
                Dim riedmDictionaryManagement As ePDMGatewayStandard2014.Talsaro.EPDM.Library.DictionaryManagement = Nothing
                Dim cmGeneralOptions As OptionsConfigManagement(Of EPDMGateway_GeneralOptions) = LoadGeneralOptions(_riedmGlobalVault, riedmDictionaryManagement)

                esPDMGStandardTaskLaunch = New ePDMGatewayStandard2014.Standard("FARO2013", CInt(cmGeneralOptions.Configuration.General_Language))
                inLanguage = CInt(cmGeneralOptions.Configuration.General_Language)
                esPDMGStandardTaskLaunch.mcmyCAD.LoadXml("NLSePDMGateway.xml")
                esPDMGStandardTaskLaunch.CreateLogFile("")

                ' The resolver is released as soon as the settings are parsed. Later code that
                ' needs it calls AddAssemblyResolve again.
                If cmTaskROperationLaunchClasses.LoadConfigurationFromConfigString(stConfigDiscover) Then
                    'On déchargerai la dll une fois que le chargement de l'option est fait.
                    If Not raledExternallDll Is Nothing Then
                        raledExternallDll.Dispose()
                        raledExternallDll = Nothing
                    End If

                    ' Named nomenclature and Import need no client preparation, so the launch is
                    ' accepted immediately.
                    If cmTaskROperationLaunchClasses.IsLoaded Then
                        Select Case cmTaskROperationLaunchClasses.Configuration.NomenclatureType
                            Case TaskConfigData.eNomenclatureType.Nammed
                                'On traite que les documents de SW
                                Return True
                            Case Else
                                If cmTaskROperationLaunchClasses.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Import Then
                                    Return True
                                End If
                        End Select
                    End If
                End If
            End If

            ' For List, only the local versions of the selection are recorded for the server to
            ' read.
            If cmTaskROperationLaunchClasses.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.List Then
                AddVersionToppoData(ppoData, _riedmGlobalVault, iei6TaskInstance, inLanguage, esPDMGStandardTaskLaunch)
                Return True
            End If


            ' Report does the whole client-side preparation: resolve the files, ask the user,
            ' optionally launch an external tool, then replace the selection with the dependency
            ' list.
            If cmTaskROperationLaunchClasses.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Report Then
                'on prepare tout deja ici

                _gliedmFilesAndParents = New List(Of FileAndParent)()

                ' The same file-only resolution as GetFilesAndParentsForppoData. Unresolved items
                ' add a message to _rssLastMessageTask.
                For Each objData As Object In ppoData
                    Dim ieccdData As EdmCmdData = CType(objData, EdmCmdData)

                    riedmFile = Nothing
                    riedmFolder = Nothing

                    inFileID = ieccdData.mlObjectID1
                    inParentID = ieccdData.mlObjectID2
                    Dim inType As Long = ieccdData.mlLongData1
                    stName = ieccdData.mbsStrData1
                    If inType = 1 Then
                        'File
                        Try

                            If Not inFileID = 0 Then
                                riedmFile = _riedmOnCmdVault.GetObject(EdmObjectType.EdmObject_File, CInt(inFileID))
                            Else
                                riedmFile = Nothing
                            End If

                            If Not inParentID = 0 Then
                                riedmFolder = _riedmOnCmdVault.GetObject(EdmObjectType.EdmObject_Folder, CInt(inParentID))
                            Else
                                riedmFolder = Nothing
                            End If

                        Catch ex As Exception
                        End Try


                    End If


                    If riedmFile Is Nothing OrElse riedmFolder Is Nothing Then
                        _rssLastMessageTask += esPDMGStandardTaskLaunch.mcmyCAD.Traduction2("msg024") & stName & vbCrLf
                    ElseIf Not riedmFile Is Nothing Then
                        _gliedmFilesAndParents.Add(New FileAndParent(riedmFile, riedmFolder))

                    End If
                Next

                ' Answering No cancels the launch. The prompt formats the task name into the
                ' translated question.
                If cmTaskROperationLaunchClasses.Configuration.AskUser = True Then
                    If MessageBox.Show(String.Format(esPDMGStandardTaskLaunch.mcmyCAD.Traduction2("AskMessage"), iei6TaskInstance.TaskName), iei6TaskInstance.TaskName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                        Return False
                    End If
                End If

				' The user picks which configurations to export from those found on the BOM heads.
				' The edited settings are written under both "Set-" plus task name and
				' "ePDMGateway-Settings", which the run step reads first.
				If cmTaskROperationLaunchClasses.Configuration.AskUserConfig = True Then
					Dim ClobjTmpProcessor As TaskProcessor = New TaskProcessor(_riedmGlobalVault, Nothing, cmTaskROperationLaunchClasses, _gliedmFilesAndParents, esPDMGStandardTaskLaunch, Nothing)

					Dim lstBomHeads As List(Of FileAndParent) = ClobjTmpProcessor.RetrieveBomHeads()

					If LoadfrmAskOptionsConfigExport(lstBomHeads, cmTaskROperationLaunchClasses, esPDMGStandardTaskLaunch) = False Then
						Return False
					Else
						Dim stConfig As String = ""
						' Settings are stored only when serialisation succeeds and gives a
						' non-empty string.
						If cmTaskROperationLaunchClasses.SaveConfigurationToConfigString(stConfig) Then
							If Not stConfig = "" Then
								iei6TaskInstance.SetValEx("Set-" & iei6TaskInstance.TaskName, stConfig)
								iei6TaskInstance.SetValEx("ePDMGateway-Settings", stConfig)
							End If
						End If

					End If
				End If

				' An external assembly is called only when its configured path contains a fixed
				' executable name.
				If cmTaskROperationLaunchClasses.Configuration.MigrationStartExe = True Then

                    ' The external executable is loaded by its full path through reflection. Its
                    ' "Events" type gets a new instance, and "Launch" is invoked with the command
                    ' and the data array.
                    If Not cmTaskROperationLaunchClasses.Configuration.MigrationStartExePath Is Nothing AndAlso cmTaskROperationLaunchClasses.Configuration.MigrationStartExePath.Contains("PDMGateway_Dynamics.exe") Then
                        Try
                            Dim FullPathTools As String = cmTaskROperationLaunchClasses.Configuration.MigrationStartExePath
                            If System.IO.File.Exists(FullPathTools) Then

                                ' Any load or call error is logged and the launch continues. A
                                ' missing file is logged using the resolver's folder.
                                Dim mTypeFullTool As Type = System.Reflection.Assembly.LoadFile(FullPathTools).GetType("PDMGateway_Dynamics.Events")
                                Dim mInstance As Object = Activator.CreateInstance(mTypeFullTool, False)

                                Dim MthodInfo As System.Reflection.MethodInfo = mTypeFullTool.GetMethod("Launch")
                                Dim MthodParams As Object() = New Object() {poCmd, ppoData}
                                MthodInfo.Invoke(mInstance, MthodParams)
                            Else
                                AddAssemblyResolve()
                                esPDMGStandardTaskLaunch.myCAD_WriteInLog(System.IO.Path.Combine(raledExternallDll.GetPathDll, "PDMGateway_Dynamics.exe") & ": do not exist")
                            End If
                        Catch ex As Exception
                            esPDMGStandardTaskLaunch.myCAD_WriteInLog(stNameTools & ": Error in PDMGateway_Dynamics")
                            esPDMGStandardTaskLaunch.myCAD_WriteErrInLog(ex, Err)
                        End Try
                    End If


                End If

                ' Dependency rebuilding applies only when exactly one file was selected, the menu
                ' entry option is on, and the article check and export-all options are off.
                ' Otherwise the 3D-on-drawing option is tried.
                If cmTaskROperationLaunchClasses.Configuration.AddMenuEntry = True AndAlso cmTaskROperationLaunchClasses.Configuration.NocheckArticle = False AndAlso _gliedmFilesAndParents.Count = 1 AndAlso cmTaskROperationLaunchClasses.Configuration.ExportAllArticles = False Then
                    'Vérification et prise en compte des 3d sur cette modification pour l'export uniquement
                    'Ajout des fichier conrespondant au dessin.

                    Dim oclDependancies As ClDependencies = New ClDependencies(esPDMGStandardTaskLaunch)
                    ' A Nothing result from the dependency helper cancels the launch.
                    _gliedmFilesAndParents = oclDependancies.AddFileToRebuild(_gliedmFilesAndParents, cmTaskROperationLaunchClasses.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Migration)

                    If _gliedmFilesAndParents Is Nothing Then
                        Return False
                    End If

                    Dim riedmNewPpoData As EdmCmdData() = Nothing
                    For Each FileAndParent As FileAndParent In _gliedmFilesAndParents
                        Dim riedmedpNewDependency As EdmCmdData

                        ' Each entry is rebuilt from scratch. mlLongData1 is 1 so the server side
                        ' treats it as a file, and the string field holds the local path for that
                        ' folder.
                        riedmedpNewDependency.mbsStrData1 = FileAndParent.EpdmFile.GetLocalPath(FileAndParent.ParentFolder.ID)
                        riedmedpNewDependency.mbsStrData2 = ""
                        riedmedpNewDependency.mbsStrData3 = Nothing
                        riedmedpNewDependency.mlLongData1 = 1
                        riedmedpNewDependency.mlLongData2 = 11
                        riedmedpNewDependency.mlLongData3 = 0
                        riedmedpNewDependency.mlObjectID1 = FileAndParent.EpdmFile.ID
                        riedmedpNewDependency.mlObjectID2 = FileAndParent.ParentFolder.ID
                        riedmedpNewDependency.mlObjectID3 = 0
                        riedmedpNewDependency.mlObjectID4 = 0
                        riedmedpNewDependency.mpoExtra = Nothing

                        ' The array grows by one each time: ReDim Preserve with the current Length
                        ' as the new upper bound adds one slot. Example: Length 2 becomes upper
                        ' bound 2, so three elements, with the new entry at index 2.
                        If riedmNewPpoData Is Nothing Then
                            ReDim riedmNewPpoData(0)
                        Else
                            ReDim Preserve riedmNewPpoData(riedmNewPpoData.Length)
                        End If
                        riedmNewPpoData(riedmNewPpoData.Length - 1) = riedmedpNewDependency
                    Next
                    ' Assigning the ByRef parameter replaces the selection that PDM passes on to
                    ' the queued task.
                    ppoData = riedmNewPpoData


                ElseIf cmTaskROperationLaunchClasses.Configuration.Add3DreferencedOnDraw = True Then
                    'Vérification et prise en compte des 3d sur cette modification pour l'export uniquement
                    'Ajout des fichier conrespondant au dessin.

                    Dim oclDependancies As ClDependencies = New ClDependencies(esPDMGStandardTaskLaunch)
                    ' Same rebuild as above, but adding the 3D models referenced by the drawings.
                    _gliedmFilesAndParents = oclDependancies.Add3DreferencedOnDraw(_gliedmFilesAndParents, cmTaskROperationLaunchClasses.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Migration)

                    If _gliedmFilesAndParents Is Nothing Then
                        Return False
                    End If

                    Dim riedm3DPpoData As EdmCmdData() = Nothing
                    For Each FileAndParent As FileAndParent In _gliedmFilesAndParents
                        Dim riedmedpNewDependency As EdmCmdData

                        riedmedpNewDependency.mbsStrData1 = FileAndParent.EpdmFile.GetLocalPath(FileAndParent.ParentFolder.ID)
                        riedmedpNewDependency.mbsStrData2 = ""
                        riedmedpNewDependency.mbsStrData3 = Nothing
                        riedmedpNewDependency.mlLongData1 = 1
                        riedmedpNewDependency.mlLongData2 = 11
                        riedmedpNewDependency.mlLongData3 = 0
                        riedmedpNewDependency.mlObjectID1 = FileAndParent.EpdmFile.ID
                        riedmedpNewDependency.mlObjectID2 = FileAndParent.ParentFolder.ID
                        riedmedpNewDependency.mlObjectID3 = 0
                        riedmedpNewDependency.mlObjectID4 = 0
                        riedmedpNewDependency.mpoExtra = Nothing

                        If riedm3DPpoData Is Nothing Then
                            ReDim riedm3DPpoData(0)
                        Else
                            ReDim Preserve riedm3DPpoData(riedm3DPpoData.Length)
                        End If
                        riedm3DPpoData(riedm3DPpoData.Length - 1) = riedmedpNewDependency
                    Next
                    ppoData = riedm3DPpoData

                End If
            Else
                ' ExportDocument analysis runs on the client so the folder choice and notification
                ' details can be passed through the task instance to the server.
                If cmTaskROperationLaunchClasses.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.ExportDocument Then
                    Try
                        AddAssemblyResolve()
                        Dim cmExportDoc As clExportDocumentaire = New clExportDocumentaire(_riedmGlobalVault, esPDMGStandardTaskLaunch, cmTaskROperationLaunchClasses)
                        ' Nothing is passed as the error list, so entries of the scheduling list
                        ' that fail lookup are only logged here.
                        _gliedmFilesAndParents = GetFilesAndParents(esPDMGStandardTaskLaunch, ppoData, cmTaskROperationLaunchClasses, Nothing)

                        If Not cmExportDoc.AnalyseExportFiles(_gliedmFilesAndParents) Then
                            iei6TaskInstance.SetValEx("Notification_logs", esPDMGStandardTaskLaunch.GetLogString())
                            Return False

                        Else
                            ' These keys are read back by ProcessExportDocument on the server.
                            ' "Notification_logs" carries the client log in both the success and
                            ' failure cases.
                            iei6TaskInstance.SetValEx("SelectFolderID", cmExportDoc.SelectFolderID)
                            iei6TaskInstance.SetValEx("Notification_Language", cmExportDoc.stLanguage)
                            iei6TaskInstance.SetValEx("Notification_MailList", cmExportDoc.stMailList)
                            iei6TaskInstance.SetValEx("Notification_Message", cmExportDoc.stMessage)
                            iei6TaskInstance.SetValEx("Notification_Subject", cmExportDoc.stSubject)
                            iei6TaskInstance.SetValEx("Notification_AutoNotify", cmExportDoc.stAutoNotify)
                            iei6TaskInstance.SetValEx("Notification_logs", esPDMGStandardTaskLaunch.GetLogString())
                            cmExportDoc.Dispose()
                            cmExportDoc = Nothing
                        End If
                    Catch ex As Exception
                        MessageBox.Show(esPDMGStandardTaskLaunch.mcmyCAD.Traduction2("msg230-1") & ex.Message, stNameTools, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Return False
                    End Try

                End If
                ' Migration opens a database connection with the stored credentials, shows the
                ' version and date dialog, and may clear earlier exported rows.
                If cmTaskROperationLaunchClasses.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Migration Then

                    ' The vault is cast to IEdmVault8 for the SQL helper.
                    Dim clsql As clRequestSQL = New clRequestSQL(esPDMGStandardTaskLaunch, CType(_riedmGlobalVault, IEdmVault8), cmTaskROperationLaunchClasses.Configuration.ExportSQLUser, cmTaskROperationLaunchClasses.Configuration.ExportSQLPassword)
                    clsql.CreateConnection()
                    Dim ofrmDialogMigration As frmMigration = New frmMigration(esPDMGStandardTaskLaunch)
                    ofrmDialogMigration.swfcbFilterDate.Checked = cmTaskROperationLaunchClasses.Configuration.ExportFileByDate
                    ofrmDialogMigration.swfExportLastVersion.Checked = cmTaskROperationLaunchClasses.Configuration.ExportOnlyLastVersion
                    ofrmDialogMigration.swfExportRevisedVersion.Checked = cmTaskROperationLaunchClasses.Configuration.ExportOnlyRevisedVersion
                    If ofrmDialogMigration.swfExportLastVersion.Checked = False AndAlso
                        ofrmDialogMigration.swfExportRevisedVersion.Checked = False Then
                        ofrmDialogMigration.swfExportAll.Checked = True
                    End If
                    ' Year 1 is the default DateTime value, so the picker is only preset when a
                    ' date was saved.
                    If Not cmTaskROperationLaunchClasses.Configuration.DateExportFile.Year = 1 Then
                        ofrmDialogMigration.swfdtpDate.Value = cmTaskROperationLaunchClasses.Configuration.DateExportFile
                    End If

                    Dim blContinue As Boolean = False

                    If ofrmDialogMigration.ShowDialog() = DialogResult.OK Then
                        'La fonction pas moyen de la stocké en variable, surtout si le format change pour les plus value
                        Dim rblEpdmGTW20171SP2 As Boolean = True
                        ' The flag is always True, so each comparison just tests which radio
                        ' button is checked: all versions, last version only, or revised only.
                        If rblEpdmGTW20171SP2 = ofrmDialogMigration.swfExportAll.Checked Then
                            cmTaskROperationLaunchClasses.Configuration.ExportAllVersions = True
                            cmTaskROperationLaunchClasses.Configuration.ExportOnlyLastVersion = False
                            cmTaskROperationLaunchClasses.Configuration.ExportOnlyRevisedVersion = False
                            If ofrmDialogMigration.swfcbFilterDate.Checked Then
                                cmTaskROperationLaunchClasses.Configuration.ExportFileByDate = True
                                cmTaskROperationLaunchClasses.Configuration.DateExportFile = ofrmDialogMigration.swfdtpDate.Value
                                blContinue = True
                            Else
                                cmTaskROperationLaunchClasses.Configuration.ExportFileByDate = False
                            End If
                        ElseIf rblEpdmGTW20171SP2 = ofrmDialogMigration.swfExportLastVersion.Checked Then
                            cmTaskROperationLaunchClasses.Configuration.ExportOnlyLastVersion = True
                            cmTaskROperationLaunchClasses.Configuration.ExportOnlyRevisedVersion = False
                        ElseIf rblEpdmGTW20171SP2 = ofrmDialogMigration.swfExportRevisedVersion.Checked Then
                            cmTaskROperationLaunchClasses.Configuration.ExportOnlyLastVersion = False
                            cmTaskROperationLaunchClasses.Configuration.ExportOnlyRevisedVersion = True
                        End If

                        Dim stConfig As String = ""
                        ' The dialog choices are stored under both settings keys so the server run
                        ' uses them.
                        If cmTaskROperationLaunchClasses.SaveConfigurationToConfigString(stConfig) Then
                            If Not stConfig = "" Then
                                iei6TaskInstance.SetValEx("Set-" & iei6TaskInstance.TaskName, stConfig)
                                iei6TaskInstance.SetValEx("ePDMGateway-Settings", stConfig)
                            End If
                        End If

                    Else
                        ' Cancelling the dialog cancels the launch, and the SQL connection is not
                        ' closed on this path.
                        Return False
                    End If

                    ' With a date filter the earlier GTWArticle rows are deleted without asking.
                    ' Otherwise, if rows exist, the user is asked before both tables are cleared.
                    If blContinue = False Then
                        If cmTaskROperationLaunchClasses.Configuration.ExportOnlyLastVersion = True Then
                            cmTaskROperationLaunchClasses.Configuration.ExportAllVersions = False
                        Else
                            cmTaskROperationLaunchClasses.Configuration.ExportAllVersions = True
                        End If
                        Dim stMessage As String
                        If cmTaskROperationLaunchClasses.Configuration.ExportAllVersions = True Then
                            stMessage = esPDMGStandardTaskLaunch.mcmyCAD.Traduction2("msg260")
                        Else
                            stMessage = esPDMGStandardTaskLaunch.mcmyCAD.Traduction2("msg261")
                        End If
                        ' ExportAllVersions was just set to the inverse of ExportOnlyLastVersion,
                        ' and it selects both the message and the rows checked.
                        If clsql.IsItemsExist(cmTaskROperationLaunchClasses.Configuration.ExportAllVersions, False) Then
                            If MessageBox.Show(stMessage & vbCrLf & vbCrLf & esPDMGStandardTaskLaunch.mcmyCAD.Traduction2("msg262") & vbCrLf & esPDMGStandardTaskLaunch.mcmyCAD.Traduction2("msg263"), stNameTools, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                'MaJ en bas de page
                                clsql.DeleteAllItemsTable(cmTaskROperationLaunchClasses.Configuration.ExportAllVersions, False, "GTWArticle")
                                clsql.DeleteAllItemsTable(cmTaskROperationLaunchClasses.Configuration.ExportAllVersions, False, "GTWDrawArticle")
                            End If
                        End If

                    Else
                        'on supprime les precedents
                        clsql.DeleteAllItemsTable(cmTaskROperationLaunchClasses.Configuration.ExportAllVersions, True, "GTWArticle")
                    End If


                    clsql.Close()
                    clsql = Nothing
                End If
            End If

            ' Reached when no step cancelled. Any exception skips this, so the launch is
            ' cancelled.
            blreturn = True

        Catch ex As Exception
			' The log text names processTaskConfigEvent even though the error comes from the
			' launch step.
			Try
				Dim obStandard As New ePDMGatewayStandard2014.Standard("FARO2013")
                obStandard.myCAD_WriteInLog(stNameTools & ": Error in processTaskConfigEvent")
                obStandard.myCAD_WriteErrInLog(ex, Err)
                obStandard.Close()
			Catch

			End Try

        Finally
            ' The resolver and the launch log object are released on every exit, including the
            ' early Return statements.
            If Not raledExternallDll Is Nothing Then
                raledExternallDll.Dispose()
                raledExternallDll = Nothing
            End If
            If Not esPDMGStandardTaskLaunch Is Nothing Then
                esPDMGStandardTaskLaunch.Close()
                esPDMGStandardTaskLaunch = Nothing
            End If
        End Try
        Return blreturn
    End Function

    ''' <summary>
    ''' Creates the assembly resolver once and registers the folder that holds this add-in. It does
    ''' nothing while a resolver already exists, and the Finally blocks elsewhere dispose it, so
    ''' each entry point that needs it calls this again.
    ''' </summary>
    Private Sub AddAssemblyResolve()
		If raledExternallDll Is Nothing Then
			Dim assembly As System.Reflection.Assembly = Reflection.Assembly.GetAssembly(Me.GetType())
			raledExternallDll = New ePDMGatewayStandard2014.Talsaro.Library.ExternalDll(assembly.FullName)
			' CodeBase is converted to a local path through Uri before the directory name is
			' taken.
			raledExternallDll.AddFolder(System.IO.Path.GetDirectoryName(New Uri(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Assembly.CodeBase).LocalPath))
			raledExternallDll.SetAssemblyResolve()
		End If
	End Sub

	''' <summary>
	''' Collects the distinct configuration names of the BOM head files, shows them in the ask
	''' dialog preset from the settings, and writes the chosen export type, filter and configuration
	''' names back into the settings. Cancelling returns False.
	''' </summary>
	Private Function LoadfrmAskOptionsConfigExport(lstBomHeads As List(Of FileAndParent), ByRef rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), epdmGatewayStandard As ePDMGatewayStandard2014.Standard) As Boolean
        'liste des configurations
        Dim lsmConfigurations As List(Of String) = New List(Of String)
        For Each FileAndParent As FileAndParent In lstBomHeads
            Dim iedmf5DocumentMngSolidWorks As IEdmFile5 = FileAndParent.EpdmFile
            Dim iedmoConfigs As Object = Nothing
            ' The configuration names are enumerated with the head and next positions of the PDM
            ' string list.
            Dim iedsl5ConfigList As IEdmStrLst5 = iedmf5DocumentMngSolidWorks.GetConfigurations(iedmoConfigs)
            Dim iedmpPositionA As IEdmPos5 = iedsl5ConfigList.GetHeadPosition()
            While Not iedmpPositionA.IsNull
                Dim stConfigString As String = iedsl5ConfigList.GetNext(iedmpPositionA)
                If Not lsmConfigurations.Contains(stConfigString) Then
                    lsmConfigurations.Add(stConfigString)
                End If
            End While

        Next
        'fin liste configuration
        Dim stConfig As String = String.Empty
        ' Names are joined with ";" and the trailing separator is removed. Example: "Default" and
        ' "Alt" give "Default;Alt;" then "Default;Alt". With no names the string is empty and
        ' Remove(-1) throws into the caller's Catch.
        For Each unconfig As String In lsmConfigurations
            stConfig &= unconfig & ";"
        Next
        stConfig = stConfig.Remove(stConfig.Length - 1)

        Dim oFrmAskOptionsConfigExport As frmAskOptionsConfigExport = New frmAskOptionsConfigExport(_riedmGlobalVault)
        ' Translates the dialog's texts before it is shown.
        epdmGatewayStandard.mcmyCAD.TraductionsForm(oFrmAskOptionsConfigExport, oFrmAskOptionsConfigExport, Nothing)
        oFrmAskOptionsConfigExport.tbxExportedConfig.Text = rtcmTaskConfigMng.Configuration.ExportedConfiguration
        If Not rtcmTaskConfigMng.Configuration.ConfigFilter Is Nothing Then
            oFrmAskOptionsConfigExport.cbEpdmVar.SelectedIndex = rtcmTaskConfigMng.Configuration.ConfigFilter.SelectedIndex
            oFrmAskOptionsConfigExport.txtFiltreValue.Text = rtcmTaskConfigMng.Configuration.ConfigFilter.FilterValue
        End If
        ' The radio buttons are preset from the saved type. Any value other than filtered or all
        ' is shown as named configurations.
        If rtcmTaskConfigMng.Configuration.teExportConfigType = TaskConfigData.eExportConfigType.FiltredConfig Then
            oFrmAskOptionsConfigExport.rbFiltredConfig.Checked = True
            oFrmAskOptionsConfigExport.rbNammedConfig.Checked = False
            oFrmAskOptionsConfigExport.rbAllConfig.Checked = False
        ElseIf rtcmTaskConfigMng.Configuration.teExportConfigType = TaskConfigData.eExportConfigType.AllConfig Then
            oFrmAskOptionsConfigExport.rbAllConfig.Checked = True
            oFrmAskOptionsConfigExport.rbFiltredConfig.Checked = False
            oFrmAskOptionsConfigExport.rbNammedConfig.Checked = False
        Else
            oFrmAskOptionsConfigExport.rbFiltredConfig.Checked = False
            oFrmAskOptionsConfigExport.rbNammedConfig.Checked = True
            oFrmAskOptionsConfigExport.rbAllConfig.Checked = False
        End If

        oFrmAskOptionsConfigExport.swftbLstConfigs.Text = stConfig
        ' Only OK writes back. The exported configuration text is always copied, whichever option
        ' is chosen.
        If oFrmAskOptionsConfigExport.ShowDialog = DialogResult.OK Then
            rtcmTaskConfigMng.Configuration.ExportedConfiguration = oFrmAskOptionsConfigExport.tbxExportedConfig.Text
            If oFrmAskOptionsConfigExport.rbFiltredConfig.Checked = True Then
                rtcmTaskConfigMng.Configuration.teExportConfigType = TaskConfigData.eExportConfigType.FiltredConfig
                ' SelectedItem must not be Nothing when the filtered option is chosen, or ToString
                ' throws.
                Dim stringSelect As String = oFrmAskOptionsConfigExport.cbEpdmVar.SelectedItem.ToString
                Dim sstring2 As String = oFrmAskOptionsConfigExport.txtFiltreValue.Text
                Dim sw As TaskConfigData.SWConfigFilter = New TaskConfigData.SWConfigFilter(stringSelect, sstring2, oFrmAskOptionsConfigExport.cbEpdmVar.SelectedIndex)
                rtcmTaskConfigMng.Configuration.ConfigFilter = sw
            ElseIf oFrmAskOptionsConfigExport.rbAllConfig.Checked = True Then
                rtcmTaskConfigMng.Configuration.teExportConfigType = TaskConfigData.eExportConfigType.AllConfig
            Else
                rtcmTaskConfigMng.Configuration.teExportConfigType = TaskConfigData.eExportConfigType.NammedConfig
                rtcmTaskConfigMng.Configuration.ExportedConfiguration = oFrmAskOptionsConfigExport.tbxExportedConfig.Text
            End If

            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Runs the import with a field map built from the settings. ERP mode reads XML or CSV files,
    ''' and PDM mode runs the synchronised import. Any exception, or a mode that matches no case,
    ''' gives False.
    ''' </summary>
    Private Function processImportExecution(epdmGatewayStandard As ePDMGatewayStandard2014.Standard, rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), stLastMsg As String, riedmtiTaskInstance As IEdmTaskInstance) As Boolean
        'lancer du traitement
        Dim oClImportGateway As ClImportGateway

        Try
            oClImportGateway = New ClImportGateway(_riedmGlobalVault, _redmCmd, rtcmTaskConfigMng, epdmGatewayStandard)
            Dim ldic As Dictionary(Of String, String) = New Dictionary(Of String, String)
            For i As Integer = 0 To rtcmTaskConfigMng.Configuration.TaskImport_ListVariables.Count - 1
                ' ERP field names are lowercased as keys. Two fields that differ only in case,
                ' such as "Ref" and "REF", make Add throw, so the import returns False.
                ldic.Add(rtcmTaskConfigMng.Configuration.TaskImport_ListVariables(i).ERPField.ToLower(), rtcmTaskConfigMng.Configuration.TaskImport_ListVariables(i).EPDMVar)

            Next
            Select Case rtcmTaskConfigMng.Configuration.TaskImport_TypeMode
                Case TaskConfigData.eTypeModeImport.ERP
                    ' ERP mode logs under ImportDirectory\Logs. Example: "C:\In" gives
                    ' "C:\In\Logs".
                    epdmGatewayStandard.CreateLogFile("PDM Gateway-Import", System.IO.Path.Combine(rtcmTaskConfigMng.Configuration.TaskImport_ImportDirectory, "Logs"))

                    Select Case rtcmTaskConfigMng.Configuration.TaskImport_ImportMode
                        Case TaskConfigData.eExportMode.XML
                            Return oClImportGateway.ProcessImportFromXML(ldic)

                        Case TaskConfigData.eExportMode.CSV
                            Return oClImportGateway.ProcessImportFromCSV(rtcmTaskConfigMng.Configuration.TaskImport_stSeparateurCSV, ldic)

                    End Select
                Case TaskConfigData.eTypeModeImport.PDM
                    ' PDM mode logs beside the import folder. Example: "C:\In\Sync" gives
                    ' "C:\In\Logs".
                    epdmGatewayStandard.CreateLogFile("PDM Gateway-Import", System.IO.Path.Combine(System.IO.Path.GetDirectoryName(rtcmTaskConfigMng.Configuration.TaskImport_ImportDirectory), "Logs"))

                    Return oClImportGateway.ProcessImportSync(ldic, riedmtiTaskInstance)

            End Select
            ' Reached when the ERP import mode is neither XML nor CSV.
            Return False
        Catch ex As Exception
            Return False
        Finally
            oClImportGateway = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Builds the details control for the selected task instance and hands it back through the
    ''' command: the control in mpoExtra, its window handle in mlParentWnd, and "Log" in mbsComment.
    ''' </summary>
    Private Sub OnTaskDetails(ByRef poCmd As EdmCmd, ByRef ppoData As EdmCmdData())

        'Variable
        Dim _riedmTaskInstance As IEdmTaskInstance = poCmd.mpoExtra
        'load function TaskDetails user control
        Dim roucTaskDetail As New UcTaskDetail
        roucTaskDetail.CreateControl()
        roucTaskDetail.LoadData(_riedmTaskInstance)


        ' Assign the control to the poCmd, enter some text to show in the tooltip
        '========================================================================
        poCmd.mpoExtra = roucTaskDetail
        ' The handle is read after CreateControl, so the window already exists.
        poCmd.mlParentWnd = roucTaskDetail.Handle.ToInt32()
        poCmd.mbsComment = "Log"
    End Sub

    ''' <summary>
    ''' Walks every subfolder depth-first and adds each one's files through GetFileToFilesInFolder.
    ''' Any error ends the walk at that level without reporting it.
    ''' </summary>
    Private Sub ProcessSubFolder(ByVal vault As IEdmVault10, ByVal iedmfolder As IEdmFolder5, ByRef FileAndFolder As List(Of FileAndParent))
        Try
            Dim iedmfsubfolder As IEdmFolder5
            Dim iedmpPosF5 As IEdmPos5
            iedmpPosF5 = iedmfolder.GetFirstSubFolderPosition()
            Do Until iedmpPosF5.IsNull
                iedmfsubfolder = iedmfolder.GetNextSubFolder(iedmpPosF5)
                GetFileToFilesInFolder(vault, iedmfsubfolder, FileAndFolder)
                ProcessSubFolder(vault, iedmfsubfolder, FileAndFolder)
            Loop
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds each file directly in the folder, paired with that folder. Subfolders are left to
    ''' ProcessSubFolder. An error stops the listing silently.
    ''' </summary>
    Private Sub GetFileToFilesInFolder(ByVal vault As IEdmVault10, ByVal epdmfolder As IEdmFolder5, ByRef FileAndFolder As List(Of FileAndParent))
        Dim iedmfFile As IEdmFile5
        Dim iedmpPosF5 As IEdmPos5
        Try
            iedmpPosF5 = epdmfolder.GetFirstFilePosition()
            Do Until iedmpPosF5.IsNull
                iedmfFile = epdmfolder.GetNextFile(iedmpPosF5)
                FileAndFolder.Add(New FileAndParent(iedmfFile, epdmfolder))
            Loop

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Client-side step for the List tool. It records the local version of each selected file, or
    ''' the current version when no local copy exists, then stores the list as XML under
    ''' "FileAndParentID" and the log under "LaunchLog" for processTaskAddFileToList.
    ''' </summary>
    Private Function AddVersionToppoData(v_ppoData As Array, mpoVault As EdmVault5, otaskInstance As IEdmTaskInstance, language As Integer, myPDMStandardDocPublication As ePDMGatewayStandard2014.Standard) As Boolean
        Try

            Dim _gliedmFiles4Version As List(Of FileAndParentID) = New List(Of FileAndParentID)()

            For Each oData As Object In v_ppoData

                Dim ieccdData As EdmCmdData = CType(oData, EdmCmdData)

                Dim iedmf5File As IEdmFile5 = Nothing
                Dim inFileID As Long, inParentID As Long
                inFileID = ieccdData.mlObjectID1
                inParentID = ieccdData.mlObjectID2
                If Not inFileID = 0 AndAlso Not inParentID = 0 Then
                    iedmf5File = CType(mpoVault, IEdmVault7).GetObject(EdmObjectType.EdmObject_File, CInt(inFileID))
                    ' GetLocalVersionNo returns -1 when no local copy exists in that folder, and
                    ' the current vault version is used instead.
                    Dim inVersion As Integer = iedmf5File.GetLocalVersionNo(inParentID)
                    If inVersion = -1 Then
                        inVersion = iedmf5File.CurrentVersion
                    End If
                    _gliedmFiles4Version.Add(New FileAndParentID() With {.IDFile = CInt(inFileID), .IDFolder = CInt(inParentID), .Version = inVersion})
                    myPDMStandardDocPublication.myCAD_WriteInLog(myPDMStandardDocPublication.mcmyCAD.Traduction2("DocPublication.msg069-1", iedmf5File.Name, CStr(inVersion)))
                End If
            Next

            ' Serialised as List(Of FileAndParentID), the type GetVersionToppoData reads back.
            Dim ser As New System.Xml.Serialization.XmlSerializer(GetType(List(Of FileAndParentID)))
            Dim mstream As System.IO.Stream = New System.IO.MemoryStream()
            Dim mwriter As System.IO.StreamWriter = New System.IO.StreamWriter(mstream)
            ser.Serialize(mwriter, _gliedmFiles4Version)
            mwriter.Flush()
            mstream.Position = 0
            Dim mreader As System.IO.TextReader = New System.IO.StreamReader(mstream)
            Dim strFileAndFolder As String = mreader.ReadToEnd()
            ' The whole XML text is stored in one task-instance value.
            otaskInstance.SetValEx("FileAndParentID", strFileAndFolder)
            myPDMStandardDocPublication.myCAD_WriteInLog("----------------------------------------------")
            otaskInstance.SetValEx("LaunchLog", myPDMStandardDocPublication.GetLogString())


            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Methode pour incrementé le compteur de tache
    ''' car la DLL en separation Config est déchargé
    ''' donc pas de traitement stockage de variable.
    ''' </summary>
    ''' <param name="ovaulta"></param>
    ''' <param name="stIdTask"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetNextCounterTask(ovaulta As IEdmVault10, stIdTask As String) As Integer

        ' Keeps one counter per task GUID in the add-in dictionary and returns it plus one after
        ' saving. A missing or non-numeric value reads as 0, so the first run returns 1. Example:
        ' a stored "4" is saved as "5" and 5 is returned.
        _rdmDictionaryManagement = New DictionaryManagement(_riedmGlobalVault, _rssAddinName, True)
        ' Val stops at the first non-numeric character, so the stored text is read leniently.
        Dim inCountert As Integer = CInt(Val(_rdmDictionaryManagement.GetValue(stIdTask)))
        _rdmDictionaryManagement.SetValue(stIdTask, (inCountert + 1).ToString())
        Return inCountert + 1
    End Function

    ''' <summary>
    ''' Creation de la variable si elle n'est pas définie
    ''' </summary>
    ''' <returns></returns>
    Private Function getConfigurationManagement() As TaskConfigurationManagement(Of TaskConfigData)
        ' Created once on first call and reused afterwards.
        If _rcmConfigurationManagement Is Nothing Then
            _rcmConfigurationManagement = New TaskConfigurationManagement(Of TaskConfigData)()
        End If
        Return _rcmConfigurationManagement
    End Function

    ''' <summary>
    ''' Création de la focntion pour le dictionnaire.
    ''' </summary>
    ''' <returns></returns>
    Private Function getDictionaryManagement() As ePDMGatewayStandard2014.Talsaro.EPDM.Library.DictionaryManagement
        ' Created on first use, after the usual vault reconciliation. It returns Nothing when no
        ' vault is known, and a caller such as the ucTaskExportPDF constructor then receives
        ' Nothing.
        If _rdmDictionaryManagement Is Nothing Then
            If _riedmGlobalVault Is Nothing AndAlso Not _riedmOnCmdVault Is Nothing Then
                _riedmGlobalVault = _riedmOnCmdVault
            ElseIf _riedmOnCmdVault Is Nothing AndAlso Not _riedmGlobalVault Is Nothing Then
                _riedmOnCmdVault = _riedmGlobalVault
            ElseIf _riedmGlobalVault Is Nothing AndAlso _riedmOnCmdVault Is Nothing Then
                ' The field stays Nothing here, so a later call tries again.
                Return Nothing
            End If
            _rdmDictionaryManagement = New DictionaryManagement(_riedmGlobalVault, _rssAddinName, True)

        End If
        Return _rdmDictionaryManagement
    End Function

#Region "FileAndParent"
    ''' <summary>
    ''' Pairs a PDM file with the folder it was selected in, along with processing state. A Nothing
    ''' file stands for a whole folder in Migration. The two reference IDs are strings set from the
    ''' object IDs, or "-1" when an object is missing.
    ''' </summary>
    <Serializable> _
    Friend Class FileAndParent
        Implements ICloneable

        Private _riedmFile As IEdmFile5
        Private _riedmParentFolder As IEdmFolder5

        ''' <summary>
        ''' Free-form data for processing code. Only the constructor below sets ReferenceFileID,
        ''' ReferenceFolderID and Status.
        ''' </summary>
        Public Property Configuration As String
        Public Property ReferenceFileID As String
        Public Property ReferenceFolderID As String
        Public Property Status As enmStatus
        Public Property CurrentCmdData As EdmCmdData
        ''' <summary>
        ''' UptateListAfterProcess keeps only entries in state Err in the scheduling list; NoTread
        ''' and OK entries are removed.
        ''' </summary>
        Enum enmStatus
            NoTread = 0
            Err = 1
            OK = 2
        End Enum

        ''' <summary>
        ''' Leaves both objects Nothing, and Status at its default 0, which is NoTread.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Status starts as NoTread. The processing code is expected to change it to OK or Err.
        ''' </summary>
        Public Sub New(v_riedmFile As IEdmFile5, v_riedmParentFolder As IEdmFolder5)

            _riedmFile = v_riedmFile
            _riedmParentFolder = v_riedmParentFolder
            Status = enmStatus.NoTread

            If Not _riedmFile Is Nothing Then
                ' The numeric ID goes into a string property through implicit conversion. Example:
                ' ID 42 becomes "42", and a missing file gives "-1".
                ReferenceFileID = _riedmFile.ID
            Else
                ReferenceFileID = -1
            End If

            If Not v_riedmParentFolder Is Nothing Then
                ReferenceFolderID = v_riedmParentFolder.ID
            Else
                ReferenceFolderID = -1
            End If
        End Sub

        Public ReadOnly Property EpdmFile As IEdmFile5
            Get
                Return _riedmFile
            End Get

        End Property
        Public ReadOnly Property ParentFolder As IEdmFolder5
            Get
                Return _riedmParentFolder
            End Get

        End Property

        Public Function Clone() As Object Implements ICloneable.Clone
            ' MemberwiseClone makes a shallow copy, so the clone shares the same PDM file and
            ' folder objects.
            Return MemberwiseClone()
        End Function
    End Class
    ''' <summary>
    ''' Public class with public settable properties and a default constructor, as XmlSerializer
    ''' needs, so it can pass through the "FileAndParentID" task value.
    ''' </summary>
    Public Class FileAndParentID
        Public Property IDFile As Int32
        Public Property IDFolder As Int32
        Public Property Version As Int32
    End Class
#End Region

#End Region

    ''' <summary>
    ''' Used both as the dictionary name and as the key of the general-options value.
    ''' GetNextCounterTask and getDictionaryManagement open this same dictionary.
    ''' </summary>
    Private Const _rssAddinName As String = "Talsaro.EPDM.Gateway"
End Class
