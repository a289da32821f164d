' Builds the article, BOM and folder XML exports of a gateway task in a private temporary folder,
' cuts them into numbered chunk files, and copies those files into the export directory. The
' constructor resolves the three base file names and opens one in-memory document per kind.
' GenerateXMLFileMigration and GenerateXMLFolderMigration append converted nodes to those
' documents, and NewArt, NewBOM and NewFolder save the current document as the next "-NNN" file,
' queue its final path and open a fresh document. ExportAllXMLInFinalFolder writes any still-open
' documents at the end of the task, runs the global XSLT steps and copies every queued file out.
' StartMigrationStartExe can launch a configured program on the export directory after each
' in-progress batch.
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library
Imports ePDMGatewayStandard2014.Talsaro.Library
Imports EPDM.Interop.epdm
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml


Friend Class ClExportXml

    ''' <summary>
    ''' Unique per instance because the folder name carries the current tick count; every chunk file
    ''' is saved here first and only reaches the export directory through CopyPendingFile.
    ''' </summary>
    Public Property stTempExportFolder As String
    Dim lstFolderXMl As List(Of String)
    'Pour les fichiers .xml crés pendant la tache, on les mets à la fin dans le dossier d'export (Notamment avec l'export xml et les paquets paralleles)
    '    /!\L'export .zip et parametrage ua versement epdm ne se font pas içi /!\
    Dim _rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData)
    ''' <summary>
    ''' Used for all logging and translated messages, and for CopyTempFileInFolderExport, which
    ''' moves files into the export directory.
    ''' </summary>
    Dim ePDMGatewayStandard As ePDMGatewayStandard2014.Standard

#Region "Variables to use XML"
    ''' <summary>
    ''' The article and BOM documents are replaced by CreateXmlNodeArticle and CreateXmlNodeBOM
    ''' whenever a chunk is saved, so they always hold only the items added since the last save.
    ''' </summary>
    Dim _alxmlARTICLEXML As XmlManagement
    Dim _alxmlBOMXML As XmlManagement
    ''' <summary>
    ''' The base names below come from the configured templates once the pipe-delimited fields are
    ''' filled in; each save adds a "-NNN" suffix to them.
    ''' </summary>
    Dim ssExportArticleFile As String   'Name file article
    Dim ssExportArticlePath As String   'Path file article
    Dim ssArticleIdent As String
    Dim ssExportBomFile As String       'Name file BOM
    Dim ssExportBomPath As String       'Path file BOM
    Dim ssExportFolderFile As String    'Name file folder
    Dim ssExportFolderPath As String    'Path file folder
    ''' <summary>
    ''' Each list holds final destination paths in the export directory, not temp paths;
    ''' ExportAllXMLInFinalFolder rebuilds the matching temp path from the file name alone, so both
    ''' locations must use the same file name.
    ''' </summary>
    Dim stFileTempArticle As List(Of String) = New List(Of String) 'Uses parallel texts
    Dim stFileTempBOM As List(Of String) = New List(Of String)   'Uses parallel texts
    Dim stFileTempFolder As List(Of String) = New List(Of String) 'Uses parallel texts

    ''' <summary>
    ''' Container elements inside the current documents; new items are appended here, so each one
    ''' must belong to the document that is in the matching _alxml field at that moment.
    ''' </summary>
    Dim sxmlChildBomNode As XmlNode = Nothing
    Dim sxmlArticleRootNode As XmlNode = Nothing
    Dim sxmlFolderRootNode As XmlNode = Nothing
    ''' <summary>
    ''' intArtAddToXML counts article configurations added since the last article chunk, and
    ''' intBOMAddToXML is handed to Article.ToXML; both are compared with MigrationXMLCountItem to
    ''' decide when to cut a chunk.
    ''' </summary>
    Dim intArtAddToXML As Integer = 1
    Dim intBOMAddToXML As Integer = 1
    Dim intFolderAddToXML As Integer = 1

    ''' <summary>
    ''' Sequence numbers for the "-NNN" suffix, formatted with "00#": 1 gives "001", 12 gives "012",
    ''' 1234 gives "1234". NewArt, NewBOM, NewFolder and GenerateXMLFolderMigration advance them
    ''' after naming a file; the final write in ExportAllXMLInFinalFolder uses the current value
    ''' without advancing it.
    ''' </summary>
    Dim intNumArticleFile As Integer = 1
    Dim intNumBomFile As Integer = 1
    Dim intNumFileFolder As Integer = 1
#End Region

    ''' <summary>
    ''' Final destination of all chunk files, and the value substituted for "$Folder" when the
    ''' configured program is started.
    ''' </summary>
    Public Property _rssExportDirectory As String
    Dim _alxmlFolderXML As XmlManagement

    ''' <summary>
    ''' Vault handle passed to CopyTempFileInFolderExport for every copy into the export directory.
    ''' </summary>
    Private Ovault As IEdmVault11

    ''' <summary>
    ''' Stores the dependencies, creates the temp folder, fills in the file name templates and opens
    ''' the three empty documents; the Generate methods use those documents directly, so they cannot
    ''' be called on a half-built instance.
    ''' </summary>
    Public Sub New(_ePDMGatewayStandard As ePDMGatewayStandard2014.Standard, rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), iedmVault As Global.EPDM.Interop.epdm.IEdmVault11, rssExportDirectory As String, dtDate As Date)
        ePDMGatewayStandard = _ePDMGatewayStandard
        _rtcmTaskConfigMng = rtcmTaskConfigMng
        _rssExportDirectory = rssExportDirectory
        Ovault = iedmVault

        'Creating a Temporary export folder
        stTempExportFolder = Path.Combine(Path.GetTempPath, "EpdmGatewayExport" + DateTime.Now.Ticks.ToString)

        ' The result is not checked; if the folder cannot be created, the later saves into it fail
        ' and are logged there.
        CreateFolder(stTempExportFolder)
        ' The converter exists only to fill in the file name templates below, using the vault, the
        ' task date and the internal task counter.
        Dim _fieldconverter As New FieldConverter2(iedmVault, ePDMGatewayStandard, dtDate)
        _fieldconverter.ValueCounterInterne = GTW_Global.InternalTaskCounter

        'init XML
        ssExportBomFile = System.Text.RegularExpressions.Regex.Replace(_rtcmTaskConfigMng.Configuration.BomFileName, "[|]{1}([^|]*)[|]{1}", AddressOf _fieldconverter.matchEvaluatorFunction)
        ' Path.GetFileName drops any directory part the template produced, so the file always
        ' lands in the temp folder. Every save site recomputes this path with a "-NNN" suffix
        ' before saving, so this unsuffixed value is not the one written.
        ssExportBomPath = AddOnlyKnownExtension(Path.Combine(stTempExportFolder, Path.GetFileName(ssExportBomFile)), ".xml")

        ssExportArticleFile = System.Text.RegularExpressions.Regex.Replace(_rtcmTaskConfigMng.Configuration.ArticleFileName, "[|]{1}([^|]*)[|]{1}", AddressOf _fieldconverter.matchEvaluatorFunction)
        ssArticleIdent = _rtcmTaskConfigMng.Configuration.ArticleIdentifier
        ssExportArticlePath = AddOnlyKnownExtension(Path.Combine(stTempExportFolder, Path.GetFileName(ssExportArticleFile)), ".xml")

        ssExportFolderFile = System.Text.RegularExpressions.Regex.Replace(_rtcmTaskConfigMng.Configuration.FolderFileName, "[|]{1}([^|]*)[|]{1}", AddressOf _fieldconverter.matchEvaluatorFunction)
        ssExportFolderPath = AddOnlyKnownExtension(Path.Combine(stTempExportFolder, Path.GetFileName(ssExportFolderFile)), ".xml")

        ' The three documents must exist before the first Generate call, which appends to their
        ' container nodes without checking for Nothing.
        CreateXmlNodeBOM(sxmlChildBomNode)
        CreateXmlNodeArticle(sxmlArticleRootNode)
        CreateXmlNodeFolder(sxmlFolderRootNode)
    End Sub

#Region "Export in XML during Migration"

    ''' <summary>
    ''' Adds one article to the open article document (its BOM lines go into the BOM document
    ''' through ToXML) and cuts chunks when MigrationXMLCountItem is reached. Returns False if any
    ''' save, copy or program start fails; blrestart is only set by StartMigrationStartExe.
    ''' </summary>
    Public Function GenerateXMLFileMigration(aepdmArticle As Article, ByRef blrestart As Boolean) As Boolean


        Dim InvalidPathFileChars As String = String.Format("[{0}]", Regex.Escape(New String(Path.GetInvalidFileNameChars)))
        Dim dtStart As DateTime = DateTime.Now
        GenerateXMLFileMigration = True

        Try

            ' Read before conversion because the counter is advanced by this number only after the
            ' threshold checks below.
            Dim intConfigCount As Integer = aepdmArticle.ConfigCountAllVersion


            ' ToXML receives the BOM document, its container node and intBOMAddToXML, so the
            ' article's BOM entries are written into the BOM chunk as a side effect of building
            ' the article node.
            Dim xmlNodeFileArticle As XmlNode = aepdmArticle.ToXML(ssArticleIdent, _rtcmTaskConfigMng.Configuration.ArticleConfigIdent, _alxmlARTICLEXML, sxmlChildBomNode, _alxmlBOMXML, intBOMAddToXML)
            ' Node-level article XSLTs are chosen by the article's class name; the returned file
            ' list has no meaning for node transforms and is ignored.
            ApplyTransformationXSLT(TaskConfigData.TypeXSLT.Article, aepdmArticle.ClassName, xmlNodeFileArticle, Nothing, "")

            ' ImportNode copies the node into the article document first, because an XmlNode
            ' created by another document cannot be appended directly.
            Dim xmlNodeToAppend As XmlNode = sxmlArticleRootNode.OwnerDocument.ImportNode(xmlNodeFileArticle, True)
            sxmlArticleRootNode.AppendChild(xmlNodeToAppend)

            'Creating 3 files if exceeded x parts in Migration
            If _rtcmTaskConfigMng.Configuration.MigrationExportXMLInProgress = False Then

                ' The BOM is only chunked when a BOM file name is configured; an empty name turns
                ' the BOM export off.
                If Not _rtcmTaskConfigMng.Configuration.BomFileName = "" Then
                    If intBOMAddToXML >= _rtcmTaskConfigMng.Configuration.MigrationXMLCountItem Then
                        If Not NewBOM() Then
                            GenerateXMLFileMigration = False
                        End If
                    End If
                End If
                ' The check runs after the current article was appended, so the chunk that gets
                ' saved includes it. Example with a threshold of 100: at 98 an article with 3
                ' configurations is appended, no cut, counter becomes 101; the next article is
                ' appended, 101 is at least 100, the chunk is saved, the counter resets to 0 and
                ' then becomes that article's configuration count.
                If intArtAddToXML >= _rtcmTaskConfigMng.Configuration.MigrationXMLCountItem Then
                    If Not NewArt() Then
                        GenerateXMLFileMigration = False
                    End If
                End If

            Else
                ' In-progress mode cuts article, BOM and folder chunks together as soon as either
                ' counter reaches the threshold, copies the whole batch out and starts the
                ' configured program, so each batch in the export directory is complete on its
                ' own.
                If Not _rtcmTaskConfigMng.Configuration.BomFileName = "" Then
                    If intBOMAddToXML >= _rtcmTaskConfigMng.Configuration.MigrationXMLCountItem Or intArtAddToXML >= _rtcmTaskConfigMng.Configuration.MigrationXMLCountItem Then
                        If Not NewArt() Then
                            GenerateXMLFileMigration = False
                        End If
                        If Not NewBOM() Then
                            GenerateXMLFileMigration = False
                        End If
                        ' NewFolder is only evaluated when a folder file name is configured,
                        ' because AndAlso stops at the first false operand.
                        If Not _rtcmTaskConfigMng.Configuration.FolderFileName = "" AndAlso Not NewFolder() Then
                            GenerateXMLFileMigration = False
                        End If
                        ' True keeps the temp folder and only copies the queued chunks; a failed
                        ' copy or program start ends the method here with False.
                        If Not ExportAllXMLInFinalFolder(True) Then
                            GenerateXMLFileMigration = False
                            Exit Function
                        End If
                        If Not StartMigrationStartExe(_rssExportDirectory, blrestart) Then
                            GenerateXMLFileMigration = False
                            Exit Function
                        End If
                    End If
                Else

                    ' Without a BOM file name, only the article counter can trigger a batch.
                    If intArtAddToXML >= _rtcmTaskConfigMng.Configuration.MigrationXMLCountItem Then
                        If Not NewArt() Then
                            GenerateXMLFileMigration = False
                        End If
                        If Not _rtcmTaskConfigMng.Configuration.FolderFileName = "" AndAlso Not NewFolder() Then
                            GenerateXMLFileMigration = False
                        End If
                        If Not ExportAllXMLInFinalFolder(True) Then
                            GenerateXMLFileMigration = False
                            Exit Function
                        End If
                        If Not StartMigrationStartExe(_rssExportDirectory, blrestart) Then
                            GenerateXMLFileMigration = False
                            Exit Function
                        End If
                    End If
                End If

            End If

            ' Runs even after a cut, so the new chunk's counter already includes the article
            ' appended just before the save.
            intArtAddToXML += intConfigCount

        Catch ex As Exception
            ' Any exception, including one from ToXML or from building a chunk path, is logged and
            ' turns into a False return; the counter is then not advanced.
            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg148", "", "", "", "", "", ""), False)
            ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)

            GenerateXMLFileMigration = False
        End Try

    End Function

    ''' <summary>
    ''' Adds every folder not yet flagged IsExport to the folder document and immediately saves it
    ''' as the next "-NNN" chunk, so each call with new folders produces its own file. Does nothing
    ''' when no folder file name is configured, when the list is empty or when every folder is
    ''' already exported.
    ''' </summary>
    Public Function GenerateXMLFolderMigration(aepdmLstFolder As List(Of Folder)) As Boolean
        Try
            If Not _rtcmTaskConfigMng.Configuration.FolderFileName = "" Then
                If aepdmLstFolder.Count = 0 Then
                    GenerateXMLFolderMigration = True
                    Exit Function
                End If

                ' Returns early so that a call bringing no new folders does not write an empty
                ' chunk file.
                If aepdmLstFolder.Find(Function(m1) m1.IsExport = False) Is Nothing Then
                    GenerateXMLFolderMigration = True
                    Exit Function
                End If

                ' FindAll takes a snapshot, so setting IsExport inside the loop does not change
                ' which folders are visited.
                For Each m As Folder In aepdmLstFolder.FindAll(Function(m1) m1.IsExport = False)
                    Try
                        Dim xmlNodeFolder As XmlNode = m.ToXML(_alxmlFolderXML)
                        ' Folder XSLTs are matched against the folder's class name with the same
                        ' rules as articles.
                        ApplyTransformationXSLT(TaskConfigData.TypeXSLT.Dossier, m.ClassName, xmlNodeFolder, Nothing, "")

                        Dim xmlNodeToAppend As XmlNode = sxmlFolderRootNode.OwnerDocument.ImportNode(xmlNodeFolder, True)
                        sxmlFolderRootNode.AppendChild(xmlNodeToAppend)
                    Catch ex As Exception
                        Try
                            ePDMGatewayStandard.myCAD_WriteInLog(vbTab + ePDMGatewayStandard.mcmyCAD.Traduction2("msg152", "", "", "", "", "", "") + m.Name, False)
                        Catch ex1 As Exception
                        End Try
                        ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)
                        ' The first folder that fails stops the call; folders handled before it
                        ' are already flagged IsExport and stay in the open document, while the
                        ' failing one stays unflagged.
                        GenerateXMLFolderMigration = False
                        Exit Function
                    End Try

                    ' Flagged only after a successful append, so a later call with the same list
                    ' does not export it twice.
                    m.IsExport = True
                Next

                'Create the file
                Try
                    ' This path uses the three-argument Tools.AddOnlyKnownExtension with the
                    ' configured replace list, unlike the private two-argument helper used for
                    ' articles and BOM.
                    ssExportFolderPath = ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.AddOnlyKnownExtension(Path.Combine(stTempExportFolder, Path.GetFileName(ssExportFolderFile) + "-" + Format(intNumFileFolder, "00#")), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)
                    ' The final path is queued before the save, so it is copied by the next
                    ' ExportAllXMLInFinalFolder call.
                    stFileTempFolder.Add(ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, Path.GetFileName(ssExportFolderFile) + "-" + Format(intNumFileFolder, "00#")), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension))
                    intNumFileFolder += 1
                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab + ePDMGatewayStandard.mcmyCAD.Traduction2("msg153", CStr(_rtcmTaskConfigMng.Configuration.MigrationXMLCountItem), ssExportFolderPath, "", "", "", ""), False)
                    If File.Exists(ssExportFolderPath) Then
                        File.Delete(ssExportFolderPath)
                    End If
                    ' Any existing file with the same name was deleted just before, so the save
                    ' writes a fresh file.
                    _alxmlFolderXML.Save(ssExportFolderPath)
                    ' The document and its container are cleared and rebuilt together so new
                    ' folders never go into the document that was just saved.
                    sxmlFolderRootNode = Nothing
                    _alxmlFolderXML = Nothing
                    CreateXmlNodeFolder(sxmlFolderRootNode)
                Catch ex As Exception
                    Try
                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab + ePDMGatewayStandard.mcmyCAD.Traduction2("msg153", CStr(_rtcmTaskConfigMng.Configuration.MigrationXMLCountItem), ssExportFolderPath, "", "", "", ""), False)
                    Catch ex1 As Exception
                    End Try
                    ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)
                    GenerateXMLFolderMigration = False
                    Exit Function
                End Try
            End If

            GenerateXMLFolderMigration = True
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in ExportFolderToXML", False)
            ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)
            GenerateXMLFolderMigration = False
        End Try

    End Function

    ''' <summary>
    ''' Saves the open article document as the next numbered chunk in the temp folder, queues its
    ''' final path and opens an empty document. Path building runs outside the Try, so a failure
    ''' there reaches the caller's handler rather than this one.
    ''' </summary>
    Public Function NewArt() As Boolean
        ssExportArticlePath = AddOnlyKnownExtension(Path.Combine(stTempExportFolder, Path.GetFileName(ssExportArticleFile) + "-" + Format(intNumArticleFile, "00#")), ".xml")
        ' The queued path points to the export directory; the temp file keeps the same name so
        ' ExportAllXMLInFinalFolder can find it again.
        stFileTempArticle.Add(AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, Path.GetFileName(ssExportArticleFile) + "-" + Format(intNumArticleFile, "00#")), ".xml"))
        intNumArticleFile += 1
        ePDMGatewayStandard.myCAD_WriteInLog(vbTab + ePDMGatewayStandard.mcmyCAD.Traduction2("msg140", CStr(_rtcmTaskConfigMng.Configuration.MigrationXMLCountItem), ssExportArticlePath, "", "", "", ""), False)
        Try
            If File.Exists(ssExportArticlePath) Then
                File.Delete(ssExportArticlePath)
            End If
            _alxmlARTICLEXML.Save(ssExportArticlePath)
        Catch ex As Exception
            Try
                ePDMGatewayStandard.myCAD_WriteInLog(vbTab + ePDMGatewayStandard.mcmyCAD.Traduction2("msg141", CStr(_rtcmTaskConfigMng.Configuration.MigrationXMLCountItem), ssExportArticlePath, "", "", "", ""), False)
            Catch ex1 As Exception
            End Try
            ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)
            ' On a failed save the counter and the document are left as they were, so the same
            ' articles stay in memory and are written by a later save.
            NewArt = False
            Exit Function
        End Try

        ' Reset to 0 because the caller adds the configuration count of the article that triggered
        ' the cut right after this returns.
        intArtAddToXML = 0
        sxmlArticleRootNode = Nothing
        CreateXmlNodeArticle(sxmlArticleRootNode)
        NewArt = True
    End Function

    ''' <summary>
    ''' Same save-and-reset cycle as NewArt for the folder document, using the configured extension
    ''' replace list when naming the file.
    ''' </summary>
    Public Function NewFolder() As Boolean
        Try
            ssExportFolderPath = ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.AddOnlyKnownExtension(Path.Combine(stTempExportFolder, Path.GetFileName(ssExportFolderFile) + "-" + Format(intNumFileFolder, "00#")), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)
            stFileTempFolder.Add(ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, Path.GetFileName(ssExportFolderFile) + "-" + Format(intNumFileFolder, "00#")), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension))
            intNumFileFolder += 1
            If File.Exists(ssExportFolderPath) Then
                File.Delete(ssExportFolderPath)
            End If
            _alxmlFolderXML.Save(ssExportFolderPath)
            ePDMGatewayStandard.myCAD_WriteInLog(vbTab + ePDMGatewayStandard.mcmyCAD.Traduction2("msg155", ssExportFolderPath, "", "", "", "", ""), False)
        Catch ex As Exception
            Try
                ePDMGatewayStandard.myCAD_WriteInLog(vbTab + ePDMGatewayStandard.mcmyCAD.Traduction2("msg156", ssExportFolderPath, "", "", "", "", ""), False)
            Catch ex2 As Exception
            End Try
            ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)
            NewFolder = False
            Exit Function
        End Try

        ' The folder counter is reset here but is not used in any threshold check.
        intFolderAddToXML = 0
        sxmlFolderRootNode = Nothing
        CreateXmlNodeFolder(sxmlFolderRootNode)
        NewFolder = True
    End Function

    ''' <summary>
    ''' Same save-and-reset cycle as NewArt for the BOM document; on a failed save the BOM document
    ''' and counter are kept so the lines are written by a later save.
    ''' </summary>
    Public Function NewBOM() As Boolean
        Try
            ssExportBomPath = AddOnlyKnownExtension(Path.Combine(stTempExportFolder, Path.GetFileName(ssExportBomFile) + "-" + Format(intNumBomFile, "00#")), ".xml")
            stFileTempBOM.Add(AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, Path.GetFileName(ssExportBomFile) + "-" + Format(intNumBomFile, "00#")), ".xml"))
            intNumBomFile += 1
            If File.Exists(ssExportBomPath) Then
                File.Delete(ssExportBomPath)
            End If
            _alxmlBOMXML.Save(ssExportBomPath)
            ePDMGatewayStandard.myCAD_WriteInLog(vbTab + ePDMGatewayStandard.mcmyCAD.Traduction2("msg138", ssExportBomPath, "", "", "", "", ""), False)
        Catch ex As Exception
            Try
                ePDMGatewayStandard.myCAD_WriteInLog(vbTab + ePDMGatewayStandard.mcmyCAD.Traduction2("msg139", ssExportBomPath, "", "", "", "", ""), False)
            Catch ex2 As Exception
            End Try
            ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)
            NewBOM = False
            Exit Function
        End Try

        ' The new BOM document starts with its counter at 1, and that value is what the next
        ' Article.ToXML call receives.
        intBOMAddToXML = 1
        sxmlChildBomNode = Nothing
        CreateXmlNodeBOM(sxmlChildBomNode)
        NewBOM = True
    End Function

    ''' <summary>
    ''' With blInProgress False (end of task) it first writes the open article, BOM and folder
    ''' documents as last chunks, then copies every queued file out and deletes the temp folder.
    ''' With True it only copies the queued chunks of the current batch and keeps the temp folder
    ''' for the documents still being filled.
    ''' </summary>
    Public Function ExportAllXMLInFinalFolder(blInProgress As Boolean) As Boolean
        Dim _stDoc As String
        ' Collects failures from the ForEach lambdas, which update this local instead of the
        ' function result; it is folded into the result before returning.
        Dim blCopyOk As Boolean = True
        Try
            ExportAllXMLInFinalFolder = True

            ' The final chunks reuse the current sequence number without advancing it, since
            ' nothing is written after them in this instance.
            If Not blInProgress Then
                'Create the file article
                Try
                    ssExportArticlePath = AddOnlyKnownExtension(Path.Combine(stTempExportFolder, Path.GetFileName(ssExportArticleFile) + "-" + Format(intNumArticleFile, "00#")), ".xml")
                    stFileTempArticle.Add(AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, Path.GetFileName(ssExportArticleFile) + "-" + Format(intNumArticleFile, "00#")), ".xml"))
                    If File.Exists(ssExportArticlePath) Then
                        File.Delete(ssExportArticlePath)
                    End If
                    _alxmlARTICLEXML.Save(ssExportArticlePath)
                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab + ePDMGatewayStandard.mcmyCAD.Traduction2("msg142", ssExportArticlePath, "", "", "", "", ""), False)
                Catch ex As Exception
                    Try
                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab + ePDMGatewayStandard.mcmyCAD.Traduction2("msg143", ssExportArticlePath, "", "", "", "", ""), False)
                    Catch ex1 As Exception
                    End Try
                    ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)
                    ExportAllXMLInFinalFolder = False
                End Try

                ' BOM and folder files are only written when their file names are configured; the
                ' article file is always written.
                If Not _rtcmTaskConfigMng.Configuration.BomFileName = "" Then

                    'Create the file BOM
                    Try
                        ssExportBomPath = AddOnlyKnownExtension(Path.Combine(stTempExportFolder, Path.GetFileName(ssExportBomFile) + "-" + Format(intNumBomFile, "00#")), ".xml")
                        stFileTempBOM.Add(AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, Path.GetFileName(ssExportBomFile) + "-" + Format(intNumBomFile, "00#")), ".xml"))
                        If File.Exists(ssExportBomPath) Then
                            File.Delete(ssExportBomPath)
                        End If
                        _alxmlBOMXML.Save(ssExportBomPath)
                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab + ePDMGatewayStandard.mcmyCAD.Traduction2("msg144", ssExportBomPath, "", "", "", "", ""), False)
                    Catch ex As Exception
                        Try
                            ePDMGatewayStandard.myCAD_WriteInLog(vbTab + ePDMGatewayStandard.mcmyCAD.Traduction2("msg145", ssExportBomPath, "", "", "", "", ""), False)
                        Catch ex1 As Exception
                        End Try
                        ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)
                        ExportAllXMLInFinalFolder = False
                    End Try
                End If

                If Not _rtcmTaskConfigMng.Configuration.FolderFileName = "" Then
                    'Create the file folder
                    Try
                        ssExportFolderPath = ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.AddOnlyKnownExtension(Path.Combine(stTempExportFolder, Path.GetFileName(ssExportFolderFile) + "-" + Format(intNumFileFolder, "00#")), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)
                        stFileTempFolder.Add(ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, Path.GetFileName(ssExportFolderFile) + "-" + Format(intNumFileFolder, "00#")), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension))
                        If File.Exists(ssExportFolderPath) Then
                            File.Delete(ssExportFolderPath)
                        End If
                        _alxmlFolderXML.Save(ssExportFolderPath)
                    Catch ex As Exception
                        Try
                            ePDMGatewayStandard.myCAD_WriteInLog(vbTab + ePDMGatewayStandard.mcmyCAD.Traduction2("msg145-1", ssExportFolderPath, "", "", "", "", ""), False)
                        Catch ex1 As Exception
                        End Try
                        ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)
                        ExportAllXMLInFinalFolder = False
                    End Try
                End If
            End If

            'apply Article XSLT if exist 
            stFileTempArticle.ForEach(Sub(m1)
                                          ' The temp source is rebuilt from the destination file
                                          ' name, and ArticleGlobal selects the global article
                                          ' XSLTs that may produce derived files instead of the
                                          ' plain copy.
                                          If Not CopyPendingFile(AddOnlyKnownExtension(Path.Combine(stTempExportFolder, Path.GetFileName(m1)), ".xml"), m1, TaskConfigData.TypeXSLT.ArticleGlobal) Then blCopyOk = False
                                      End Sub)

            'apply BOM XSLT if exist 
            For Each m As String In stFileTempBOM
                ' A failed BOM copy is reported and the remaining files are still copied; the
                ' Finally block clears all lists.
                If Not CopyPendingFile(AddOnlyKnownExtension(Path.Combine(stTempExportFolder, Path.GetFileName(m)), ".xml"), m, TaskConfigData.TypeXSLT.BOM) Then
                    ExportAllXMLInFinalFolder = False
                End If
            Next


            ' The list is created with the field, so this check only matters if the field is
            ' replaced elsewhere.
            If Not stFileTempFolder Is Nothing Then
                stFileTempFolder.ForEach(Sub(m1)
                                             ' Folder paths go through the three-argument
                                             ' extension helper so that the rebuilt temp name
                                             ' matches the one used when the file was saved.
                                             If Not CopyPendingFile(ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.AddOnlyKnownExtension(Path.Combine(stTempExportFolder, Path.GetFileName(m1)), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension), m1, TaskConfigData.TypeXSLT.DossierGlobal) Then blCopyOk = False
                                         End Sub)
            End If

            If Not blCopyOk Then ExportAllXMLInFinalFolder = False
            ' Return inside the Try still runs the Finally block, so the queues are cleared on
            ' both success and failure.
            Return ExportAllXMLInFinalFolder
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Erreur dans ExportAllXMLInFinalFolder", False)
            ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)

            ExportAllXMLInFinalFolder = False
        Finally
            ' The temp folder is removed only at the end of the task; in-progress batches still
            ' need it for the documents that remain open.
            If Not blInProgress Then DeleteTempFolder(stTempExportFolder)
            ' Clearing the queues on every call keeps a file from being copied twice by a later
            ' batch, even when its copy failed.
            stFileTempArticle.Clear()
            stFileTempBOM.Clear()
            stFileTempFolder.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Starts the configured program when MigrationStartExe is on and its file exists, replacing
    ''' "$Folder" in the argument template with the quoted export path; for example "-in $Folder"
    ''' with stPathExport C:\Exp gives -in "C:\Exp". A missing program file is skipped silently and
    ''' the method still returns True.
    ''' </summary>
    Public Function StartMigrationStartExe(stPathExport As String, ByRef blrestart As Boolean) As Boolean
        Try
            If _rtcmTaskConfigMng.Configuration.MigrationStartExe = True Then
                Try
                    If File.Exists(_rtcmTaskConfigMng.Configuration.MigrationStartExePath) Then
                        ' The program is started without waiting for it; disposing the Process
                        ' object releases the handle but does not stop the started program.
                        Using myProcess As New System.Diagnostics.Process()
                        Dim stArgument As String = _rtcmTaskConfigMng.Configuration.MigrationStartExeArg.Replace("$Folder", """" + stPathExport + """")
                        myProcess.StartInfo.FileName = _rtcmTaskConfigMng.Configuration.MigrationStartExePath
                        myProcess.StartInfo.Arguments = stArgument
                        myProcess.Start()
                        End Using
                    End If
                Catch ex As Exception
                    ' When the runtime error number is 7, which the log reports as a memory error,
                    ' blrestart is set so the caller can restart the migration; the method returns
                    ' False either way.
                    If Err.Number = 7 Then
                        ePDMGatewayStandard.myCAD_WriteInLog("Error Memory -- Restart GTWMigration", False)
                        blrestart = True
                    End If
                    ePDMGatewayStandard.myCAD_WriteInLog("error in MigrationStartExe: " + ex.Message, False)
                    ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
                    Return False
                End Try
            End If
            Return True
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Erreur dans StartMigrationStartExe", False)
            ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)
            StartMigrationStartExe = False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Opens a new BOM document with the EPDM_GATEWAY root, an EPDM_GATEWAY_ACTION element whose
    ''' name and value attributes tag the export type, and an empty TOTAL_BOM container returned
    ''' through the ByRef argument. It replaces _alxmlBOMXML, so the document and the container
    ''' always change together.
    ''' </summary>
    Private Sub CreateXmlNodeBOM(ByRef sxmlBOMRootNode As XmlNode)
        _alxmlBOMXML = New XmlManagement("EPDM_GATEWAY", "1.0", "utf-8", True)
        Dim sxmlRootNode As XmlNode = _alxmlBOMXML.FindNode("EPDM_GATEWAY")
        Dim sxmlActionNode As XmlNode = _alxmlBOMXML.oXml.CreateNode(XmlNodeType.Element, "EPDM_GATEWAY_ACTION", "")
        sxmlRootNode.AppendChild(sxmlActionNode)

        _alxmlBOMXML.SetAttributeValue(sxmlActionNode, "", "name", "Type")
        _alxmlBOMXML.SetAttributeValue(sxmlActionNode, "", "value", "Export_BOM_Mononiveau_2015")

        sxmlBOMRootNode = _alxmlBOMXML.oXml.CreateNode(XmlNodeType.Element, "TOTAL_BOM", "")
        sxmlRootNode.AppendChild(sxmlBOMRootNode)
    End Sub

    ''' <summary>
    ''' Same structure for articles with a PRODUCTS container. The parameter shares the field's
    ''' name; the field is updated only because callers pass that field ByRef.
    ''' </summary>
    Private Sub CreateXmlNodeArticle(ByRef sxmlArticleRootNode As XmlNode)
        _alxmlARTICLEXML = New XmlManagement("EPDM_GATEWAY", "1.0", "utf-8", True)
        Dim sxmlRootNode As XmlNode = _alxmlARTICLEXML.FindNode("EPDM_GATEWAY")
        Dim sxmlActionNode As XmlNode = _alxmlARTICLEXML.oXml.CreateNode(XmlNodeType.Element, "EPDM_GATEWAY_ACTION", "")
        sxmlArticleRootNode = _alxmlARTICLEXML.oXml.CreateNode(XmlNodeType.Element, "PRODUCTS", "")
        sxmlRootNode.AppendChild(sxmlActionNode)
        sxmlRootNode.AppendChild(sxmlArticleRootNode)
        _alxmlARTICLEXML.SetAttributeValue(sxmlActionNode, "", "name", "Type")
        _alxmlARTICLEXML.SetAttributeValue(sxmlActionNode, "", "value", "Export_Articles_2015")
    End Sub

    ''' <summary>
    ''' Same structure for folders with a FOLDERS container; callers pass sxmlFolderRootNode ByRef
    ''' so the field points into the new document.
    ''' </summary>
    Private Sub CreateXmlNodeFolder(ByRef sxmlFolderRootNode As XmlNode)
        _alxmlFolderXML = New XmlManagement("EPDM_GATEWAY", "1.0", "utf-8", True)
        Dim sxmlRootNode As XmlNode = _alxmlFolderXML.FindNode("EPDM_GATEWAY")
        Dim sxmlActionNode As XmlNode = _alxmlFolderXML.oXml.CreateNode(XmlNodeType.Element, "EPDM_GATEWAY_ACTION", "")
        sxmlFolderRootNode = _alxmlFolderXML.oXml.CreateNode(XmlNodeType.Element, "FOLDERS", "")
        sxmlRootNode.AppendChild(sxmlActionNode)
        sxmlRootNode.AppendChild(sxmlFolderRootNode)
        _alxmlFolderXML.SetAttributeValue(sxmlActionNode, "", "name", "Type")
        _alxmlFolderXML.SetAttributeValue(sxmlActionNode, "", "value", "Export_Dossiers_2015")
    End Sub

    ''' <summary>
    ''' Returns True only for the tokens "*.*", "*" and "%"; the second Case compares the value with
    ''' itself, so every other input, Nothing included, returns False.
    ''' </summary>
    Private Function IndentifyWildcard(ByVal [extension] As String) As Boolean
        Select Case [extension]
            Case "*.*", "*", "%"
                Return True
            Case [extension]
                Return False
        End Select
    End Function


#Region "Méthodes utilitaires de Copy/Paste/Renaming files/folders"
    ' Add extension file
    Private Function AddOnlyKnownExtension(ByRef filePath As String, [extension] As String) As String
        ' The extension is lowercased before matching, so ".XML" or ".Csv" is kept unchanged.
        ' Example: "Bom-001" gets ".xml" appended, while "Report.csv" is returned as is.
        Dim _extention As String = Tools.EPDMGetExtension(filePath).ToLower()
        Select Case _extention
            Case ".txt", ".csv", ".xml"
                Return filePath
            Case Else
                Return filePath + [extension]
        End Select
    End Function

    ''' <summary>
    ''' Returns True when the folder exists or was created, and False for an empty path or any
    ''' exception. It builds the path one segment at a time, so "C:\Temp\Exp" creates "C:\",
    ''' "C:\Temp\" and "C:\Temp\Exp\" in that order, skipping parts that already exist.
    ''' </summary>
    Private Function CreateFolder(stPath As String) As Boolean
        Try
            If Directory.Exists(stPath) Then
                Return True
            End If
            If stPath = "" Then
                Return False
            End If

            Dim stTmp As String = ""
            For Each fldNameTmp As String In stPath.Split(New [Char]() {"\"c})
                stTmp = stTmp & fldNameTmp + "\"
                If Not Directory.Exists(stTmp) Then
                    If Directory.CreateDirectory(stTmp) Is Nothing Then
                        Return False
                    End If
                End If
            Next

            Return True
        Catch e As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Extracts an embedded XSL resource of the calling assembly into the parent directory of the
    ''' first argument, then applies it to the node (ModifiedEpdm) or, for the BOM variants, to
    ''' stFileDocument in place when that file exists. Other types, including None, return True
    ''' without doing anything.
    ''' </summary>
    Private Function ApplyTransformationXSLT2012(stTempExportFolder As String, oenmType As TypeXSLT2012, ByRef xmlNode As XmlNode, Optional stFileDocument As String = "") As Boolean
        Try
            Dim xmlMng As XmlManagement = New XmlManagement()
            Dim stTempFilexslt As String = ""
            Dim stNameFileAsset As String = ""
            Select Case oenmType
                Case TypeXSLT2012.ModifiedEpdm
                    If xmlNode Is Nothing = False Then
                        Dim streamXslt As Stream = System.Reflection.[Assembly].GetCallingAssembly.GetManifestResourceStream("ArticlesNodeTo2012.xsl")
                        ' The first argument is a file path when called from ApplyXSLTAndCopyFile,
                        ' so GetDirectoryName places the XSL next to the temp XML.
                        stTempFilexslt = Path.Combine(Path.GetDirectoryName(stTempExportFolder), "ArticlesNodeTo2012.xsl")
                        Dim ssFolder As New StreamReader(streamXslt)
                        Dim stContenuXsl As String = ssFolder.ReadToEnd
                        ssFolder.Close()
                        ' False overwrites any earlier copy of the same XSL, so a stale file never
                        ' outlives a run.
                        Dim srFolder As New StreamWriter(stTempFilexslt, False)
                        srFolder.Write(stContenuXsl)
                        srFolder.Flush()
                        srFolder.Close()
                        xmlNode = xmlMng.ApplyXLSTtoNode(stTempFilexslt, xmlNode)
                    End If
                Case Else
                    Dim stNameFilexslt As String = ""
                    Select Case oenmType
                        Case TypeXSLT2012.BOMMono
                            stNameFilexslt = "BomMonoTo2012.xsl"
                        Case TypeXSLT2012.BOMMulti
                            stNameFilexslt = "BomMultiTo2012.xsl"
                        Case TypeXSLT2012.BOMMultiPartOnly
                            stNameFilexslt = "BomPartOnlyTo2012.xsl"
                        Case Else
                            Return True
                    End Select

                    Dim streamXslt As Stream = System.Reflection.[Assembly].GetCallingAssembly.GetManifestResourceStream(stNameFilexslt)
                    stTempFilexslt = Path.Combine(Path.GetDirectoryName(stTempExportFolder), stNameFilexslt)
                    Dim ssFolder As New StreamReader(streamXslt)
                    Dim stContenuXsl As String = ssFolder.ReadToEnd
                    ssFolder.Close()
                    Dim srFolder As New StreamWriter(stTempFilexslt, False)
                    srFolder.Write(stContenuXsl)
                    srFolder.Flush()
                    srFolder.Close()

                    If File.Exists(stFileDocument) Then
                        xmlMng.ApplyXLSTtoDoc(stTempFilexslt, stFileDocument)
                    End If
            End Select

            Return True
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Erreur dans ApplyTransformationXSLT2012", False)
            ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)
        End Try
    End Function

    ''' <summary>
    ''' Runs every configured XSLT whose document type matches oenmType when UseXSLT is on. Node
    ''' types (Article, Dossier) replace xmlNode with the result. Global types (ArticleGlobal, BOM,
    ''' DossierGlobal) either transform stFileDocument in place or transform a named copy of it. The
    ''' returned list holds those copies; an empty list means the original file is what should be
    ''' copied out, and any exception also yields an empty list.
    ''' </summary>
    Private Function ApplyTransformationXSLT(oenmType As TaskConfigData.TypeXSLT, stClassName As String, ByRef xmlNode As XmlNode, stFileDocument As String, stNameXML As String) As List(Of String)
        Try

            Dim stArticleCategory As String = ""
            Dim arrLstXSLTinfo As List(Of TaskConfigData.XSLTInfo) = _rtcmTaskConfigMng.Configuration.ListXSLT
            Dim ListPathFileTempCopy As List(Of String) = New List(Of String)
            If _rtcmTaskConfigMng.Configuration.UseXSLT Then
                If _rtcmTaskConfigMng.Configuration.UseClassArticle Then stArticleCategory = stClassName
                For Each objXSLTTemp As TaskConfigData.XSLTInfo In arrLstXSLTinfo.ToArray
                    If objXSLTTemp.NameCreateFile <> "" Then
                        ' "|I#name|" is replaced without regard to case by stNameXML, which
                        ' ApplyXSLTAndCopyFile sets to the destination file name without
                        ' extension.
                        objXSLTTemp.NameCreateFile = Replace(objXSLTTemp.NameCreateFile, "|I#name|", stNameXML, 1, -1, vbTextCompare)
                    End If
                    Dim xmlMng As XmlManagement = New XmlManagement()
                    Select Case objXSLTTemp.TypeDocument
                        Case TaskConfigData.TypeXSLT.Article
                            If oenmType = TaskConfigData.TypeXSLT.Article Then
                                If Not xmlNode Is Nothing Then
                                    ' A transform applies when its TypeArticle is "tous les
                                    ' articles", when class matching is on and it equals the class
                                    ' name ignoring case, or for every article when class matching
                                    ' is off.
                                    If objXSLTTemp.TypeArticle.ToLower = "tous les articles" Then
                                        xmlNode = xmlMng.ApplyXLSTtoNode(objXSLTTemp.PathXslt, xmlNode)
                                    ElseIf _rtcmTaskConfigMng.Configuration.UseClassArticle AndAlso objXSLTTemp.TypeArticle.ToLower = stArticleCategory.ToLower Then
                                        xmlNode = xmlMng.ApplyXLSTtoNode(objXSLTTemp.PathXslt, xmlNode)
                                    ElseIf Not _rtcmTaskConfigMng.Configuration.UseClassArticle Then
                                        xmlNode = xmlMng.ApplyXLSTtoNode(objXSLTTemp.PathXslt, xmlNode)
                                    End If
                                End If
                            End If
                        Case TaskConfigData.TypeXSLT.ArticleGlobal
                            If oenmType = TaskConfigData.TypeXSLT.ArticleGlobal AndAlso File.Exists(stFileDocument) Then
                                ' With a NameCreateFile the transform goes into a sibling copy,
                                ' which is listed for copying; without one the document itself is
                                ' transformed and nothing is listed.
                                If objXSLTTemp.NameCreateFile <> "" Then
                                    Dim str_FileNameDestArticleGlobal As String = ""
                                    If _rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Migration Then
                                        Dim stExtension As String = IO.Path.GetExtension(objXSLTTemp.NameCreateFile)
                                        ' In migration the last four characters of the document's
                                        ' base name are inserted: for "Articles-001.xml" and
                                        ' NameCreateFile "Out.txt" that gives "-001" and the copy
                                        ' "Out-001.txt", so each chunk produces its own derived
                                        ' file.
                                        Dim stKindConfigFile As String = Microsoft.VisualBasic.Right(Path.GetFileNameWithoutExtension(stFileDocument), 4)
                                        str_FileNameDestArticleGlobal = Path.Combine(Path.GetDirectoryName(stFileDocument), AddOnlyKnownExtension(Path.GetFileNameWithoutExtension(objXSLTTemp.NameCreateFile) + stKindConfigFile + stExtension, ".xml"))
                                    Else
                                        str_FileNameDestArticleGlobal = Path.Combine(Path.GetDirectoryName(stFileDocument), AddOnlyKnownExtension(objXSLTTemp.NameCreateFile, ".xml"))
                                    End If
                                    ' File.Copy without overwrite raises if the target exists, and
                                    ' the catch then returns an empty list for the whole call.
                                    File.Copy(stFileDocument, str_FileNameDestArticleGlobal)
                                    xmlMng.ApplyXLSTtoDoc(objXSLTTemp.PathXslt, str_FileNameDestArticleGlobal)
                                    ListPathFileTempCopy.Add(str_FileNameDestArticleGlobal)
                                Else
                                    xmlMng.ApplyXLSTtoDoc(objXSLTTemp.PathXslt, stFileDocument)
                                End If
                            End If
                        Case TaskConfigData.TypeXSLT.BOM
                            ' Same copy-or-in-place rule and migration suffix as ArticleGlobal,
                            ' applied to BOM chunks.
                            If oenmType = TaskConfigData.TypeXSLT.BOM AndAlso File.Exists(stFileDocument) Then
                                If objXSLTTemp.NameCreateFile <> "" Then
                                    Dim str_FileNameDest As String = ""
                                    If _rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Migration Then
                                        Dim stExtension As String = IO.Path.GetExtension(objXSLTTemp.NameCreateFile)
                                        Dim stKindConfigFile As String = Microsoft.VisualBasic.Right(Path.GetFileNameWithoutExtension(stFileDocument), 4)
                                        str_FileNameDest = Path.Combine(Path.GetDirectoryName(stFileDocument), AddOnlyKnownExtension(Path.GetFileNameWithoutExtension(objXSLTTemp.NameCreateFile) + stKindConfigFile + stExtension, ".xml"))
                                    Else
                                        str_FileNameDest = Path.Combine(Path.GetDirectoryName(stFileDocument), AddOnlyKnownExtension(objXSLTTemp.NameCreateFile, ".xml"))
                                    End If
                                    File.Copy(stFileDocument, str_FileNameDest)
                                    xmlMng.ApplyXLSTtoDoc(objXSLTTemp.PathXslt, str_FileNameDest)
                                    ListPathFileTempCopy.Add(str_FileNameDest)
                                Else
                                    xmlMng.ApplyXLSTtoDoc(objXSLTTemp.PathXslt, stFileDocument)
                                End If

                            End If
                        Case TaskConfigData.TypeXSLT.Dossier
                            ' Folder node transforms use the same class-based rules as articles;
                            ' callers pass the folder's class name as stClassName.
                            If oenmType = TaskConfigData.TypeXSLT.Dossier Then
                                If Not xmlNode Is Nothing Then
                                    If objXSLTTemp.TypeArticle.ToLower = "tous les articles" Then
                                        xmlNode = xmlMng.ApplyXLSTtoNode(objXSLTTemp.PathXslt, xmlNode)
                                    ElseIf _rtcmTaskConfigMng.Configuration.UseClassArticle AndAlso objXSLTTemp.TypeArticle.ToLower = stArticleCategory.ToLower Then
                                        xmlNode = xmlMng.ApplyXLSTtoNode(objXSLTTemp.PathXslt, xmlNode)
                                    ElseIf Not _rtcmTaskConfigMng.Configuration.UseClassArticle Then
                                        xmlNode = xmlMng.ApplyXLSTtoNode(objXSLTTemp.PathXslt, xmlNode)
                                    End If
                                End If
                            End If
                        Case TaskConfigData.TypeXSLT.DossierGlobal
                            ' Same copy-or-in-place rule and migration suffix for folder chunks.
                            If oenmType = TaskConfigData.TypeXSLT.DossierGlobal AndAlso File.Exists(stFileDocument) Then
                                If objXSLTTemp.NameCreateFile <> "" Then
                                    Dim str_FileNameDestFolderGlobal As String = ""
                                    If _rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Migration Then
                                        Dim stExtension As String = IO.Path.GetExtension(objXSLTTemp.NameCreateFile)
                                        Dim stKindConfigFile As String = Microsoft.VisualBasic.Right(Path.GetFileNameWithoutExtension(stFileDocument), 4)
                                        str_FileNameDestFolderGlobal = Path.Combine(Path.GetDirectoryName(stFileDocument), AddOnlyKnownExtension(Path.GetFileNameWithoutExtension(objXSLTTemp.NameCreateFile) + stKindConfigFile + stExtension, ".xml"))
                                    Else
                                        str_FileNameDestFolderGlobal = Path.Combine(Path.GetDirectoryName(stFileDocument), AddOnlyKnownExtension(objXSLTTemp.NameCreateFile, ".xml"))
                                    End If
                                    File.Copy(stFileDocument, str_FileNameDestFolderGlobal)
                                    xmlMng.ApplyXLSTtoDoc(objXSLTTemp.PathXslt, str_FileNameDestFolderGlobal)
                                    ListPathFileTempCopy.Add(str_FileNameDestFolderGlobal)
                                Else
                                    xmlMng.ApplyXLSTtoDoc(objXSLTTemp.PathXslt, stFileDocument)
                                End If
                            End If

                    End Select
                Next
            End If

            Return ListPathFileTempCopy

        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Erreur dans ApplyTransformationXSLT", False)
            ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)
            Return New List(Of String)
        End Try
    End Function

    ''' <summary>
    ''' Runs the optional 2012 transform and the global XSLTs on a temp chunk, then copies the
    ''' result into the destination directory and deletes the temp file. Derived files, when
    ''' produced, are copied in place of the chunk under their own names. A failed copy throws
    ''' ApplicationException, which CopyPendingFile turns into False.
    ''' </summary>
    Private Function ApplyXSLTAndCopyFile(stTempPathXml As String, stDestPathXml As String, otype As TaskConfigData.TypeXSLT, otypeXSL As TypeXSLT2012) As Boolean

        Dim ListPathFileImport As List(Of String)

        If _rtcmTaskConfigMng.Configuration.ExportTypeXml = TaskConfigData.eExportTypeXml.epdmGtw2012 Then
            ' Nothing is passed for the node, so only the file-based branches of the 2012
            ' transform can act here.
            ApplyTransformationXSLT2012(stTempPathXml, otypeXSL, Nothing, stTempPathXml)
        End If

        ' Passing Nothing as the node means only the global, file-based XSLT types can run.
        ListPathFileImport = ApplyTransformationXSLT(otype, "", Nothing, stTempPathXml, Path.GetFileNameWithoutExtension(stDestPathXml))
        If Not ListPathFileImport Is Nothing Then
            If ListPathFileImport.Count Then
                For Each p As String In ListPathFileImport
                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab + ePDMGatewayStandard.mcmyCAD.Traduction2("msg180", "", "", "", "", "", ""), False)
                    ' Each derived file keeps its own name and goes into the destination's
                    ' directory, not to the destination path itself.
                    If Not ePDMGatewayStandard.mcmyCAD.CopyTempFileInFolderExport(Ovault, p, Path.Combine(Path.GetDirectoryName(stDestPathXml), Path.GetFileName(p))) Then Throw New System.ApplicationException(vbTab & vbTab + ePDMGatewayStandard.mcmyCAD.Traduction2("msg181", "", "", "", "", "", "") + stDestPathXml)
                    Try

                        ' Delete errors are ignored so that a locked temp file does not fail a
                        ' copy that already succeeded.
                        File.Delete(p)
                    Catch ex As Exception
                    End Try
                Next
            Else
                'Copy XML file to destination directory 
                If Not ePDMGatewayStandard.mcmyCAD.CopyTempFileInFolderExport(Ovault, stTempPathXml, stDestPathXml) Then Throw New System.ApplicationException(vbTab & vbTab + ePDMGatewayStandard.mcmyCAD.Traduction2("msg181", "", "", "", "", "", "") + stDestPathXml)
                'Delete temporary XML
                Try

                    File.Delete(stTempPathXml)
                Catch ex As Exception
                End Try
            End If
        Else
            'Copy XML file to destination directory 
            If Not ePDMGatewayStandard.mcmyCAD.CopyTempFileInFolderExport(Ovault, stTempPathXml, stDestPathXml) Then Throw New System.ApplicationException(vbTab & vbTab + ePDMGatewayStandard.mcmyCAD.Traduction2("msg181", "", "", "", "", "", "") + stDestPathXml)
            'Delete temporary XML
            Try

                File.Delete(stTempPathXml)
            Catch ex As Exception
            End Try
        End If


        Return True
    End Function

    ''' <summary>
    ''' Wraps ApplyXSLTAndCopyFile for ExportAllXMLInFinalFolder: the 2012 step gets None, so it
    ''' does nothing, and any exception is logged and reported as False so the other queued files
    ''' are still processed.
    ''' </summary>
    Private Function CopyPendingFile(stTempPathXml As String, stDestPathXml As String, otype As TaskConfigData.TypeXSLT) As Boolean
        Try
            Return ApplyXSLTAndCopyFile(stTempPathXml, stDestPathXml, otype, TypeXSLT2012.None)
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes the files one by one, ignoring locks, then removes the folder recursively; every
    ''' error is swallowed, so a failed cleanup never changes the export result.
    ''' </summary>
    Private Sub DeleteTempFolder(stTempExportFolder As String)
        Try
            If Directory.Exists(stTempExportFolder) Then
                Dim fdi As String
                For Each fdi In Directory.GetFiles(stTempExportFolder)
                    Try
                        File.Delete(fdi)
                    Catch ex As Exception
                    End Try
                Next
                Directory.Delete(stTempExportFolder, True)
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region 'Copy/Paste/Renaming files/folders

End Class
