' Reads, writes and deletes values, keys and sections of an INI file through the ANSI kernel32
' profile functions, logging each call and failure through log4net. An instance holds one file
' path plus a flag saying whether that file existed when the path was set. The constructors fill
' both through FindINI, which searches candidate folders for the file. Writes and deletes need
' only a non-empty path, while every read also needs the flag. All reads go through ReadBuffer,
' which passes CR LF as the API default so callers can tell an absent entry from a real one, then
' scan the returned bytes for zero terminators.
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.IO
Imports log4net
Imports System.Reflection

''' <summary>
''' An instance carries no lock. Its path and flag are plain fields that each method reads directly,
''' so changing FileName on one thread while another reads or writes changes which file that call
''' uses.
''' </summary>
Public Class IniFile

#Region " Variables"
    ''' <summary>
    ''' The logger is named after the full name of the declaring type, found through reflection, so
    ''' all log lines from this class share one logger name.
    ''' </summary>
    Private ReadOnly gProgramTrace As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType.FullName)

    ''' <summary>
    ''' The scan limit when parsing keys and sections, and the largest value length WriteValue
    ''' accepts.
    ''' </summary>
    Private Const m_csi32VALUE_MAX_LENGTH As Integer = 2048
    ''' <summary>
    ''' The read buffer size in bytes: m_csi32VALUE_MAX_LENGTH characters of the ANSI code page
    ''' plus the terminating zero.
    ''' </summary>
    Private Shared ReadOnly m_csi32READ_BUFFER_LENGTH As Integer = Encoding.Default.GetMaxByteCount(m_csi32VALUE_MAX_LENGTH) + 1
    ''' <summary>
    ''' Compared against a file extension after the dot is removed and the text is upper-cased, so
    ''' "ini", "Ini" and "INI" all match.
    ''' </summary>
    Private Const cssINIExtension As String = "INI"
    ''' <summary>
    ''' The path passed to every API call. It stays Nothing until AssignFilename or the FileName
    ''' setter stores a non-empty string.
    ''' </summary>
    Private ssFileName As String = Nothing
    ''' <summary>
    ''' Each read method refuses to run while this is False. AssignFilename sets it without looking
    ''' at the disk, and the FileName setter sets it only when File.Exists is true at that moment. A
    ''' file created later by WriteValue does not change it, so reads keep failing their guard until
    ''' the path is assigned again.
    ''' </summary>
    Private m_sbIsFileExist As Boolean = False
#End Region

#Region "Imports"
	' WritePrivateProfileString
	' Copies a string into the specified section of an initialization file. 
	' This API call will create a new entry or change the contents of an existing 
	' entry in a section with the file name selected. 
	' This function is provided for compatibility with 16-bit 
	' Windows-based applications. Win32-based applications should store initialization  
	' information in the registry. 

	<DllImport("kernel32.dll", EntryPoint:="WritePrivateProfileStringA", SetLastError:=True, CharSet:=CharSet.Ansi, BestFitMapping:=False)> _
	Private Shared Function WritePrivateProfileString( _
			<MarshalAs(UnmanagedType.LPStr)> ByVal v_ssSectionName As String, _
			<MarshalAs(UnmanagedType.LPStr)> ByVal v_ssKeyName As String, _
			<MarshalAs(UnmanagedType.LPStr)> ByVal v_ssValue As StringBuilder, _
			<MarshalAs(UnmanagedType.LPStr)> ByVal v_ssFilePath As String) As <MarshalAs(UnmanagedType.U4)> Integer
	End Function

	' GetPrivateProfileString
	' Retrieves a string from the specified section in an initialization file. 
	' This function is provided for compatibility with 16-bit Windows-based 
	' applications. Win32-based applications should store initialization 
	' information in the registry. 

	<DllImport("kernel32.dll", EntryPoint:="GetPrivateProfileStringA", CharSet:=CharSet.Ansi, BestFitMapping:=False)> _
	Private Shared Function GetPrivateProfileString( _
			<MarshalAs(UnmanagedType.LPStr)> ByVal v_ssSectionName As String, _
			<MarshalAs(UnmanagedType.LPStr)> ByVal v_ssKeyName As String, _
	 		<MarshalAs(UnmanagedType.LPStr)> ByVal v_ssbDefaultValue As String, _
			ByVal v_sipBuffer As IntPtr, _
			<MarshalAs(UnmanagedType.U4)> ByVal v_si32Length As Integer, _
			<MarshalAs(UnmanagedType.LPStr)> ByVal v_ssFilePath As String) As <MarshalAs(UnmanagedType.U4)> Integer
	End Function
#End Region

    ''' <summary>
    ''' Stores the path and marks it as existing without checking the disk, so the read guards pass
    ''' even for a missing file and the API call itself then decides the result. Unlike the FileName
    ''' setter, a null or empty path throws here rather than clearing the current file.
    ''' </summary>
    Public Sub AssignFilename(ByVal v_ssFilename As String)

        If ((v_ssFilename) Is Nothing OrElse (v_ssFilename.Length <= 0)) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] Invalid File ({2})" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , v_ssFilename _
                    ) _
                )
            ' Thrown for an empty string as well as for Nothing. The parameter name argument is
            ' empty, and the text names the parameter instead.
            Throw New ArgumentNullException("", "v_ssFilename Is Null")
        End If

        ssFileName = v_ssFilename
        m_sbIsFileExist = True
    End Sub

    ''' <summary>
    ''' The getter returns the stored path even when the flag is False, so a non-empty result does
    ''' not prove the file exists.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return Me.ssFileName
        End Get
        Set(ByVal value As String)
            ' Every assignment is logged at Info level before validation, including null and empty
            ' values.
            gProgramTrace.Info( _
                String.Format( _
                    "{0} [{1}] {2}" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , value _
                    ) _
                )
            ' Both fields are cleared first, so a null or empty value leaves the instance with no
            ' file at all rather than keeping the previous one. Such a value is only logged as an
            ' error; nothing is thrown.
            ssFileName = Nothing
            m_sbIsFileExist = False
            ' A non-empty path is kept even when the file is missing, so writes can still create
            ' it. Reads stay blocked because the flag remains False.
            If Not (value Is Nothing OrElse value.Length <= 0) Then
                ssFileName = value
                If (IO.File.Exists(value)) Then
                    m_sbIsFileExist = True
                Else
                    gProgramTrace.Warn( _
                        String.Format( _
                            "{0} [{1}] File ({2}) not exist" _
                            , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                            , MethodBase.GetCurrentMethod().Name _
                            , value _
                            ) _
                        )
                End If
            Else
                gProgramTrace.Error( _
                    String.Format( _
                        "{0} [{1}] File ({2}) invalid" _
                        , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                        , MethodBase.GetCurrentMethod().Name _
                        , value _
                        ) _
                    )
            End If
        End Set
    End Property

    ''' <summary>
    ''' Removes a whole section by calling WritePrivateProfileString with a Nothing key and value,
    ''' which is the documented way to delete a section. Only a non-empty path is required, not the
    ''' existence flag.
    ''' </summary>
    Public Sub DeleteSection(ByVal v_ssSectionName As String)

        gProgramTrace.Info( _
            String.Format( _
                "{0} [{1}] File={2},Section={3}" _
                , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                , MethodBase.GetCurrentMethod().Name _
                , ssFileName _
                , v_ssSectionName _
                ) _
            )

        ' MemberAccessException signals that the instance has no path, as opposed to the
        ' ArgumentNullException used for bad arguments. Callers that need to tell the two apart
        ' can catch them separately.
        If (ssFileName Is Nothing OrElse ssFileName.Length <= 0) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] Invalid File ({2})" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , ssFileName _
                    ) _
                )
            Throw New MemberAccessException("Invalide ssFileName")
        End If

        ' An empty section name is rejected like Nothing, because passing Nothing to the API would
        ' mean something other than a section name.
        If (v_ssSectionName Is Nothing OrElse v_ssSectionName.Length <= 0) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] Invalid Section ({2})" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , v_ssSectionName _
                    ) _
                )
            Throw New ArgumentNullException("", "v_ssSectionName Is Null")
        End If

        ' call to WritePrivateProfileString with NULL
        If (IniFile.WritePrivateProfileString( _
                        v_ssSectionName, _
                        Nothing, _
                        Nothing, _
                        ssFileName) = 0) Then

            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] WritePrivateProfileString Failed For File={2},Section=Nothing,Key=Nothing" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , ssFileName _
                    , v_ssSectionName _
                    ) _
                )
            Throw New ApplicationException( _
                        String.Format( _
                            "WritePrivateProfileString Failed For File={0},Section=Nothing,Key=Nothing" _
                            , ssFileName _
                            , v_ssSectionName _
                            ) _
                        )
        End If

    End Sub

    ''' <summary>
    ''' Removes one key by passing Nothing as the value to WritePrivateProfileString. The section
    ''' and the key must both be non-empty, and the file must have a path.
    ''' </summary>
    Public Sub DeleteKey(ByVal v_ssSectionName As String, _
                        ByVal v_ssKeyName As String)

        gProgramTrace.Info( _
            String.Format( _
                "{0} [{1}] File={2},Section={3},Key={4}" _
                , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                , MethodBase.GetCurrentMethod().Name _
                , ssFileName _
                , v_ssSectionName _
                , v_ssKeyName _
                ) _
            )

        If (ssFileName Is Nothing OrElse ssFileName.Length <= 0) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] Invalid File ({2})" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , ssFileName _
                    ) _
                )
            Throw New MemberAccessException("Invalid ssFileName")
        End If

        If (v_ssSectionName Is Nothing OrElse v_ssSectionName.Length <= 0) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] Invalid Section ({2})" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , v_ssSectionName _
                    ) _
                )
            Throw New ArgumentNullException("", "v_ssSectionName Is Null")
        End If

        ' The key is checked as strictly as the section, because a Nothing key would make the API
        ' delete the entire section instead of one entry.
        If (v_ssKeyName Is Nothing OrElse v_ssKeyName.Length <= 0) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] Invalid Key ({2})" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , v_ssKeyName _
                    ) _
                )
            Throw New ArgumentNullException("", "v_ssKeyName Is Null")
        End If

        ' call to WritePrivateProfileString with NULL
        If (IniFile.WritePrivateProfileString( _
                    v_ssSectionName, _
                    v_ssKeyName, _
                    Nothing, _
                    ssFileName) = 0) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] WritePrivateProfileString Failed For File={2},Section={3},Key={4},Value=Nothing" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , ssFileName _
                    , v_ssSectionName _
                    , v_ssKeyName _
                    ) _
                )
            Throw New ApplicationException( _
                        String.Format( _
                            "WritePrivateProfileString Failed For File={0},Section={1},Key={2},Value=Nothing" _
                            , ssFileName _
                            , v_ssSectionName _
                            , v_ssKeyName _
                            ) _
                        )
        End If

    End Sub

    ''' <summary>
    ''' Writes one key/value pair, and the API creates the file, section or key as needed. Nothing
    ''' is rejected for every argument. An empty value is allowed and written as an empty entry,
    ''' which keeps it distinct from DeleteKey.
    ''' </summary>
    Public Sub WriteValue(ByVal v_ssSectionName As String, _
                          ByVal v_ssKeyName As String, _
                          ByVal v_ssValue As String)

        ' A StringBuilder is used because the imported signature marshals the value as an LPStr
        ' from a StringBuilder.
        Dim lssValue As New StringBuilder

        gProgramTrace.Info( _
            String.Format( _
                "{0} [{1}] File={2},Section={3},Key={4},Value={5}" _
                , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                , MethodBase.GetCurrentMethod().Name _
                , ssFileName _
                , v_ssSectionName _
                , v_ssKeyName _
                , v_ssValue _
                ) _
            )

        ' Only a non-empty path is needed, not the existence flag, so this is the call that can
        ' create a file that FileName reported as missing.
        If (ssFileName Is Nothing OrElse ssFileName.Length <= 0) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] Invalid File ({2})" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , ssFileName _
                    ) _
                )
            Throw New MemberAccessException("Invalide ssFileName")
        End If

        If (v_ssSectionName Is Nothing OrElse v_ssSectionName.Length <= 0) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] Invalid Section ({2})" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , v_ssSectionName _
                    ) _
                )
            Throw New ArgumentNullException("", "v_ssSectionName Is Null")
        End If

        If (v_ssKeyName Is Nothing OrElse v_ssKeyName.Length <= 0) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] Invalid Key ({2})" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , v_ssKeyName _
                    ) _
                )
            Throw New ArgumentNullException("", "v_ssKeyName Is Null")
        End If

        ' Nothing is refused because a null value pointer would turn the write into a key
        ' deletion. DeleteKey is the only method meant to do that.
        If (v_ssValue Is Nothing) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] Invalid Value ({2})" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , v_ssValue _
                    ) _
                )
            Throw New ArgumentNullException("", "v_ssValue Is Null")
        End If

        ' The read buffer holds this many characters plus the terminating zero.
        If (v_ssValue.Length > m_csi32VALUE_MAX_LENGTH) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] Invalid Value Size ({2})" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , v_ssValue.Length _
                    ) _
                )
            ' A 2049-character value throws, and a 2048-character value is accepted. The length is
            ' counted in characters, not in ANSI bytes.
            Throw New ArgumentOutOfRangeException("", String.Format("v_ssValue.Length > {0}", m_csi32VALUE_MAX_LENGTH))
        End If

        ' An empty value is sent as two NUL characters, so the native side receives a non-null
        ' string that begins with a zero. The key is then written with an empty value instead of
        ' being deleted, as a null pointer would cause.
        If (v_ssValue.Length <= 0) Then
            lssValue.Append(ControlChars.NullChar, 2)
        Else
            lssValue.Append(v_ssValue)
        End If

        ' call to WritePrivateProfileString
        If (IniFile.WritePrivateProfileString( _
                       v_ssSectionName, _
                       v_ssKeyName, _
                       lssValue, _
                       ssFileName) = 0) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] WritePrivateProfileString Failed For File={2},Section={3},Key={4},Value={5}" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , ssFileName _
                    , v_ssSectionName _
                    , v_ssKeyName _
                    , v_ssValue _
                    ) _
                )
            Throw New ApplicationException( _
                        String.Format( _
                            "WritePrivateProfileString Failed For File={0},Section={1},Key={2},Value={3}" _
                            , ssFileName _
                            , v_ssSectionName _
                            , v_ssKeyName _
                            , v_ssValue _
                            ) _
                        )
        End If

    End Sub

    ''' <summary>
    ''' Lenient read. Invalid input, a missing file or an absent key all return the caller's
    ''' default, which may itself be Nothing, instead of throwing. Exceptions rethrown by ReadBuffer
    ''' still propagate. A key present with an empty value returns "".
    ''' </summary>
    Public Function ReadValue(ByVal v_ssSectionName As String, _
                              ByVal v_ssKeyName As String, _
                              ByVal v_ssDefaultValue As String) As String

        ' Every branch below assigns a result, so this initial empty string is never returned
        ' unchanged.
        Dim lssValue As String = ""
        Dim lsbBuffer() As Byte
        Dim si32Length As Integer
        ' Holds the escaped default only for the log line. It is reused below as the CR LF
        ' sentinel, and again for the decoded result.
        Dim lssDefaultValue As String = Nothing

        If (v_ssDefaultValue IsNot Nothing) Then
            ' CR becomes the two characters \r and LF becomes \l, so a multi-line default stays on
            ' one log line. The unescaped default is what gets returned.
            lssDefaultValue = v_ssDefaultValue.Replace(ControlChars.Cr, "\r").Replace(ControlChars.Lf, "\l")
        End If

        gProgramTrace.Info( _
            String.Format( _
                "{0} [{1}] File={2},Section={3},Key={4},DefaultValue={5}" _
                , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                , MethodBase.GetCurrentMethod().Name _
                , ssFileName _
                , v_ssSectionName _
                , v_ssKeyName _
                , lssDefaultValue _
                ) _
            )

        ' Requires the existence flag, so a path set through FileName to a missing file falls back
        ' to the default here even though writes to it would succeed.
        If (ssFileName Is Nothing OrElse Not m_sbIsFileExist) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] Invalid Filename ({2})" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , ssFileName _
                    ) _
                )
            lssValue = v_ssDefaultValue
        ElseIf (v_ssSectionName Is Nothing OrElse v_ssSectionName.Length <= 0) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] Invalid Section ({2})" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , v_ssSectionName _
                    ) _
                )
            lssValue = v_ssDefaultValue
        ElseIf (v_ssKeyName Is Nothing OrElse v_ssKeyName.Length <= 0) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] Invalid Key ({2})" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , v_ssKeyName _
                    ) _
                )
            lssValue = v_ssDefaultValue
        Else
            ' CR LF is the sentinel default given to the API. A value stored on one line of the
            ' file cannot begin with a line break, so finding these two bytes back means the key
            ' was absent.
            lssDefaultValue = vbCrLf
            ' The caller's own default is never passed to the API. Only the sentinel is, so the
            ' method itself decides when to use the caller's default.
            lsbBuffer = ReadBuffer(v_ssSectionName, v_ssKeyName, lssDefaultValue)
            If (lsbBuffer Is Nothing) Then
                gProgramTrace.Error( _
                    String.Format( _
                        "{0} [{1}] GetPrivateProfileString Failed For File={2},Section={3},Key={4}" _
                        , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                        , MethodBase.GetCurrentMethod().Name _
                        , ssFileName _
                        , v_ssSectionName _
                        , v_ssKeyName _
                        ) _
                    )
                lssValue = v_ssDefaultValue
            ElseIf (String.Compare(lssDefaultValue, System.Text.Encoding.Default.GetString(lsbBuffer, 0, 2)) = 0) Then
                gProgramTrace.Warn( _
                    String.Format( _
                        "{0} [{1}] Value Not Found For : File={2},Section={3},Key={4}" _
                        , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                        , MethodBase.GetCurrentMethod().Name _
                        , ssFileName _
                        , v_ssSectionName _
                        , v_ssKeyName _
                        ) _
                    )
                gProgramTrace.Warn( _
                    String.Format( _
                        "{0} [{1}] Assume Default : Value={2}" _
                        , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                        , MethodBase.GetCurrentMethod().Name _
                        , v_ssDefaultValue _
                        ) _
                    )
                lssValue = v_ssDefaultValue
            Else
                ' The variable now collects the decoded result. si32Length is the start offset of
                ' the value, and it stays 0 because only one value is read.
                lssDefaultValue = ""
                si32Length = 0

                ' si32Length stays 0, so the result is every byte before the first zero, decoded
                ' with the ANSI code page to match the "A" entry point. For example, bytes
                ' 'o','n',0 return "on". If no zero turns up within the buffer, the caller's
                ' default is used.
                For lsbIndex As Integer = 0 To m_csi32READ_BUFFER_LENGTH - 1
                    If (lsbBuffer(lsbIndex) = 0) Then
                        ' we reach the last value
                        lssDefaultValue = Encoding.Default.GetString(lsbBuffer, si32Length, lsbIndex - si32Length)
                        lssValue = lssDefaultValue
                        ' Returning from inside the loop skips the fallback to the default below
                        ' it.
                        Return lssValue
                    End If
                Next

                ' end of buffer reached value = v_ssDefaultValue
                lssValue = v_ssDefaultValue
            End If
        End If

        Return lssValue
    End Function

    ''' <summary>
    ''' Strict read. A missing file or flag gives MemberAccessException, an empty section or key
    ''' gives ArgumentNullException, and an absent key or a failed read gives ApplicationException.
    ''' A key present with an empty value returns "" instead of throwing.
    ''' </summary>
    Public Function ReadValue(ByVal v_ssSectionName As String, _
                              ByVal v_ssKeyName As String) As String

        Dim lssValue As String = ""
        Dim lsbBuffer() As Byte
        Dim si32Length As Integer

        gProgramTrace.Info( _
            String.Format( _
                "{0} [{1}] File={2},Section={3},Key={4}" _
                , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                , MethodBase.GetCurrentMethod().Name _
                , ssFileName _
                , v_ssSectionName _
                , v_ssKeyName _
                ) _
            )

        ' Unlike the lenient overload, a missing path or a False existence flag throws here
        ' instead of returning a default.
        If (ssFileName Is Nothing OrElse Not m_sbIsFileExist) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] Invalid Filename ({2})" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , ssFileName _
                    ) _
                )
            Throw New MemberAccessException("Invalide ssFileName")
        End If

        If (v_ssSectionName Is Nothing OrElse v_ssSectionName.Length <= 0) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] Invalid Section ({2})" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , v_ssSectionName _
                    ) _
                )
            Throw New ArgumentNullException("", "v_ssSectionName Is Null")
        End If

        If (v_ssKeyName Is Nothing OrElse v_ssKeyName.Length <= 0) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] Invalid Key ({2})" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , v_ssKeyName _
                    ) _
                )
            Throw New ArgumentNullException("", "v_ssKeyName Is Null")
        End If

        ' The same CR LF sentinel as the lenient overload, so an absent key is found by the same
        ' two-byte test.
        Dim lssDefaultValue As String = vbCrLf
        lsbBuffer = ReadBuffer(v_ssSectionName, v_ssKeyName, lssDefaultValue)

        If (lsbBuffer Is Nothing) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] GetPrivateProfileString Failed For File={2},Section={3},Key={4}" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , ssFileName _
                    , v_ssSectionName _
                    , v_ssKeyName _
                    ) _
                )
            Throw New ApplicationException( _
                        String.Format( _
                            "GetPrivateProfileString Failed For File={0},Section={1},Key={2}" _
                            , ssFileName _
                            , v_ssSectionName _
                            , v_ssKeyName _
                            ) _
                        )
        End If

        ' Bytes 13,10 at the start mean the API returned the sentinel, so the key is absent. An
        ' empty value starts with 0,0 and passes on to the scan, which returns "".
        If (String.Compare(lssDefaultValue, System.Text.Encoding.Default.GetString(lsbBuffer, 0, 2)) = 0) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] Value Not Found For : File={2},Section={3},Key={4}" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , ssFileName _
                    , v_ssSectionName _
                    , v_ssKeyName _
                    ) _
                )
            Throw New ApplicationException( _
                        String.Format( _
                            "Value Not Found For : File={0},Section={1},Key={2}" _
                            , ssFileName _
                            , v_ssSectionName _
                            , v_ssKeyName _
                            ) _
                        )
        End If

        ' Start offset of the value, which is fixed at the first byte. The decoded value is
        ' everything before the first zero.
        lssDefaultValue = ""
        si32Length = 0

        ' ReadBuffer leaves a zero at the index of the API's returned count, so the scan finds a
        ' terminator within the buffer. Bytes 'a','b',0 give "ab".
        For lsbIndex As Integer = 0 To m_csi32READ_BUFFER_LENGTH - 1
            If (lsbBuffer(lsbIndex) = 0) Then
                ' we reach the last value
                lssDefaultValue = Encoding.Default.GetString(lsbBuffer, si32Length, lsbIndex - si32Length)
                lssValue = lssDefaultValue
                Return lssValue
            End If
        Next

        ' Reached only when no zero byte lies anywhere in the buffer. It is reported like a failed
        ' API call.
        gProgramTrace.Error( _
            String.Format( _
                "{0} [{1}] GetPrivateProfileString Failed For File={2},Section={3},Key={4}" _
                , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                , MethodBase.GetCurrentMethod().Name _
                , ssFileName _
                , v_ssSectionName _
                , v_ssKeyName _
                ) _
            )
        Throw New ApplicationException( _
                    String.Format( _
                        "GetPrivateProfileString Failed For File={0},Section={1},Key={2}" _
                        , ssFileName _
                        , v_ssSectionName _
                        , v_ssKeyName _
                        ) _
                    )
    End Function

    ''' <summary>
    ''' Reads through GetPrivateProfileString into an m_csi32READ_BUFFER_LENGTH-byte unmanaged buffer and returns a
    ''' managed copy of the same size. The API's return count leaves out the terminating zero and
    ''' stays below the buffer size, so the byte at that index is always zero. Callers depend on
    ''' this to find where the data ends. API exceptions are logged and rethrown.
    ''' </summary>
    Private Function ReadBuffer(ByVal v_ssSectionName As String, _
                                ByVal v_ssKeyName As String, _
                                ByVal v_ssDefaultValue As String) As Byte()

        ' VB sizes the array by its upper bound, so this gives exactly m_csi32READ_BUFFER_LENGTH
        ' elements.
        Dim lsbBuffer(m_csi32READ_BUFFER_LENGTH - 1) As Byte
        Dim lsipBuffer As IntPtr
        Dim lsi32Length As Integer

        ' set memory of read buffer to 0
        For lsi32Index As Integer = 0 To m_csi32READ_BUFFER_LENGTH - 1
            ' A new VB array is already zero-filled. The explicit zeros are then copied into the
            ' unmanaged block, whose contents AllocCoTaskMem does not clear.
            lsbBuffer(lsi32Index) = 0
        Next

        ' alloc ptr on array
        lsipBuffer = Marshal.AllocCoTaskMem(lsbBuffer.Length)
        ' copy array to ptr
        Marshal.Copy(lsbBuffer, 0, lsipBuffer, lsbBuffer.Length)
        ' Only the API call and the copy back are guarded. The allocation and the first copy
        ' happen before the Try.
        Try
            ' retrieve section of config file
            lsi32Length = IniFile.GetPrivateProfileString( _
                                v_ssSectionName, _
                                v_ssKeyName, _
                                v_ssDefaultValue, _
                                lsipBuffer, _
                                m_csi32READ_BUFFER_LENGTH, _
                                ssFileName)
            ' copy ptr to array
            Marshal.Copy(lsipBuffer, lsbBuffer, 0, lsi32Length)
        Catch ex As Exception
            ' The sentinel default is escaped the same way as in ReadValue, so the CR LF does not
            ' break the log line.
            Dim lssDefaultValue As String = Nothing
            If (v_ssDefaultValue IsNot Nothing) Then
                lssDefaultValue = v_ssDefaultValue.Replace(ControlChars.Cr, "\r").Replace(ControlChars.Lf, "\l")
            End If
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] GetPrivateProfileString Failed For File={2},Section={3},Key={4},DefaultValue={5}" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , ssFileName _
                    , v_ssSectionName _
                    , v_ssKeyName _
                    , lssDefaultValue _
                    ) _
                )
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] Exception{2}" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , ex.Message _
                    ) _
                )
            ' The exception reaches the caller after both log lines are written, so even the
            ' lenient ReadValue lets it through.
            Throw ex
        Finally
            Marshal.FreeCoTaskMem(lsipBuffer)
        End Try

        Return lsbBuffer
    End Function

    ''' <summary>
    ''' Returns the key names of one section by passing a Nothing key, which makes the API fill the
    ''' buffer with zero-separated names ending in a double zero. An empty section gives an empty
    ''' array. The CR LF sentinel coming back is treated as "not found" and throws.
    ''' </summary>
    Public Function ReadKeys(ByVal v_ssSectionName As String) As String()

        Dim lalKeyValues As New ArrayList
        Dim lssKeyValue As String
        Dim lsbBuffer() As Byte
        Dim lsi32Length As Integer
        Dim lsi32Index As Integer

        gProgramTrace.Info( _
        String.Format( _
            "{0} [{1}] File={2},Section={3}" _
            , MethodBase.GetCurrentMethod().DeclaringType.FullName _
            , MethodBase.GetCurrentMethod().Name _
            , ssFileName _
            , v_ssSectionName _
            ) _
         )

        ' The existence flag is required, as in the other reads.
        If (ssFileName Is Nothing OrElse Not m_sbIsFileExist) Then
            gProgramTrace.Error( _
            String.Format( _
                "{0} [{1}] Invalid Filename ({2})" _
                , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                , MethodBase.GetCurrentMethod().Name _
                , ssFileName _
                ) _
             )
            Throw New MemberAccessException("Invalide ssFileName")
        End If

        If (v_ssSectionName Is Nothing OrElse v_ssSectionName.Length <= 0) Then
            gProgramTrace.Error( _
            String.Format( _
                "{0} [{1}] Invalid Section ({2})" _
                , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                , MethodBase.GetCurrentMethod().Name _
                , v_ssSectionName _
                ) _
             )
            Throw New ArgumentNullException("", "v_ssSectionName Is Null")
        End If

        lssKeyValue = vbCrLf
        ' The sentinel is passed as the default. If the API hands it back, the two-byte test below
        ' reports that no keys were found.
        lsbBuffer = ReadBuffer(v_ssSectionName, Nothing, lssKeyValue)
        If (lsbBuffer Is Nothing) Then
            gProgramTrace.Error( _
            String.Format( _
                "{0} [{1}] GetPrivateProfileString Failed For File={2},Section={3},Key=Nothing" _
                , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                , MethodBase.GetCurrentMethod().Name _
                , ssFileName _
                , v_ssSectionName _
                ) _
             )
            Throw New ApplicationException( _
                        String.Format( _
                            "GetPrivateProfileString Failed For File={0},Section={1},Key=Nothing" _
                            , ssFileName _
                            , v_ssSectionName _
                            ) _
                        )
        End If

        ' A first pair of 13,10 means the sentinel came back, and the method throws instead of
        ' returning an empty array.
        If (String.Compare(lssKeyValue, Encoding.Default.GetString(lsbBuffer, 0, 2)) = 0) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] Keys Not Found For : File={2},Section={3}" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , ssFileName _
                    , v_ssSectionName _
                    ) _
                 )
            Throw New ApplicationException( _
                        String.Format( _
                            "Keys Not Found For : File={0},Section={1}" _
                            , ssFileName _
                            , v_ssSectionName _
                            ) _
                        )
        Else
            ' if we have an empty section buffer[0] = buffer[1] = 0
            If ((lsbBuffer(0) <> 0) Or (lsbBuffer(1) <> 0)) Then
                lssKeyValue = ""
                lsi32Length = 0

                ' extract values from buffer
                ' parse char one by one
                ' Last buffer is filled with 0
                For lsi32Index = 0 To m_csi32VALUE_MAX_LENGTH - 1
                    ' end of a name: the value runs from lsi32Length to lsi32Index
                    If (lsbBuffer(lsi32Index) = 0) Then
                        ' we find the first 0, so add the value
                        lssKeyValue = Encoding.Default.GetString(lsbBuffer, lsi32Length, lsi32Index - lsi32Length)
                        ' For the bytes "a",0,"b",0,0 the zero at index 1 adds "a" and sets the
                        ' next start to 2. The zero at index 3 adds "b", and the zero at index 4
                        ' then ends the loop.
                        lalKeyValues.Add(lssKeyValue)
                        ' jump to next variable name start
                        lsi32Length = lsi32Index + 1
                        ' detect end of buffer
                        If (lsbBuffer(lsi32Index + 1) = 0) Then
                            ' break if end of variable names
                            Exit For
                        End If
                    End If
                Next
            End If
        End If

        ' With a count of 0 the upper bound is -1, which VB treats as a zero-length array, so
        ' callers get an empty array rather than Nothing.
        Dim lssArrayString(lalKeyValues.Count - 1) As String
        If (lalKeyValues.Count > 0) Then
            lalKeyValues.CopyTo(lssArrayString)
        End If
        ReadKeys = lssArrayString
    End Function

    ''' <summary>
    ''' Lists every section name by passing Nothing for both section and key. The result is parsed
    ''' the same way as in ReadKeys, with the same scan limit, empty-array result and sentinel
    ''' check.
    ''' </summary>
    Public Function ReadSections() As String()

        Dim lalSections As New ArrayList
        Dim lssSection As String
        Dim lsbBuffer() As Byte
        Dim lsi32Length As Integer
        Dim lsi32Index As Integer

        gProgramTrace.Info( _
            String.Format( _
                "{0} [{1}] File={2}" _
                , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                , MethodBase.GetCurrentMethod().Name _
                , ssFileName _
                ) _
             )

        ' Listing sections needs an existing file flag, like every read.
        If (ssFileName Is Nothing OrElse Not m_sbIsFileExist) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] Invalid Filename ({2})" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , ssFileName _
                    ) _
                 )
            Throw New MemberAccessException("Invalide ssFileName")
        End If

        ' call to GetPrivateProfileString with NULL
        lssSection = vbCrLf
        ' A Nothing section together with a Nothing key asks the API for all section names,
        ' zero-separated and ending in a double zero.
        lsbBuffer = ReadBuffer(Nothing, Nothing, lssSection)
        If (lsbBuffer Is Nothing) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] GetPrivateProfileString Failed For File={2},Section=Nothing,Key=Nothing" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , ssFileName _
                    ) _
                 )
            Throw New ApplicationException( _
                        String.Format( _
                            "GetPrivateProfileString Failed For File={0},Section=Nothing,Key=Nothing" _
                            , ssFileName _
                            ) _
                        )
        End If

        ' Getting the CR LF sentinel back is reported as "Sections Not Found" with an exception,
        ' which is different from a buffer that starts with 0,0.
        If (String.Compare(lssSection, Encoding.Default.GetString(lsbBuffer, 0, 2)) = 0) Then
            gProgramTrace.Error( _
                String.Format( _
                    "{0} [{1}] Sections Not Found For : File={2}" _
                    , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                    , MethodBase.GetCurrentMethod().Name _
                    , ssFileName _
                    ) _
                 )
            Throw New ApplicationException( _
                        String.Format( _
                            "Sections Not Found For : File={0},Section=Nothing,Key=Nothing" _
                            , ssFileName _
                            ) _
                        )
        Else
            ' A buffer starting with 0,0 has no names, so the parse is skipped and an empty array
            ' is returned.
            If ((lsbBuffer(0) <> 0) Or (lsbBuffer(1) <> 0)) Then
                ' extract values from buffer
                ' parse char one by one
                ' Last buffer is filled with 0
                lssSection = ""
                lsi32Length = 0

                ' The scan has the same bounds as ReadKeys, so the look-ahead read at lsi32Index +
                ' 1 stays inside the buffer.
                For lsi32Index = 0 To m_csi32VALUE_MAX_LENGTH - 1
                    If (lsbBuffer(lsi32Index) = 0) Then
                        ' we find the first 0, so add the value
                        lssSection = Encoding.Default.GetString(lsbBuffer, lsi32Length, lsi32Index - lsi32Length)
                        lalSections.Add(lssSection)
                        ' jump to next variable name start
                        lsi32Length = lsi32Index + 1

                        ' detect end of buffer
                        If (lsbBuffer(lsi32Index + 1) = 0) Then
                            ' Two zeros in a row end the list. For "main",0,"db",0,0 the result is
                            ' {"main","db"}.
                            Exit For
                        End If
                    End If
                Next
            End If
        End If
        ' resize array as ArrayList
        Dim lssArrayString(lalSections.Count - 1) As String
        If (lalSections.Count > 0) Then
            lalSections.CopyTo(lssArrayString)
        End If
        ReadSections = lssArrayString
    End Function

    ''' <summary>
    ''' Returns the first existing file among the candidate paths, or Nothing if none exists or if
    ''' any exception occurs. With a name given, each candidate is that name in a folder. Without a
    ''' name, each candidate is a full module path with ".INI" appended.
    ''' </summary>
    Public Function FindINI(ByVal v_ssFileName As String) As String

        Dim lsstFrameStack As StackTrace

        Try
            gProgramTrace.InfoFormat( _
                "{0} [{1}] {2}" _
                , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                , MethodBase.GetCurrentMethod().Name _
                , v_ssFileName _
                )

            Dim lsfMethodFrame As StackFrame
            Dim lsaliToStrings As New ArrayList

			' build the list of configuration paths
			lsstFrameStack = New StackTrace

			Dim lssNamespace, lssCodeBase As String

			For lsi32Index As Integer = 0 To lsstFrameStack.FrameCount - 1
				' Each frame is handled in its own Try, so a frame that fails is skipped instead
				' of ending the search. This covers a frame whose declaring type has no namespace,
				' because StartsWith on Nothing throws.
				Try
					lsfMethodFrame = lsstFrameStack.GetFrame(lsi32Index)
					lssNamespace = lsfMethodFrame.GetMethod.DeclaringType.Namespace
                    If (lssNamespace IsNot Nothing) Then
                        lssNamespace = lssNamespace.ToUpper
                    End If
					' Frames whose namespace begins with SYSTEM in any case are left out, so
					' framework assemblies never add candidates. This also leaves out any other
					' namespace that starts with those letters.
					If Not (lssNamespace.StartsWith("SYSTEM")) Then
						' CodeBase is a file URI, and Uri.LocalPath turns it into a normal path.
						' For example, C:\app\Tool.exe becomes C:\app\Tool.exe.INI when no name is
						' given, or C:\app\settings.ini when "settings.ini" is given.
						lssCodeBase = New Uri(lsfMethodFrame.GetMethod.DeclaringType.Assembly.CodeBase).LocalPath
                        If (v_ssFileName IsNot Nothing) Then
                            lssCodeBase = Path.GetDirectoryName(lssCodeBase) & Path.DirectorySeparatorChar & v_ssFileName
                        Else
                            lssCodeBase = lssCodeBase & ".INI"
                        End If
                        If Not (lssCodeBase Is Nothing OrElse lssCodeBase.Length <= 0) Then
							' Duplicates are dropped, keeping the first occurrence, so frames from
							' the same assembly add only one candidate and the earlier frame keeps
							' its priority.
							If Not (lsaliToStrings.Contains(lssCodeBase)) Then
								lsaliToStrings.Add(lssCodeBase)
							End If
						End If
					End If
				Catch ex As Exception
				Finally
					lsfMethodFrame = Nothing
				End Try
			Next

			' The configuration file of the application domain adds one last candidate, checked
			' after all the stack-derived ones.
			lssCodeBase = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
			If (System.IO.Path.HasExtension(lssCodeBase)) Then
				lssNamespace = System.IO.Path.GetExtension(lssCodeBase)
				' Only the last extension is removed. C:\app\Tool.exe.config becomes
				' C:\app\Tool.exe and then C:\app\Tool.exe.INI, which often equals a stack
				' candidate and is skipped as a duplicate.
				lssCodeBase = lssCodeBase.Substring(0, lssCodeBase.Length - lssNamespace.Length)
                If (v_ssFileName IsNot Nothing) Then
                    lssCodeBase = Path.GetDirectoryName(lssCodeBase) & Path.DirectorySeparatorChar & v_ssFileName
                Else
                    lssCodeBase = lssCodeBase & ".INI"
                End If
            ElseIf (v_ssFileName IsNot Nothing) Then
                ' With no extension to strip, the name is joined to the folder of the
                ' configuration file path.
                lssCodeBase = Path.GetDirectoryName(lssCodeBase) & Path.DirectorySeparatorChar & v_ssFileName
            Else
                lssCodeBase = lssCodeBase & ".INI"
            End If
			If Not (lssCodeBase Is Nothing OrElse lssCodeBase.Length <= 0) Then
				If Not (lsaliToStrings.Contains(lssCodeBase)) Then
					lsaliToStrings.Add(lssCodeBase)
				End If
			End If

			' Candidates are checked in the order they were added: innermost stack frame first,
			' configuration file last. The first existing file wins.
			For lsi32Index As Integer = 0 To lsaliToStrings.Count - 1
				lssCodeBase = DirectCast(lsaliToStrings(lsi32Index), String)
				gProgramTrace.InfoFormat( _
					"{0} [{1}] Search INI {2}" _
					, MethodBase.GetCurrentMethod().DeclaringType.FullName _
					, MethodBase.GetCurrentMethod().Name _
					, lssCodeBase _
					)
				If System.IO.File.Exists(lssCodeBase) Then
					Return lssCodeBase
				End If
			Next

		Catch ex As Exception
		Finally
			lsstFrameStack = Nothing
		End Try

		Return Nothing

	End Function
	
	''' <summary>
	''' Leaves the instance without a file. Reads throw or fall back to defaults until
	''' AssignFilename or FileName sets one.
	''' </summary>
	Public Sub New()
		MyBase.New()
		gProgramTrace.InfoFormat( _
			"{0} [{1}]" _
			, MethodBase.GetCurrentMethod().DeclaringType.FullName _
			, MethodBase.GetCurrentMethod().Name _
			)
	End Sub

	''' <summary>
	''' Every branch assigns through the FileName property, so the existence flag is set correctly.
	''' FindINI only ever returns an existing path or Nothing.
	''' </summary>
	Public Sub New(ByVal v_ssFileName As String)
		gProgramTrace.InfoFormat( _
			"{0} [{1}] {2}" _
			, MethodBase.GetCurrentMethod().DeclaringType.FullName _
			, MethodBase.GetCurrentMethod().Name _
			, v_ssFileName _
			)

        ' An empty name searches for the default "<module path>.INI" candidates.
        If (v_ssFileName Is Nothing OrElse v_ssFileName.Length <= 0) Then
            FileName = FindINI(Nothing)
        ElseIf (File.Exists(v_ssFileName)) Then
            FileName = v_ssFileName
        ElseIf Not (Path.HasExtension(v_ssFileName)) Then
            FileName = FindINI(v_ssFileName & ".INI")
        ElseIf (Path.GetExtension(v_ssFileName).Substring(1).ToUpper = cssINIExtension) Then
            FileName = FindINI(Path.GetFileName(v_ssFileName))
        Else
            ' Any other extension has ".INI" added to the file name. "app.cfg" becomes a search
            ' for "app.cfg.INI".
            FileName = FindINI(Path.GetFileName(v_ssFileName) & ".INI")
        End If

        ' A file that cannot be found is only logged at Info level. The instance is still created,
        ' just without a path.
        If (ssFileName Is Nothing OrElse ssFileName.Length <= 0) Then
            gProgramTrace.InfoFormat( _
                "{0} [{1}] INI File Not Found" _
                , MethodBase.GetCurrentMethod().DeclaringType.FullName _
                , MethodBase.GetCurrentMethod().Name _
                )
        End If

    End Sub

End Class
