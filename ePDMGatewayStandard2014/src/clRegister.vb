Imports Microsoft.Win32

''' <summary>
''' Registry reads for the other helpers. A missing key or value reads as "" (GetValue), no names
''' (GetKeys) or False (KeyExist); errors are logged.
''' </summary>
Public Class clRegister
    Inherits StandardShared

    ''' <summary>
    ''' The same roots as the copies in clmyCAD, clStandard and clIO, plus LocalMachine64, the 64-bit
    ''' view of LocalMachine whatever the bitness of the process.
    ''' </summary>
    Public Enum e_RootRegistry
        CurrentUser = 0
        LocalMachine = 1
        ClassesRoot = 2
        Users = 3
        PerformanceData = 4
        CurrentConfig = 5
        DynData = 6
        LocalMachine64 = 7
    End Enum

    Private Function OpenRoot(eRoot As e_RootRegistry) As RegistryKey
        Select Case eRoot
            Case e_RootRegistry.CurrentUser : Return Registry.CurrentUser
            Case e_RootRegistry.LocalMachine : Return Registry.LocalMachine
            Case e_RootRegistry.ClassesRoot : Return Registry.ClassesRoot
            Case e_RootRegistry.Users : Return Registry.Users
            Case e_RootRegistry.PerformanceData : Return Registry.PerformanceData
            Case e_RootRegistry.CurrentConfig : Return Registry.CurrentConfig
            Case e_RootRegistry.DynData : Return RegistryKey.OpenBaseKey(RegistryHive.DynData, RegistryView.Default)
            Case Else : Return RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64)
        End Select
    End Function

    ''' <summary>
    ''' Value stValueName of stKeyPath as text; an empty name reads the key's default value.
    ''' </summary>
    Public Function GetValue(eRoot As e_RootRegistry, stKeyPath As String, stValueName As String) As String
        Try
            Using oKey As RegistryKey = OpenRoot(eRoot).OpenSubKey(stKeyPath)
                If oKey Is Nothing Then Return ""
                Dim oValue As Object = oKey.GetValue(stValueName)
                If oValue Is Nothing Then Return ""
                Return oValue.ToString
            End Using
        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Names of the sub-keys of stKeyPath.
    ''' </summary>
    Public Function GetKeys(eRoot As e_RootRegistry, stKeyPath As String) As String()
        Try
            Using oKey As RegistryKey = OpenRoot(eRoot).OpenSubKey(stKeyPath)
                If oKey Is Nothing Then Return New String() {}
                Return oKey.GetSubKeyNames()
            End Using
        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
            Return New String() {}
        End Try
    End Function

    Public Function KeyExist(eRoot As e_RootRegistry, stKeyPath As String) As Boolean
        Try
            Using oKey As RegistryKey = OpenRoot(eRoot).OpenSubKey(stKeyPath)
                Return oKey IsNot Nothing
            End Using
        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function

End Class
