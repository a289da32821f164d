' Watches a running SolidWorks process on a timer and kills it when it looks hung. Each tick
' probes the COM object on a separate thread, waits five seconds, and checks the process's
' responsiveness. It then compares peak working set and virtual memory with the previous tick.
' Counters kept between ticks let a stall last several ticks before the kill, and they reset when
' the condition clears. StartCheckingSolidworksState must run before a tick does anything, and the
' constructor needs a matching password.
Option Strict Off

Imports System.Diagnostics.Process
Imports System.IO
Imports System.Threading
Imports SolidWorks.Interop.sldworks
Imports System.Math
Imports System.Runtime.InteropServices.Marshal
Imports System.Windows.Forms.Application

Namespace ePDMGatewaySolidworks2014
Public Class SolidWorksResponding
    Inherits SolidWorksShared
    Private WithEvents oCheckSWState As Threading.Timer
    Private oSWResponding As New SwResponding
    Private TestSWResponding As Thread
    Private blResponding As Boolean
    Private myProcessSldWorks As Process
    Private ProcessThreadSW As Thread
    Private swApp As SldWorks
    Private dblMemoryPhBefore As Double
    Private dblMemoryVrBefore As Double
    Private intNumberNoReponse As Integer
    Private intNumberNoMemoryChange As Integer
    Private oProcessSW As Process
    Private ev1 As System.Threading.Thread

    'New with password
    Public Sub New(ByVal StPassword As String)
        ' A mismatch with the value from DecodingText throws, so no instance is created.
        If StPassword <> DecodingText("8tKXXkzMkDaV9Dsky7Yw89o7nTy6bF6G", "OL") Then
            Throw New Exception("An exception has occurred. Invalid password")
        End If
    End Sub

    ''' <summary>
    ''' The timer fires at once (due time 0) and then every inInterval seconds, so the default of 20
    ''' gives a 20000 ms period.
    ''' </summary>
    Public Sub StartCheckingSolidworksState(ByVal G_swApp As SldWorks, ByVal _oProcessSW As Process, Optional ByRef oLog As StreamWriter = Nothing, Optional ByVal inInterval As Integer = 20)
        swApp = G_swApp
        oProcessSW = _oProcessSW

        oCheckSWState = New System.Threading.Timer(AddressOf oCheckSWStateTick, Nothing, 0, inInterval * 1000)
    End Sub

    ''' <summary>
    ''' Exceptions are ignored, including the one raised when the timer was never started.
    ''' </summary>
    Public Sub StopCheckingSolidworksState()
        Try
            oCheckSWState.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub oCheckSWStateTick(ByVal state As Object)
        CheckSW()
    End Sub

    Private Sub CheckSW()
        Try
            If (oProcessSW Is Nothing) Then Exit Sub

            Dim blResponding As Boolean = False

            ' The probe thread only reads swApp.Visible. If SolidWorks is blocked, that COM call
            ' does not return and the thread stays alive.
            oSWResponding.swApp = swApp
            TestSWResponding = New Thread(AddressOf oSWResponding.CheckSWState)
            TestSWResponding.Start()

            Wait(5)

            ' A probe still running after five seconds counts as a hang only if Process.Responding
            ' is also false. The counter goes 0→1→2 on successive hung ticks, and the third hung
            ' tick kills the process.
            If TestSWResponding.ThreadState <> ThreadState.Stopped Then
                If Not (oProcessSW.Responding) Then
                    If intNumberNoReponse >= 2 Then
                        KillProcessSolidWorks()
                        Exit Sub
                    Else
                        intNumberNoReponse += 1
                    End If
                End If
                TestSWResponding.Abort()
            Else
                ' The probe finished in time, so the hang count starts over.
                intNumberNoReponse = 0
            End If
            TestSWResponding = Nothing

            If Not (oProcessSW Is Nothing) Then
                oProcessSW.Refresh()
                ' Both sizes must match the previous tick to count as stalled.
                Dim dblMemoryPhNow As Double = oProcessSW.PeakWorkingSet64
                Dim dblMemoryVrNow As Double = oProcessSW.VirtualMemorySize64

                blResponding = oProcessSW.Responding

                ' The saved sizes start at 0, so the first tick never matches. An unresponsive
                ' process with unchanged memory is killed at once. A responsive one is killed on
                ' the third unchanged tick in a row.
                If dblMemoryPhBefore = dblMemoryPhNow AndAlso dblMemoryVrBefore = dblMemoryVrNow Then
                    Me.myCAD_WriteInLog("SolidWorks Memory stopped, SolidWorks Process force close", False)
                    If Not (blResponding) Then
                        KillProcessSolidWorks()
                        Exit Sub
                    Else
                        If intNumberNoMemoryChange >= 2 Then
                            KillProcessSolidWorks()
                            Exit Sub
                        Else
                            intNumberNoMemoryChange += 1
                        End If
                    End If
                Else
                    intNumberNoMemoryChange = 0
                End If
                ' Saved for comparison on the next tick.
                dblMemoryPhBefore = dblMemoryPhNow
                dblMemoryVrBefore = dblMemoryVrNow
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Pumps messages until dbDelais seconds pass: a start of 100.0 with 5 ends once Timer exceeds
    ''' 105. Timer counts seconds since midnight, so the second test ends the wait if midnight
    ''' passes.
    ''' </summary>
    Public Sub Wait(ByVal dbDelais As Double)
        Dim Chrono As Double

        Chrono = Microsoft.VisualBasic.DateAndTime.Timer

        Do
            System.Windows.Forms.Application.DoEvents()
        Loop Until Abs(Chrono + dbDelais) < Microsoft.VisualBasic.DateAndTime.Timer OrElse Microsoft.VisualBasic.DateAndTime.Timer < Chrono
    End Sub

    ''' <summary>
    ''' Matches process names case-insensitively, killing WerFault windows whose title mentions
    ''' solidworks and any sldexitapp process.
    ''' </summary>
    Public Function KillWerFaultSolidWorks() As Boolean
        Try
            Dim oProcess As Process
            Dim oProcessSW As Process()

            oProcessSW = GetProcesses()

            For Each oProcess In oProcessSW
                If oProcess.ProcessName.ToUpper = "WerFault".ToUpper AndAlso oProcess.MainWindowTitle.ToLower.Contains("solidworks") Then
                    oProcess.Kill()
                End If
                If oProcess.ProcessName.ToUpper = "sldexitapp".ToUpper Then
                    oProcess.Kill()
                End If
            Next

        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
        End Try
    End Function

    ''' <summary>
    ''' Clears swApp and the process field even on failure, so later ticks leave at the Nothing
    ''' check in CheckSW.
    ''' </summary>
    Public Function KillProcessSolidWorks() As Boolean
        Try
            swApp = Nothing
            If Not (oProcessSW Is Nothing) Then
                myCAD_WriteInLog("Close SW process", False)
                oProcessSW.Kill()

                oProcessSW.CloseMainWindow()
                oProcessSW.Close()

                oProcessSW = Nothing
            End If
        Catch ex As Exception
            myCAD_WriteInLog("KillProcessSolidWorks", False)
            myCAD_WriteErrInLog(ex, Err)
            oProcessSW = Nothing
        End Try
    End Function

    ''' <summary>
    ''' ProcessName has no extension, so the name passed in must not include one.
    ''' </summary>
    Private Sub KillProcessByName(ByVal ProcessName As String)
        Try
            Dim oProcess As Process
            Dim oProcessSW As Process()

            oProcessSW = GetProcesses()

            For Each oProcess In oProcessSW
                If oProcess.ProcessName.ToUpper = ProcessName.ToUpper Then
                    oProcess.Kill()
                End If
            Next

        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

End Class

''' <summary>
''' Its fields are set by CheckSW before the thread starts. blResponding becomes True only when the
''' COM read returns without throwing.
''' </summary>
Friend NotInheritable Class SwResponding
    Public swApp As SldWorks
    Public blResponding As Boolean

    Public Sub CheckSWState()
        Try
            Dim blVisible As Boolean

            blResponding = False
            blVisible = swApp.Visible
            blResponding = True
        Catch ex As Exception
        End Try
    End Sub

End Class

End Namespace
