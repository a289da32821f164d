' Exports a batch of articles and bills of materials to XML files for the gateway's multi-file
' mode. Articles come first: each one gets a file name built from a configured template and is
' written to a new document in a temporary folder. Each file then passes through XSLT and is
' copied to the export directory. BOMs follow the same path, with multi-level or part-only runs
' and single-level runs producing differently shaped documents, and BOMs that resolve to the same
' temp file name are added to one file. When response files are enabled, the expected import files
' are collected along the way and checked with Check_Import after each phase; the run then
' launches the configured executable on the export folder and always removes the temporary folder.
Imports System.Text.RegularExpressions
Imports System.IO
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library
Imports Talsaro.EPDM.Gateway.Addins_ePDMGateway

Imports EPDM.Interop.epdm

Partial Friend Class TaskProcessor

    ''' <summary>
    ''' Returns True only when no article or BOM step failed, neither Check_Import call failed and
    ''' StartExe succeeded. A failure on one article or BOM sets the result to False but the loops
    ''' go on with the next item. Failures in the import checks, the BOM phase's outer block and
    ''' StartExe return at once. The Finally block runs on every exit path.
    ''' </summary>
    Private Function GenerateMultiXMLFile(ByVal _glArticles As Generic.List(Of Article), ByVal stTempExportFolder As String, ByVal dtDate As Date) As Boolean

        Dim bGen As Boolean
        Dim xmlRoot As Xml.XmlNode
        Dim xmlRoot2 As Xml.XmlNode
        Dim xmlRoot3 As Xml.XmlNode
        Dim xmlResult As Xml.XmlNode

        ' Rebuilt for each article and used to resolve the |...| placeholders in that article's
        ' file names; it is also stored with the article's response-file entry.
        Dim fileConverter1 As FieldConverter2
        Dim stFile As String
        Dim stFileImport As String
        Dim stFileBomImport As String
        Dim stFilePathArt As String
        Dim stArticleId As String
        Dim stChampArticleConfigIdent As String
        Dim glfile As Article
        Dim glBom As BOM
        ' Only assigned when a multi-level or part-only BOM file is first created, then passed to
        ' ApplyXSLTAndCopyFile for every BOM file in that branch. PartOnly is read from the
        ' configuration, so every created file yields the same value.
        Dim typeXsltToApply As TypeXSLT2012


        ' Pairs the final export path (export directory plus resolved name, with extension) with
        ' the article that produced it; drives the copy loop after generation.
        Dim glFileToExportXML = New Generic.List(Of Tuple(Of String, Article))()
        ' Same role as glFileToExportXML for BOMs: final export path paired with the BOM that
        ' produced it.
        Dim gl As New Generic.List(Of Tuple(Of String, BOM))()
        ' Expected response files, one per registered item, in the order the items were processed;
        ' Check_Import receives this list.
        Dim glFileToExportImport As New Generic.List(Of ImportFileInfo)
        ' Receives the response-file entry of each item whose XSLT and copy step succeeded. When
        ' something failed, it replaces the full list before Check_Import, so only files that
        ' actually reached the export directory are checked.
        Dim glFileToExportImportError As New Generic.List(Of ImportFileInfo)
        Dim invalidCharsliste As String = String.Format("[{0}]", Regex.Escape(New String(System.IO.Path.GetInvalidFileNameChars())))
        Dim stPathXSLTArt As String
        ' Directory part of the first resolved file name; stays empty until an article or BOM
        ' resolves, and is handed to StartExe at the end.
        Dim stExportFolder As String = ""

        Try

            bGen = True

            stFile = ""
            stFilePathArt = ""
            stArticleId = ""
            ' Read once here for the BOM phase; the article phase reads the same setting straight
            ' from the configuration.
            stChampArticleConfigIdent = _rtcmTaskConfigMng.Configuration.ArticleConfigIdent

            ' The temp folder must exist before any document is saved into it; it is deleted again
            ' in the Finally block.
            CreateFolder(stTempExportFolder)

            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & vbTab & vbTab & "--------------------------------------------------------------------", False)
            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg103"), False)

            Try
                ' An empty article file name template turns off the whole article phase, including
                ' its import check.
                If _rtcmTaskConfigMng.Configuration.ArticleFileName <> "" Then

                    For icle As Integer = 0 To _glArticles.Count - 1
                        glfile = _glArticles.Item(icle)
                        Try
                            ' The converter is bound to this article's file, folder and
                            ' configuration, so placeholders resolve against this article only.
                            fileConverter1 = New FieldConverter2(glfile.Epdmfile, glfile.EpdmParentFolder, glfile.InfoConfiguration, SQLConnection, ePDMGatewayStandard, blConfigOrCustomProperty, dtDate, -1, False)
                            fileConverter1.ValueCounterInterne = GTW_Global.InternalTaskCounter

                            'On place le nom de fichier bien formatter dans ggf
                            stFile = Regex.Replace(_rtcmTaskConfigMng.Configuration.ArticleFileName, "[|]{1}([^|]*)[|]{1}", New MatchEvaluator(AddressOf fileConverter1.matchEvaluatorFunction))
                            ' The pattern matches a pipe, any run of non-pipe characters, then a
                            ' pipe. For a template such as "ART_|A|_|B|" the two matches "|A|" and
                            ' "|B|" are each replaced by whatever matchEvaluatorFunction returns
                            ' for them, and the text between them is kept.
                            stFileImport = Regex.Replace(_rtcmTaskConfigMng.Configuration.ImportNameXMLArticle, "[|]{1}([^|]*)[|]{1}", New MatchEvaluator(AddressOf fileConverter1.matchEvaluatorFunction))

                            ePDMGatewayStandard.mcIO.IsCorrectFileName(stFile)
                            ePDMGatewayStandard.mcIO.IsCorrectFileName(stFileImport)


                            If _rtcmTaskConfigMng.Configuration.ImportUseReponseFile = True Then
                                ' When both templates resolve to the same file name, the import
                                ' name is cut down to that bare name. Path.Combine with the check
                                ' folder then always places it inside the check folder, since a
                                ' rooted second argument would make Path.Combine ignore the
                                ' folder.
                                If Path.GetFileName(stFile) = Path.GetFileName(stFileImport) Then
                                    stFileImport = Path.GetFileName(stFile)
                                End If

                                ' With no check folder configured, nothing is registered, so the
                                ' copy loop below finds no entry at this index and logs that the
                                ' file was not added.
                                If _rtcmTaskConfigMng.Configuration.ImportPathCheckFolder IsNot Nothing Then
                                    glFileToExportImport.Add(New ImportFileInfo With {.stFileImport = Tools.AddOnlyKnownExtension(Path.Combine(_rtcmTaskConfigMng.Configuration.ImportPathCheckFolder, stFileImport), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension), .fileaParent = fileConverter1})
                                End If
                            End If
                            stArticleId = _rtcmTaskConfigMng.Configuration.ArticleIdentifier
                            ' Only the file-name part of the resolved name is used in the temp
                            ' folder, so any folders in the template are dropped here but kept for
                            ' the final export path.
                            stFilePathArt = Tools.AddOnlyKnownExtension(Path.Combine(stTempExportFolder, Path.GetFileName(stFile)), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)

                            If stExportFolder = "" Then
                                stExportFolder = Path.GetDirectoryName(stFile)
                            End If

                            'Liste des fichiers articles à exporter
                            If Not glFileToExportXML.Exists(Function(obj) obj.Item1 = stFile) Then
                                ' Path.Combine keeps a rooted resolved name as is, so a template
                                ' that yields an absolute path exports there instead of under the
                                ' export directory.
                                glFileToExportXML.Add(New Tuple(Of String, Article)(Tools.AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, stFile), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension), glfile))
                            Else
                                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & "File already exist -> " & stFile, False)
                            End If


                            ' A fresh document per article, so each article file holds exactly one
                            ' EPDM_GATEWAY root with an action node and a PRODUCTS node.
                            _alxmlARTICLEXML = New ePDMGatewayStandard2014.Talsaro.Library.XmlManagement("EPDM_GATEWAY", "1.0", "utf-8", True)

                            Dim xmlContainer As Xml.XmlNode = _alxmlARTICLEXML.FindNode("EPDM_GATEWAY")
                            xmlRoot = _alxmlARTICLEXML.oXml.CreateNode(Xml.XmlNodeType.Element, "EPDM_GATEWAY_ACTION", "")
                            xmlRoot2 = _alxmlARTICLEXML.oXml.CreateNode(Xml.XmlNodeType.Element, "PRODUCTS", "")
                            xmlContainer.AppendChild(xmlRoot)
                            xmlContainer.AppendChild(xmlRoot2)
                            ' The action node carries name="Type" and a value that tells the
                            ' consumer which export layout follows, chosen by the XML export type
                            ' setting.
                            _alxmlARTICLEXML.SetAttributeValue(xmlRoot, "", "name", "Type")
                            If _rtcmTaskConfigMng.Configuration.ExportTypeXml = TaskConfigData.eExportTypeXml.Attributes Then
                                _alxmlARTICLEXML.SetAttributeValue(xmlRoot, "", "value", "Export_BOM_Attributs")
                            Else
                                _alxmlARTICLEXML.SetAttributeValue(xmlRoot, "", "value", "Export_Articles_2015")
                            End If

                            ' Serializes the article using the configured identifier and
                            ' configuration field; the last arguments are passed as Nothing,
                            ' Nothing and 0.
                            xmlResult = glfile.ToXML(stArticleId, _rtcmTaskConfigMng.Configuration.ArticleConfigIdent, _alxmlARTICLEXML, Nothing, Nothing, 0)


                            If _rtcmTaskConfigMng.Configuration.ExportTypeXml = TaskConfigData.eExportTypeXml.Attributes Then

                                ' In attribute mode the 2012-style article transform runs on the
                                ' whole result first; each child is then transformed by the
                                ' class-specific XSLT and added on its own.
                                ApplyTransformationXSLT2012(stTempExportFolder, TypeXSLT2012.Article, xmlResult)
                                For Each Result As Xml.XmlNode In xmlResult

                                    ApplyTransformationXSLT(TaskConfigData.TypeXSLT.Article, glfile.ClassName, Result, Nothing)

                                    ' ImportNode makes a deep copy owned by the target document,
                                    ' which AppendChild requires. Because it copies rather than
                                    ' moves, the loop over xmlResult's children is not disturbed.
                                    Dim ImportedNodeArticle As Xml.XmlNode = xmlRoot2.OwnerDocument.ImportNode(Result, True)
                                    xmlRoot2.AppendChild(ImportedNodeArticle)
                                Next
                            Else

                                ApplyTransformationXSLT(TaskConfigData.TypeXSLT.Article, glfile.ClassName, xmlResult, Nothing)
                                xmlRoot2.AppendChild(xmlResult)
                            End If

                            ' An earlier article that resolved to the same temp name is
                            ' overwritten, so the last article with a given name wins.
                            If IO.File.Exists(stFilePathArt) Then IO.File.Delete(stFilePathArt)
                            _alxmlARTICLEXML.Save(stFilePathArt)
                            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg174", glfile.Epdmfile.Name, stFilePathArt))

                        Catch ex As Exception
                            Try
                                ' Marks the article as failed in the shared file list, matching on
                                ' file name; the first match is taken, and any error in this
                                ' lookup is swallowed.
                                Dim foa As FileAndParent = _gliedmFilesAndParents.Find(Function(p) p.EpdmFile.Name = glfile.Epdmfile.Name)
                                If foa IsNot Nothing Then foa.Status = FileAndParent.enmStatus.Err

                            Catch
                            End Try
                            ' The translated log line may itself fail, so it is guarded to make
                            ' sure the raw exception message below is still written.
                            Try
                                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg175", glfile.Epdmfile.Name, stFilePathArt))
                            Catch
                            End Try

                            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & "GenerateMultiXMLFile 1 : ->" & ex.Message, False)
                            ' The loop carries on with the next article; the failure only shows in
                            ' the final result and in which response files get checked.
                            bGen = False
                        End Try
                    Next

                    ' Reached when every article failed or the list was empty; no copy step and no
                    ' log per file follow.
                    If glFileToExportXML.Count = 0 Then
                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg224")) 'MULTI_NO_FILE_FOUND
                    Else
                        Dim Index As Integer = 0
                        For Each _glFileToExportXML As Tuple(Of String, Article) In glFileToExportXML
                            Dim File_ToAdd As Boolean = False
                            Try
                                ' Copies each generated file from the temp folder to its export
                                ' path, applying the global article XSLT and no 2012-style
                                ' transform. The temp source is rebuilt from the export path's
                                ' file name, the same way it was built at save time.
                                ApplyXSLTAndCopyFile(Tools.AddOnlyKnownExtension(Path.Combine(stTempExportFolder, Path.GetFileName(_glFileToExportXML.Item1)), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension), _glFileToExportXML.Item1, TaskConfigData.TypeXSLT.ArticleGlobal, TypeXSLT2012.None)

                                If _rtcmTaskConfigMng.Configuration.ImportUseReponseFile = True Then
                                    Try
                                        ' Takes the response-file entry at the same position as
                                        ' this export file, which relies on both lists having been
                                        ' filled in the same order. A missing entry throws an
                                        ' index error that is only logged.
                                        glFileToExportImportError.Add(glFileToExportImport(Index))
                                        File_ToAdd = True
                                    Catch ex As Exception
                                        ePDMGatewayStandard.myCAD_WriteInLog(" stFileImportIfError.Add(stFileImport(i)) erreur ")
                                        ePDMGatewayStandard.myCAD_WriteInLog(ex.Message)
                                    End Try
                                End If
                            Catch ex As Exception
                                ePDMGatewayStandard.myCAD_WriteInLog("ApplyXSLTAndCopyFile erreur -> " & _glFileToExportXML.Item1)
                                ePDMGatewayStandard.myCAD_WriteInLog(ex.Message)
                                Try
                                    Dim foa As FileAndParent = _gliedmFilesAndParents.Find(Function(p) p.EpdmFile.Name = _glFileToExportXML.Item2.Epdmfile.Name)
                                    If foa IsNot Nothing Then foa.Status = FileAndParent.enmStatus.Err

                                Catch ex2 As Exception
                                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & "GenerateMultiXMLFile 2 : ->" & ex2.Message, False)
                                End Try
                                bGen = False
                            End Try

                            ' Reports export files that were copied (or not) but have no matching
                            ' response-file entry, so they will not be checked if the list is
                            ' reduced.
                            If _rtcmTaskConfigMng.Configuration.ImportUseReponseFile = True AndAlso File_ToAdd = False Then ePDMGatewayStandard.myCAD_WriteInLog("  -> File no added to check import file list -> " & _glFileToExportXML.Item1)
                            Index += 1
                        Next
                    End If

                    ' The import check only runs when a response-file name template is configured.
                    If _rtcmTaskConfigMng.Configuration.ImportNameXMLArticle <> "" Then
                        stPathXSLTArt = ""
                        If _rtcmTaskConfigMng.Configuration.ImportUseXSLTArt = True Then stPathXSLTArt = _rtcmTaskConfigMng.Configuration.ImportPathXSLTArt
                        ' After any failure, only the response files of successfully copied
                        ' articles are checked, so a missing file for a failed article does not
                        ' also fail the check.
                        If bGen = False Then glFileToExportImport = New Generic.List(Of ImportFileInfo)(glFileToExportImportError)
                        ' A failed check ends the whole run at once; the BOM phase and StartExe
                        ' are skipped, while Finally still removes the temp folder.
                        If Check_Import(glFileToExportImport, stPathXSLTArt) = False Then
                            LastErrorMessage = ePDMGatewayStandard.mcmyCAD.Traduction2("msg106")
                            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg098"), False)
                            bGen = False
                            Return bGen
                        End If
                    End If

                Else
                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg146")) 'no article export in ARTICLE
                End If

            Catch ex As Exception
                ' An unexpected error in the article phase is logged and recorded in the result,
                ' but execution continues into the BOM phase.
                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg147"), False)
                ePDMGatewayStandard.myCAD_WriteInLog(ex.Message)
                bGen = False
            End Try

            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & vbTab & vbTab & "--------------------------------------------------------------------", False)
            ' The lists are emptied so the BOM phase builds its own export and response-file
            ' lists; stExportFolder is kept and only set by BOMs if articles left it empty.
            glFileToExportXML.Clear()
            glFileToExportImport.Clear()
            glFileToExportImportError.Clear()

            Try

                If _rtcmTaskConfigMng.Configuration.BomFileName <> "" Then
                    ' Multi-level and part-only exports share one branch that differs only in the
                    ' action value and XSLT type; any other setting takes the single-level branch.
                    If _rtcmTaskConfigMng.Configuration.MultiNiveau Or _rtcmTaskConfigMng.Configuration.PartOnly Then

                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & vbTab & vbTab & "--------------------------------------------------------------------", False)
                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg177"), False)  'PRE-EXPORT BOM MULTI
                        ' The count converts to Boolean, so any non-zero count enters the loop.
                        If _glBoms.Count Then
                            For i As Integer = 0 To _glBoms.Count - 1
                                glBom = _glBoms.Item(i)
                                ' Nothing entries are skipped and are never added to the export
                                ' list.
                                If glBom Is Nothing Then Continue For
                                Dim stFileBom As String = ""

                                Dim stFilePathBom As String = ""
                                Try
                                    ' Counter and date are set on the BOM's own converter before
                                    ' the names are resolved, so the evaluator runs with this
                                    ' run's values.
                                    glBom.FileConverter.ValueCounterInterne = GTW_Global.InternalTaskCounter
                                    glBom.FileConverter.ForceDate = dtDate

                                    'ON place le nom de fichier bien formatter dans ggf
                                    stFileBom = Regex.Replace(_rtcmTaskConfigMng.Configuration.BomFileName, "[|]{1}([^|]*)[|]{1}", New MatchEvaluator(AddressOf glBom.FileConverter.matchEvaluatorFunction))
                                    stFileBomImport = Regex.Replace(_rtcmTaskConfigMng.Configuration.ImportNameXMLBOM, "[|]{1}([^|]*)[|]{1}", New MatchEvaluator(AddressOf glBom.FileConverter.matchEvaluatorFunction))


                                    ePDMGatewayStandard.mcIO.IsCorrectFileName(stFileBom)
                                    ePDMGatewayStandard.mcIO.IsCorrectFileName(stFileBomImport)

                                    ' For BOMs, response files are only registered in Export mode;
                                    ' the article phase registers them whatever the mode.
                                    If _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.Export Then
                                        If _rtcmTaskConfigMng.Configuration.ImportUseReponseFile = True Then
                                            If Path.GetFileName(stFileBom) = Path.GetFileName(stFileBomImport) Then
                                                stFileBomImport = Path.GetFileName(stFileBom)
                                            End If

                                            If _rtcmTaskConfigMng.Configuration.ImportPathCheckFolder IsNot Nothing Then
                                                glFileToExportImport.Add(New ImportFileInfo With {.stFileImport = Tools.AddOnlyKnownExtension(Path.Combine(_rtcmTaskConfigMng.Configuration.ImportPathCheckFolder, stFileBomImport), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension), .fileaParent = glBom.FileConverter})
                                            End If
                                        End If
                                    End If

                                    stArticleId = _rtcmTaskConfigMng.Configuration.ArticleIdentifier
                                    stFilePathBom = Tools.AddOnlyKnownExtension(Path.Combine(stTempExportFolder, Path.GetFileName(stFileBom)), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)

                                    ' Only the first BOM that resolves to a given entry is queued
                                    ' for copying; later BOMs with the same temp name add their
                                    ' content to the same temp file.
                                    If gl.Exists(Function(bomcompar) bomcompar.Item1 = stFileBom) = False Then
                                        gl.Add(New Tuple(Of String, BOM)(Tools.AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, stFileBom), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension), glBom))
                                    End If
                                    If stExportFolder = "" Then
                                        stExportFolder = Path.GetDirectoryName(stFileBom)
                                    End If

                                    ' An existing temp file means an earlier BOM in this run
                                    ' resolved to the same name. The file is reopened and this
                                    ' BOM's result is added under the existing root, so one file
                                    ' holds several BOMs.
                                    If File.Exists(stFilePathBom) Then
                                        _alxmlBOMXML = New ePDMGatewayStandard2014.Talsaro.Library.XmlManagement
                                        _alxmlBOMXML.OpenFile(stFilePathBom)
                                        xmlRoot3 = _alxmlBOMXML.FindNode("EPDM_GATEWAY")
                                        xmlRoot = _alxmlBOMXML.FindNode(xmlRoot3, "EPDM_GATEWAY_ACTION")
                                        glBom.FileConverter.ForceDate = dtDate
                                        xmlResult = glBom.ToXML(_rtcmTaskConfigMng.Configuration.MultiNiveau, stArticleId, stChampArticleConfigIdent, _alxmlBOMXML)
                                        ' ImportNode copies the result into the reopened document
                                        ' so AppendChild accepts it, whichever document built the
                                        ' node.
                                        Dim importedNode As Xml.XmlNode = xmlRoot3.OwnerDocument.ImportNode(xmlResult, True)
                                        xmlRoot3.AppendChild(importedNode)
                                    Else
                                        _alxmlBOMXML = New ePDMGatewayStandard2014.Talsaro.Library.XmlManagement("EPDM_GATEWAY", "1.0", "utf-8", True)
                                        xmlRoot3 = _alxmlBOMXML.FindNode("EPDM_GATEWAY")
                                        xmlRoot = _alxmlBOMXML.oXml.CreateNode(Xml.XmlNodeType.Element, "EPDM_GATEWAY_ACTION", "")
                                        xmlRoot3.AppendChild(xmlRoot)
                                        _alxmlBOMXML.SetAttributeValue(xmlRoot, "", "name", "Type")
                                        ' Part-only takes precedence here when both part-only and
                                        ' multi-level are set, for both the action value and the
                                        ' XSLT type.
                                        If _rtcmTaskConfigMng.Configuration.PartOnly Then
                                            _alxmlBOMXML.SetAttributeValue(xmlRoot, "", "value", "Export_BOM_PartOnly_2015")
                                            typeXsltToApply = TypeXSLT2012.BOMMultiPartOnly
                                        Else
                                            _alxmlBOMXML.SetAttributeValue(xmlRoot, "", "value", "Export_BOM_Multiniveaux_2015")
                                            typeXsltToApply = TypeXSLT2012.BOMMulti
                                        End If

                                        glBom.FileConverter.ForceDate = dtDate
                                        xmlResult = glBom.ToXML(_rtcmTaskConfigMng.Configuration.MultiNiveau, stArticleId, stChampArticleConfigIdent, _alxmlBOMXML)
                                        xmlRoot3.AppendChild(xmlResult)
                                    End If
                                    ' Saved after each BOM, so a later BOM with the same name
                                    ' reopens the updated file rather than starting over.
                                    _alxmlBOMXML.Save(stFilePathBom)
                                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg167", glBom.Epdmfile.Name, stFilePathBom))
                                Catch ex As Exception
                                    ' The translated log line is guarded so a failure in it cannot
                                    ' hide the exception message logged after it.
                                    Try
                                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg175", glBom.Epdmfile.Name, stFilePathBom))
                                    Catch
                                    End Try
                                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & "GenerateMultiXMLFile 3 : ->" & ex.Message, False)
                                    bGen = False
                                End Try
                            Next
                        Else
                            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg225-1")) 'MULTI_NO_FILE_FOUND
                        End If

                        If gl.Count Then
                            Dim Index As Integer = 0

                            For Each _bomdone As Tuple(Of String, BOM) In gl
                                Try
                                    ' Each queued BOM file is copied from the temp folder with the
                                    ' BOM XSLT and the 2012-style type decided when the files were
                                    ' created.
                                    ApplyXSLTAndCopyFile(Tools.AddOnlyKnownExtension(Path.Combine(stTempExportFolder, Path.GetFileName(_bomdone.Item1)), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension), _bomdone.Item1, TaskConfigData.TypeXSLT.BOM, typeXsltToApply)
                                    If _rtcmTaskConfigMng.Configuration.ImportUseReponseFile = True Then
                                        Try
                                            ' As in the article phase, the response-file entry at
                                            ' the same position is kept for the check; a missing
                                            ' entry throws and is only logged.
                                            glFileToExportImportError.Add(glFileToExportImport(Index))
                                        Catch ex As Exception
                                            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & "GenerateMultiXMLFile ApplyXSLTAndCopyFile 5456 : ->" & ex.Message, False)
                                        End Try
                                    End If

                                Catch ex As Exception
                                    Try
                                        ' Marks the BOM's file as failed in the shared list,
                                        ' matching on file name.
                                        Dim foa As FileAndParent = _gliedmFilesAndParents.Find(Function(p) p.EpdmFile.Name = _bomdone.Item2.Epdmfile.Name)
                                        If foa IsNot Nothing Then foa.Status = FileAndParent.enmStatus.Err

                                    Catch ex1 As Exception
                                        ePDMGatewayStandard.myCAD_WriteInLog(ex1.Message)
                                    End Try
                                    ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg172")) 'An error as occoured during EXPORT
                                    ePDMGatewayStandard.myCAD_WriteInLog(ex.Message)
                                    bGen = False
                                End Try
                                Index += 1
                            Next
                        Else
                            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg225-1")) 'MULTI_NO_FILE_FOUND
                        End If
                    Else

                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & vbTab & vbTab & "--------------------------------------------------------------------", False)
                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg178"), False) 'PRE-EXPORT BOM MONO

                        Dim stFilePathBom As String = ""

                        Dim stFileBom As String = ""

                        ' Single-level branch: same naming, registration and appending rules as
                        ' the multi-level branch, with a different document shape.
                        If _glBoms.Count Then

                            For i As Integer = 0 To _glBoms.Count - 1
                                glBom = _glBoms.Item(i)
                                If glBom Is Nothing Then Continue For
                                Try
                                    ' Date and counter are set before name resolution so the
                                    ' placeholders resolve with this run's values.
                                    glBom.FileConverter.ForceDate = dtDate
                                    glBom.FileConverter.ValueCounterInterne = GTW_Global.InternalTaskCounter

                                    'ON place le nom de fichier bien formatter dans ggf
                                    stFileBom = Regex.Replace(_rtcmTaskConfigMng.Configuration.BomFileName, "[|]{1}([^|]*)[|]{1}", New MatchEvaluator(AddressOf glBom.FileConverter.matchEvaluatorFunction))
                                    stFileBomImport = Regex.Replace(_rtcmTaskConfigMng.Configuration.ImportNameXMLBOM, "[|]{1}([^|]*)[|]{1}", New MatchEvaluator(AddressOf glBom.FileConverter.matchEvaluatorFunction))

                                    ePDMGatewayStandard.mcIO.IsCorrectFileName(stFileBom)
                                    ePDMGatewayStandard.mcIO.IsCorrectFileName(stFileBomImport)


                                    If _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.Export Then
                                        If _rtcmTaskConfigMng.Configuration.ImportUseReponseFile = True Then
                                            If Path.GetFileName(stFileBom) = Path.GetFileName(stFileBomImport) Then
                                                stFileBomImport = Path.GetFileName(stFileBom)
                                            End If

                                            If _rtcmTaskConfigMng.Configuration.ImportPathCheckFolder IsNot Nothing Then
                                                glFileToExportImport.Add(New ImportFileInfo With {.stFileImport = Tools.AddOnlyKnownExtension(Path.Combine(_rtcmTaskConfigMng.Configuration.ImportPathCheckFolder, stFileBomImport), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension), .fileaParent = glBom.FileConverter})
                                            End If
                                        End If
                                    End If

                                    stArticleId = _rtcmTaskConfigMng.Configuration.ArticleIdentifier
                                    stFilePathBom = Tools.AddOnlyKnownExtension(Path.Combine(stTempExportFolder, Path.GetFileName(stFileBom)), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)

                                    If gl.Exists(Function(bomcompar) bomcompar.Item1 = stFileBom) = False Then
                                        gl.Add(New Tuple(Of String, BOM)(Tools.AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, stFileBom), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension), glBom))
                                    End If
                                    Dim ImportedNodeBOM As Xml.XmlNode

                                    ' A temp file left by an earlier BOM with the same name is
                                    ' reopened and this BOM's XML is added to it, building one
                                    ' combined file.
                                    If File.Exists(stFilePathBom) Then
                                        _alxmlBOMXML = New ePDMGatewayStandard2014.Talsaro.Library.XmlManagement
                                        _alxmlBOMXML.OpenFile(stFilePathBom)
                                        xmlRoot3 = _alxmlBOMXML.FindNode("EPDM_GATEWAY")
                                        xmlRoot = _alxmlBOMXML.FindNode(xmlRoot3, "EPDM_GATEWAY_ACTION")
                                        ImportedNodeBOM = glBom.ToXML(_rtcmTaskConfigMng.Configuration.MultiNiveau, stArticleId, stChampArticleConfigIdent, _alxmlBOMXML)
                                        Dim ImportedNode As Xml.XmlNode = xmlRoot3.OwnerDocument.ImportNode(ImportedNodeBOM, True)
                                        xmlRoot3.AppendChild(ImportedNode)
                                    Else
                                        _alxmlBOMXML = New ePDMGatewayStandard2014.Talsaro.Library.XmlManagement("EPDM_GATEWAY", "1.0", "utf-8", True)
                                        xmlRoot3 = _alxmlBOMXML.FindNode("EPDM_GATEWAY")
                                        xmlRoot = _alxmlBOMXML.oXml.CreateNode(Xml.XmlNodeType.Element, "EPDM_GATEWAY_ACTION", "")
                                        xmlRoot3.AppendChild(xmlRoot)
                                        _alxmlBOMXML.SetAttributeValue(xmlRoot, "", "name", "Type")
                                        _alxmlBOMXML.SetAttributeValue(xmlRoot, "", "value", "Export_BOM_Mononiveau_2015")
                                        ' A newly created single-level file wraps its first BOM in
                                        ' a TOTAL_BOM element under the root.
                                        Dim xmlRootparent As Xml.XmlNode = _alxmlBOMXML.oXml.CreateNode(Xml.XmlNodeType.Element, "TOTAL_BOM", "")
                                        xmlRoot3.AppendChild(xmlRootparent)
                                        ImportedNodeBOM = glBom.ToXML(_rtcmTaskConfigMng.Configuration.MultiNiveau, stArticleId, stChampArticleConfigIdent, _alxmlBOMXML)
                                        xmlRootparent.AppendChild(ImportedNodeBOM)
                                    End If

                                    ' Saved per BOM so that a later BOM with the same name finds
                                    ' and extends this file.
                                    _alxmlBOMXML.Save(stFilePathBom)
                                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg167", glBom.Epdmfile.Name, stFilePathBom))
                                Catch ex As Exception
                                    Try

                                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg168", glBom.Epdmfile.Name, stFilePathBom))
                                    Catch
                                    End Try
                                    ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)
                                    bGen = False
                                End Try
                            Next
                        Else
                            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg225-1")) 'MULTI_NO_FILE_FOUND
                        End If

                        If gl.Count Then
                            Dim Index As Integer = 0

                            For Each _bomdone As Tuple(Of String, BOM) In gl
                                Try
                                    ' Single-level files always use the BOMMono 2012-style type,
                                    ' unlike the multi-level branch, which uses the value chosen
                                    ' at creation.
                                    ApplyXSLTAndCopyFile(Tools.AddOnlyKnownExtension(Path.Combine(stTempExportFolder, Path.GetFileName(_bomdone.Item1)), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension), _bomdone.Item1, TaskConfigData.TypeXSLT.BOM, TypeXSLT2012.BOMMono)
                                    If _rtcmTaskConfigMng.Configuration.ImportUseReponseFile = True Then
                                        Try
                                            ' Keeps the matching response-file entry by position;
                                            ' an index error is caught and logged with the export
                                            ' path.
                                            glFileToExportImportError.Add(glFileToExportImport(Index))
                                        Catch ex As Exception
                                            ePDMGatewayStandard.myCAD_WriteInLog(_bomdone.Item1 & "Add import list error -> " & ex.Message)
                                        End Try
                                    End If

                                Catch ex As Exception
                                    ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg172"))
                                    ePDMGatewayStandard.myCAD_WriteInLog(ex.Message)
                                    bGen = False

                                End Try
                                Index += 1
                            Next
                        Else
                            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg225-1")) 'MULTI_NO_FILE_FOUND
                        End If

                    End If
                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & vbTab & vbTab & "--------------------------------------------------------------------", False)
                    If _rtcmTaskConfigMng.Configuration.ImportNameXMLBOM <> "" Then
                        Dim stPathXSLTBOM As String = ""
                        If _rtcmTaskConfigMng.Configuration.ImportUseXSLTBOM = True Then stPathXSLTBOM = _rtcmTaskConfigMng.Configuration.ImportPathXSLTBOM

                        ' After any failure, only response files of BOM files that were copied are
                        ' checked; the list is assigned by reference here, not copied.
                        If bGen = False Then glFileToExportImport = glFileToExportImportError
                        ' A failed BOM import check sets the error message and ends the run before
                        ' StartExe.
                        If Check_Import(glFileToExportImport, stPathXSLTBOM) = False Then
                            LastErrorMessage = ePDMGatewayStandard.mcmyCAD.Traduction2("msg099")

                            bGen = False
                            Return bGen
                        End If
                    End If
                Else
                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg170"))
                End If
            Catch ex As Exception
                LastErrorMessage = ePDMGatewayStandard.mcmyCAD.Traduction2("msg172")
                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg172")) 'An error as occoured during EXPORT
                ePDMGatewayStandard.myCAD_WriteInLog(ex.Message)
                bGen = False
                Return bGen
            End Try

            ' Runs the configured executable on the export folder. This happens even when earlier
            ' items failed, as long as no import check failed; a failure here turns the result to
            ' False.
            If SharedFunction.StartExe(_rtcmTaskConfigMng, ePDMGatewayStandard, stExportFolder, "", False) = False Then
                bGen = False
                Return bGen
            End If


            Return bGen
        Catch ex As Exception
            LastErrorMessage = ePDMGatewayStandard.mcmyCAD.Traduction2("msg172")
            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg172")) 'An error as occoured during EXPORT
            ePDMGatewayStandard.myCAD_WriteInLog(ex.Message)
            bGen = False
            Return bGen
        Finally
            ' Runs on every exit, including the early returns, so the temp folder never outlives
            ' the call.
            DeleteTempFolder(stTempExportFolder)
            ' A specific message set earlier is kept; the generic one is only filled in when the
            ' run failed without one.
            If Not bGen AndAlso LastErrorMessage = "" Then LastErrorMessage = ePDMGatewayStandard.mcmyCAD.Traduction2("msg149")
        End Try
    End Function

End Class
