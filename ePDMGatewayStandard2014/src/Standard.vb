Imports System.IO

''' <summary>
''' The library's entry object: it builds the helper set (register, strings, process, files, vault,
''' services, controls and math), holds the language and the log writer, hands the writer to the
''' helpers, and closes them. The first argument is the caller's access word; it opens nothing here.
''' </summary>
Public Class Standard
    Inherits StandardShared

    Public mcRegister As clRegister
    Public mcStrings As clStrings
    Public mcStandard As clStandard
    Public mcIO As clIO
    Public mcPdm As clPDM
    Public mcmyCAD As clmyCAD
    Public mcControl As clControl
    Public mcMath As clMath
    ''' <summary>
    ''' clmyCAD.e_Languages as an Integer: -1 follows the Windows culture, 0 French, 1 English,
    ''' 2 German.
    ''' </summary>
    Public inLanguage As Integer

    Public Sub New(stPassword As String, Optional language As Integer = -1, Optional stLibraryVersion As String = "")
        inLanguage = language
        mcRegister = New clRegister
        mcStrings = New clStrings
        mcStandard = New clStandard(mcRegister)
        mcIO = New clIO(mcRegister)
        mcPdm = New clPDM
        mcMath = New clMath
        mcmyCAD = New clmyCAD(Me, mcRegister, mcStrings, mcStandard, mcIO, mcPdm, stLibraryVersion, language)
        mcControl = New clControl(mcmyCAD)
    End Sub

    ''' <summary>
    ''' The current log, the one the helpers write to.
    ''' </summary>
    Public ReadOnly Property oLogFile As StreamWriter
        Get
            Return pLogFile
        End Get
    End Property

    ''' <summary>
    ''' StandardShared.CreateLogFile with the path and the days to keep optional (an empty path is
    ''' %Temp%\PDMGatewayLogFiles). A log that is not specific becomes the log of every helper.
    ''' </summary>
    Public Shadows Function CreateLogFile(stnameTools As String, Optional stPath As String = "", Optional IntDay As Integer = 5, Optional blSepcificLog As Boolean = False, Optional blappend As Boolean = False) As StreamWriter
        Dim oLog As StreamWriter = MyBase.CreateLogFile(stnameTools, stPath, IntDay, blSepcificLog, blappend)
        If oLog IsNot Nothing AndAlso Not blSepcificLog Then ShareLog(oLog)
        Return oLog
    End Function

    Private Sub ShareLog(oLog As StreamWriter)
        For Each oHelper As StandardShared In New StandardShared() {mcRegister, mcStrings, mcStandard, mcIO, mcPdm, mcControl, mcMath}
            If oHelper IsNot Nothing Then oHelper.pLogFile = oLog
        Next
    End Sub

    ''' <summary>
    ''' Closes the log the helpers share. The log file stays on disk, so GetLogString still reads it,
    ''' and a later write opens a new automatic log.
    ''' </summary>
    Public Sub Close()
        Try
            If pLogFile IsNot Nothing Then pLogFile.Close()
        Catch ex As Exception
        End Try
        pLogFile = Nothing
        ShareLog(Nothing)
    End Sub

End Class
