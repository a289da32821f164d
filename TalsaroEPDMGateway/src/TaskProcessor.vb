' TaskProcessor runs one export task over a list of vault files and their parent folders.
' ProcessExportGeneration is the entry point: it loads options, resolves the export folder, opens
' a SQL connection, then hands off to migration, wizard extraction or SolidWorks BOM table export
' according to the task configuration. On the SolidWorks path, SW_ExtractInfo picks the BOM heads
' and SW_BOMExport branches on file extension and the 3D/2D setting, copying files locally before
' a CSV or XML BOM is generated. The configuration manager, vault and file list are fixed at
' construction, while _OptionPDF and SQLConnection are set by ProcessExportGeneration, so it must
' run before the extraction methods. Failures are logged and turned into False results rather than
' thrown.
Imports System.Math
Imports EPDM.Interop.epdm
Imports ePDMGatewayStandard2014.Talsaro
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library
Imports ePDMGatewayStandard2014.Talsaro.Library
Imports Talsaro.EPDM.Gateway.Addins_ePDMGateway

Imports TxtLanguageTitle = ePDMGatewayRdWpfTitle.resources.TxtLanguage

Friend Partial Class TaskProcessor
    ''' <summary>
    ''' Holds the task configuration, and every branch decision below reads its Configuration
    ''' property.
    ''' </summary>
    Private _rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData)

    ''' <summary>
    ''' Reset to an empty string by the constructor and set to the exception text when
    ''' ProcessExportGeneration fails, then appended to the msg218 failure log lines.
    ''' </summary>
    Public LastErrorMessage As String

    ''' <summary>
    ''' Files to process, each paired with its parent folder. SW_ExtractInfo treats an empty list as
    ''' success with nothing to export, and IsParentsPresentInList searches it by file ID.
    ''' </summary>
    Private _gliedmFilesAndParents As List(Of FileAndParent)

    Private _alxmlARTICLEXML As XmlManagement
    Private _alxmlBOMXML As XmlManagement

    Private sxmlArticlesRootNode As System.Xml.XmlNode
    Private sxmlBomsRootNode As System.Xml.XmlNode
    Private _riedmVault As IEdmVault11
    Private _glBoms As New List(Of BOM)
    Private _iedmUser As IEdmUser5
    Private _iedBOM As IEdmBom
    Private _riedmParentFolder As IEdmFolder5
    Private _redmCmd As EdmCmd
    Private _rssExportDirectory As String
    ''' <summary>
    ''' Filled by reference through IEdmVault11.GetVersion at the start of ProcessExportGeneration.
    ''' </summary>
    Private _IntVersionMajor As Integer
    Private _IntVersionMinor As Integer
    Private ePDMGatewayStandard As ePDMGatewayStandard2014.Standard
    Private stTabLog As String
    Private blConfigOrCustomProperty As Boolean
    ''' <summary>
    ''' Read once from the registry at construction and not refreshed afterwards.
    ''' </summary>
    Private gdArchiveTable As Dictionary(Of String, String)
    Private oTaskInstance As IEdmTaskInstance
    ''' <summary>
    ''' Created anew on each ProcessExportGeneration call, then closed and set back to Nothing in
    ''' its Finally block.
    ''' </summary>
    Private SQLConnection As ePDMGatewayStandard2014.Talsaro.EPDM.Library.clRequestSQL
    Private _ExportXMLMigration As ClExportXml
    ''' <summary>
    ''' Set by ProcessExportGeneration. SW_ExtractInfo reads its variable list outside any Try, so
    ''' it must be set before that method runs.
    ''' </summary>
    Private _OptionPDF As PDFInfo
    Private intCalculAllVersion As Integer
    Private intCalculAllConfiguration As Integer
    Private intCalculAllArticle As Integer


    Dim GlobalInfo_InfoAnalyseArt As String
    Dim GlobalInfo_iFileIndex As Integer
    Private oLogMigration As IO.StreamWriter

    Private _stPathAddins As String
    Public Property stPathAddins As String
        Get
            Return _stPathAddins
        End Get
        Set(value As String)
            _stPathAddins = value
        End Set
    End Property

    ''' <summary>
    ''' Create a instance of the class TaskProcessor
    ''' </summary>
    ''' <param name="v_riedmVault">IEdmVault11 is the data connection to the vault</param>
    ''' <param name="rtcmTaskConfigMng">TaskConfigurationManagement read, write and save TaskConfig to the XML file </param>
    ''' <param name="v_gliedmFilesAndParents">List(Of FileAndParent) are list of Files and Parents to process</param>
    ''' <param name="_ePDMGStandard">Standard are methods for handle files</param>
    ''' 
    Public Sub New(ByVal v_riedmVault As IEdmVault11, ByVal v_redmCmd As EdmCmd, ByVal rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), ByVal v_gliedmFilesAndParents As List(Of FileAndParent), _ePDMGStandard As ePDMGatewayStandard2014.Standard, ByVal _oTaskInstance As IEdmTaskInstance)
        ' Keeps references to the caller's vault, command, configuration and file list, and these
        ' are used for the life of the instance.
        _riedmVault = v_riedmVault
        _redmCmd = v_redmCmd
        _rtcmTaskConfigMng = rtcmTaskConfigMng
        _gliedmFilesAndParents = v_gliedmFilesAndParents
        ePDMGatewayStandard = _ePDMGStandard
        LastErrorMessage = ""
        oTaskInstance = _oTaskInstance
        gdArchiveTable = SharedFunction.RetrieveVaultDataFromRegistry(_riedmVault)
    End Sub

    ''' <summary>
    ''' Builds the "EPDM" subfolder under the configured export directory and creates it if it is
    ''' absent. For example, "D:\Export" gives "D:\Export\EPDM". The path is returned through the
    ''' ByRef argument and the Boolean reports success; any exception is logged and gives False.
    ''' </summary>
    Public Function CreateExportPath(ByRef rssExpportPath As String) As Boolean

        CreateExportPath = False

        Try

            ' An empty export directory counts as success, and the ByRef path is left as the
            ' caller passed it (ProcessExportGeneration passes "").
            If _rtcmTaskConfigMng.Configuration.ExportDirectory = "" Then
                Return True
            End If

            rssExpportPath = System.IO.Path.Combine(_rtcmTaskConfigMng.Configuration.ExportDirectory, "EPDM")
            If Not System.IO.Directory.Exists(rssExpportPath) Then
                ' Folder creation is left to CheckAndCreateFolder, and its result becomes this
                ' method's result.
                Return ePDMGatewayStandard.mcPdm.CheckAndCreateFolder(rssExpportPath, _riedmVault)
            Else
                Return True
            End If

        Catch ex As Exception
            Call ePDMGatewayStandard.myCAD_WriteInLog("Error in CreateExportPath", False)
            Call ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Runs the whole export and returns the result of the chosen extraction. Every exit, including
    ''' early returns and exceptions, passes through Finally, which closes the SQL connection and
    ''' resets the task progress range.
    ''' </summary>
    Public Function ProcessExportGeneration(v_eemExportMode As TaskConfigData.eExportMode) As Boolean

        Dim epdmUserMgr As IEdmUserMgr5
        Dim blResultMigration As Boolean = False
        Try

            ' Loaded first because SW_ExtractInfo reads its PDF variable list as its first
            ' statement.
            _OptionPDF = SharedFunction.GetOptionPDF(_rtcmTaskConfigMng)

            _riedmVault.GetVersion(_IntVersionMajor, _IntVersionMinor)

            ' This assignment depends on the vault object also exposing IEdmUserMgr5. If it does
            ' not, the conversion throws and the outer Catch returns False.
            epdmUserMgr = _riedmVault

            _iedmUser = epdmUserMgr.GetLoggedInUser
            _rssExportDirectory = ""

            ' If the folder cannot be prepared, msg258 is logged with the path built so far and
            ' the method returns before any SQL connection is opened.
            If Not Me.CreateExportPath(_rssExportDirectory) Then

                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction("msg258", "", "", "", "", "") & _rssExportDirectory, False)
                Return False
            End If

            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg214", "", "", "", "", "", "") & _iedmUser.Name, False)
            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg207-1", "", "", "", "", "", ""), False)

            ' The connection uses the SQL credentials stored in the task configuration and is
            ' opened before dispatch. Finally closes it on every path.
            SQLConnection = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.clRequestSQL(ePDMGatewayStandard, _riedmVault, _rtcmTaskConfigMng.Configuration.ExportSQLUser, _rtcmTaskConfigMng.Configuration.ExportSQLPassword)

            SQLConnection.CreateConnection()

            blConfigOrCustomProperty = _rtcmTaskConfigMng.Configuration.IsConfigOrCustom

            ' Dispatch order: the Migration tool takes precedence over the nomenclature type.
            ' Otherwise Wizard or Nammed is chosen, and any other nomenclature value leaves
            ' blResultMigration False, so the method returns False without a failure message.
            If _rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Migration Then

                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg215", "", "", "", "", "", ""), False)
                blResultMigration = ePDM_Migration()
                If blResultMigration Then
                    ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg216", "", "", "", "", "", ""), False)
                Else
                    ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg218", "", "", "", "", "", "") + LastErrorMessage, False)
                End If

            Else
                If _rtcmTaskConfigMng.Configuration.NomenclatureType = TaskConfigData.eNomenclatureType.Wizard Then
                    ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg217", "", "", "", "", "", ""), False)
                    blResultMigration = ePDM_ExtractInfo()
                    If blResultMigration Then
                        ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg216", "", "", "", "", "", ""), False)
                    Else
                        ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg218", "", "", "", "", "", "") + LastErrorMessage, False)
                    End If
                Else
                    If _rtcmTaskConfigMng.Configuration.NomenclatureType = TaskConfigData.eNomenclatureType.Nammed Then
                        Dim stExport3D As String
                        ' This only labels the log line; the 3D/2D choice itself is re-read from
                        ' the configuration inside SW_BOMExport.
                        If _rtcmTaskConfigMng.Configuration.ExportSWTableBOM3D Then
                            stExport3D = " -> 3D"
                        Else
                            stExport3D = " -> 2D"
                        End If
                        ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg219", "", "", "", "", "", "") + stExport3D, False)

                        ' An exception from SW_ExtractInfo is logged as msg220 without its detail.
                        ' blResultMigration stays False, so the method still writes the separator
                        ' and returns False.
                        Try

                            blResultMigration = SW_ExtractInfo()
                            If blResultMigration Then

                                ePDMGatewayStandard.myCAD_WriteInLog("", False)
                                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg216", "", "", "", "", "", ""), False)
                            Else
                                ePDMGatewayStandard.myCAD_WriteInLog("", False)
                                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg218", "", "", "", "", "", "") + LastErrorMessage, False)
                            End If

                        Catch ex As Exception

                            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg220", "", "", "", "", "", ""), False)

                        End Try

                    End If
                End If

            End If

            ePDMGatewayStandard.myCAD_WriteInLog("----------------------------------------------------------", False)

            Return blResultMigration

        Catch ex As Exception
            ' Kept so callers can read the failure reason after receiving False.
            LastErrorMessage = ex.Message

            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction("ExportMessage08", "", "", "", "", "") & " : " & ex.Message, False)

            Return False

        Finally
            ' Errors while closing are swallowed so they cannot replace the return value or skip
            ' the progress reset below.
            Try
                If Not (SQLConnection Is Nothing) Then
                    SQLConnection.Close()
                    SQLConnection = Nothing
                End If
            Catch ex As System.Exception

            End Try

            ' A range of 0 to 0 with an empty message is written on every exit, whatever the
            ' outcome.
            oTaskInstance.SetProgressRange(0, 0, "")
        End Try
    End Function


    ''' <summary>
    ''' Returns True when any file in _gliedmFilesAndParents has an ID listed in the file's
    ''' glParents. For example, parents {12, 40} against list IDs {7, 40} gives True. A null or
    ''' empty parent list gives False, and exceptions are logged and give False.
    ''' </summary>
    Private Function IsParentsPresentInList(ByVal v_epdmFile As PDMFile) As Boolean
        Try
            Dim glParents = v_epdmFile.glParents
            If glParents IsNot Nothing Then
                If Not glParents.Count = 0 Then
                    If _gliedmFilesAndParents.Find(Function(cle) glParents.Contains(cle.EpdmFile.ID)) IsNot Nothing Then

                        Return True
                    End If
                End If
            End If
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction("ExportMessage08", "", "", "", "", "") & " : " & ex.Message, False)
            Return False
        End Try

        Return False
    End Function


    ''' <summary>
    ''' Matches paths without regard to case by lower-casing both sides, so "C:\A.SLDASM" matches
    ''' "c:\a.sldasm". A null list throws inside the Try and gives False.
    ''' </summary>
    Private Function FileInList(ByVal stPath As String, ByVal lstParentsFile As List(Of String)) As Boolean

        Try

            If lstParentsFile.Find(Function(path) path.ToLower = stPath.ToLower) Is Nothing Then

                Return False
            Else
                Return True
            End If
        Catch ex As Exception

            Return False

        End Try

    End Function

    Private Function SW_ExtractInfo() As Boolean

        ' This line is outside the Try blocks, so a missing _OptionPDF throws to the caller, where
        ' ProcessExportGeneration's inner Catch logs msg220.
        Dim lstVariables As List(Of Attribut) = _OptionPDF.PDFVariablesData

        Dim FilterVariable As String
        Dim FilterValue As String

        ' Missing filter settings are ignored here, and both filter locals stay Nothing.
        Try

            FilterVariable = _rtcmTaskConfigMng.Configuration.ConfigFilter.FilterVariable
            FilterValue = _rtcmTaskConfigMng.Configuration.ConfigFilter.FilterValue
        Catch ex As Exception

        End Try


        Try

            ' An empty input list is reported as success without logging any BOM head.
            If _gliedmFilesAndParents.Count = 0 Then
                Return True
            End If

            Dim lfParent As List(Of FileAndParent)

            ' Both flags must be set to take the all-3D-assemblies list. Otherwise, including 3D
            ' export without the all-change-state flag, the BOM heads are used.
            If _rtcmTaskConfigMng.Configuration.ExportSWTableBOM3D AndAlso _rtcmTaskConfigMng.Configuration.ExportSWTableBOM3DAllChangeState Then
                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg081-1", "", "", "", "", "", ""), False)
                lfParent = RetrieveAll3DASM()
            Else
                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg081", "", "", "", "", "", ""), False)
                lfParent = RetrieveBomHeads()
            End If

            ' Processing stops at the first head whose export fails, and later heads are not
            ' attempted.
            For Each element As FileAndParent In lfParent
                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg082", "", "", "", "", "", "") + element.EpdmFile.Name, False)

                If Not SW_BOMExport(element) Then
                    Return False
                End If
            Next
            Return True

        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in SW_ExtractInfo", False)
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' The lower-cased extension of the local path picks one of four routes. An assembly in 3D mode
    ''' exports itself. An assembly in 2D mode exports each referenced document. A drawing in 3D
    ''' mode exports each referenced assembly. A drawing in 2D mode exports itself. Other extensions
    ''' are logged with msg087 and return True, so they are skipped rather than failed. An export
    ''' mode other than CSV or XML also falls through to True.
    ''' </summary>
    Private Function SW_BOMExport(ofile As FileAndParent) As Boolean

        Try

            Select Case System.IO.Path.GetExtension(ofile.EpdmFile.GetLocalPath(ofile.ParentFolder.ID)).ToLower

                Case ".sldasm"
                    If _rtcmTaskConfigMng.Configuration.ExportSWTableBOM3D Then

                        ' The file is copied locally with version 0 before generation. The 2D
                        ' branch below instead passes each reference's own version.
                        ePDMGatewayStandard.mcPdm.GetCopyFileFromVault(ofile.EpdmFile.GetLocalPath(ofile.ParentFolder.ID), _riedmVault, 0, ofile.EpdmFile, ofile.ParentFolder)

                        If _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.CSV Then
                            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg084", "", "", "", "", "", ""), False)

                            Return SW_GenerateCSVFileBOM(ofile.EpdmFile.GetLocalPath(ofile.ParentFolder.ID), ofile.EpdmFile, ofile.ParentFolder, _rtcmTaskConfigMng.Configuration.stSeparateurCSV)

                        ElseIf _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.XML Then
                            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg085", "", "", "", "", "", ""), False)

                            Return SW_GenerateXMLFileBOM(ofile.EpdmFile.GetLocalPath(ofile.ParentFolder.ID), ofile.EpdmFile, ofile.ParentFolder)

                        End If

                    Else

                        Dim srFilePath As List(Of String)
                        Dim sliRefVer As List(Of String) = Nothing

                        ' sliRefVer is filled by reference in step with srFilePath, and the loop
                        ' pairs them by position.
                        srFilePath = ePDMGatewayStandard.mcPdm.GetReferencedDocument(ofile.EpdmFile, ofile.ParentFolder, _riedmVault, sliRefVer)

                        ' When no references are returned, msg086 is logged and the assembly still
                        ' counts as a success.
                        If Not srFilePath Is Nothing Then

                            Dim iCounter As Integer = 0

                            For Each path As String In srFilePath

                                Dim LocalEpdmFile As IEdmFile5 = Nothing
                                Dim LocalEpdmFolder As IEdmFolder5 = Nothing

                                ' The version string is converted with CInt, and iCounter advances
                                ' right after the copy so the next path reads the next version.
                                ePDMGatewayStandard.mcPdm.GetCopyFileFromVault(path, _riedmVault, CInt(sliRefVer(iCounter)), LocalEpdmFile, LocalEpdmFolder)
                                iCounter += 1
                                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg083", "", "", "", "", "", "") + path, False)

                                If _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.CSV Then
                                    ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg084", "", "", "", "", "", ""), False)

                                    ' In every reference loop, the BOM is generated with the path
                                    ' of the reference but the file and folder of the head being
                                    ' processed. The first failure aborts the remaining
                                    ' references.
                                    If Not SW_GenerateCSVFileBOM(path, ofile.EpdmFile, ofile.ParentFolder, _rtcmTaskConfigMng.Configuration.stSeparateurCSV) Then Return False

                                ElseIf _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.XML Then
                                    ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg085", "", "", "", "", "", ""), False)

                                    If Not SW_GenerateXMLFileBOM(path, ofile.EpdmFile, ofile.ParentFolder) Then Return False

                                End If

                            Next

                        Else
                            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg086", "", "", "", "", "", "") + ofile.EpdmFile.Name, False)
                        End If

                    End If

                Case ".slddrw"

                    If _rtcmTaskConfigMng.Configuration.ExportSWTableBOM3D Then
                        ' GetDependenciesASMDocument never returns Nothing, because its list is
                        ' created before its Try, so Count is safe here.
                        Dim lpath As List(Of String) = GetDependenciesASMDocument(ofile.EpdmFile, ofile.ParentFolder)
                        ' A drawing with no referenced assemblies is logged with msg086-1 and
                        ' counts as a success.
                        If Not lpath.Count = 0 Then
                            For Each path As String In lpath
                                Dim LocalEpdmFile As IEdmFile5 = Nothing
                                Dim LocalEpdmFolder As IEdmFolder5 = Nothing

                                ' Copied with version 0, unlike the versioned copies in the
                                ' assembly 2D branch.
                                ePDMGatewayStandard.mcPdm.GetCopyFileFromVault(path, _riedmVault, 0, LocalEpdmFile, LocalEpdmFolder)
                                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg083", "", "", "", "", "", "") + path, False)

                                If _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.CSV Then
                                    ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg084", "", "", "", "", "", ""), False)

                                    If Not SW_GenerateCSVFileBOM(path, ofile.EpdmFile, ofile.ParentFolder, _rtcmTaskConfigMng.Configuration.stSeparateurCSV) Then Return False

                                ElseIf _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.XML Then
                                    ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg085", "", "", "", "", "", ""), False)

                                    If Not SW_GenerateXMLFileBOM(path, ofile.EpdmFile, ofile.ParentFolder) Then Return False

                                End If

                            Next
                        Else
                            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg086-1", "", "", "", "", "", "") + ofile.EpdmFile.Name, False)

                        End If



                    Else
                        ' In 2D mode the drawing is copied and exported itself, as in the assembly
                        ' 3D case.
                        ePDMGatewayStandard.mcPdm.GetCopyFileFromVault(ofile.EpdmFile.GetLocalPath(ofile.ParentFolder.ID), _riedmVault, 0, ofile.EpdmFile, ofile.ParentFolder)

                        If _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.CSV Then
                            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg084", "", "", "", "", "", ""), False)

                            Return SW_GenerateCSVFileBOM(ofile.EpdmFile.GetLocalPath(ofile.ParentFolder.ID), ofile.EpdmFile, ofile.ParentFolder, _rtcmTaskConfigMng.Configuration.stSeparateurCSV)

                        ElseIf _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.XML Then
                            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg085", "", "", "", "", "", ""), False)

                            Return SW_GenerateXMLFileBOM(ofile.EpdmFile.GetLocalPath(ofile.ParentFolder.ID), ofile.EpdmFile, ofile.ParentFolder)

                        End If
                    End If

                Case Else
                    ' Unsupported file types are only logged here, and the method then returns
                    ' True.
                    ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg087", "", "", "", "", "", "") + ofile.EpdmFile.Name, False)
            End Select

            Return True

        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in BOMExportSW", False)
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Walks the file's reference tree from its parent folder and keeps only paths ending in
    ''' ".sldasm", compared without regard to case. For example, children "A.SLDASM" and "p.sldprt"
    ''' give just the A.SLDASM path. On an exception the error is logged and the paths gathered so
    ''' far are returned.
    ''' </summary>
    Private Function GetDependenciesASMDocument(ByVal epdmFile As IEdmFile5, ByVal parentFolder As IEdmFolder5) As List(Of String)

        Dim lidmRef As IEdmReference5
        Dim idmPos As IEdmPos5
        Dim fiidmRef As IEdmReference5
        Dim sxStateRefPath As String = Nothing

        Dim lstFiles As New List(Of String)
        Try

            lidmRef = epdmFile.GetReferenceTree(parentFolder.ID, 0)
            idmPos = lidmRef.GetFirstChildPosition(sxStateRefPath,
                                                   True,
                                                   True,
                                                   0)


            ' The position is advanced by GetNextChild, so the loop ends once the tree has no
            ' further children.
            While Not idmPos.IsNull

                fiidmRef = lidmRef.GetNextChild(idmPos)
                ' FoundPath gives the location where the referenced file was found, and that is
                ' the path collected.
                If System.IO.Path.GetExtension(fiidmRef.FoundPath).ToLower = ".sldasm" Then
                    lstFiles.Add(fiidmRef.FoundPath)
                End If
            End While

        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in GetDependenciesASMDocument", False)
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)

        End Try
        Return lstFiles
    End Function


End Class
