Imports System.IO
Imports System.Net
Imports System.Windows.Forms
Imports Talsaro.EPDM.Gateway
Imports Xunit

''' <summary>
''' Publication to the document server on the stand-in stubs/TechCenter, started for each
''' test with a document space "Docs"; its dialogs run under Xvfb.
''' </summary>
Public Class PublishJobTests
    Implements IDisposable

    Private ReadOnly Data As String = Path.Combine(Path.GetTempPath(), "gtw-tc-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Server As Process
    Private ReadOnly Url As String

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Data, "Docs"))
        Dim listener As New Sockets.TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Url = "http://127.0.0.1:" & port & "/"
        Dim exe = Path.Combine(Path.GetDirectoryName(New Uri(GetType(PublishJobTests).Assembly.CodeBase).LocalPath), "TechCenter.exe")
        Server = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" {1} --data ""{2}"" --login admin --password secret", exe, port, Data)) With
                               {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim ready As New Threading.ManualResetEventSlim()
        AddHandler Server.OutputDataReceived, Sub(s, e) ready.Set()
        Server.BeginOutputReadLine()
        ready.Wait(30000)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Kill()
        Server.WaitForExit()
    End Sub

    Private Function ServerState() As XElement
        Return XElement.Load(Path.Combine(Data, ".techcenter", "state.xml"))
    End Function

    Private Function Settings(t As DocTask) As TaskConfigData
        With t.Settings.Configuration
            .Task_ToolsUsed = TaskConfigData.ToolsName.ExportDocument
            .TaskExportDoc_ExportWindows = False
            .TaskExportDoc_Exportvdoc = True
            .TaskExportDoc_VdocURI = Url
            .TaskExportDoc_VdocName = "admin"
            .TaskExportDoc_VdocPassWord = "secret"
            .TaskExportDoc_SendAlldependencies = False
        End With
        Return t.Settings.Configuration
    End Function

    ' The launch, folder dialog: it lists the spaces and their folders from the server, and a
    ' folder added under a space is created there on Apply and becomes the target. Chosen again
    ' with notification on, the user and subject given in its notify dialog reach the run, which
    ' publishes into it and notifies with that subject.
    <Fact>
    Public Sub FolderDialog_ListsAndCreatesFolders()
        Directory.CreateDirectory(Path.Combine(Data, "Docs", "Archive"))
        Dim t As New DocTask()
        Settings(t).TaskExportDoc_ShowDialogPath = True
        Dim listed As String() = Nothing

        DocTask.OnDialog(Sub(f)
                             Dim d = TryCast(f, swffExportvDoc)
                             If d Is Nothing Then Return
                             Dim docs = d.swftvInfo.Nodes(0).Nodes("Docs")
                             listed = docs.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray()
                             d.swftvInfo.SelectedNode = docs.Nodes.Add("New", "New", 5, 5)
                             d.swfbApply.PerformClick()
                         End Sub, Sub() Assert.True(t.Launch(t.Rows("plate.sldprt"))))

        Assert.Equal({"Archive"}, listed)
        Assert.True(Directory.Exists(Path.Combine(Data, "Docs", "New")))
        Dim folder = ServerState().Elements("item").Single(Function(i) i.@path = "Docs/New")
        Assert.Equal("uri://vdoc/folder/" & folder.@id, t.Instance.GetValEx("SelectFolderID"))

        With t.Settings.Configuration
            .TaskExportDoc_VdocActiveNotify = True
            .TaskExportDoc_VdocActiveRights = True
        End With
        Dim rows = t.Rows("plate.sldprt")
        DocTask.OnDialog(Sub(f)
                             Dim d = TryCast(f, swffExportvDoc)
                             If d IsNot Nothing Then
                                 d.swftvInfo.SelectedNode = d.swftvInfo.Nodes(0).Nodes("Docs").Nodes("New")
                                 d.swfbApply.PerformClick()
                             End If
                             Dim r = TryCast(f, RightDocument)
                             If r Is Nothing Then Return
                             r.swfcbusers.Text = "alice@example.com"
                             r.swfbAdd.PerformClick()
                             r.swfbObject.Text = "Plate ready"
                             r.swfcbSend.PerformClick()
                         End Sub, Sub() Assert.True(t.Launch(rows)))
        Assert.True(t.Run("ProcessExportDocument", rows))

        Assert.True(File.Exists(Path.Combine(Data, "Docs", "New", "plate.sldprt")))
        Dim notification = ServerState().Elements("notification").Single()
        Assert.Equal({"alice@example.com", "Plate ready"}, {notification.@recipients, notification.@subject})

        ' Chosen again when an old copy is refused without asking: the launch stops.
        With t.Settings.Configuration
            .TaskExportDoc_VdocActiveNotify = False
            .TaskExportDoc_EraseFileNoReplaceMessage = True
        End With
        DocTask.OnDialog(Sub(f)
                             Dim d = TryCast(f, swffExportvDoc)
                             If d Is Nothing Then Return
                             d.swftvInfo.SelectedNode = d.swftvInfo.Nodes(0).Nodes("Docs").Nodes("New")
                             d.swfbApply.PerformClick()
                         End Sub, Sub() Assert.False(t.Launch(t.Rows("plate.sldprt"))))
    End Sub

    ' The file goes up into the folder its path pattern names under the space, created on the
    ' way, with its title, class and variables; the user given in the notify dialog gets the
    ' read-write right on the folder and the notification of the upload.
    <Fact>
    Public Sub Publication_UploadsIntoTheNamedFolder_WithRightsAndNotification()
        Dim t As New DocTask()
        With Settings(t)
            .TaskExportDoc_ShowDialogPath = False
            .TaskExportDoc_CreateFolderAuto = True
            .TaskExportDoc_PathDocSpace = "Docs\|Number|"
            .TaskExportDoc_VdocFieldDescription = "Plate |Number|"
            .TaskExportDoc_VdocFieldType = "part"
            .TaskExportDoc_VdocActiveNotify = True
            .TaskExportDoc_VdocActiveRights = True
            .TaskExportDoc_ExportVar = True
            .TaskExportDoc_ListVariables.Add(New TaskConfigData.ExportData("*", "NUMBER", "Number", 0, "", "*"))
            .TaskExportDoc_ListVariables.Add(New TaskConfigData.ExportData("*", "RELEASED", "Released", 0, "", "*"))
            .TaskExportDoc_CheckDateTechCenter = True
            .TaskExportDoc_VarDate = "Released"
        End With
        Dim vars = t.Folder.GetFile("plate.sldprt").GetEnumeratorVariable("")
        vars.SetVar("Released", "@", CObj("15/01/2024"))
        vars.Flush()
        Dim rows = t.Rows("plate.sldprt")

        DocTask.OnDialog(Sub(f)
                             Dim d = TryCast(f, RightDocument)
                             If d Is Nothing Then Return
                             d.swfcbusers.Text = "alice@example.com"
                             d.swfcbRights.SelectedIndex = 1
                             d.swfbAdd.PerformClick()
                             d.swfcbSend.PerformClick()
                         End Sub, Sub() Assert.True(t.Launch(rows)))
        Assert.True(t.Run("ProcessExportDocument", rows))

        Assert.True(File.Exists(Path.Combine(Data, "Docs", "P-100", "plate.sldprt")))
        Dim state = ServerState()
        Dim doc = state.Elements("item").Single(Function(i) i.@path = "Docs/P-100/plate.sldprt")
        Assert.Equal({"Plate P-100", "part", "P-100"}, {doc.@title, doc.@class, doc.Elements().Single(Function(e) e.@name = "number").@value})
        ' A date variable goes up as this machine's local date in UTC.
        Assert.Equal(TimeZoneInfo.ConvertTimeToUtc(New Date(2024, 1, 15)).ToString("s") & "Z", doc.Elements().Single(Function(e) e.@name = "released").@value)
        Dim folder = state.Elements("item").Single(Function(i) i.@path = "Docs/P-100").@id
        Dim alice = state.Elements("user").Single(Function(u) u.@login = "alice@example.com").@id
        Dim group = state.Elements("group").Single(Function(g) g.Elements("member").Any(Function(m) m.@user = alice)).@id
        Assert.Contains(state.Elements("right"), Function(r) r.@group = group AndAlso r.@item = folder AndAlso r.@right = "RW")
        Dim notification = state.Elements("notification").Single()
        Assert.Equal({"alice@example.com", "uri://vdoc/resource/" & doc.@id}, {notification.@recipients, notification.@files})

        ' With the dependencies option, a file outside the CAD list goes up as it is and the CAD
        ' file after it as its zip.
        With t.Settings.Configuration
            .TaskExportDoc_PathDocSpace = "Docs\Deps"
            .TaskExportDoc_VdocActiveNotify = False
            .TaskExportDoc_VdocActiveRights = False
            .TaskExportDoc_SendAlldependencies = True
        End With
        rows = t.Rows("notes.txt", "plate.sldprt")
        Assert.True(t.Launch(rows))
        Assert.True(t.Run("ProcessExportDocument", rows))
        Assert.Equal("notes", File.ReadAllText(Path.Combine(Data, "Docs", "Deps", "notes.txt")))
        Assert.StartsWith("PK", File.ReadAllText(Path.Combine(Data, "Docs", "Deps", "plate.sldprt")))
    End Sub
End Class
