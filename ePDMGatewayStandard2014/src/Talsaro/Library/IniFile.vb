Imports System.Runtime.InteropServices

Namespace Talsaro.Library
    '----------------------------------------------------------------------------
    ' EXCEPTIONS LIST
    '----------------------------------------------------------------------------
    ' System.ArgumentNullException "v_ssSectionName Is Null"
    ' System.ArgumentNullException "v_ssKeyName Is Null"
    '   
    '	System.ApplicationException "GetPrivateProfileString Failed For File='%s',Section='%s',Key='%s'"
    '	System.ApplicationException "WritePrivateProfileString Failed For File='%s',Section='%s',Key='%s',Value='%s'"
    '	
    '-----------------------------------------------------------------------------

    ''' <summary>
    ''' Class used to use INI files.
    ''' </summary>
    '''<remarks>
    ''' This class limits VALUE fields to 2048 characters.
    ''' </remarks>
    Public Class IniFile
        '--------------------------------------------------------------------------------
        ' DECLARATIONS
        '--------------------------------------------------------------------------------

        ' CLASS CONSTANTS
        '--------------------------------------------------------------------------------
        Private Const m_csi32VALUE_MAX_LENGTH As Integer = 2048
        Private Shared ReadOnly m_csi32READ_BUFFER_LENGTH As Integer = System.Text.Encoding.Default.GetMaxByteCount(m_csi32VALUE_MAX_LENGTH) + 1
        Private Const cssINIExtension As String = "INI"

        '---------------------------------------------------------------------------
        ' Win32 API functions
        '---------------------------------------------------------------------------
        <DllImport("kernel32.dll", EntryPoint:="GetPrivateProfileStringA", CharSet:=CharSet.Ansi, BestFitMapping:=False)> _
        Private Shared Function GetPrivateProfileString( _
            <MarshalAs(UnmanagedType.LPStr)> ByVal v_ssSectionName As String, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal v_ssKeyName As String, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal v_ssbDefaultValue As String, _
            ByVal v_sipBuffer As IntPtr, _
            <MarshalAs(UnmanagedType.U4)> ByVal v_si32Length As Integer, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal v_ssFilePath As String) As <MarshalAs(UnmanagedType.U4)> Integer
        End Function

        ''' <summary>
        ''' Both imports use the ANSI entry points with BestFitMapping off, so characters outside
        ''' the system code page are not swapped for look-alikes. Reads decode with
        ''' Encoding.Default, which on .NET Framework is that same code page.
        ''' </summary>
        <DllImport("kernel32.dll", EntryPoint:="WritePrivateProfileStringA", CharSet:=CharSet.Ansi, SetLastError:=True, BestFitMapping:=False)> _
        Private Shared Function WritePrivateProfileString( _
            <MarshalAs(UnmanagedType.LPStr)> ByVal v_ssSectionName As String, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal v_ssKeyName As String, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal v_ssValue As System.Text.StringBuilder, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal v_ssFilePath As String) As <MarshalAs(UnmanagedType.U4)> Integer
        End Function

        '--------------------------------------------------------------------------------
        ' PROPERTIES,PUBLIC METHODS
        '--------------------------------------------------------------------------------

        ''' <summary> Init ssFileName.
        ''' </summary>
        Public Sub AssignFilename(ByVal v_ssFilename As String)
            If v_ssFilename Is Nothing OrElse v_ssFilename.Length <= 0 Then
                Throw New System.ArgumentNullException("", "v_ssFilename Is Null")
            End If
            '
            ssFileName = v_ssFilename
            ' The flag is set without checking the disk, unlike in the FileName setter. Reads then
            ' go straight to the API even if the file is missing.
            m_sbIsFileExist = True
        End Sub

        '--------------------------------------------------------------------------------
        ' PROPERTIES,PUBLIC METHODS
        '--------------------------------------------------------------------------------
        'ARGUMENT( ssFileName AS STRING ); returns ssFileName
        Private ssFileName As String = Nothing
        ''' <summary>
        ''' The read methods require this flag. The write and delete methods only require ssFileName
        ''' to be non-empty.
        ''' </summary>
        Private m_sbIsFileExist As Boolean = False
        Public Property FileName() As String
            Get
                Return ssFileName
            End Get
            Set(ByVal value As String)
                ' Both fields are cleared first, so a null or empty value leaves the object with
                ' no file. Every read then either returns its default or throws
                ' MemberAccessException.
                ssFileName = Nothing
                m_sbIsFileExist = False
                If value IsNot Nothing AndAlso value.Length > 0 Then
                    ssFileName = value
                    If (System.IO.File.Exists(value)) Then
                        m_sbIsFileExist = True
                    End If
                End If
            End Set
        End Property
        '--------------------------------------------------------------------------------
        'NAME			: DeleteSection
        '
        'AIM			: Delete the specified section.
        '
        'ARGUMENTS	: v_ssSectionName	As String
        '
        'RETURNS		: Nothing
        '
        'EXCEPTIONS	: ArgumentNullException	( v_ssSectionName is Nothing )
        '				: ApplicationException	( Could not deleting the section )
        Public Sub DeleteSection(ByVal v_ssSectionName As String)
            ' Only the name is checked, not whether the file exists. The outcome for a missing
            ' file comes from the API result.
            If (ssFileName Is Nothing OrElse ssFileName.Length <= 0) Then
                Throw New System.MemberAccessException("Invalide ssFileName")
            End If
            If (v_ssSectionName Is Nothing OrElse v_ssSectionName.Length <= 0) Then
                Throw New System.ArgumentNullException("", "v_ssSectionName Is Null")
            End If

            ' A null key name makes WritePrivateProfileString remove the whole section together
            ' with all its keys.
            If (WritePrivateProfileString(v_ssSectionName, Nothing, Nothing, ssFileName) = 0) Then
                Throw New System.ApplicationException( _
                        String.Format("WritePrivateProfileString Failed For File={0},Section=Nothing,Key=Nothing", ssFileName, v_ssSectionName))
            End If
        End Sub

        '------------------------------------------------------------------------------
        'NAME			: DeleteKey
        '
        'AIM			: Delete the specified key and value from the specified section from the ssFileName file.
        '
        'ARGUMENTS	: v_ssSectionName	As String
        '				  IN: name of the specified section
        '				  v_ssKeyName		As String
        '				  IN: name of the specified key
        'RETURNS		: Nothing
        '
        'EXCEPTIONS	: MemberAccessException	( Invalid file name )
        '				  ArgumentNullException	( v_ssSectionName is Nothing )
        '				  ArgumentNullException	( v_ssKeyName is Nothing )
        '				  ApplicationException	( Could not delete value )
        Public Sub DeleteKey(ByVal v_ssSectionName As String, ByVal v_ssKeyName As String)
            If (ssFileName Is Nothing OrElse ssFileName.Length <= 0) Then
                Throw New System.MemberAccessException("Invalid ssFileName")
            End If
            If (v_ssSectionName Is Nothing OrElse v_ssSectionName.Length <= 0) Then
                Throw New System.ArgumentNullException("", "v_ssSectionName Is Null")
            End If
            If (v_ssKeyName Is Nothing OrElse v_ssKeyName.Length <= 0) Then
                Throw New System.ArgumentNullException("", "v_ssKeyName Is Null")
            End If

            ' A null value makes WritePrivateProfileString remove this key and its value from the
            ' section.
            If (WritePrivateProfileString(v_ssSectionName, v_ssKeyName, Nothing, ssFileName) = 0) Then
                Throw New System.ApplicationException( _
                        String.Format("WritePrivateProfileString Failed For File={0},Section={1},Key={2},Value=Nothing", _
                                      ssFileName, v_ssSectionName, v_ssKeyName))
            End If
        End Sub

        '------------------------------------------------------------------------------
        'NAME			: WriteValue
        '
        'AIM			: Write in ssFileName file the specified value under the specified key in Section section.
        '				  This function will replace older value AND create new keys if does not already exist.
        '
        'ARGUMENTS	: v_ssSectionName	As String
        '				  IN: name of the specified section
        '				  v_ssKeyName		As String
        '				  IN: name of the specified key
        '				  v_ssValue			As String
        '				  IN: value of the specified key
        'RETURNS		: Nothing
        '
        'EXCEPTIONS	: MemberAccessException	( Invalid file name )
        '				  ArgumentNullException	( v_ssSectionName is Nothing )
        '				  ArgumentNullException	( v_ssKeyName is Nothing )
        '				  ArgumentNullException	( v_ssValue is Nothing )
        '				  ArgumentOutOfRangeException	( v_ssValue is too long )
        '				  ApplicationException	( Could not write value )
        Public Sub WriteValue(ByVal v_ssSectionName As String, ByVal v_ssKeyName As String, ByVal v_ssValue As String)
            Dim sslpBuffer As New System.Text.StringBuilder()

            ' The existence flag is not required here, so a path set through FileName that does
            ' not exist yet lets the API create the file. The flag is set after a successful
            ' write, so reads on this instance then reach the file.
            If (ssFileName Is Nothing OrElse ssFileName.Length <= 0) Then
                Throw New System.MemberAccessException("Invalide ssFileName")
            End If
            If (v_ssSectionName Is Nothing OrElse v_ssSectionName.Length <= 0) Then
                Throw New System.ArgumentNullException("", "v_ssSectionName Is Null")
            ElseIf (v_ssKeyName Is Nothing OrElse v_ssKeyName.Length <= 0) Then
                Throw New System.ArgumentNullException("", "v_ssKeyName Is Null")
            ElseIf (v_ssValue Is Nothing) Then
                Throw New System.ArgumentNullException("", "v_ssValue Is Null")
            ElseIf (v_ssValue.Length > m_csi32VALUE_MAX_LENGTH) Then
                Throw New System.ArgumentOutOfRangeException("", String.Format("v_ssValue.Length > {0}", m_csi32VALUE_MAX_LENGTH))
            End If

            'Init BUffer
            'If not done, WritePrivateProfileString corrupts INI file
            If (v_ssValue.Length <= 0) Then
                ' The two leading zero characters make the marshalled ANSI string empty, so the
                ' key is kept with an empty value. Passing Nothing as the value would delete the
                ' key instead, which is what DeleteKey relies on.
                sslpBuffer.Append(ChrW(0), 2)
            Else
                sslpBuffer.Append(v_ssValue)
            End If

            'Write values
            If (WritePrivateProfileString(v_ssSectionName, v_ssKeyName, sslpBuffer, ssFileName) = 0) Then
                Throw New System.ApplicationException( _
                        String.Format("WritePrivateProfileString Failed For File={0},Section={1},Key={2},Value={3}", _
                                      ssFileName, v_ssSectionName, v_ssKeyName, v_ssValue))
            End If
            m_sbIsFileExist = True
        End Sub

        '------------------------------------------------------------------------------
        'NAME			: ReadValue
        '
        'AIM			: Read from ssFileName file the value under the specified key in Section section.
        '				  Return v_ssDefaultValue value if the specified key does not exist.
        '
        'ARGUMENTS	: v_ssSectionName	As String
        '				  IN: name of the specified section
        '				  v_ssKeyName AS		As String
        '				  IN: name of the specified key
        '				  v_ssDefaultValue		As String
        '				  IN: Value returned if not found
        '				  					
        'RETURNS		: value found or default value
        Public Overloads Function ReadValue(ByVal v_ssSectionName As String, ByVal v_ssKeyName As String, ByVal v_ssDefaultValue As String) As String
            Dim ssReturn As String = ""
            Dim si32Retval As Integer = 0
            Dim sz8TmpValue As Byte()
            Dim ssValue As String = Nothing
            Dim ssDefault As String = Nothing
            Dim si32Index As Integer = 0

            'Decode special characters
            If (v_ssDefaultValue IsNot Nothing) Then
                ssDefault = v_ssDefaultValue.Replace(ChrW(13), "\r").Replace(ChrW(10), "\l")
            End If

            ' Every failure to find the value returns v_ssDefaultValue as passed. This covers an
            ' unset or missing file, empty names and an absent key.
            If (ssFileName Is Nothing OrElse Not m_sbIsFileExist) Then
                ssReturn = v_ssDefaultValue
            ElseIf (v_ssSectionName Is Nothing OrElse v_ssSectionName.Length <= 0) Then
                ssReturn = v_ssDefaultValue
            ElseIf (v_ssKeyName Is Nothing OrElse v_ssKeyName.Length <= 0) Then
                ssReturn = v_ssDefaultValue
            Else
                ssDefault = ChrW(13) + ChrW(10)
                sz8TmpValue = ReadBuffer(v_ssSectionName, v_ssKeyName, ssDefault)
                If sz8TmpValue Is Nothing Then
                    ssReturn = v_ssDefaultValue
                Else
                    ' The CR LF pair was passed as the default value. An INI value is read from a
                    ' single line, so it cannot begin with CR LF. Seeing those two bytes first
                    ' therefore means the key was absent and the API copied the default.
                    If (String.Compare(ssDefault, System.Text.Encoding.Default.GetString(sz8TmpValue, 0, 2), False) = 0) Then
                        ssReturn = v_ssDefaultValue
                    Else
                        ssValue = ""
                        si32Retval = 0
                        ' The result is the bytes before the first zero. A key that is present
                        ' with an empty value gives a zero at index 0 and returns "".
                        For si32Index = 0 To m_csi32READ_BUFFER_LENGTH - 1
                            If (sz8TmpValue(si32Index) = 0) Then
                                ssValue = System.Text.Encoding.Default.GetString(sz8TmpValue, si32Retval, si32Index - si32Retval)
                                ssReturn = ssValue
                                Exit For
                            End If
                        Next si32Index
                        If si32Index > m_csi32READ_BUFFER_LENGTH - 1 Then
                            'Not found
                            ssReturn = v_ssDefaultValue
                        End If
                    End If
                End If
            End If

            Return (ssReturn)

        End Function

        ''' <summary>
        ''' Unlike the three-argument overload, this one throws instead of falling back. It raises
        ''' MemberAccessException without an existing file, ArgumentNullException for empty names,
        ''' and ApplicationException when the key is absent.
        ''' </summary>
        Public Overloads Function ReadValue(ByVal v_ssSectionName As String, ByVal v_ssKeyName As String) As String
            Dim ssReturn As String = ""
            Dim si32Retval As Integer = 0
            Dim sz8TmpValue As Byte()
            Dim ssValue As String = Nothing
            Dim ssDefault As String = Nothing
            Dim si32Index As Integer = 0

            If (ssFileName Is Nothing OrElse Not m_sbIsFileExist) Then
                Throw New System.MemberAccessException("Invalide ssFileName")
            End If

            If (v_ssSectionName Is Nothing OrElse v_ssSectionName.Length <= 0) Then
                Throw New System.ArgumentNullException("", "v_ssSectionName Is Null")
            End If

            If (v_ssKeyName Is Nothing OrElse v_ssKeyName.Length <= 0) Then
                Throw New System.ArgumentNullException("", "v_ssKeyName Is Null")
            End If

            ssDefault = ChrW(13) + ChrW(10)
            sz8TmpValue = ReadBuffer(v_ssSectionName, v_ssKeyName, ssDefault)
            If sz8TmpValue Is Nothing Then
                Throw New System.ApplicationException( _
                    String.Format("GetPrivateProfileString Failed For File={0},Section={1},Key={2}", _
                                  ssFileName, v_ssSectionName, v_ssKeyName))
            End If

            If (String.Compare(ssDefault, System.Text.Encoding.Default.GetString(sz8TmpValue, 0, 2), False) = 0) Then
                Throw New System.ApplicationException( _
                    String.Format("Value Not Found For : File={0},Section={1},Key={2}", _
                                  ssFileName, v_ssSectionName, v_ssKeyName))
            End If

            ssValue = ""
            si32Retval = 0
            For si32Index = 0 To m_csi32READ_BUFFER_LENGTH - 1
                If (sz8TmpValue(si32Index) = 0) Then
                    ssValue = System.Text.Encoding.Default.GetString(sz8TmpValue, si32Retval, si32Index - si32Retval)
                    ssReturn = ssValue
                    Exit For
                End If
            Next si32Index

            If si32Index > m_csi32READ_BUFFER_LENGTH - 1 Then
                Throw New System.ApplicationException( _
                    String.Format("GetPrivateProfileString Failed For File={0},Section={1},Key={2}", _
                                  ssFileName, v_ssSectionName, v_ssKeyName))
            End If

            Return (ssReturn)
        End Function

        '------------------------------------------------------------------------------
        'NAME			: ReadBuffer
        '
        'AIM			: Read from ssFileName file the raw buffer under the specified key in Section section.
        '				  The buffer holds v_ssDefaultValue if the specified key does not exist.
        '
        'ARGUMENTS	: v_ssSectionName	As String
        '				  IN: name of the specified section
        '				  v_ssKeyName AS		As String
        '				  IN: name of the specified key
        '				  v_ssDefaultValue		As String
        '				  IN: Value returned if not found
        '				  					
        'RETURNS		: buffer read
        Private Function ReadBuffer(ByVal v_ssSectionName As String, ByVal v_ssKeyName As String, ByVal v_ssDefaultValue As String) As Byte()
            ' This buffer is sized in bytes of the ANSI code page, not in characters. It holds
            ' m_csi32VALUE_MAX_LENGTH characters of that code page plus a terminator.
            Dim sayBuffer As Byte() = New Byte(m_csi32READ_BUFFER_LENGTH - 1) {}
            Dim si32Index As Integer = 0
            Dim sipBuffer As IntPtr
            Dim si32Length As Integer = 0

            'Init BUffer
            'If not done, GetPrivateProfileString corrupts INI file
            For si32Index = 0 To m_csi32READ_BUFFER_LENGTH - 1
                sayBuffer(si32Index) = CByte(0)
            Next si32Index

            'Alloc Pointer 
            sipBuffer = Marshal.AllocCoTaskMem(sayBuffer.Length)
            ' AllocCoTaskMem does not clear the memory it returns. Copying the zeroed array makes
            ' the native buffer start out all zero.
            Marshal.Copy(sayBuffer, 0, sipBuffer, sayBuffer.Length)

            Try
                si32Length = GetPrivateProfileString(v_ssSectionName, v_ssKeyName, v_ssDefaultValue, _
                                                     sipBuffer, _
                                                     m_csi32READ_BUFFER_LENGTH, _
                                                     ssFileName)
                ' Only the returned count is copied back, and that count excludes the terminating
                ' null. The bytes after it keep the zeros of the array, so the callers' scan for a
                ' zero byte finds the end. Example: the value "abc" returns 3, and index 3 is
                ' zero.
                Marshal.Copy(sipBuffer, sayBuffer, 0, si32Length)
            Catch ex As Exception
                Dim ssDefault As String = Nothing
                If (v_ssDefaultValue IsNot Nothing) Then
                    ssDefault = v_ssDefaultValue.Replace(ChrW(13), "\r").Replace(ChrW(10), "\l")
                End If
                Throw ex
            Finally
                'Free Pointer
                Marshal.FreeCoTaskMem(sipBuffer)
            End Try

            Return (sayBuffer)

        End Function

        '------------------------------------------------------------------------------
        'NAME			: ReadKeys
        '
        'AIM			: Read all keys names under the v_ssSectionName section.
        '
        'ARGUMENTS	: v_ssSectionName	As String
        '				  IN: name of the specified section							
        '
        'RETURNS		: Keys found as a String Array (Array size is automaticly calculated)
        '
        'EXCEPTIONS	: MemberAccessException	( Invalid file name )
        '				  ArgumentNullException	( v_ssSectionName is Nothing )
        '				  ApplicationException	( Could not read keys )
        Public Function ReadKeys(ByVal v_ssSectionName As String) As String()
            Dim asslpReturn() As String
            Dim sslpTmp As String
            Dim sz8TmpValue As Byte()
            Dim si32Index As Integer
            Dim si32Retval As Integer
            Dim sslClone As New ArrayList()

            If (ssFileName Is Nothing OrElse Not m_sbIsFileExist) Then
                Throw New System.MemberAccessException("Invalide ssFileName")
            End If
            If (v_ssSectionName Is Nothing OrElse v_ssSectionName.Length <= 0) Then
                Throw New System.ArgumentNullException("", "v_ssSectionName Is Null")
            End If

            sslpTmp = ChrW(13) + ChrW(10)
            ' A null key name makes GetPrivateProfileString return every key name in the section,
            ' each followed by a zero byte, with an extra zero after the last.
            sz8TmpValue = ReadBuffer(v_ssSectionName:=v_ssSectionName, v_ssKeyName:=Nothing, v_ssDefaultValue:=sslpTmp)
            If sz8TmpValue Is Nothing Then
                Throw New System.ApplicationException( _
                    String.Format("GetPrivateProfileString Failed For File={0},Section={1},Key=Nothing", _
                                  ssFileName, v_ssSectionName))
            ElseIf (String.Compare(sslpTmp, System.Text.Encoding.Default.GetString(sz8TmpValue, 0, 2), False) = 0) Then
                Throw New System.ApplicationException( _
                    String.Format("Keys Not Found For : File={0},Section={1}", _
                                  ssFileName, v_ssSectionName))
            ElseIf (sz8TmpValue(0) = 0 And sz8TmpValue(1) = 0) Then
                GoTo ReadKeys
            End If

            sslpTmp = ""
            si32Retval = 0
            For si32Index = 0 To m_csi32VALUE_MAX_LENGTH - 1
                '
                If (sz8TmpValue(si32Index) = 0) Then
                    sslpTmp = System.Text.Encoding.Default.GetString(sz8TmpValue, si32Retval, si32Index - si32Retval)
                    sslClone.Add(sslpTmp)
                    ' The next name starts just past the zero separator.
                    si32Retval = si32Index + 1

                    ' A second consecutive zero ends the list. Example: the bytes a,0,b,b,0,0 give
                    ' {"a", "bb"}.
                    If (sz8TmpValue(si32Index + 1) = 0) Then
                        Exit For
                    End If
                End If
            Next si32Index

ReadKeys:
            ' With Count = 0 this declares an upper bound of -1, which yields a zero-length array,
            ' not Nothing.
            ReDim asslpReturn(sslClone.Count - 1)
            If sslClone.Count > 0 Then
                sslClone.CopyTo(asslpReturn)
            End If

            Return (asslpReturn)

        End Function

        '------------------------------------------------------------------------------
        'NAME			: ReadSections
        '
        'AIM			: Read all section names.
        '
        'ARGUMENTS	: None
        '				  				
        'RETURNS		: Sections found as a String Array (Array size is automaticly calculated)
        '
        'EXCEPTIONS	: MemberAccessException	( Invalid file name )
        '				  ApplicationException	( Could not read sections )
        Public Function ReadSections() As String()
            Dim asslpReturn() As String
            Dim sslpTmp As String
            Dim sz8TmpValue As Byte()
            Dim si32Index As Integer
            Dim si32Retval As Integer
            Dim sslClone As New ArrayList()

            If (ssFileName Is Nothing OrElse Not m_sbIsFileExist) Then
                Throw New System.MemberAccessException("Invalide ssFileName")
            End If

            sslpTmp = ChrW(13) + ChrW(10)
            ' A null section name makes the API list every section name, in the same
            ' double-zero-terminated format that ReadKeys parses.
            sz8TmpValue = ReadBuffer(v_ssSectionName:=Nothing, v_ssKeyName:=Nothing, v_ssDefaultValue:=sslpTmp)
            If sz8TmpValue Is Nothing Then
                Throw New System.ApplicationException( _
                    String.Format("GetPrivateProfileString Failed For File={0},Section=Nothing,Key=Nothing", ssFileName))
            ElseIf (String.Compare(sslpTmp, System.Text.Encoding.Default.GetString(sz8TmpValue, 0, 2), False) = 0) Then
                Throw New System.ApplicationException( _
                    String.Format("Sections Not Found For : File={0},Section=Nothing,Key=Nothing", ssFileName))
            ElseIf (sz8TmpValue(0) = 0 And sz8TmpValue(1) = 0) Then
                GoTo ReadSection
            End If

            sslpTmp = ""
            si32Retval = 0
            For si32Index = 0 To m_csi32VALUE_MAX_LENGTH - 1
                '
                If (sz8TmpValue(si32Index) = 0) Then
                    sslpTmp = System.Text.Encoding.Default.GetString(sz8TmpValue, si32Retval, si32Index - si32Retval)
                    sslClone.Add(sslpTmp)
                    si32Retval = si32Index + 1

                    If (sz8TmpValue(si32Index + 1) = 0) Then
                        Exit For
                    End If
                End If
            Next si32Index

ReadSection:
            ReDim asslpReturn(sslClone.Count - 1)

            If sslClone.Count > 0 Then
                sslClone.CopyTo(asslpReturn)
            End If

            Return (asslpReturn)
        End Function

        '------------------------------------------------------------------------------
        'NAME			: FindINI
        '
        'AIM			: Find a INI file to use for reading and write variable
        '
        'ARGUMENTS	: v_ssFileName	As String
        '				  IN: name of the ini file to find,
        '                 default search is done on calling assembly
        '                 if not found, than search is done on .NET Application File
        '                 Be aware that a process may have multiple .NET Application File
        '                 
        'RETURNS		: Ini file name found or NOTHING
        '
        Public Function FindINI(v_ssFileName As String) As String
            Dim sslFiles As ArrayList
            Dim ssTmpFile As String
            Dim ssTmpExt As String
            Dim sISt As StackTrace
            Dim sIFrame As StackFrame
            Dim ssNameSpace As String
            Dim si32Index As Integer

            'Find search path
            Try
                ' Any exception that escapes the loops is swallowed. The method then returns
                ' Nothing, just as when no candidate exists.
                sslFiles = New ArrayList()

                'First we try the calling assembly ...
                sISt = New StackTrace()
                ' Frame 0 is FindINI itself, so the first candidate lies next to the assembly
                ' holding this class. Candidates next to the assemblies of its callers follow, in
                ' call order.
                For si32Index = 0 To sISt.FrameCount - 1
                    Try
                        sIFrame = sISt.GetFrame(si32Index)

                        'Don't search system path
                        ssNameSpace = sIFrame.GetMethod().DeclaringType.[Namespace]
                        If ssNameSpace IsNot Nothing Then
                            ssNameSpace = ssNameSpace.ToUpper()
                        End If

                        ' A type without a namespace leaves ssNameSpace as Nothing. StartsWith
                        ' then throws, and the empty Catch skips that frame. Upper-casing makes
                        ' the SYSTEM test ignore case.
                        If Not ssNameSpace.StartsWith("SYSTEM") Then

                            ' CodeBase is a file URI, and LocalPath turns it into a plain file
                            ' path.
                            ssTmpFile = New System.Uri(sIFrame.GetMethod().DeclaringType.Assembly.CodeBase).LocalPath

                            If v_ssFileName IsNot Nothing Then
                                ssTmpFile = System.IO.Path.GetDirectoryName(ssTmpFile) & System.IO.Path.DirectorySeparatorChar & v_ssFileName
                            Else
                                ' Without a name, the candidate is the assembly path plus ".INI".
                                ' Example: C:\App\Tool.dll becomes C:\App\Tool.dll.INI.
                                ssTmpFile += "." + cssINIExtension
                            End If

                            If ssTmpFile IsNot Nothing AndAlso ssTmpFile.Length > 0 Then
                                ' ArrayList.Contains compares case-sensitively, so paths that
                                ' differ only in case are both kept and both probed.
                                If Not sslFiles.Contains(ssTmpFile) Then
                                    sslFiles.Add(ssTmpFile)
                                End If
                            End If
                        End If
                    Catch ex As Exception
                    Finally
                        'Free Ressource
                        sIFrame = Nothing
                    End Try
                Next si32Index

                'Second we try the AppDomain Configuration File 
                ssTmpFile = System.AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
                If System.IO.Path.HasExtension(ssTmpFile) Then
                    'Remove Config Extension
                    ssTmpExt = System.IO.Path.GetExtension(ssTmpFile)
                    ' Only the last extension is removed. Example: C:\App\Run.exe.config becomes
                    ' C:\App\Run.exe, and then either Run.exe.INI or the given name inside C:\App.
                    ssTmpFile = ssTmpFile.Substring(0, ssTmpFile.Length - ssTmpExt.Length)
                    If v_ssFileName IsNot Nothing Then
                        ssTmpFile = System.IO.Path.GetDirectoryName(ssTmpFile) & System.IO.Path.DirectorySeparatorChar & v_ssFileName
                    Else
                        ssTmpFile += "." + cssINIExtension
                    End If
                ElseIf v_ssFileName IsNot Nothing Then
                    ssTmpFile = System.IO.Path.GetDirectoryName(ssTmpFile) & System.IO.Path.DirectorySeparatorChar & v_ssFileName
                Else
                    ssTmpFile += "." + cssINIExtension
                End If

                If ssTmpFile IsNot Nothing AndAlso ssTmpFile.Length > 0 Then
                    If Not sslFiles.Contains(ssTmpFile) Then
                        sslFiles.Add(ssTmpFile)
                    End If
                End If

                'finaly we test if ini exist
                For si32Index = 0 To sslFiles.Count - 1
                    ' The first existing file wins, so an INI next to a calling assembly takes
                    ' precedence over one next to the configuration file.
                    ssTmpFile = CStr(sslFiles(si32Index))
                    If System.IO.File.Exists(ssTmpFile) Then
                        'return first ini file found
                        Return ssTmpFile
                    End If
                Next si32Index

            Catch ex As Exception
            Finally
                'Free Ressource
                sISt = Nothing
            End Try

            'returning nothing
            Return Nothing
        End Function


        '--------------------------------------------------------------------------------
        ' CONSTRUCTORS,DESTRUCTOR
        '--------------------------------------------------------------------------------
        ''' <summary>
        ''' Initializes a new instance of the IniFile class.
        ''' </summary>
        Public Sub New()
            MyBase.New()

        End Sub

        ''' <summary>
        ''' Initializes a new instance of the IniFile class.
        ''' </summary>
        Public Sub New(ByVal v_ssFileName As String)
            MyBase.New()

            ' A null or empty name searches for "<assembly path>.INI" first, then "<configuration
            ' file without its extension>.INI".
            If (v_ssFileName Is Nothing OrElse v_ssFileName.Length <= 0) Then
                'first try finding default ini file
                FileName = FindINI(Nothing)
            Else
                ' An existing path is used exactly as given. If not found, a name without an
                ' extension gets ".INI" appended and keeps any relative folder part. An ".ini"
                ' extension in any case searches for the bare file name. Any other extension is
                ' also reduced to the bare name and gets ".INI" appended, so settings.cfg is
                ' searched as settings.cfg.INI. If nothing is found, FindINI returns Nothing and
                ' the setter leaves the object without a file.
                If (System.IO.File.Exists(v_ssFileName)) Then
                    'file exist no need to search
                    FileName = v_ssFileName
                ElseIf Not System.IO.Path.HasExtension(v_ssFileName) Then
                    'filename without extension
                    FileName = FindINI(v_ssFileName + "." + cssINIExtension)
                ElseIf System.IO.Path.GetExtension(v_ssFileName).Substring(1).ToUpper = cssINIExtension Then
                    'INI file
                    FileName = FindINI(System.IO.Path.GetFileName(v_ssFileName))
                Else
                    'other file
                    FileName = FindINI(System.IO.Path.GetFileName(v_ssFileName) + "." + cssINIExtension)

                End If
            End If
        End Sub

    End Class

End Namespace
