Imports System.IO
Imports System.Reflection
Imports EPDM.Interop.epdm
Imports Talsaro.EPDM.Gateway
Imports Xunit
Imports Search = Talsaro.EPDM.Gateway.TaskConfigData.eTypeSearch
Imports Configs = Talsaro.EPDM.Gateway.TaskConfigData.eTypeOptionsConfiguration

''' <summary>
''' The import task (J13 ERP files, J14 folder sync), run from processImportExecution on, behind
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

    ' J13, XML: the file named by its name, its name without extension, an attribute or its PDM id
    ' gets the mapped variable in all configurations, the one named or those the attribute matched,
    ' checked out and in through the API; the ERP file goes to Archives.
    <Theory>
    <InlineData(Search.FileNameWithExtention, "plate.sldprt", Configs.All, "Plate 10", "Plate 10")>
    <InlineData(Search.FileNameWithoutExtention, "plate", Configs.This, "old", "Plate 10")>
    <InlineData(Search.Attribut, "P-2", Configs.ResultSearch, "old", "Plate 10")>
    <InlineData(Search.IDPDM, "id", Configs.All, "Plate 10", "Plate 10")>
    Public Sub ErpXml_SetsTheMappedVariableOfTheNamedFile(search As Search, ident As String, configs As Configs, inDefault As String, inLong As String)
        Dim plate = AddFile("plate.sldprt", "<part><configuration name=""Default""/><configuration name=""Long""/></part>",
                            "Description", "Default", "old", "Description", "Long", "old", "PartNo", "Default", "P-1", "PartNo", "Long", "P-2")
        If ident = "id" Then ident = plate.ID.ToString()
        File.WriteAllText(Path.Combine(Erp, "a.xml"), Products("Import_Attributs",
            "<FIND name=""Name"" value=""" & ident & """/><FIND name=""CONFIG"" value=""Long""/><FIELD name=""designation"" value=""Plate 10""/>"))
        Dim cfg = Settings(TaskConfigData.eExportMode.XML)
        cfg.TaskImport_TypeSearch = search
        cfg.TaskImport_SearchAttribut = "PartNo"
        cfg.TaskImport_OptionsConfiguration = configs

        Assert.True(Run(cfg))

        Assert.Equal({inDefault, inLong}, {Var(plate, "Description", "Default"), Var(plate, "Description", "Long")})
        Assert.Equal(2, plate.CurrentVersion)
        Assert.False(plate.IsLocked)
        Assert.True(File.Exists(Path.Combine(Import, "Archives", "a.xml")))
        Assert.Empty(Directory.GetFiles(Erp))
    End Sub
End Class
