Imports System.IO
Imports System.Reflection
Imports EPDM.Interop.epdm
Imports ePDMGatewayStandard2014.Talsaro.Library
Imports Talsaro.EPDM.Gateway
Imports Xunit

''' <summary>
''' The export task's jobs, run from TaskProcessor on, behind the licence check of
''' TaskRun, on a stand-in vault made for each test.
''' </summary>
Public Class ExportJobTests

    ''' <summary>
    ''' "name:quantity" of the lines of a BOM element, and the Number field of articles.
    ''' </summary>
    Private Shared Function Lines(bom As XElement) As String()
        Return bom.Element("BOM_ITEMS_LIST").Elements("BOM_ITEM").Select(Function(i) i.@name & ":" & i.@Quantity).ToArray()
    End Function

    Private Shared Function Numbers(doc As XDocument) As String()
        Return doc.Descendants("PRODUCT").Select(Function(p) p.@name & "=" & p.Descendants("FIELD").First(Function(f) f.@name = "Number").@value).ToArray()
    End Function

    ' One article file holding every article, one first-level BOM file named by its pattern.
    <Fact>
    Public Sub Export_Xml2015_FirstLevel()
        Dim v As New ExportVault()
        v.Settings.Configuration.BomFileName = "BOM-|Number|"

        Assert.True(v.Export("frame.sldasm"))

        Assert.Equal({"frame.sldasm=F-300", "plate.sldprt=P-100", "hinge.sldasm=H-400", "bolt.sldprt=B-200"}, Numbers(v.Xml("ART-frame.xml")))
        Dim boms = v.Xml("BOM-F-300.xml").Descendants("BOM_ONE_LEVEL").ToDictionary(Function(b) b.@name)
        Assert.Equal({"plate.sldprt:1", "hinge.sldasm:2"}, Lines(boms("frame.sldasm")))
        Assert.Equal({"bolt.sldprt:2"}, Lines(boms("hinge.sldasm")))

        ' A folder beside the vault root, named with the root's name as its start, is outside
        ' the vault.
        v.Settings.Configuration.ExportDirectory = v.Vault.RootFolderPath & "-out"
        Assert.True(v.Export("frame.sldasm"))
        Dim articles = XDocument.Load(Path.Combine(v.Vault.RootFolderPath & "-out", "EPDM", "ART-frame.xml"))
        Assert.Equal({"frame.sldasm=F-300", "plate.sldprt=P-100", "hinge.sldasm=H-400", "bolt.sldprt=B-200"}, Numbers(articles))
    End Sub

    ' Multi-level BOM (sub-assembly lines nested, ranked) and one file per article.
    <Fact>
    Public Sub Export_MultiLevel_OneFilePerArticle()
        Dim v As New ExportVault()
        v.Settings.Configuration.MultiNiveau = True
        v.Settings.Configuration.ExportMultiFiles = True

        Assert.True(v.Export("frame.sldasm"))

        Assert.Equal({"bolt.sldprt=B-200"}, Numbers(v.Xml("ART-bolt.xml")))
        Assert.Equal({"plate.sldprt=P-100"}, Numbers(v.Xml("ART-plate.xml")))
        Dim head = v.Xml("BOM-frame.xml").Root.Element("BOM_MULTI")
        Assert.Equal({"plate.sldprt:1", "hinge.sldasm:2"}, Lines(head))
        Dim hinge = head.Element("BOM_ITEMS_LIST").Elements().Last()
        Assert.Equal("001/001", hinge.@Rank)
        Assert.Equal({"bolt.sldprt:2"}, Lines(hinge))
    End Sub

    ' The 2012 layout through the embedded XSL sheets.
    <Fact>
    Public Sub Export_Layout2012()
        Dim v As New ExportVault()
        v.Settings.Configuration.ExportTypeXml = TaskConfigData.eExportTypeXml.Format2012

        Assert.True(v.Export("frame.sldasm"))

        Dim art = v.Xml("ART-frame.xml")
        Assert.Equal("Export_BOM_Attributs", art.Root.Element("EPDM_GATEWAY_ACTION").@value)
        Assert.Equal({"frame.sldasm=F-300", "plate.sldprt=P-100", "hinge.sldasm=H-400", "bolt.sldprt=B-200"}, Numbers(art))
        Dim bom = v.Xml("BOM-frame.xml")
        Assert.Equal("Export_BOM_Mononiveau", bom.Root.Element("EPDM_GATEWAY_ACTION").@value)
        Dim frame = bom.Descendants("BOM").Single(Function(b) b.@name = "frame.sldasm")
        Assert.Equal({"P-100|1", "H-400|2"}, frame.Descendants("BOM_ITEM").Select(Function(i) i.Elements("FIELD").First(Function(f) f.@name = "Number").@value & "|" & i.Elements("FIELD").First(Function(f) f.@name = "QTY").@value))
    End Sub

    ' Generic CSV (through the embedded XSL) and the Clipper CSV of a multi-level BOM.
    <Fact>
    Public Sub Export_GenericCsv_And_ClipperCsv()
        Dim v As New ExportVault()
        v.Settings.Configuration.ExportMode = TaskConfigData.eExportMode.CSV
        Assert.True(v.Export("frame.sldasm"))
        Assert.Equal({"frame;Default;F-300;Frame;", "plate;Default;P-100;Plate;", "hinge;Default;H-400;Hinge;", "bolt;Default;B-200;Bolt;"}, v.Lines("ART-frame.csv"))
        Assert.Contains("frame;Default;2;hinge;Default;BOM;H-400;2;", v.Lines("BOM-frame.csv"))

        Dim c As New ExportVault()
        c.Settings.Configuration.ExportMode = TaskConfigData.eExportMode.CSV
        c.Settings.Configuration.ExportTypeCsv = TaskConfigData.eExportTypeCsv.Clipper
        c.Settings.Configuration.MultiNiveau = True
        Assert.True(c.Export("frame.sldasm"))
        Assert.Equal({"F-300;Frame;", "P-100;Plate;", "H-400;Hinge;", "B-200;Bolt;"}, c.Lines("ART-frame.csv"))
        Assert.Equal({"PIECE;frame;001;F-300;", "LIEN;frame;plate;;1;P-100;1;", "LIEN;frame;hinge;001/001;2;H-400;2;",
                      "PIECE;hinge;001;H-400;", "LIEN;hinge;bolt;;2;B-200;2;"}, c.Lines("BOM-frame.csv"))
        c.Settings.Configuration.ExportHeadLine = True
        Assert.True(c.Export("frame.sldasm"))
        Assert.Equal({"Number;Description;", "F-300;Frame;"}, c.Lines("ART-frame.csv").Take(2))
        Assert.Equal({"Number;", "PIECE;frame;001;F-300;"}, c.Lines("BOM-frame.csv").Take(2))
    End Sub

    ' The BOM tables of the drawing, read through the document reader, to CSV and to XML: the
    ' first table (FirstTable) or every table (AllTable), each row under its own table's columns.
    <Fact>
    Public Sub SolidWorksBomTable_FromTheDrawing_ToCsvAndXml()
        Dim v As New ExportVault()
        v.Settings.Configuration.NomenclatureType = TaskConfigData.eNomenclatureType.Nammed
        v.Settings.Configuration.ExportMode = TaskConfigData.eExportMode.CSV
        Assert.True(v.Export("frame.slddrw"))
        Assert.Equal({"ITEM;PART;QTY", "1;P-100;1", "2;H-400;2"}, v.Lines("BOM-frame.csv").Skip(3))

        v.Settings.Configuration.ExportMode = TaskConfigData.eExportMode.XML
        Assert.True(v.Export("frame.slddrw"))
        Dim table = v.Xml("BOM-frame.xml").Root.Elements("BOM_SW").Single()
        Assert.Equal("BOM1", table.@name)
        Assert.Equal({"P-100", "H-400"}, table.Descendants("FIELD").Where(Function(f) f.@name = "PART").Select(Function(f) f.@value))

        v.Settings.Configuration.TypeExportSWTableBOM = TaskConfigData.eTypeExportSWTableBOM.AllTable
        Assert.True(v.Export("frame.slddrw"))
        Dim tables = v.Xml("BOM-frame.xml").Root.Elements("BOM_SW").ToArray()
        Assert.Equal({"BOM1", "BOM2"}, tables.Select(Function(t) t.@name))
        Assert.Equal({"ITEM", "PART", "QTY"}, tables(0).Descendants("BOM_ITEM").First().Elements("FIELD").Select(Function(f) f.@name))
        Assert.Equal({"POS=A", "REF=B-200", "NAME=Bolt", "COUNT=4"}, tables(1).Descendants("BOM_ITEM").Single().Elements("FIELD").Select(Function(f) f.@name & "=" & f.@value))

        ' The parent's header with no variable set, then appended to the file already there.
        v.Settings.Configuration.ExportSWParent = True
        Assert.True(v.Export("frame.slddrw"))
        v.Settings.Configuration.AddToExistingFile = True
        Assert.True(v.Export("frame.slddrw"))
        Assert.Equal({"BOM1", "BOM2", "BOM1", "BOM2"}, v.Xml("BOM-frame.xml").Root.Elements("BOM_SW").Select(Function(t) t.@name))

        ' A BOM named into a subfolder, with an answer of the same name and no answer folder.
        With v.Settings.Configuration
            .AddToExistingFile = False
            .BomFileName = "sub/BOM-|I#Name|"
            .ImportUseReponseFile = True
            .ImportNameXMLBOM = .BomFileName
        End With
        Assert.True(v.Export("frame.slddrw"))
        Assert.Equal(2, v.Xml("sub/BOM-frame.xml").Root.Elements("BOM_SW").Count())
    End Sub

    ' What runs without the CAD program: the drawing's PDF and the models' 3D PDFs copied to
    ' the PDF folders.
    <Fact>
    Public Sub ExistingPdfs_CopiedToThePdfFolders()
        Dim v As New ExportVault()
        With v.Settings.Configuration
            .PDFExportInFolder = True
            .PDFFolderExport = Path.Combine(v.Out, "PDF")
            .PDFExport3D_PDFExportInFolder = True
            .PDFExport3D_PPDFFolder = "|I#absolutedirectory|\PDF3D"
            .PDFExport3D_PDFFolderExport = Path.Combine(v.Out, "PDF3D")
        End With
        Dim local = v.Folder.LocalPath
        Directory.CreateDirectory(Path.Combine(local, "PDF"))
        Directory.CreateDirectory(Path.Combine(local, "PDF3D"))
        File.WriteAllText(Path.Combine(local, "PDF", "frame.pdf"), "2D")
        File.WriteAllText(Path.Combine(local, "PDF3D", "plate.pdf"), "3D")

        Assert.True(v.Export("frame.sldasm"))

        Assert.Equal("2D", File.ReadAllText(Path.Combine(v.Out, "PDF", "frame.pdf")))
        Assert.Equal("3D", File.ReadAllText(Path.Combine(v.Out, "PDF3D", "plate.pdf")))
    End Sub

    ' The cut list of a weldment part, read through the document reader, as its BOM lines.
    <Fact>
    Public Sub CutList_BecomesTheLinesOfTheWeldment()
        Dim v As New ExportVault()
        v.Settings.Configuration.MultiNiveau = True
        v.Settings.Configuration.ExportCutListFolder = True
        v.Settings.Configuration.CutListBomVariables.Add(New TaskConfigData.ExportData("*", "LEN", "LENGTH", 0, "", "*"))

        Assert.True(v.Export("weld.sldprt"))

        Dim item = v.Xml("BOM-weld.xml").Descendants("BOM_ITEM").Single()
        Assert.Equal("3", item.@Quantity)
        Assert.Equal("500", item.Elements("FIELD").Single(Function(f) f.@name = "LEN").@value)
    End Sub

    ' The user's XSLT on the articles of one class, and on the BOM file under its own name; with
    ' all the BOM's articles exported, those met only in the BOM get their class too.
    <Fact>
    Public Sub UserXslt_PerArticleClass_AndOnTheBomFile()
        Dim v As New ExportVault()
        Dim xsl = Path.Combine(v.Root, "wrap.xsl")
        File.WriteAllText(xsl, "<xsl:stylesheet version='1.0' xmlns:xsl='http://www.w3.org/1999/XSL/Transform'>" &
                          "<xsl:template match='/'><WRAP><xsl:copy-of select='.'/></WRAP></xsl:template></xsl:stylesheet>")
        With v.Settings.Configuration
            .ExportAllArticles = False
            .UseXSLT = True
            .UseClassArticle = True
            .ListClasseArticle.Add(New TaskConfigData.ClasseData("Assembly", "|I#Name|", 0, "frame"))
            .ListClasseArticle.Add(New TaskConfigData.ClasseData("Part", "|I#Name|", 0, "*"))
            .ListXSLT.Add(New TaskConfigData.XSLTInfo(TaskConfigData.TypeXSLT.Article, "Assembly", xsl, ""))
            .ListXSLT.Add(New TaskConfigData.XSLTInfo(TaskConfigData.TypeXSLT.BOM, "", xsl, "ERP-|I#name|"))
        End With

        Assert.True(v.Export("frame.sldasm", "plate.sldprt"))

        Assert.Equal({"WRAP", "PRODUCT"}, v.Xml("ART-frame.xml").Root.Element("PRODUCTS").Elements().Select(Function(e) e.Name.LocalName))
        Assert.Equal("WRAP", v.Xml("ERP-BOM-frame.xml").Root.Name.LocalName)

        v.Settings.Configuration.ExportAllArticles = True
        v.Settings.Configuration.ListXSLT(0) = New TaskConfigData.XSLTInfo(TaskConfigData.TypeXSLT.Article, "Part", xsl, "")
        Assert.True(v.Export("frame.sldasm"))
        Dim products = v.Xml("ART-frame.xml").Root.Element("PRODUCTS")
        Assert.Equal({"PRODUCT", "WRAP", "WRAP", "WRAP"}, products.Elements().Select(Function(e) e.Name.LocalName))
        Assert.Equal({"Assembly", "Part", "Part", "Part"}, products.Descendants("PRODUCT").Select(Function(p) p.@Class))
    End Sub

    ' The ERP's answer file read back after the export; the variable it maps is set through
    ' the API and the answer is archived.
    <Fact>
    Public Sub ErpAnswerFile_UpdatesTheVaultVariable()
        Dim v As New ExportVault()
        Dim answers = Path.Combine(v.Root, "answers")
        With v.Settings.Configuration
            .ImportUseReponseFile = True
            .ImportNameXMLArticle = "ANS-|I#Name|"
            .ImportPathCheckFolder = answers
            .ImportWaitReponseFile = 5
            .ImportUseListVariables = True
            .ImportListVariables.Add(New TaskConfigData.ExportData("*", "ERPCODE", "Number", 0, "", ""))
        End With
        Directory.CreateDirectory(answers)
        File.WriteAllText(Path.Combine(answers, "ANS-frame.xml"), "<EPDM_GATEWAY><EPDM_GATEWAY_ACTION name='Type' value='Import_Attributs'/>" &
                          "<PRODUCTS><PRODUCT><FIND name='Name' value='plate'/><FIND name='CONFIG' value='Default'/><FIELD name='ERPCODE' value='ERP-1'/></PRODUCT></PRODUCTS></EPDM_GATEWAY>")

        Assert.True(v.Export("frame.sldasm"))

        Assert.Equal("ERP-1", v.Var("plate.sldprt", "Number"))
        Assert.True(File.Exists(Path.Combine(v.Out, "Archives", "ANS-frame.xml")))
    End Sub

    ' The external program after each generated file, or once at the end, its exit code
    ' compared with the configured success code.
    <Fact>
    Public Sub ExternalProgram_PerFileOrOnceAtEnd()
        Dim v As New ExportVault()
        Dim calls = Path.Combine(v.Root, "calls.txt")
        File.WriteAllText(Path.Combine(v.Root, "erp.sh"), "echo ""$1"" >> '" & calls & "'" & vbLf & "exit 3" & vbLf)
        With v.Settings.Configuration
            .MigrationStartExe = True
            .MigrationStartExePath = "/bin/sh"
            .MigrationStartExeArg = Path.Combine(v.Root, "erp.sh") & " $File"
            .MigrationStartExeReturnCodeSucess = 3
        End With
        Assert.True(v.Export("frame.sldasm"))
        Assert.Equal({"ART-frame.xml", "BOM-frame.xml"}, File.ReadAllLines(calls).Select(Function(l) Path.GetFileName(l)))

        ' A file that the user's XSLT writes under another name is passed under that name.
        File.Delete(calls)
        Dim xsl = Path.Combine(v.Root, "copy.xsl")
        File.WriteAllText(xsl, "<xsl:stylesheet version='1.0' xmlns:xsl='http://www.w3.org/1999/XSL/Transform'>" &
                          "<xsl:template match='/'><xsl:copy-of select='.'/></xsl:template></xsl:stylesheet>")
        v.Settings.Configuration.UseXSLT = True
        v.Settings.Configuration.ListXSLT.Add(New TaskConfigData.XSLTInfo(TaskConfigData.TypeXSLT.BOM, "", xsl, "ERP-|I#name|"))
        Assert.True(v.Export("frame.sldasm"))
        Assert.Equal({"ART-frame.xml", "ERP-BOM-frame.xml"}, File.ReadAllLines(calls).Select(Function(l) Path.GetFileName(l)))
        v.Settings.Configuration.UseXSLT = False

        File.Delete(calls)
        v.Settings.Configuration.MigrationStartExeType = TaskConfigData.enmStartExe.OneAtEnd
        v.Settings.Configuration.MigrationStartExeReturnCodeSucess = 0
        Assert.False(v.Export("frame.sldasm"))
        Assert.Single(File.ReadAllLines(calls))
    End Sub

    ' The export fed from a publication list; the handled entry and the one that no longer
    ' resolves leave the list.
    <Fact>
    Public Sub PublicationList_FeedsTheExport_AndIsEmptiedAfter()
        Dim v As New ExportVault()
        Dim frame = v.Folder.GetFile("frame.sldasm")
        v.Std.mcPdm.AddFileToListDocPublication(v.Vault, "Weekly", New List(Of TaskListFilesAndFolders.FileList) From {
            New TaskListFilesAndFolders.FileList(frame.Name, CStr(frame.ID), CStr(v.Folder.ID), 1, "", ""),
            New TaskListFilesAndFolders.FileList("gone.sldprt", "9999", CStr(v.Folder.ID), 1, "", "")})
        v.Settings.Configuration.Task_StartSchedulingList = True
        v.Settings.Configuration.Task_ListName = "Weekly"
        Dim addin As New Addins_ePDMGateway()
        Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
        GetType(Addins_ePDMGateway).GetField("_riedmOnCmdVault", flags).SetValue(addin, v.Vault)
        Dim errors As New List(Of TaskListFilesAndFolders.FileList)

        Dim files = DirectCast(GetType(Addins_ePDMGateway).GetMethod("GetFilesAndParents", flags).Invoke(addin, {v.Std, New EdmCmdData() {}, v.Settings, errors}), List(Of Addins_ePDMGateway.FileAndParent))
        Assert.True(v.Export(files))
        GetType(Addins_ePDMGateway).GetMethod("UptateListAfterProcess", flags).Invoke(addin, {files, v.Settings, v.Std, errors})

        Assert.Equal("frame.sldasm=F-300", Numbers(v.Xml("ART-frame.xml")).First())
        Assert.Empty(v.Std.mcPdm.LoadListDocPublication(v.Vault, "Weekly").Configuration.DocPublication_ListFile)
    End Sub

    ' A launch on one file, with the menu entry on, offers the file's dependencies; the box
    ' that keeps children unchecked leaves only the file checked.
    <Fact>
    Public Sub Launch_OnOneFile_OffersItsDependencies()
        Dim t As New DocTask()
        t.Add("frame.sldasm", "<assembly><component path='plate.sldprt' configuration='Default'/></assembly>", "F-1")
        t.Settings.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Export
        t.Settings.Configuration.AddMenuEntry = True
        Dim checks As Boolean() = Nothing
        DocTask.OnDialog(Sub(f)
                             Dim d = TryCast(f, swffAddFileArticle)
                             If d Is Nothing Then Return
                             d.swfcbCheckChild.Checked = False
                             d.swfcbCheckChild.Checked = True
                             checks = {d.swftvListDoc.Nodes(0).Checked, d.swftvListDoc.Nodes(0).Nodes(0).Checked}
                             d.swfbCancel.PerformClick()
                         End Sub, Sub() Assert.False(t.Launch(t.Rows("frame.sldasm"))))
        Assert.Equal({True, False}, checks)
    End Sub
End Class
