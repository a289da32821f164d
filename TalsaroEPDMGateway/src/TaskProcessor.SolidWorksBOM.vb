' Exports the bill of materials of a SolidWorks file from the vault, either as a CSV file or as a
' pair of XML documents (articles and BOM). Each export expands configured file-name templates by
' replacing |token| segments through a FieldConverter2 built on the assembly. It builds its output
' in a fresh temp folder, first seeding that folder with the existing export when new content is
' to be appended. The CSV result is then copied to the export directory, while the XML results are
' transformed and then copied. The XML export also registers expected response files and checks
' them with Check_Import. AddHeaderBOMSW builds the BOM_SW header node, whose BOM_ITEMS_LIST child
' receives the BOM lines.
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library
Imports System.IO
Imports System.Collections.Generic
Imports System.Xml
Imports System.Text.RegularExpressions
Imports System.Data.OleDb
Imports EPDM.Interop.epdm

Partial Friend Class TaskProcessor

#Region "Solid Works BOM"

    ''' <summary>
    ''' Returns True on success, and also when no BOM table is found unless
    ''' SOLIDWORKSBOMErrorIfnoBOM is set. It returns False on other failures; the BOM-export and
    ''' write-failure branches also set LastErrorMessage. stSeparateur is the CSV field separator
    ''' and also ends each header line.
    ''' </summary>
    Public Function SW_GenerateCSVFileBOM(ByVal stPathDraw As String, ByVal epdmFileAsm As IEdmFile5, ByVal epdmFolderAsm As IEdmFolder5, ByVal stSeparateur As String) As Boolean
        Dim bExecute As Boolean
        Dim fcFieldConverter As FieldConverter2
        Dim stArticlePath As String
        Dim sFullPath As String
        Dim stDefaultHeader As String = ""
        Dim stBOMContent As String = ""
        ' Holds destination paths (export directory plus expanded name plus .csv) whose temp copy
        ' is copied back at the end; the same string form is used for the Contains check and for
        ' the copy loop.
        Dim stLastArticlePathDone As New List(Of String)
        Dim nResultBOM As Integer

        ' A per-call folder named from the current tick count, so successive runs don't share
        ' files. Finally removes it on every exit, including an early Return.
        Dim stTempDirectory As String = System.IO.Path.Combine(System.IO.Path.GetTempPath, "EpdmGatewayExport" & DateTime.Now.Ticks.ToString)
        ' A single timestamp is handed to the field converter, so every date token in this export
        ' resolves to the same moment.
        Dim nDateGetFile As Date = DateTime.Now

        CreateFolder(stTempDirectory)

        bExecute = True
        Try
            fcFieldConverter = New FieldConverter2(epdmFileAsm, epdmFolderAsm, "", SQLConnection, ePDMGatewayStandard, True, nDateGetFile)

            ' Each |name| segment of the configured BOM file name is handed to
            ' matchEvaluatorFunction and replaced by its result; for example, "BOM_|Number|" keeps
            ' "BOM_" and swaps out "|Number|". If the expanded name is empty, nothing is written
            ' and the function returns True.
            stArticlePath = Regex.Replace(_rtcmTaskConfigMng.Configuration.BomFileName, "[|]{1}([^|]*)[|]{1}", AddressOf fcFieldConverter.matchEvaluatorFunction)

            If stArticlePath <> "" Then
                ' Only the file name goes into the temp folder; any subfolders in the expanded
                ' name apply only to the destination under _rssExportDirectory.
                sFullPath = Path.Combine(stTempDirectory, Path.GetFileName(stArticlePath))
                sFullPath = AddOnlyKnownExtension(sFullPath, ".csv", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)

                If Not stLastArticlePathDone.Contains(AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, stArticlePath), ".csv", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)) Then
                    stLastArticlePathDone.Add(AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, stArticlePath), ".csv", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension))

                    ' In append mode the current export file is first copied into the temp folder,
                    ' so that the write below finds it and appends to it instead of starting a new
                    ' file with a header.
                    If _rtcmTaskConfigMng.Configuration.AddToExistingFile Then
                        If File.Exists(AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, stArticlePath), ".csv", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)) Then
                            ' A failed copy throws to the outer Catch, which logs the error and
                            ' makes the function return False.
                            If Not ePDMGatewayStandard.mcmyCAD.CopyTempFileInFolderExport(_riedmVault, AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, stArticlePath), ".csv", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension), AddOnlyKnownExtension(Path.Combine(stTempDirectory, Path.GetFileName(stArticlePath)), ".csv", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)) Then
                                Throw New ApplicationException(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg181") & AddOnlyKnownExtension(Path.Combine(stTempDirectory, Path.GetFileName(stArticlePath)), ".csv", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension))
                            End If
                        End If
                    End If
                End If

                ' Two header lines, each ending with the separator; they are written only when a
                ' new file is started.
                stDefaultHeader = "PDM Gateway - Type " & stSeparateur
                stDefaultHeader &= Environment.NewLine
                stDefaultHeader &= "Export_BOM-SW_Liens " & stSeparateur

                'Appel de la fonction BOM
                If Not SW_ExportBomTableCSV(stPathDraw, stBOMContent, stSeparateur, nResultBOM) Then
                    ' A result code of 0 is treated as "no BOM in the drawing", which is an error
                    ' only if SOLIDWORKSBOMErrorIfnoBOM is set; any other code is an export
                    ' failure. Returning here skips the copy to the export folder.
                    If nResultBOM = 0 Then
                        If _rtcmTaskConfigMng.Configuration.SOLIDWORKSBOMErrorIfnoBOM = True Then
                            bExecute = False
                        Else
                            bExecute = True
                        End If
                    Else
                        LastErrorMessage = ePDMGatewayStandard.mcmyCAD.Traduction2("msg088")
                        bExecute = False
                    End If
                    Return bExecute
                Else
                    Try
                        If _rtcmTaskConfigMng.Configuration.AddToExistingFile Then
                            ' The temp file exists here only when the existing export was copied
                            ' in above, so appended content gets no second header.
                            If File.Exists(sFullPath) Then
                                File.AppendAllText(sFullPath, stBOMContent, GetFomatCSV())
                            Else
                                File.WriteAllText(sFullPath, stDefaultHeader & vbNewLine & stBOMContent, GetFomatCSV())
                            End If
                        Else
                            ' In overwrite mode any earlier temp file is replaced and the header
                            ' is always written.
                            If File.Exists(sFullPath) Then File.Delete(sFullPath)
                            File.WriteAllText(sFullPath, stDefaultHeader & vbNewLine & stBOMContent, GetFomatCSV())
                        End If

                    Catch ex As Exception
                        ePDMGatewayStandard.myCAD_WriteInLog("Error in GenerateCSVFileBOM-SW - Article", False)
                        ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
                        bExecute = False
                        LastErrorMessage = ePDMGatewayStandard.mcmyCAD.Traduction2("msg089")
                    End Try
                End If
            End If

            ' Copies each finished temp file back to its destination path; the temp name is
            ' rebuilt from the destination's file name, in the same way as sFullPath.
            stLastArticlePathDone.ForEach(Sub(s As String)
                                              ePDMGatewayStandard.mcmyCAD.CopyTempFileInFolderExport(_riedmVault, Path.Combine(stTempDirectory, Path.GetFileName(s)), s)
                                          End Sub)

        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in GenerateCSVFileBOMSW", False)
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            bExecute = False
        Finally
            ' Finally also runs after every Return above, so the temp folder is deleted before the
            ' function exits.
            Try
                stLastArticlePathDone.Clear()
            Catch ex As Exception
            End Try
            DeleteTempFolder(stTempDirectory)
        End Try

        Return bExecute
    End Function

    ''' <summary>
    ''' Produces two XML exports, an article file and a BOM file, from one SolidWorks BOM table,
    ''' using the shared documents _alxmlARTICLEXML and _alxmlBOMXML. An output is skipped when its
    ''' expanded name is empty. A missing BOM follows the same rule as in the CSV variant, and any
    ''' failure that has no message gets msg100 in Finally.
    ''' </summary>
    Public Function SW_GenerateXMLFileBOM(ByVal stPathDraw As String, ByVal epdmFileAsm As IEdmFile5, ByVal epdmFolderAsm As IEdmFolder5) As Boolean

        Dim bExecute As Boolean
        Dim fcFieldConverter As FieldConverter2
        Dim sTempDirectory As String = System.IO.Path.Combine(System.IO.Path.GetTempPath, "PDMGatewayExport" & DateTime.Now.Ticks.ToString)

        Dim stLastArticlePathDone As New List(Of String)
        Dim stLastBomPathDone As New List(Of String)

        Dim sFullArticlePath As String
        Dim sFullBOMPath As String
        Dim stArticlePath As String, stBOMPath As String
        Dim stArticleXMLStruct As String, stBOMXMLStruct As String

        ' Expected response files to be checked after the export, each paired with the converter
        ' that built its name.
        Dim slastfile As New List(Of ImportFileInfo)

        Dim REGISTER_FILE_CREATE_TIME As String = String.Format("[{0}]", Regex.Escape(New String(System.IO.Path.GetInvalidFileNameChars())))

        Dim nDateGetFile As Date
        nDateGetFile = DateTime.Now

        bExecute = True
        Try
            CreateFolder(sTempDirectory)

            '--------------------- Create the name of the XML file ---------------------------------------------

            Try
                fcFieldConverter = New FieldConverter2(epdmFileAsm, epdmFolderAsm, "", SQLConnection, ePDMGatewayStandard, True, nDateGetFile)

                ' Four templates are expanded with the same converter: the two output names and
                ' the two expected import response names.
                stArticlePath = Regex.Replace(_rtcmTaskConfigMng.Configuration.ArticleFileName, "[|]{1}([^|]*)[|]{1}", AddressOf fcFieldConverter.matchEvaluatorFunction)
                stBOMPath = Regex.Replace(_rtcmTaskConfigMng.Configuration.BomFileName, "[|]{1}([^|]*)[|]{1}", AddressOf fcFieldConverter.matchEvaluatorFunction)

                stArticleXMLStruct = Regex.Replace(_rtcmTaskConfigMng.Configuration.ImportNameXMLArticle, "[|]{1}([^|]*)[|]{1}", AddressOf fcFieldConverter.matchEvaluatorFunction)
                stBOMXMLStruct = Regex.Replace(_rtcmTaskConfigMng.Configuration.ImportNameXMLBOM, "[|]{1}([^|]*)[|]{1}", AddressOf fcFieldConverter.matchEvaluatorFunction)

                ' With response files enabled, if the expanded response name has the same file
                ' name as the article output, only that file name is kept, so the expected
                ' response sits directly in ImportPathCheckFolder. The entry is registered only
                ' when a check folder is configured and an article file is produced.
                If _rtcmTaskConfigMng.Configuration.ImportUseReponseFile Then
                    If Path.GetFileName(stArticlePath) = Path.GetFileName(stArticleXMLStruct) Then stArticleXMLStruct = Path.GetFileName(stArticlePath)
                    If Not _rtcmTaskConfigMng.Configuration.ImportPathCheckFolder Is Nothing AndAlso Not String.IsNullOrEmpty(stArticlePath) Then slastfile.Add(New ImportFileInfo With {.stFileImport = AddOnlyKnownExtension(Path.Combine(_rtcmTaskConfigMng.Configuration.ImportPathCheckFolder, stArticleXMLStruct), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension), .fileaParent = fcFieldConverter})
                End If

                ' Same registration for the BOM response file.
                If _rtcmTaskConfigMng.Configuration.ImportUseReponseFile Then
                    If Path.GetFileName(stBOMPath) = Path.GetFileName(stBOMXMLStruct) Then stBOMXMLStruct = Path.GetFileName(stBOMPath)
                    If Not _rtcmTaskConfigMng.Configuration.ImportPathCheckFolder Is Nothing AndAlso Not String.IsNullOrEmpty(stBOMPath) Then slastfile.Add(New ImportFileInfo With {.stFileImport = AddOnlyKnownExtension(Path.Combine(_rtcmTaskConfigMng.Configuration.ImportPathCheckFolder, stBOMXMLStruct), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension), .fileaParent = fcFieldConverter})
                End If

                ' Temp path for the BOM document; it is computed even when stBOMPath is empty, in
                ' which case the document is built but never saved.
                sFullBOMPath = AddOnlyKnownExtension(Path.Combine(sTempDirectory, Path.GetFileName(stBOMPath)), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)
                If stBOMPath <> "" Then
                    If Not stLastBomPathDone.Contains(AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, stBOMPath), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)) Then
                        stLastBomPathDone.Add(AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, stBOMPath), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension))

                        If _rtcmTaskConfigMng.Configuration.AddToExistingFile AndAlso File.Exists(stLastBomPathDone.Last) Then
                            ' Last is the destination just added. A failed copy throws to the
                            ' inner Catch, which logs msg096 and clears bExecute; the import
                            ' checks below still run.
                            If Not ePDMGatewayStandard.mcmyCAD.CopyTempFileInFolderExport(_riedmVault, stLastBomPathDone.Last, sFullBOMPath) Then
                                Throw New ApplicationException(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg181") & sFullBOMPath)
                            End If
                        End If
                    End If
                End If

                sFullArticlePath = AddOnlyKnownExtension(Path.Combine(sTempDirectory, Path.GetFileName(stArticlePath)), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)
                If stArticlePath <> "" Then
                    If Not stLastArticlePathDone.Contains(AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, stArticlePath), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)) Then
                        stLastArticlePathDone.Add(AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, stArticlePath), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension))

                        If _rtcmTaskConfigMng.Configuration.AddToExistingFile Then
                            If File.Exists(AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, stArticlePath), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)) Then
                                If Not ePDMGatewayStandard.mcmyCAD.CopyTempFileInFolderExport(_riedmVault, AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, stArticlePath), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension), AddOnlyKnownExtension(Path.Combine(sTempDirectory, Path.GetFileName(stArticlePath)), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)) Then
                                    Throw New ApplicationException(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg181") & sFullArticlePath)
                                End If
                            End If
                        End If
                    End If
                End If

                ' Both document roots are created from the temp paths, after any existing export
                ' has been copied there.
                Dim newNodeArticleSW As XmlNode = SW_CreateXMLArticle(sFullArticlePath)
                Dim newNodeBomSW As XmlNode = SW_CreateXMLBOM(sFullBOMPath)

                Dim nResultBom As Integer
                ' SW_ExportBomTableXML fills both documents from the BOM table in stPathDraw. A
                ' result code of 0 means no BOM was found and follows the
                ' SOLIDWORKSBOMErrorIfnoBOM setting; other codes fail with msg090. This early
                ' Return skips saving and the import checks.
                If Not SW_ExportBomTableXML(fcFieldConverter, stPathDraw, _alxmlARTICLEXML, newNodeArticleSW, _alxmlBOMXML, newNodeBomSW, nResultBom) Then
                    If nResultBom = 0 Then
                        If _rtcmTaskConfigMng.Configuration.SOLIDWORKSBOMErrorIfnoBOM = True Then
                            bExecute = False
                        Else
                            bExecute = True
                        End If
                    Else
                        LastErrorMessage = ePDMGatewayStandard.mcmyCAD.Traduction2("msg090")
                        bExecute = False
                    End If
                    Return bExecute
                End If

                ' Each save has its own Try, so a failed article save still lets the BOM save and
                ' the copies run; the failure only clears bExecute.
                Try
                    If stArticlePath <> "" Then
                        If File.Exists(sFullArticlePath) Then File.Delete(sFullArticlePath)
                        _alxmlARTICLEXML.Save(sFullArticlePath)
                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg091") & sFullArticlePath & "'", False)
                    End If
                Catch ex As Exception
                    Try
                        LastErrorMessage = ePDMGatewayStandard.mcmyCAD.Traduction2("msg092")
                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg093") & sFullArticlePath & "'", False)
                    Catch
                    End Try
                    ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)
                    bExecute = False
                End Try

                Try
                    If stBOMPath <> "" Then
                        If File.Exists(sFullBOMPath) Then File.Delete(sFullBOMPath)
                        _alxmlBOMXML.Save(sFullBOMPath)
                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg093") & sFullBOMPath & "'", False)
                    End If
                Catch ex As Exception
                    Try
                        LastErrorMessage = ePDMGatewayStandard.mcmyCAD.Traduction2("msg094")
                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg095") & sFullBOMPath & "'", False)
                    Catch
                    End Try
                    ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)
                    bExecute = False
                End Try

                ' Each saved temp file is passed through the article or BOM XSLT and copied to its
                ' destination. A failure marks the run as failed, but the remaining files are
                ' still processed.
                For Each item In stLastArticlePathDone
                    Try
                        ApplyXSLTAndCopyFile(AddOnlyKnownExtension(Path.Combine(sTempDirectory, Path.GetFileName(item)), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension), item, TaskConfigData.TypeXSLT.ArticleGlobal, TypeXSLT2012.None)
                    Catch ex As Exception
                        bExecute = False
                    End Try
                Next

                For Each item In stLastBomPathDone
                    Try
                        ApplyXSLTAndCopyFile(AddOnlyKnownExtension(Path.Combine(sTempDirectory, Path.GetFileName(item)), ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension), item, TaskConfigData.TypeXSLT.BOM, TypeXSLT2012.None)
                    Catch ex As Exception
                        bExecute = False
                    End Try
                Next

            Catch ex As Exception
                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg096") & ex.Message, False)
                bExecute = False
            End Try

            ' The import checks run even if the inner block failed. Check_Import receives the
            ' whole slastfile list, with both article and BOM entries. It also gets the article or
            ' BOM XSLT path when that option is on, otherwise an empty path.
            If _rtcmTaskConfigMng.Configuration.ImportNameXMLArticle <> "" Then
                Dim stImportPath As String = ""
                If _rtcmTaskConfigMng.Configuration.ImportUseXSLTArt Then
                    stImportPath = _rtcmTaskConfigMng.Configuration.ImportPathXSLTArt
                End If

                ' A failed article import check returns at once, so the BOM check does not run.
                If Check_Import(slastfile, stImportPath) = False Then
                    LastErrorMessage = ePDMGatewayStandard.mcmyCAD.Traduction2("msg097")
                    ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg098"), False)
                    bExecute = False
                    Return bExecute
                End If

            End If
            If _rtcmTaskConfigMng.Configuration.ImportNameXMLBOM <> "" Then

                Dim stImportPath As String = ""
                If _rtcmTaskConfigMng.Configuration.ImportUseXSLTBOM Then
                    stImportPath = _rtcmTaskConfigMng.Configuration.ImportPathXSLTBOM
                End If

                If Check_Import(slastfile, stImportPath) = False Then
                    LastErrorMessage = ePDMGatewayStandard.mcmyCAD.Traduction2("msg099")
                    bExecute = False
                End If
            End If

        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg094"), False)
            ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)
            bExecute = False
        Finally
            DeleteTempFolder(sTempDirectory)
            ' Ensures a message for every failing path that did not set one, such as a missing BOM
            ' with SOLIDWORKSBOMErrorIfnoBOM on.
            If bExecute = False AndAlso LastErrorMessage = "" Then
                LastErrorMessage = ePDMGatewayStandard.mcmyCAD.Traduction2("msg100")
            End If
        End Try

        Return bExecute
    End Function

#Region "BOM Create Header"

    ''' <summary>
    ''' Builds a BOM_SW element carrying name and file attributes and an empty BOM_ITEMS_LIST child.
    ''' It appends BOM_SW to sxmlBOMRootNode and returns BOM_ITEMS_LIST for the caller to fill.
    ''' Header variables are added only when ExportSWParent is set and a parent converter can be
    ''' found.
    ''' </summary>
    Private Function AddHeaderBOMSW(ByVal sNameBomParent As String,
                                    ByVal fcFieldConverter As FieldConverter2,
                                    ByVal sxmlArticleRootNode As XmlNode,
                                    ByVal sxmlBOMRootNode As XmlNode,
                                    ByVal nameBom As String) As XmlNode

        Dim RealParentFieldConverter As FieldConverter2 = Nothing

        ' Name of the file behind the given converter; it becomes the file attribute and decides
        ' whether the file is itself an assembly.
        Dim SolidWorksFileName As String = fcFieldConverter._iedmFile.Name
        Dim sBOM_SW As XmlNode
        Dim sBom_Items_List As XmlNode

        ' Without ExportSWParent the header carries only the two attributes and no variables.
        If Not _rtcmTaskConfigMng.Configuration.ExportSWParent Then
            Dim sBOM_SWIdetifier As String = "BOM_SW"

            AddHeaderBOMSW = _alxmlBOMXML.oXml.CreateNode(XmlNodeType.Element, sBOM_SWIdetifier, "")

            _alxmlBOMXML.SetAttributeValue(AddHeaderBOMSW, "", "name", nameBom)
            _alxmlBOMXML.SetAttributeValue(AddHeaderBOMSW, "", "file", SolidWorksFileName)

            sBom_Items_List = _alxmlBOMXML.oXml.CreateNode(XmlNodeType.Element, "BOM_ITEMS_LIST", "")
            AddHeaderBOMSW.AppendChild(sBom_Items_List)

            sxmlBOMRootNode.AppendChild(AddHeaderBOMSW)
            Return sBom_Items_List
        End If

        ' The given converter is used directly when drawing variables are wanted or when the file
        ' is already an assembly. Otherwise the variables come from an assembly referenced by this
        ' file.
        If _rtcmTaskConfigMng.Configuration.UseDrawingSWVariables Or System.IO.Path.GetExtension(SolidWorksFileName).ToLower = ".sldasm" Then
            RealParentFieldConverter = fcFieldConverter
        Else
            Dim sParentFile As IEdmFile5 = Nothing
            Dim sParentFolder As IEdmFolder5 = Nothing

            ' Reference tree of the file, rooted at its parent folder ID.
            Dim d = fcFieldConverter._iedmFile.GetReferenceTree(fcFieldConverter._iedmParentFolder.ID, 0)

            Dim currentRef As IEdmReference5
            ' Only add those that are referenced by this file
            Dim pos = d.GetFirstChildPosition(0, True, True, 0)


            ' Each .sldasm reference replaces the candidate, and the loop stops at the one whose
            ' file name equals sNameBomParent, ignoring case. With no match the last assembly
            ' found is kept; with no assembly at all, no variables are written.
            Do Until pos.IsNull
                currentRef = d.GetNextChild(pos)
                If System.IO.Path.GetExtension(currentRef.FoundPath).ToLower = ".sldasm" Then
                    sParentFile = currentRef.File
                    sParentFolder = currentRef.Folder

                    If System.IO.Path.GetFileName(currentRef.FoundPath).ToLower = sNameBomParent.ToLower Then
                        Exit Do
                    End If

                End If

            Loop

            If Not sParentFile Is Nothing Then
                ' The new converter reuses ForceDate, so the parent's tokens resolve with the same
                ' date as the rest of the export.
                RealParentFieldConverter = New FieldConverter2(sParentFile, sParentFolder, "", SQLConnection, ePDMGatewayStandard, True, fcFieldConverter.ForceDate)
            End If

        End If

        Dim node_BOM_SW As XmlNode = Nothing
        sBOM_SW = _alxmlBOMXML.oXml.CreateNode(XmlNodeType.Element, "BOM_SW", "")
        If Not RealParentFieldConverter Is Nothing Then
            For Each varExport As TaskConfigData.ExportData In _rtcmTaskConfigMng.Configuration.BOMHeaderSWVariables
                ' A value containing pipes is a template and is expanded as it is. A bare name is
                ' wrapped in pipes so the whole value is one token: Description becomes
                ' |Description| and is replaced by the converter's result. Each variable is
                ' written to both the BOM header and the article-side node.
                If varExport.EPDMVar.Contains("|") Then
                    AddArticleSWInXML(_alxmlBOMXML, sBOM_SW, varExport.ERPField, Regex.Replace(varExport.EPDMVar, "[|]{1}([^|]*)[|]{1}", AddressOf RealParentFieldConverter.matchEvaluatorFunction))
                    AddArticleSWInXML(_alxmlARTICLEXML, node_BOM_SW, varExport.ERPField, Regex.Replace(varExport.EPDMVar, "[|]{1}([^|]*)[|]{1}", AddressOf RealParentFieldConverter.matchEvaluatorFunction))
                Else
                    AddArticleSWInXML(_alxmlBOMXML, sBOM_SW, varExport.ERPField, Regex.Replace("|" & varExport.EPDMVar & "|", "[|]{1}([^|]*)[|]{1}", AddressOf RealParentFieldConverter.matchEvaluatorFunction))
                    AddArticleSWInXML(_alxmlARTICLEXML, node_BOM_SW, varExport.ERPField, Regex.Replace("|" & varExport.EPDMVar & "|", "[|]{1}([^|]*)[|]{1}", AddressOf RealParentFieldConverter.matchEvaluatorFunction))
                End If

            Next
        End If

        ' The article-side node is attached to the article root only if it is not Nothing after
        ' the loop.
        If node_BOM_SW IsNot Nothing Then sxmlArticleRootNode.AppendChild(node_BOM_SW)

        ' The items list is created in the BOM document and nested under BOM_SW before BOM_SW
        ' itself is attached to the root.
        sBom_Items_List = _alxmlBOMXML.oXml.CreateNode(XmlNodeType.Element, "BOM_ITEMS_LIST", "")
        sBOM_SW.AppendChild(sBom_Items_List)

        AddHeaderBOMSW = sBOM_SW
        _alxmlBOMXML.SetAttributeValue(AddHeaderBOMSW, "", "name", nameBom)
        _alxmlBOMXML.SetAttributeValue(AddHeaderBOMSW, "", "file", SolidWorksFileName)

        sxmlBOMRootNode.AppendChild(AddHeaderBOMSW)
        Return sBom_Items_List
    End Function

#End Region

#End Region

End Class
