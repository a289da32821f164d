' Builds the article and bill-of-materials CSV exchange files for an export task and applies XSLT
' stylesheets to exported XML. GenerateCSVClipper writes each CSV into a new temporary folder,
' copies the results to the export directory, and then deletes the temporary folder. Row values
' and file names are resolved through a FieldConverter2 built from a vault file, its parent folder
' and its configuration, and |...| placeholders in configured names are replaced by that
' converter's match evaluator. ApplyTransformationXSLT2012 extracts an embedded stylesheet to disk
' and applies it to a node or a document. ApplyTransformationXSLT runs the task's configured
' stylesheet list, filtered by document type and article class, and returns the extra files it
' created.
Imports System.IO
Imports System.Security

Imports EPDM.Interop.epdm

Imports System.Xml
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports ePDMGatewayStandard2014.Talsaro.EPDM
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library

Partial Friend Class TaskProcessor

    ''' <summary>
    ''' Returns True only if neither the article section nor the BOM section failed. The two
    ''' sections sit in separate Try blocks, so a failure while exporting articles is logged and
    ''' recorded in boSucces, but the BOM file is still attempted. stSeparateur is added after every
    ''' header field, so headers end with a separator. For example, fields A and B with ";" give
    ''' "A;B;".
    ''' </summary>
    Private Function GenerateCSVClipper(ByVal _glArticles As List(Of Library.Article), ByVal stSeparateur As String) As Boolean
        Dim boSucces As Boolean
        Dim EpdmBom As Library.BOM = Nothing
        Dim glHeadLine As New List(Of String)
        Dim glLine As New List(Of String)
        Dim lsBlackList As New List(Of String)
        Dim EpdmFile As IEdmFile5
        Dim ParentEpdmFolder As IEdmFolder5
        Dim stFileResult As String
        ' The tick count makes the folder name unique for each call, so two exports never share a
        ' working folder.
        Dim stTempExportFolder As String = Path.Combine(IO.Path.GetTempPath, "EpdmGatewayExport" & Date.Now.Ticks.ToString)
        Dim dtStartTask As Date
        Dim stHeaderLine As String
        Dim stFieldValue As String
        Dim EpdmArticles As Library.Article = Nothing
        Dim stFileName As String
        Dim convert As Library.FieldConverter2
        Dim stFileResultDestination As String
        Dim lsFichierResultat As New List(Of String)
        Dim StrArticlePath As String

        ' A single start time is captured here and passed to every FieldConverter2 below, so all
        ' converters in this export use the same timestamp.
        dtStartTask = Date.Now
        stHeaderLine = ""
        boSucces = True
        ''Création du dossier temporaire pour stocker les fichiers à uploader
        CreateFolder(stTempExportFolder)
        Try
            ' An empty ArticleFileName turns off the article export and only logs that fact. An
            ' empty article list writes nothing at all.
            If _rtcmTaskConfigMng.Configuration.ArticleFileName <> "" Then
                If _glArticles.Count <> 0 Then
                    stFieldValue = ""
                    ' The converter used to resolve the file name is built from the last BOM when
                    ' any BOM exists, and otherwise from the last article. Placeholders in
                    ' ArticleFileName are therefore filled from that one file, not from each
                    ' article.
                    If _glBoms.Count <> 0 Then
                        EpdmFile = _glBoms.Item(_glBoms.Count - 1).Epdmfile
                        ParentEpdmFolder = _glBoms.Item(_glBoms.Count - 1).EpdmParentFolder
                        convert = New Library.FieldConverter2(EpdmFile, ParentEpdmFolder, _glBoms.Item(_glBoms.Count - 1).Configuration, Me.SQLConnection, ePDMGatewayStandard, blConfigOrCustomProperty, dtStartTask, -1, False)
                        convert.ValueCounterInterne = GTW_Global.InternalTaskCounter
                    Else
                        EpdmFile = _glArticles.Item(_glArticles.Count - 1).Epdmfile
                        ParentEpdmFolder = _glArticles.Item(_glArticles.Count - 1).EpdmParentFolder
                        convert = New Library.FieldConverter2(EpdmFile, ParentEpdmFolder, _glArticles.Item(_glArticles.Count - 1).InfoConfiguration, Me.SQLConnection, ePDMGatewayStandard, blConfigOrCustomProperty, dtStartTask, -1, False)
                        convert.ValueCounterInterne = GTW_Global.InternalTaskCounter
                    End If
                    ' The pattern matches text enclosed between two pipes. For "Export_|Ref|", the
                    ' match "|Ref|" is passed to convert.matchEvaluatorFunction and replaced by
                    ' its return value, while the text outside the pipes stays as it is.
                    stFileName = Regex.Replace(_rtcmTaskConfigMng.Configuration.ArticleFileName, "[|]{1}([^|]*)[|]{1}", AddressOf convert.matchEvaluatorFunction)
                    stFileResultDestination = _rtcmTaskConfigMng.Configuration.PDFName
                    ' Path.GetFileName drops any directory part of the resolved name, so the
                    ' working file always sits directly in the temporary folder.
                    stFileResult = Path.Combine(stTempExportFolder, Path.GetFileName(stFileName))
                    Dim stFileArticle As String = Tools.AddOnlyKnownExtension(stFileResult, ".csv", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)
                    ''Verification si le Csv n'existe pas déjà dans lsFichierResultat
                    If Not lsFichierResultat.Contains(Tools.AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, stFileName), ".csv", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)) Then
                        ' lsFichierResultat holds the final export paths. At the end of the
                        ' section, each path receives the temporary file with the same file name.
                        ' The Contains check keeps a destination from being listed twice.
                        lsFichierResultat.Add(Tools.AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, stFileName), ".csv", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension))

                        ''Si le fichier Csv existe déjà -> On stock ce fichier dans "Temp"
                        If _rtcmTaskConfigMng.Configuration.AddToExistingFile = True Then
                            ' With AddToExistingFile set, an existing export file is copied into
                            ' the temporary folder under the same name, using
                            ' CopyTempFileInFolderExport(vault, source, destination).
                            If IO.File.Exists(Tools.AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, stFileName), ".csv", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)) Then
                                ePDMGatewayStandard.mcmyCAD.CopyTempFileInFolderExport(_riedmVault, Tools.AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, stFileName), ".csv", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension), Tools.AddOnlyKnownExtension(Path.Combine(stTempExportFolder, Path.GetFileName(stFileName)), ".csv", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension))
                            End If
                        End If
                    End If
                    ePDMGatewayStandard.myCAD_WriteInLog("", False)
                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & "Création du fichier Article ...", False)
                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & "--------------------------------------------------------------------", False)
                    ' Each article gets its own converter, so the fields on its row resolve
                    ' against that article's file, folder and configuration. Each article adds its
                    ' ToClipper text followed by a line break.
                    For indexArticle As Integer = 0 To _glArticles.Count - 1
                        EpdmArticles = _glArticles.Item(indexArticle)
                        EpdmFile = EpdmArticles.Epdmfile
                        ParentEpdmFolder = EpdmArticles.EpdmParentFolder
                        convert = New Library.FieldConverter2(EpdmFile, ParentEpdmFolder, EpdmArticles.InfoConfiguration, Me.SQLConnection, ePDMGatewayStandard, blConfigOrCustomProperty, dtStartTask, -1, False)
                        convert.ValueCounterInterne = GTW_Global.InternalTaskCounter
                        stFieldValue += EpdmArticles.ToClipper(convert, stSeparateur)
                        stFieldValue += Environment.NewLine
                    Next
                    Try
                        ' Any file already at the temporary path, including one copied above, is
                        ' deleted before WriteAllText writes the complete content.
                        If File.Exists(stFileArticle) = True Then
                            File.Delete(stFileArticle)
                        End If
                        ' The header is made of the ERPField of every ArticleVariables entry. It
                        ' is written once, followed by vbCrLf and then the rows. The encoding
                        ' comes from GetFomatCSV.
                        If _rtcmTaskConfigMng.Configuration.ExportHeadLine = True Then
                            For Each Head As TaskConfigData.ExportData In _rtcmTaskConfigMng.Configuration.ArticleVariables
                                stHeaderLine += Head.ERPField + stSeparateur
                            Next
                            File.WriteAllText(stFileArticle, stHeaderLine + vbCrLf + stFieldValue, GetFomatCSV)
                        Else
                            File.WriteAllText(stFileArticle, stFieldValue, GetFomatCSV)
                        End If
                    Catch ex As Exception
                        ' A write error only clears boSucces. The copy to the export directory
                        ' below still runs.
                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & "Erreur lors de la création du fichier d'échange 'article', erreur: " & ex.Message, False)
                        boSucces = False
                    End Try
                    ''Déplacement des fichiers articles du repertoire de travail dans le repertoire d'export
                    lsFichierResultat.ForEach(Sub(ByVal stPathArticle As String)
                                                  ' Each final path receives the temporary file that
                                                  ' has the same file name. Only the file name part of
                                                  ' the destination path is used to find the source.
                                                  ePDMGatewayStandard.mcmyCAD.CopyTempFileInFolderExport(_riedmVault, Path.Combine(stTempExportFolder, Path.GetFileName(stPathArticle)), stPathArticle)
                                              End Sub)
                End If
            Else
                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & "Pas d'export du fichier de'article", False)
                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & "--------------------------------------------------------------------", False)
            End If
        Catch ex As Exception
            ' The message names the file of the article being processed, or an empty string if the
            ' loop had not assigned one yet.
            ePDMGatewayStandard.myCAD_WriteInLog(String.Format(ePDMGatewayStandard.mcmyCAD.Traduction("ExportMessage03", "", "", "", "", ""), {If(EpdmArticles Is Nothing, "", EpdmArticles.Epdmfile.Name), _iedmUser.Name, ex.Message}), False)
            boSucces = False
        End Try
        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & "--------------------------------------------------------------------", False)
        ' The list is emptied so that the BOM section copies only its own output file.
        lsFichierResultat.Clear()
        Try
            ' An empty BomFileName skips the BOM export. An empty BOM list writes no file but
            ' still logs the separator line.
            If _rtcmTaskConfigMng.Configuration.BomFileName <> "" Then
                If _glBoms.Count <> 0 Then
                    ' ArticleIdentifier is passed to every ToCSVClipper call as the article path
                    ' argument.
                    StrArticlePath = _rtcmTaskConfigMng.Configuration.ArticleIdentifier
                    ' The last BOM in the list supplies the converter used for the file name and,
                    ' below, for every row.
                    EpdmBom = _glBoms.Item(_glBoms.Count - 1)
                    stHeaderLine = ""
                    stFieldValue = ""

                    '' AddHeaderLine
                    If _rtcmTaskConfigMng.Configuration.ExportHeadLine = True Then
                        For Each Head As TaskConfigData.ExportData In _rtcmTaskConfigMng.Configuration.HeaderBomVariables
                            stHeaderLine += Head.ERPField + stSeparateur
                        Next
                        ' Unlike the article file, the BOM header is placed directly at the start
                        ' of the accumulated text, so it is written together with the rows.
                        stFieldValue = String.Concat(stHeaderLine, vbCrLf)
                    End If

                    EpdmFile = EpdmBom.Epdmfile
                    ParentEpdmFolder = EpdmBom.EpdmParentFolder
                    ' One converter, built from the last BOM, is shared by all ToCSVClipper calls
                    ' below. This differs from the article loop, which builds a new converter for
                    ' each row.
                    Dim convertBom As New Library.FieldConverter2(EpdmFile, ParentEpdmFolder, EpdmBom.Configuration, Me.SQLConnection, ePDMGatewayStandard, blConfigOrCustomProperty, dtStartTask, -1, False)
                    convertBom.ValueCounterInterne = GTW_Global.InternalTaskCounter
                    stFileName = Regex.Replace(_rtcmTaskConfigMng.Configuration.BomFileName, "[|]{1}([^|]*)[|]{1}", AddressOf convertBom.matchEvaluatorFunction)
                    stFileResult = Path.Combine(stTempExportFolder, Path.GetFileName(stFileName))
                    Dim stFileBOM As String = Tools.AddOnlyKnownExtension(stFileResult, ".csv", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)
                    ' The same de-duplication and AddToExistingFile copy as in the article
                    ' section, applied to the BOM file name resolved with convertBom.
                    If Not lsFichierResultat.Contains(Tools.AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, stFileName), ".csv", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)) Then
                        lsFichierResultat.Add(Tools.AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, stFileName), ".csv", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension))

                        ''Si le fichier Csv existe déjà -> On stock ce fichier dans "Temp"
                        If _rtcmTaskConfigMng.Configuration.AddToExistingFile = True Then
                            If IO.File.Exists(Tools.AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, stFileName), ".csv", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)) Then
                                ePDMGatewayStandard.mcmyCAD.CopyTempFileInFolderExport(_riedmVault, Tools.AddOnlyKnownExtension(Path.Combine(_rssExportDirectory, stFileName), ".csv", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension), Tools.AddOnlyKnownExtension(Path.Combine(stTempExportFolder, Path.GetFileName(stFileName)), ".csv", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension))
                            End If
                        End If
                    End If
                    ' lsBoms and glLine are created once and passed to every ToCSVClipper call, so
                    ' each call sees what the earlier calls left in them.
                    Dim lsBoms As New List(Of String)
                    ePDMGatewayStandard.myCAD_WriteInLog("", False)
                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & "Création du fichier de nomenclature ...", False)
                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & "--------------------------------------------------------------------", False)
                    ' Each BOM adds its ToCSVClipper text in list order. MultiNiveau and
                    ' ExportHeadLine are forwarded from the task configuration.
                    For indexBom As Integer = 0 To _glBoms.Count - 1
                        EpdmBom = _glBoms(indexBom)
                        stFieldValue += EpdmBom.ToCSVClipper(convertBom, _rtcmTaskConfigMng.Configuration.MultiNiveau, StrArticlePath, glLine, _rtcmTaskConfigMng.Configuration.ExportHeadLine, stSeparateur, lsBoms)
                    Next

                    If File.Exists(stFileBOM) Then
                        File.Delete(stFileBOM)
                    End If
                    ' The file is rewritten from scratch with the header and all rows accumulated
                    ' above, using the encoding from GetFomatCSV.
                    File.WriteAllText(stFileBOM, stFieldValue, GetFomatCSV)
                    ' The success message is filled with the current date and time, the user name
                    ' and the file name of the last BOM processed.
                    ePDMGatewayStandard.myCAD_WriteInLog(String.Format(ePDMGatewayStandard.mcmyCAD.Traduction("ExportMessage02", "", "", "", "", ""), {Date.Now.ToShortDateString & " : " & Date.Now.ToShortTimeString, _iedmUser.Name, EpdmBom.Epdmfile.Name}), False)
                    lsFichierResultat.ForEach(Sub(ByVal stPathBom As String)
                                                  ePDMGatewayStandard.mcmyCAD.CopyTempFileInFolderExport(_riedmVault, Path.Combine(stTempExportFolder, Path.GetFileName(stPathBom)), stPathBom)
                                              End Sub)
                End If
                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & "--------------------------------------------------------------------", False)
            Else
                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & "Pas d'export du fichier de'article", False)
                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & "--------------------------------------------------------------------", False)
            End If
        Catch ex As Exception
            ' The same translated message is logged with a timestamp and stored in
            ' LastErrorMessage, so callers can read the reason for the failure.
            ePDMGatewayStandard.myCAD_WriteInLog(Date.Now.ToShortDateString & " : " & Date.Now.ToShortTimeString & ":" & String.Format(ePDMGatewayStandard.mcmyCAD.Traduction("ExportMessage04", "", "", "", "", ""), {EpdmBom.Epdmfile.Name, _iedmUser.Name, ex.Message}), False)
            Me.LastErrorMessage = String.Format(ePDMGatewayStandard.mcmyCAD.Traduction("ExportMessage04", "", "", "", "", ""), {EpdmBom.Epdmfile.Name, _iedmUser.Name, ex.Message})
            boSucces = False
        Finally
            ' A generic message is stored only when no earlier step set one. The temporary folder
            ' is deleted in every case.
            If boSucces = False Then
                If LastErrorMessage = "" Then LastErrorMessage = "Erreur lors de la création des fichiers de sortie"
            End If
            DeleteTempFolder(stTempExportFolder)
        End Try
        Return boSucces

    End Function


    ''' <summary>
    ''' Returns True if the directory already exists, and False for an empty path or any exception.
    ''' Otherwise the path is split on backslashes and each prefix is created in turn. For example,
    ''' "C:\A\B" checks "C:\", then "C:\A\", then "C:\A\B\".
    ''' </summary>
    Public Function CreateFolder(ByVal stPath As String) As Boolean
        Try
            If Directory.Exists(stPath) = True Then
                Return True
            End If
            If stPath = "" Then
                Return False
            End If
            Dim stPathToCreate As String = ""
            For Each stFolder As String In stPath.Split("\"c)
                stPathToCreate += stFolder + "\"
                If Not Directory.Exists(stPathToCreate) Then
                    If Directory.CreateDirectory(stPathToCreate) Is Nothing Then Return False
                End If
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Extracts the stylesheet that matches oenmType from the calling assembly's manifest resources
    ''' and writes it into the parent directory of stTempExportFolder. For Article, it transforms
    ''' xmlNode and returns the result through the ByRef parameter. For the BOM types, it transforms
    ''' stFileDocument in place when that file exists. Any other type returns True without doing
    ''' anything.
    ''' </summary>
    Private Function ApplyTransformationXSLT2012(ByVal stTempExportFolder As String, ByVal oenmType As TypeXSLT2012, _
                  ByRef xmlNode As XmlNode, Optional ByVal stFileDocument As String = "") As Boolean
        Try
            Dim ltXMLParse As New ePDMGatewayStandard2014.Talsaro.Library.XmlManagement
            Dim stFileTransformation As String = ""
            Select Case oenmType
                Case TypeXSLT2012.Article
                    If Not xmlNode Is Nothing Then
                        ' The resource is looked up by name in the manifest of the calling
                        ' assembly. A Nothing node skips the Article branch entirely.
                        Dim stream1 As IO.Stream = System.Reflection.Assembly.GetCallingAssembly.GetManifestResourceStream("ArticlesNodeTo2012.xsl")
                        ' GetDirectoryName gives the parent of the temporary folder, so the
                        ' stylesheet file is written next to that folder, not inside it. The
                        ' StreamWriter opened with False overwrites any earlier copy.
                        stFileTransformation = Path.Combine(Path.GetDirectoryName(stTempExportFolder), "ArticlesNodeTo2012.xsl")

                        Dim streamRead As New StreamReader(stream1)
                        Dim stContenuXsl As String = streamRead.ReadToEnd
                        streamRead.Close()
                        Dim streamWrite As New StreamWriter(stFileTransformation, False)
                        streamWrite.Write(stContenuXsl)
                        streamWrite.Flush()
                        streamWrite.Close()
                        xmlNode = ltXMLParse.ApplyXLSTtoNode(stFileTransformation, xmlNode)
                    End If
                Case Else
                    Dim stNameWithRessourceExtension As String = ""
                    Select Case oenmType
                        Case TypeXSLT2012.BOMMono
                            stNameWithRessourceExtension = "BomMonoTo2012.xsl"
                        Case TypeXSLT2012.BOMMulti
                            stNameWithRessourceExtension = "BomMultiTo2012.xsl"
                        Case TypeXSLT2012.BOMMultiPartOnly
                            stNameWithRessourceExtension = "BomPartOnlyTo2012.xsl"
                        ' Types without an embedded BOM stylesheet return True at once, before any
                        ' resource is read.
                        Case Else
                            Return True
                    End Select
                    Dim stream1 As IO.Stream = System.Reflection.Assembly.GetCallingAssembly.GetManifestResourceStream(stNameWithRessourceExtension)
                    stFileTransformation = Path.Combine(Path.GetDirectoryName(stTempExportFolder), stNameWithRessourceExtension)
                    Dim streamRead As New StreamReader(stream1)
                    Dim stContenuXsl As String = streamRead.ReadToEnd
                    streamRead.Close()
                    Dim streamWrite As New StreamWriter(stFileTransformation, False)
                    streamWrite.Write(stContenuXsl)
                    streamWrite.Flush()
                    streamWrite.Close()

                    ' A missing document is skipped without error, and the method still returns
                    ' True.
                    If File.Exists(stFileDocument) = True Then
                        ltXMLParse.ApplyXLSTtoDoc(stFileTransformation, stFileDocument)
                    End If
            End Select
            Return True
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Erreur dans ApplyTransformationXSLT2012", False)
            ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)
            ' The original exception text is only logged. The new exception carries just the
            ' translated msg256 text.
            Throw New Exception(ePDMGatewayStandard.mcmyCAD.Traduction2("msg256", "", "", "", "", "", ""))
        End Try
    End Function

    ''' <summary>
    ''' Runs only when UseXSLT is set, and otherwise returns an empty list. Stylesheets run in
    ''' ListXSLT order, and each applies only when its TypeDocument matches oenmType. Node types
    ''' chain, so each output node becomes the input to the next stylesheet. File types with a
    ''' NameCreateFile transform a copy of the document and add the copy's path to the returned
    ''' list.
    ''' </summary>
    Private Function ApplyTransformationXSLT(ByVal oenmType As TaskConfigData.TypeXSLT, ByVal stClassName As String, _
                   ByRef xmlNode As XmlNode, Optional ByVal stFileDocument As String = Nothing, Optional ByVal stNameXML As String = "") As List(Of String)
        Try
            Dim stClass As String = ""
            Dim lsXSLT As List(Of TaskConfigData.XSLTInfo)
            Dim lsFilesCreate As New List(Of String)
            Dim lsFilesDelete As New List(Of String)

            lsXSLT = _rtcmTaskConfigMng.Configuration.ListXSLT

            If _rtcmTaskConfigMng.Configuration.UseXSLT = True Then
                If _rtcmTaskConfigMng.Configuration.UseClassArticle = True Then

                    ' stClass stays empty unless UseClassArticle is set. It is only compared in
                    ' the branches that also require UseClassArticle.
                    stClass = stClassName
                End If
                ' Select builds a new XSLTInfo for each entry, so the |I#name| replacement below
                ' changes only the copy, never the configuration list.
                For Each configInfo As TaskConfigData.XSLTInfo In lsXSLT.Select(Function(c) New TaskConfigData.XSLTInfo(c.TypeDocument, c.TypeArticle, c.PathXslt, c.NameCreateFile))
                    If configInfo.NameCreateFile <> "" Then
                        ' Replace with vbTextCompare matches "|I#name|" in any letter case and
                        ' substitutes stNameXML.
                        configInfo.NameCreateFile = Replace(configInfo.NameCreateFile, "|I#name|", stNameXML, , , vbTextCompare)
                    End If

                    Dim ltXMLParse As New ePDMGatewayStandard2014.Talsaro.Library.XmlManagement
                    Select Case configInfo.TypeDocument
                        Case TaskConfigData.TypeXSLT.Article
                            If oenmType = TaskConfigData.TypeXSLT.Article AndAlso Not xmlNode Is Nothing Then
                                ' A stylesheet whose TypeArticle is "tous les articles" always
                                ' applies. With UseClassArticle set, it also applies when
                                ' TypeArticle equals the class, ignoring case. With
                                ' UseClassArticle off, every Article stylesheet applies.
                                If configInfo.TypeArticle.ToLower = "tous les articles" Then
                                    xmlNode = ltXMLParse.ApplyXLSTtoNode(configInfo.PathXslt, xmlNode)
                                ElseIf _rtcmTaskConfigMng.Configuration.UseClassArticle = True AndAlso configInfo.TypeArticle.ToLower = stClass.ToLower Then
                                    xmlNode = ltXMLParse.ApplyXLSTtoNode(configInfo.PathXslt, xmlNode)
                                ElseIf _rtcmTaskConfigMng.Configuration.UseClassArticle = False Then
                                    xmlNode = ltXMLParse.ApplyXLSTtoNode(configInfo.PathXslt, xmlNode)
                                End If
                            End If
                        Case TaskConfigData.TypeXSLT.ArticleGlobal
                            If oenmType = TaskConfigData.TypeXSLT.ArticleGlobal AndAlso File.Exists(stFileDocument) = True Then
                                ' With a NameCreateFile, the source document is copied under that
                                ' name and the copy is transformed, leaving the original
                                ' untouched. Without one, the source document itself is
                                ' transformed.
                                If configInfo.NameCreateFile <> "" Then
                                    Dim stFileResult As String = ""
                                    ' In Migration mode, the last four characters of the source
                                    ' base name are appended to the created name. For example,
                                    ' "Out.xml" with source "C:\X\Export_0012.xml" gives
                                    ' "Out0012.xml" in "C:\X". Right returns the whole base name
                                    ' if it is shorter than four characters.
                                    If _rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Migration Then
                                        Dim stExtension As String = Path.GetExtension(configInfo.NameCreateFile)
                                        Dim stReference As String = Right(Path.GetFileNameWithoutExtension(stFileDocument), 4)
                                        Dim stCsvOutputName As String = Path.GetDirectoryName(stFileDocument)
                                        Dim stOuputName As String = Path.GetFileNameWithoutExtension(configInfo.NameCreateFile) & stReference & stExtension
                                        stFileResult = Path.Combine(stCsvOutputName, Tools.AddOnlyKnownExtension(stOuputName, ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension))
                                    Else
                                        ''Correction du nom du fichier transformé 'Xslt'
                                        stFileResult = Path.Combine(Path.GetDirectoryName(stFileDocument), Tools.AddOnlyKnownExtension(configInfo.NameCreateFile, ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension))
                                    End If
                                    ' File.Copy without the overwrite flag throws if the target
                                    ' already exists. The catch below turns that into the
                                    ' translated exception.
                                    File.Copy(stFileDocument, stFileResult)
                                    ltXMLParse.ApplyXLSTtoDoc(configInfo.PathXslt, stFileResult)
                                    lsFilesCreate.Add(stFileResult)
                                Else
                                    ltXMLParse.ApplyXLSTtoDoc(configInfo.PathXslt, stFileDocument)
                                End If
                            End If
                        ' Same copy-or-in-place handling as ArticleGlobal, but run only for BOM
                        ' documents.
                        Case TaskConfigData.TypeXSLT.BOM
                            If oenmType = TaskConfigData.TypeXSLT.BOM AndAlso File.Exists(stFileDocument) = True Then

                                If configInfo.NameCreateFile <> "" Then
                                    Dim stFileResult As String = ""

                                    If _rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Migration Then
                                        Dim stExtension As String = Path.GetExtension(configInfo.NameCreateFile)
                                        Dim stReference As String = Right(Path.GetFileNameWithoutExtension(stFileDocument), 4)
                                        Dim stCsvOutputName As String = Path.GetDirectoryName(stFileDocument)
                                        Dim stOuputName As String = Path.GetFileNameWithoutExtension(configInfo.NameCreateFile) & stReference & stExtension
                                        stFileResult = Path.Combine(stCsvOutputName, Tools.AddOnlyKnownExtension(stOuputName, ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension))
                                    Else
                                        ''Correction du nom du fichier transformé 'Xslt'
                                        stFileResult = Path.Combine(Path.GetDirectoryName(stFileDocument), Tools.AddOnlyKnownExtension(configInfo.NameCreateFile, ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension))
                                    End If

                                    File.Copy(stFileDocument, stFileResult)
                                    ltXMLParse.ApplyXLSTtoDoc(configInfo.PathXslt, stFileResult)
                                    lsFilesCreate.Add(stFileResult)
                                Else
                                    ltXMLParse.ApplyXLSTtoDoc(configInfo.PathXslt, stFileDocument)
                                End If
                            End If
                        ' Same class filtering as the Article case, applied to folder-level nodes.
                        Case TaskConfigData.TypeXSLT.Dossier
                            If oenmType = TaskConfigData.TypeXSLT.Dossier AndAlso Not xmlNode Is Nothing Then
                                If configInfo.TypeArticle.ToLower = "tous les articles" Then
                                    xmlNode = ltXMLParse.ApplyXLSTtoNode(configInfo.PathXslt, xmlNode)
                                ElseIf _rtcmTaskConfigMng.Configuration.UseClassArticle = True AndAlso configInfo.TypeArticle.ToLower = stClass.ToLower Then
                                    xmlNode = ltXMLParse.ApplyXLSTtoNode(configInfo.PathXslt, xmlNode)
                                ElseIf _rtcmTaskConfigMng.Configuration.UseClassArticle = False Then
                                    xmlNode = ltXMLParse.ApplyXLSTtoNode(configInfo.PathXslt, xmlNode)
                                End If
                            End If
                        ' Same copy-or-in-place handling as ArticleGlobal, but run only for
                        ' folder-level documents.
                        Case TaskConfigData.TypeXSLT.DossierGlobal
                            If oenmType = TaskConfigData.TypeXSLT.DossierGlobal AndAlso File.Exists(stFileDocument) = True Then

                                If configInfo.NameCreateFile <> "" Then
                                    Dim stFileResult As String = ""

                                    If _rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Migration Then
                                        Dim stExtension As String = Path.GetExtension(configInfo.NameCreateFile)
                                        Dim stReference As String = Right(Path.GetFileNameWithoutExtension(stFileDocument), 4)
                                        Dim stCsvOutputName As String = Path.GetDirectoryName(stFileDocument)
                                        Dim stOuputName As String = Path.GetFileNameWithoutExtension(configInfo.NameCreateFile) & stReference & stExtension
                                        stFileResult = Path.Combine(stCsvOutputName, Tools.AddOnlyKnownExtension(stOuputName, ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension))
                                    Else
                                        ''Correction du nom du fichier transformé 'Xslt'
                                        stFileResult = Path.Combine(Path.GetDirectoryName(stFileDocument), Tools.AddOnlyKnownExtension(configInfo.NameCreateFile, ".xml", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension))
                                    End If
                                    File.Copy(stFileDocument, stFileResult)
                                    ltXMLParse.ApplyXLSTtoDoc(configInfo.PathXslt, stFileResult)
                                    lsFilesCreate.Add(stFileResult)
                                Else
                                    ltXMLParse.ApplyXLSTtoDoc(configInfo.PathXslt, stFileDocument)
                                End If
                            End If
                    End Select
                Next
            End If

            Return lsFilesCreate

        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Erreur dans ApplyTransformationXSLT", False)
            ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)
            ' Unlike ApplyTransformationXSLT2012, the rethrown message also carries the original
            ' exception text.
            Throw New Exception(ePDMGatewayStandard.mcmyCAD.Traduction2("msg256", "", "", "", "", "", "") & ex.Message)
        End Try
    End Function

End Class
