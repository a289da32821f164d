' Hands a batch of vault files to the external GTWMigration.exe for a migration export, and drives
' the extract path that builds articles and BOMs, optional PDFs and the final XML or CSV output.
' GetAllMigrationFile walks each parent folder with GetFileToFilesInFolder and the recursive
' ProcessSubFolder. These fill one shared file list and add each visited folder, and its ancestors
' below the vault root, to the shared _glFolders list. ExportAllArticleMigration reorders a file
' list, serializes its IDs and writes a settings XML naming that list, the vault and the
' configuration. It then reruns the executable until an exit code or a cancel ends the loop.
' ePDM_ExtractInfo runs clProcessArticle, ExtractAllBom, PDF generation and copying, then one
' exporter, and its Finally closes the SQL connection.
Imports System.Reflection
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library
Imports ePDMGatewayStandard2014
Imports EPDM.Interop.epdm
Imports System.IO
Imports Talsaro.EPDM.Gateway.Addins_ePDMGateway
Imports System.Xml.Serialization
Imports System.Text.RegularExpressions

Partial Friend Class TaskProcessor


    ''' <summary>
    ''' Returns True when the child process exits with 10 or 4. It returns False on 3, on 8, on a
    ''' pending cancel or on an exception. Any other exit code reruns the executable, with no limit
    ''' on the number of attempts.
    ''' </summary>
    Private Function ExportAllArticleMigration(_glFolders As List(Of Folder), ListArticleExport As List(Of FileAndParent))
        Dim stFilePath As String
        ' The temp file receives the serialized ID list named by the LstFile setting. The Finally
        ' block deletes it only after the child process has exited, so the executable can read it
        ' for the whole run.
        stFilePath = Path.GetTempFileName()
        Try
            ' A random name under the temp folder. Every Options setting below is written into
            ' this file, and its path is the only argument given to GTWMigration.exe. AddLogexe
            ' later reads the LogFile entry back from it.
            Dim stPathXMLExport As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), System.IO.Path.GetRandomFileName)


            Dim lFileID As List(Of clRequestSQL.FileFolderID)

            'Run First
            If _rtcmTaskConfigMng.Configuration.ExportAllVersions = False OrElse _rtcmTaskConfigMng.Configuration.ExportFileByDate = False Then

                ' Entries are split by extension, compared in lower case, so .SLDDRW and .slddrw
                ' land in the same group. FindAll keeps list order, so each group keeps its
                ' original relative order.
                Dim lDrw As List(Of FileAndParent) = ListArticleExport.FindAll(Function(m1 As FileAndParent) System.IO.Path.GetExtension(m1.EpdmFile.Name).ToLower = (".slddrw"))
                Dim lSldPrt As List(Of FileAndParent) = ListArticleExport.FindAll(Function(m1 As FileAndParent) System.IO.Path.GetExtension(m1.EpdmFile.Name).ToLower = (".sldprt"))
                Dim lSldAsm As List(Of FileAndParent) = ListArticleExport.FindAll(Function(m1 As FileAndParent) System.IO.Path.GetExtension(m1.EpdmFile.Name).ToLower = (".sldasm"))
                Dim lOthers As List(Of FileAndParent) = ListArticleExport.FindAll(Function(m1 As FileAndParent) System.IO.Path.GetExtension(m1.EpdmFile.Name).ToLower <> (".slddrw") AndAlso System.IO.Path.GetExtension(m1.EpdmFile.Name).ToLower <> (".sldprt") AndAlso System.IO.Path.GetExtension(m1.EpdmFile.Name).ToLower <> (".sldasm"))
                ' The list is rebuilt in place as parts, assemblies, drawings, then everything
                ' else. For example [a.SLDDRW, b.sldprt, c.pdf, d.sldasm] becomes [b.sldprt,
                ' d.sldasm, a.SLDDRW, c.pdf]. The caller's list object is changed, not copied.
                ListArticleExport.Clear()
                ListArticleExport.AddRange(lSldPrt)
                ListArticleExport.AddRange(lSldAsm)
                ListArticleExport.AddRange(lDrw)
                ListArticleExport.AddRange(lOthers)

                ' Reference analysis is switched off when this batch holds more drawing, part and
                ' assembly files than half of GetAllFileSWCount, with CInt rounding the half. With
                ' a count of 1000, the threshold is 500, so 501 or more such files write False.
                ' Otherwise the setting is not written at all.
                If lDrw.Count + lSldPrt.Count + lSldAsm.Count > CInt(SQLConnection.GetAllFileSWCount / 2) Then
                    ePDMGatewayStandard.mcmyCAD.SaveXMLSetting("Options", "AnalyseRefrence", False.ToString, "", "", stPathXMLExport)
                End If

            End If


            lFileID = New List(Of clRequestSQL.FileFolderID)

            ' Each entry contributes its reference file ID and folder ID, with 0 as the third
            ' value. The serializer then writes the whole list to the temp file.
            For Each values As FileAndParent In ListArticleExport.AsParallel
                lFileID.Add(New clRequestSQL.FileFolderID(values.ReferenceFileID, values.ReferenceFolderID, 0))
            Next

            Dim xmlSerialisation As New XmlSerializer(GetType(List(Of clRequestSQL.FileFolderID)))
            ' The stream is closed before the path is saved as LstFile, so the file is complete
            ' before the child process starts.
            Dim fs As New FileStream(stFilePath, FileMode.Create)
            xmlSerialisation.Serialize(fs, lFileID)
            fs.Close()

            'Chemin de la liste de document
            ePDMGatewayStandard.mcmyCAD.SaveXMLSetting("Options", "LstFile", stFilePath, "", "", stPathXMLExport)

            'Le coffre
            ePDMGatewayStandard.mcmyCAD.SaveXMLSetting("Options", "Vault", _riedmVault.Name, "", "", stPathXMLExport)

            'Le fichier de config              
            Dim stConfig As String
            ' Configuration text is looked up under three names in turn: Set- plus the task name,
            ' then ePDMGateway-Settings, then the bare task name. A Nothing result compares equal
            ' to "" in VB, so it also falls through to the next name. Any exception, such as a
            ' non-String value failing DirectCast, leaves the text empty. That empty value is
            ' still written to Config.
            Try
                stConfig = DirectCast(oTaskInstance.GetValEx("Set-" & oTaskInstance.TaskName), String)
                If stConfig = "" Then
                    stConfig = DirectCast(oTaskInstance.GetValEx("ePDMGateway-Settings"), String)
                    If stConfig = "" Then
                        stConfig = DirectCast(oTaskInstance.GetValEx(oTaskInstance.TaskName), String)
                    End If
                End If
            Catch ex As Exception
                stConfig = ""

            End Try
            ePDMGatewayStandard.mcmyCAD.SaveXMLSetting("Options", "Config", stConfig, "", "", stPathXMLExport)
            'Run ExportAllArticleMigration
            Dim itry As Integer
            ' A range of 0,0 shows only the message while the child process runs. Each restart
            ' repeats the message with the attempt number appended, for example Restart:2 on the
            ' second run.
            oTaskInstance.SetProgressRange(0, 0, ePDMGatewayStandard.mcmyCAD.Traduction2("msg224-1", "", "", "", "", "", ""))
            itry = 1
            Do
                Dim proc As New System.Diagnostics.Process
                proc.StartInfo = New System.Diagnostics.ProcessStartInfo
                ' The executable runs through the shell with a visible window and the user profile
                ' loaded. WaitForExit blocks this task until it ends, so ExitCode can be read
                ' right after.
                proc.StartInfo.LoadUserProfile = True
                proc.StartInfo.UseShellExecute = True
                proc.StartInfo.CreateNoWindow = False
                proc.StartInfo.FileName = System.IO.Path.Combine(stPathAddins, "GTWMigration.exe")
                proc.StartInfo.Arguments = stPathXMLExport
                proc.Start()
                proc.WaitForExit()

                ' The child's log is copied into this task's log before every decision. Codes 10
                ' and 4 succeed; 3 sets the task to cancel-pending and fails; 8 fails. Any other
                ' code falls through to the cancel check and a rerun.
                Select Case proc.ExitCode
                    Case 10
                        AddLogexe(stPathXMLExport)
                        ePDMGatewayStandard.myCAD_WriteInLog("Process return OK")
                        Return True
                    Case 4
                        AddLogexe(stPathXMLExport)
                        ePDMGatewayStandard.myCAD_WriteInLog("Process return No document to export")
                        Return True
                    Case 3
                        AddLogexe(stPathXMLExport)
                        ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg231", "", "", "", "", "", ""))
                        oTaskInstance.SetStatus(EdmTaskStatus.EdmTaskStat_CancelPending, 0, ePDMGatewayStandard.mcmyCAD.Traduction2("msg231", "", "", "", "", "", ""), Missing.Value)
                        Return False
                    Case 8
                        AddLogexe(stPathXMLExport)
                        ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg230", "", "", "", "", "", ""))
                        Return False
                    Case Else
                        AddLogexe(stPathXMLExport)
                        ePDMGatewayStandard.myCAD_WriteInLog("Restart process")

                End Select

                ' A cancel requested while the executable was running stops the loop here. Without
                ' this check, repeated unrecognised exit codes would keep restarting the process.
                If oTaskInstance.GetStatus() = EdmTaskStatus.EdmTaskStat_CancelPending Then
                    ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg231", "", "", "", "", "", ""))
                    Return False
                End If


                itry += 1
                oTaskInstance.SetProgressRange(0, 0, ePDMGatewayStandard.mcmyCAD.Traduction2("msg224-1", "", "", "", "", "", "") & "      Restart:" & itry)

            Loop
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("error in ExportAllArticleMigration: " + ex.Message)
            Return False
        Finally
            ' Deleting the ID list is best effort. Errors are swallowed, so they cannot replace
            ' the value already being returned.
            Try
                File.Delete(stFilePath)
            Catch ex As Exception

            End Try
        End Try
    End Function
    ''' <summary>
    ''' Reads the LogFile path from the settings file shared with GTWMigration.exe. When that file
    ''' exists, its whole content is appended to this task's log under a header line. Errors are
    ''' logged, not thrown, so the exit-code handling in the caller carries on.
    ''' </summary>
    Private Sub AddLogexe(stPathXML As String)
        Try

            Dim stLogPath As String
            stLogPath = ePDMGatewayStandard.mcmyCAD.GetXMLSetting("Options", "LogFile", "", "", "", stPathXML)

            If System.IO.File.Exists(stLogPath) Then
                ePDMGatewayStandard.myCAD_WriteInLog("GTWMigration.exe return info : ")
                Dim oStreamReader As StreamReader = New StreamReader(stLogPath)
                ePDMGatewayStandard.myCAD_WriteInLog(oStreamReader.ReadToEnd)

            End If
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in AddLogexe , " + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' For each entry, collects the files of its parent folder and of every subfolder into one new
    ''' list, and registers the folder chain in _glFolders. Progress is reported against the
    ''' subfolder count. Files are appended in folder visit order with no duplicate check, so
    ''' entries sharing a parent folder add the same files again.
    ''' </summary>
    Private Function GetAllMigrationFile(oList As List(Of FileAndParent), _glFolders As List(Of Folder)) As List(Of FileAndParent)
        Dim iMax As Integer
        Dim lFiles As New List(Of FileAndParent)

        For Each values As FileAndParent In oList
            ' The progress maximum is the number of local subdirectories at every depth, read from
            ' the file system rather than the vault. ProcessSubFolder caps its position at this
            ' value.
            iMax = Directory.GetDirectories(values.ParentFolder.LocalPath, "", SearchOption.AllDirectories).Length
            oTaskInstance.SetProgressRange(iMax, 0, ePDMGatewayStandard.mcmyCAD.Traduction2("msg114", "", "", "", "", "", "") & values.ParentFolder.Name)
            GetFileToFilesInFolder(_riedmVault, values.ParentFolder, lFiles)
            Try
                Dim ofoldertmp As IEdmFolder5
                ofoldertmp = values.ParentFolder
                ' Folders are matched by local path, so a folder reached from several entries is
                ' registered once.
                If _glFolders.Find(Function(f1 As Folder) f1.FullPath = ofoldertmp.LocalPath) Is Nothing Then
                    _glFolders.Add(New Folder(_riedmVault, ofoldertmp, ePDMGatewayStandard))
                End If

                ' Climbs toward the root, adding each ancestor that itself has a parent, so the
                ' vault root is never added. For Root\A\B\C, the loop adds B, then A. It stops at
                ' A because A's grandparent is Nothing. An error here is logged and the subfolder
                ' walk below still runs.
                Do
                    'Recupere le parent
                    If ofoldertmp.ParentFolder Is Nothing OrElse ofoldertmp.ParentFolder.ParentFolder Is Nothing Then
                        Exit Do
                    Else
                        ofoldertmp = ofoldertmp.ParentFolder
                        If _glFolders.Find(Function(f1 As Folder) f1.FullPath = ofoldertmp.LocalPath) Is Nothing Then
                            _glFolders.Add(New Folder(_riedmVault, ofoldertmp, ePDMGatewayStandard))
                        End If

                    End If
                Loop Until ofoldertmp Is Nothing
            Catch ex As Exception
                ePDMGatewayStandard.myCAD_WriteInLog("error in GetAllMigrationFile:  Loop Until oFolderParentRef " + ex.Message)
            End Try

            ' intLevel is not passed, so each entry's progress counter starts again at 0.
            ProcessSubFolder(_glFolders, _riedmVault, values.ParentFolder, lFiles, iMax)
        Next

        Return lFiles
    End Function
    ''' <summary>
    ''' Walks depth first. Each subfolder is registered in _glFolders and its files appended, then
    ''' its own subfolders are processed before the next sibling. intLevel is ByRef and shared
    ''' through the recursion, so it counts folders finished across the whole tree rather than
    ''' depth. Clamping it to intMax keeps the position inside the caller's range. An exception ends
    ''' the loop only at the level where it happened; the parent level continues with its next
    ''' subfolder.
    ''' </summary>
    Public Sub ProcessSubFolder(_glFolders As List(Of Folder), vault As IEdmVault10, iedmfolder As IEdmFolder5, ByRef FileAndFolder As List(Of FileAndParent), intMax As Integer, Optional ByRef intLevel As Integer = 0)
        Try              

            Dim folderpos As IEdmPos5
            folderpos = iedmfolder.GetFirstSubFolderPosition()
            Do Until folderpos.IsNull
                Dim ofolder As IEdmFolder5
                ofolder = iedmfolder.GetNextSubFolder(folderpos)                

                If _glFolders.Find(Function(f1 As Folder) f1.FullPath = ofolder.LocalPath) Is Nothing Then
                    _glFolders.Add(New Folder(_riedmVault, ofolder, ePDMGatewayStandard))
                End If

                'list all file in this folder
                GetFileToFilesInFolder(vault, ofolder, FileAndFolder)
                'List All FileAndFolder in sub folder
                ProcessSubFolder(_glFolders, vault, ofolder, FileAndFolder, intMax, intLevel)

                intLevel += 1
                If intLevel > intMax Then intLevel = intMax
                ' The progress text names the parent of the folder just finished.
                oTaskInstance.SetProgressPos(intLevel, ePDMGatewayStandard.mcmyCAD.Traduction2("msg114", "", "", "", "", "", "") & ofolder.ParentFolder.Name)
            Loop
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in ProcessSubFolder , " + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Appends each file directly in one folder, not its subfolders, paired with that folder. An
    ''' exception is logged and ends the scan of this folder, keeping the files already added.
    ''' </summary>
    Public Sub GetFileToFilesInFolder(vault As IEdmVault10, epdmfolder As IEdmFolder5, ByRef FileAndFolder As List(Of FileAndParent))
        Try
            Dim filepos As IEdmPos5
            filepos = epdmfolder.GetFirstFilePosition()
            While Not filepos.IsNull
                Dim ofile As IEdmFile5
                ofile = epdmfolder.GetNextFile(filepos)
                FileAndFolder.Add(New FileAndParent(ofile, epdmfolder))

            End While
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in GetFileToFilesInFolder , " + ex.Message)
        End Try
    End Sub

#Region "Extract"

    ''' <summary>
    ''' Returns True at once when there are no files. Otherwise the steps run in a fixed order: BOM
    ''' heads are found and handed to clProcessArticle, and articles are gathered unless all are
    ''' exported. Then BOMs are extracted, article attributes built, PDFs generated and optionally
    ''' copied, and one exporter writes the output. The exporter's result becomes the return value,
    ''' and earlier failures set LastErrorMessage and return False.
    ''' </summary>
    Private Function ePDM_ExtractInfo() As Boolean


        Dim stFilterVariable As String = ""
        Dim stFilterValue As String = ""

        Dim _liPDFValue As List(Of Attribut)
        _liPDFValue = _OptionPDF.PDFVariablesData


        ' An unreadable filter configuration, for example a ConfigFilter of Nothing, falls back to
        ' an empty filter variable and value.
        Try
            stFilterVariable = _rtcmTaskConfigMng.Configuration.ConfigFilter.FilterVariable
            stFilterValue = _rtcmTaskConfigMng.Configuration.ConfigFilter.FilterValue
        Catch ex As Exception
            stFilterVariable = ""
            stFilterValue = ""
            'do nothing
        End Try
        Dim processArticle As clProcessArticle

        Try

            'Construction des Articles
            If (_gliedmFilesAndParents.Count = 0) Then Return True
            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg081", "", "", "", "", "", ""))
            Dim ListParentDocument As List(Of FileAndParent) = RetrieveBomHeads()

            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg107", "", "", "", "", "", ""))
            processArticle = New clProcessArticle(ePDMGatewayStandard, _riedmVault, _rtcmTaskConfigMng, _gliedmFilesAndParents, _rssExportDirectory, oTaskInstance)
            'get all article
            processArticle.HeaderArticle = ListParentDocument


            ' With ExportAllArticles on, both GetAllArticles here and CreateAttributArticle below
            ' are skipped.
            If _rtcmTaskConfigMng.Configuration.ExportAllArticles = False Then
                If processArticle.GetAllArticles = False Then
                    LastErrorMessage = ePDMGatewayStandard.mcmyCAD.Traduction2("msg108", "", "", "", "", "", "")
                    Return False
                End If
            End If

            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg115", "", "", "", "", "", ""))

            If ExtractAllBom(processArticle, stFilterVariable, stFilterValue, ListParentDocument, _liPDFValue) = False Then
                LastErrorMessage = ePDMGatewayStandard.mcmyCAD.Traduction2("msg116", "", "", "", "", "", "")
                Return False
            End If


            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg109", "", "", "", "", "", ""))
            If _rtcmTaskConfigMng.Configuration.ExportAllArticles = False Then
                processArticle.CreateAttributArticle(_rtcmTaskConfigMng.Configuration.ExportRefBOMArticle, stFilterVariable, stFilterValue, False)
            End If


            ' Or is the non-short-circuit Boolean operator, so PDFs are generated when either 2D
            ' generation or 3D export is enabled.
            If (_rtcmTaskConfigMng.Configuration.PDFGenerateFile Or _rtcmTaskConfigMng.Configuration.PDFExport3D) = True Then 'generate pdf file
                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg117", "", "", "", "", "", ""))
                If Not GeneratePDFList(processArticle._glArticles, ListParentDocument) Then
                    ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg118", "", "", "", "", "", ""))
                    LastErrorMessage = ePDMGatewayStandard.mcmyCAD.Traduction2("msg119", "", "", "", "", "", "")
                    Return False
                End If
            End If

            ' When no BOM and no article was produced, this is logged and stored in
            ' LastErrorMessage, but the method does not return; the export still runs.
            If _glBoms.Count = 0 AndAlso processArticle._glArticles.Count = 0 Then
                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg302", "", "", "", "", "", ""))
                LastErrorMessage = ePDMGatewayStandard.mcmyCAD.Traduction2("msg302", "", "", "", "", "", "")
            End If

            ' One timestamp is captured here and shared by the name converter and the XML writers,
            ' so every name derived in this run uses the same time.
            Dim ldCurrentTime = DateTime.Now

            If _rtcmTaskConfigMng.Configuration.PDFExportInFolder Or _rtcmTaskConfigMng.Configuration.PDFExport3D_PDFExportInFolder Then 'copy pdf file in folder 
                Dim _rieFile As IEdmFile5
                Dim _rieParentFolder As IEdmFolder5
                Dim _fc2ArticleAttributs As FieldConverter2
                ' Picks the source for the name placeholders: the last BOM when the list is
                ' non-empty and that item is not Nothing, otherwise the last article. If the
                ' article list is also empty, the index throws and the outer Catch returns False.
                If Not (_glBoms.Count = 0 OrElse _glBoms(_glBoms.Count - 1) Is Nothing) Then
                    _rieFile = _glBoms(_glBoms.Count - 1).Epdmfile
                    _rieParentFolder = _glBoms(_glBoms.Count - 1).EpdmParentFolder
                    _fc2ArticleAttributs = New FieldConverter2(_rieFile, _rieParentFolder, _glBoms(_glBoms.Count - 1).Configuration, SQLConnection, ePDMGatewayStandard, blConfigOrCustomProperty, ldCurrentTime)
                Else
                    _rieFile = processArticle._glArticles(processArticle._glArticles.Count - 1).Epdmfile
                    _rieParentFolder = processArticle._glArticles(processArticle._glArticles.Count - 1).EpdmParentFolder
                    _fc2ArticleAttributs = New FieldConverter2(_rieFile, _rieParentFolder, processArticle._glArticles(processArticle._glArticles.Count - 1).InfoConfiguration, SQLConnection, ePDMGatewayStandard, blConfigOrCustomProperty, ldCurrentTime)
                End If


                ' Each |text| token in the article and BOM file-name patterns is resolved by
                ' matchEvaluatorFunction for the chosen file. The pattern is a pipe, a run of
                ' non-pipe characters, then a pipe, so |A||B| yields the two tokens |A| and |B|.
                Dim stfilenameALT = Regex.Replace(_rtcmTaskConfigMng.Configuration.ArticleFileName, "[|]{1}([^|]*)[|]{1}", AddressOf _fc2ArticleAttributs.matchEvaluatorFunction)
                Dim stBOMfilenameALT = Regex.Replace(_rtcmTaskConfigMng.Configuration.BomFileName, "[|]{1}([^|]*)[|]{1}", AddressOf _fc2ArticleAttributs.matchEvaluatorFunction)
                ' The |I#BOMname| and |I#ARTname| tokens in both PDF folder paths are replaced,
                ' ignoring case, by the resolved names without extension. The configuration object
                ' itself is overwritten, so later reads of these settings see the resolved paths.
                _rtcmTaskConfigMng.Configuration.PDFFolderExport = Replace(_rtcmTaskConfigMng.Configuration.PDFFolderExport, "|I#BOMname|", Path.GetFileNameWithoutExtension(stBOMfilenameALT), 1, -1, CompareMethod.Text)
                _rtcmTaskConfigMng.Configuration.PDFFolderExport = Replace(_rtcmTaskConfigMng.Configuration.PDFFolderExport, "|I#ARTname|", Path.GetFileNameWithoutExtension(stfilenameALT), 1, -1, CompareMethod.Text)
                _rtcmTaskConfigMng.Configuration.PDFExport3D_PDFFolderExport = Replace(_rtcmTaskConfigMng.Configuration.PDFExport3D_PDFFolderExport, "|I#BOMname|", Path.GetFileNameWithoutExtension(stBOMfilenameALT), 1, -1, CompareMethod.Text)
                _rtcmTaskConfigMng.Configuration.PDFExport3D_PDFFolderExport = Replace(_rtcmTaskConfigMng.Configuration.PDFExport3D_PDFFolderExport, "|I#ARTname|", Path.GetFileNameWithoutExtension(stfilenameALT), 1, -1, CompareMethod.Text)

                ' The resolved folders are copied onto the article processor's PDF options before
                ' the copy step runs.
                processArticle._OptionPDF.PathPDF2D = _rtcmTaskConfigMng.Configuration.PDFFolderExport
                processArticle._OptionPDF.PathPDF3D = _rtcmTaskConfigMng.Configuration.PDFExport3D_PDFFolderExport
                ExportPDFInFolder(processArticle)
            End If

            '######################### Export des Articles

            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg121", "", "", "", "", "", ""))

            oTaskInstance.SetProgressRange(1, 0, ePDMGatewayStandard.mcmyCAD.Traduction2("msg121", "", "", "", "", "", ""))

            ' A tick-stamped temp directory, distinct for each call, is handed to the CSV setup
            ' and to the XML writers.
            Dim stExportDirectory As String = Path.Combine(Path.GetTempPath(), "EpdmGatewayExport" + DateTime.Now.Ticks.ToString())

            ' Multi-level Clipper CSV takes its own path and returns directly, bypassing the temp
            ' directory and the XML writers. An empty separator setting defaults to a semicolon.
            If _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.CSV AndAlso _rtcmTaskConfigMng.Configuration.ExportTypeCsv = TaskConfigData.eExportTypeCsv.Clipper AndAlso _rtcmTaskConfigMng.Configuration.MultiNiveau = True Then
                'XML to CSV Clipper
                Dim stSeparatorToUse As String

                If _rtcmTaskConfigMng.Configuration.stSeparateurCSV = "" Then
                    stSeparatorToUse = ";"
                Else
                    stSeparatorToUse = _rtcmTaskConfigMng.Configuration.stSeparateurCSV
                End If

                Return GenerateCSVClipper(processArticle._glArticles, stSeparatorToUse)
            End If

            ' Other CSV modes still go through the XML writers. ConfigureXSLtoCSVFile prepares the
            ' directory first, and its failure aborts the export.
            If _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.CSV Then
                If Not ConfigureXSLtoCSVFile(stExportDirectory) Then
                    Return False
                End If
            End If

            ' The setting chooses between GenerateMultiXMLFile and GenerateXMLFile. Either call's
            ' result is returned as this method's result.
            If _rtcmTaskConfigMng.Configuration.ExportMultiFiles Then
                Return GenerateMultiXMLFile(processArticle._glArticles, stExportDirectory, ldCurrentTime)
            Else
                ePDMGatewayStandard.myCAD_WriteInLog("" + ControlChars.Tab + ePDMGatewayStandard.mcmyCAD.Traduction2("msg122", "", "", "", "", "", ""))
                Return GenerateXMLFile(processArticle._glArticles, stExportDirectory, ldCurrentTime)
            End If



        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in ePDM_ExtractInfo , " + ex.Message)
            Return False
        Finally
            If SQLConnection IsNot Nothing Then
                SQLConnection.Close()
            End If
            oTaskInstance.SetProgressPos(1, "")
        End Try

    End Function
    ''' <summary>
    ''' Copies 2D and 3D PDFs independently, each under its own flag. A 2D copy failure returns
    ''' False before the 3D copy is tried. ePDM_ExtractInfo does not check this result, so a failure
    ''' shows only through LastErrorMessage and the log.
    ''' </summary>
    Private Function ExportPDFInFolder(oProcessArticle As clProcessArticle) As Boolean
        If _rtcmTaskConfigMng.Configuration.PDFExportInFolder Then
            'copy pdf file in folder 
            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg120", "", "", "", "", "", ""))
            If Not ExportPDFToFolder(oProcessArticle._glArticles) Then
                LastErrorMessage = ePDMGatewayStandard.mcmyCAD.Traduction2("msg121-2", "", "", "", "", "", "")
                Return False
            End If

        End If
        If _rtcmTaskConfigMng.Configuration.PDFExport3D_PDFExportInFolder Then
            'copy pdf file in folder 
            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg120", "", "", "", "", "", "") & "3D")
            If Not ExportPDFToFolder3D(oProcessArticle._glArticles) Then
                LastErrorMessage = ePDMGatewayStandard.mcmyCAD.Traduction2("msg121-2", "", "", "", "", "", "")
                Return False
            End If

        End If

    End Function

#End Region

End Class
