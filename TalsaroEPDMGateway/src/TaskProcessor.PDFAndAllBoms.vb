' Collects and exports PDF files for processed articles and extracts bills of materials from the
' BOM head files of a vault task. GeneratePDFList turns the articles' drawings and 3D models, or
' only the BOM heads' models, into one deduplicated conversion list for GeneratePDF.
' ExportPDFToFolder and ExportPDFToFolder3D copy the produced PDFs from their vault folders to
' export folders. Those paths are built from configuration templates containing pipe-delimited
' field tokens. ExtractAllBom picks configurations of each BOM head according to the configured
' mode, records the chosen name on the head, and passes a BOM to ExtractBoms, which fills _glBoms.
' Every method reads its settings from _rtcmTaskConfigMng.Configuration and logs through
' ePDMGatewayStandard.
Imports EPDM.Interop.epdm
Imports System.Reflection
Imports System.IO

Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Xml
Imports Talsaro.EPDM.Gateway.Addins_ePDMGateway
Imports System.Text.RegularExpressions
Imports ePDMGatewayRdWpfTitle2014.Talsaro.EPDM.Library

Partial Friend Class TaskProcessor

    'Find PDF article in the atricle list
    Public Function GeneratePDFList(v_glArticles As List(Of Article), gliedmBomHeads As List(Of FileAndParent)) As Boolean
        ' PDFCheckConfig decides whether PDFs are made per configuration. When only referenced
        ' articles are exported but all configurations are, the per-configuration split is turned
        ' off, so only the first configuration's drawings are used.
        Dim bSeparatedConfig As Boolean = _rtcmTaskConfigMng.Configuration.PDFCheckConfig
        If _rtcmTaskConfigMng.Configuration.ExportAllArticles = False AndAlso _rtcmTaskConfigMng.Configuration.ExportAllConfigurations = True Then
            bSeparatedConfig = False
        End If

        ' GeneratePDF receives the resolved separation flag and converts everything collected in
        ' liFileToConvert in a single call at the end.
        Dim oGeneratePDF As New GeneratePDF(_riedmVault, _redmCmd, ePDMGatewayStandard, bSeparatedConfig)
        Dim liFileToConvert As New List(Of GeneratePDF.FileAndParent)
        Dim bOK As Boolean = True
        Try
            For Each ArtTmp As Article In v_glArticles

                'Reference drawing
                If _rtcmTaskConfigMng.Configuration.PDFGenerateFile = True Then
                    If bSeparatedConfig = True Then
                        ' Each configuration contributes its own drawings, tagged with its name so
                        ' the PDF name template can resolve configuration-level fields.
                        ' Configurations without drawings are skipped.
                        For Each oConfig In ArtTmp.Version(0).AllConfiguration
                            If oConfig.Drawings Is Nothing OrElse oConfig.Drawings.Count = 0 Then Continue For
                            For Each oDrawing In oConfig.Drawings
                                liFileToConvert.Add(New GeneratePDF.FileAndParent(oDrawing.DrawingEpdmFile, oDrawing.DrawingEpdmParentFolder, oConfig.name, _rtcmTaskConfigMng.Configuration.PDFName, _rtcmTaskConfigMng.Configuration.PDFFolder, _rtcmTaskConfigMng.Configuration.PDFOverWriteOldVersion))
                            Next
                        Next
                    Else
                        ' Only the first configuration of the first version is read, and its
                        ' entries carry an empty configuration name. An article without versions
                        ' or configurations throws here, which the Catch turns into a False
                        ' result.
                        If ArtTmp.Version(0).AllConfiguration(0).Drawings IsNot Nothing AndAlso ArtTmp.Version(0).AllConfiguration(0).Drawings.Count <> 0 Then
                            For Each oDrawing In ArtTmp.Version(0).AllConfiguration(0).Drawings
                                liFileToConvert.Add(New GeneratePDF.FileAndParent(oDrawing.DrawingEpdmFile, oDrawing.DrawingEpdmParentFolder, "", _rtcmTaskConfigMng.Configuration.PDFName, _rtcmTaskConfigMng.Configuration.PDFFolder, _rtcmTaskConfigMng.Configuration.PDFOverWriteOldVersion))
                            Next
                        End If
                    End If
                End If


                'Part/Assembly 3D
                If _rtcmTaskConfigMng.Configuration.PDFExport3D = True Then
                    ' With OnlyHeader set, models are not taken per article here. The block after
                    ' the loop adds only the BOM head files instead.
                    If _rtcmTaskConfigMng.Configuration.PDFExport3D_OnlyHeader = False Then
                        For Each oConfig In ArtTmp.Version(0).AllConfiguration
                            ' The 3D entry uses the article's own model file with the 3D name,
                            ' folder and overwrite settings, one entry per configuration.
                            liFileToConvert.Add(New GeneratePDF.FileAndParent(ArtTmp.Epdmfile, ArtTmp.EpdmParentFolder, oConfig.name, _rtcmTaskConfigMng.Configuration.PDFExport3D_PPDFName, _rtcmTaskConfigMng.Configuration.PDFExport3D_PPDFFolder, _rtcmTaskConfigMng.Configuration.PDFExport3D_PDFOverWriteOldVersion))
                        Next
                    End If
                End If

            Next

            If _rtcmTaskConfigMng.Configuration.PDFExport3D = True AndAlso _rtcmTaskConfigMng.Configuration.PDFExport3D_OnlyHeader = True Then 'Header
                For Each gEpdmFileAndFolder In gliedmBomHeads
                    Dim oEpdmFile = gEpdmFileAndFolder.EpdmFile
                    ' Articles are matched to a head by reference identity (Is) of the vault file
                    ' object, not by path, so a head only finds articles holding that same object.
                    Dim glArticleOfThisBom = v_glArticles.FindAll(Function(f) f.Epdmfile Is oEpdmFile)
                    If glArticleOfThisBom Is Nothing Then
                        Continue For
                    End If
                    ' The head file is added once per configuration of each matching article.
                    ' Repeats across articles are left for Distinct below.
                    For Each ArtTmp In glArticleOfThisBom

                        For Each oConfig In ArtTmp.Version(0).AllConfiguration
                            liFileToConvert.Add(New GeneratePDF.FileAndParent(gEpdmFileAndFolder.EpdmFile, gEpdmFileAndFolder.ParentFolder, oConfig.name, _rtcmTaskConfigMng.Configuration.PDFExport3D_PPDFName, _rtcmTaskConfigMng.Configuration.PDFExport3D_PPDFFolder, _rtcmTaskConfigMng.Configuration.PDFExport3D_PDFOverWriteOldVersion))
                        Next

                    Next

                Next
            End If

            If liFileToConvert IsNot Nothing AndAlso liFileToConvert.Count <> 0 Then
                ' Distinct uses a FileAndParent instance as the equality comparer, so entries that
                ' comparer deems equal are converted only once.
                liFileToConvert = liFileToConvert.Distinct(New GeneratePDF.FileAndParent()).ToList()
                ' The conversion result becomes the return value. The separate-sheet and 3D PDF
                ' flags are passed through unchanged.
                bOK = oGeneratePDF.ConvertAllFiles(liFileToConvert, _rtcmTaskConfigMng.Configuration.PDFSeparateSheet, oTaskInstance, _rtcmTaskConfigMng.Configuration.PDFExport3D_PDF3D)

                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg124", "", "", "", "", "", ""), False)

                ePDMGatewayStandard.myCAD_WriteInLog(oGeneratePDF.stInfoGateway, False)
                oGeneratePDF = Nothing
            Else
                ' With nothing to convert, msg124-1 is logged and the method returns True, because
                ' bOK keeps its initial value.
                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg124-1", "", "", "", "", "", ""), False)
            End If

            Return bOK

        Catch ex As Exception
            ' Any exception logs only its message and returns False, and nothing collected so far
            ' is converted.
            ePDMGatewayStandard.myCAD_WriteInLog("Error in GeneratePDF : " & ex.Message, False)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Export PDF to the export folder
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ExportPDFToFolder(v_glArticles As List(Of Article)) As Boolean
        ' This is the same rule as in GeneratePDFList, so the export looks for PDFs under the same
        ' per-configuration or first-configuration scheme they were listed under.
        Dim bSeparatedConfig As Boolean = _rtcmTaskConfigMng.Configuration.PDFCheckConfig
        Dim bReturn As Boolean = True
        If _rtcmTaskConfigMng.Configuration.ExportAllArticles = False AndAlso _rtcmTaskConfigMng.Configuration.ExportAllConfigurations = True Then
            bSeparatedConfig = False
        End If

        Try

            ' A failed drawing does not stop the loop. bReturn records the failure, and the
            ' remaining drawings are still exported.
            For Each ArtTmp As Article In v_glArticles

                'Reference drawing
                If bSeparatedConfig = True Then
                    For Each oConfig In ArtTmp.Version(0).AllConfiguration
                        If oConfig.Drawings Is Nothing OrElse oConfig.Drawings.Count = 0 Then Continue For
                        For Each oDrawing In oConfig.Drawings
                            If ExportPDF(oDrawing) = False Then
                                bReturn = False
                            End If
                        Next
                    Next
                Else
                    ' Articles whose first configuration has no drawings are skipped entirely.
                    If ArtTmp.Version(0).AllConfiguration.Item(0).Drawings Is Nothing OrElse ArtTmp.Version(0).AllConfiguration.Item(0).Drawings.Count = 0 Then Continue For
                    For Each oDrawing In ArtTmp.Version(0).AllConfiguration.Item(0).Drawings
                        If ExportPDF(oDrawing) = False Then
                            bReturn = False
                        End If
                    Next
                End If

            Next
            Return bReturn

        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in ExportPDFToFolder", False)
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function
    Private Function ExportPDF(tmpDrawing As ePDMGatewayStandard2014.Talsaro.EPDM.Library.Article.Drawing) As Boolean
        Try

            Dim oDrawingFile As IEdmFile5 = tmpDrawing.DrawingEpdmFile
            Dim oDrawingFolder As IEdmFolder5 = tmpDrawing.DrawingEpdmParentFolder
            ' The converter is built on the drawing with configuration "@". Field tokens in the
            ' three templates are therefore resolved against the drawing file itself.
            Dim fc As New ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2(oDrawingFile, oDrawingFolder, "@", SQLConnection, ePDMGatewayStandard, blConfigOrCustomProperty, New DateTime(), -1, False)

            Dim strFileNameWithExt As String
            ' Each pipe-delimited token is replaced by what fc.matchEvaluatorFunction returns for
            ' the match. The pattern takes a pipe, any non-pipe text and a closing pipe, so
            ' "|Number|_A" hands "|Number|" to the evaluator and keeps "_A" as it is.
            Dim straFilename = Regex.Replace(_rtcmTaskConfigMng.Configuration.PDFName, "[|]{1}([^|]*)[|]{1}", AddressOf fc.matchEvaluatorFunction)
            strFileNameWithExt = straFilename & ".pdf"
            Dim strFolder As String = Regex.Replace(_rtcmTaskConfigMng.Configuration.PDFFolder, "[|]{1}([^|]*)[|]{1}", AddressOf fc.matchEvaluatorFunction)
            Dim strFolderExport As String = Regex.Replace(_rtcmTaskConfigMng.Configuration.PDFFolderExport, "[|]{1}([^|]*)[|]{1}", AddressOf fc.matchEvaluatorFunction)

            ' If the export folder cannot be checked or created, msg121-1 is logged and nothing is
            ' copied for this drawing.
            If Not ePDMGatewayStandard.mcPdm.CheckAndCreateFolder(strFolderExport, _riedmVault) Then
                Dim traCreatingFolderError = ePDMGatewayStandard.mcmyCAD.Traduction2("msg121-1", "", "", "", "", "", "")
                ePDMGatewayStandard.myCAD_WriteInLog(traCreatingFolderError, False)
                Return False
            End If

            ' The source path is the resolved vault folder plus the resolved name. GetVersion is
            ' called on it before any copy.
            Dim strNamefileOrigin = Path.Combine(strFolder, strFileNameWithExt)
            ePDMGatewayStandard.mcPdm.GetVersion(New List(Of String)({strNamefileOrigin}), _riedmVault)
            ' A failed main copy is fatal only without separate sheets. With separate sheets, the
            ' method goes on to the per-sheet files.
            If ePDMGatewayStandard.mcmyCAD.CopyTempFileInFolderExport(_riedmVault, strNamefileOrigin, Path.Combine(strFolderExport, strFileNameWithExt)) = False AndAlso Not _rtcmTaskConfigMng.Configuration.PDFSeparateSheet Then
                Return False
            End If

            If _rtcmTaskConfigMng.Configuration.PDFSeparateSheet Then
                ' Sheet files are tried with suffixes -00 through -50, which is 51 names. The "0#"
                ' format pads to two digits, so i = 3 gives name-03.pdf and i = 12 gives
                ' name-12.pdf.
                For i As Integer = 0 To 50
                    strNamefileOrigin = Path.Combine(strFolder, straFilename & "-" & i.ToString("0#") & ".pdf")
                    ePDMGatewayStandard.mcPdm.GetVersion(New List(Of String)({strNamefileOrigin}), _riedmVault)
                    ' Missing sheet numbers are skipped because only existing files are copied.
                    ' The first failed copy ends the method with False.
                    If File.Exists(strNamefileOrigin) AndAlso ePDMGatewayStandard.mcmyCAD.CopyTempFileInFolderExport(_riedmVault, strNamefileOrigin, Path.Combine(strFolderExport, straFilename & "-" & i.ToString("0#") & ".pdf")) = False Then
                        Return False
                    End If
                Next
            End If

            Return True
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in ExportPDF", False)
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Export PDF to the export folder
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ExportPDFToFolder3D(v_glArticles As List(Of Article)) As Boolean

        Dim bReturn As Boolean = True

        Try

            For Each ArtTmp As Article In v_glArticles
                For Each oConfig In ArtTmp.Version(0).AllConfiguration
                    Try

                        ' Unlike ExportPDF, this reuses the converter already stored on each
                        ' configuration, so tokens are resolved per configuration rather than per
                        ' file.
                        Dim fc As ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2 = oConfig.FileConverter

                        Dim straFilename = Regex.Replace(_rtcmTaskConfigMng.Configuration.PDFExport3D_PPDFName, "[|]{1}([^|]*)[|]{1}", AddressOf fc.matchEvaluatorFunction)
                        Dim strFileNameWithExt As String = straFilename & ".pdf"
                        Dim strFolder As String = Regex.Replace(_rtcmTaskConfigMng.Configuration.PDFExport3D_PPDFFolder, "[|]{1}([^|]*)[|]{1}", AddressOf fc.matchEvaluatorFunction)
                        Dim strFolderExport As String = Regex.Replace(_rtcmTaskConfigMng.Configuration.PDFExport3D_PDFFolderExport, "[|]{1}([^|]*)[|]{1}", AddressOf fc.matchEvaluatorFunction)

                        ' A folder failure returns False from the whole function at once and
                        ' abandons the remaining configurations and articles. Other errors only
                        ' mark the result.
                        If Not ePDMGatewayStandard.mcPdm.CheckAndCreateFolder(strFolderExport, _riedmVault) Then
                            Dim traCreatingFolderError = ePDMGatewayStandard.mcmyCAD.Traduction2("msg121-1", "", "", "", "", "", "")
                            ePDMGatewayStandard.myCAD_WriteInLog(traCreatingFolderError, False)
                            Return False
                        End If

                        Dim strNamefileOrigin = Path.Combine(strFolder, strFileNameWithExt)
                        ePDMGatewayStandard.mcPdm.GetVersion(New List(Of String)({strNamefileOrigin}), _riedmVault)

                        ' A PDF that is not present at the local path is skipped and does not
                        ' count as a failure.
                        If File.Exists(strNamefileOrigin) Then
                            If ePDMGatewayStandard.mcmyCAD.CopyTempFileInFolderExport(_riedmVault, strNamefileOrigin, Path.Combine(strFolderExport, strFileNameWithExt)) = False Then
                                bReturn = False
                            End If
                        End If
                    Catch ex As Exception
                        ' An error in one configuration is logged and marks the result False, and
                        ' the loop moves on to the next configuration.
                        ePDMGatewayStandard.myCAD_WriteInLog("Error in ForEach Configuration", False)
                        ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
                        bReturn = False
                    End Try
                Next
            Next
            Return bReturn

        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in ExportPDFToFolder", False)
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function

#Region "BOM"

    ''' <summary>
    ''' For each BOM head, chooses configurations according to teExportConfigType, writes the chosen
    ''' name into the head's Configuration, and extracts a BOM for it through ExtractBoms at level 1
    ''' into _glBoms. Returns False as soon as any ExtractBoms call fails.
    ''' </summary>
    Public Function ExtractAllBom(oProcessArticle As clProcessArticle, ssFilterVariable As String, ssFilterValue As String, ByRef gliedmBomHeads As List(Of FileAndParent), ByVal ListVariablePDF As List(Of Attribut)) As Boolean
        Try
            Dim bGetConfigToExtract As Boolean
            For i As Integer = 0 To gliedmBomHeads.Count - 1
                Dim ePDMFile As IEdmFile8 = gliedmBomHeads.Item(i).EpdmFile
                Dim epdmFolder As IEdmFolder5 = gliedmBomHeads.Item(i).ParentFolder
                Dim oBomSW As BOM
                If _rtcmTaskConfigMng.Configuration.teExportConfigType = TaskConfigData.eExportConfigType.NammedConfigFilter Then    'Configuration filter

                    ' Filtering needs both a variable and a value. If either is empty, no BOM is
                    ' extracted for this head and ExportMessage07 is logged.
                    If Not ssFilterVariable = "" AndAlso Not ssFilterValue = "" Then

                        'Loop through all the configurations
                        bGetConfigToExtract = False
                        Dim oConfigName As String
                        ' Configurations are walked from the list's head position with GetNext
                        ' until the position is null.
                        Dim oEdmConfigs As EdmStrLst5 = ePDMFile.GetConfigurations(Nothing)
                        Dim oPos As IEdmPos5 = oEdmConfigs.GetHeadPosition
                        While Not oPos.IsNull
                            oConfigName = oEdmConfigs.GetNext(oPos)

                            Dim fc = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2(ePDMFile, epdmFolder, oConfigName, SQLConnection, ePDMGatewayStandard, blConfigOrCustomProperty, Nothing, -1, False)
                            ' Every configuration whose value for the filter variable passes
                            ' CheckEgalityWithJoker against ssFilterValue gets its own BOM.
                            ' Several may match, and the head keeps the last matching name.
                            If ePDMGatewayStandard.mcStrings.CheckEgalityWithJoker(fc.getFieldValue(ssFilterVariable, 0), ssFilterValue, True) Then
                                ' FieldHeader is set before the BOM is built and extracted, so it
                                ' holds this configuration's converter while that work runs.
                                SharedFunction.FieldHeader = fc 'Used in LibSharedFunction
                                bGetConfigToExtract = True
                                gliedmBomHeads.Item(i).Configuration = oConfigName
                                oBomSW = New BOM(_riedmVault, CType(ePDMFile, IEdmFile5), epdmFolder, oConfigName, ePDMFile.CurrentVersion, _OptionPDF, ePDMGatewayStandard, SQLConnection)
                                oBomSW.FileConverter = fc
                                oBomSW.ClassName = SharedFunction.GetClassName(ePDMGatewayStandard, _rtcmTaskConfigMng.Configuration.ListClasseArticle, fc)
                                ' When only referenced articles are exported and BOM articles are
                                ' wanted, the article processor is told which configuration of
                                ' this file to use.
                                If _rtcmTaskConfigMng.Configuration.ExportAllArticles = False AndAlso _rtcmTaskConfigMng.Configuration.ExportRefBOMArticle = True Then
                                    oProcessArticle.SetConfigurationToArticle(ePDMFile, epdmFolder, oConfigName)
                                End If

                                If ExtractBoms(oProcessArticle, oBomSW, _glBoms, ListVariablePDF, 1) = False Then Return False
                            End If

                        End While

                        ' No configuration matched the filter, so only ExportMessage05 is logged,
                        ' with the file name, the value and the variable.
                        If bGetConfigToExtract = False Then
                            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & String.Format(ePDMGatewayStandard.mcmyCAD.Traduction("ExportMessage05", "", "", "", "", ""), ePDMFile.Name, ssFilterValue, ssFilterVariable), False)
                        End If
                    Else
                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & String.Format(ePDMGatewayStandard.mcmyCAD.Traduction("ExportMessage07", "", "", "", "", ""), ePDMFile.Name, ssFilterValue, ssFilterVariable), False)
                    End If
                ElseIf _rtcmTaskConfigMng.Configuration.teExportConfigType = TaskConfigData.eExportConfigType.NammedConfig Then    'Specific configuration

                    Dim oEdmConfigs As EdmStrLst5
                    Dim oPos As IEdmPos5
                    Dim oConfigName = ""
                    Dim oConfigs As New List(Of String)
                    ' Only files whose type equals 1 have their configurations listed. For any
                    ' other type, the empty name is used.
                    If ePDMFile.FileType = CType(1, EdmFileType) Then
                        oEdmConfigs = ePDMFile.GetConfigurations(Nothing)
                        oPos = oEdmConfigs.GetHeadPosition
                        While Not oPos.IsNull
                            oConfigName = oEdmConfigs.GetNext(oPos)
                            oConfigs.Add(oConfigName)
                        End While
                        ' IsConfigToExport receives the full list plus oConfigName, which at this
                        ' point holds the last listed name. If it refuses, ExportMessage05-1 is
                        ' logged and "@" is used when that configuration exists, otherwise the
                        ' empty name.
                        If SharedFunction.IsConfigToExport(oConfigs, ePDMGatewayStandard, _rtcmTaskConfigMng, oConfigName) Then
                            gliedmBomHeads.Item(i).Configuration = oConfigName
                        Else
                            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & String.Format(ePDMGatewayStandard.mcmyCAD.Traduction("ExportMessage05-1", "", "", "", "", ""), _rtcmTaskConfigMng.Configuration.ExportedConfiguration, ePDMFile.Name), False)

                            If oConfigs.Exists(Function(m) m = "@") Then
                                oConfigName = "@"
                                gliedmBomHeads.Item(i).Configuration = "@"
                            Else
                                oConfigName = ""
                                gliedmBomHeads.Item(i).Configuration = ""
                            End If

                        End If

                    Else
                        oConfigName = ""
                        gliedmBomHeads.Item(i).Configuration = ""
                    End If

                    ' Exactly one BOM is extracted for the head in this mode, with whichever name
                    ' was settled on above.
                    Dim fc = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2(ePDMFile, epdmFolder, oConfigName, SQLConnection, ePDMGatewayStandard, blConfigOrCustomProperty, Nothing, -1, False)
                    SharedFunction.FieldHeader = fc 'Used in LibSharedFunction
                    oBomSW = New BOM(_riedmVault, CType(ePDMFile, IEdmFile5), epdmFolder, oConfigName, ePDMFile.CurrentVersion, _OptionPDF, ePDMGatewayStandard, SQLConnection)
                    oBomSW.FileConverter = fc
                    oBomSW.ClassName = SharedFunction.GetClassName(ePDMGatewayStandard, _rtcmTaskConfigMng.Configuration.ListClasseArticle, fc)


                    If _rtcmTaskConfigMng.Configuration.ExportAllArticles = False AndAlso _rtcmTaskConfigMng.Configuration.ExportRefBOMArticle = True Then
                        oProcessArticle.SetConfigurationToArticle(ePDMFile, epdmFolder, oConfigName)
                    End If


                    If Not ExtractBoms(oProcessArticle, oBomSW, _glBoms, ListVariablePDF, 1) Then Return False

                ElseIf _rtcmTaskConfigMng.Configuration.teExportConfigType = TaskConfigData.eExportConfigType.AllConfig Then    'All configurations

                    'Loop through all the configurations
                    Dim oEdmConfigs As EdmStrLst5 = ePDMFile.GetConfigurations(Nothing)
                    Dim oPos As IEdmPos5 = oEdmConfigs.GetHeadPosition
                    While Not oPos.IsNull
                        ' Each configuration gets its own BOM. The head's Configuration is
                        ' overwritten each time and ends on the last one listed.
                        Dim oConfig = oEdmConfigs.GetNext(oPos)

                        Dim fc = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2(ePDMFile, epdmFolder, oConfig, SQLConnection, ePDMGatewayStandard, blConfigOrCustomProperty, Nothing, -1, False)
                        SharedFunction.FieldHeader = fc 'Used in LibSharedFunction
                        gliedmBomHeads.Item(i).Configuration = oConfig
                        oBomSW = New BOM(_riedmVault, CType(ePDMFile, IEdmFile5), epdmFolder, oConfig, ePDMFile.CurrentVersion, _OptionPDF, ePDMGatewayStandard, SQLConnection)
                        oBomSW.FileConverter = fc
                        oBomSW.ClassName = SharedFunction.GetClassName(ePDMGatewayStandard, _rtcmTaskConfigMng.Configuration.ListClasseArticle, fc)
                        If ExtractBoms(oProcessArticle, oBomSW, _glBoms, ListVariablePDF, 1) = False Then Return False
                    End While

                End If

            Next

            Return True
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in ExtractAllBom : " & ex.Message, False)
            ' The original message goes only to the log. Callers receive a new exception carrying
            ' the translated msg123 text, whereas the PDF methods return False instead.
            Throw New Exception(ePDMGatewayStandard.mcmyCAD.Traduction2("msg123", "", "", "", "", "", ""))
        End Try

    End Function

#End Region


End Class
