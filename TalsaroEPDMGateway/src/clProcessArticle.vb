' Builds article records from PDM vault files and exports them to XML, either from a plain list of
' files or as a migration driven by file and folder ID lists kept in a SQL tracking store. In
' migration, GetAllArticlesMigration drops IDs already recorded and exports each remaining file
' through ExportArticle. Assemblies first export their unexported references, deepest level first.
' The method then reruns itself in drawing mode on the list GetAllItemsdraw returns, and finally
' moves the XML to its final folder and starts the migration executable. Analysing an article
' walks its versions and configurations, and building a one-level BOM exports any unrecorded child
' first through AddNewArticleAfterAnalyse, so the work recurses down the reference tree. Files,
' folders and drawings are recorded in the store after their XML is written, while _glFolders,
' _glArticlesIDPreviewMigration and the running counters are shared on the instance across all
' these calls.
Imports System.IO
Imports System.Reflection
Imports Talsaro.EPDM.Gateway.Addins_ePDMGateway
Imports EPDM.Interop.epdm

Partial Friend Class clProcessArticle

#Region "Variables"

    ''' <summary>
    ''' Files that head the export. AddArticleSpecificConfiguration searches this list by local path
    ''' to decide whether an article rejected by the export filter is kept. It must be assigned
    ''' before that path runs with UseExportFilter on.
    ''' </summary>
    Public Property HeaderArticle As List(Of FileAndParent)
    Private _ePDMGatewayStandard As ePDMGatewayStandard2014.Standard
    Private _rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData)
    Private _oTaskInstance As IEdmTaskInstance

    ''' <summary>
    ''' Connection to the tracking store. It answers IsIDExist, AddID, AddIDDraw and
    ''' DeleteItemsDraw, and its raw OleDb connection p_SQLConnection also runs the embedded SQL
    ''' scripts. It is created and opened in the constructors and closed in Dispose.
    ''' </summary>
    Private SQLConnection As ePDMGatewayStandard2014.Talsaro.EPDM.Library.clRequestSQL

    Dim _riedmVault As IEdmVault12
    ''' <summary>
    ''' Progress text for the file currently handled. The outer loops set it, and deeper calls such
    ''' as AnalyseArticleAllVersion and AddArticleAllConfiguration append to it when reporting
    ''' progress.
    ''' </summary>
    Dim GlobalInfo_InfoAnalyseArt As String
    ''' <summary>
    ''' Position of the file currently handled. In GetAllArticles it is zero-based; in
    ''' GetAllArticlesMigration it is the one-based running count. Nested calls report progress at
    ''' this position.
    ''' </summary>
    Dim GlobalInfo_iFileIndex As Integer
    ''' <summary>
    ''' Count of IDs found already recorded during the current migration pass. Each call of
    ''' GetAllArticlesMigration, including the nested drawing pass, resets it to zero, and every
    ''' branch that skips a recorded file or drawing increments it.
    ''' </summary>
    Dim intFileAlreadyExport As Integer
    ''' <summary>
    ''' Read once from the configuration and passed unchanged to every FieldConverter2 this class
    ''' creates.
    ''' </summary>
    Dim blConfigOrCustomProperty As Boolean
    Public _OptionPDF As ePDMGatewayStandard2014.Talsaro.EPDM.Library.PDFInfo
    Dim _gliedmFilesAndParents As List(Of FileAndParent)
    Dim _ExportXMLMigration As ClExportXml
    Dim gdArchiveTable As Generic.Dictionary(Of String, String)
    ''' <summary>
    ''' File IDs already taken in during this run. ExportArticle and the child scans add to it, so a
    ''' file reached again through another parent is not exported twice. List(Of Integer).Find
    ''' returns 0 when no element matches, which is why the callers test for 0.
    ''' </summary>
    Dim _glArticlesIDPreviewMigration As List(Of Integer)
    Dim _stNameProcess As String
    ''' <summary>
    ''' Folders waiting to be exported. CheckFolderExport and ExtractLinkParentOneLevelMigration add
    ''' to it. After each article, ExportArticle and AddNewArticleAfterAnalyse export the folders
    ''' flagged IsExport = False, write the folder XML, record the folders, then clear the list.
    ''' </summary>
    Dim _glFolders As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Folder)
    ''' <summary>
    ''' True only when both ExportAllVersions and ExportFileByDate are set. It is passed to every
    ''' tracking-store call so that by-date records are kept apart, it restricts child exports to
    ''' the by-date list, and it turns off the drawing pass.
    ''' </summary>
    Dim ExportOnlyItemsByDate As Boolean
    ''' <summary>
    ''' Checked inside every long loop here, where it ends the loop or returns Cancel. It is also
    ''' handed to the XML writer and to StartMigrationStartExe.
    ''' </summary>
    Dim blCancelProcess As Boolean
    Public Property oLogMigration As StreamWriter
    Public Property blAutoRestart As Boolean
    Public Property blForceCancelUser As Boolean
    Dim oWatch As New Stopwatch
    ''' <summary>
    ''' The process named in the constructor. Its working set is checked after each export to decide
    ''' when to call FreesMemory.
    ''' </summary>
    Dim pTaskProcess As Process
    ''' <summary>
    ''' Holds only the process name passed to the constructor, in the list form FreesMemory takes.
    ''' </summary>
    Dim loDefragName As New List(Of String)
    ''' <summary>
    ''' Texts shown by ChangeState: stInfo is the main progress line, stInfo2 the level and running
    ''' counts, stInfo3 the already-exported count, and stInfo4 the progress through an assembly's
    ''' children.
    ''' </summary>
    Dim stInfo As String
    Dim stInfo2 As String
    Dim stInfo3 As String
    Dim stInfo4 As String
    Public Property oUserControl As Object
    ''' <summary>
    ''' By-date ID list kept from the last GetAllArticlesMigration call that had
    ''' ExportOnlyItemsByDate set. AddNewArticleAfterAnalyse reads version numbers from it, and
    ''' GetAllReferencesChildMigration uses it to skip children that are not in it.
    ''' </summary>
    Dim _glallFilesAndParentsIDbydate As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.clRequestSQL.FileFolderID)
    ''' <summary>
    ''' Delegate passed to oUserControl.Invoke so that ChangeState runs on the thread that owns the
    ''' status form.
    ''' </summary>
    Dim FunctionChangeStateForm As New ChangeStateForm(AddressOf ChangeState)
    ''' <summary>
    ''' Running totals of versions, configurations and articles analysed. Nothing here resets them,
    ''' so they keep growing across nested passes, and GetAllArticlesMigration logs them once its
    ''' pass ends.
    ''' </summary>
    Public Property intCalculAllVersion As Integer
    Public Property intCalculAllConfiguration As Integer
    Public Property intCalculAllArticle As Integer
    ''' <summary>
    ''' Articles built by GetAllArticles. CreateAttributArticle analyses them and removes the ones
    ''' it rejects.
    ''' </summary>
    Public Property _glArticles As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Article)
    ''' <summary>
    ''' Message prefixes translated once in the constructor and reused in every progress string.
    ''' </summary>
    Dim stMsg227 As String
    Dim stMsg2270 As String
    Dim stMsg228 As String

    Public Delegate Sub ChangeStateForm()
    ''' <summary>
    ''' Shows the progress texts on the status form given as oUserControl.
    ''' </summary>
    Private Sub ChangeState()
        ' oUserControl must be a frmStatusMigration. It is late-bound as Object, and callers reach
        ' this method only through Invoke, so the text boxes are written on the form's own thread.
        Dim frmStatus As frmStatusMigration = CType(oUserControl, frmStatusMigration)
        frmStatus.swflInfo.Text = stInfo & vbCrLf & stInfo4
        frmStatus.swflNumberAll.Text = stInfo2
        frmStatus.swflInfoNumberRefAlready.Text = stInfo3
    End Sub
#End Region
#Region "New"
    ''' <summary>
    ''' Used when a file list is given up front, which GetAllArticles then walks. The order matters:
    ''' the Standard object must exist before the messages are translated, and the configuration
    ''' manager must be stored before the PDF options, XML writer and SQL connection are built from
    ''' it.
    ''' </summary>
    Public Sub New(ByVal ePDMGatewayStandard As ePDMGatewayStandard2014.Standard, ByVal riedmVault As IEdmVault10, ByVal rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), ByVal allFilesAndParents As List(Of FileAndParent), ByVal _rssExportDirectory As String, ByVal TaskInstance As IEdmTaskInstance, Optional ByVal stNameProcess As String = "")

        oWatch.Start()

        ' With no Standard supplied, a default one is built, its language file loaded and a log
        ' file created under the export directory's Logs folder. Every later log call depends on
        ' this.
        If ePDMGatewayStandard Is Nothing Then
            _ePDMGatewayStandard = New ePDMGatewayStandard2014.Standard("FARO2013", 0, "")
            _ePDMGatewayStandard.mcmyCAD.LoadXml("NLSePDMGateway.xml")
            _ePDMGatewayStandard.CreateLogFile("PDM Gateway", Path.Combine(rtcmTaskConfigMng.Configuration.ExportDirectory, "Logs"), 5, False, False)
        Else
            _ePDMGatewayStandard = ePDMGatewayStandard
        End If
        stMsg227 = _ePDMGatewayStandard.mcmyCAD.Traduction2("msg227")
        stMsg2270 = _ePDMGatewayStandard.mcmyCAD.Traduction2("msg227-0")
        stMsg228 = _ePDMGatewayStandard.mcmyCAD.Traduction2("msg228")

        _glArticlesIDPreviewMigration = New List(Of Integer)
        _stNameProcess = stNameProcess
        _riedmVault = riedmVault
        _rtcmTaskConfigMng = rtcmTaskConfigMng
        _oTaskInstance = TaskInstance
        _OptionPDF = SharedFunction.GetOptionPDF(_rtcmTaskConfigMng)

        _glArticles = New List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Article)
        _gliedmFilesAndParents = allFilesAndParents
        _glFolders = New List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Folder)

        ' The XML writer is stamped with the construction time. Both ExportAllXMLInFinalFolder and
        ' StartMigrationStartExe later use its _rssExportDirectory.
        _ExportXMLMigration = New ClExportXml(_ePDMGatewayStandard, _rtcmTaskConfigMng, _riedmVault, _rssExportDirectory, Date.Now)
        ' Archive data read once from the registry for this vault. The same dictionary is shared
        ' by every Article created here.
        gdArchiveTable = SharedFunction.RetrieveVaultDataFromRegistry(_riedmVault)
        blConfigOrCustomProperty = _rtcmTaskConfigMng.Configuration.IsConfigOrCustom
        SQLConnection = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.clRequestSQL(_ePDMGatewayStandard, _riedmVault, _rtcmTaskConfigMng.Configuration.ExportSQLUser, _rtcmTaskConfigMng.Configuration.ExportSQLPassword)
        ' The connection is opened here, so every method that queries the store assumes the
        ' constructor ran to completion.
        SQLConnection.CreateConnection()
        pTaskProcess = _ePDMGatewayStandard.mcStandard.GetProcessByName(_stNameProcess)

        loDefragName.Add(_stNameProcess)
        ' Example: ExportAllVersions True and ExportFileByDate True gives True. ExportAllVersions
        ' False with ExportFileByDate True gives False, although ExportArticle still tests
        ' ExportFileByDate on its own when choosing versions.
        If _rtcmTaskConfigMng.Configuration.ExportAllVersions AndAlso _rtcmTaskConfigMng.Configuration.ExportFileByDate Then
            ExportOnlyItemsByDate = True
        Else
            ExportOnlyItemsByDate = False
        End If
    End Sub
    ''' <summary>
    ''' Same set-up as the other constructor, but no file list is taken, so _gliedmFilesAndParents
    ''' stays unset, and no log file is created when a default Standard is built. The migration
    ''' methods work only from the ID lists passed to them.
    ''' </summary>
    Public Sub New(ByVal ePDMGatewayStandard As ePDMGatewayStandard2014.Standard, ByVal riedmVault As IEdmVault10, ByVal rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), ByVal _rssExportDirectory As String, ByVal TaskInstance As IEdmTaskInstance, ByVal stNameProcess As String)

        oWatch.Start()

        If ePDMGatewayStandard Is Nothing Then
            _ePDMGatewayStandard = New ePDMGatewayStandard2014.Standard("FARO2013", 0, "")
            _ePDMGatewayStandard.mcmyCAD.LoadXml("NLSePDMGateway.xml")
        Else
            _ePDMGatewayStandard = ePDMGatewayStandard
        End If
        stMsg227 = _ePDMGatewayStandard.mcmyCAD.Traduction2("msg227")
        stMsg2270 = _ePDMGatewayStandard.mcmyCAD.Traduction2("msg227-0")
        stMsg228 = _ePDMGatewayStandard.mcmyCAD.Traduction2("msg228")
        _glArticlesIDPreviewMigration = New List(Of Integer)
        _stNameProcess = stNameProcess
        _riedmVault = riedmVault
        _rtcmTaskConfigMng = rtcmTaskConfigMng
        _oTaskInstance = TaskInstance
        _OptionPDF = SharedFunction.GetOptionPDF(_rtcmTaskConfigMng)

        _glArticles = New List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Article)
        _glFolders = New List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Folder)
        _ExportXMLMigration = New ClExportXml(_ePDMGatewayStandard, _rtcmTaskConfigMng, _riedmVault, _rssExportDirectory, Date.Now)
        gdArchiveTable = SharedFunction.RetrieveVaultDataFromRegistry(_riedmVault)
        blConfigOrCustomProperty = _rtcmTaskConfigMng.Configuration.IsConfigOrCustom
        SQLConnection = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.clRequestSQL(_ePDMGatewayStandard, _riedmVault, _rtcmTaskConfigMng.Configuration.ExportSQLUser, _rtcmTaskConfigMng.Configuration.ExportSQLPassword)
        SQLConnection.CreateConnection()
        pTaskProcess = _ePDMGatewayStandard.mcStandard.GetProcessByName(_stNameProcess)
        loDefragName.Add(_stNameProcess)
        If _rtcmTaskConfigMng.Configuration.ExportAllVersions AndAlso _rtcmTaskConfigMng.Configuration.ExportFileByDate Then
            ExportOnlyItemsByDate = True
        Else
            ExportOnlyItemsByDate = False
        End If
    End Sub
#End Region
#Region "Dispose"
    ''' <summary>
    ''' Closes the SQL connection and drops every reference, so the instance cannot be used
    ''' afterwards. Any exception, including one from a connection already closed, is swallowed.
    ''' </summary>
    Public Sub Dispose()
        Try
            SQLConnection.Close()
            SQLConnection = Nothing
            _ePDMGatewayStandard = Nothing
            _riedmVault = Nothing
            _rtcmTaskConfigMng = Nothing
            _oTaskInstance = Nothing
            _OptionPDF = Nothing
            _glArticles = Nothing
            _gliedmFilesAndParents = Nothing
            _glFolders = Nothing
            _ExportXMLMigration = Nothing
            gdArchiveTable = Nothing
            _glArticlesIDPreviewMigration = Nothing
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Article"

    ''' <summary>
    ''' Builds one Article per entry of _gliedmFilesAndParents, with either every version or only
    ''' the current one, and appends it to _glArticles. It returns False on a task cancel, on
    ''' blCancelProcess or on an exception, and True otherwise, including when no article variables
    ''' are configured and nothing is built.
    ''' </summary>
    Public Function GetAllArticles() As Boolean
        Dim oarticle As ePDMGatewayStandard2014.Talsaro.EPDM.Library.Article = Nothing
        Dim oFile As IEdmFile5 = Nothing
        Dim oFolder As IEdmFolder5 = Nothing
        Dim blwithcancel As Boolean = True

        Try

            ' With no article variables configured, only a log line is written and the method
            ' still returns True.
            If _rtcmTaskConfigMng.Configuration.ArticleVariables.Count <> 0 Then

                Dim icountitems As Integer = _gliedmFilesAndParents.Count
                If _oTaskInstance IsNot Nothing Then
                    _oTaskInstance.SetProgressRange(icountitems, 0, _ePDMGatewayStandard.mcmyCAD.Traduction2("msg160"))
                End If
                _ePDMGatewayStandard.myCAD_WriteInLog(vbTab & _ePDMGatewayStandard.mcmyCAD.Traduction2("msg160") & ": " & icountitems, False)
                For iFileIndex As Integer = 0 To icountitems - 1
                    oarticle = Nothing
                    oFile = Nothing
                    oFolder = Nothing


                    oFile = _gliedmFilesAndParents(iFileIndex).EpdmFile
                    oFolder = _gliedmFilesAndParents(iFileIndex).ParentFolder
                    GlobalInfo_InfoAnalyseArt = _ePDMGatewayStandard.mcmyCAD.Traduction2("msg160") & " " & oFile.Name & " " & iFileIndex + 1 & "/" & icountitems
                    GlobalInfo_iFileIndex = iFileIndex
                    If _oTaskInstance IsNot Nothing Then
                        _oTaskInstance.SetProgressPos(iFileIndex, GlobalInfo_InfoAnalyseArt)
                        ' A cancel from the task returns at once. A blCancelProcess cancel instead
                        ' leaves the loop and returns False at the end; both leave the articles
                        ' built so far in _glArticles.
                        If _oTaskInstance.GetStatus = EdmTaskStatus.EdmTaskStat_Cancelled Then
                            _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg213"), False)
                            Return False
                        End If
                    End If

                    If blCancelProcess Then
                        _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg213"), False)
                        blwithcancel = False
                        Exit For
                    End If


                    ' Every Article is prepared in the same way in all three builders: drawing
                    ' config check flag, shared archive table, then a class name taken from the
                    ' parent folder's fields.
                    oarticle = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.Article(_riedmVault, oFile, oFolder, _OptionPDF, _ePDMGatewayStandard, SQLConnection)
                    oarticle.CheckConfigInDrawing = _rtcmTaskConfigMng.Configuration.PDFCheckConfig
                    oarticle.lstArchiveTable = gdArchiveTable

                    Dim ofc As New ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2(oFolder, _ePDMGatewayStandard)
                    oarticle.ClassFolderName = SharedFunction.GetClassName(_ePDMGatewayStandard, _rtcmTaskConfigMng.Configuration.ListClasseFolder, ofc)
                    ' Example: with ExportAllVersions off and CurrentVersion 4, only version 4 is
                    ' added, read through the version enumerator that the file also implements.
                    If _rtcmTaskConfigMng.Configuration.ExportAllVersions Then
                        oarticle.AddAllVersion()
                    Else
                        Dim iedmEnumVer As IEdmEnumeratorVersion5 = oFile
                        oarticle.AddVersion(iedmEnumVer.GetVersion(oFile.CurrentVersion))
                    End If
                    _glArticles.Add(oarticle)

                Next

            Else
                _ePDMGatewayStandard.myCAD_WriteInLog(vbTab & _ePDMGatewayStandard.mcmyCAD.Traduction2("msg161-1"), False)
            End If

            Return blwithcancel
        Catch ex As Exception
            _ePDMGatewayStandard.myCAD_WriteInLog("Error in GetAllArticles", False)
            _ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Exports every file in the ID list that the store has not recorded yet. It recurses once per
    ''' drawing pass, then moves the XML to its final folder and starts the migration executable.
    ''' The list is ByRef and is replaced by its filtered copy. blDraw marks a drawing pass, which
    ''' also removes each handled entry from the drawing queue. It returns False on cancel, on a
    ''' restart error, on an exception or when the XML move fails.
    ''' </summary>
    Function GetAllArticlesMigration(ByRef _glallFilesAndParentsID As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.clRequestSQL.FileFolderID), Optional blDraw As Boolean = False) As Boolean
        Dim blwithcancel As Boolean = True
        ' Reset per call, so the count shown by a nested drawing pass restarts from zero.
        intFileAlreadyExport = 0
        ' An empty list returns True at once, without the XML move or the migration start. This is
        ' also what ends the chain of drawing passes.
        If (_glallFilesAndParentsID.Count = 0) Then
            Return True
        End If
        ' Removes from the caller's list every entry equal to one the store already reports as
        ' existing. Because the parameter is ByRef, the caller sees the shorter list.
        Dim _glfilenotExport As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.clRequestSQL.FileFolderID) =
            SQLConnection.GetIDExist(_rtcmTaskConfigMng.Configuration.ExportAllVersions, ExportOnlyItemsByDate)
        _glallFilesAndParentsID = _glallFilesAndParentsID.AsEnumerable.Except(_glfilenotExport.AsEnumerable).ToList
        ' Keeps the filtered list so that nested calls, which receive no list, can still find
        ' versions and allowed children.
        If ExportOnlyItemsByDate Then
            _glallFilesAndParentsIDbydate = _glallFilesAndParentsID
        End If
        Try
            Dim IcountFile As Integer = 0

            If _rtcmTaskConfigMng.Configuration.ArticleVariables.Count <> 0 Then

                Dim icountitems As Integer = _glallFilesAndParentsID.Count
                If _oTaskInstance IsNot Nothing Then
                    _oTaskInstance.SetProgressRange(icountitems, 0, _ePDMGatewayStandard.mcmyCAD.Traduction2("msg160"))
                End If
                _ePDMGatewayStandard.myCAD_WriteInLog(vbTab & _ePDMGatewayStandard.mcmyCAD.Traduction2("msg160") & ": " & icountitems, False)

                Dim IcountItemsALLFILE As Integer = _glallFilesAndParentsID.Count
                For Each oInfoID As ePDMGatewayStandard2014.Talsaro.EPDM.Library.clRequestSQL.FileFolderID In _glallFilesAndParentsID
                    IcountFile += 1
                    GlobalInfo_InfoAnalyseArt = _ePDMGatewayStandard.mcmyCAD.Traduction2("msg160") & " " & IcountFile & "/" & IcountItemsALLFILE
                    GlobalInfo_iFileIndex = IcountFile

                    If blCancelProcess Then
                        _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg213"), False)
                        blwithcancel = False
                        Exit For
                    End If
                    ' The ID can be recorded between the bulk filter and this point, for example
                    ' when an earlier assembly exported it as a child. Such a file is counted and
                    ' skipped, and in a drawing pass it is also removed from the drawing queue.
                    If SQLConnection.IsIDExist(oInfoID.IDFile, oInfoID.IDFolder, _rtcmTaskConfigMng.Configuration.ExportAllVersions, ExportOnlyItemsByDate) Then
                        If blDraw Then
                            SQLConnection.DeleteItemsDraw(oInfoID.IDFile, oInfoID.IDFolder, _rtcmTaskConfigMng.Configuration.ExportAllVersions, ExportOnlyItemsByDate)
                        End If
                        intFileAlreadyExport += 1
                        If oUserControl IsNot Nothing Then
                            stInfo3 = _ePDMGatewayStandard.mcmyCAD.Traduction2("msg273") & intFileAlreadyExport
                            stInfo = GlobalInfo_InfoAnalyseArt
                            oUserControl.Invoke(FunctionChangeStateForm, New Object() {})
                        End If

                        Continue For
                    End If
                    Dim epdmFile As IEdmFile5 = Nothing
                    epdmFile = _riedmVault.GetObject(EdmObjectType.EdmObject_File, oInfoID.IDFile)
                    ' Files whose name ends in "sldasm" get their references exported first, so
                    ' that child records exist before the assembly's own export at the end of this
                    ' iteration.
                    If epdmFile.Name.ToLower.EndsWith("sldasm") Then
                        If oUserControl IsNot Nothing Then
                            stInfo4 = _ePDMGatewayStandard.mcmyCAD.Traduction2("msg274") & epdmFile.Name
                            stInfo = GlobalInfo_InfoAnalyseArt
                            oUserControl.Invoke(FunctionChangeStateForm, New Object() {})
                        End If
                        Dim _glallFilesNotExist As New List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.clRequestSQL.FileFolderID)
                        ' lstToExist is filled by GetAllReferencesFiles as a side effect. Clearing
                        ' it first keeps the references of the previous assembly from being
                        ' reused.
                        SQLConnection.lstToExist = Nothing
                        SQLConnection.GetAllReferencesFiles(oInfoID, 0, True, False)
                        If SQLConnection.lstToExist IsNot Nothing AndAlso SQLConnection.lstToExist.Count > 0 Then
                            Dim _gllfileExist =
                                            SQLConnection.GetIDExist(_rtcmTaskConfigMng.Configuration.ExportAllVersions, ExportOnlyItemsByDate)

                            ' Example: references at level 1 (a subassembly) and level 2 (a screw
                            ' inside it) come out as screw first, then subassembly, after
                            ' duplicates and already-recorded IDs are dropped.
                            Dim _glNewFilenotExport As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.clRequestSQL.FileFolderID) =
                                                        SQLConnection.lstToExist.Distinct().AsParallel().ToList
                            _glallFilesNotExist.AddRange(_glNewFilenotExport.OrderByDescending(Function(x) x.Level))
                            _glallFilesNotExist = _glallFilesNotExist.AsEnumerable.Except(_gllfileExist.AsEnumerable).ToList
                        End If
                        Dim iIndexFileChild As Integer = 1
                        If _glallFilesNotExist IsNot Nothing Then
                            For Each oChildInfoId In _glallFilesNotExist

                                stInfo4 = _ePDMGatewayStandard.mcmyCAD.Traduction2("msg275") & epdmFile.Name & ":" & vbCrLf & _ePDMGatewayStandard.mcmyCAD.Traduction2("msg276") & iIndexFileChild & "\" & _glallFilesNotExist.Count

                                iIndexFileChild += 1
                                If blCancelProcess Then
                                    _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg213"), False)
                                    blwithcancel = False
                                    Exit For
                                End If
                                If SQLConnection.IsIDExist(oChildInfoId.IDFile, oChildInfoId.IDFolder, _rtcmTaskConfigMng.Configuration.ExportAllVersions, ExportOnlyItemsByDate) Then
                                    intFileAlreadyExport += 1
                                    If oUserControl IsNot Nothing Then
                                        stInfo3 = _ePDMGatewayStandard.mcmyCAD.Traduction2("msg273") & intFileAlreadyExport
                                        stInfo = GlobalInfo_InfoAnalyseArt
                                        oUserControl.Invoke(FunctionChangeStateForm, New Object() {})
                                    End If

                                    Continue For
                                End If
                                ' Only Cancel and ErrorRestart stop the whole migration.
                                ' WarningNoExport and Success let the loop go on to the next
                                ' child.
                                Dim iarticleexport As clProcessArticle.enResult = ExportArticle(oChildInfoId, _glallFilesAndParentsID, blDraw, IcountFile, IcountItemsALLFILE)
                                If iarticleexport = enResult.Cancel Or iarticleexport = enResult.ErrorRestart Then
                                    Return False
                                End If
                                If pTaskProcess IsNot Nothing Then
                                    pTaskProcess.Refresh()
                                    ' WorkingSet64 is in bytes, so dividing twice by 1024 gives
                                    ' megabytes. Example: 1,610,612,736 bytes is 1536 MB, which is
                                    ' over 1500 and triggers FreesMemory.
                                    If (pTaskProcess.WorkingSet64 / 1024 / 1024) > 1500 Then
                                        _ePDMGatewayStandard.mcStandard.FreesMemory(loDefragName)
                                    End If
                                End If
                            Next
                        End If
                        stInfo4 = ""
                    End If
                    ' Exports the file itself. For an assembly this runs after its children, with
                    ' the same result handling as for the children.
                    Dim _iarticleexport As clProcessArticle.enResult = ExportArticle(oInfoID, _glallFilesAndParentsID, blDraw, IcountFile, IcountItemsALLFILE)
                    If _iarticleexport = enResult.Cancel Or _iarticleexport = enResult.ErrorRestart Then
                        Return False
                    End If
                    If pTaskProcess IsNot Nothing Then
                        pTaskProcess.Refresh()
                        If (pTaskProcess.WorkingSet64 / 1024 / 1024) > 1500 Then
                            _ePDMGatewayStandard.mcStandard.FreesMemory(loDefragName)
                        End If
                    End If
                Next
            End If
            ' Starts the drawing pass. The outer call, with blDraw False, always enters. A drawing
            ' pass enters again only while its filtered list is not empty, so the chain stops once
            ' a pass finds nothing new, and by-date migrations never run it.
            If Not blCancelProcess AndAlso Not ExportOnlyItemsByDate Then
                If _glallFilesAndParentsID.Count <> 0 OrElse blDraw = False Then
                    Dim _gldraw = SQLConnection.GetAllItemsdraw(_rtcmTaskConfigMng.Configuration.ExportAllVersions)
                    GetAllArticlesMigration(_gldraw, True)
                End If
            End If

            ' Each nested pass also runs this move and the migration start before it returns, so
            ' they run once per pass, innermost first. A failed move is logged and returns False
            ' without starting the migration.
            If _ExportXMLMigration.ExportAllXMLInFinalFolder(False) = False Then
                _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg113"), False)
                Return False
            End If
            ' The counters are totals for the whole instance, not for this pass, so a nested pass
            ' and the outer pass log growing numbers.
            _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg227-0") & intCalculAllArticle, False)
            _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg227") & intCalculAllVersion, False)
            _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg228") & intCalculAllConfiguration, False)


            ' The cancel flag is handed to the executable start, which gets the export directory
            ' stored in the XML writer.
            _ExportXMLMigration.StartMigrationStartExe(_ExportXMLMigration._rssExportDirectory, blCancelProcess)


            Return blwithcancel
        Catch ex As Exception
            _ePDMGatewayStandard.myCAD_WriteInLog("Error in GetAllArticlesMigration", False)
            _ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Builds, analyses and writes one file's article, then records its folders and the file in the
    ''' tracking store. Missing vault objects give WarningNoExport, a task cancel gives Cancel, an
    ''' exception gives ErrorRestart, and any analysis result other than Success is passed straight
    ''' back.
    ''' </summary>
    Private Function ExportArticle(oInfoID As ePDMGatewayStandard2014.Talsaro.EPDM.Library.clRequestSQL.FileFolderID, ByRef _glallFilesAndParentsID As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.clRequestSQL.FileFolderID), blDraw As Boolean, iFileIndex As Integer, inCountItem As Integer) As enResult
        Try
            Dim oFile As IEdmFile5 = _riedmVault.GetObject(EdmObjectType.EdmObject_File, oInfoID.IDFile)
            Dim oFolder As IEdmFolder5 = _riedmVault.GetObject(EdmObjectType.EdmObject_Folder, oInfoID.IDFolder)
            ' A file or folder ID that no longer resolves in the vault is not exported. In a
            ' drawing pass it is still removed from the drawing queue, so it is not offered again.
            If oFile Is Nothing Or oFolder Is Nothing Then
                If blDraw Then
                    SQLConnection.DeleteItemsDraw(oInfoID.IDFile, oInfoID.IDFolder, _rtcmTaskConfigMng.Configuration.ExportAllVersions, ExportOnlyItemsByDate)
                End If
                Return enResult.WarningNoExport
            End If

            Dim fileandparent As New FileAndParent(oFile, oFolder)
            GlobalInfo_InfoAnalyseArt = _ePDMGatewayStandard.mcmyCAD.Traduction2("msg160") & " " & iFileIndex & "/" & inCountItem & vbCrLf & oFile.Name

            If _oTaskInstance IsNot Nothing Then
                _oTaskInstance.SetProgressPos(iFileIndex, GlobalInfo_InfoAnalyseArt)
                If _oTaskInstance.GetStatus = EdmTaskStatus.EdmTaskStat_Cancelled Then
                    _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg213"), False)
                    Return enResult.Cancel
                End If
            End If
            ' Marked before the analysis, so that the recursive child scans started by the
            ' analysis do not export this same file again.
            _glArticlesIDPreviewMigration.Add(oFile.ID)
            Dim oarticle As New ePDMGatewayStandard2014.Talsaro.EPDM.Library.Article(_riedmVault, oFile, oFolder, _OptionPDF, _ePDMGatewayStandard, SQLConnection)
            oarticle.CheckConfigInDrawing = _rtcmTaskConfigMng.Configuration.PDFCheckConfig
            oarticle.lstArchiveTable = gdArchiveTable

            Dim ofc As New ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2(oFolder, _ePDMGatewayStandard)
            oarticle.ClassFolderName = SharedFunction.GetClassName(_ePDMGatewayStandard, _rtcmTaskConfigMng.Configuration.ListClasseFolder, ofc)
            ' Example with by-date export: entries (file 10, folder 3, revision 5) and (10, 3, 2)
            ' in the list add versions 2 then 5, ordered by revision. Without by-date export and
            ' without all-versions, only the current version is added.
            If _rtcmTaskConfigMng.Configuration.ExportAllVersions AndAlso _rtcmTaskConfigMng.Configuration.ExportFileByDate = False Then
                oarticle.AddAllVersion()
            Else
                If _rtcmTaskConfigMng.Configuration.ExportFileByDate Then
                    Dim _gluptoversionexist = _glallFilesAndParentsID.FindAll(Function(m) m.IDFile = oFile.ID AndAlso m.IDFolder = oFolder.ID)
                    For Each version In _gluptoversionexist.OrderBy(Function(x) x.revision).ToList
                        Dim iedmEnumVer As IEdmEnumeratorVersion5 = oFile
                        oarticle.AddVersion(iedmEnumVer.GetVersion(version.revision))
                    Next
                Else
                    Dim iedmEnumVer2 As IEdmEnumeratorVersion5 = oFile
                    oarticle.AddVersion(iedmEnumVer2.GetVersion(oFile.CurrentVersion))
                End If
            End If
            ' Articles are treated as referenced only when not all articles are exported and BOM
            ' references are. Passing oInfoID lets the analysis reuse the reference counts stored
            ' with the ID instead of querying them.
            Dim iReturnAnalyse As clProcessArticle.enResult = AnalyseArticleAllVersion(oarticle, True, _rtcmTaskConfigMng.Configuration.ExportAllArticles = False AndAlso _rtcmTaskConfigMng.Configuration.ExportRefBOMArticle, "", "", 0, Nothing, Nothing, oInfoID)
            If iReturnAnalyse <> enResult.Success Then
                Return iReturnAnalyse
            End If

            ' Folders are handled after the analysis, because recursive child exports during the
            ' analysis clear _glFolders. Queuing this article's folders afterwards keeps them from
            ' being lost.
            CheckFolderExport(fileandparent)
            If _glFolders IsNot Nothing Then
                For Each oFldchild In _glFolders.FindAll(Function(m1) m1.IsExport = False)
                    If SharedFunction.GetExtractFolder(_ePDMGatewayStandard, _rtcmTaskConfigMng, oFldchild) = False Then
                        _ePDMGatewayStandard.myCAD_WriteInLog("Error in export Folder " & oFldchild.Name, False)
                    End If

                Next
            End If
            If _oTaskInstance IsNot Nothing Then
                _oTaskInstance.SetProgressPos(GlobalInfo_iFileIndex, _ePDMGatewayStandard.mcmyCAD.Traduction2("msg277"))
            End If
            If oUserControl IsNot Nothing Then
                stInfo &= vbCrLf & _ePDMGatewayStandard.mcmyCAD.Traduction2("msg277")
                oUserControl.Invoke(FunctionChangeStateForm, New Object() {})
            End If
            _ExportXMLMigration.GenerateXMLFolderMigration(_glFolders)
            For Each oFldchild In _glFolders
                ' Folders are recorded in the tracking store with file ID "-1". This is how
                ' CheckFolderExport and ExtractLinkParentOneLevelMigration know that a folder was
                ' already exported.
                If SQLConnection.IsIDExist("-1", oFldchild.FolderID, _rtcmTaskConfigMng.Configuration.ExportAllVersions, ExportOnlyItemsByDate) = False Then
                    SQLConnection.AddID("-1", oFldchild.FolderID, _rtcmTaskConfigMng.Configuration.ExportAllVersions, ExportOnlyItemsByDate)
                End If
            Next
            ' Cleared so that the next article starts with no pending folders.
            _glFolders.Clear()

            ' The file is recorded only when its XML was written. A failed write leaves it
            ' unrecorded, so a later run tries it again.
            If _ExportXMLMigration.GenerateXMLFileMigration(oarticle, blCancelProcess) Then
                SQLConnection.AddID(oFile.ID, oFolder.ID, _rtcmTaskConfigMng.Configuration.ExportAllVersions, ExportOnlyItemsByDate)
            End If
            If blDraw Then
                SQLConnection.DeleteItemsDraw(oFile.ID, oFolder.ID, _rtcmTaskConfigMng.Configuration.ExportAllVersions, ExportOnlyItemsByDate)
            End If
            oarticle = Nothing
            Return enResult.Success
        Catch ex As Exception
            _ePDMGatewayStandard.myCAD_WriteInLog("Error in ExportArticle", False)
            _ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return enResult.ErrorRestart


        End Try
    End Function
    ''' <summary>
    ''' Exports a child found while building a parent's BOM, one level deeper than the parent.
    ''' Unlike ExportArticle, it reads by-date versions from _glallFilesAndParentsIDbydate, gives
    ''' the analysis no stored ID (so reference counts are queried), and returns True only when the
    ''' XML was written. Exceptions return False without being logged.
    ''' </summary>
    Private Function AddNewArticleAfterAnalyse(_edmFile As IEdmFile5, _edmFolder As IEdmFolder5, intlevel As Integer) As Boolean

        Dim oarticle As ePDMGatewayStandard2014.Talsaro.EPDM.Library.Article = Nothing

        Try
            oarticle = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.Article(_riedmVault, _edmFile, _edmFolder, _OptionPDF, _ePDMGatewayStandard, SQLConnection)
            oarticle.CheckConfigInDrawing = _rtcmTaskConfigMng.Configuration.PDFCheckConfig
            oarticle.lstArchiveTable = gdArchiveTable

            Dim ofc As New ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2(_edmFolder, _ePDMGatewayStandard)
            oarticle.ClassFolderName = SharedFunction.GetClassName(_ePDMGatewayStandard, _rtcmTaskConfigMng.Configuration.ListClasseFolder, ofc)
            If _rtcmTaskConfigMng.Configuration.ExportAllVersions AndAlso _rtcmTaskConfigMng.Configuration.ExportFileByDate = False Then
                oarticle.AddAllVersion()
            Else
                ' Uses the by-date flag rather than ExportFileByDate alone, so with
                ' ExportAllVersions off only the current version is added.
                If ExportOnlyItemsByDate Then
                    Dim _gluptoversionexist = _glallFilesAndParentsIDbydate.FindAll(Function(m) m.IDFile = _edmFile.ID AndAlso m.IDFolder = _edmFolder.ID)
                    For Each version In _gluptoversionexist.OrderBy(Function(x) x.revision).ToList
                        Dim iedmEnumVer As IEdmEnumeratorVersion5 = _edmFile
                        oarticle.AddVersion(iedmEnumVer.GetVersion(version.revision))
                    Next
                Else
                    Dim iedmEnumVer2 As IEdmEnumeratorVersion5 = _edmFile
                    oarticle.AddVersion(iedmEnumVer2.GetVersion(_edmFile.CurrentVersion))
                End If
            End If
            Dim iReturnAnalyse As clProcessArticle.enResult = AnalyseArticleAllVersion(oarticle, True, _rtcmTaskConfigMng.Configuration.ExportAllArticles = False AndAlso _rtcmTaskConfigMng.Configuration.ExportRefBOMArticle, "", "", intlevel, Nothing)
            ' Only Cancel and ErrorRestart stop here. Other results still go on to write the XML.
            If iReturnAnalyse = enResult.Cancel Or iReturnAnalyse = enResult.ErrorRestart Then
                Return False
            End If

            If _oTaskInstance IsNot Nothing Then
                _oTaskInstance.SetProgressPos(GlobalInfo_iFileIndex, _ePDMGatewayStandard.mcmyCAD.Traduction2("msg277"))
            End If
            If oUserControl IsNot Nothing Then
                stInfo &= vbCrLf & _ePDMGatewayStandard.mcmyCAD.Traduction2("msg277")
                oUserControl.Invoke(FunctionChangeStateForm, New Object() {})
            End If

            If _glFolders IsNot Nothing Then
                For Each oFldchild In _glFolders.FindAll(Function(m1) m1.IsExport = False)
                    If SharedFunction.GetExtractFolder(_ePDMGatewayStandard, _rtcmTaskConfigMng, oFldchild) = False Then
                        _ePDMGatewayStandard.myCAD_WriteInLog("Error in export Folder " & oFldchild.Name, False)
                    End If
                Next
            End If
            _ExportXMLMigration.GenerateXMLFolderMigration(_glFolders)
            For Each oFldchild In _glFolders
                If SQLConnection.IsIDExist("-1", oFldchild.FolderID, _rtcmTaskConfigMng.Configuration.ExportAllVersions, ExportOnlyItemsByDate) = False Then
                    SQLConnection.AddID("-1", oFldchild.FolderID, _rtcmTaskConfigMng.Configuration.ExportAllVersions, ExportOnlyItemsByDate)
                End If
            Next
            _glFolders.Clear()

            ' The status of the XML write is both the condition for recording the ID and the
            ' return value.
            Dim BlStatus As Boolean = _ExportXMLMigration.GenerateXMLFileMigration(oarticle, blCancelProcess)
            If BlStatus Then
                SQLConnection.AddID(_edmFile.ID, _edmFolder.ID, _rtcmTaskConfigMng.Configuration.ExportAllVersions, ExportOnlyItemsByDate)
            End If
            If pTaskProcess IsNot Nothing Then
                pTaskProcess.Refresh()
                If (pTaskProcess.WorkingSet64 / 1024 / 1024) > 1500 Then
                    _ePDMGatewayStandard.mcStandard.FreesMemory(loDefragName)
                End If
            End If

            Return BlStatus
        Catch ex As Exception
            Return False
        Finally
            ' The Finally block runs on every exit, including exceptions. It forces a full garbage
            ' collection after each child export, which adds time for each child.
            If oarticle IsNot Nothing Then
                oarticle = Nothing
            End If
            GC.Collect()
        End Try
    End Function
    ''' <summary>
    ''' Analyses every article in _glArticles in order, with progress texts that depend on
    ''' blMigration. Articles rejected by the analysis are gathered in lstToremove and removed after
    ''' the loop, because a list cannot be changed while For Each is walking it. Cancel or
    ''' ErrorRestart from any article ends the method with that value.
    ''' </summary>
    Public Function CreateAttributArticle(ByVal blArticleReferenced As Boolean, ByVal ssFilterVariable As String, ByVal ssFilterValue As String, ByVal blMigration As Boolean, Optional ByVal ListVariablePDF As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut) = Nothing) As enResult
        Dim lstToremove As New List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Article)

        Dim iCountarticle As Integer = 0
        Try
            If _oTaskInstance IsNot Nothing Then
                _oTaskInstance.SetProgressRange(_glArticles.Count, 0, _ePDMGatewayStandard.mcmyCAD.Traduction2("msg161"))
            End If
            _ePDMGatewayStandard.myCAD_WriteInLog(vbTab & _ePDMGatewayStandard.mcmyCAD.Traduction2("msg161") & ": " & _glArticles.Count, False)
            For Each oarticle As ePDMGatewayStandard2014.Talsaro.EPDM.Library.Article In _glArticles
                If blMigration Then
                    If _oTaskInstance IsNot Nothing Then
                        _oTaskInstance.SetProgressPos(iCountarticle, _ePDMGatewayStandard.mcmyCAD.Traduction2("msg162", oarticle.Epdmfile.Name) & " " & iCountarticle & "/" & _glArticles.Count)
                        If _oTaskInstance.GetStatus() = EdmTaskStatus.EdmTaskStat_Cancelled Then
                            _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg213"), False)
                            Return enResult.Cancel
                        End If
                    End If
                Else
                    If _oTaskInstance IsNot Nothing Then
                        _oTaskInstance.SetProgressPos(iCountarticle, _ePDMGatewayStandard.mcmyCAD.Traduction2("msg161"))
                        If _oTaskInstance.GetStatus() = EdmTaskStatus.EdmTaskStat_Cancelled Then
                            _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg213"), False)
                            Return enResult.Cancel
                        End If
                    End If
                End If
                If blCancelProcess Then
                    _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg213"), False)
                    Return enResult.Cancel
                End If
                Dim iAnalyseCode = AnalyseArticleAllVersion(oarticle, blMigration, blArticleReferenced, ssFilterVariable, ssFilterValue, 0, ListVariablePDF, lstToremove)
                If iAnalyseCode = enResult.Cancel Or iAnalyseCode = enResult.ErrorRestart Then
                    Return iAnalyseCode
                End If
                iCountarticle += 1
            Next
            For Each oarticle As ePDMGatewayStandard2014.Talsaro.EPDM.Library.Article In lstToremove
                _glArticles.Remove(oarticle)
            Next
            ' A completed pass returns -1 cast to enResult. This is not one of the named members,
            ' so it cannot be mistaken for Success or for a stop result.
            Return CType(-1, enResult)
        Catch ex As Exception
            _ePDMGatewayStandard.myCAD_WriteInLog("Error in CreateAttributArticle", False)
            _ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return enResult.ErrorRestart
        End Try

    End Function
    ''' <summary>
    ''' Results of exporting or analysing one article. Callers here stop the run only on
    ''' ErrorRestart and Cancel.
    ''' </summary>
    Public Enum enResult
        Success = 0
        WarningNoExport = 1
        ErrorRestart = 2
        Cancel = 3
    End Enum
    ''' <summary>
    ''' Walks every version of an article and fills in its configurations, taking either all
    ''' configurations of a part or the chosen ones. It bumps the running counters, writes a
    ''' migration log line and sets a class name when none was set. The reference counts used by the
    ''' all-configuration path come from infoFile when it carries a level other than 0, and
    ''' otherwise from SQL.
    ''' </summary>
    Private Function AnalyseArticleAllVersion(ByVal aepdmArticle As ePDMGatewayStandard2014.Talsaro.EPDM.Library.Article, ByVal blMigration As Boolean, ByVal blArticleReferenced As Boolean, ByVal ssFilterVariable As String, ByVal ssFilterValue As String, intlevel As Integer, Optional ByVal ListVariablePDF As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut) = Nothing, Optional ByRef lstToremove As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Article) = Nothing, Optional ByVal infoFile As ePDMGatewayStandard2014.Talsaro.EPDM.Library.clRequestSQL.FileFolderID = Nothing) As enResult
        Dim stNameClassArticle As String = ""
        Dim blNoBOM As Boolean
        Dim intNumberVersion As Integer = 0
        Dim intLastVersion As Integer = 0
        Dim intConfigArt As Integer = 0
        Dim icountAllReferencedChild As Integer = 0
        Dim icountAllReferencedDraw As Integer = 0
        Try
            intNumberVersion = 0
            ' Zero-based index of the last version. Example: 3 versions give intLastVersion 2, and
            ' the progress text shows "Version: 1/3" to "3/3".
            intLastVersion = aepdmArticle.Version.Count - 1
            intCalculAllArticle += 1
            If blMigration Then
                If infoFile IsNot Nothing Then
                    ' A level-0 entry is a top-level file, whose stored counts are not used, so
                    ' the counts are queried as for a file with no entry.
                    If infoFile.Level = 0 Then
                        infoFile = Nothing
                    End If
                End If

                If infoFile Is Nothing Then
                    ' Only the sizes of these lists are used. They decide below whether drawings
                    ' are queued and whether a BOM is built.
                    Dim _glAllChildReference = SQLConnection.GetAllReferencesFirstLevel(New ePDMGatewayStandard2014.Talsaro.EPDM.Library.clRequestSQL.FileFolderID(aepdmArticle.Epdmfile.ID, aepdmArticle.EpdmParentFolder.ID, 0), intlevel)
                    Dim _glAllChildReferenceDraw = SQLConnection.GetAllReferencesDrawing(New ePDMGatewayStandard2014.Talsaro.EPDM.Library.clRequestSQL.FileFolderID(aepdmArticle.Epdmfile.ID, aepdmArticle.EpdmParentFolder.ID, 0), intlevel)
                    icountAllReferencedChild = _glAllChildReference.Count
                    icountAllReferencedDraw = _glAllChildReferenceDraw.Count
                Else
                    icountAllReferencedChild = infoFile.RefCount
                    icountAllReferencedDraw = infoFile.RefDrawCount
                End If


            End If
            For Each oVersion As ePDMGatewayStandard2014.Talsaro.EPDM.Library.Article.clVersion In aepdmArticle.Version
                If _oTaskInstance IsNot Nothing Then
                    _oTaskInstance.SetProgressPos(GlobalInfo_iFileIndex, GlobalInfo_InfoAnalyseArt & "    " & aepdmArticle.Name & "  Version: " & intNumberVersion + 1 & "/" & intLastVersion + 1 & "    " & stMsg2270 & intCalculAllArticle & "    " & stMsg227 & intCalculAllVersion & "   " & stMsg228 & intCalculAllConfiguration)
                    If _oTaskInstance.GetStatus = EdmTaskStatus.EdmTaskStat_Cancelled Then
                        _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg213"), False)
                        ' A task cancel here returns ErrorRestart, while blCancelProcess returns
                        ' Cancel. Callers stop on either.
                        Return enResult.ErrorRestart
                    End If
                End If
                If blCancelProcess Then
                    _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg213"), False)
                    Return enResult.Cancel
                End If
                intCalculAllVersion += 1
                Dim oFile As IEdmFile5 = aepdmArticle.Epdmfile
                Dim oFolder As IEdmFolder5 = aepdmArticle.EpdmParentFolder
                Dim blVersionValid As Boolean = False
                ' When only revised versions are exported, a version without a revision date is
                ' flagged blExlude and skipped. The version counter is not increased for it.
                If _rtcmTaskConfigMng.Configuration.ExportOnlyRevisedVersion Then
                    Dim irev As String = ""
                    Dim irevDate As String = ""
                    Dim brevDate As Boolean
                    Dim bDate As Boolean
                    aepdmArticle.GetInfoRevisionbyVersion(aepdmArticle.Epdmfile.ID, oVersion.Version.VersionNo, irev, irevDate, brevDate, bDate)
                    If brevDate = False Then
                        oVersion.blExlude = True
                        _ePDMGatewayStandard.myCAD_WriteInLog(vbTab & _ePDMGatewayStandard.mcmyCAD.Traduction2("msg259") & ": " & aepdmArticle.Name & " Version: " & oVersion.Version.VersionNo, False)
                        Continue For
                    End If
                End If

                ' The all-configuration path applies only to part files when not all articles are
                ' exported and all configurations are. Every other case, including assemblies,
                ' goes to the chosen-configuration path.
                If _rtcmTaskConfigMng.Configuration.ExportAllArticles = False AndAlso
                    _rtcmTaskConfigMng.Configuration.ExportAllConfigurations AndAlso
                    aepdmArticle.Epdmfile.FileType = EdmFileType.EdmFileType_SolidWorks_Part Then
                    If Not AddArticleAllConfiguration(aepdmArticle, oVersion, stNameClassArticle, intlevel, icountAllReferencedDraw, icountAllReferencedChild, ListVariablePDF, blMigration, intLastVersion, intNumberVersion, intConfigArt, blNoBOM) Then
                        Return enResult.ErrorRestart
                    End If
                Else
                    If Not AddArticleSpecificConfiguration(aepdmArticle, oVersion, stNameClassArticle, intlevel, blArticleReferenced, ListVariablePDF, intLastVersion, intNumberVersion, intConfigArt, blNoBOM, ssFilterVariable, ssFilterValue, lstToremove) Then
                        Return enResult.ErrorRestart
                    End If
                End If

                ' Counts only the versions not skipped. Example: 3 versions, 1 unrevised, logs 2.
                intNumberVersion += 1
            Next
            If blMigration Then
                ' Semicolon-separated line: name;full path;versions analysed;configurations of the
                ' last version handled. Example: "Bracket;C:\Vault\Bracket.sldprt;2;3".
                _ePDMGatewayStandard.myCAD_WriteInLog(oLogMigration, aepdmArticle.Name & ";" & aepdmArticle.FullName & ";" & intNumberVersion & ";" & intConfigArt, False)
            End If
            ' A class name already set, for example from the last version's configuration, is
            ' kept. Otherwise the last non-empty class seen on any configuration is used.
            If aepdmArticle.ClassName = "" Then
                aepdmArticle.ClassName = stNameClassArticle
            End If
            Return enResult.Success
        Catch ex As Exception
            _ePDMGatewayStandard.myCAD_WriteInLog("Error in AnalyseArticleAllVersion to " & aepdmArticle.Name, False)
            _ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return enResult.ErrorRestart
        End Try
    End Function

    ''' <summary>
    ''' Chooses the configurations to export for one version and adds those that pass the export
    ''' filter. The name "@" stands for a part with no matching configuration, and "" is used for
    ''' non-part files. Rejected articles go into lstToremove. It returns False only on an
    ''' exception; a rejection still returns True.
    ''' </summary>
    Private Function AddArticleSpecificConfiguration(aepdmArticle As ePDMGatewayStandard2014.Talsaro.EPDM.Library.Article,
                                                         oVersion As ePDMGatewayStandard2014.Talsaro.EPDM.Library.Article.clVersion, ByRef stNameClassArticle As String,
                                                         intlevel As Integer,
                                                         blArticleReferenced As Boolean, ListVariablePDF As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut), intLastVersion As Integer,
                                                         intversion As Integer, ByRef intConfigArt As Integer, blNoBOM As Boolean, ssFilterVariable As String, ssFilterValue As String, Optional ByRef lstToremove As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Article) = Nothing) As Boolean

        Dim blinitArt As Boolean = True
        Try
            Dim stNameClassConfig As String = ""
            Dim oFile As IEdmFile8 = aepdmArticle.Epdmfile
            Dim oFolder As IEdmFolder5 = aepdmArticle.EpdmParentFolder
            Dim lstConfig(0) As String
            Select Case aepdmArticle.Epdmfile.FileType

                Case EdmFileType.EdmFileType_SolidWorks_Part
                    ' Select Case compares blArticleReferenced with blinitArt, which is True. A
                    ' referenced article reuses the first configuration the version already holds,
                    ' and only falls back to the filter when it holds none.
                    Select Case blArticleReferenced
                        Case blinitArt
                            If oVersion.AllConfiguration.Count <> 0 Then
                                lstConfig(0) = oVersion.AllConfiguration(0).name
                            Else
                                lstConfig = GetConfigurationByOption(oFile, oFolder, ssFilterVariable, ssFilterValue)
                            End If
                        Case Else
                            lstConfig = GetConfigurationByOption(oFile, oFolder, ssFilterVariable, ssFilterValue)
                    End Select
                    ' "|NoConfiguration|" is the sentinel from GetConfigurationByOption. The
                    ' article is either rejected, when that setting asks for it, or exported with
                    ' "@" as its only configuration.
                    If lstConfig(0) = "|NoConfiguration|" Then
                        If _rtcmTaskConfigMng.Configuration.NotExportDefaultConfigIfNotCorresponding Then
                            _ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & "- " & aepdmArticle.Name & _ePDMGatewayStandard.mcmyCAD.Traduction2("ExportMessage05-4"), False)
                            lstToremove.Add(aepdmArticle)
                            Return True
                        End If
                        _ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & "- " & aepdmArticle.Name & _ePDMGatewayStandard.mcmyCAD.Traduction2("ExportMessage05-2"), False)
                        lstConfig(0) = "@"
                    End If
                ' Files that are not parts get a single empty configuration name, so the loop
                ' below runs once for them.
                Case Else
                    lstConfig(0) = ""
            End Select

            Dim iconfig As Integer = 0
            For Each stConfig As String In lstConfig
                Dim oFieldConverter As ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2 = Nothing
                oFieldConverter = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2(oFile, oFolder, stConfig, SQLConnection, _ePDMGatewayStandard, blConfigOrCustomProperty, , oVersion.Version.VersionNo)

                Dim typeart As BOM_TYPE = SharedFunction.GetTypeArticleExtract(_ePDMGatewayStandard, _rtcmTaskConfigMng, oFieldConverter, oFile)
                ' Example: with UseExportFilter on, an article typed eArticle_OUI or
                ' eArticle_UNITAIRE gets the configuration. Any other type is not added and falls
                ' to the rejection branch.
                If _rtcmTaskConfigMng.Configuration.UseExportFilter And (typeart = BOM_TYPE.eArticle_OUI Or typeart = BOM_TYPE.eArticle_UNITAIRE) Then
                    oVersion.AddConfiguration(stConfig, GetExtractArticle(oFieldConverter, oFile.Name, stNameClassConfig)).FileConverter = oFieldConverter
                ElseIf _rtcmTaskConfigMng.Configuration.UseExportFilter = False Then
                    oVersion.AddConfiguration(stConfig, GetExtractArticle(oFieldConverter, oFile.Name, stNameClassConfig)).FileConverter = oFieldConverter
                Else
                    ' A rejected article that is one of the header files is removed only when both
                    ' FilterFirstLevelBom and blNoUsedFilterBOMHeader are False. An article that
                    ' is not a header is always removed.
                    If HeaderArticle.Exists(Function(m) m.EpdmFile.GetLocalPath(m.ReferenceFolderID).ToLower = aepdmArticle.FullName.ToLower()) Then
                        If _rtcmTaskConfigMng.Configuration.FilterFirstLevelBom = False AndAlso _rtcmTaskConfigMng.Configuration.blNoUsedFilterBOMHeader = False Then
                            _ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & "- " & aepdmArticle.Name & _ePDMGatewayStandard.mcmyCAD.Traduction2("ExportMessage05-3"), False)
                            lstToremove.Add(aepdmArticle)
                        End If
                    Else
                        _ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & "- " & aepdmArticle.Name & _ePDMGatewayStandard.mcmyCAD.Traduction2("ExportMessage05-3"), False)
                        lstToremove.Add(aepdmArticle)
                    End If

                End If

                ' The article-level class takes the last non-empty class seen. On the last version
                ' the article's ClassName is set from the last configuration handled, even when
                ' that class is empty.
                If stNameClassConfig <> "" Then
                    stNameClassArticle = stNameClassConfig
                End If
                If intversion = intLastVersion Then
                    aepdmArticle.ClassName = stNameClassConfig
                End If
                iconfig += 1
            Next
            ' Reports the number of configurations of this version back to the caller through the
            ' ByRef parameter, for the migration log line.
            intConfigArt = iconfig
            Return True
        Catch ex As Exception
            _ePDMGatewayStandard.myCAD_WriteInLog("Error in AddArticleAllConfiguration to " & aepdmArticle.Name, False)
            _ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Adds every configuration of a part version. During a migration with a BOM file name
    ''' configured, it also queues referencing drawings and builds a one-level BOM for each
    ''' configuration. intRefDraw and intrefFile are the reference counts from the analysis; 0 skips
    ''' the matching step. It returns False only when the BOM build fails or on an exception.
    ''' </summary>
    Private Function AddArticleAllConfiguration(ByVal aepdmArticle As ePDMGatewayStandard2014.Talsaro.EPDM.Library.Article,
                                                         oVersion As ePDMGatewayStandard2014.Talsaro.EPDM.Library.Article.clVersion, ByRef stNameClassArticle As String,
                                                         intlevel As Integer, intRefDraw As Integer, intrefFile As Integer,
                                                         ListVariablePDF As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut), blMigration As Boolean, intLastVersion As Integer,
                                                         intversion As Integer, ByRef intConfigArt As Integer, blNoBOM As Boolean) As Boolean
        Try
            Dim stNameClassConfig As String = ""
            Dim oFile As IEdmFile8 = aepdmArticle.Epdmfile
            Dim oFolder As IEdmFolder5 = aepdmArticle.EpdmParentFolder
            Dim lstConfig As EdmStrLst5
            Dim p_IEdmPos5 As IEdmPos5

            ' If the vault cannot list the configurations of this version, the version is logged
            ' and treated as done, returning True so that the analysis goes on.
            Try
                lstConfig = aepdmArticle.Epdmfile.GetConfigurations(oVersion.Version.VersionNo)
            Catch ex As Exception
                _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg226", aepdmArticle.Name), False)
                Return True
            End Try
            p_IEdmPos5 = lstConfig.GetHeadPosition()
            Dim aoConfig As String = ""
            Dim ioFieldConverter As ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2 = Nothing
            Dim icountConfig As Integer = lstConfig.Count
            Dim aepdmBom As ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOM
            intConfigArt = 0
            While Not p_IEdmPos5.IsNull
                If _oTaskInstance IsNot Nothing Then
                    ' A task cancel here returns True, so the caller goes on to the next version,
                    ' where AnalyseArticleAllVersion sees the cancel itself.
                    If _oTaskInstance.GetStatus = EdmTaskStatus.EdmTaskStat_Cancelled Then
                        _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg213"), False)
                        Return True
                    End If
                End If
                intCalculAllConfiguration += 1
                aoConfig = lstConfig.GetNext(p_IEdmPos5)

                ioFieldConverter = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2(oFile, oFolder, aoConfig, SQLConnection, _ePDMGatewayStandard,
                                                                                                    blConfigOrCustomProperty, , oVersion.Version.VersionNo)
                Dim aepdmConfig = oVersion.AddConfiguration(aoConfig, GetExtractArticle(ioFieldConverter, oFile.Name, stNameClassConfig))
                aepdmConfig.FileConverter = ioFieldConverter


                If stNameClassConfig <> "" Then
                    stNameClassArticle = stNameClassConfig
                End If
                ' Only the default configuration ("" or "@") of the last version sets the
                ' article's class name.
                If (aoConfig = "" Or aoConfig = "@") AndAlso intversion = intLastVersion Then
                    aepdmArticle.ClassName = stNameClassConfig
                End If

                ' Everything below runs only during a migration with a BOM file name configured.
                ' Otherwise each configuration keeps no BOM reference at all.
                If blMigration AndAlso _rtcmTaskConfigMng.Configuration.BomFileName <> "" Then
                    If _oTaskInstance IsNot Nothing Then
                        _oTaskInstance.SetProgressPos(GlobalInfo_iFileIndex, GlobalInfo_InfoAnalyseArt & "    " & aepdmArticle.Name & "  Version: " & intversion + 1 & "/" & intLastVersion + 1 & "  Configuration: " & intConfigArt + 1 & "/" & icountConfig & "    " & stMsg2270 & intCalculAllArticle & "    " & stMsg227 & intCalculAllVersion & "   " & stMsg228 & intCalculAllConfiguration)
                        If _oTaskInstance.GetStatus = EdmTaskStatus.EdmTaskStat_Cancelled Then
                            _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg213"), False)
                            Return True
                        End If
                    End If
                    If oUserControl IsNot Nothing Then
                        stInfo = GlobalInfo_InfoAnalyseArt & vbCrLf & aepdmArticle.Name & vbCrLf & vbCrLf & "  Version: " & intversion + 1 & "/" & intLastVersion + 1 & vbCrLf & "  Configuration: " & intConfigArt + 1 & "/" & icountConfig
                        stInfo2 = _ePDMGatewayStandard.mcmyCAD.Traduction2("msg278") & intlevel & vbCrLf & stMsg2270 & intCalculAllArticle & vbCrLf & stMsg227 & intCalculAllVersion & vbCrLf & stMsg228 & intCalculAllConfiguration
                        oUserControl.Invoke(FunctionChangeStateForm, New Object() {})
                    End If
                    ' Drawings that reference this version are queued in the store for the drawing
                    ' pass, unless the export is by date.
                    If intRefDraw <> 0 _
                        AndAlso ExportOnlyItemsByDate = False Then

                        AddDrawingReferencedtoAnalyse(oFile, oFolder, intversion, ListVariablePDF, intlevel)
                    End If
                    ' A BOM is built only when the file has references. A BOM that ends up with no
                    ' items is stored as Nothing, so the configuration carries no empty BOM.
                    If intrefFile <> 0 Then
                        aepdmBom = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOM(_riedmVault, oFile, oFolder, aoConfig, oVersion.Version.VersionNo, _OptionPDF, _ePDMGatewayStandard, SQLConnection)
                        aepdmBom.FileConverter = ioFieldConverter
                        aepdmBom.ClassName = SharedFunction.GetClassName(_ePDMGatewayStandard, _rtcmTaskConfigMng.Configuration.ListClasseArticle, ioFieldConverter)
                        If blNoBOM Then
                            aepdmBom = Nothing
                        Else
                            If Not BomExtractionOneLevelMigration(aepdmBom, ioFieldConverter, oVersion.Version.VersionNo, ListVariablePDF, blNoBOM, 0) Then
                                Return False
                            End If
                            If aepdmBom.glItemList.Count = 0 Then
                                aepdmBom = Nothing
                            End If
                        End If
                        aepdmConfig.BOMOneLevel = aepdmBom
                    Else
                        aepdmConfig.BOMOneLevel = Nothing
                    End If

                End If
                intConfigArt += 1
            End While
            Return True
        Catch ex As Exception
            _ePDMGatewayStandard.myCAD_WriteInLog("Error in AddArticleAllConfiguration to " & aepdmArticle.Name, False)
            _ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Adds one configuration to the first version of every article in _glArticles whose local path
    ''' matches the file's, compared without case. When no article matches, it only logs.
    ''' </summary>
    Sub SetConfigurationToArticle(edmFile As IEdmFile5, edmFolder As IEdmFolder5, stConfig As String)
        Try
            Dim _gloArticlenototal As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Article) = _glArticles.FindAll(Function(m1) m1.Epdmfile.GetLocalPath(m1.EpdmParentFolder.ID).ToLower = edmFile.GetLocalPath(edmFolder.ID).ToLower)
            If _gloArticlenototal IsNot Nothing AndAlso _gloArticlenototal.Count > 0 Then
                For Each oarticle In _gloArticlenototal
                    Dim oFieldConverter As ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2 = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2(edmFile, edmFolder, stConfig, SQLConnection, _ePDMGatewayStandard,
                                                                                                                                                                           blConfigOrCustomProperty)
                    oarticle.Version(0).AddConfiguration(stConfig, GetExtractArticle(oFieldConverter, edmFile.Name)).FileConverter = oFieldConverter
                Next
            Else
                _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg163", edmFile.Name), False)
            End If
        Catch ex As Exception
            _ePDMGatewayStandard.myCAD_WriteInLog("Error in dans SetConfigurationToArticle", False)
            _ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

    End Sub
    ''' <summary>
    ''' Returns the configuration names to export for a file's current configurations, or a
    ''' one-element array holding "|NoConfiguration|" when none qualify or an error occurs. With the
    ''' export-all type, a filter variable and value must both be given, and only configurations
    ''' whose field matches the value (with wildcards) are kept. Otherwise each configuration is
    ''' tested by IsConfigToExport.
    ''' </summary>
    Private Function GetConfigurationByOption(riedmCurrentFile As IEdmFile5, riedmCurrentFileParentFolder As IEdmFolder5, ssFilterVariable As String, ssFilterValue As String) As String()
        Dim _fcFieldConverter As ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2 = Nothing
        Dim iconfigNamesResult As String() = Nothing
        Try
            If _rtcmTaskConfigMng.Configuration.teExportConfigType = TaskConfigData.eExportConfigType.eExportAll Then
                Dim p_IEdmPos5 As IEdmPos5
                Dim aoConfig As String
                If ssFilterVariable <> "" AndAlso ssFilterValue <> "" Then
                    Dim verifConfigByOption As Boolean = False
                    Dim lstConfig = riedmCurrentFile.GetConfigurations(Nothing)
                    p_IEdmPos5 = lstConfig.GetHeadPosition()
                    _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg164", ssFilterVariable, ssFilterValue), False)
                    While Not (p_IEdmPos5.IsNull)
                        aoConfig = lstConfig.GetNext(p_IEdmPos5)
                        _fcFieldConverter = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2(riedmCurrentFile, riedmCurrentFileParentFolder, aoConfig, SQLConnection, _ePDMGatewayStandard,
                                                                                                            blConfigOrCustomProperty)
                        If _ePDMGatewayStandard.mcStrings.CheckEgalityWithJoker(_fcFieldConverter.getFieldValue(ssFilterVariable), ssFilterValue) Then
                            verifConfigByOption = True
                            ' The array grows by one slot per match. Example: length 1 after the
                            ' first match; ReDim Preserve (1) makes it length 2, and the second
                            ' match is written at index 1.
                            If iconfigNamesResult Is Nothing Then
                                ReDim iconfigNamesResult(0)
                            Else
                                ReDim Preserve iconfigNamesResult(iconfigNamesResult.Length)
                            End If
                            iconfigNamesResult(iconfigNamesResult.Length - 1) = aoConfig
                        End If
                    End While
                    ' With no match, or with a missing filter variable or value, the case is
                    ' logged and control falls through to the sentinel result below.
                    If verifConfigByOption = False Then
                        _ePDMGatewayStandard.myCAD_WriteInLog(String.Format(_ePDMGatewayStandard.mcmyCAD.Traduction("ExportMessage05"), riedmCurrentFile.Name, ssFilterValue, ssFilterVariable), False)
                    Else
                        Return iconfigNamesResult
                    End If
                Else
                    _ePDMGatewayStandard.myCAD_WriteInLog(String.Format(_ePDMGatewayStandard.mcmyCAD.Traduction("ExportMessage07"), riedmCurrentFile.Name, ssFilterValue, ssFilterVariable), False)
                End If
            Else

                Dim stNameConfignmt As String = ""
                Dim aoCurrentConfig As String
                Dim lstConfig = riedmCurrentFile.GetConfigurations(Nothing)
                Dim p_IEdmPos5 As IEdmPos5 = lstConfig.GetHeadPosition()
                Dim lstAllConfig As New List(Of String)
                While Not (p_IEdmPos5.IsNull)
                    aoCurrentConfig = lstConfig.GetNext(p_IEdmPos5)

                    ' Each configuration is tested alone, wrapped in a one-item list.
                    If SharedFunction.IsConfigToExport(New List(Of String) From {aoCurrentConfig}, _ePDMGatewayStandard, _rtcmTaskConfigMng, stNameConfignmt) Then
                        lstAllConfig.Add(aoCurrentConfig)
                    End If
                End While
                If lstAllConfig.Count = 0 Then
                    ReDim iconfigNamesResult(0)
                    iconfigNamesResult(0) = "|NoConfiguration|"
                    Return iconfigNamesResult
                Else
                    Return lstAllConfig.ToArray
                End If


            End If
            ReDim iconfigNamesResult(0)
            iconfigNamesResult(0) = "|NoConfiguration|"
            Return iconfigNamesResult
        Catch ex As Exception
            _ePDMGatewayStandard.myCAD_WriteInLog("Error in dans GetConfigurationByOption", False)
            _ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            ReDim iconfigNamesResult(0)
            iconfigNamesResult(0) = "|NoConfiguration|"
            Return iconfigNamesResult
        End Try

    End Function
    ''' <summary>
    ''' Builds the ERP attribute list for one file and configuration from the export entries chosen
    ''' for its class. stClassArticle is passed by reference to GetExportByClass, and callers read
    ''' it afterwards as the class name. It returns Nothing on an exception.
    ''' </summary>
    Public Function GetExtractArticle(v_fcFieldConverter As ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2, stFileName As String, Optional ByRef stClassArticle As String = "") As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut)
        Try
            Dim lAttributs As New List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut)
            Dim c_exportDataByClass_ListToDisplay As List(Of TaskConfigData.ExportData) = SharedFunction.GetExportByClass(_ePDMGatewayStandard, _rtcmTaskConfigMng, False, _rtcmTaskConfigMng.Configuration.ArticleVariables, v_fcFieldConverter, stClassArticle)
            For Each e As TaskConfigData.ExportData In c_exportDataByClass_ListToDisplay
                ' The upper-cased extension only has to contain the entry's file type. Example: an
                ' entry of "PRT" also matches an extension of "SLDPRT", and a wildcard file type
                ' matches every file.
                If ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.EPDMGetExtension(stFileName).ToUpper.Contains(e.FileType.ToUpper) OrElse ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.IndentifyWildcard(e.FileType) Then
                    Dim sValue As String
                    ' Each |name| pair is replaced by the field converter. Example:
                    ' "|Number|-|Rev|" yields two matches, and the "-" between them is kept as is.
                    If e.EPDMVar.Contains("|") Then
                        sValue = System.Text.RegularExpressions.Regex.Replace(e.EPDMVar, "[|]{1}([^|]*)[|]{1}", AddressOf v_fcFieldConverter.matchEvaluatorFunction)
                    Else
                        sValue = v_fcFieldConverter.getFieldValue(e.EPDMVar, e.EPDMVarID)
                    End If

                    Dim stType As String = e.ePDMVarType
                    Dim oAttribut As New ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut(e.ERPField, sValue, stType)
                    lAttributs.Add(oAttribut)
                End If

            Next

            Return lAttributs
        Catch ex As Exception
            _ePDMGatewayStandard.myCAD_WriteInLog("Error in ExtractArticle", False)
            _ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Fills v_aepdmBom.glItemList with the direct children of one version and configuration. It
    ''' reads the computed BOM's level-1 rows, then adds excluded, suppressed and in-context
    ''' components from SQL, and with ExportLink the part references still unmatched. Each source
    ''' removes what it matches from the reference list, so a child is not added twice. It returns
    ''' False on cancel or on any error.
    ''' </summary>
    Private Function BomExtractionOneLevelMigration(ByRef v_aepdmBom As ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOM, fcMainFieldConverter As ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2, intVersion As Integer, ByVal ListVariablePDF As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut), ByRef blNoBOM As Boolean, intlevel As Integer) As Boolean

        Dim document As IEdmFile6 = Nothing
        Dim oFolArt As IEdmFolder5 = Nothing
        Dim intRefVersion As Integer
        Try
            ' Besides listing the children, this call exports every unrecorded child first through
            ' AddNewArticleAfterAnalyse. This is where the analysis recurses down the tree.
            Dim lAllChild = GetAllReferencesChildMigration(v_aepdmBom.Epdmfile, v_aepdmBom.EpdmParentFolder, v_aepdmBom.Configuration, v_aepdmBom.version, intlevel)
            Dim lAllSuppress As List(Of ItemBomComponent) = GetAllInContextReference(v_aepdmBom.Epdmfile, v_aepdmBom.EpdmParentFolder, v_aepdmBom.Configuration, v_aepdmBom.version)

            ' With no child references and no in-context references, the BOM is left empty and the
            ' method succeeds. The caller then drops the BOM.
            If lAllChild.Count = 0 AndAlso lAllSuppress.Count = 0 Then
                Return True
            End If
            Dim lExcludeSupprFromBOM As List(Of ItemBomComponent) = Nothing
            Dim lExcludeFromBOM As List(Of ItemBomComponent) = Nothing
            GetAllReferencesExcludeFromBOM(v_aepdmBom.Epdmfile, v_aepdmBom.EpdmParentFolder, v_aepdmBom.Configuration, v_aepdmBom.version, lExcludeSupprFromBOM, lExcludeFromBOM)
            SharedFunction.ExtractBomHeaderInformation(_ePDMGatewayStandard, _rtcmTaskConfigMng, v_aepdmBom, True, 1, True)

            If _oTaskInstance IsNot Nothing AndAlso _oTaskInstance.GetStatus = EdmTaskStatus.EdmTaskStat_Cancelled Then
                _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg213"), False)
                Return False
            End If

            If blCancelProcess Then
                _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg213"), False)
                Return False
            End If
            If lAllChild.Count <> 0 Then
                Dim file As IEdmFile8 = v_aepdmBom.Epdmfile
                'The BOM of a drawing is not read
                If Path.GetExtension(file.Name.ToLower) <> ".slddrw" Then

                    'Start recup bom
                    Dim varBomData As Array = Nothing
                    ' The BOM is computed with the as-built flag, unless only the last version is
                    ' exported, in which case no flag is passed.
                    Dim FlagBOM As EdmBomFlag = EdmBomFlag.EdmBf_AsBuilt
                    If _rtcmTaskConfigMng.Configuration.ExportOnlyLastVersion Then
                        FlagBOM = 0
                    End If
                    Dim oView As EdmBomView = file.GetComputedBOM(_rtcmTaskConfigMng.Configuration.ExportedNomenclature, intVersion, v_aepdmBom.Configuration, FlagBOM)
                    Dim rowbom As EdmBomCell
                    oView.GetRows(varBomData)

                    ' Only rows at tree level 1, the direct children, become components. Deeper
                    ' rows are ignored.
                    For iRow As Integer = 0 To varBomData.Length - 1

                        rowbom = CType(varBomData.GetValue(iRow), EdmBomCell)
                        If rowbom IsNot Nothing AndAlso rowbom.GetTreeLevel = 1 Then

                            Dim stPathFile As String = rowbom.GetPathName
                            Dim rData As New RefData()
                            Dim var As Object = Nothing
                            Dim computedValue As Object = Nothing
                            Dim randomValue As String = ""
                            Dim bDefer As Boolean
                            ' The quantity column must be present in the BOM view. A missing value
                            ' logs two messages and throws, which makes the whole extraction
                            ' return False.
                            rowbom.GetVar(0, EdmBomColumnType.EdmBomColumn_Quantity, var, computedValue, randomValue, bDefer)

                            If var Is Nothing Then
                                _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg127"), False)
                                _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg128"), False)
                                Throw New Exception(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg129"))
                            End If
                            randomValue = var

                            var = Nothing
                            computedValue = Nothing
                            randomValue = ""
                            ' The configuration name is required in the same way, and it is used
                            ' below to pick the referenced version.
                            rowbom.GetVar(0, EdmBomColumnType.EdmBomColumn_ConfigurationName, var, computedValue, randomValue, bDefer)
                            If var Is Nothing Then
                                _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg130"), False)
                                _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg128"), False)
                                Throw New Exception(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg129"))
                            Else
                                rData.ConfigurationName = var
                            End If
                            randomValue = var

                            ' A missing reference count throws as well. When its text conversion
                            ' throws, the numeric conversion is tried, and failing both raises an
                            ' error.
                            rowbom.GetVar(0, EdmBomColumnType.EdmBomColumn_RefCount, var, computedValue, "", bDefer)
                            If var Is Nothing Then
                                _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg132"), False)
                                _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg128"), False)
                                Throw New Exception(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg129"))
                            End If
                            Try
                                rData.RefCount = var.ToString
                            Catch ex As Exception
                                Try
                                    rData.RefCount = _ePDMGatewayStandard.mcMath.ConvertStrToDbl(var).ToString
                                Catch ex2 As Exception

                                    Throw New Exception(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg134"))
                                End Try

                            End Try
                            Dim aepdmBomOpenParent As ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOM = Nothing
                            Dim ioLinkChild As ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOMComponent = Nothing
                            Try

                                oFolArt = Nothing
                                ' The row's path is resolved first. When that fails, the vault ID
                                ' column is used, which needs an ID column in the BOM view;
                                ' without it the row is only logged.
                                document = CType(_riedmVault.GetFileFromPath(stPathFile, oFolArt), IEdmFile6)
                                If document Is Nothing Then
                                    rowbom.GetVar(0, EdmBomColumnType.EdmBomColumn_ID, var, computedValue, "", bDefer)
                                    If var IsNot Nothing Then
                                        document = CType(_riedmVault.GetObject(EdmObjectType.EdmObject_File, var), IEdmFile6)
                                        oFolArt = _riedmVault.GetFolderFromPath(Path.GetDirectoryName(stPathFile))
                                    Else
                                        _ePDMGatewayStandard.myCAD_WriteInLog("La nomenclature doit contenir les colonnes id pour analyser les composants virtuels", False)
                                    End If
                                End If

                                ' Example: a row for "C:\Vault\Pin.sldprt" with configuration
                                ' "Long" matches the child reference with the same path and
                                ' configuration, compared without case. That reference's version
                                ' is used, and it is removed so ExportLink does not add it again.
                                Dim ireflastversion As Integer = lAllChild.FindIndex(Function(m1) m1.File.GetLocalPath(m1.FolderID).ToLower = stPathFile.ToLower AndAlso m1.RefConfiguration.ToLower = rData.ConfigurationName.ToLower)
                                If ireflastversion <> -1 Then
                                    intRefVersion = lAllChild(ireflastversion).VersionRef
                                    lAllChild.RemoveAt(ireflastversion)
                                End If
                                ' With last-version export, the child's current version replaces
                                ' the referenced one.
                                If _rtcmTaskConfigMng.Configuration.ExportOnlyLastVersion AndAlso document IsNot Nothing Then
                                    intRefVersion = document.CurrentVersion
                                End If
                                If document IsNot Nothing Then
                                    aepdmBomOpenParent = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOM(_riedmVault, document, oFolArt, rData.ConfigurationName, intRefVersion, _OptionPDF, _ePDMGatewayStandard, SQLConnection)
                                    aepdmBomOpenParent.FileConverter = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2(document, oFolArt, rData.ConfigurationName, SQLConnection, _ePDMGatewayStandard,
                                                                                                                                       blConfigOrCustomProperty, , intRefVersion)
                                    aepdmBomOpenParent.ClassName = SharedFunction.GetClassName(_ePDMGatewayStandard, _rtcmTaskConfigMng.Configuration.ListClasseArticle, aepdmBomOpenParent.FileConverter)
                                    ioLinkChild = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOMComponent(_riedmVault, aepdmBomOpenParent, rData.RefCount, _ePDMGatewayStandard, stPathFile)
                                Else
                                    _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction("msg223") & stPathFile, False)
                                    ' A row whose file cannot be resolved at all is logged and
                                    ' skipped, with no component added.
                                    Continue For
                                End If

                            Catch ex As Exception
                                Throw
                            End Try

                            'refresh Bon Attribute
                            SharedFunction.ExtractBomInformationFromCell(_ePDMGatewayStandard, _rtcmTaskConfigMng, aepdmBomOpenParent.FileConverter, rowbom, rData, ,
                                                                         ioLinkChild, intlevel, "")
                            v_aepdmBom.glItemList.Add(ioLinkChild)
                        End If
                    Next iRow
                End If
            End If
            ' Excluded components come from the SQL query. Each removes the child reference with
            ' the same path and version, and is added with link type Exclude.
            If lExcludeFromBOM IsNot Nothing Then
                For Each ioChild As ItemBomComponent In lExcludeFromBOM
                    Dim stConfig As String = ioChild.stConfig

                    Dim intVersionRef As Integer = ioChild.intVersionRef
                    Dim varQuantity As Integer = ioChild.intQuantity
                    Dim stPathToFile As String = ioChild.stPathname
                    If _rtcmTaskConfigMng.Configuration.ExportOnlyLastVersion Then
                        intVersionRef = ioChild.ioFile.CurrentVersion
                    End If
                    Dim irefupdate As Integer = lAllChild.FindIndex(Function(m1 As IEdmReference9) m1.File.GetLocalPath(m1.FolderID).ToLower = stPathToFile.ToLower AndAlso m1.VersionRef = intVersionRef)
                    If irefupdate <> -1 Then
                        lAllChild.RemoveAt(irefupdate)
                    End If

                    Dim ioBomOpen As New ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOM(_riedmVault, ioChild.ioFile, ioChild.ioFolder, stConfig, intVersionRef, _OptionPDF, _ePDMGatewayStandard, SQLConnection)
                    ioBomOpen.FileConverter = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2(ioChild.ioFile, ioChild.ioFolder,
                                                                                                               stConfig, SQLConnection, _ePDMGatewayStandard, blConfigOrCustomProperty, ,
                                                                                                               intVersionRef)
                    ioBomOpen.ClassName = SharedFunction.GetClassName(_ePDMGatewayStandard, _rtcmTaskConfigMng.Configuration.ListClasseArticle, ioBomOpen.FileConverter)
                    Dim oRefBom3 As New ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOMComponent(_riedmVault, ioBomOpen, ioChild.intQuantity, _ePDMGatewayStandard, ioChild.stPathname)
                    oRefBom3.Typelink = ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOMComponent.enmtypelink.Exclude
                    SharedFunction.ExtractBomInformationFromCell(_ePDMGatewayStandard, _rtcmTaskConfigMng, ioBomOpen.FileConverter, Nothing, Nothing,
                                                                 Nothing, oRefBom3, intlevel, stPathToFile)
                    v_aepdmBom.glItemList.Add(oRefBom3)
                Next

            End If
            ' Suppressed components are handled as the excluded ones, but are added with link type
            ' Suppress.
            If lExcludeSupprFromBOM IsNot Nothing Then
                For Each ioChild As ItemBomComponent In lExcludeSupprFromBOM

                    Dim stConfig As String = ioChild.stConfig
                    Dim intVersionRef As Integer = ioChild.intVersionRef
                    Dim varQuantity As Integer = ioChild.intQuantity
                    Dim stPathToFile As String = ioChild.stPathname
                    If _rtcmTaskConfigMng.Configuration.ExportOnlyLastVersion Then
                        intVersionRef = ioChild.ioFile.CurrentVersion
                    End If
                    Dim irefupdate As Integer = lAllChild.FindIndex(Function(m1 As IEdmReference9) m1.File.GetLocalPath(m1.FolderID).ToLower = stPathToFile.ToLower AndAlso m1.VersionRef = intVersionRef)
                    If irefupdate <> -1 Then
                        lAllChild.RemoveAt(irefupdate)
                    End If

                    Dim ioBomOpen As New ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOM(_riedmVault, ioChild.ioFile, ioChild.ioFolder, stConfig, intVersionRef, _OptionPDF, _ePDMGatewayStandard, SQLConnection)
                    ioBomOpen.FileConverter = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2(ioChild.ioFile, ioChild.ioFolder,
                                                                                                               stConfig, SQLConnection, _ePDMGatewayStandard, blConfigOrCustomProperty, ,
                                                                                                               intVersionRef)
                    ioBomOpen.ClassName = SharedFunction.GetClassName(_ePDMGatewayStandard, _rtcmTaskConfigMng.Configuration.ListClasseArticle, ioBomOpen.FileConverter)
                    Dim oRefBom3 As New ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOMComponent(_riedmVault, ioBomOpen, ioChild.intQuantity, _ePDMGatewayStandard, ioChild.stPathname)
                    oRefBom3.Typelink = ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOMComponent.enmtypelink.Suppress

                    SharedFunction.ExtractBomInformationFromCell(_ePDMGatewayStandard, _rtcmTaskConfigMng, ioBomOpen.FileConverter, , , ,
                                                                 oRefBom3, intlevel, stPathToFile)
                    v_aepdmBom.glItemList.Add(oRefBom3)
                Next

            End If

            ' In-context components use the parent's configuration rule. When the parent is not
            ' "@" and the child's is "@" or "", the child's first named configuration is taken;
            ' when the parent is "@", the child is "@" too.
            If lAllSuppress IsNot Nothing Then

                For Each ioChild As ItemBomComponent In lAllSuppress
                    Dim stConfig As String = ioChild.stConfig
                    Dim intVersionRef As Integer = ioChild.intVersionRef
                    Dim varQuantity As Integer = ioChild.intQuantity
                    Dim stPathToFile As String = ioChild.stPathname
                    If _rtcmTaskConfigMng.Configuration.ExportOnlyLastVersion Then
                        intVersionRef = ioChild.ioFile.CurrentVersion
                    End If
                    If v_aepdmBom.Configuration <> "@" AndAlso
                        (stConfig = "@" Or stConfig = "") Then
                        stConfig = GetConfigurationSw(ioChild.ioFile, intVersionRef)
                    Else
                        If v_aepdmBom.Configuration = "@" Then
                            stConfig = "@"
                        End If
                    End If
                    ' The match here also requires the reference count to equal the stored
                    ' quantity, which is always 1 for in-context rows.
                    Dim irefupdate As Integer = lAllChild.FindIndex(Function(m1 As IEdmReference9) m1.File.GetLocalPath(m1.FolderID).ToLower = stPathToFile.ToLower AndAlso m1.RefCount = varQuantity AndAlso m1.VersionRef = intVersionRef)
                    If irefupdate <> -1 Then
                        lAllChild.RemoveAt(irefupdate)
                    End If
                    Dim ioBomOpen As New ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOM(_riedmVault, ioChild.ioFile, ioChild.ioFolder, stConfig, intVersionRef, _OptionPDF, _ePDMGatewayStandard, SQLConnection)
                    ioBomOpen.FileConverter = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2(ioChild.ioFile, ioChild.ioFolder,
                                                                                                               stConfig, SQLConnection, _ePDMGatewayStandard, blConfigOrCustomProperty, ,
                                                                                                               intVersionRef)
                    ioBomOpen.ClassName = SharedFunction.GetClassName(_ePDMGatewayStandard, _rtcmTaskConfigMng.Configuration.ListClasseArticle, ioBomOpen.FileConverter)
                    Dim oRefBom2 As New ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOMComponent(_riedmVault, ioBomOpen, ioChild.intQuantity, _ePDMGatewayStandard, ioChild.stPathname)
                    oRefBom2.Typelink = ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOMComponent.enmtypelink.Reference
                    SharedFunction.ExtractBomInformationFromCell(_ePDMGatewayStandard, _rtcmTaskConfigMng, ioBomOpen.FileConverter, , , ,
                                                                 oRefBom2, intlevel, stPathToFile)
                    v_aepdmBom.glItemList.Add(oRefBom2)
                Next

            End If
            ' With ExportLink on, only the part references not matched by any source above are
            ' added, as Reference links with their own reference count and path.
            If _rtcmTaskConfigMng.Configuration.ExportLink Then
                For Each oreference As IEdmReference9 In lAllChild
                    If oreference.File IsNot Nothing AndAlso oreference.File.FileType = EdmFileType.EdmFileType_SolidWorks_Part Then
                        Dim intversionRef As Integer = oreference.VersionRef
                        If _rtcmTaskConfigMng.Configuration.ExportOnlyLastVersion Then
                            intversionRef = oreference.File.CurrentVersion
                        End If
                        Dim stConfig As String = oreference.RefConfiguration
                        If v_aepdmBom.Configuration <> "@" AndAlso
                            (stConfig = "@" Or stConfig = "") Then
                            stConfig = GetConfigurationSw(oreference.File, intversionRef)
                        End If
                        Dim oaepdmBom As New ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOM(_riedmVault, oreference.File, oreference.Folder, stConfig, intversionRef, _OptionPDF, _ePDMGatewayStandard, SQLConnection)
                        oaepdmBom.FileConverter = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2(oreference.File, oreference.Folder, stConfig, SQLConnection, _ePDMGatewayStandard, blConfigOrCustomProperty, , intversionRef)
                        oaepdmBom.ClassName = SharedFunction.GetClassName(_ePDMGatewayStandard, _rtcmTaskConfigMng.Configuration.ListClasseArticle, oaepdmBom.FileConverter)

                        'Get article of the link
                        Dim oRefBom As New ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOMComponent(_riedmVault, oaepdmBom, oreference.RefCount, _ePDMGatewayStandard, oreference.FoundPath)
                        oRefBom.Typelink = ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOMComponent.enmtypelink.Reference
                        SharedFunction.ExtractBomInformationFromCell(_ePDMGatewayStandard, _rtcmTaskConfigMng, oaepdmBom.FileConverter, , , oreference,
                                                                     oRefBom, intlevel, "")
                        v_aepdmBom.glItemList.Add(oRefBom)
                    End If

                Next
            End If

            Return True

        Catch ex As Exception

            ' Visual Basic error 7 is "Out of memory". It gets an extra log line before the common
            ' error logging.
            If Err.Number = 7 Then
                _ePDMGatewayStandard.myCAD_WriteInLog("Error Memory -- Restart GTWMigration", False)
            End If
            _ePDMGatewayStandard.myCAD_WriteInLog("Error in BomExtractionOneLevelMigration", False)
            _ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Queues every drawing that references this file version, so a later drawing pass exports it.
    ''' Drawings already recorded as exported or already queued are only counted. It returns False
    ''' when the file has no parents or on an outer exception; an error on one drawing is logged and
    ''' the loop goes on.
    ''' </summary>
    Private Function AddDrawingReferencedtoAnalyse(edpmFile As IEdmFile5, edmFolder As IEdmFolder5, intVersion As Integer, ListVariablePDF As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut), intlevel As Integer) As Boolean
        Try
            Dim lstReferenceACtuel = GetAllReferencesParent(edpmFile, edmFolder, intVersion)
            If lstReferenceACtuel.Count = 0 Then
                Return False
            End If
            For Each oreference In lstReferenceACtuel
                If oreference.File.Name.ToUpper.EndsWith("SLDDRW") Then
                    Try
                        'Analyse Reference
                        If SQLConnection.IsIDExist(oreference.FileID, oreference.FolderID, _rtcmTaskConfigMng.Configuration.ExportAllVersions, ExportOnlyItemsByDate) OrElse SQLConnection.IsIDDrawExist(oreference.FileID, oreference.FolderID, _rtcmTaskConfigMng.Configuration.ExportAllVersions, ExportOnlyItemsByDate) Then
                            intFileAlreadyExport += 1
                            If oUserControl IsNot Nothing Then
                                stInfo3 = _ePDMGatewayStandard.mcmyCAD.Traduction2("msg273") & intFileAlreadyExport
                                oUserControl.Invoke(FunctionChangeStateForm, New Object() {})
                            End If

                            Continue For
                        End If
                        ' The drawing is queued here and picked up later through GetAllItemsdraw
                        ' in GetAllArticlesMigration's drawing pass.
                        SQLConnection.AddIDDraw(oreference.FileID, oreference.FolderID, _rtcmTaskConfigMng.Configuration.ExportAllVersions)
                    Catch ex As Exception
                        _ePDMGatewayStandard.myCAD_WriteInLog("Error in AddDrawingReferencedtoAnalyse >> Analyse Reference", False)
                        _ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
                    End Try
                End If

            Next

            Return True
        Catch ex As Exception
            _ePDMGatewayStandard.myCAD_WriteInLog("Error in AddDrawingReferencedtoAnalyse", False)
            _ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Lists the direct parent references of a file version from the vault's reference tree. It
    ''' returns Nothing on an exception, so callers that read Count fail into their own error
    ''' handling.
    ''' </summary>
    Private Function GetAllReferencesParent(v_riedmCurrentFile As IEdmFile5, v_riedmCurrentFileParentFolder As IEdmFolder5,
                                     intVersion As Integer) As List(Of IEdmReference9)
        Try
            Dim lstallParentReference As New List(Of IEdmReference9)
            Dim edmReference As IEdmReference9 = v_riedmCurrentFile.GetReferenceTree(v_riedmCurrentFileParentFolder.ID)
            Dim p_IEdmPos5 As IEdmPos5 = edmReference.GetFirstParentPosition2(intVersion, False, 15)
            While Not (p_IEdmPos5.IsNull)
                Dim parent As IEdmReference9 = edmReference.GetNextParent(p_IEdmPos5)
                lstallParentReference.Add(parent)
            End While
            Return lstallParentReference
        Catch ex As Exception
            _ePDMGatewayStandard.myCAD_WriteInLog("Error in GetAllReferencesParent", False)
            _ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Fills two output lists from the embedded ExcludeSuppFromBOM.sql script for one file version
    ''' and configuration. A positive column 2 adds a row to the exclude list, and a positive column
    ''' 3 adds it to the suppress list, so one row can land in both. Both lists are created before
    ''' the Try, so callers always get lists, empty on failure.
    ''' </summary>
    Private Function GetAllReferencesExcludeFromBOM(v_riedmCurrentFile As IEdmFile5, v_riedmCurrentFileParentFolder As IEdmFolder5,
                                         stConfiguration As String, intVersion As Integer, ByRef oBOMSuppressComponents As List(Of ItemBomComponent),
                                         ByRef oBOMExcludeComponents As List(Of ItemBomComponent)) As Boolean
        oBOMSuppressComponents = New List(Of ItemBomComponent)
        oBOMExcludeComponents = New List(Of ItemBomComponent)
        Dim oCADReader As OleDb.OleDbDataReader = Nothing
        Try
            ' When the raw connection is missing, it is reopened but no query runs, so this call
            ' returns True with both lists empty.
            If SQLConnection.p_SQLConnection Is Nothing Then
                SQLConnection.Close()
                SQLConnection.CreateConnection()
            Else

                Dim text As String
                ' The script is read from a manifest resource of the calling assembly. A missing
                ' resource makes the reader throw, and the method returns False.
                Using stream As Stream = Assembly.GetCallingAssembly.GetManifestResourceStream("ExcludeSuppFromBOM.sql"), reader As New StreamReader(stream)
                    text = reader.ReadToEnd()
                End Using
                ' The placeholders are replaced as plain text. Example: version 7 and document
                ' 1204 turn "[RevNr]" into 7 and "[DocumentID]" into 1204.
                text = text.Replace("[RevNr]", intVersion)
                text = text.Replace("[DocumentID]", v_riedmCurrentFile.ID)
                Dim oCommand = New OleDb.OleDbCommand(text, SQLConnection.p_SQLConnection)
                ' A failed execution is tried once more on a fresh connection. A second failure
                ' goes to the outer Catch.
                Try
                    oCADReader = oCommand.ExecuteReader
                Catch ex As Exception
                    SQLConnection.Close()
                    SQLConnection.CreateConnection()
                    oCommand = New OleDb.OleDbCommand(text, SQLConnection.p_SQLConnection)
                    oCADReader = oCommand.ExecuteReader
                End Try

                Dim myFieldData As Object() = New Object(oCADReader.FieldCount - 1) {}
                Do While (oCADReader.Read())
                    oCADReader.GetValues(myFieldData)
                    Try
                        Dim _stfile As String = myFieldData(0).ToString
                        Dim _stReference As String = myFieldData(1).ToString
                        Dim _stConfigCAD As String = myFieldData(4).ToString
                        Dim _stNamePart As String = myFieldData(5).ToString
                        Dim _stFolder As String = myFieldData(6).ToString
                        Dim intpartID As Integer = myFieldData(2).ToString
                        Dim intdrvID As Integer = myFieldData(3).ToString
                        ' Only rows for the same configuration, compared without case, are kept. A
                        ' row that fails to convert or resolve is skipped without logging.
                        If _stConfigCAD.ToLower = stConfiguration.ToLower AndAlso (intpartID > 0 Or intdrvID > 0) Then
                            Dim ofile As IEdmFile5 = _riedmVault.GetObject(EdmObjectType.EdmObject_File, _stfile)
                            Dim ofolder As IEdmFolder5 = _riedmVault.GetObject(EdmObjectType.EdmObject_Folder, _stFolder)
                            If intpartID > 0 Then
                                oBOMExcludeComponents.Add(New ItemBomComponent(ofile.GetLocalPath(ofolder.ID), _stNamePart, intpartID, ofile, ofolder, _stReference))
                            End If
                            If intdrvID > 0 Then
                                oBOMSuppressComponents.Add(New ItemBomComponent(ofile.GetLocalPath(ofolder.ID), _stNamePart, intdrvID, ofile, ofolder, _stReference))
                            End If

                        End If
                    Catch ex As Exception

                    End Try

                Loop
            End If


            Return True
        Catch ex As Exception
            Return False
        Finally
            Try
                If oCADReader IsNot Nothing Then
                    oCADReader.Close()
                    oCADReader = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    ''' <summary>
    ''' Lists the in-context references of a file version from the embedded RefInContext.sql script.
    ''' Column 1 gives the file, column 5 the folder and column 2 the reference, and each component
    ''' gets quantity "1". It returns an empty list when there is no SQL connection or any error
    ''' occurs.
    ''' </summary>
    Private Function GetAllInContextReference(v_riedmCurrentFile As IEdmFile5, v_riedmCurrentFileParentFolder As IEdmFolder5,
                                          stConfiguration As String, intVersion As Integer) As List(Of ItemBomComponent)
        Dim oInContext As New List(Of ItemBomComponent)
        Dim _edmfile As IEdmFile5
        Dim _edmfolder As IEdmFolder5
        Dim oCADReader As OleDb.OleDbDataReader = Nothing
        Try
            If SQLConnection Is Nothing Then
                Return New List(Of ItemBomComponent)
            End If

            Dim text As String
            Using stream As Stream = Assembly.GetCallingAssembly.GetManifestResourceStream("RefInContext.sql"), reader As New StreamReader(stream)
                text = reader.ReadToEnd()
            End Using
            text = text.Replace("[RevNr]", intVersion)
            text = text.Replace("[DocumentID]", v_riedmCurrentFile.ID)
            Dim oCommand = New OleDb.OleDbCommand(text, SQLConnection.p_SQLConnection)
            Try
                oCADReader = oCommand.ExecuteReader
            Catch ex As Exception
                SQLConnection.Close()
                SQLConnection.CreateConnection()
                oCommand = New OleDb.OleDbCommand(text, SQLConnection.p_SQLConnection)
                oCADReader = oCommand.ExecuteReader
            End Try

            Dim myFieldData As Object() = New Object(oCADReader.FieldCount - 1) {}
            Do While (oCADReader.Read())
                oCADReader.GetValues(myFieldData)
                Try
                    _edmfile = _riedmVault.GetObject(EdmObjectType.EdmObject_File, myFieldData(1))
                    _edmfolder = _riedmVault.GetObject(EdmObjectType.EdmObject_Folder, myFieldData(5))

                    ' Rows whose file or folder does not resolve throw inside the inner Try and
                    ' are skipped.
                    oInContext.Add(New ItemBomComponent(_edmfile.GetLocalPath(_edmfolder.ID), "", "1", _edmfile, _edmfolder, myFieldData(2)))

                Catch ex As Exception

                End Try
            Loop
            Return oInContext
        Catch ex As Exception
            Return New List(Of ItemBomComponent)
        Finally
            Try
                If oCADReader IsNot Nothing Then
                    oCADReader.Close()
                    oCADReader = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function
    ''' <summary>
    ''' Returns the first configuration name of a file version that is neither "" nor "@". It
    ''' returns "" when the file is Nothing, has no such configuration, or listing fails.
    ''' </summary>
    Public Function GetConfigurationSw(_iedmFile As IEdmFile5, intVersion As Integer) As String
        Try
            If _iedmFile Is Nothing = False Then
                Dim itemp As EdmStrLst5 = _iedmFile.GetConfigurations(intVersion)
                Dim p_IEdmPos5 As IEdmPos5 = itemp.GetHeadPosition()
                Dim stConfig As String
                While Not p_IEdmPos5.IsNull()
                    stConfig = itemp.GetNext(p_IEdmPos5)
                    If stConfig <> "" AndAlso stConfig <> "@" Then
                        Return stConfig
                    End If
                End While

            End If
        Catch ex As Exception
            _ePDMGatewayStandard.myCAD_WriteInLog("Error in GetConfigurationSw", False)
            Try
                _ePDMGatewayStandard.myCAD_WriteInLog("File=" & _iedmFile.Name & " Version=" & intVersion, False)
            Catch
            End Try

            _ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
        Return ""
    End Function

#End Region
#Region "LINK"

    ''' <summary>
    ''' Adds every drawing that references the BOM's file version to the BOM as a Reference link.
    ''' Each drawing's folder is queued in _glFolders unless it is already recorded or already
    ''' queued. It returns True only when at least one drawing was added, and False on no parents or
    ''' on an error.
    ''' </summary>
    Private Function ExtractLinkParentOneLevelMigration(ByRef v_aepdmBom As ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOM, intVersion As Integer, ByVal ListVariablePDF As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut)) As Boolean

        Dim blStatusExport As Boolean = False
        Try
            Dim lstallParentReference As List(Of IEdmReference9) = GetAllReferencesParent(v_aepdmBom.Epdmfile, v_aepdmBom.EpdmParentFolder, intVersion)
            If lstallParentReference.Count = 0 Then
                Return False
            End If
            For Each oreference In lstallParentReference
                If oreference.File.Name.ToUpper.EndsWith("SLDDRW") Then
                    Dim ofolder As IEdmFolder5
                    Dim aepdmBomOpenParent As New ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOM(_riedmVault, oreference.File, oreference.Folder, oreference.RefConfiguration, oreference.VersionRef, _OptionPDF, _ePDMGatewayStandard, _
                                                                                                SQLConnection)

                    aepdmBomOpenParent.FileConverter = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2(oreference.File, oreference.Folder, oreference.RefConfiguration,
                                                                                                                        SQLConnection, _ePDMGatewayStandard, blConfigOrCustomProperty,
                                                                                                                        , oreference.VersionRef)
                    aepdmBomOpenParent.ClassName = SharedFunction.GetClassName(_ePDMGatewayStandard, _rtcmTaskConfigMng.Configuration.ListClasseArticle, aepdmBomOpenParent.FileConverter)

                    'Get article of the link
                    Dim oRefBom As New ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOMComponent(_riedmVault, aepdmBomOpenParent, oreference.RefCount, _ePDMGatewayStandard, oreference.FoundPath)
                    oRefBom.Typelink = ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOMComponent.enmtypelink.Reference
                    v_aepdmBom.glItemList.Add(oRefBom)
                    ofolder = oreference.Folder
                    If SQLConnection.IsIDExist("-1", ofolder.ID, _rtcmTaskConfigMng.Configuration.ExportAllVersions, ExportOnlyItemsByDate) = False AndAlso _
                        _glFolders.Find(Function(m1 As ePDMGatewayStandard2014.Talsaro.EPDM.Library.Folder) (m1.FolderID = ofolder.ID)) Is Nothing Then
                        _glFolders.Add(New ePDMGatewayStandard2014.Talsaro.EPDM.Library.Folder(_riedmVault, ofolder, _ePDMGatewayStandard))
                    End If

                    blStatusExport = True
                End If
            Next
            Return blStatusExport
        Catch ex As Exception
            _ePDMGatewayStandard.myCAD_WriteInLog("Error in ExtractLinkParentOneLevelMigration", False)
            _ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function
#End Region


#Region "FOLDER"
    ''' <summary>
    ''' Queues the file's folder and its ancestors for export, stopping below the top folder, whose
    ''' parent is Nothing. Example: for \Vault\A\B, B is added, then A. Vault's own parent is
    ''' Nothing, so Vault is not added. The walk runs only when the starting folder is neither
    ''' recorded nor already queued. An ancestor already queued is flagged IsExport = False again,
    ''' so it is exported once more.
    ''' </summary>
    Private Function CheckFolderExport(oinfoFile As FileAndParent) As Boolean
        Try
            Dim _edmFolder As IEdmFolder5 = oinfoFile.ParentFolder
            If _edmFolder IsNot Nothing AndAlso
                SQLConnection.IsIDExist("-1", _edmFolder.ID, _rtcmTaskConfigMng.Configuration.ExportAllVersions, ExportOnlyItemsByDate) = False AndAlso
                _glFolders.Find(Function(m1 As ePDMGatewayStandard2014.Talsaro.EPDM.Library.Folder) (m1.FolderID = _edmFolder.ID)) Is Nothing Then

                _glFolders.Add(New ePDMGatewayStandard2014.Talsaro.EPDM.Library.Folder(_riedmVault, _edmFolder, _ePDMGatewayStandard))
                Do
                    If _edmFolder.ParentFolder Is Nothing Then
                        Exit Do
                    End If
                    If _edmFolder.ParentFolder.ParentFolder Is Nothing Then
                        Exit Do
                    End If
                    _edmFolder = _edmFolder.ParentFolder
                    Dim _oFolderFound = _glFolders.Find(Function(m1 As ePDMGatewayStandard2014.Talsaro.EPDM.Library.Folder) (m1.FolderID = _edmFolder.ID))
                    If _oFolderFound Is Nothing Then
                        _glFolders.Add(New ePDMGatewayStandard2014.Talsaro.EPDM.Library.Folder(_riedmVault, _edmFolder, _ePDMGatewayStandard))
                    Else
                        _oFolderFound.IsExport = False
                    End If

                Loop While _edmFolder IsNot Nothing
            End If

            Return True
        Catch ex As Exception
            _ePDMGatewayStandard.myCAD_WriteInLog("Error in ExportNewArticleReference", False)
            _ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function

#End Region
#Region "OPTION PDF"
    ''' <summary>
    ''' Exports one child when the store has not recorded it and this run has not already taken it,
    ''' first queuing its folders. An already recorded child is only counted. It returns False on
    ''' cancel, on a failed child export or on an exception.
    ''' </summary>
    Private Function CheckReferenceIsExported(Child As IEdmFile5, ChildFolder As IEdmFolder5,
                                              intlevel As Integer) As Boolean
        Try
            If _oTaskInstance IsNot Nothing Then
                If _oTaskInstance.GetStatus = EdmTaskStatus.EdmTaskStat_Cancelled Then
                    _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg213"), False)
                    Return False
                End If
            End If

            If blCancelProcess Then
                _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg213"), False)
                Return False
            End If

            If SQLConnection.IsIDExist(Child.ID, ChildFolder.ID, _rtcmTaskConfigMng.Configuration.ExportAllVersions, ExportOnlyItemsByDate) = False Then
                If _glArticlesIDPreviewMigration.Find(Function(m1) m1 = Child.ID) = 0 Then
                    _glArticlesIDPreviewMigration.Add(Child.ID)
                    CheckFolderExport(New FileAndParent(Child, ChildFolder))
                    If AddNewArticleAfterAnalyse(Child, ChildFolder, intlevel + 1) = False Then
                        Return False
                    End If
                End If
            Else
                intFileAlreadyExport += 1
                If oUserControl IsNot Nothing Then
                    stInfo3 = _ePDMGatewayStandard.mcmyCAD.Traduction2("msg273") & intFileAlreadyExport
                    oUserControl.Invoke(FunctionChangeStateForm, New Object() {})
                End If

            End If
            Return True
        Catch ex As Exception
            _ePDMGatewayStandard.myCAD_WriteInLog("Error in CheckReferenceIsExported", False)
            _ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Walks the child references of a version and configuration, leaving out drawings, and returns
    ''' them. Every unrecorded child not yet taken in this run is exported first, one level deeper.
    ''' There is no Try here: a failed child export throws to the caller, and a cancel returns
    ''' Nothing after the current child was already added to the list.
    ''' </summary>
    Private Function GetAllReferencesChildMigration(v_riedmCurrentFile As IEdmFile5, v_riedmCurrentFileParentFolder As IEdmFolder5,
                                                    stConfiguration As String, intVersion As Integer, intlevel As Integer) As List(Of IEdmReference9)
        Dim lstallChildReference As New List(Of IEdmReference9)
        Dim oEdmReference As IEdmReference9 = v_riedmCurrentFile.GetReferenceTree(v_riedmCurrentFileParentFolder.ID, intVersion)
        Dim oGetNameUnique As String = ""

        ' The unique-name argument is passed by reference and not read afterwards.
        Dim p_IEdmPos5 As IEdmPos5 = oEdmReference.GetFirstChildPosition3(oGetNameUnique, True, True, 15, stConfiguration, intVersion)

        While Not (p_IEdmPos5.IsNull)
            Dim ochild As IEdmReference9 = oEdmReference.GetNextChild(p_IEdmPos5)
            If ochild.File IsNot Nothing AndAlso _
                ochild.File.FileType <> EdmFileType.EdmFileType_SolidWorks_Drawing AndAlso ochild.File.FileType <> EdmFileType.EdmFileType_2D_Drawing Then


                lstallChildReference.Add(ochild)
                If _oTaskInstance IsNot Nothing Then
                    If _oTaskInstance.GetStatus = EdmTaskStatus.EdmTaskStat_Cancelled Then
                        _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg213"), False)
                        Return Nothing
                    End If
                End If

                If blCancelProcess Then
                    _ePDMGatewayStandard.myCAD_WriteInLog(_ePDMGatewayStandard.mcmyCAD.Traduction2("msg213"), False)
                    Return Nothing
                End If
                Dim iddchild As Integer = ochild.FileID
                Dim idfolder As Integer = ochild.FolderID
                If SQLConnection.IsIDExist(iddchild, idfolder, _rtcmTaskConfigMng.Configuration.ExportAllVersions, ExportOnlyItemsByDate) = False Then

                    ' Marking the ID before the export keeps the recursive call from reaching the
                    ' same child again through a deeper path.
                    If _glArticlesIDPreviewMigration.Find(Function(m1) m1 = iddchild) = 0 Then
                        _glArticlesIDPreviewMigration.Add(iddchild)
                        If ExportOnlyItemsByDate Then

                            ' In a by-date migration, a child absent from the by-date list is not
                            ' exported. It still stays in the returned list and is marked as
                            ' taken, so later scans do not retry it.
                            If _glallFilesAndParentsIDbydate.Find(Function(m1) m1.IDFile = iddchild) Is Nothing Then
                                Continue While
                            End If
                            CheckFolderExport(New FileAndParent(ochild.File, ochild.Folder))
                            ' A failed child export is turned into an exception.
                            ' BomExtractionOneLevelMigration catches it and returns False, which
                            ' fails the parent's analysis.
                            If AddNewArticleAfterAnalyse(ochild.File, ochild.Folder, intlevel + 1) = False Then
                                Throw New Exception("AddNewArticleAfterAnalyse return false")
                            End If
                        Else
                            CheckFolderExport(New FileAndParent(ochild.File, ochild.Folder))
                            If AddNewArticleAfterAnalyse(ochild.File, ochild.Folder, intlevel + 1) = False Then
                                Throw New Exception("AddNewArticleAfterAnalyse return false")
                            End If
                        End If
                    End If
                Else
                    intFileAlreadyExport += 1
                    If oUserControl IsNot Nothing Then
                        stInfo3 = _ePDMGatewayStandard.mcmyCAD.Traduction2("msg273") & intFileAlreadyExport
                        oUserControl.Invoke(FunctionChangeStateForm, New Object() {})
                    End If


                End If

            End If

        End While

        Return lstallChildReference


    End Function
#End Region

End Class
