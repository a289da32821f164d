Imports System.IO
Imports Talsaro.EPDM.Gateway
Imports Xunit

''' <summary>
''' The document-export task to Windows folders and the server's action 1:
''' launch on the client, then the run from ProcessExportDocument on, behind the licence check.
''' </summary>
Public Class DocExportJobTests

    Private Shared Function WindowsTask() As DocTask
        Dim t As New DocTask()
        With t.Settings.Configuration
            .Task_ToolsUsed = TaskConfigData.ToolsName.ExportDocument
            .TaskExportDoc_SendAlldependencies = False
            .TaskExportDoc_WindShowDialogFolder = False
            .TaskExportDoc_ExportVar = True
            .TaskExportDoc_ListVariables.Add(New TaskConfigData.ExportData("*", "NUMBER", "Number", 0, "", "Parts"))
            .TaskExportDoc_UseClassArticle = True
            .TaskExportDoc_ListClasseArticle.Add(New TaskConfigData.ClasseData("Parts", "|I#NameWithExtension|", 0, "*.sldprt"))
        End With
        Return t
    End Function

    ' The files kept by the extension filter are copied under the folder the pattern names,
    ' with one XML for all of them (class, variables, through the XSLT); the status variable is
    ' set, or the vault file is deleted when asked.
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub WindowsExport_CopiesFilteredFilesWithTheirXml(deleteFile As Boolean)
        Dim t = WindowsTask()
        Dim xslt = Path.Combine(t.Root, "docs.xsl")
        File.WriteAllText(xslt, "<xsl:stylesheet version='1.0' xmlns:xsl='http://www.w3.org/1999/XSL/Transform'><xsl:template match='/'>" &
                          "<DOCS><xsl:for-each select='//PRODUCT'><DOC name='{@name}' class='{@class}' number='{FIELD/@value}'/></xsl:for-each></DOCS></xsl:template></xsl:stylesheet>")
        t.DefineFileVariable("Exported")
        With t.Settings.Configuration
            .TaskExportDoc_WindFolderPre = Path.Combine(t.Out, "|Number|")
            .TaskExportDoc_FilterExtension = ".sld*"
            .TaskExportDoc_NameXmlOne = "all"
            .TaskExportDoc_ApplyXSLT = True
            .TaskExportDoc_PathXSLT = xslt
            .TaskExportDoc_UpdateVarStatus = Not deleteFile
            .TaskExportDoc_NameVarStatus = "Exported"
            .TaskExportDoc_ValueVarStatusSucess = "yes"
            .TaskExportDoc_DeletePDMFile = deleteFile
        End With
        Dim rows = t.Rows("plate.sldprt", "notes.txt")

        Assert.True(t.Launch(rows))
        Assert.True(t.Run("ProcessExportDocument", rows))

        Assert.Equal({"P-100/all.xml", "P-100/plate.sldprt"}, t.Written())
        Dim doc = XDocument.Load(Path.Combine(t.Out, "P-100", "all.xml")).Root.Element("DOC")
        Assert.Equal({"plate.sldprt", "Parts", "P-100"}, {doc.@name, doc.@class, doc.@number})
        Assert.Equal(deleteFile, t.Folder.GetFile("plate.sldprt") Is Nothing)
        If Not deleteFile Then Assert.Equal("yes", t.Var("plate.sldprt", "Exported"))
    End Sub

    ' The vault folder tree is mirrored under the sync folder, with the variables of each
    ' configuration in the XML at its root; without variables it is mirrored alone.
    <Fact>
    Public Sub SyncExport_MirrorsTheVaultTree()
        Dim t = WindowsTask()
        With t.Settings.Configuration
            .TaskExportDoc_WindSyncMode = True
            .TaskExportDoc_WindFolderSync = t.Out
            .TaskExportDoc_NameXmlOne = "sync"
        End With
        Dim vars = t.Folder.GetFile("plate.sldprt").GetEnumeratorVariable("")
        vars.SetVar("Number", "Default", CObj("P-100-D"))
        vars.Flush()
        Dim rows = t.Rows("Projects")

        Assert.True(t.Launch(rows))
        Assert.True(t.Run("ProcessExportDocument", rows))

        Assert.Equal({"Projects/P1/notes.txt", "Projects/P1/plate.sldprt", "sync-000.xml"}, t.Written())
        Dim plate = XDocument.Load(Path.Combine(t.Out, "sync-000.xml")).Descendants("PRODUCT").Single(Function(p) p.@name = "plate.sldprt")
        Assert.Equal("/Projects/P1", plate.@path.Replace("\", "/"))
        Assert.Equal("P-100", plate.Element("CONFIGURATION").Element("FIELD").@value)
        Assert.Equal("P-100-D", plate.Elements("CONFIGURATION").Single(Function(c) c.@Name = "Default").Element("FIELD").@value)

        Directory.Delete(t.Out, True)
        t.Settings.Configuration.TaskExportDoc_ExportVar = False
        Assert.True(t.Launch(rows))
        Assert.True(t.Run("ProcessExportDocument", rows))
        Assert.Equal({"Projects/P1/notes.txt", "Projects/P1/plate.sldprt"}, t.Written())
    End Sub

    ' The server's action 1 exports nothing and deletes the selected files from the vault.
    <Fact>
    Public Sub ServerAction1_DeletesTheSelectedFiles()
        Dim t As New DocTask()
        With t.Settings.Configuration
            .Task_ToolsUsed = TaskConfigData.ToolsName.ExportDocument
            .TaskExportDoc_ExportWindows = False
            .TaskExportDoc_Exportvdoc = True
            .TaskExportDoc_VdocAction = 1
            .TaskExportDoc_DeletePDMFile = True
        End With
        t.Instance = New EPDM.Interop.epdm.EdmTaskInstance(t.Vault, "DocTask")

        Assert.True(t.Run("ProcessExportDocument", t.Rows("plate.sldprt")))

        Assert.Null(t.Folder.GetFile("plate.sldprt"))
        Assert.NotNull(t.Folder.GetFile("notes.txt"))
        Assert.False(Directory.Exists(t.Out))
    End Sub
End Class
