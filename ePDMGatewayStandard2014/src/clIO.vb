' Provides file-system helpers: showing a file's shell Properties dialog, converting between
' absolute paths and %Token% placeholder forms, resolving an executable through the registry's App
' Paths, checking names, creating nested folders, building per-user and all-users data folder
' paths, and testing a single file attribute. Registry reads go through the clRegister instance
' handed to the constructor, so that constructor must run before ReplacePathToSpecialFolder,
' ReplaceSpecialFolderToPath or GetExePath is used. The two placeholder functions share the same
' token table, so tokens written by the first are expanded by the second. Exceptions are caught
' inside the methods, logged with myCAD_WriteErrInLog, and turned into a fallback return value
' instead of being rethrown.
Imports System.Reflection
Imports System.IO
Imports System.IO.File
Imports System.IO.Directory

Imports Microsoft.Win32

Partial Public Class clIO
    Inherits ePDMGatewayStandard2014.StandardShared

    ''' <summary>
    ''' Registry accessor supplied by the constructor; the three registry-reading methods call
    ''' through it, so a Nothing value sends them into their Catch blocks.
    ''' </summary>
    Private mcRegister As ePDMGatewayStandard2014.clRegister

    Public Enum e_RootRegistry
        CurrentUser = 0
        LocalMachine
        ClassesRoot
        Users
        PerformanceData
        CurrentConfig
        DynData
    End Enum

    ''' <summary>
    ''' Pairs a placeholder token such as "%Desktop%" with the .NET special-folder value it stands
    ''' for; both replace functions build the same list of these.
    ''' </summary>
    Public Structure s_SpecialFolder
        Public stName As String
        Public Emun As System.Environment.SpecialFolder
    End Structure

    Sub New(ByVal oRegister As clRegister)
        mcRegister = oRegister
    End Sub

    ''' <summary>
    ''' Managed mirror of the native SHELLEXECUTEINFO record; the fields must keep this order and
    ''' these types because the structure is passed by reference to ShellExecuteEx and its layout
    ''' has to match the native one.
    ''' </summary>
    Private Structure SHELLEXECUTEINFO
        Public cbSize As Integer
        Public fMask As Integer
        Public hwnd As IntPtr
        Public lpVerb As String
        Public lpFile As String
        Public lpParameters As String
        Public lpDirectory As String
        Public nShow As Integer
        Public hInstApp As IntPtr
        Public lpIDList As String
        Public lpClass As String
        Public hkeyClass As IntPtr
        Public dwHotKey As Integer
        Public hIcon As IntPtr
        Public hProcess As IntPtr
    End Structure

    ''' <summary>
    ''' Imports ShellExecuteEx under the name ShellExecute; passing the structure ByRef lets the
    ''' native call read it and write its output fields back.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("shell32.dll", EntryPoint:="ShellExecuteEx")> _
    Private Shared Function ShellExecute(ByRef s As SHELLEXECUTEINFO) As Integer
    End Function

    ''' <summary>
    ''' Opens the shell Properties dialog for FileName, owned by oParent's window when a form is
    ''' given.
    ''' </summary>
    Public Sub DisplayFileProperties(ByVal FileName As String, ByVal oParent As System.Windows.Forms.Form)

        Try

            Dim typeSHELLEXECUTEINFO As New SHELLEXECUTEINFO()
            ' With no form, a zero handle is sent instead of reading Handle from Nothing.
            Dim ParentWinHandle As IntPtr = If(oParent Is Nothing, IntPtr.Zero, oParent.Handle)
            ' The native call checks cbSize against its own structure size, so it is computed from
            ' the marshalled layout rather than hard-coded.
            typeSHELLEXECUTEINFO.cbSize = Runtime.InteropServices.Marshal.SizeOf(typeSHELLEXECUTEINFO)
            typeSHELLEXECUTEINFO.lpFile = FileName
            typeSHELLEXECUTEINFO.nShow = 5
            typeSHELLEXECUTEINFO.fMask = &HC 'See ShellExecuteEx API
            typeSHELLEXECUTEINFO.lpVerb = "properties"
            typeSHELLEXECUTEINFO.hwnd = ParentWinHandle
            ShellExecute(typeSHELLEXECUTEINFO)

        Catch ex As System.Exception
            myCAD_WriteErrInLog(ex, Err)
        End Try

    End Sub

    ''' <summary>
    ''' Turns an absolute path into a portable form by swapping known folders for %Token%
    ''' placeholders, compared case-insensitively.
    ''' </summary>
    Public Function ReplacePathToSpecialFolder(ByVal stPath As String) As String

        Dim mSpecialFolders As New Collection
        ' Kept so the unchanged input can be returned if anything below throws.
        Dim senderror As String = stPath

        Try
            ' Nothing and empty input are returned as they are; VB's = treats Nothing as equal to
            ' "", so both cases stop here.
            If stPath Is Nothing Or stPath = "" Then Return stPath

            Dim cBatchAssemblyName As AssemblyName = System.Reflection.Assembly.GetAssembly(Me.GetType()).GetName()
            ' The key name embeds this assembly's major version number, so each major version
            ' reads its own installation folder.
            Dim stKeyFolder = "SOFTWARE\Talsaro\myCADtools " & cBatchAssemblyName.Version.Major & "\App Paths"
            Dim stMyCADAppFolder As String = mcRegister.GetValue(clRegister.e_RootRegistry.LocalMachine, stKeyFolder, "")
            ' An empty or stale registry value fails Directory.Exists, and the application-folder
            ' substitution is skipped.
            If System.IO.Directory.Exists(stMyCADAppFolder) Then
                stPath = Strings.Replace(stPath, stMyCADAppFolder, "%myCADtools%", , , CompareMethod.Text)
            End If

            ' One local structure is reused for every entry; Collection.Add stores a boxed copy of
            ' the value each time, so later edits don't alter entries already added.
            Dim cSpecialFolder As s_SpecialFolder
            cSpecialFolder.Emun = Environment.SpecialFolder.ApplicationData
            cSpecialFolder.stName = "%ApplicationData%"
            mSpecialFolders.Add(cSpecialFolder)

            cSpecialFolder.Emun = Environment.SpecialFolder.CommonApplicationData
            cSpecialFolder.stName = "%CommonApplicationData%"
            mSpecialFolders.Add(cSpecialFolder)

            cSpecialFolder.Emun = Environment.SpecialFolder.CommonProgramFiles
            cSpecialFolder.stName = "%CommonProgramFiles%"
            mSpecialFolders.Add(cSpecialFolder)

            cSpecialFolder.Emun = Environment.SpecialFolder.Desktop
            cSpecialFolder.stName = "%Desktop%"
            mSpecialFolders.Add(cSpecialFolder)

            cSpecialFolder.Emun = Environment.SpecialFolder.DesktopDirectory
            cSpecialFolder.stName = "%DesktopDirectory%"
            mSpecialFolders.Add(cSpecialFolder)

            cSpecialFolder.Emun = Environment.SpecialFolder.LocalApplicationData
            cSpecialFolder.stName = "%LocalApplicationData%"
            mSpecialFolders.Add(cSpecialFolder)

            cSpecialFolder.Emun = Environment.SpecialFolder.Personal
            cSpecialFolder.stName = "%MyDocuments%"
            mSpecialFolders.Add(cSpecialFolder)

            cSpecialFolder.Emun = Environment.SpecialFolder.ProgramFiles
            cSpecialFolder.stName = "%ProgramFiles%"
            mSpecialFolders.Add(cSpecialFolder)

            cSpecialFolder.Emun = Environment.SpecialFolder.Programs
            cSpecialFolder.stName = "%Programs%"
            mSpecialFolders.Add(cSpecialFolder)

            cSpecialFolder.Emun = Environment.SpecialFolder.StartMenu
            cSpecialFolder.stName = "%StartMenu%"
            mSpecialFolders.Add(cSpecialFolder)
            cSpecialFolder.Emun = Environment.SpecialFolder.Startup
            cSpecialFolder.stName = "%Startup%"
            mSpecialFolders.Add(cSpecialFolder)

            cSpecialFolder.Emun = Environment.SpecialFolder.System
            cSpecialFolder.stName = "%System%"
            mSpecialFolders.Add(cSpecialFolder)

            cSpecialFolder.Emun = Environment.SpecialFolder.Templates
            cSpecialFolder.stName = "%Templates%"
            mSpecialFolders.Add(cSpecialFolder)

            ' Replacements run in list order, so when one folder lies inside another the earlier
            ' entry claims the match; CommonProgramFiles comes before ProgramFiles, so a path
            ' under the common files folder becomes %CommonProgramFiles% plus the rest rather than
            ' %ProgramFiles% plus a longer tail. A folder that resolves to "" changes nothing,
            ' because Strings.Replace returns the input unchanged for an empty search string.
            For Each SpecialFolder As s_SpecialFolder In mSpecialFolders
                stPath = Strings.Replace(stPath, Environment.GetFolderPath(SpecialFolder.Emun), SpecialFolder.stName, , , CompareMethod.Text)
            Next

            ' Profile roots are replaced last so that folders inside the profile, such as
            ' ApplicationData or Desktop, have already become their own tokens; doing these first
            ' would leave only %USERPROFILE% with a literal tail.
            stPath = Strings.Replace(stPath, Environ("USERPROFILE"), "%USERPROFILE%", , , CompareMethod.Text)
            stPath = Strings.Replace(stPath, Environ("ALLUSERSPROFILE"), "%ALLUSERSPROFILE%", , , CompareMethod.Text)

            Return stPath

        Catch ex As System.Exception
            myCAD_WriteErrInLog(ex, Err)
            Return senderror
        End Try

    End Function

    ''' <summary>
    ''' Reverse of ReplacePathToSpecialFolder: expands %Token% placeholders back to this machine's
    ''' folders. It also accepts %Temp%, %AllUsersApplicationData% and %CurrentUserApplicationData%,
    ''' which the forward function does not write.
    ''' </summary>
    Public Function ReplaceSpecialFolderToPath(ByVal stPath As String) As String

        Dim mSpecialFolders As New Collection
        Dim senderror As String = stPath

        Try
            If stPath Is Nothing Or stPath = "" Then Return stPath
            ' Each "%" check returns as soon as no token can remain, skipping the registry read
            ' and the folder lookups after it.
            If InStr(stPath, "%") <= 0 Then Return stPath

            Dim cBatchAssemblyName As AssemblyName = System.Reflection.Assembly.GetAssembly(Me.GetType()).GetName()
            Dim stKeyFolder = "SOFTWARE\Talsaro\myCADtools " & cBatchAssemblyName.Version.Major & "\App Paths"
            Dim stMyCADAppFolder As String = mcRegister.GetValue(clRegister.e_RootRegistry.LocalMachine, stKeyFolder, "")

            ' The token followed by its toolbar subfolder is replaced first and maps to the bare
            ' application folder; if the short token went first, the subfolder name would be left
            ' appended to the expanded folder. Matching is case-insensitive, so the differing
            ' capitalisation of the two tokens doesn't matter.
            stPath = Strings.Replace(stPath, "%MyCADtools%\ToolBarMyCad", stMyCADAppFolder,,, CompareMethod.Text)
            stPath = Strings.Replace(stPath, "%myCADtools%", stMyCADAppFolder,,, CompareMethod.Text)


            If InStr(stPath, "%") <= 0 Then Return stPath

            ' %Temp% resolves through My.Computer.FileSystem.SpecialDirectories rather than
            ' through the special-folder list.
            stPath = Strings.Replace(stPath, "%Temp%", My.Computer.FileSystem.SpecialDirectories.Temp,,, CompareMethod.Text)
            stPath = Strings.Replace(stPath, "%AllUsersApplicationData%", Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData),,, CompareMethod.Text)
            stPath = Strings.Replace(stPath, "%CurrentUserApplicationData%", Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),,, CompareMethod.Text)

            stPath = Strings.Replace(stPath, "%USERPROFILE%", Environ("USERPROFILE"),,, CompareMethod.Text)
            stPath = Strings.Replace(stPath, "%ALLUSERSPROFILE%", Environ("ALLUSERSPROFILE"),,, CompareMethod.Text)

            If InStr(stPath, "%") <= 0 Then Return stPath

            ' Every token includes its closing "%", so "%Desktop%" cannot match inside
            ' "%DesktopDirectory%" and "%Programs%" cannot match inside "%ProgramFiles%"; list
            ' order therefore doesn't affect the result here.
            Dim cSpecialFolder As s_SpecialFolder
            cSpecialFolder.Emun = Environment.SpecialFolder.ApplicationData
            cSpecialFolder.stName = "%ApplicationData%"
            mSpecialFolders.Add(cSpecialFolder)

            cSpecialFolder.Emun = Environment.SpecialFolder.CommonApplicationData
            cSpecialFolder.stName = "%CommonApplicationData%"
            mSpecialFolders.Add(cSpecialFolder)

            cSpecialFolder.Emun = Environment.SpecialFolder.CommonProgramFiles
            cSpecialFolder.stName = "%CommonProgramFiles%"
            mSpecialFolders.Add(cSpecialFolder)

            cSpecialFolder.Emun = Environment.SpecialFolder.Desktop
            cSpecialFolder.stName = "%Desktop%"
            mSpecialFolders.Add(cSpecialFolder)

            cSpecialFolder.Emun = Environment.SpecialFolder.DesktopDirectory
            cSpecialFolder.stName = "%DesktopDirectory%"
            mSpecialFolders.Add(cSpecialFolder)

            cSpecialFolder.Emun = Environment.SpecialFolder.LocalApplicationData
            cSpecialFolder.stName = "%LocalApplicationData%"
            mSpecialFolders.Add(cSpecialFolder)

            cSpecialFolder.Emun = Environment.SpecialFolder.Personal
            cSpecialFolder.stName = "%MyDocuments%"
            mSpecialFolders.Add(cSpecialFolder)

            cSpecialFolder.Emun = Environment.SpecialFolder.ProgramFiles
            cSpecialFolder.stName = "%ProgramFiles%"
            mSpecialFolders.Add(cSpecialFolder)

            cSpecialFolder.Emun = Environment.SpecialFolder.Programs
            cSpecialFolder.stName = "%Programs%"
            mSpecialFolders.Add(cSpecialFolder)

            cSpecialFolder.Emun = Environment.SpecialFolder.StartMenu
            cSpecialFolder.stName = "%StartMenu%"
            mSpecialFolders.Add(cSpecialFolder)
            cSpecialFolder.Emun = Environment.SpecialFolder.Startup
            cSpecialFolder.stName = "%Startup%"
            mSpecialFolders.Add(cSpecialFolder)

            cSpecialFolder.Emun = Environment.SpecialFolder.System
            cSpecialFolder.stName = "%System%"
            mSpecialFolders.Add(cSpecialFolder)

            cSpecialFolder.Emun = Environment.SpecialFolder.Templates
            cSpecialFolder.stName = "%Templates%"
            mSpecialFolders.Add(cSpecialFolder)


            For Each SpecialFolder As s_SpecialFolder In mSpecialFolders
                stPath = Strings.Replace(stPath, SpecialFolder.stName, Environment.GetFolderPath(SpecialFolder.Emun),,, CompareMethod.Text)
            Next
            Return stPath

        Catch ex As System.Exception
            myCAD_WriteErrInLog(ex, Err)
            ' On an exception the original input is returned unchanged, as in the forward
            ' function.
            Return senderror
        End Try

    End Function

    ''' <summary>
    ''' Looks up an executable's folder under the Windows App Paths registry key and, when found,
    ''' rewrites stPathName (ByRef) to that folder plus the file name; only the file-name part of
    ''' the input is used, so "notepad.exe" and "C:\x\notepad.exe" look up the same key.
    ''' </summary>
    Public Function GetExePath(ByRef stPathName As String) As Boolean

        Try
            'Retourne le chemin d'un logiciel
            Dim stExeName As String = System.IO.Path.GetFileName(stPathName)
            stExeName = Path.GetFileName(stPathName)
            Dim stExeFolder As String = mcRegister.GetValue(clRegister.e_RootRegistry.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\" & stExeName, "Path")
            If System.IO.Directory.Exists(stExeFolder) Then
                stPathName = System.IO.Path.Combine(stExeFolder, stExeName)
            Else
                ' When the folder is missing, the caller's variable is cleared to "", so the
                ' caller sees an empty string after a failed lookup.
                stPathName = ""
            End If
            ' True only if the combined file exists; an exception is logged and yields the Boolean
            ' default False.
            Return System.IO.File.Exists(stPathName)

        Catch ex As System.Exception
            myCAD_WriteErrInLog(ex, Err)
        End Try

    End Function

    ''' <summary>
    ''' Checks a file name against a set of forbidden characters and can repair it in place. With
    ''' blCorrige each forbidden character is replaced by "_" in the ByRef argument, yet the result
    ''' stays False to report that the input was bad: "a?b" becomes "a_b" and returns False. An
    ''' empty name returns False unchanged, and a custom stErrorChars replaces the default set
    ''' entirely.
    ''' </summary>
    Public Function IsCorrectFileName(ByRef stFileName As String, Optional ByVal stErrorChars As String = "?/<>*""""|", Optional ByVal blCorrige As Boolean = False) As Boolean

        Try
            Dim blIsCorrect As Boolean = True

            If stFileName = "" Then Return False
            For Each stChar As Char In stErrorChars
                If stFileName.Contains(stChar) Then
                    blIsCorrect = False
                    If blCorrige Then
                        stFileName = stFileName.Replace(stChar, "_")
                    End If
                End If
            Next
            Return blIsCorrect

        Catch ex As System.Exception
            myCAD_WriteErrInLog(ex, Err)
        End Try

    End Function

    ''' <summary>
    ''' A path must contain at least one backslash and none of the forbidden characters; the forward
    ''' slash is in the set, so "C:/x" fails. A Nothing argument throws inside the Try and yields
    ''' False.
    ''' </summary>
    Public Function IsCorrectPathName(ByRef stPathName As String) As Boolean

        Try
            'Test le path name pour connaitre sa validité
            Dim stErrors As String = "?/<>*""""|"
            If stPathName.Contains("\") = False Then Return False
            For Each stChar As Char In stErrors
                If stPathName.Contains(stChar) Then Return False
            Next
            Return True

        Catch ex As System.Exception
            myCAD_WriteErrInLog(ex, Err)
        End Try
    End Function

    ''' <summary>
    ''' Creates every missing level of a backslash-separated path, one prefix at a time: "C:\A\B"
    ''' tries "C:\", then "C:\A\", then "C:\A\B\", creating each one that does not exist. An
    ''' existing folder returns True at once; an empty path or an exception returns False.
    ''' </summary>
    Public Function CreateFolder(ByVal stPath As String) As Boolean

        Try
            If System.IO.Directory.Exists(stPath) Then Return True
            If stPath = "" Then Return False

            Dim stTest As String = ""
            Dim stLevels() As String = stPath.Split("\")
            For Each stLevel As String In stLevels
                stTest &= stLevel & "\"
                If System.IO.Directory.Exists(stTest) = False Then
                    If System.IO.Directory.CreateDirectory(stTest) Is Nothing Then Return False
                End If
            Next

            Return True

        Catch ex As System.Exception
            myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try

    End Function

    Public Function GetUserDataFolderPath2010(Optional ByVal Version As String = "", Optional ByVal ProductName As String = "", Optional ByRef oLog As System.IO.StreamWriter = Nothing) As String

        Try
            Dim stUserDataFolder As String = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "Sysaza")
            ' ProductName defaults to the running WinForms application's product name, so the
            ' result depends on which executable hosts this code.
            If ProductName = "" Then ProductName = System.Windows.Forms.Application.ProductName
            stUserDataFolder = System.IO.Path.Combine(stUserDataFolder, ProductName)
            If Version <> "" Then
                stUserDataFolder = System.IO.Path.Combine(stUserDataFolder, Version)
            Else
                Dim stVersions() As String = System.Windows.Forms.Application.ProductVersion.Split(".")
                ' The string-to-number comparison throws when the first version part is not
                ' numeric, and the Catch then returns "".
                If stVersions(0) >= 2008 Then stUserDataFolder = System.IO.Path.Combine(stUserDataFolder, stVersions(0))
            End If

            Return stUserDataFolder
        Catch ex As System.Exception
            myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Uses a different layout from GetUserDataFolderPath2010: the version is part of a fixed
    ''' vendor folder name and ProductName comes last, so Version "14" yields that folder name
    ''' ending in " 14" followed by ProductName. Without a Version, the first ProductVersion part is
    ''' used with no threshold.
    ''' </summary>
    Public Function GetUserDataFolderPath2(Optional ByVal Version As String = "", Optional ByVal ProductName As String = "", Optional ByRef oLog As System.IO.StreamWriter = Nothing) As String

        Try
            Dim stUserDataFolder As String
            If Version <> "" Then
                stUserDataFolder = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "Talsaro\myCADtools " & Version)
            Else
                Dim stVersions() As String = System.Windows.Forms.Application.ProductVersion.Split(".")
                stUserDataFolder = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "Talsaro\myCADtools " & stVersions(0))
            End If

            If ProductName = "" Then ProductName = System.Windows.Forms.Application.ProductName
            stUserDataFolder = System.IO.Path.Combine(stUserDataFolder, ProductName)
            Return stUserDataFolder
        Catch ex As System.Exception
            myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' All-users counterpart of GetUserDataFolderPath2010, rooted at CommonApplicationData and
    ''' keeping the same 2008 threshold.
    ''' </summary>
    Public Function GetAllUserDataFolderPath2010(Optional ByVal Version As String = "", Optional ByVal ProductName As String = "", Optional ByRef oLog As System.IO.StreamWriter = Nothing) As String

        Try
            Dim stUserDataFolder As String = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData), "Sysaza")
            If ProductName = "" Then ProductName = System.Windows.Forms.Application.ProductName
            stUserDataFolder = System.IO.Path.Combine(stUserDataFolder, ProductName)
            If Version <> "" Then
                stUserDataFolder = System.IO.Path.Combine(stUserDataFolder, Version)
            Else
                Dim stVersions() As String = System.Windows.Forms.Application.ProductVersion.Split(".")
                If stVersions(0) >= 2008 Then stUserDataFolder = System.IO.Path.Combine(stUserDataFolder, stVersions(0))
            End If

            Return stUserDataFolder
        Catch ex As System.Exception
            myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' All-users counterpart of GetUserDataFolderPath2, rooted at CommonApplicationData.
    ''' </summary>
    Public Function GetAllUserDataFolderPath2(Optional ByVal Version As String = "", Optional ByVal ProductName As String = "", Optional ByRef oLog As System.IO.StreamWriter = Nothing) As String

        Try
            Dim stUserDataFolder As String
            If Version <> "" Then
                stUserDataFolder = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData), "Talsaro\myCADtools " & Version)
            Else
                Dim stVersions() As String = System.Windows.Forms.Application.ProductVersion.Split(".")
                stUserDataFolder = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData), "Talsaro\myCADtools " & stVersions(0))
            End If

            If ProductName = "" Then ProductName = System.Windows.Forms.Application.ProductName
            stUserDataFolder = System.IO.Path.Combine(stUserDataFolder, ProductName)
            Return stUserDataFolder

        Catch ex As System.Exception
            myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Tests whether a file or folder carries one given attribute by splitting its attribute value
    ''' into powers of two from the highest down; a path that exists as neither returns False.
    ''' </summary>
    Public Function GetFileAttributes(ByVal stPathName As String, ByVal oAttribut As System.IO.FileAttributes) As Boolean

        Try
            ' 4294967296 is 2^32, the largest power tried; each pass halves it down to 1.
            Dim lFactor As Long = 4294967296

            Dim CurAttribut As System.IO.FileAttributes
            If System.IO.File.Exists(stPathName) Then
                Dim cFile As New System.IO.FileInfo((stPathName))
                CurAttribut = cFile.Attributes

            ElseIf System.IO.Directory.Exists(stPathName) Then
                Dim cFolder As New System.IO.DirectoryInfo((stPathName))
                CurAttribut = cFolder.Attributes

            Else
                Return False
            End If

            Dim lReadAttribut As Long = oAttribut
            Dim lCurAttribut As Long = CurAttribut

            ' Trace for attributes 33 (ReadOnly 1 + Archive 32): asking Archive 32 reaches factor
            ' 32, 33 >= 32 and 32 matches, so True. Asking Hidden 2: at 32 it subtracts to 1, at 2
            ' it skips since 1 < 2, at 1 it subtracts to 0 since 1 differs from 2, and the loop
            ' ends with False. Only a single-flag oAttribut can match, because a combined value
            ' such as 33 never equals one power of two.
            Do
                If lCurAttribut >= lFactor Then
                    If lFactor = lReadAttribut Then
                        Return True
                    Else
                        lCurAttribut -= lFactor
                    End If
                End If
                ' The / operator yields a Double that is converted back to Long; halving 1 gives
                ' 0, which ends the loop.
                lFactor /= 2
            Loop While lFactor >= 1

            Return False

        Catch ex As System.Exception
            myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try

    End Function

End Class
