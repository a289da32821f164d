' Reads BOM tables from SOLIDWORKS assemblies and drawings through the Document Manager API and
' writes them either as CSV text or into two XML documents, one for products and one for BOM
' items, and it also runs the PDM migration export. The two XML targets live in the shared fields
' _alxmlARTICLEXML and _alxmlBOMXML, whose builders return the nodes that rows are later appended
' to. Settings in _rtcmTaskConfigMng choose which tables are read (all, only the first name met,
' or names matched by pattern) and rename column titles to ERP field names through SWBomVariables.
' Migration needs an open SQL connection, gathers the folders to extract and hands the file list
' to the article export, and it closes the connection and its log whatever the outcome.
Imports System.IO
Imports EPDM.Interop.epdm
Imports ePDMGatewayStandard2014
Imports ePDMGatewayStandard2014.Talsaro.Library
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library
Imports SolidWorks.Interop.swdocumentmgr
Imports System.Xml
Imports Microsoft.Win32
Imports Talsaro.EPDM.Gateway.Addins_ePDMGateway
Imports <xmlns:ns="ePDMGateway.xsd">


Partial Friend Class TaskProcessor


#Region "Declarations"


    ''' <summary>
    ''' Builds or reopens the product document in _alxmlARTICLEXML and returns its PRODUCTS node.
    ''' With AddToExistingFile and a file already at the path, the file is reopened and its PRODUCTS
    ''' node under the EPDM_GATEWAY root is returned, so new products follow the old ones. Otherwise
    ''' a fresh document gets an EPDM_GATEWAY_ACTION marker and an empty PRODUCTS node. The returned
    ''' node belongs to this document, so nodes made in any other document must be imported before
    ''' they are appended to it.
    ''' </summary>
    Private Function SW_CreateXMLArticle(ssExportArticlePath As String) As XmlNode
        Dim oNode As Object
        Dim oNodeArticle As XmlNode
        Dim ssRootNode As XmlNode

        If _rtcmTaskConfigMng.Configuration.AddToExistingFile Then
            If System.IO.File.Exists(ssExportArticlePath) Then
                _alxmlARTICLEXML = New XmlManagement
                _alxmlARTICLEXML.OpenFile(ssExportArticlePath)

                ssRootNode = _alxmlARTICLEXML.FindNode("EPDM_GATEWAY")
                oNode = _alxmlARTICLEXML.FindNode(ssRootNode, "EPDM_GATEWAY_ACTION")

                oNodeArticle = _alxmlARTICLEXML.FindNode(ssRootNode, "PRODUCTS")
            Else 'The file not exist
                ' The new document already holds the EPDM_GATEWAY root, which the next line looks
                ' up rather than creates.
                _alxmlARTICLEXML = New XmlManagement("EPDM_GATEWAY", "1.0", "utf-8", True)

                ssRootNode = _alxmlARTICLEXML.FindNode("EPDM_GATEWAY")
                oNode = _alxmlARTICLEXML.oXml.CreateNode(XmlNodeType.Element, "EPDM_GATEWAY_ACTION", "")
                oNodeArticle = _alxmlARTICLEXML.oXml.CreateNode(XmlNodeType.Element, "PRODUCTS", "")

                ' The action marker is appended before PRODUCTS, so it comes first in the written
                ' file.
                ssRootNode.AppendChild(oNode)
                ssRootNode.AppendChild(oNodeArticle)

                _alxmlARTICLEXML.SetAttributeValue(oNode, "", "name", "Type")
                _alxmlARTICLEXML.SetAttributeValue(oNode, "", "value", "Export_BOM-SW_Attributs")
            End If
        Else
            ' With AddToExistingFile off, any file at the path is ignored and a fresh document is
            ' built exactly as in the missing-file branch above.
            _alxmlARTICLEXML = New XmlManagement("EPDM_GATEWAY", "1.0", "utf-8", True)

            ssRootNode = _alxmlARTICLEXML.FindNode("EPDM_GATEWAY")
            oNode = _alxmlARTICLEXML.oXml.CreateNode(XmlNodeType.Element, "EPDM_GATEWAY_ACTION", "")
            oNodeArticle = _alxmlARTICLEXML.oXml.CreateNode(XmlNodeType.Element, "PRODUCTS", "")

            ssRootNode.AppendChild(oNode)
            ssRootNode.AppendChild(oNodeArticle)

            _alxmlARTICLEXML.SetAttributeValue(oNode, "", "name", "Type")
            _alxmlARTICLEXML.SetAttributeValue(oNode, "", "value", "Export_BOM-SW_Attributs")
        End If

        Return oNodeArticle
    End Function

    ''' <summary>
    ''' Returns the root that callers add BOM nodes to, beside the EPDM_GATEWAY_ACTION marker. With
    ''' AddToExistingFile and an existing file, that file is reopened, so BOMs are appended.
    ''' Otherwise a new BOM document is built.
    ''' </summary>
    Private Function SW_CreateXMLBOM(ssExportArticlePath As String) As XmlNode
        ' AndAlso means the file system is only checked when appending is enabled.
        If _rtcmTaskConfigMng.Configuration.AddToExistingFile AndAlso System.IO.File.Exists(ssExportArticlePath) Then
            _alxmlBOMXML = New XmlManagement
            _alxmlBOMXML.OpenFile(ssExportArticlePath)
            Return _alxmlBOMXML.FindNode("EPDM_GATEWAY")
        End If
        _alxmlBOMXML = New XmlManagement("EPDM_GATEWAY", "1.0", "utf-8", True)

        Dim ssRootNode As XmlNode = _alxmlBOMXML.FindNode("EPDM_GATEWAY")
        Dim oNode As XmlNode = _alxmlBOMXML.oXml.CreateNode(XmlNodeType.Element, "EPDM_GATEWAY_ACTION", "")

        ssRootNode.AppendChild(oNode)

        _alxmlBOMXML.SetAttributeValue(oNode, "", "name", "Type")
        ' The action value Export_BOM_SW differs from the Export_BOM-SW_Attributs value of the
        ' product document, so the two outputs carry distinct action types.
        _alxmlBOMXML.SetAttributeValue(oNode, "", "value", "Export_BOM_SW")

        Return ssRootNode

    End Function

    ''' <summary>
    ''' Appends every selected BOM table of the document to stCSV, which is extended and never
    ''' cleared. Each table starts with a blank line, then its header row, then its data rows.
    ''' intTableCount receives the number of BOM table names found, visible and hidden together. The
    ''' method returns False when the document cannot be opened, has no BOM table, or has no table
    ''' matching a configured name in NammedTable mode, and also when any exception occurs.
    ''' </summary>
    Public Function SW_ExportBomTableCSV(PathName As String, ByRef stCSV As String, stSeparator As String, ByRef intTableCount As Integer) As Boolean

        Try
            Dim intTableQty As Integer = 0
            Dim lerDocumentReadError As SwDmDocumentOpenError
            Dim swDocument As SwDMDocument13 = Nothing

            ' The extension is compared in lower case, so .SLDASM also opens as an assembly; every
            ' other extension is opened as a drawing.
            If Path.GetExtension(PathName).ToLower = ".sldasm" Then
                swDocument = pswDataManager.GetDocument(PathName, SwDmDocumentType.swDmDocumentAssembly, True, lerDocumentReadError)
            Else
                swDocument = pswDataManager.GetDocument(PathName, SwDmDocumentType.swDmDocumentDrawing, True, lerDocumentReadError)
            End If

            ' GetDocument reports failure through lerDocumentReadError, and that code is logged
            ' with the path. intTableCount is set to 1 here even though no table was read.
            If swDocument Is Nothing Then
                intTableCount = 1
                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg101") & PathName & "   -> err number " & lerDocumentReadError, False)
                Return False
            End If

            ' Visible table names are added before hidden ones, so in FirstTable mode a visible
            ' BOM wins over a hidden one when both exist. The CType to IEnumerable(Of String)
            ' relies on the returned arrays being string arrays.
            Dim raRawBOMArray As Array = swDocument.GetTableNames(SwDmTableType.swDmTableTypeBOM)
            Dim raRawBOMArrayHidden As Array = swDocument.GetTableNames(SwDmTableType.swDmTableTypeBOMHidden)
            Dim lstBOMNames As New List(Of String)
            Dim swTable As SwDMTable3
            Dim lstTableNames As New List(Of String)

            If raRawBOMArray IsNot Nothing Then
                lstTableNames.AddRange(CType(raRawBOMArray, IEnumerable(Of String)))
            End If

            If raRawBOMArrayHidden IsNot Nothing Then
                lstTableNames.AddRange(CType(raRawBOMArrayHidden, IEnumerable(Of String)))
            End If

            If lstTableNames.Count = 0 Then
                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg102") & PathName, False)
                swDocument.CloseDoc()

                Return False
            End If

            intTableQty = lstTableNames.Count

            intTableCount = intTableQty

            If intTableQty = 0 Then
                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg102") & PathName, False)
                swDocument.CloseDoc()

                Return False
            End If

            Dim lstNamedTable As New List(Of String)

            ' NamedTableBOM is split on ";" into patterns, and empty entries are kept. When it is
            ' Nothing the list stays empty, so in NammedTable mode no table matches and the msg279
            ' failure below follows.
            If _rtcmTaskConfigMng.Configuration.NamedTableBOM IsNot Nothing Then
                lstNamedTable = _rtcmTaskConfigMng.Configuration.NamedTableBOM.Split(Char.Parse(";")).ToList
            End If

            ' Set once any table matches a pattern. It is read only after the loop to decide
            ' whether NammedTable mode found anything at all.
            Dim blTableAcheive As Boolean = False
            Dim lstInfoTab As New List(Of InfoTable)
            Dim bTitleExist As Boolean = False

            For Each stTableName As String In lstTableNames
                If _rtcmTaskConfigMng.Configuration.TypeExportSWTableBOM = TaskConfigData.eTypeExportSWTableBOM.NammedTable Then
                    Dim blFindTable As Boolean = False

                    For Each stNamed As String In lstNamedTable
                        If ePDMGatewayStandard.mcStrings.CheckEgalityWithJoker(stTableName, stNamed) Then
                            blFindTable = True
                            blTableAcheive = True
                            Exit For
                        End If
                    Next

                    If blFindTable = False Then
                        Continue For
                    End If
                End If

                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg103") & stTableName, False)

                ' lstInfoTab holds the table names already started. A name met for the first time
                ' gets a blank separator line. A repeated name sets bTitleExist, which moves the
                ' first row read by one further into the table.
                If lstInfoTab.Find(Function(it) it.Name = stTableName) Is Nothing Then
                    ' In FirstTable mode only the first table name met is exported. Any later table
                    ' with a different name is skipped, while a repeated name still adds its rows
                    ' without a new blank line.
                    If _rtcmTaskConfigMng.Configuration.TypeExportSWTableBOM = TaskConfigData.eTypeExportSWTableBOM.FirstTable AndAlso lstInfoTab.Count <> 0 Then
                        Continue For
                    End If
                    lstInfoTab.Add(New InfoTable With {.Name = stTableName, .XML = Nothing})

                    stCSV = stCSV & Environment.NewLine

                    bTitleExist = False
                Else
                    bTitleExist = True
                End If

                swTable = swDocument.GetTable(stTableName)

                Dim inLoopIncrement As Integer
                Dim inLoopStart As Integer
                Dim inLoopEnd As Integer

                ' Works out which rows to read and in what order. With the header on top and 5
                ' rows plus a visible title, rows 1 to 4 are read upward in index, and row 1 is
                ' the header. With the header at the bottom and 5 rows plus a visible title, rows
                ' 3 down to 0 are read, and row 3 is the header. Either way the first row visited
                ' is the header.
                If swTable.GetHeaderStyle = SwDmTableHeaderStyle.SwDmTableHeaderStyleBottom Then
                    inLoopIncrement = -1

                    inLoopStart = 0

                    If swTable.IsTitleVisible Or bTitleExist Then
                        inLoopEnd = swTable.GetRowCount - 2
                    Else
                        inLoopEnd = swTable.GetRowCount - 1
                    End If
                Else
                    inLoopIncrement = 1
                    inLoopStart = swTable.GetRowCount - 1

                    If swTable.IsTitleVisible Or bTitleExist Then
                        inLoopEnd = 1
                    Else
                        inLoopEnd = 0
                    End If
                End If

                Dim stText As String = ""
                Dim stCellText As String = ""

                ' The loop runs from inLoopEnd toward inLoopStart. With the header on top, a
                ' visible title and a single row, the range is 1 To 0 Step 1, which runs zero
                ' times, so only the blank line is written for that table.
                For intRowCount = inLoopEnd To inLoopStart Step inLoopIncrement

                    If intRowCount = inLoopEnd Then
                        ' Types of information in header row

                        stText = ""

                        For inCol As Integer = 0 To swTable.GetColumnCount - 1

                            ' Cell types include normal, merged, and blocked cells but are not returned
                            ' Text as it appears in the cell in SOLIDWORKS
                            ' contents of cell at intRow, inCol

                            swTable.GetCellText(intRowCount, inCol, stCellText)

                            ' Header cells are only emitted when SWBomVariables is set. Otherwise
                            ' stText stays empty and the header line is written as a bare newline.
                            ' A title equal to some EPDMVar is replaced by that entry's ERPField,
                            ' and any other title is kept as is.
                            If _rtcmTaskConfigMng.Configuration.SWBomVariables IsNot Nothing Then

                                Dim rvField As TaskConfigData.ExportData

                                rvField = _rtcmTaskConfigMng.Configuration.SWBomVariables.Find(Function(rv) rv.EPDMVar = stCellText)

                                If rvField IsNot Nothing Then
                                    stCellText = rvField.ERPField
                                End If

                                stCellText = FormatCSV(stCellText, stSeparator)

                                ' Cells are joined with a semicolon. IIf evaluates both branches,
                                ' which is harmless here because both are plain strings.
                                stText = IIf(stText = "", stCellText, stText & ";" & stCellText)

                            End If
                        Next

                        stCSV = stCSV & stText
                        stCSV = stCSV & Environment.NewLine
                    Else
                        stText = ""

                        ' Types of information in all other rows 
                        For inCol As Integer = 0 To swTable.GetColumnCount - 1
                            ' Data cells are written without the title mapping and only pass
                            ' through FormatCSV.
                            swTable.GetCellText(intRowCount, inCol, stCellText)
                            stCellText = FormatCSV(stCellText, stSeparator)
                            stText = IIf(stText = "", stCellText, stText & ";" & stCellText)
                        Next

                        stCSV = stCSV & stText
                        stCSV = stCSV & Environment.NewLine
                    End If
                Next
            Next

            ' In NammedTable mode, a document whose BOM tables all fail to match the patterns
            ' counts as a failure and logs the configured pattern string.
            If _rtcmTaskConfigMng.Configuration.TypeExportSWTableBOM = TaskConfigData.eTypeExportSWTableBOM.NammedTable AndAlso blTableAcheive = False Then
                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg279") & _rtcmTaskConfigMng.Configuration.NamedTableBOM, False)
                Return False
            End If

            ' The document is closed only after all tables have been read, because swTable reads
            ' cells from it.
            swDocument.CloseDoc()

            Return True
        Catch E As Exception
            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg104") & E.Message, False)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Quotes a cell for CSV. Text with a double quote is always wrapped and its quotes are
    ''' doubled, so He said "x" becomes "He said ""x""". Text that only contains stSeparator is
    ''' wrapped without change, so a;b with ";" becomes "a;b". If stSeparator is an empty string,
    ''' IndexOf returns 0 and every cell is wrapped in quotes.
    ''' </summary>
    Private Function FormatCSV(ByVal stText As String, ByVal stSeparator As String) As String

        If stText.IndexOf("""") >= 0 Then
            stText = """" & stText.Replace("""", """""") & """"
        ElseIf stText.IndexOf(stSeparator) >= 0 Then
            stText = """" & stText & """"
        End If

        Return stText
        
    End Function

    ''' <summary>
    ''' Turns each selected BOM table of a drawing into XML, and always opens the file as a drawing.
    ''' The header row fills lstColumn with column titles. Each data row then becomes one PRODUCT
    ''' appended under sxmlArticleRootNode and one BOM_ITEM under the table node that AddHeaderBOMSW
    ''' returns. Table selection, intTableCount and the False results follow the same rules as the
    ''' CSV export.
    ''' </summary>
    Public Function SW_ExportBomTableXML(ByVal fcFieldConverter As FieldConverter2, ByVal PathName As String, ByVal oArticleXML As XmlManagement, ByRef sxmlArticleRootNode As XmlNode, ByVal oBOMXML As XmlManagement, ByRef sxmlBOMRootNode As XmlNode, ByRef intTableCount As Integer) As Boolean

        Try
            Dim intTableQty As Integer = 0
            Dim lerDocumentReadError As SwDmDocumentOpenError
            Dim swDocument As SwDMDocument13
            Dim swTable As SwDMTable3

            swDocument = pswDataManager.GetDocument(PathName, SwDmDocumentType.swDmDocumentDrawing, True, lerDocumentReadError)

            If swDocument Is Nothing Then
                intTableCount = 1
                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg101") & PathName & "   -> err number " & lerDocumentReadError, False)
                Return False
            End If

            Dim raRawBOMArray As Array = swDocument.GetTableNames(SwDmTableType.swDmTableTypeBOM)
            Dim raRawBOMArrayHidden As Array = swDocument.GetTableNames(SwDmTableType.swDmTableTypeBOMHidden)
            Dim lstColumn As New List(Of String)
            Dim lstTableNames As New List(Of String)

            If raRawBOMArray IsNot Nothing Then
                lstTableNames.AddRange(CType(raRawBOMArray, IEnumerable(Of String)))
            End If

            If raRawBOMArrayHidden IsNot Nothing Then
                lstTableNames.AddRange(CType(raRawBOMArrayHidden, IEnumerable(Of String)))
            End If

            If lstTableNames.Count = 0 Then
                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg102") & PathName, False)
                swDocument.CloseDoc()

                Return False
            End If

            intTableQty = lstTableNames.Count

            intTableCount = intTableQty

            If intTableQty = 0 Then
                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg102") & PathName, False)
                swDocument.CloseDoc()

                Return False
            End If

            Dim lstNamedTable As New List(Of String)

            If _rtcmTaskConfigMng.Configuration.NamedTableBOM IsNot Nothing Then
                lstNamedTable = _rtcmTaskConfigMng.Configuration.NamedTableBOM.Split(Char.Parse(";")).ToList
            End If

            Dim blTableAcheive As Boolean = False
            Dim lstInfoTab As New List(Of InfoTable)

            For Each stTableName As String In lstTableNames
                ' Unlike the CSV export, each table name is logged before the name filter, so
                ' tables that are then skipped also appear in the log.
                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg103") & " " & stTableName, False)

                Dim stTableType As String
                Dim lerTableError As SwDmTableError

                If _rtcmTaskConfigMng.Configuration.TypeExportSWTableBOM = TaskConfigData.eTypeExportSWTableBOM.NammedTable Then
                    Dim blFindTable As Boolean = False

                    For Each stNamed As String In lstNamedTable
                        If ePDMGatewayStandard.mcStrings.CheckEgalityWithJoker(stTableName, stNamed) Then
                            blFindTable = True
                            blTableAcheive = True
                            Exit For
                        End If
                    Next

                    If blFindTable = False Then
                        Continue For
                    End If
                End If

                swTable = swDocument.GetTable(stTableName)

                ePDMGatewayStandard.myCAD_WriteInLog(swTable.ReferencedDocumentName(lerTableError), False)

                ' The file name of the table's referenced document, with its directory removed
                ' below, is passed to AddHeaderBOMSW when the table node is created.
                stTableType = swTable.ReferencedDocumentName(lerTableError)

                Dim fntFindTable As InfoTable
                Dim nodeBomSW As XmlNode

                fntFindTable = lstInfoTab.Find(Function(it) it.Name = stTableName)

                ' The first time a name is met, a new table node is created and remembered in
                ' lstInfoTab. A repeated name reuses that node, so its rows join the same node
                ' instead of a second one.
                If fntFindTable Is Nothing Then
                    If _rtcmTaskConfigMng.Configuration.TypeExportSWTableBOM = TaskConfigData.eTypeExportSWTableBOM.FirstTable AndAlso lstInfoTab.Count <> 0 Then
                        Continue For
                    End If
                    nodeBomSW = AddHeaderBOMSW(Path.GetFileName(stTableType), fcFieldConverter, sxmlArticleRootNode, sxmlBOMRootNode, stTableName)
                    lstInfoTab.Add(New InfoTable With {.Name = stTableName, .XML = nodeBomSW})
                Else
                    nodeBomSW = fntFindTable.XML
                End If

                Dim stText As String = ""

                Dim inLoopIncrement As Integer
                Dim inLoopStart As Integer
                Dim inLoopEnd As Integer

                If swTable.GetHeaderStyle = SwDmTableHeaderStyle.SwDmTableHeaderStyleBottom Then
                    inLoopIncrement = -1

                    inLoopStart = 0

                    ' Here a repeated table name does not shift the first row, unlike the CSV
                    ' export, so the same header row is read again for each occurrence.
                    If swTable.IsTitleVisible Then
                        inLoopEnd = swTable.GetRowCount - 2
                    Else
                        inLoopEnd = swTable.GetRowCount - 1
                    End If
                Else
                    inLoopIncrement = 1
                    inLoopStart = swTable.GetRowCount - 1

                    If swTable.IsTitleVisible Then
                        inLoopEnd = 1
                    Else
                        inLoopEnd = 0
                    End If
                End If

                For intRowCount As Integer = inLoopEnd To inLoopStart Step inLoopIncrement

                    If intRowCount = inLoopEnd Then
                        ' Types of information in header row
                        lstColumn.Clear()
                        For inCol As Integer = 0 To swTable.GetColumnCount - 1

                            ' Cell types include normal, merged, and blocked cells but are not returned
                            ' Text as it appears in the cell in SOLIDWORKS
                            ' contents of cell at intRow, inCol
                            swTable.GetCellText(intRowCount, inCol, stText)

                            lstColumn.Add(stText)
                        Next
                    Else
                        ' Data rows are matched to titles by column index, so each cell is named
                        ' by the header cell in the same column.
                        AddSWRowToXMM(intRowCount, swTable, lstColumn, oArticleXML, sxmlArticleRootNode, oBOMXML, nodeBomSW)
                    End If
                Next
            Next

            If _rtcmTaskConfigMng.Configuration.TypeExportSWTableBOM = TaskConfigData.eTypeExportSWTableBOM.NammedTable AndAlso blTableAcheive = False Then
                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg279") & _rtcmTaskConfigMng.Configuration.NamedTableBOM, False)
                Return False
            End If

            swDocument.CloseDoc()

            Return True
        Catch E As Exception
            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg104") & E.Message, False)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Builds one PRODUCT and one BOM_ITEM for a table row, holding one FIELD per column in column
    ''' order. The title from the header row is renamed through SWBomVariables the same way as in
    ''' the CSV header. Both nodes are created in the oArticleXML and oBOMXML documents and then
    ''' copied into the documents that own the target roots.
    ''' </summary>
    Private Function AddSWRowToXMM(inRow As Integer, swDmTable As SwDMTable3, lstColunm As List(Of String), oArticleXML As XmlManagement, ByRef sxmlArticleRootNode As XmlNode, oBOMXML As XmlManagement, ByRef sxmlBOMRootNode As XmlNode)
        Dim nodeArticle As XmlNode = Nothing
        Dim nodeBom As XmlNode = Nothing

        Dim stValue As String = ""
        Dim workArticleNode As XmlNode
        Dim workBOmNode As XmlNode

        For inCol As Integer = 0 To swDmTable.GetColumnCount - 1

            swDmTable.GetCellText(inRow, inCol, stValue)

            Dim stName As String = lstColunm(inCol)

            If _rtcmTaskConfigMng.Configuration.SWBomVariables IsNot Nothing Then

                Dim rvField As TaskConfigData.ExportData

                rvField = _rtcmTaskConfigMng.Configuration.SWBomVariables.Find(Function(rv) rv.EPDMVar = stName)

                If rvField IsNot Nothing Then
                    stName = rvField.ERPField
                End If

            End If

            ' nodeArticle and nodeBom start as Nothing and are passed ByRef, so the first column
            ' creates the container and every later column adds to the same node.
            AddArticleSWInXML(oArticleXML, nodeArticle, stName, stValue)
            AddBOMSWInXML(oBOMXML, nodeBom, stName, stValue)
        Next

        ' ImportNode is required because XmlNode.AppendChild throws when the node belongs to
        ' another XmlDocument. The import makes a deep copy, and the copy is what gets appended.
        workArticleNode = sxmlArticleRootNode.OwnerDocument.ImportNode(nodeArticle, True)
        workBOmNode = sxmlBOMRootNode.OwnerDocument.ImportNode(nodeBom, True)

        sxmlArticleRootNode.AppendChild(workArticleNode)
        sxmlBOMRootNode.AppendChild(workBOmNode)

    End Function

    ''' <summary>
    ''' Adds one FIELD with name and value attributes to sxmlArticleNode, creating the PRODUCT
    ''' container on the first call. For columns ITEM NO.=1 and PART NUMBER=ABC, the row yields a
    ''' PRODUCT with two FIELD children in that order.
    ''' </summary>
    Private Sub AddArticleSWInXML(ByRef r_alxmlXMLMgt As XmlManagement, ByRef sxmlArticleNode As XmlNode, stname As String, stValue As String)

        If sxmlArticleNode Is Nothing Then
            sxmlArticleNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "PRODUCT", "")
        End If

        Dim sxmlVaultRoot As System.Xml.XmlNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "FIELD", "")

        r_alxmlXMLMgt.SetAttributeValue(sxmlVaultRoot, "", "name", stname)
        r_alxmlXMLMgt.SetAttributeValue(sxmlVaultRoot, "", "value", stValue)

        sxmlArticleNode.AppendChild(sxmlVaultRoot)
    End Sub

    ''' <summary>
    ''' Same as the product version, but the container created on the first call is a BOM_ITEM.
    ''' </summary>
    Private Sub AddBOMSWInXML(ByRef r_alxmlXMLMgt As XmlManagement, ByRef sxmlBOMNode As XmlNode, stname As String, stValue As String)

        If sxmlBOMNode Is Nothing Then
            sxmlBOMNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "BOM_ITEM", "")
        End If

        Dim sxmlVaultRoot As System.Xml.XmlNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "FIELD", "")

        r_alxmlXMLMgt.SetAttributeValue(sxmlVaultRoot, "", "name", stname)
        r_alxmlXMLMgt.SetAttributeValue(sxmlVaultRoot, "", "value", stValue)

        sxmlBOMNode.AppendChild(sxmlVaultRoot)

    End Sub

#End Region

#Region "PDM Migration"
    ''' <summary>
    ''' Runs the migration export and returns False when the SQL connection is missing, when a
    ''' folder extraction fails, when the article export fails, or when an exception occurs. The
    ''' migration log is created first, under ExportDirectory\Logs.
    ''' </summary>
    Private Function ePDM_Migration() As Boolean
        Dim listlastAddSubFolder As New List(Of String)
        Dim lstFolderMigration As New List(Of Folder)()
        Dim boolCheck As Boolean

        oLogMigration = ePDMGatewayStandard.CreateLogFile("PDM Gateway-Migration", Path.Combine(_rtcmTaskConfigMng.Configuration.ExportDirectory, "Logs"), 5, True)

        boolCheck = True

        ' Without a connection the method returns at once, and LastErrorMessage holds the msg221
        ' text.
        If SQLConnection.p_SQLConnection Is Nothing Then
            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg221"), False)
            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("ucTaskBOM.Label4.Text"), False)

            LastErrorMessage = ePDMGatewayStandard.mcmyCAD.Traduction2("msg221")
            boolCheck = False

            Return boolCheck
        End If

        Try
            ' Folder collection runs unless both ExportAllVersions and ExportFileByDate are
            ' enabled. When both are on, the step is skipped and the article export gets an empty
            ' folder list.
            If (_rtcmTaskConfigMng.Configuration.ExportAllVersions = False OrElse _rtcmTaskConfigMng.Configuration.ExportFileByDate = False) Then
                intCalculAllVersion = 0
                intCalculAllConfiguration = 0
                intCalculAllArticle = 0

                ' Exit Try with no files jumps straight to Finally and skips the article export
                ' too, so the method returns True.
                If _gliedmFilesAndParents.Count = 0 Then
                    Exit Try
                End If

                ' Only the first entry is checked. If it has no EpdmFile, the whole list is
                ' replaced by the result of GetAllMigrationFile, which also receives
                ' lstFolderMigration.
                If _gliedmFilesAndParents(0).EpdmFile Is Nothing Then
                    ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg105"), False)
                    _gliedmFilesAndParents = GetAllMigrationFile(_gliedmFilesAndParents, lstFolderMigration)
                Else
                    ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg106"), False)

                    For Each FAP As Addins_ePDMGateway.FileAndParent In _gliedmFilesAndParents
                        ' A parent folder is queued only when IsIDExist returns False for its ID,
                        ' and at most once for each folder path.
                        If SQLConnection.IsIDExist("-1", FAP.ParentFolder.ID, _rtcmTaskConfigMng.Configuration.ExportAllVersions) = False AndAlso lstFolderMigration.Find(Function(f) f.Path = FAP.ParentFolder.Path) Is Nothing Then
                            lstFolderMigration.Add(New Folder(_riedmVault, FAP.ParentFolder, ePDMGatewayStandard))
                        End If
                    Next

                    ' This writes to the shared configuration object, so ExportAllVersions stays
                    ' False for later code that reads it.
                    _rtcmTaskConfigMng.Configuration.ExportAllVersions = False
                End If

                _ExportXMLMigration = New ClExportXml(ePDMGatewayStandard, _rtcmTaskConfigMng, _riedmVault, _rssExportDirectory, DateTime.Now)

                oTaskInstance.SetProgressRange(0, 0, ePDMGatewayStandard.mcmyCAD.Traduction2("msg111"))

                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg111"), False)

                If lstFolderMigration IsNot Nothing Then
                    For Each fdFolderMigration As Folder In lstFolderMigration
                        ' Every folder is extracted even after an earlier one fails, and any
                        ' failure leaves boolCheck False.
                        If Not SharedFunction.GetExtractFolder(ePDMGatewayStandard, _rtcmTaskConfigMng, fdFolderMigration) Then
                            boolCheck = False
                        End If
                    Next
                End If
            End If

            ' The article export runs even after a failed folder extraction, and that failure
            ' is kept in the return value.
            boolCheck = ExportAllArticleMigration(lstFolderMigration, _gliedmFilesAndParents) AndAlso boolCheck

            boolCheck = boolCheck
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("error in ePDM_Migration: " & ex.Message, False)
            boolCheck = False
        Finally
            ' Finally closes the SQL connection on every path through the Try, including Exit Try
            ' and exceptions.
            If SQLConnection IsNot Nothing Then
                SQLConnection.Close()
            End If

            ' Errors while closing the log are swallowed so they cannot replace the result.
            ' oLogMigration is set to Nothing only when Close succeeds.
            Try
                oLogMigration.Close()
                oLogMigration = Nothing
            Catch ex As Exception

            End Try
        End Try

        Return boolCheck
    End Function

#End Region

End Class
