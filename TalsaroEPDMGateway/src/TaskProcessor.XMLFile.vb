' Builds the XML export files for a gateway task: one file for the collected articles and one for
' the bills of materials. Each file is written to a temporary folder and then passed to
' ApplyXSLTAndCopyFile along with its final path in the export directory. File names come from
' configured templates whose |token| segments are resolved by a FieldConverter2 tied to the last
' BOM or the last article. In append mode the previous export is copied into the temporary folder
' and reopened, so new nodes follow the old ones. Each section may end with a Check_Import call on
' the expected response files, and StartExe runs last; the temporary folder is removed in a
' Finally block on every exit.
Imports Talsaro.EPDM.Library
Imports EPDM.Interop.epdm
Imports System.Collections.Generic
Imports System.Text.RegularExpressions
Imports System.Xml
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library
Imports EPDM.Interop.EPDMResultCode
Imports ePDMGatewayStandard2014
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Gateway
Imports ePDMGatewayStandard2014.Talsaro.Library
Imports System.IO
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library.TalsaroCompata

Partial Class TaskProcessor

#Region "EXPORT XML FILE"

    ''' <summary>
    ''' Exports articles first, then BOMs, into stTempExportFolder and delivers them to
    ''' _rssExportDirectory. dtDate is pushed into every converter so that date tokens in names and
    ''' content use one value for the whole run. The result is True only if no step flipped the
    ''' flag. A failed Check_Import, or an exception in the BOM section's outer handler, ends the
    ''' call early and skips StartExe.
    ''' </summary>
    Public Function GenerateXMLFile(_glArticles As List(Of Article), stTempExportFolder As String, dtDate As Date) As Boolean
        ' The function-name variable is the result flag. It starts True and any failing step sets
        ' it False. Every Exit Function below returns whatever value it holds at that moment.
        GenerateXMLFile = True
        Dim listDocuments As New List(Of String)
        Dim listImportFileInfo As New List(Of ImportFileInfo)
        Dim stInvalidCharsPattern As String = String.Format("[{0}]", Regex.Escape(New [String](Path.GetInvalidFileNameChars())))
        ' Holds the export subdirectory that is handed to StartExe at the end. The article section
        ' fills it first; the multi-level BOM branch fills it only if it is still empty, so the
        ' first value set wins.
        Dim stExportDirectoryTaks As String = ""
        ' Passed to every BOM's ToXML call later; the article loop reads the same configuration
        ' value directly.
        Dim stconfigOrArticleId As String = _rtcmTaskConfigMng.Configuration.ArticleConfigIdent
        Try
            ' The temporary folder must exist before anything is written or copied into it. The
            ' Finally block deletes it whatever the outcome.
            CreateFolder(stTempExportFolder)

            ' Duplicates are removed with the two comparers before any name is resolved, so "last
            ' entry" below means the last entry after de-duplication. _glBoms is a field, so the
            ' reduced list replaces the shared state. _glArticles is a ByVal parameter, so
            ' reassigning it changes only the local reference and not the caller's list.
            _glBoms = _glBoms.Distinct(New ClEqualBOM()).ToList()
            _glArticles = _glArticles.Distinct(New ClEqual()).ToList()
            ' This converter exists only in the article section. It resolves the article export
            ' and import names, and it is stored with the import entry so Check_Import can use it
            ' later.
            Dim fileInfo As FieldConverter2
            '----------------------------------------------------------------------------------------------
            '   EXPORT DES FICHIERS ARTICLES
            '----------------------------------------------------------------------------------------------

            Try
                ' An empty ArticleFileName turns off the whole article export. Only the msg146 log
                ' line is written, and control moves on to the BOM section.
                If _rtcmTaskConfigMng.Configuration.ArticleFileName <> "" Then


                    '----------------------------------------------------------------------------------------------
                    'on genère le fichier
                    If _glArticles.Count <> 0 Then
                        Dim fileEpdmURXLT As IEdmFile5
                        Dim fldEpdmFolderXSLT As IEdmFolder5
                        ' The converter is built from the last BOM when there is one and it is not
                        ' Nothing. Otherwise it falls back to the last article. Either way, name
                        ' tokens are resolved against a single item for the whole file.
                        If _glBoms.Count <> 0 Then
                            If _glBoms(_glBoms.Count - 1) IsNot Nothing Then
                                fileEpdmURXLT = _glBoms(_glBoms.Count - 1).Epdmfile
                                fldEpdmFolderXSLT = _glBoms(_glBoms.Count - 1).EpdmParentFolder
                                ' ValueCounterInterne is set right after construction. This comes
                                ' before the Regex.Replace calls below, which are the first calls
                                ' into this converter's evaluator.
                                fileInfo = New FieldConverter2(fileEpdmURXLT, fldEpdmFolderXSLT, _glBoms(_glBoms.Count - 1).Configuration, SQLConnection, ePDMGatewayStandard, blConfigOrCustomProperty, dtDate,, False)
                                fileInfo.ValueCounterInterne = GTW_Global.InternalTaskCounter
                            Else
                                ' The last BOM slot holds Nothing, so the last article supplies
                                ' the file, folder and configuration instead.
                                fileEpdmURXLT = _glArticles(_glArticles.Count - 1).Epdmfile
                                fldEpdmFolderXSLT = _glArticles(_glArticles.Count - 1).EpdmParentFolder
                                fileInfo = New FieldConverter2(fileEpdmURXLT, fldEpdmFolderXSLT, _glArticles(_glArticles.Count - 1).InfoConfiguration, SQLConnection, ePDMGatewayStandard, blConfigOrCustomProperty, dtDate,, False)
                                fileInfo.ValueCounterInterne = GTW_Global.InternalTaskCounter
                            End If

                        Else
                            ' No BOMs were collected, so the last article supplies the converter;
                            ' _glArticles is known to be non-empty here.
                            fileEpdmURXLT = _glArticles(_glArticles.Count - 1).Epdmfile
                            fldEpdmFolderXSLT = _glArticles(_glArticles.Count - 1).EpdmParentFolder
                            fileInfo = New FieldConverter2(fileEpdmURXLT, fldEpdmFolderXSLT, _glArticles(_glArticles.Count - 1).InfoConfiguration, SQLConnection, ePDMGatewayStandard, blConfigOrCustomProperty, dtDate,, False)
                            fileInfo.ValueCounterInterne = GTW_Global.InternalTaskCounter
                        End If

                        ' Each |name| segment of the template is passed to the converter's
                        ' evaluator, and the returned text replaces the whole match, both pipes
                        ' included. For example, "ART_|Ref|" sends the match "|Ref|", with group 1
                        ' "Ref", to the evaluator. "||" is also a match, with an empty group. A
                        ' lone, unpaired pipe is left as it is.
                        Dim stNameArticleFile As String = Regex.Replace(_rtcmTaskConfigMng.Configuration.ArticleFileName, "[|]{1}([^|]*)[|]{1}", New MatchEvaluator(AddressOf fileInfo.matchEvaluatorFunction))
                        Dim stNameNameImportFile As String = Regex.Replace(_rtcmTaskConfigMng.Configuration.ImportNameXMLArticle, "[|]{1}([^|]*)[|]{1}", New MatchEvaluator(AddressOf fileInfo.matchEvaluatorFunction))

                        'on check si le nom de fichier de l'export doit etre modifié
                        ePDMGatewayStandard.mcIO.IsCorrectFileName(stNameArticleFile, "?/<>*""""|", True)
                        ePDMGatewayStandard.mcIO.IsCorrectFileName(stNameNameImportFile, "?/<>*""""|", True)

                        ' Response files are tracked only in Vault mode with response files turned
                        ' on. In every other case listImportFileInfo stays empty for the
                        ' Check_Import call below.
                        If _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.Vault AndAlso _
                            _rtcmTaskConfigMng.Configuration.ImportUseReponseFile = True Then
                            'meme structure pour le fichier de retour
                            If Path.GetFileName(stNameArticleFile) = Path.GetFileName(stNameNameImportFile) Then
                                ' When the export and import templates resolve to the same file
                                ' name, the directory part of the import name is dropped. For
                                ' example, "Parts\ART_1.xml" and "Back\ART_1.xml" give
                                ' "ART_1.xml", which is then placed directly under
                                ' ImportPathCheckFolder.
                                stNameNameImportFile = Path.GetFileName(stNameArticleFile)
                            End If

                            If _rtcmTaskConfigMng.Configuration.ImportPathCheckFolder IsNot Nothing Then
                                ' Records the full path where a response file is expected, paired
                                ' with the converter that resolved its name. A Nothing
                                ' ImportPathCheckFolder means no entry is added.
                                listImportFileInfo.Add(New ImportFileInfo() With {.stFileImport = Path.Combine(_rtcmTaskConfigMng.Configuration.ImportPathCheckFolder, stNameNameImportFile).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension), .fileaParent = fileInfo})
                            End If
                        End If


                        'nom du fichier de generation
                        Dim strFichier As String = _rtcmTaskConfigMng.Configuration.ArticleIdentifier

                        'Verification si l'article existe déjà dans le fichier de generation


                        Dim stFilePath As String
                        ' The temporary copy keeps only the file name, while the final path keeps
                        ' any directory part under _rssExportDirectory. For example,
                        ' "Parts\ART_100.xml" gives the temp path temp\ART_100.xml and the final
                        ' path export\Parts\ART_100.xml. The loop at the end rebuilds this same
                        ' temp path from the final path's file name.
                        stFilePath = Path.Combine(stTempExportFolder, Path.GetFileName(stNameArticleFile)).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)

                        If stExportDirectoryTaks = "" Then
                            ' GetDirectoryName of the resolved name gives, for example, "Parts".
                            ' For a bare name such as "ART_100.xml" it gives an empty string,
                            ' which leaves the slot open for the BOM section.
                            stExportDirectoryTaks = Path.GetDirectoryName(stNameArticleFile)
                        End If

                        ' Final paths are built with the same Combine and AddOnlyKnownExtension
                        ' call everywhere, so these string comparisons match. Only one name is
                        ' resolved per section, so at most one path is recorded here.
                        If Not listDocuments.Contains(Path.Combine(_rssExportDirectory, stNameArticleFile).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)) Then
                            listDocuments.Add(Path.Combine(_rssExportDirectory, stNameArticleFile).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension))

                            'si le fichier d'export est a completer
                            If _rtcmTaskConfigMng.Configuration.AddToExistingFile = True Then
                                ' The previous export is pulled in only when append mode is on and
                                ' a file already exists at the final path. Otherwise a fresh
                                ' document is built below.
                                If System.IO.File.Exists(Path.Combine(_rssExportDirectory, stNameArticleFile).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)) Then
                                    'on copie le fichier le fichier pour completer avant modification


                                    If _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.Vault AndAlso Not _rtcmTaskConfigMng.Configuration.UseXSLT Then
                                        ' In Vault mode without XSLT, the previous export is
                                        ' copied onto the exact temp path stFilePath. That is why
                                        ' the File.Exists check further down finds it and reopens
                                        ' it for appending.
                                        If Not ePDMGatewayStandard.mcmyCAD.CopyTempFileInFolderExport(_riedmVault,
                                                                                                      Path.Combine(_rssExportDirectory, stNameArticleFile).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension),
                                                                                                      Path.Combine(stTempExportFolder, Path.GetFileName(stNameArticleFile)).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)) _
                                        Then
                                            ' A failed copy aborts the article section. The outer
                                            ' Catch logs msg147 and sets the result False, but the
                                            ' BOM section still runs afterwards.
                                            Throw New ApplicationException(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg181"))
                                        End If
                                    Else
                                        ' In every other mode the copy gets a "CSV-" prefix.
                                        ' stFilePath therefore stays absent, and the document
                                        ' below is built fresh instead of being merged with the
                                        ' old one.
                                        If Not ePDMGatewayStandard.mcmyCAD.CopyTempFileInFolderExport(_riedmVault,
                                                                                                     Path.Combine(_rssExportDirectory, stNameArticleFile).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension),
                                                                                                     Path.Combine(stTempExportFolder, "CSV-" & Path.GetFileName(stNameArticleFile)).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)) _
                                       Then
                                            Throw New ApplicationException(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg181"))
                                        End If
                                    End If

                                End If
                            End If
                        End If

                        Dim xmlRoot As XmlNode
                        Dim xmlActionParent As XmlNode
                        Dim xmlProductsParent As XmlNode

                        ' The previous document is reopened only in Vault mode, without XSLT, with
                        ' append mode on, and only when the copy above actually produced
                        ' stFilePath.
                        If _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.Vault AndAlso Not _rtcmTaskConfigMng.Configuration.UseXSLT AndAlso
                            _rtcmTaskConfigMng.Configuration.AddToExistingFile = True Then

                            If System.IO.File.Exists(stFilePath) Then


                                _alxmlARTICLEXML = New XmlManagement()
                                _alxmlARTICLEXML.OpenFile(stFilePath)

                                ' Locates the existing root, action and PRODUCTS nodes, so that
                                ' new products are appended after the ones already in the file.
                                xmlRoot = _alxmlARTICLEXML.FindNode("EPDM_GATEWAY")
                                xmlActionParent = _alxmlARTICLEXML.FindNode(xmlRoot, "EPDM_GATEWAY_ACTION")
                                xmlProductsParent = _alxmlARTICLEXML.FindNode(xmlRoot, "PRODUCTS")

                            Else
                                ' Append mode is on but there was nothing to copy, so a new
                                ' document is built with the same skeleton as the fresh case
                                ' below.
                                _alxmlARTICLEXML = New XmlManagement("EPDM_GATEWAY", "1.0", "utf-8")

                                xmlRoot = _alxmlARTICLEXML.FindNode("EPDM_GATEWAY")
                                xmlActionParent = _alxmlARTICLEXML.oXml.CreateNode(XmlNodeType.Element, "EPDM_GATEWAY_ACTION", "")

                                xmlProductsParent = _alxmlARTICLEXML.oXml.CreateNode(XmlNodeType.Element, "PRODUCTS", "")

                                xmlRoot.AppendChild(xmlActionParent)
                                xmlRoot.AppendChild(xmlProductsParent)

                                _alxmlARTICLEXML.SetAttributeValue(xmlActionParent, "", "name", "Type")

                                ' The action value depends on the configured XML format. The old
                                ' format is labelled Export_BOM_Attributs, and any other format is
                                ' labelled Export_Articles_2015.
                                If _rtcmTaskConfigMng.Configuration.ExportTypeXml = TaskConfigData.eExportTypeXml.Ancien_Format Then
                                    _alxmlARTICLEXML.SetAttributeValue(xmlActionParent, "", "value", "Export_BOM_Attributs")
                                Else
                                    _alxmlARTICLEXML.SetAttributeValue(xmlActionParent, "", "value", "Export_Articles_2015")
                                End If

                            End If

                        Else
                            ' This is the non-append case or an XSLT or non-Vault mode. A fresh
                            ' EPDM_GATEWAY document is built, with the action node first and
                            ' PRODUCTS second.
                            _alxmlARTICLEXML = New XmlManagement("EPDM_GATEWAY", "1.0", "utf-8")

                            xmlRoot = _alxmlARTICLEXML.FindNode("EPDM_GATEWAY")
                            xmlActionParent = _alxmlARTICLEXML.oXml.CreateNode(XmlNodeType.Element, "EPDM_GATEWAY_ACTION", "")

                            xmlProductsParent = _alxmlARTICLEXML.oXml.CreateNode(XmlNodeType.Element, "PRODUCTS", "")

                            xmlRoot.AppendChild(xmlActionParent)
                            xmlRoot.AppendChild(xmlProductsParent)

                            _alxmlARTICLEXML.SetAttributeValue(xmlActionParent, "", "name", "Type")

                            If _rtcmTaskConfigMng.Configuration.ExportTypeXml = TaskConfigData.eExportTypeXml.Ancien_Format Then
                                _alxmlARTICLEXML.SetAttributeValue(xmlActionParent, "", "value", "Export_BOM_Attributs")
                            Else
                                _alxmlARTICLEXML.SetAttributeValue(xmlActionParent, "", "value", "Export_Articles_2015")
                            End If

                        End If
                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg135"), False)
                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & vbTab & vbTab & "--------------------------------------------------------------------", False)

                        Dim oArticleTemp As XmlNode


                        ' Each article is handled inside its own Try. A failing article is logged
                        ' and sets the result False, but the remaining articles are still
                        ' exported.
                        For i As Integer = 0 To _glArticles.Count - 1

                            Dim _currentArticle As Article = _glArticles(i)

                            Try
                                ' ToXML receives the target document along with the
                                ' ArticleIdentifier and ArticleConfigIdent settings, and returns a
                                ' node that is transformed and then imported into PRODUCTS.
                                oArticleTemp = _currentArticle.ToXML(strFichier, _rtcmTaskConfigMng.Configuration.ArticleConfigIdent, _alxmlARTICLEXML)

                                If _rtcmTaskConfigMng.Configuration.ExportTypeXml = TaskConfigData.eExportTypeXml.Ancien_Format Then

                                    ' In the old format the returned node is treated as a
                                    ' container. After the 2012 transformation, each child node is
                                    ' transformed and imported separately.
                                    ApplyTransformationXSLT2012(stTempExportFolder, TypeXSLT2012.Article, oArticleTemp, "")

                                    ' Iterating an XmlNode walks its child nodes. The children are
                                    ' imported as deep copies into another parent, so the child
                                    ' list being iterated does not change.
                                    For Each lnode As XmlNode In oArticleTemp
                                        ApplyTransformationXSLT(TaskConfigData.TypeXSLT.Article, _currentArticle.ClassName, lnode)
                                        ' ImportNode with deep set to True copies the node into
                                        ' PRODUCTS' owner document. AppendChild rejects a node
                                        ' that belongs to a different document.
                                        Dim oArticleTpoExportImport As XmlNode = (xmlProductsParent.OwnerDocument.ImportNode(lnode, True))
                                        xmlProductsParent.AppendChild(oArticleTpoExportImport)

                                    Next

                                Else

                                    ' In the newer format the whole article node is transformed
                                    ' once and imported as a single unit.
                                    ApplyTransformationXSLT(TaskConfigData.TypeXSLT.Article, _currentArticle.ClassName, oArticleTemp)

                                    Dim oArticleTpoExportImport As XmlNode = (xmlProductsParent.OwnerDocument.ImportNode(oArticleTemp, True))
                                    xmlProductsParent.AppendChild(oArticleTpoExportImport)

                                End If

                            Catch ex As Exception
                                ' The file name is read inside its own Try because reading it may
                                ' itself throw. The empty inner Catch makes sure the exception
                                ' message below is still logged.
                                Try
                                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg137") & _currentArticle.Epdmfile.Name, False)
                                Catch exxx As Exception
                                End Try
                                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & "GenerateXMLFile 47200 : ->" & ex.Message, False)
                                GenerateXMLFile = False
                            End Try
                        Next

                        ' The save has its own handler, so a save failure still lets the delivery
                        ' loop below run.
                        Try
                            If System.IO.File.Exists(stFilePath) Then
                                ' The temp file is deleted before saving. When the document was
                                ' reopened from this path, its content is already in memory.
                                System.IO.File.Delete(stFilePath)
                            End If

                            'on les enregistres dans le fichier xml
                            _alxmlARTICLEXML.Save(stFilePath)
                            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg091") & stFilePath & "'", False)
                        Catch ex As Exception
                            Try
                                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg092") & stFilePath & "'", False)
                            Catch exxx As Exception
                            End Try
                            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & "GenerateXMLFile 4740 : ->" & ex.Message, False)
                            GenerateXMLFile = False
                        End Try

                    Else
                        ' There are no articles, so no file is written. listDocuments stays empty,
                        ' but the import check below still runs.
                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg224"), False)
                    End If
                    ' Each recorded final path is paired with its temp file, which is rebuilt from
                    ' the file name as described above, and both are passed on with the
                    ' ArticleGlobal type. Only an exception sets the result False here; the
                    ' returned value is not checked.
                    For Each strFilePath As String In listDocuments
                        Try
                            Dim stCSVfiletemp As String = Path.Combine(stTempExportFolder, Path.GetFileName(strFilePath)).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)
                            ApplyXSLTAndCopyFile(stCSVfiletemp, strFilePath, TaskConfigData.TypeXSLT.ArticleGlobal)

                        Catch ex As Exception
                            GenerateXMLFile = False
                            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & "GenerateXMLFile 4755 : ->" & ex.Message, False)
                        End Try
                    Next


                    ' The response check runs only when an import name is configured. The article
                    ' XSLT path is passed only when that option is on, and an empty string is
                    ' passed otherwise.
                    If _rtcmTaskConfigMng.Configuration.ImportNameXMLArticle <> "" Then
                        Dim stImportXSLTArt As String = ""
                        If _rtcmTaskConfigMng.Configuration.ImportUseXSLTArt = True Then
                            stImportXSLTArt = _rtcmTaskConfigMng.Configuration.ImportPathXSLTArt
                        End If
                        ' On failure the translated message becomes LastErrorMessage and the
                        ' function exits at once. This skips the BOM section and StartExe, but the
                        ' Finally block still deletes the temporary folder.
                        If Check_Import(listImportFileInfo, stImportXSLTArt) = True Then
                        Else
                            LastErrorMessage = ePDMGatewayStandard.mcmyCAD.Traduction2("msg097")
                            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg098"), False)
                            GenerateXMLFile = False
                            Exit Function
                        End If
                    End If
                Else
                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg146"), False)
                End If
            Catch ex As Exception
                ' Catches failures raised anywhere in the article section, such as the copy errors
                ' thrown above. The BOM section still runs afterwards.
                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg147") & ex.Message, False)
                GenerateXMLFile = False
            End Try

            '----------------------------------------------------------------------------------------------
            '   EXPORT DES FICHIERS BOM
            '----------------------------------------------------------------------------------------------
            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & vbTab & vbTab & "--------------------------------------------------------------------", False)

            ' Both lists are reused for the BOM file, so the article entries are cleared.
            ' stExportDirectoryTaks is kept and is filled only if it is still empty.
            listDocuments.Clear()
            listImportFileInfo.Clear()
            ' Set in the multi-level branch and read by its delivery loop. The mono-level branch
            ' always passes BOMMono instead.
            Dim xmlType As TypeXSLT2012
            Try
                If _rtcmTaskConfigMng.Configuration.BomFileName <> "" Then

                    ' Either flag selects the multi-level layout, in which BOM nodes go directly
                    ' under the root. Otherwise the mono-level layout at the Else branch gathers
                    ' them under TOTAL_BOM.
                    If _rtcmTaskConfigMng.Configuration.MultiNiveau Or _
                        _rtcmTaskConfigMng.Configuration.PartOnly Then
                        'on genère le fichier
                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg166"), False)
                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & vbTab & vbTab & "--------------------------------------------------------------------", False)

                        If _glBoms.Count <> 0 Then
                            ' The last BOM supplies the converter for name resolution. If that
                            ' entry is Nothing, no BOM file is built and the empty-list message is
                            ' logged below.
                            Dim mybom As BOM = _glBoms(_glBoms.Count - 1)
                            Dim stNameBomFile As String = ""
                            Dim stNamePath As String = ""

                            If mybom IsNot Nothing Then
                                Try
                                    ' The run date and counter are pushed into the converter
                                    ' before its evaluator resolves the names on the next lines.
                                    mybom.FileConverter.ForceDate = dtDate
                                    mybom.FileConverter.ValueCounterInterne = GTW_Global.InternalTaskCounter

                                    ' The same |token| substitution as for articles, applied to
                                    ' the BOM export and import templates through the last BOM's
                                    ' converter.
                                    stNameBomFile = Regex.Replace(_rtcmTaskConfigMng.Configuration.BomFileName, "[|]{1}([^|]*)[|]{1}", New MatchEvaluator(AddressOf mybom.FileConverter.matchEvaluatorFunction))

                                    Dim stNameNameImportFile As String = Regex.Replace(_rtcmTaskConfigMng.Configuration.ImportNameXMLBOM, "[|]{1}([^|]*)[|]{1}", New MatchEvaluator(AddressOf mybom.FileConverter.matchEvaluatorFunction))
                                    'on check si le nom de fichier de l'export doit etre modifié
                                    ePDMGatewayStandard.mcIO.IsCorrectFileName(stNameBomFile, "?/<>*""""|", True)
                                    ePDMGatewayStandard.mcIO.IsCorrectFileName(stNameNameImportFile, "?/<>*""""|", True)

                                    If _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.Vault AndAlso _
                                        _rtcmTaskConfigMng.Configuration.ImportUseReponseFile = True Then
                                        'meme structure pour le fichier de retour
                                        If Path.GetFileName(stNameBomFile) = Path.GetFileName(stNameNameImportFile) Then
                                            stNameNameImportFile = Path.GetFileName(stNameBomFile)
                                        End If

                                        If _rtcmTaskConfigMng.Configuration.ImportPathCheckFolder IsNot Nothing Then
                                            ' The response entry is paired with the BOM's own
                                            ' converter, to be used later by Check_Import with the
                                            ' BOM XSLT setting.
                                            listImportFileInfo.Add(New ImportFileInfo() With {.stFileImport = Path.Combine(_rtcmTaskConfigMng.Configuration.ImportPathCheckFolder, stNameNameImportFile).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension), .fileaParent = mybom.FileConverter})
                                        End If
                                    End If

                                    'nom du fichier de generation
                                    Dim strFichier As String = _rtcmTaskConfigMng.Configuration.ArticleIdentifier
                                    'selectionne le premier element de la bom
                                    stNamePath = Path.Combine(stTempExportFolder, Path.GetFileName(stNameBomFile)).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)
                                    ' Unlike the article section, this uses the directory of the
                                    ' temp path stNamePath rather than the directory of the
                                    ' resolved name. It applies only when the article section left
                                    ' the value empty.
                                    If stExportDirectoryTaks = "" Then
                                        stExportDirectoryTaks = Path.GetDirectoryName(stNamePath)
                                    End If

                                    ' Records the final BOM path once and, in append mode, copies
                                    ' any existing export into the temporary folder using the same
                                    ' rules as for articles.
                                    If Not listDocuments.Contains(Path.Combine(_rssExportDirectory, stNameBomFile).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)) Then
                                        listDocuments.Add(Path.Combine(_rssExportDirectory, stNameBomFile).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension))

                                        'si le fichier d'export est a completer
                                        If _rtcmTaskConfigMng.Configuration.AddToExistingFile = True Then
                                            If System.IO.File.Exists(Path.Combine(_rssExportDirectory, stNameBomFile).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)) Then
                                                'on copie le fichier le fichier pour completer avant modification

                                                If _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.Vault AndAlso Not _rtcmTaskConfigMng.Configuration.UseXSLT Then

                                                    ' A plain copy onto stNamePath is made only in Vault
                                                    ' mode without XSLT, which lets the check just below
                                                    ' reopen it.
                                                    If Not ePDMGatewayStandard.mcmyCAD.CopyTempFileInFolderExport(_riedmVault,
                                                                                                                  Path.Combine(_rssExportDirectory, stNameBomFile).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension),
                                                                                                                  Path.Combine(stTempExportFolder, Path.GetFileName(stNameBomFile)).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)) _
                                                    Then
                                                        ' Thrown inside the BOM Try, so the Catch logs
                                                        ' msg168 with the file and path, and sets the result
                                                        ' False.
                                                        Throw New ApplicationException(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg181"))
                                                    End If

                                                Else
                                                    ' Any other mode uses the "CSV-" prefix, so
                                                    ' stNamePath is not created and a fresh document is
                                                    ' built.
                                                    If Not ePDMGatewayStandard.mcmyCAD.CopyTempFileInFolderExport(_riedmVault,
                                                                                                                 Path.Combine(_rssExportDirectory, stNameBomFile).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension),
                                                                                                                 Path.Combine(stTempExportFolder, "CSV-" & Path.GetFileName(stNameBomFile)).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)) _
                                                    Then
                                                        Throw New ApplicationException(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg181"))
                                                    End If
                                                End If


                                            End If
                                        End If


                                    End If

                                    Dim xmlActionParent As XmlNode
                                    Dim xmlRoot As XmlNode

                                    ' Reopening requires all three settings and an existing temp
                                    ' file. A reopened file keeps its existing action value, and
                                    ' only xmlType is chosen here.
                                    If _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.Vault AndAlso Not _rtcmTaskConfigMng.Configuration.UseXSLT AndAlso
                                        _rtcmTaskConfigMng.Configuration.AddToExistingFile = True AndAlso
                                        System.IO.File.Exists(stNamePath) Then

                                        _alxmlBOMXML = New XmlManagement()
                                        _alxmlBOMXML.OpenFile(stNamePath)
                                        xmlRoot = _alxmlBOMXML.FindNode("EPDM_GATEWAY") 'oDocument
                                        xmlActionParent = _alxmlBOMXML.FindNode(xmlRoot, "EPDM_GATEWAY_ACTION")

                                        If _rtcmTaskConfigMng.Configuration.PartOnly Then
                                            xmlType = TypeXSLT2012.BOMMultiPartOnly
                                        Else
                                            xmlType = TypeXSLT2012.BOMMulti
                                        End If

                                    Else
                                        ' Fresh document: the action value and xmlType both depend
                                        ' on PartOnly, giving Export_BOM_PartOnly_2015 or
                                        ' Export_BOM_Multiniveaux_2015.
                                        _alxmlBOMXML = New XmlManagement("EPDM_GATEWAY", "1.0", "utf-8")
                                        xmlRoot = _alxmlBOMXML.FindNode("EPDM_GATEWAY") 'oDocument
                                        xmlActionParent = _alxmlBOMXML.oXml.CreateNode(XmlNodeType.Element, "EPDM_GATEWAY_ACTION", "")
                                        xmlRoot.AppendChild(xmlActionParent)
                                        _alxmlBOMXML.SetAttributeValue(xmlActionParent, "", "name", "Type")

                                        If _rtcmTaskConfigMng.Configuration.PartOnly Then
                                            _alxmlBOMXML.SetAttributeValue(xmlActionParent, "", "value", "Export_BOM_PartOnly_2015")
                                            xmlType = TypeXSLT2012.BOMMultiPartOnly
                                        Else
                                            _alxmlBOMXML.SetAttributeValue(xmlActionParent, "", "value", "Export_BOM_Multiniveaux_2015")
                                            xmlType = TypeXSLT2012.BOMMulti
                                        End If

                                    End If

                                    Dim _bombrute As XmlNode
                                    ' Every BOM, not only the last one, gets the run date and
                                    ' counter before ToXML. When the loop ends, mybom again points
                                    ' to the last entry, which is the one used in the log message
                                    ' below.
                                    For j As Integer = 0 To _glBoms.Count - 1
                                        mybom = _glBoms(j)
                                        mybom.FileConverter.ForceDate = dtDate
                                        mybom.FileConverter.ValueCounterInterne = GTW_Global.InternalTaskCounter
                                        ' The node is appended without ImportNode, so it must
                                        ' belong to _alxmlBOMXML's document. A node from another
                                        ' document makes AppendChild throw, and the Catch handles
                                        ' it.
                                        _bombrute = mybom.ToXML(_rtcmTaskConfigMng.Configuration.MultiNiveau, strFichier, stconfigOrArticleId, _alxmlBOMXML)
                                        xmlRoot.AppendChild(_bombrute)
                                    Next
                                    ' The old temp file is removed first, because any reopened
                                    ' content is already held in _alxmlBOMXML.
                                    If System.IO.File.Exists(stNamePath) Then
                                        System.IO.File.Delete(stNamePath)
                                    End If
                                    _alxmlBOMXML.Save(stNamePath)
                                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg167", mybom.Epdmfile.Name, stNamePath), False)

                                Catch ex As Exception
                                    Try
                                        ' The log line is wrapped in its own Try, so a failure
                                        ' while formatting it does not stop the exception message
                                        ' from being logged.
                                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg168", mybom.Epdmfile.Name, stNamePath), False)
                                    Catch exxx As Exception
                                    End Try
                                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & ex.Message, False)
                                    GenerateXMLFile = False
                                End Try

                            End If
                            'Fin de la préparation pour le mode multi niveaux
                            If listDocuments.Count = 0 Then
                                ' Nothing was recorded, for example because the last BOM slot held
                                ' Nothing, so only the msg225-1 message is logged.
                                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg225-1"), False)
                            Else
                                For Each strFilePath As String In listDocuments
                                    Try
                                        Dim stCSVfiletemp As String = Path.Combine(stTempExportFolder, Path.GetFileName(strFilePath)).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)
                                        ' Delivers each BOM file with the xmlType chosen above. As
                                        ' with articles, only an exception sets the result False.
                                        ApplyXSLTAndCopyFile(stCSVfiletemp, strFilePath, TaskConfigData.TypeXSLT.BOM, xmlType)

                                    Catch ex As Exception
                                        GenerateXMLFile = False
                                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & "GenerateXMLFile 4926 : ->" & ex.Message, False)
                                    End Try
                                Next
                            End If
                        Else
                            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg225-1"), False)
                        End If
                    Else
                        ' Mono-level layout: the same naming and append steps as the multi-level
                        ' branch, but BOM nodes are gathered under a single TOTAL_BOM element.
                        ' This branch does not set stExportDirectoryTaks.
                        Dim xmlRoot As XmlNode
                        Dim xmlActionParent As XmlNode
                        Dim xmlTotalBom As XmlNode


                        Dim stNameBomFile As String = ""
                        Dim stNamePath As String = ""

                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg169"), False)
                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & vbTab & vbTab & "--------------------------------------------------------------------", False)
                        'selectionne le premier element de la bom
                        If _glBoms.Count <> 0 Then
                            ' Here the empty-list message and delivery sit inside the Nothing
                            ' check, so a Nothing last BOM produces no log line at all.
                            Dim mybom As BOM = _glBoms(_glBoms.Count - 1)
                            'selectionne le premier element de la bom
                            If mybom IsNot Nothing Then
                                Try
                                    mybom.FileConverter.ForceDate = dtDate
                                    mybom.FileConverter.ValueCounterInterne = GTW_Global.InternalTaskCounter

                                    stNameBomFile = Regex.Replace(_rtcmTaskConfigMng.Configuration.BomFileName, "[|]{1}([^|]*)[|]{1}", New MatchEvaluator(AddressOf mybom.FileConverter.matchEvaluatorFunction))

                                    Dim stNameNameImportFile As String = Regex.Replace(_rtcmTaskConfigMng.Configuration.ImportNameXMLBOM, "[|]{1}([^|]*)[|]{1}", New MatchEvaluator(AddressOf mybom.FileConverter.matchEvaluatorFunction))
                                    'on check si le nom de fichier de l'export doit etre modifié
                                    ePDMGatewayStandard.mcIO.IsCorrectFileName(stNameBomFile, "?/<>*""""|", True)
                                    ePDMGatewayStandard.mcIO.IsCorrectFileName(stNameNameImportFile, "?/<>*""""|", True)

                                    If _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.Vault AndAlso _
                                        _rtcmTaskConfigMng.Configuration.ImportUseReponseFile = True Then
                                        'meme structure pour le fichier de retour
                                        If Path.GetFileName(stNameBomFile) = Path.GetFileName(stNameNameImportFile) Then
                                            stNameNameImportFile = Path.GetFileName(stNameBomFile)
                                        End If

                                        If _rtcmTaskConfigMng.Configuration.ImportPathCheckFolder IsNot Nothing Then
                                            listImportFileInfo.Add(New ImportFileInfo() With {.stFileImport = Path.Combine(_rtcmTaskConfigMng.Configuration.ImportPathCheckFolder, stNameNameImportFile).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension), .fileaParent = mybom.FileConverter})
                                        End If
                                    End If

                                    'nom du fichier de generation
                                    Dim strFichier As String = _rtcmTaskConfigMng.Configuration.ArticleIdentifier
                                    'selectionne le premier element de la bom

                                    stNamePath = Path.Combine(stTempExportFolder, Path.GetFileName(stNameBomFile)).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)

                                    If Not listDocuments.Contains(Path.Combine(_rssExportDirectory, stNameBomFile).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)) Then
                                        listDocuments.Add(Path.Combine(_rssExportDirectory, stNameBomFile).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension))

                                        'si le fichier d'export est a completer
                                        If _rtcmTaskConfigMng.Configuration.AddToExistingFile = True Then
                                            If System.IO.File.Exists(Path.Combine(_rssExportDirectory, stNameBomFile).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)) Then
                                                'on copie le fichier le fichier pour completer avant modification

                                                If _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.Vault AndAlso Not _rtcmTaskConfigMng.Configuration.UseXSLT Then
                                                    If Not ePDMGatewayStandard.mcmyCAD.CopyTempFileInFolderExport(_riedmVault,
                                                                                                                  Path.Combine(_rssExportDirectory, stNameBomFile).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension),
                                                                                                                  Path.Combine(stTempExportFolder, Path.GetFileName(stNameBomFile)).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)) _
                                                    Then
                                                        Throw New ApplicationException(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg181"))
                                                    End If
                                                Else
                                                    If Not ePDMGatewayStandard.mcmyCAD.CopyTempFileInFolderExport(_riedmVault,
                                                                                                                 Path.Combine(_rssExportDirectory, stNameBomFile).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension),
                                                                                                                 Path.Combine(stTempExportFolder, "CSV-" & Path.GetFileName(stNameBomFile)).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)) _
                                                    Then
                                                        Throw New ApplicationException(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg181"))
                                                    End If
                                                End If
                                            End If
                                        End If

                                    End If

                                    ' A reopened file must already contain TOTAL_BOM, because the
                                    ' new BOM nodes are appended under the node found here.
                                    If _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.Vault AndAlso Not _rtcmTaskConfigMng.Configuration.UseXSLT AndAlso
                                        _rtcmTaskConfigMng.Configuration.AddToExistingFile = True AndAlso
                                        System.IO.File.Exists(stNamePath) Then

                                        _alxmlBOMXML = New XmlManagement()
                                        _alxmlBOMXML.OpenFile(stNamePath)
                                        xmlRoot = _alxmlBOMXML.FindNode("EPDM_GATEWAY") 'oDocument
                                        xmlActionParent = _alxmlBOMXML.FindNode(xmlRoot, "EPDM_GATEWAY_ACTION")

                                        xmlTotalBom = _alxmlBOMXML.FindNode(xmlRoot, "TOTAL_BOM")

                                    Else
                                        _alxmlBOMXML = New XmlManagement("EPDM_GATEWAY", "1.0", "utf-8")
                                        xmlRoot = _alxmlBOMXML.FindNode("EPDM_GATEWAY") 'oDocument
                                        xmlActionParent = _alxmlBOMXML.oXml.CreateNode(XmlNodeType.Element, "EPDM_GATEWAY_ACTION", "")
                                        xmlRoot.AppendChild(xmlActionParent)
                                        _alxmlBOMXML.SetAttributeValue(xmlActionParent, "", "name", "Type")
                                        ' A fresh mono-level document always carries the
                                        ' Export_BOM_Mononiveau_2015 action value, followed by an
                                        ' empty TOTAL_BOM container.
                                        _alxmlBOMXML.SetAttributeValue(xmlActionParent, "", "value", "Export_BOM_Mononiveau_2015")

                                        xmlTotalBom = _alxmlBOMXML.oXml.CreateNode(XmlNodeType.Element, "TOTAL_BOM", "")

                                        xmlRoot.AppendChild(xmlTotalBom)
                                    End If

                                    Dim _bombrute As XmlNode
                                    ' Each BOM gets the counter and date before ToXML, and its
                                    ' node is appended under TOTAL_BOM rather than the root.
                                    ' MultiNiveau is passed even though it is False in this
                                    ' branch.
                                    For j As Integer = 0 To _glBoms.Count - 1
                                        mybom = _glBoms(j)
                                        mybom.FileConverter.ValueCounterInterne = GTW_Global.InternalTaskCounter
                                        mybom.FileConverter.ForceDate = dtDate
                                        _bombrute = mybom.ToXML(_rtcmTaskConfigMng.Configuration.MultiNiveau, strFichier, stconfigOrArticleId, _alxmlBOMXML)
                                        xmlTotalBom.AppendChild(_bombrute)
                                    Next

                                    ' Deleting before saving mirrors the multi-level branch, so
                                    ' the saved file contains only the document held in memory.
                                    If System.IO.File.Exists(stNamePath) Then
                                        System.IO.File.Delete(stNamePath)
                                    End If

                                    _alxmlBOMXML.Save(stNamePath)
                                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg167", mybom.Epdmfile.Name, stNamePath), False)

                                Catch ex As Exception
                                    Try
                                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg168", mybom.Epdmfile.Name, stNamePath), False)
                                    Catch exxx As Exception
                                    End Try
                                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & ex.Message, False)
                                    GenerateXMLFile = False
                                End Try

                                ' Delivery is attempted even if building the file failed above,
                                ' because the final path was recorded before the failure.
                                If listDocuments.Count = 0 Then
                                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg225-1"), False)
                                Else
                                    For Each strFilePath As String In listDocuments
                                        Try
                                            Dim stCSVfiletemp As String = Path.Combine(stTempExportFolder, Path.GetFileName(strFilePath)).AddOnlyKnownExtension(".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)
                                            ' Only this branch checks the returned Boolean, so a
                                            ' False return from delivery also fails the run.
                                            If ApplyXSLTAndCopyFile(stCSVfiletemp, strFilePath, TaskConfigData.TypeXSLT.BOM, TypeXSLT2012.BOMMono) = False Then
                                                GenerateXMLFile = False
                                            End If
                                        Catch ex As Exception
                                            GenerateXMLFile = False
                                            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & "GenerateXMLFile 5060 : ->" & ex.Message, False)
                                        End Try
                                    Next
                                End If
                            End If
                        Else
                            ' No BOMs were collected, so only the msg225-1 message is logged.
                            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg225-1"), False)
                        End If
                    End If
                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & vbTab & vbTab & "--------------------------------------------------------------------", False)

                    ' The BOM response check mirrors the article one. On failure LastErrorMessage
                    ' is set and the function exits at once without a log line, which skips
                    ' StartExe.
                    If _rtcmTaskConfigMng.Configuration.ImportNameXMLBOM <> "" Then
                        Dim stImportXSLTBOM As String = ""
                        If _rtcmTaskConfigMng.Configuration.ImportUseXSLTBOM = True Then
                            stImportXSLTBOM = _rtcmTaskConfigMng.Configuration.ImportPathXSLTBOM
                        End If
                        If Check_Import(listImportFileInfo, stImportXSLTBOM) = True Then
                        Else
                            LastErrorMessage = ePDMGatewayStandard.mcmyCAD.Traduction2("msg099")
                            GenerateXMLFile = False
                            Exit Function
                        End If
                    End If
                Else
                    ' An empty BomFileName turns off the BOM export, and only the msg170 log line
                    ' is written.
                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg170"), False)
                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & vbTab & vbTab & "--------------------------------------------------------------------", False)
                End If
            Catch ex As Exception
                ' An unexpected failure in the BOM section ends the call here, so StartExe is not
                ' run.
                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg171"), False)
                ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)
                GenerateXMLFile = False
                Exit Function
            End Try

            ' Runs after both sections even if earlier steps set the result False, as long as no
            ' early exit occurred. It receives the first export subdirectory that was recorded.
            If SharedFunction.StartExe(_rtcmTaskConfigMng, ePDMGatewayStandard, stExportDirectoryTaks) = False Then
                GenerateXMLFile = False
            End If

            Return GenerateXMLFile

        Catch ex As Exception
            ' Catches failures outside the section handlers, such as CreateFolder or the
            ' de-duplication step.
            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg172"), False)
            ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)
            GenerateXMLFile = False
            Exit Function
        Finally
            ' Runs on every exit, including the early Exit Function paths. A False result with no
            ' more specific message already set gets the generic msg149 text.
            DeleteTempFolder(stTempExportFolder)
            If GenerateXMLFile = False AndAlso LastErrorMessage = "" Then
                LastErrorMessage = ePDMGatewayStandard.mcmyCAD.Traduction2("msg149")
            End If
        End Try
    End Function
#End Region

End Class
