Imports System.IO
Imports System.Reflection
Imports System.Xml.Linq
Imports EPDM.Interop.epdm
Imports Talsaro.EPDM.Gateway
Imports Xunit
Imports Search = Talsaro.EPDM.Gateway.TaskConfigData.eTypeSearch
Imports Configs = Talsaro.EPDM.Gateway.TaskConfigData.eTypeOptionsConfiguration

''' <summary>
''' The import task (ERP files, folder sync), run from processImportExecution on, behind
''' the licence check of TaskRun, on a vault and an import folder made for each test.
''' </summary>
Public Class ImportJobTests

    Private ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "gtw-import-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Vault As New EdmVault5()
    Private ReadOnly Import As String = Path.Combine(Root, "in")
    Private ReadOnly Erp As String = Path.Combine(Import, "ERP")

    Public Sub New()
        Environment.SetEnvironmentVariable("PDM_VAULT_ROOT", Root)
        Vault.LoginAuto("ImportVault", 0)
        Directory.CreateDirectory(Erp)
    End Sub

    ''' <summary>Adds a checked-in file; values are variable, configuration, value, ...</summary>
    Private Function AddFile(name As String, content As String, ParamArray values As String()) As IEdmFile5
        Dim source = Path.Combine(Root, name)
        File.WriteAllText(source, content)
        Dim edmFile = CType(Vault.GetObject(EdmObjectType.EdmObject_File, Vault.RootFolder.AddFile(0, source)), IEdmFile5)
        Dim variables = edmFile.GetEnumeratorVariable("")
        For i = 0 To values.Length - 1 Step 3
            variables.SetVar(values(i), values(i + 1), values(i + 2))
        Next
        variables.Flush()
        edmFile.UnlockFile(0, "")
        Return edmFile
    End Function

    Private Function Var(edmFile As IEdmFile5, name As String, config As String) As String
        Dim value As Object = Nothing
        edmFile.GetEnumeratorVariable("").GetVar(name, config, value)
        Return CStr(value)
    End Function

    Private Function Settings(mode As TaskConfigData.eExportMode) As TaskConfigData
        Dim cfg As New TaskConfigData With {.Task_ToolsUsed = TaskConfigData.ToolsName.Import, .TaskImport_ImportDirectory = Import,
            .TaskImport_ImportMode = mode, .TaskImport_stSeparateurCSV = ";", .TaskImport_TypeModification = TaskConfigData.eTypeModificationImport.API}
        cfg.TaskImport_ListVariables.Add(New TaskConfigData.ExportData("", "DESIGNATION", "Description", 0, "", ""))
        Return cfg
    End Function

    Private Shared Function Products(action As String, ParamArray items As String()) As String
        Return "<EPDM_GATEWAY><EPDM_GATEWAY_ACTION name=""Type"" value=""" & action & """/><PRODUCTS><PRODUCT>" &
            String.Join("</PRODUCT><PRODUCT>", items) & "</PRODUCT></PRODUCTS></EPDM_GATEWAY>"
    End Function

    ''' <summary>The task's import step as TaskRun calls it once the licence is granted.</summary>
    Private Function Run(cfg As TaskConfigData) As Boolean
        Dim addin As New Addins_ePDMGateway()
        Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
        GetType(Addins_ePDMGateway).GetField("_riedmGlobalVault", flags).SetValue(addin, Vault)
        Dim manager As New TaskConfigurationManagement(Of TaskConfigData) With {.Configuration = cfg}
        Return CBool(GetType(Addins_ePDMGateway).GetMethod("processImportExecution", flags).Invoke(addin,
            {New ePDMGatewayStandard2014.Standard("FARO2013", 0), manager, "", New EdmTaskInstance(Vault, "Import")}))
    End Function

    ' XML: the file named by its name, its name without extension (also case-sensitive), an
    ' attribute or its PDM id gets the mapped variable in all configurations, the one named or those
    ' the attribute matched, checked out and in through the API; the ERP file goes to Archives.
    ' With "This configuration" a text file, which has no configurations, gets its value as "@".
    <Theory>
    <InlineData(Search.FileNameWithExtention, "plate.sldprt", Configs.All, "Plate 10", "Plate 10", False)>
    <InlineData(Search.FileNameWithoutExtention, "plate", Configs.This, "old", "Plate 10", False)>
    <InlineData(Search.FileNameWithoutExtention, "plate", Configs.This, "old", "Plate 10", True)>
    <InlineData(Search.Attribut, "P-2", Configs.ResultSearch, "old", "Plate 10", False)>
    <InlineData(Search.IDPDM, "id", Configs.All, "Plate 10", "Plate 10", False)>
    Public Sub ErpXml_SetsTheMappedVariableOfTheNamedFile(search As Search, ident As String, configs As Configs, inDefault As String, inLong As String, caseSensitive As Boolean)
        Dim plate = AddFile("plate.sldprt", "<part><configuration name=""Default""/><configuration name=""Long""/></part>",
                            "Description", "Default", "old", "Description", "Long", "old", "PartNo", "Default", "P-1", "PartNo", "Long", "P-2")
        Dim spec = AddFile("spec.txt", "v1", "Description", "@", "old")
        If ident = "id" Then ident = plate.ID.ToString()
        Dim items As New List(Of String) From {"<FIND name=""Name"" value=""" & ident & """/><FIND name=""CONFIG"" value=""Long""/><FIELD name=""designation"" value=""Plate 10""/>"}
        If configs = Configs.This Then items.Add("<FIND name=""Name"" value=""spec""/><FIELD name=""designation"" value=""Spec 2""/>")
        File.WriteAllText(Path.Combine(Erp, "a.xml"), Products("Import_Attributs", items.ToArray()))
        Dim cfg = Settings(TaskConfigData.eExportMode.XML)
        cfg.TaskImport_TypeSearch = search
        cfg.TaskImport_SearchAttribut = "PartNo"
        cfg.TaskImport_OptionsConfiguration = configs
        cfg.TaskImport_SearchCaseSensitive = caseSensitive

        Assert.True(Run(cfg))

        Assert.Equal({inDefault, inLong}, {Var(plate, "Description", "Default"), Var(plate, "Description", "Long")})
        Assert.Equal(If(configs = Configs.This, "Spec 2", "old"), Var(spec, "Description", "@"))
        Assert.Equal(2, plate.CurrentVersion)
        Assert.False(plate.IsLocked)
        Assert.True(File.Exists(Path.Combine(Import, "Archives", "a.xml")))
        Assert.Empty(Directory.GetFiles(Erp))
    End Sub
    ' CSV: the header line, the action, the column names (Name first), then one line per file,
    ' split on the task's separator.
    <Fact>
    Public Sub ErpCsv_SetsTheMappedVariable()
        Dim bolt = AddFile("bolt.txt", "v1", "Description", "@", "old")
        File.WriteAllLines(Path.Combine(Erp, "a.csv"), {"ERP", "Import_Attributs;;", "Name;Config;DESIGNATION", "bolt.txt;;Bolt M8"})

        Assert.True(Run(Settings(TaskConfigData.eExportMode.CSV)))

        Assert.Equal("Bolt M8", Var(bolt, "Description", "@"))
        Assert.True(File.Exists(Path.Combine(Import, "Archives", "a.csv")))
    End Sub

    ' Import_Perimes: the named file moves to the task's workflow state.
    <Fact>
    Public Sub ErpXmlPerimes_ChangesTheState()
        Dim bolt = AddFile("bolt.txt", "v1")
        Dim xml = Path.Combine(Vault.RootFolderPath, ".vault", "vault.xml")
        Dim doc = XDocument.Load(xml)
        doc.Root.Element("workflow").Add(New XElement("state", New XAttribute("id", 900), New XAttribute("name", "Obsolete")))
        doc.Save(xml)
        File.SetLastWriteTimeUtc(xml, Date.UtcNow.AddMinutes(1))
        File.WriteAllText(Path.Combine(Erp, "a.xml"), Products("Import_Perimes", "<FIND name=""Name"" value=""bolt.txt""/>"))
        Dim cfg = Settings(TaskConfigData.eExportMode.XML)
        cfg.TaskImport_WorkFlowsStates = "900"

        Assert.True(Run(cfg))

        Assert.Equal("Obsolete", bolt.CurrentState.Name)
    End Sub

    ' A file the vault lacks is made from the template of its TYPE in the target folder, with
    ' its variables, and checked in.
    <Fact>
    Public Sub ErpXml_CreatesAMissingArticleFromItsTemplate()
        AddFile("template.sldprt", "<part><configuration name=""Default""/></part>", "Description", "Default", "")
        Dim target = Vault.RootFolder.AddFolder(0, "New")
        File.WriteAllText(Path.Combine(Erp, "a.xml"), Products("Import_Attributs",
            "<FIND name=""Name"" value=""NEW-1""/><FIND name=""TYPE"" value=""PART""/><FIELD name=""DESIGNATION"" value=""New part""/>"))
        Dim cfg = Settings(TaskConfigData.eExportMode.XML)
        cfg.TaskImport_CreateArticle = True
        cfg.TaskImport_TargetFolder = True
        cfg.TaskImport_PathNewArticleID = target.ID.ToString()
        cfg.TaskImport_lstTemplates.Add(New TaskConfigData.clTemplates(".sldprt", "/template.sldprt", "PART"))

        Assert.True(Run(cfg))

        Dim created = target.GetFile("NEW-1.sldprt")
        Assert.Equal("New part", Var(created, "Description", "Default"))
        Assert.False(created.IsLocked)
    End Sub

    ' With NoMoveErrorFile a file naming nothing in the vault stays in ERP; the good one is archived.
    <Fact>
    Public Sub ErpXml_KeepsTheFileInErrorWhenAsked()
        AddFile("bolt.txt", "v1", "Description", "@", "old")
        File.WriteAllText(Path.Combine(Erp, "a.xml"), Products("Import_Attributs", "<FIND name=""Name"" value=""bolt.txt""/><FIELD name=""DESIGNATION"" value=""x""/>"))
        File.WriteAllText(Path.Combine(Erp, "b.xml"), Products("Import_Attributs", "<FIND name=""Name"" value=""nut.txt""/><FIELD name=""DESIGNATION"" value=""x""/>"))
        Dim cfg = Settings(TaskConfigData.eExportMode.XML)
        cfg.TaskImport_NoMoveErrorFile = True

        Assert.False(Run(cfg))

        Assert.Equal({Path.Combine(Import, "Archives", "a.xml")}, Directory.GetFiles(Path.Combine(Import, "Archives")))
        Assert.Equal({Path.Combine(Erp, "b.xml")}, Directory.GetFiles(Erp))
    End Sub

    ' Each subfolder of the import folder lists files in its manifests: a new one is added in
    ' the folders it names (created), an existing one is checked out and overwritten; both get their
    ' variables and are checked in; the progress file is written and the subfolder is archived.
    <Fact>
    Public Sub FolderSync_AddsAndUpdatesFilesThenArchivesTheFolder()
        Dim bolt = AddFile("bolt.txt", "v1", "Description", "@", "old")
        Dim batch = Path.Combine(Import, "Batch1")
        Directory.CreateDirectory(Path.Combine(batch, "Parts", "Sub"))
        File.WriteAllText(Path.Combine(batch, "Parts", "Sub", "new.txt"), "new")
        File.WriteAllText(Path.Combine(batch, "bolt.txt"), "v2")
        File.WriteAllText(Path.Combine(batch, "list.xml"), "<EPDM_GATEWAY><PRODUCTS>" &
            "<FILE name=""new.txt"" path=""Parts\Sub""><CONFIG Name=""@""><FIELD name=""DESIGNATION"" value=""New""/></CONFIG></FILE>" &
            "<FILE name=""bolt.txt"" path=""""><CONFIG Name=""@""><FIELD name=""designation"" value=""Bolt v2""/></CONFIG></FILE></PRODUCTS></EPDM_GATEWAY>")
        Dim cfg = Settings(TaskConfigData.eExportMode.XML)
        cfg.TaskImport_TypeMode = TaskConfigData.eTypeModeImport.PDM

        Assert.True(Run(cfg))

        Dim added = Vault.GetFolderFromPath(Path.Combine(Vault.RootFolderPath, "Parts", "Sub")).GetFile("new.txt")
        Assert.Equal({"New", "Bolt v2"}, {Var(added, "Description", "@"), Var(bolt, "Description", "@")})
        Assert.False(added.IsLocked Or bolt.IsLocked)
        Assert.Equal("v2", File.ReadAllText(Path.Combine(Vault.RootFolderPath, "bolt.txt")))
        Assert.Equal(2, bolt.CurrentVersion)
        Assert.False(Directory.Exists(batch))
        Assert.Equal(2, File.ReadAllLines(Path.Combine(Root, "Archive", "Batch1", "PDMGatewayImport.Status")).Length)

        ' A manifest that does not load fails the run, and the folder stays when asked.
        Dim broken = Path.Combine(Import, "Batch2")
        Directory.CreateDirectory(broken)
        File.WriteAllText(Path.Combine(broken, "list.xml"), "<EPDM_GATEWAY>")
        cfg.TaskImport_NoMoveErrorFile = True
        Assert.False(Run(cfg))
        Assert.True(Directory.Exists(broken))
    End Sub

    ' Mapping: ERP field names are keys in any case. Two entries for one field stop the import
    ' before it reads a file; a field given twice in a product keeps its last value.
    <Fact>
    Public Sub Mapping_DuplicateKeys()
        Dim bolt = AddFile("bolt.txt", "v1", "Description", "@", "old")
        File.WriteAllText(Path.Combine(Erp, "a.xml"), Products("Import_Attributs",
            "<FIND name=""Name"" value=""bolt.txt""/><FIELD name=""DESIGNATION"" value=""first""/><FIELD name=""Designation"" value=""last""/>"))
        Dim cfg = Settings(TaskConfigData.eExportMode.XML)
        cfg.TaskImport_ListVariables.Add(New TaskConfigData.ExportData("", "Designation", "Title", 0, "", ""))

        Assert.False(Run(cfg))
        Assert.Equal("old", Var(bolt, "Description", "@"))
        Assert.True(File.Exists(Path.Combine(Erp, "a.xml")))

        cfg.TaskImport_ListVariables.RemoveAt(1)
        Assert.True(Run(cfg))
        Assert.Equal("last", Var(bolt, "Description", "@"))
    End Sub

    ' Identifier search: _ and % in a value are searched as themselves, brackets as any character.
    <Fact>
    Public Sub IdentifierSearch_SpecialCharacters()
        Dim files = {AddFile("s1.txt", "", "PartNo", "@", "P_1", "Description", "@", "old"),
                     AddFile("s2.txt", "", "PartNo", "@", "PX1", "Description", "@", "old"),
                     AddFile("s3.txt", "", "PartNo", "@", "Q[2]", "Description", "@", "old")}
        File.WriteAllText(Path.Combine(Erp, "a.xml"), Products("Import_Attributs",
            "<FIND name=""Name"" value=""P_1""/><FIELD name=""DESIGNATION"" value=""one""/>",
            "<FIND name=""Name"" value=""Q[2]""/><FIELD name=""DESIGNATION"" value=""two""/>"))
        Dim cfg = Settings(TaskConfigData.eExportMode.XML)
        cfg.TaskImport_TypeSearch = Search.Attribut
        cfg.TaskImport_SearchAttribut = "PartNo"

        Assert.True(Run(cfg))

        Assert.Equal({"one", "old", "two"}, files.Select(Function(f) Var(f, "Description", "@")))
    End Sub

    ' The user's XSLT (a vault file) turns the ERP's own layout into the import layout before it is read.
    <Fact>
    Public Sub UserXslt_IsAppliedFirst()
        Dim bolt = AddFile("bolt.txt", "v1", "Description", "@", "old")
        AddFile("erp.xsl", "<xsl:stylesheet version=""1.0"" xmlns:xsl=""http://www.w3.org/1999/XSL/Transform""><xsl:template match=""/ITEMS"">" &
            "<EPDM_GATEWAY><EPDM_GATEWAY_ACTION name=""Type"" value=""Import_Attributs""/><PRODUCTS><xsl:for-each select=""ITEM""><PRODUCT>" &
            "<FIND name=""Name"" value=""{@ref}""/><FIELD name=""DESIGNATION"" value=""{@text}""/></PRODUCT></xsl:for-each></PRODUCTS></EPDM_GATEWAY>" &
            "</xsl:template></xsl:stylesheet>")
        File.WriteAllText(Path.Combine(Erp, "a.xml"), "<ITEMS><ITEM ref=""bolt.txt"" text=""From XSLT""/></ITEMS>")
        Dim cfg = Settings(TaskConfigData.eExportMode.XML)
        cfg.TaskImport_ApplyXSLT = True
        cfg.TaskImport_PathXSLT = "/erp.xsl"

        Assert.True(Run(cfg))

        Assert.Equal("From XSLT", Var(bolt, "Description", "@"))
    End Sub
End Class
