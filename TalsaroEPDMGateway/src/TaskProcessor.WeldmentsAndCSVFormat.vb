' Prepares weldment cut-list data and CSV export settings for the task processor. File extensions
' are mapped to SolidWorks Document Manager document types. ExtractWeldInformationFromCell fills a
' BOM header with one attribute per configured cut-list variable, reading custom properties
' through a case-insensitive lookup. ConfigureXSLtoCSVFile switches the shared task configuration
' to XSLT-driven 2015 XML export. It writes the article and BOM stylesheets from embedded
' resources beside the temporary export folder and then registers them in that configuration. The
' two encoding helpers turn the configured CSV encoding into a .NET Encoding and into an encoding
' name string.
Imports System.Xml
Imports System.Xml.XPath
Imports System.IO
Imports System.Reflection
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library.CSV
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library.XSLT
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library.XML
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library.DAO
Imports System.Text
Imports EPDM.Interop.epdm
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library

Partial Friend Class TaskProcessor

#Region "Methods"

    ''' <summary>
    ''' The extension is upper-cased before matching, so "bracket.SldPrt" gives ".SLDPRT" and
    ''' returns swDmDocumentPart. An unlisted extension, or an exception from the extension helper,
    ''' yields swDmDocumentUnknown, so callers get a value rather than an exception.
    ''' </summary>
    Public Function GetDocumentTypeByName(PathName As String) As SolidWorks.Interop.swdocumentmgr.SwDmDocumentType
        Try
            Select Case ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.EPDMGetExtension(PathName).ToUpper
                Case ".SLDPRT", ".EPRT", ".PRTDOT", ".SLDLFP", ".PRT"
                    Return SolidWorks.Interop.swdocumentmgr.SwDmDocumentType.swDmDocumentPart
                Case ".SLDASM", ".EASM", ".ASMDOT", ".ASM"
                    Return SolidWorks.Interop.swdocumentmgr.SwDmDocumentType.swDmDocumentAssembly
                Case ".SLDDRW", ".EDRW", ".DRWDOT", ".DRW"
                    Return SolidWorks.Interop.swdocumentmgr.SwDmDocumentType.swDmDocumentDrawing
                Case Else
                    Return SolidWorks.Interop.swdocumentmgr.SwDmDocumentType.swDmDocumentUnknown
            End Select
        Catch ex As Exception
            Return SolidWorks.Interop.swdocumentmgr.SwDmDocumentType.swDmDocumentUnknown
        End Try
    End Function

    ''' <summary>
    ''' Returns "" instead of throwing when the item has no property names, when no name matches, or
    ''' when the Document Manager call fails. stPropertyLink is ByRef, so the caller receives
    ''' whatever link text GetCustomPropertyValue2 writes back.
    ''' </summary>
    Public Function GetDMWeldCustomPropertyValue(ByRef swDocument As SolidWorks.Interop.swdocumentmgr.SwDMCutListItem2, PropertyName As String, Optional PropertyType As SolidWorks.Interop.swdocumentmgr.SwDmCustomInfoType = SolidWorks.Interop.swdocumentmgr.SwDmCustomInfoType.swDmCustomInfoText, Optional ByRef stPropertyLink As String = "") As String
        Try
            Dim vProperties() As String = swDocument.GetCustomPropertyNames()
            Dim bFound As Boolean = False
            If vProperties Is Nothing Then Return ""


            ' Both sides are lower-cased, so "Material" finds "MATERIAL". The value is then
            ' requested with the caller's spelling, not the stored one.
            For Each stPropName As String In vProperties
                If stPropName.ToLower = PropertyName.ToLower Then
                    bFound = True
                    Exit For
                End If
            Next

            If bFound Then
                Return swDocument.GetCustomPropertyValue2(PropertyName, PropertyType, stPropertyLink)
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Builds component attributes for one cut-list folder, one per entry of CutListBomVariables,
    ''' in configuration order. Each attribute is named by its ERP field and typed "char", except
    ''' RefCount, which is typed "number".
    ''' </summary>
    Public Sub ExtractWeldInformationFromCell(swCutFolder As SolidWorks.Interop.swdocumentmgr.SwDMCutListItem2, v_rfRefData As RefData, v_aepdmBomItem As ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOM)
        Try
            Dim glCurrentObjet As Attribut

            ' Both lists are replaced with empty ones, so earlier attributes in them are dropped.
            ' glCompProperties is not replaced here, so each new attribute is appended to whatever
            ' it already holds. glProperties is left empty by this method.
            v_aepdmBomItem.biBomHeader.glListPropertiesCOMP = New List(Of Attribut)
            v_aepdmBomItem.biBomHeader.glProperties = New List(Of Attribut)

            For Each exprt As TaskConfigData.ExportData In _rtcmTaskConfigMng.Configuration.CutListBomVariables
                Dim stVarValue As String
                Dim stVarType As String = "char"

                ' There are four sources: RefCount comes from RefData, "|I#filename|" gives the
                ' folder name, "|C#...|" is a literal constant, and any other name is read as a
                ' custom property of the folder.
                If exprt.EPDMVar = "RefCount" Then
                    stVarValue = v_rfRefData.RefCount
                    stVarType = "number"
                ElseIf exprt.EPDMVar = "|I#filename|" Then
                    stVarValue = swCutFolder.Name
                ElseIf exprt.EPDMVar.StartsWith("|C#") Then
                    ' Every "|" is removed and then two characters are skipped, which drops the
                    ' "C#" prefix. For example, "|C#STEEL|" becomes "C#STEEL" and then "STEEL". A
                    ' pipe inside the constant is removed as well.
                    stVarValue = exprt.EPDMVar.Replace("|", "").Substring(2)
                Else
                    stVarValue = GetDMWeldCustomPropertyValue(swCutFolder, exprt.EPDMVar)
                End If

                ' The same Attribut instance goes into both lists, so a change made through one
                ' list shows in the other.
                glCurrentObjet = New Attribut(exprt.ERPField, stVarValue, stVarType)
                v_aepdmBomItem.biBomHeader.glListPropertiesCOMP.Add(glCurrentObjet)
                v_aepdmBomItem.biBomHeader.glCompProperties.Add(glCurrentObjet)
            Next
        Catch ex As Exception
            ' The error is logged and swallowed, so attributes added before the failing variable
            ' stay in the lists.
            ePDMGatewayStandard.myCAD_WriteInLog("Error in ExtractWeldInformationFromCell", False)
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err())
        End Try
    End Sub

    ''' <summary>
    ''' Any exception is logged with the translated ExportMessage08 text plus the exception message,
    ''' and the method returns False.
    ''' </summary>
    Private Function ConfigureXSLtoCSVFile(ByVal stTempExportFolder As String) As Boolean
        Try
            Dim stSeparateur As String
            ' Both settings are overwritten on every call, whatever the task configuration held
            ' before.
            _rtcmTaskConfigMng.Configuration.UseXSLT = True
            ' Ne génère plus que des EXPORTS XML Format 2015
            _rtcmTaskConfigMng.Configuration.ExportTypeXml = TaskConfigData.eExportTypeXml.Format2015


            Dim vListXslt As New List(Of TaskConfigData.XSLTInfo)

            Dim stArticleXSLT As String
            Dim stBomXSLT As String

            ' An empty configured separator falls back to ";".
            If _rtcmTaskConfigMng.Configuration.stSeparateurCSV = "" Then
                stSeparateur = ";"
            Else
                stSeparateur = _rtcmTaskConfigMng.Configuration.stSeparateurCSV
            End If


            ' The multi-file and single-file branches build the same two XSLTInfo entries and
            ' differ only in the log line. The multi-level BOM stylesheet is chosen when
            ' MultiNiveau or PartOnly is set, and the mono one otherwise.
            If _rtcmTaskConfigMng.Configuration.ExportMultiFiles Then
                If _rtcmTaskConfigMng.Configuration.ExportTypeCsv = TaskConfigData.eExportTypeCsv.Generic Then
                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & "Export CSV Generique multi-fichier", False)
                    stArticleXSLT = "ART_CSV.xsl"
                    If _rtcmTaskConfigMng.Configuration.MultiNiveau Or _rtcmTaskConfigMng.Configuration.PartOnly Then
                        stBomXSLT = "BOM_CSV_Multi.xsl"
                    Else
                        stBomXSLT = "BOM_CSV_Mono.xsl"
                    End If


                    ' Stylesheet paths use the parent of stTempExportFolder from GetDirectoryName.
                    ' For example, "C:\Temp\Export\job" gives "C:\Temp\Export\ART_CSV.xsl".
                    vListXslt.Add(New TaskConfigData.XSLTInfo(TaskConfigData.TypeXSLT.ArticleGlobal, "*", IO.Path.Combine(IO.Path.GetDirectoryName(stTempExportFolder), stArticleXSLT), ""))
                    vListXslt.Add(New TaskConfigData.XSLTInfo(TaskConfigData.TypeXSLT.BOM, "*", IO.Path.Combine(IO.Path.GetDirectoryName(stTempExportFolder), stBomXSLT), ""))
                ElseIf _rtcmTaskConfigMng.Configuration.ExportTypeCsv = TaskConfigData.eExportTypeCsv.Clipper Then
                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & "Export CSV Clipper multi-fichier", False)

                    stArticleXSLT = "ART_To_Clipper.xsl"
                    stBomXSLT = "BOM_To_Clipper - Appel.xsl"

                    vListXslt.Add(New TaskConfigData.XSLTInfo(TaskConfigData.TypeXSLT.ArticleGlobal, "*", IO.Path.Combine(IO.Path.GetDirectoryName(stTempExportFolder), stArticleXSLT), ""))
                    vListXslt.Add(New TaskConfigData.XSLTInfo(TaskConfigData.TypeXSLT.BOM, "*", IO.Path.Combine(IO.Path.GetDirectoryName(stTempExportFolder), stBomXSLT), ""))
                End If
            Else
                If _rtcmTaskConfigMng.Configuration.ExportTypeCsv = TaskConfigData.eExportTypeCsv.Generic Then
                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & "Export CSV Generique", False)

                    stArticleXSLT = "ART_CSV.xsl"
                    If _rtcmTaskConfigMng.Configuration.MultiNiveau Or _rtcmTaskConfigMng.Configuration.PartOnly Then
                        stBomXSLT = "BOM_CSV_Multi.xsl"
                    Else
                        stBomXSLT = "BOM_CSV_Mono.xsl"
                    End If

                    vListXslt.Add(New TaskConfigData.XSLTInfo(TaskConfigData.TypeXSLT.ArticleGlobal, "*", IO.Path.Combine(IO.Path.GetDirectoryName(stTempExportFolder), stArticleXSLT), ""))
                    vListXslt.Add(New TaskConfigData.XSLTInfo(TaskConfigData.TypeXSLT.BOM, "*", IO.Path.Combine(IO.Path.GetDirectoryName(stTempExportFolder), stBomXSLT), ""))
                ElseIf _rtcmTaskConfigMng.Configuration.ExportTypeCsv = TaskConfigData.eExportTypeCsv.Clipper Then
                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & "Export CSV Clipper", False)

                    stArticleXSLT = "ART_To_Clipper.xsl"
                    stBomXSLT = "BOM_To_Clipper - Appel.xsl"

                    vListXslt.Add(New TaskConfigData.XSLTInfo(TaskConfigData.TypeXSLT.ArticleGlobal, "*", IO.Path.Combine(IO.Path.GetDirectoryName(stTempExportFolder), stArticleXSLT), ""))
                    vListXslt.Add(New TaskConfigData.XSLTInfo(TaskConfigData.TypeXSLT.BOM, "*", IO.Path.Combine(IO.Path.GetDirectoryName(stTempExportFolder), stBomXSLT), ""))

                End If

            End If

            Dim strwXslt As Stream
            Dim bmtXmlData As StreamReader
            Dim swFichierXslt As StreamWriter
            Dim stFichierXslt As String
            Dim stContenuXsl As String

            ' The embedded resource is looked up by its bare file name. If ExportTypeCsv is
            ' neither Generic nor Clipper, the name is still Nothing and GetManifestResourceStream
            ' throws. If the resource is absent, the stream is Nothing and the StreamReader
            ' constructor throws. Both cases end in the Catch and return False.
            strwXslt = [Assembly].GetCallingAssembly().GetManifestResourceStream(stArticleXSLT)

            stFichierXslt = IO.Path.Combine(IO.Path.GetDirectoryName(stTempExportFolder), stArticleXSLT)
            bmtXmlData = New StreamReader(strwXslt)

            stContenuXsl = bmtXmlData.ReadToEnd
            bmtXmlData.Close()
            ' [Encoding] always becomes "utf-8" here, independent of FormatEncodage. [Separator]
            ' takes the separator chosen above, and [HeaderExport] takes the upper-cased text of
            ' ExportHeadLine.
            stContenuXsl = stContenuXsl.Replace("[Encoding]", "utf-8")
            stContenuXsl = stContenuXsl.Replace("[Separator]", stSeparateur)
            stContenuXsl = stContenuXsl.Replace("[HeaderExport]", _rtcmTaskConfigMng.Configuration.ExportHeadLine.ToString.ToUpper)
            ' Append is False, so an earlier copy of the stylesheet is overwritten. The file is on
            ' disk before the configuration refers to it.
            swFichierXslt = New StreamWriter(stFichierXslt, False)
            swFichierXslt.Write(stContenuXsl)
            swFichierXslt.Flush()
            swFichierXslt.Close()

            ' The BOM stylesheet goes through the same steps. If these steps fail, the article
            ' stylesheet already written stays on disk.
            strwXslt = [Assembly].GetCallingAssembly().GetManifestResourceStream(stBomXSLT)

            stFichierXslt = IO.Path.Combine(IO.Path.GetDirectoryName(stTempExportFolder), stBomXSLT)
            bmtXmlData = New StreamReader(strwXslt)

            stContenuXsl = bmtXmlData.ReadToEnd
            bmtXmlData.Close()
            stContenuXsl = stContenuXsl.Replace("[Encoding]", "utf-8")
            stContenuXsl = stContenuXsl.Replace("[Separator]", stSeparateur)
            stContenuXsl = stContenuXsl.Replace("[HeaderExport]", _rtcmTaskConfigMng.Configuration.ExportHeadLine.ToString.ToUpper)
            swFichierXslt = New StreamWriter(stFichierXslt, False)
            swFichierXslt.Write(stContenuXsl)
            swFichierXslt.Flush()
            swFichierXslt.Close()

            ' The list is published only after both files are written, so a failure above keeps
            ' the previous ListXSLT. UseXSLT and ExportTypeXml, however, are already changed by
            ' then.
            _rtcmTaskConfigMng.Configuration.ListXSLT = vListXslt

            ' Empty names are skipped. Other names go to AddOnlyKnownExtension with ".csv" and the
            ' configured list of extensions to replace.
            If _rtcmTaskConfigMng.Configuration.BomFileName <> "" Then
                _rtcmTaskConfigMng.Configuration.BomFileName = ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.AddOnlyKnownExtension(_rtcmTaskConfigMng.Configuration.BomFileName, ".csv", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)
            End If

            If _rtcmTaskConfigMng.Configuration.ArticleFileName <> "" Then
                _rtcmTaskConfigMng.Configuration.ArticleFileName = ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.AddOnlyKnownExtension(_rtcmTaskConfigMng.Configuration.ArticleFileName, ".csv", _rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)
            End If

            Return True
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction("ExportMessage08", "", "", "", "", "") & " : " & ex.Message, False)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Maps FormatEncodage to a .NET Encoding. ANSI uses Encoding.Default, the system code page.
    ''' Any other value, including iso88591, falls back to UTF-8.
    ''' </summary>
    Private Function GetFomatCSV() As System.Text.Encoding

        Select Case _rtcmTaskConfigMng.Configuration.FormatEncodage
            Case TaskConfigData.eFormatEncodage.UTF8
                Return Encoding.UTF8
            Case TaskConfigData.eFormatEncodage.ANSI
                Return Encoding.Default
            Case TaskConfigData.eFormatEncodage.Unicode
                Return Encoding.Unicode
            Case Else
                Return Encoding.UTF8
        End Select

    End Function
    ''' <summary>
    ''' Returns the matching encoding name as a string. Here ANSI becomes "ASCII", and iso88591 gets
    ''' its own name, whereas GetFomatCSV sends iso88591 to UTF-8. Unknown values give "utf-8".
    ''' </summary>
    Private Function GetFomatCSVXsl() As String

        Select Case _rtcmTaskConfigMng.Configuration.FormatEncodage
            Case TaskConfigData.eFormatEncodage.UTF8
                Return "utf-8"
            Case TaskConfigData.eFormatEncodage.ANSI
                Return "ASCII"
            Case TaskConfigData.eFormatEncodage.Unicode
                Return "utf-16"
            Case TaskConfigData.eFormatEncodage.iso88591
                Return "iso-8859-1"
            Case Else
                Return "utf-8"
        End Select

    End Function


#End Region

End Class
