' Gathers Windows helpers for finding, watching, launching and killing processes, waiting while
' pumping the UI message loop, clearing temp folders, trimming working sets, reading install paths
' from the registry, and small Collection and array utilities. Registry reads go through the
' clRegister given to the first constructor, so GetInstalledApplications and IsX64 need an
' instance built that way. WaitLoadingDrawing builds on IsLoadingDrawing, IsValideProcess and
' Wait, and Wait pumps messages with DoEvents, so these calls re-enter the UI loop while they
' block. Most members catch exceptions, pass them to ralreTia_WriteErrInLog and return a default
' instead of throwing.
Imports System.Runtime.InteropServices
Partial Public Class clStandard
    Inherits StandardShared
    ''' <summary>
    ''' Set only by the Register constructor; with the other constructor it stays Nothing, so
    ''' registry-based methods fail inside their Try and return Nothing or False.
    ''' </summary>
    Private mcRegister As clRegister
    Private mstApplication As String


    Public Enum e_RootRegistry
        CurrentUser = 0
        LocalMachine = 1
        ClassesRoot = 2
        Users = 3
        PerformanceData = 4
        CurrentConfig = 5
        DynData = 6
    End Enum

    ''' <summary>
    ''' KillProcess maps each value to the process name it searches for.
    ''' </summary>
    Public Enum e_Process
        WinWord = 1
        Excel = 2
        SldWorks = 3
    End Enum

    Public Sub New(Register As clRegister)
        mcRegister = Register
    End Sub
    Public Sub New(stApplication As String)
        mstApplication = stApplication
    End Sub


    ''' <summary>
    ''' Every path returns an empty string.
    ''' </summary>
    Public Function GetApplicationVersion() As String
        Try
            Return ""
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
        End Try
        Return ""
    End Function

    Private Class AutoShrink

        <DllImport("kernel32.dll", EntryPoint:="SetProcessWorkingSetSize")>
        Private Shared Function SetProcessWorkingSetSize(proc As IntPtr, min As Integer, max As Integer) As Boolean
        End Function

        ''' <summary>
        ''' Runs a full collection and waits for finalizers, then on NT platforms calls
        ''' SetProcessWorkingSetSize with -1 for both limits, which asks Windows to trim the working
        ''' set. With no list it trims the current process; otherwise it trims every running process
        ''' matching each name. Errors opening another process's handle are not caught here and
        ''' reach the caller.
        ''' </summary>
        Public Shared Sub Dirty(Optional v_glssProcessName As List(Of String) = Nothing)
            GC.Collect()
            GC.WaitForPendingFinalizers()

            If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                If v_glssProcessName Is Nothing Then
                    SetProcessWorkingSetSize(Process.GetCurrentProcess().Handle, -1, -1)
                Else
                    For Each item_glssProcessName As String In v_glssProcessName
                        For Each _p As Process In Process.GetProcessesByName(item_glssProcessName)
                            SetProcessWorkingSetSize(_p.Handle, -1, -1)
                        Next _p
                    Next item_glssProcessName
                End If
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Searches only the top level of the temp path for directories whose names contain the text;
    ''' an empty argument gives the pattern "**", which matches every temp subfolder. Failures are
    ''' swallowed without logging.
    ''' </summary>
    Public Sub DeleteTempFolder(ByVal stNameContaintFolder As String)
        Try

            For Each stSubFolder As String In System.IO.Directory.GetDirectories(System.IO.Path.GetTempPath(), "*" & stNameContaintFolder & "*", System.IO.SearchOption.TopDirectoryOnly)
                DeleteFolder(stSubFolder)
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Files directly in the folder are deleted one by one with failures ignored, then the
    ''' recursive delete removes the rest; if anything is still locked that delete throws, the error
    ''' is swallowed, and the folder may be left in part.
    ''' </summary>
    Private Sub DeleteFolder(ByVal stFolder As String)
        Try

            If System.IO.Directory.Exists(stFolder) = True Then
                For Each stFile As String In System.IO.Directory.GetFiles(stFolder)
                    Try
                        System.IO.File.Delete(stFile)
                    Catch ex As Exception

                    End Try
                Next
                System.IO.Directory.Delete(stFolder, True)
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Treats a process as alive only if it is doing something: working set and virtual size are
    ''' sampled twice with Wait(5) after each sample, about ten seconds in all. If both readings are
    ''' identical across the samples the process counts as stalled and False is returned. Refresh is
    ''' needed because Process caches these values.
    ''' </summary>
    Public Function IsValideProcess(ByRef oProcess As System.Diagnostics.Process) As Boolean
        Try
            If oProcess Is Nothing Then Return False
            Dim dbMemory As Double() = New Double(1) {}
            Dim dbVirtual As Double() = New Double(1) {}
            Dim i As Integer = 0
            Do
                oProcess.Refresh()
                dbMemory(i) = oProcess.WorkingSet64
                dbVirtual(i) = oProcess.VirtualMemorySize64
                Call Wait(5)
                i = (i + 1)
            Loop While (i <= 1)
            If (dbMemory(0) = dbMemory(1)) AndAlso (dbVirtual(0) = dbVirtual(1)) Then Return False
            Return True
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Without OnlyHiddenProcesses only instances with no main window are killed, so visible
    ''' sessions survive; passing False kills every instance. There is no Try, so a failed Kill
    ''' throws to the caller.
    ''' </summary>
    Public Sub KillProcess(ProcessType As e_Process, Optional OnlyHiddenProcesses As Boolean = True)
        Dim stProcessName As String = ""
        Select Case ProcessType
            Case e_Process.Excel : stProcessName = "Excel"
            Case e_Process.SldWorks : stProcessName = "SldWorks"
            Case e_Process.WinWord : stProcessName = "WinWord"
        End Select
        For Each oProcess As Process In Process.GetProcessesByName(stProcessName)
            If CBool(oProcess.MainWindowHandle = IntPtr.Zero) Or OnlyHiddenProcesses = False Then
                oProcess.Kill()
            End If
        Next

    End Sub


    ''' <summary>
    ''' Blocks while any process named sldbgproc exists, pumping messages. Deadlines are kept as OLE
    ''' Automation dates (days as Double). Each time the two-minute deadline passes, IsValideProcess
    ''' checks the first instance found at the start: if its memory figures still change, the
    ''' deadline moves two minutes later; if not, the wait ends even though the process still
    ''' exists.
    ''' </summary>
    Public Sub WaitLoadingDrawing()
        Try
            Dim StopTime As DateTime = DateTime.Now
            StopTime = StopTime.AddMinutes(2)
            Dim EndDateTime As Double = StopTime.ToOADate
            Dim Processes() As Process = Process.GetProcessesByName("sldbgproc")
            If Processes.Length = 0 Then Exit Sub
            Dim MakeDrawing As Process = Processes(0)
            Do
                System.Windows.Forms.Application.DoEvents()
                StopTime = DateTime.Now
                If StopTime.ToOADate > EndDateTime Then
                    If Me.IsValideProcess(MakeDrawing) = True Then
                        StopTime = DateTime.Now
                        StopTime = StopTime.AddMinutes(2)
                        EndDateTime = StopTime.ToOADate
                    Else
                        Exit Sub
                    End If
                End If
            Loop While IsLoadingDrawing()

        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Compares names in lower case, so any casing of sldbgproc matches. On an exception the
    ''' function ends with the Boolean default, False.
    ''' </summary>
    Public Function IsLoadingDrawing() As Boolean
        Try
            For Each ThisProcess As Process In Process.GetProcesses
                If ThisProcess.ProcessName.ToLower = "sldbgproc" Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
        End Try
    End Function

    ''' <summary>
    ''' UBound of an empty array is -1, so the test needs at least two matching processes; with the
    ''' default name that means the current process plus one more.
    ''' </summary>
    Public Function PreviousInstance(Optional ProcessName As String = "") As Boolean
        Try
            If ProcessName = "" Then ProcessName = Process.GetCurrentProcess.ProcessName
            If UBound(Process.GetProcessesByName(ProcessName)) > 0 Then Return True
            Return False
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
        End Try
    End Function


    Public Function GetProcessByName(ProcessName As String) As Process
        Try
            ' The process list is queried twice; if it empties in between, the index throws and
            ' the Catch returns Nothing.
            If Process.GetProcessesByName(ProcessName).Length <> 0 Then
                Return Process.GetProcessesByName(ProcessName)(0)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Command and argument are joined with one space; when Synchrone is True, Shell waits for the
    ''' started program. True only means Shell did not throw.
    ''' </summary>
    Public Function SellExecute(ByVal EXECommande As String, Optional Argument As String = "", Optional WinStyle As AppWinStyle = Microsoft.VisualBasic.AppWinStyle.NormalFocus, Optional Synchrone As Boolean = False) As Boolean
        Try
            Shell(EXECommande + " " + Argument, WinStyle, Synchrone)
            Return True
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The link goes straight into StartInfo.FileName, and Start hands it to Windows to open.
    ''' </summary>
    Public Function LinkWebSite(ByVal Link As String) As Boolean
        Try
            Dim WebSite As New System.Diagnostics.Process
            WebSite.StartInfo.FileName = Link
            WebSite.Start()
            Return True
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same launch as LinkWebSite, but the exception text is also copied to MessageError for the
    ''' caller.
    ''' </summary>
    Public Function SellFile(ByVal PathName As String, Optional ByRef MessageError As String = "") As Boolean
        Try
            Dim oProcess As New System.Diagnostics.Process
            oProcess.StartInfo.FileName = PathName
            oProcess.Start()
            Return True
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
            MessageError = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns a flat array of pairs, name at even index and executable path at the next odd index;
    ''' Nothing when nothing was found or on error.
    ''' </summary>
    Public Function GetInstalledApplications(Optional ByVal OnlySW As Boolean = True) As String()
        Try
            Dim stKeys As String() = mcRegister.GetKeys(clRegister.e_RootRegistry.LocalMachine, "SOFTWARE\SolidWorks")
            Dim clColl As New Collection
            Dim stPath As String
            Dim stKey As String
            For Each stKey In stKeys
                ' Compares the first 12 characters of each subkey with the prefix, ignoring case.
                If Left(stKey, 12).ToUpper = "SolidWorks 2".ToUpper Then
                    stPath = mcRegister.GetValue(clRegister.e_RootRegistry.LocalMachine, "SOFTWARE\SolidWorks\" & stKey & "\Setup", "SolidWorks Folder")
                    ' Falls back to the second registry value when the first does not name an
                    ' existing directory; a pair is added only if the executable exists under the
                    ' chosen folder.
                    If Not System.IO.Directory.Exists(stPath) Then stPath = mcRegister.GetValue(clRegister.e_RootRegistry.LocalMachine, "SOFTWARE\SolidWorks\" & stKey & "\Setup", "SolidWorks Location")
                    stPath = System.IO.Path.Combine(stPath, "SLDWORKS.exe")
                    If System.IO.File.Exists(stPath) Then
                        clColl.Add(stKey)
                        clColl.Add(stPath)
                    End If
                End If
            Next
            If OnlySW = False Then
                stPath = mcRegister.GetValue(clRegister.e_RootRegistry.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\Tools.exe", "")
                If System.IO.File.Exists(stPath) Then
                    clColl.Add("Viewer ralreTia")
                    clColl.Add(stPath)
                End If
                For Each stdirectory As String In System.IO.Directory.GetDirectories(Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles))
                    'C:\Program Files\Common Files\eDrawings2016
                    stKey = System.IO.Path.GetFileName(stdirectory)
                    ' Each common-program-files folder whose name starts with the 9-character
                    ' prefix is listed with the viewer executable joined to it; this path is not
                    ' checked for existence.
                    If Left(stKey, 9).ToUpper = "eDrawings".ToUpper Then
                        clColl.Add(stKey)
                        clColl.Add(System.IO.Path.Combine(stdirectory, "EModelViewer.exe"))
                    End If
                Next

            End If
            If clColl.Count > 0 Then
                Dim stResult As String() = New String(clColl.Count - 1) {}
                For i As Integer = 0 To clColl.Count - 1
                    ' Collection indexes start at 1, hence i + 1 for array slot i.
                    stResult(i) = CStr(clColl((i + 1)))
                Next
                Return stResult
            End If

            Return Nothing
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Scans powers of two from 2^32 downward, subtracting each power that fits into lgValue; True
    ''' when the power that fits equals lgOption, so it reports whether that bit is set. Example: 5
    ''' with option 4 hits 4 first and returns True; 5 with option 2 subtracts 4, skips 2 since 1
    ''' &lt; 2, subtracts 1, ends False. At lgBit 1, CLng(0.5) rounds to 0 and ends the loop.
    ''' </summary>
    Public Function ThisParameter(ByVal lgValue As Long, ByVal lgOption As Long) As Boolean
        Try
            Dim lgBit As Long = 4294967296
            Do
                If lgValue >= lgBit Then
                    If lgBit = lgOption Then
                        Return True
                    Else
                        lgValue = lgValue - lgBit
                    End If
                End If
                lgBit = CLng(lgBit / 2)
            Loop While lgBit >= 1
            Return False
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
        End Try
    End Function

    ''' <summary>
    ''' Busy-waits dbDelais seconds on DateAndTime.Timer (seconds since midnight), calling DoEvents
    ''' each pass so the UI and other handlers keep running.
    ''' </summary>
    Public Sub Wait(ByVal dbDelais As Double)
        Try
            Dim _start As Double = DateAndTime.Timer
            Do
                System.Windows.Forms.Application.DoEvents()
            Loop Until Math.Abs(_start + dbDelais) < DateAndTime.Timer
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
        End Try
    End Sub


    ''' <summary>
    ''' X64 only when both the Wow6432Node registry key and a WINDOWS\SysWOW64 folder on the system
    ''' drive exist; stType returns the label. On an exception stType is unchanged and the result is
    ''' False.
    ''' </summary>
    Public Function IsX64(Optional ByRef stType As String = "", Optional ByRef oLog As System.IO.StreamWriter = Nothing) As Boolean
        Try
            Dim stWindowsFolder As String = System.IO.Path.GetPathRoot(Environment.GetFolderPath(Environment.SpecialFolder.System))
            If mcRegister.KeyExist(clRegister.e_RootRegistry.LocalMachine, "SOFTWARE\Wow6432Node") And System.IO.Directory.Exists(System.IO.Path.Combine(stWindowsFolder, "WINDOWS\SysWOW64")) Then
                stType = "X64"
                Return True
            End If
            stType = "X86"
            Return False
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
        End Try
    End Function

    ''' <summary>
    ''' Returns a new Collection holding the values of Collection1 and then Collection2; keys are
    ''' not carried over, Nothing counts as empty, and neither input changes.
    ''' </summary>
    Public Function AddCollection(ByVal Collection1 As Collection, Collection2 As Collection) As Collection
        Try
            Dim Collection As New Collection
            If Collection1 IsNot Nothing Then
                For Each value In Collection1
                    Collection.Add(value)
                Next
            End If

            If Collection2 IsNot Nothing Then
                For Each value In Collection2
                    Collection.Add(value)
                Next
            End If
            Return Collection
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
            Return New Collection
        End Try
    End Function


    ''' <summary>
    ''' Matches by reference identity (Is), so an equal but different object is not found. The
    ''' 1-based position of the first match is counted, then removed by that index; on error the
    ''' result is False.
    ''' </summary>
    Public Function RemoveCollectionItem(ByRef clCollection As Collection, Item As Object) As Boolean
        Try
            Dim blRemove As Boolean = False
            Dim iIndex As Integer = 0
            For Each TstItem As Object In clCollection
                iIndex += 1
                If Item Is TstItem Then
                    blRemove = True
                    Exit For
                End If
            Next
            If blRemove Then clCollection.Remove(iIndex)
            Return blRemove
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
        End Try
    End Function

    ''' <summary>
    ''' Unlike RemoveCollectionItem this uses Equals, so equal values match; Item being Nothing
    ''' throws, which ends in False.
    ''' </summary>
    Public Function IsPresentInCollection(ByRef clCollection As Collection, Item As Object) As Boolean
        Try
            For Each TstItem As Object In clCollection
                If Item.Equals(TstItem) = True Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
        End Try
    End Function


    ''' <summary>
    ''' Grows the array by one: with length 3, ReDim Preserve gives upper bound 3 and the value goes
    ''' in index 3. With blNoDuplicate, an existing Equals match leaves the array unchanged and sets
    ''' blexiste. saList must hold an Object-compatible reference array for the cast to succeed.
    ''' </summary>
    Public Sub AddArrayList(ByRef saList As Array, oValue As Object, Optional blNoDuplicate As Boolean = False, Optional ByRef blexiste As Boolean = False)
        Try
            If saList Is Nothing Then
                saList = New Object() {oValue}
            Else

                Dim sardList As Object() = saList
                If blNoDuplicate = True Then
                    For Each tmpElement As Object In sardList
                        If tmpElement.Equals(oValue) Then
                            blexiste = True
                            Return
                        End If
                    Next
                    blexiste = False
                    ReDim Preserve sardList(saList.Length)
                    sardList(saList.Length) = oValue
                    saList = sardList
                Else
                    ReDim Preserve sardList(saList.Length)
                    sardList(saList.Length) = oValue
                    saList = sardList
                End If
            End If
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Trims the named processes first, then the current process, each after its own garbage
    ''' collection.
    ''' </summary>
    Public Sub FreesMemory(glProcessName As List(Of String))
        Try
            '  Problème mémoire avec la poste gateway version 08/02/2017
            AutoShrink.Dirty(glProcessName)
            AutoShrink.Dirty()
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
        End Try
    End Sub

End Class
