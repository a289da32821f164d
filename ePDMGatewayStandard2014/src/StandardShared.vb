Imports System
Imports System.Globalization
Imports System.IO
Imports ePDMGatewayStandard2014.ePDMGatewaySolidworks2014

''' <summary>
''' Keeps one shared log writer per instance, plus a record of its file path, and gives helpers to
''' write lines, error blocks and whole-file reads against it. The first write creates the log
''' lazily through CreateLogFile, which also prunes old .log files from the target folder. Only logs
''' created as non-specific become the shared writer and the recorded path; specific logs are handed
''' back to the caller. PassedLogToError closes the shared log and renames its file, so the next
''' write starts a fresh log. Text encoding, decoding and decimal-separator lookup log their
''' failures into the same shared log.
''' </summary>
Public MustInherit Class StandardShared

#Region "Variable"
    ''' <summary>
    ''' Shared writer; Nothing until the first write or a non-specific CreateLogFile call, and reset
    ''' to Nothing by PassedLogToError.
    ''' </summary>
    Friend pLogFile As StreamWriter
    Friend stSeparateurDecimal As String
    ''' <summary>
    ''' Full path of the latest non-specific log, used by GetLogString and PassedLogToError.
    ''' </summary>
    Public Property stLogGatewayCreated As String
#End Region

#Region "CreateLog"

    ''' <summary>
    ''' Returns False instead of throwing, including when CreateLogFile returned Nothing and the
    ''' write fails.
    ''' </summary>
    Public Function myCAD_WriteInLog(stValue As String, Optional OnSameLine As Boolean = False) As Boolean
        Try
            If pLogFile Is Nothing Then
                pLogFile = CreateLogFile("LogAuto-PDMGateway", "", 5, False, False)
            End If
            If OnSameLine Then
                pLogFile.Write(stValue)
            Else
                pLogFile.WriteLine(stValue)
            End If
            pLogFile.Flush()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' When no writer is passed, a one-shot specific log is created, written once and closed; a
    ''' passed writer is left open.
    ''' </summary>
    Public Function myCAD_WriteInLog(_pLogPassed As StreamWriter, stValue As String, Optional OnSameLine As Boolean = False) As Boolean
        Try
            Dim blCreated As Boolean = False
            If _pLogPassed Is Nothing Then
                ' blSepcificLog True keeps this temporary file from replacing the shared log or
                ' its recorded path.
                _pLogPassed = CreateLogFile("LogAuto-PDM.Gateway", "", 5, True, False)
                blCreated = True
            End If
            If OnSameLine Then
                _pLogPassed.Write(stValue)
            Else
                _pLogPassed.WriteLine(stValue)
            End If
            _pLogPassed.Flush()
            If blCreated Then _pLogPassed.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Sub myCAD_WriteErrInLog(ex As Exception, oErr As ErrObject)
        Try
            ' Writes only into an existing shared log and never creates one, so errors raised
            ' before the first write are dropped.
            If IsNothing(pLogFile) Then Return
            pLogFile.WriteLine(vbTab + ("********************** Error *************************"))
            pLogFile.WriteLine(vbTab + "Message : " & ex.Message)
            pLogFile.WriteLine(vbTab + "Number : " & oErr.Number)
            pLogFile.WriteLine(vbTab + "Location : " & oErr.Source)
            pLogFile.WriteLine(vbTab + "Function : " & ex.StackTrace)
            ' Erl is nonzero only when the failing code carries line numbers.
            If oErr.Erl > 0 Then pLogFile.WriteLine(vbTab + "Line : " & oErr.Erl)
            pLogFile.WriteLine(vbTab + "API : " & ex.TargetSite.Name)
            pLogFile.WriteLine(vbTab + "Time : " & System.DateTime.UtcNow.ToString())
            pLogFile.WriteLine(vbTab + ("******************** End Error ***********************"))
            pLogFile.Flush()
        Catch exErr As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Forwards unchanged to myCAD_WriteErrInLog.
    ''' </summary>
    Friend Sub ralreTia_WriteErrInLog(ex As Exception, oErr As ErrObject)
        myCAD_WriteErrInLog(ex, oErr)
    End Sub
    ''' <summary>
    ''' Returns Nothing on any failure. An empty stPath falls back to a PDMGatewayLogFiles folder
    ''' under the Temp variable, and IntDay is the age limit passed to DeleteLogFile.
    ''' </summary>
    Public Function CreateLogFile(stnameTools As String, stPath As String, IntDay As Integer, Optional blSepcificLog As Boolean = False, Optional blappend As Boolean = False) As StreamWriter
        Try

            Dim stFileNameLog As String
            Dim stNameAux As String
            stNameAux = My.Computer.Name & " - " & stnameTools

            ' The name is machine, tool and local time to the second, so two logs from the same
            ' tool within one second share a file.
            stFileNameLog = stNameAux & " " & Format(Date.Now, "yyyy-MM-dd HH.mm.ss") & ".log"
            stFileNameLog = stFileNameLog.Replace(":", ".")
            stFileNameLog = stFileNameLog.Replace("Z", "")

            Dim stFileFullNameLog As String
            Dim stPathLog As String = stPath
            If stPathLog = "" Then
                stPathLog = Path.Combine(Environment.GetEnvironmentVariable("Temp"), "PDMGatewayLogFiles")
                If Directory.Exists(stPathLog) = False Then Directory.CreateDirectory(stPathLog)
            End If
            If IO.Directory.Exists(stPathLog) = False Then IO.Directory.CreateDirectory(stPathLog)
            DeleteLogFile(stPathLog, IntDay)
            stFileFullNameLog = Path.Combine(stPathLog, stFileNameLog)
            If blSepcificLog = False Then stLogGatewayCreated = stFileFullNameLog

            ' Opening with blappend False truncates an existing file of that name; the writer is
            ' closed at once and reopened for appending below.
            Dim pLogFile As StreamWriter = New StreamWriter(stFileFullNameLog, blappend)

            Dim stValue As String = stNameAux
            Dim stSecondLine As String = "Date : " & System.DateTime.Now.ToString & " "

            pLogFile.Close()

            pLogFile = New StreamWriter(stFileFullNameLog, True)
            pLogFile.AutoFlush = True 'to force flush at every write Flush is Not mandatory But you won't see the log until Its closed if flush isnt called
            ' An empty tool name skips the header; otherwise the dash rule is twice the header
            ' length, so a 20-character header gets 40 dashes.
            If stnameTools <> "" Then
                pLogFile.WriteLine(stValue)
                pLogFile.WriteLine(stSecondLine)
                pLogFile.WriteLine(StrDup(Len(stValue) * 2, "-"))
            End If
            If blSepcificLog = False Then Me.pLogFile = pLogFile
            Return pLogFile

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Any failure is swallowed. Because pLogFile is cleared before the rename, the next
    ''' myCAD_WriteInLog call creates a new log even if the move fails.
    ''' </summary>
    Public Sub PassedLogToError()
        Try
            pLogFile.Close()
            pLogFile.Dispose()
            pLogFile = Nothing
            Dim stName As String = Path.GetFileName(stLogGatewayCreated)
            Dim sdestFolder As String = Path.GetDirectoryName(stLogGatewayCreated)
            File.Move(stLogGatewayCreated, Path.Combine(sdestFolder, ("Error - " & stName)))
        Catch ex As Exception

        End Try
    End Sub

    Public Function GetLogString() As String
        Try
            ' FileShare.ReadWrite lets the file be read while the shared writer still holds it
            ' open; any failure yields "".
            Dim logFileStream As Stream = File.Open(stLogGatewayCreated, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Dim logFileReader = New StreamReader(logFileStream)
            Dim contents As String = logFileReader.ReadToEnd
            logFileReader.Close()
            Return contents
        Catch ex As Exception
            Return ""
        End Try
    End Function


    Public Sub DeleteLogFile(stLogPathFolder As String, Optional intNbDay As Integer = 5)
        Try
            Dim saLogFileNames() As String = Directory.GetFiles(stLogPathFolder, "*.log")
            Dim sDateFile As DateTime
            Dim sDateMaintenant As DateTime = DateAndTime.Now

            ' Get the files  array .
            For Each stLogFiles As String In saLogFileNames
                sDateFile = File.GetCreationTime(stLogFiles) ' Get the file creation time (access and write time not always correct)
                ' ToOADate differences are in days with fractions, so with intNbDay 5 a file
                ' created 6.5 days ago is deleted while one created exactly 5.0 days ago is kept.
                If (sDateMaintenant.ToOADate() - sDateFile.ToOADate()) > intNbDay Then File.Delete(stLogFiles)
            Next
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "EncodingDecoding"

    ''' <summary>
    ''' Failures are logged and give "", so callers cannot tell them from an empty result.
    ''' </summary>
    Public Function EncodingText(stText As String, Optional ByVal stKey As String = "OL") As String
        Try
            Dim myCrypto As New Simple3Des(stKey)
            Return myCrypto.EncryptData(stText)
        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' As with EncodingText, the same key must be given for the round trip to work, and any failure
    ''' yields "".
    ''' </summary>
    Public Function DecodingText(stText As String, Optional ByVal stKey As String = "OL") As String
        Try
            Dim myCrypto As New Simple3Des(stKey)
            Return myCrypto.DecryptData(stText)
        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
        End Try
        Return ""
    End Function

#End Region

#Region "Function Process Info"
    ''' <summary>
    ''' CStr(1.5) follows the current culture, so it gives "1,5" under a comma culture and the
    ''' second character is the separator.
    ''' </summary>
    Friend Function _GetCurrencyDecimalSeparator() As String
        Try
            'Value of the decimal separator (not always a point)
            Return Mid(CStr(1.5), 2, 1)
        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
            ' Fallback reads the currency separator, which a culture may set apart from the number
            ' separator.
            Return System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator
        End Try
    End Function
#End Region

End Class
