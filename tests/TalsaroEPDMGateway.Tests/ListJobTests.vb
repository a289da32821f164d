Imports System.IO
Imports System.Windows.Forms
Imports EPDM.Interop.epdm
Imports Talsaro.EPDM.Gateway
Imports Xunit
Imports FileList = ePDMGatewayStandard2014.Talsaro.Library.TaskListFilesAndFolders.FileList

''' <summary>
''' The list task: the launch records the versions of the selection, the run adds them to
''' a publication list in the vault dictionary PDM_Gateway_List; the list viewer (menu command
''' 7700) shows and deletes them.
''' </summary>
Public Class ListJobTests

    Private Shared Function ListTask() As DocTask
        Dim t As New DocTask()
        t.Settings.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.List
        t.Settings.Configuration.Task_ListName = "L1"
        Return t
    End Function

    Private Shared Function AddToList(t As DocTask, ParamArray names As String()) As Boolean
        Dim rows = t.Rows(names)
        Return t.Launch(rows) AndAlso t.Run("processTaskAddFileToList", rows)
    End Function

    Private Shared Function Entries(t As DocTask) As List(Of FileList)
        Return New ePDMGatewayStandard2014.Standard("FARO2013").mcPdm.LoadListDocPublication(t.Vault, "L1").Configuration.DocPublication_ListFile
    End Function

    Private Shared Sub CheckInNewVersion(t As DocTask, name As String)
        Dim f = t.Folder.GetFile(name)
        f.LockFile(t.Folder.ID)
        File.AppendAllText(f.GetLocalPath(t.Folder.ID), " ")
        f.UnlockFile(0, "new version")
    End Sub

    ' Each selected file enters the list with the version the launch saw, its folder, path
    ' and the user, though a newer version was checked in before the run.
    <Fact>
    Public Sub AddToList_RecordsTheVersionsSeenAtLaunch()
        Dim t = ListTask()
        Dim rows = t.Rows("plate.sldprt", "notes.txt")
        Assert.True(t.Launch(rows))
        CheckInNewVersion(t, "plate.sldprt")

        Assert.True(t.Run("processTaskAddFileToList", rows))

        Assert.Equal(EdmTaskStatus.EdmTaskStat_DoneOK, t.Instance.GetStatus())
        Dim plate = Entries(t).Single(Function(e) e.name = "plate.sldprt")
        Assert.Equal({"1", CStr(t.Folder.GetFile("plate.sldprt").ID), CStr(t.Folder.ID), t.Folder.GetFile("plate.sldprt").GetLocalPath(t.Folder.ID)},
                     {CStr(plate.version), plate.EpdmFileID, plate.ParentFolderID, plate.localPath})
        Assert.False(String.IsNullOrEmpty(plate.userName))
        Assert.Equal(2, Entries(t).Count)
    End Sub

    ' With the context menu on in the general options, command 7700 opens the viewer on
    ' the list; the selected entry is deleted from it after confirmation.
    <Fact>
    Public Sub ListViewer_ShowsAndDeletesTheEntries()
        Dim t = ListTask()
        Assert.True(AddToList(t, "plate.sldprt", "notes.txt"))
        Dim options As New OptionsConfigManagement(Of EPDMGateway_GeneralOptions)
        options.Configuration.TaskList_ContextMenu = New ListMenu With {.NameContextMenu = "Lists", .CheckMenu = True, .AllowDelete = True}
        Dim config As String = ""
        options.SaveConfigurationToConfigString(config)
        Call New ePDMGatewayStandard2014.Talsaro.EPDM.Library.DictionaryManagement(t.Vault, "Talsaro.EPDM.Gateway", True).SetValue("Talsaro.EPDM.Gateway", config)
        Dim addIn As New Addins_ePDMGateway()
        addIn.GetAddInInfo(New EdmAddInInfo(), t.Vault, New CmdMgr())
        Dim shown As String() = Nothing, left As String() = Nothing

        DocTask.OnDialog(Sub(f)
                             Dim viewer = TryCast(f, swfShowList)
                             If viewer Is Nothing Then
                                 f.DialogResult = DialogResult.Yes
                                 Return
                             End If
                             shown = viewer.swflvFiles.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
                             viewer.swflvFiles.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "notes.txt").Selected = True
                             viewer.swfbDelete.PerformClick()
                             left = viewer.swflvFiles.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
                             viewer.Close()
                         End Sub, Sub() addIn.OnCmd(New EdmCmd With {.meCmdType = EdmCmdType.EdmCmd_Menu, .mlCmdID = 7700, .mpoVault = t.Vault}, {}))

        Assert.Equal({"plate.sldprt", "notes.txt"}, shown)
        Assert.Equal({"plate.sldprt"}, left)
        Assert.Equal({"plate.sldprt"}, Entries(t).Select(Function(e) e.name))
    End Sub

    ' The duplicate check: a file already listed from its folder is not added again; with the
    ' version check on, a new version of it is.
    <Theory>
    <InlineData(False, New Integer() {1})>
    <InlineData(True, New Integer() {1, 2})>
    Public Sub AddToList_SkipsDoubles(checkVersion As Boolean, versions As Integer())
        Dim t = ListTask()
        t.Settings.Configuration.Task_ListFileUsedVersionCheckDoublon = checkVersion
        Assert.True(AddToList(t, "plate.sldprt"))
        Assert.True(AddToList(t, "plate.sldprt"))
        CheckInNewVersion(t, "plate.sldprt")
        Assert.True(AddToList(t, "plate.sldprt"))

        Assert.Equal(versions, Entries(t).Select(Function(e) e.version))
    End Sub

    Private Class CmdMgr
        Implements IEdmCmdMgr5
        Public Sub AddCmd(lCmdID As Integer, bsMenuString As String, lEdmMenuFlags As Integer, Optional bsStatusBarHelp As String = "", Optional bsToolTip As String = "") Implements IEdmCmdMgr5.AddCmd
        End Sub
        Public Sub AddHook(eCmdType As EdmCmdType) Implements IEdmCmdMgr5.AddHook
        End Sub
    End Class
End Class
