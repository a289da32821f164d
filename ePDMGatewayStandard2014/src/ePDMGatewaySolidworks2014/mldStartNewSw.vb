Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports UComTypes = System.Runtime.InteropServices.ComTypes
Imports System.Threading
Imports System.Windows.Forms

Namespace ePDMGatewaySolidworks2014
#Disable Warning IDE1006    ' Naming Styles
#Disable Warning BC43002    ' Nom du modèle de type incompatible
    ''' <summary>
    ''' This module starts a separate CAD process and fetches its COM application object from the
    ''' Running Object Table.
    ''' </summary>
    Module mldStartNewSw
        ' Declare the needs APIs to read the Runing Object table. 
        ' This code was taken from this sample: 
        ' http://www.codeproject.com/csharp/cominterop.asp
        <DllImport("ole32.dll")>
        Public Function GetRunningObjectTable(
            ByVal reserved As UInt32,
            ByRef pprot As UComTypes.IRunningObjectTable) _
    As Integer
        End Function

        <DllImport("ole32.dll")>
        Public Function CreateItemMoniker _
            (
                    <MarshalAs(UnmanagedType.LPWStr)>
        ByVal lpszDelim As String,
                    <MarshalAs(UnmanagedType.LPWStr)>
        ByVal lpszItem As String,
            ByRef ppmk As UComTypes.IMoniker
            ) As Integer
        End Function

        Friend Function GetNewSW(ByRef oProcessSW As Process) As Object
            Dim sPath As String
            Dim rk As RegistryKey
            Dim CLSID As String
            Dim oProcess As Process
            Dim oRot As UComTypes.IRunningObjectTable = Nothing
            Dim moniker As UComTypes.IMoniker = Nothing
            Try

                'Find out where to launch SolidWorks from

                sPath = ""
                'get the progid
                rk = Registry.ClassesRoot.OpenSubKey("SldWorks.Application")
                ' If the ProgID is not registered, sPath stays "". Process.Start then throws and
                ' Nothing is returned.
                If rk IsNot Nothing Then
                    'get the CLSID
                    Dim rkParent As RegistryKey = rk
                    rk = rk.OpenSubKey("CLSID")
                    rkParent.Close()
                    CLSID = CType(rk.GetValue(""), String)
                    rk.Close()
                    'get the path to the local server
                    rk = Registry.ClassesRoot.OpenSubKey("CLSID")
                    rkParent = rk
                    rk = rk.OpenSubKey(CLSID)
                    rkParent.Close()
                    rkParent = rk
                    rk = rk.OpenSubKey("LocalServer32")
                    rkParent.Close()
                    ' The default value of LocalServer32 is the command that is launched.
                    sPath = CType(rk.GetValue(""), String)
                    rk.Close()
                    Console.WriteLine(sPath)
                End If

                'Start SolidWorks from the path we determined

                ' Start a fresh instance of SolidWorks
                ' The /B switch prevents a flash screen from appearing
                oProcess = New Process
                oProcess.StartInfo.FileName = sPath
                oProcess.StartInfo.Arguments = "/B"
                oProcess.Start()


                ' Assign PID to the ByRef variable
                oProcessSW = oProcess

                ' Create a new Moniker using the PID value
                CreateItemMoniker(Nothing, "SolidWorks_PID_" & oProcess.Id.ToString, moniker)
                ' Create a new ROT object
                GetRunningObjectTable(Nothing, _
                                      oRot)

                ' Create a stub for the SWApp object which represents a linkage to the SolidWorks app.
                ' Note: Do this outside the loop or SolidWorks will enter a heavy processing mode
                Dim swDummyObj As Object = Nothing

                ' The loop polls once per second. Indice is tested before it is incremented, so
                ' about 102 seconds pass before it gives up.
                Dim Indice As Integer = 0
                While swDummyObj Is Nothing
                    ' Look for the new entry in the ROT
                    oRot.GetObject(moniker, swDummyObj)
                    ' Check to see if a valid SWApp object was returned
                    If Not (swDummyObj Is Nothing) Then
                        Exit While
                    Else
                        Thread.Sleep(1000)
                        If Indice > 100 Then Throw New Exception("Could not start SolidWorks")
                        Indice = Indice + 1
                    End If
                End While
                Return swDummyObj
            Catch ex As Exception

                ' Every failure, including the timeout, returns Nothing and is not logged.
                Return Nothing
            End Try

        End Function
    End Module
#Enable Warning BC43002    ' Nom du modèle de type incompatible
#Enable Warning IDE1006    ' Naming Styles
End Namespace
