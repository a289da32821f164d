Imports System.IO
Imports System.Reflection
Imports EPDM.Interop.epdm
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library
Imports Talsaro.EPDM.Gateway
Imports Xunit

Public Class MigrationTests

    ' Behind the licence check: the migration task hands its selection to GTWMigration.exe
    ' (TaskProcessor.ExportAllArticleMigration), which the task starts from the add-in's folder;
    ' the program exports the selected part into the article and folder XML batches of the
    ' export folder and ends with 10, which the task takes as done. The vault database is reached
    ' through OleDb, not implemented in Mono: its queries give nothing, as on a first migration.
    <Fact>
    Public Sub ExportAllArticleMigration_StartsGTWMigration_WhichWritesTheXmlBatches()
        Dim root = Path.Combine(Path.GetTempPath(), "gtwmigration-tests-" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("PDM_VAULT_ROOT", Path.Combine(root, "vaults"))
        Dim vault As New EdmVault5()
        vault.LoginAuto("MigrationVault", 0)
        Dim parts = vault.RootFolder.AddFolder(0, "Parts")
        Dim source = Path.Combine(root, "bracket.sldprt")
        File.WriteAllText(source, "<part><configuration name=""Default""/></part>")
        parts.AddFile(0, source)
        Dim parent As IEdmFolder5 = Nothing
        Dim part = vault.GetFileFromPath(Path.Combine(parts.LocalPath, "bracket.sldprt"), parent)
        part.UnlockFile(0, "")

        ' The task's settings as the migration setup stores them.
        Dim config As New TaskConfigurationManagement(Of TaskConfigData)
        config.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Migration
        config.Configuration.ExportDirectory = Path.Combine(root, "export")
        config.Configuration.ArticleFileName = "Articles"
        config.Configuration.BomFileName = ""
        config.Configuration.FolderFileName = "Folders"
        config.Configuration.ExportAllConfigurations = True
        config.Configuration.ArticleVariables.Add(New TaskConfigData.ExportData("*", "NAME", "|I#Name|", 0, "Text", ""))
        Dim stConfig As String = ""
        config.SaveConfigurationToConfigString(stConfig)
        Dim task As New EdmTaskInstance(vault, "Migration")
        task.SetValEx("Set-Migration", stConfig)

        Dim standard As New ePDMGatewayStandard2014.Standard("FARO2013", 0, "")
        Dim processor As New TaskProcessor(vault, New EdmCmd(), config, Nothing, standard, task)
        processor.stPathAddins = Path.GetDirectoryName(New Uri(GetType(TaskProcessor).Assembly.CodeBase).LocalPath)
        Dim export As String = ""
        Assert.True(processor.CreateExportPath(export))
        GetType(TaskProcessor).GetField("SQLConnection", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(processor, New clRequestSQL(standard, vault, "", ""))
        Dim selection As New List(Of Addins_ePDMGateway.FileAndParent) From {New Addins_ePDMGateway.FileAndParent(part, parent)}

        Dim result = GetType(TaskProcessor).GetMethod("ExportAllArticleMigration", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(processor, New Object() {New List(Of Folder), selection})

        Assert.True(CBool(result))
        Assert.Contains("bracket", File.ReadAllText(Path.Combine(export, "Articles-001.xml")))
        Assert.Contains("Parts", File.ReadAllText(Path.Combine(export, "Folders-001.xml")))
    End Sub

End Class
