Imports System.IO
Imports Talsaro.EPDM.Gateway
Imports Xunit

''' <summary>
''' Rules the document export rests on: the export-folder pattern and the extension filter.
''' </summary>
Public Class DocExportRuleTests

    Private Shared Function Export(configure As Action(Of TaskConfigData)) As String()
        Dim t As New DocTask()
        With t.Settings.Configuration
            .Task_ToolsUsed = TaskConfigData.ToolsName.ExportDocument
            .TaskExportDoc_SendAlldependencies = False
            .TaskExportDoc_WindShowDialogFolder = False
            .TaskExportDoc_WindFolderPre = Path.Combine(t.Out, "|Number|")
        End With
        configure(t.Settings.Configuration)
        Dim rows = t.Rows("plate.sldprt", "notes.txt")
        Assert.True(t.Launch(rows))
        Assert.True(t.Run("ProcessExportDocument", rows))
        Return t.Written()
    End Function

    ' The folder pattern is resolved for each file, and so is the name of its own XML.
    <Fact>
    Public Sub FolderPattern_IsResolvedForEachFile()
        Dim written = Export(Sub(c)
                                 c.TaskExportDoc_ExportVar = True
                                 c.TaskExportDoc_ExportOne = False
                                 c.TaskExportDoc_NameXmlAll = "DOC-|Number|"
                                 c.TaskExportDoc_NameXmlOne = "all"
                             End Sub)

        Assert.Equal({"N-1/DOC-N-1.xml", "N-1/notes.txt", "P-100/DOC-P-100.xml", "P-100/plate.sldprt"}, written)
    End Sub

    ' The filter is a list of extensions, with wildcards, in any case.
    <Theory>
    <InlineData("*", New String() {"N-1/notes.txt", "P-100/plate.sldprt"})>
    <InlineData(".sldprt", New String() {"P-100/plate.sldprt"})>
    <InlineData(".SLD*;.txt", New String() {"N-1/notes.txt", "P-100/plate.sldprt"})>
    <InlineData(".doc", New String() {})>
    Public Sub ExtensionFilter_KeepsTheListedExtensions(filter As String, expected As String())
        Assert.Equal(expected, Export(Sub(c) c.TaskExportDoc_FilterExtension = filter))
    End Sub
End Class
