Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports EPDM.Interop.epdm
Imports Talsaro.EPDM.Gateway

''' <summary>
''' A stand-in vault for the document-export and list tasks: folder Projects\P1 holding
''' plate.sldprt (Number P-100) and notes.txt. The launch runs as the client sends it (OnCmd
''' TaskLaunch); the run starts from the step TaskRun calls once the licence check is passed.
''' </summary>
Friend Class DocTask
    Private Shared ReadOnly Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "gtw-doc-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Out As String = Path.Combine(Root, "out")
    Public ReadOnly Vault As New EdmVault5()
    Public ReadOnly Folder As IEdmFolder5
    Public ReadOnly Settings As New TaskConfigurationManagement(Of TaskConfigData)
    Public ReadOnly AddIn As New Addins_ePDMGateway()
    Public Instance As EdmTaskInstance

    Sub New()
        Environment.SetEnvironmentVariable("PDM_VAULT_ROOT", Root)
        Vault.LoginAuto("Doc" & Guid.NewGuid().ToString("N"), 0)
        Folder = Vault.RootFolder.AddFolder(0, "Projects").AddFolder(0, "P1")
        Add("plate.sldprt", "<part><configuration name='Default'/></part>", "P-100")
        Add("notes.txt", "notes", "N-1")
    End Sub

    Public Function Add(name As String, content As String, number As String) As IEdmFile5
        Dim source = Path.Combine(Root, name)
        File.WriteAllText(source, content)
        Dim f = DirectCast(Vault.GetObject(EdmObjectType.EdmObject_File, Folder.AddFile(0, source)), IEdmFile5)
        Dim vars = f.GetEnumeratorVariable("")
        vars.SetVar("Number", "@", CObj(number))
        vars.Flush()
        f.UnlockFile(0, "")
        Return f
    End Function

    ''' <summary>The selection rows: a file, or a folder (all files below it).</summary>
    Public Function Rows(ParamArray names As String()) As EdmCmdData()
        Return names.Select(Function(n) If(n.Contains("."),
            New EdmCmdData With {.mlLongData1 = 1, .mlObjectID1 = Folder.GetFile(n).ID, .mlObjectID2 = Folder.ID, .mbsStrData1 = n},
            New EdmCmdData With {.mlObjectID1 = Vault.GetFolderFromPath(Path.Combine(Vault.RootFolderPath, n)).ID, .mbsStrData1 = n})).ToArray()
    End Function

    ''' <summary>Client side: TaskLaunch with the settings stored on the task. False: cancelled.</summary>
    Public Function Launch(rows As EdmCmdData()) As Boolean
        Dim config As String = ""
        Settings.SaveConfigurationToConfigString(config)
        Instance = New EdmTaskInstance(Vault, "DocTask")
        Instance.SetValEx("Set-DocTask", config)
        Dim cmd As New EdmCmd With {.meCmdType = EdmCmdType.EdmCmd_TaskLaunch, .mpoVault = Vault, .mpoExtra = Instance}
        AddIn.OnCmd(cmd, rows)
        Return Not cmd.mbCancel
    End Function

    ''' <summary>Host side, behind the licence check: the tool's run step on the same selection.</summary>
    Public Function Run(method As String, rows As EdmCmdData()) As Boolean
        Dim std As New ePDMGatewayStandard2014.Standard("FARO2013", 0)
        std.mcmyCAD.LoadXml("NLSePDMGateway.xml")
        For Each field In {"_riedmGlobalVault", "_riedmOnCmdVault"}
            GetType(Addins_ePDMGateway).GetField(field, Flags).SetValue(AddIn, Vault)
        Next
        Dim m = GetType(Addins_ePDMGateway).GetMethod(method, Flags)
        If method = "processTaskAddFileToList" Then
            Return CBool(m.Invoke(AddIn, {std, Vault, rows, Settings, Nothing, Instance}))
        End If
        Return CBool(m.Invoke(AddIn, {Settings, std, Nothing, Instance, rows, New List(Of ePDMGatewayStandard2014.Talsaro.Library.TaskListFilesAndFolders.FileList)}))
    End Function

    ''' <summary>Files written under Out, as relative paths with "/".</summary>
    Public Function Written() As String()
        Return Directory.GetFiles(Out, "*", SearchOption.AllDirectories).Select(Function(f) f.Substring(Out.Length + 1).Replace("\", "/")).OrderBy(Function(f) f).ToArray()
    End Function

    ''' <summary>
    ''' Defines a variable as the vault administrator does, one written through the file's
    ''' variables (flags 4), which the status update writes through the API.
    ''' </summary>
    Public Sub DefineFileVariable(name As String)
        Dim vars = Folder.GetFile("notes.txt").GetEnumeratorVariable("")
        vars.SetVar(name, "@", CObj(""))
        vars.Flush()
        Dim xml = Path.Combine(Vault.RootFolderPath, ".vault", "vault.xml")
        Dim doc = XDocument.Load(xml)
        doc.Root.Elements("variable").Single(Function(v) v.@name = name).SetAttributeValue("flags", 4)
        doc.Save(xml)
    End Sub

    ''' <summary>
    ''' Runs the action with a handler called once for each dialog it opens on this thread (from
    ''' the dialog's own loop, so the handler may open the next one). After a minute every form still open is
    ''' closed, so a failing run cannot wait on a message box.
    ''' </summary>
    Public Shared Sub OnDialog(handle As Action(Of Form), run As Action)
        Dim done As New HashSet(Of Form)
        Dim timeout = Date.Now.AddMinutes(1)
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each f In Application.OpenForms.OfType(Of Form)().Where(Function(x) x.Visible AndAlso Not x.InvokeRequired).ToList()
                                       If Date.Now > timeout Then
                                           f.Close()
                                       ElseIf done.Add(f) Then
                                           f.BeginInvoke(New Action(Sub() handle(f)))
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            run()
        Finally
            timer.Dispose()
        End Try
    End Sub

    Public Function Var(name As String, variable As String) As String
        Dim value As Object = Nothing
        Folder.GetFile(name).GetEnumeratorVariable("").GetVar(variable, "@", value)
        Return CStr(value)
    End Function
End Class
