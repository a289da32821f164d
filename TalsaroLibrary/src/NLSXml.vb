' Loads an XML translation file and returns label texts in a chosen language, with fallbacks at
' each step. Setting FileName opens the file through the inherited Xml reader and then sets
' Language from the current culture. Language maps a culture code to the element name stored in
' the file's Languages section. FindTranslation reads the text for a label under that element and
' expands backslash escapes through StringCToVB, and the Translate overloads wrap it to turn
' failures into fallback strings. The constructors resolve the file path, using FindNLS to probe
' the folders of assemblies on the call stack and the application configuration file.
Imports System.IO
Imports System.Text
Imports System.Reflection
Imports log4net

''' -----------------------------------------------------------------------------
''' <summary>
''' NLSXml derived from Xml
''' </summary>
''' <remarks>
''' <code>
''' </code>
''' </remarks>
''' -----------------------------------------------------------------------------
Public Class NLSXml
    Inherits Talsaro.Library.Xml

    ''' <summary>
    ''' Logger named after the full name of this class; each constructor assigns it before anything
    ''' else logs through it.
    ''' </summary>
    Private ReadOnly gProgramTrace As log4net.ILog
    ''' <summary>
    ''' Extension added to assembly or configuration paths when searching for a translation file;
    ''' the constructor compares it against an upper-cased extension, so "nls" and "NLS" both match.
    ''' </summary>
    Private Const cssNLSExtension As String = "NLS"


    ''' <summary>
    ''' Path of the successfully opened file, or Nothing when no file is loaded; Language and
    ''' FindTranslation both check it before any lookup.
    ''' </summary>
    Private ssFileName As String = Nothing
    ''' <summary>
    ''' Holds the value of the Translation attribute of the matching Language entry, not the culture
    ''' code itself; FindTranslation uses it as the name of the child element under each
    ''' Translation.
    ''' </summary>
    Private ssLanguage As String = Nothing

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Nls file
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Property FileName() As String
        Get
            Return ssFileName
        End Get
        Set(ByVal Value As String)

            gProgramTrace.Info(String.Format("{0} [{1}] {2}", _
                        MethodBase.GetCurrentMethod.DeclaringType.FullName, _
                        MethodBase.GetCurrentMethod.Name, _
                        Value))

            ' Both fields are cleared first, so a missing, empty or unreadable file leaves the
            ' object with no file and no language rather than with the previous ones.
            ssFileName = Nothing
            ssLanguage = Nothing

            If Not Value Is Nothing AndAlso Value.Length > 0 Then
                If File.Exists(Value) Then
                    Try
                        ' OpenFile comes from the base Xml class; if it throws, ssFileName is
                        ' never assigned and the error is only logged, not rethrown.
                        OpenFile(Value)
                        ssFileName = Value
                        ' Must run after ssFileName is set, because the Language setter skips the
                        ' lookup when no file is loaded; since ssLanguage was just cleared, a
                        ' culture with no entry falls through to "en".
                        Language = System.Globalization.CultureInfo.CurrentCulture.Name
                    Catch ex As Exception
                        ' Warning : Invalid File Format
                        gProgramTrace.ErrorFormat("{0} [{1}] NLS ({2}) invalid", _
                                MethodBase.GetCurrentMethod.DeclaringType.FullName, _
                                MethodBase.GetCurrentMethod.Name, _
                                Value)

                    End Try
                Else
                    ' Warning No File
                    gProgramTrace.WarnFormat("{0} [{1}] File ({2}) not exist", _
                            MethodBase.GetCurrentMethod.DeclaringType.FullName, _
                            MethodBase.GetCurrentMethod.Name, _
                            Value)

                    ' Leaves both fields as Nothing without raising anything to the caller.
                    Exit Property
                End If
            Else
                gProgramTrace.ErrorFormat("{0} [{1}] File ({2}) invalid", _
                        MethodBase.GetCurrentMethod.DeclaringType.FullName, _
                        MethodBase.GetCurrentMethod.Name, _
                        Value)

            End If
        End Set
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Language used for translation
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Property Language() As String
        Get
            Return ssLanguage
        End Get
        Set(ByVal Value As String)
            Dim lssLanguage As String
            Dim lssArray() As String

            gProgramTrace.Info(String.Format("{0} [{1}] {2}", _
                            MethodBase.GetCurrentMethod.DeclaringType.FullName, _
                            MethodBase.GetCurrentMethod.Name, _
                            Value))


            ' The previous language is kept so that a failed lookup can restore it instead of
            ' dropping straight to the default.
            lssLanguage = ssLanguage
            ssLanguage = Nothing

            ' Without a loaded file no lookup is attempted, so ssLanguage ends as the previous
            ' value or "en".
            If ssFileName Is Nothing OrElse ssFileName.Length <= 0 Then
                ' Warning No File
                gProgramTrace.ErrorFormat("{0} [{1}] Invalid ssFileName (null)", _
                        MethodBase.GetCurrentMethod.DeclaringType.FullName, _
                        MethodBase.GetCurrentMethod.Name)

            ElseIf Not Value Is Nothing AndAlso Value.Length > 0 Then
                ' Finds the Language element whose Code attribute equals the full culture name and
                ' takes its Translation attribute; Nothing comes back as the default when no
                ' element matches.
                ssLanguage = GetAttributeValue("/NLS/Languages/Language[@Code=""" & Value & """]", _
                            "Translation", Nothing)

                ' Value not available For Language
                If ssLanguage Is Nothing Then

                    '  Trying on subLanguage (fr-BE => fr)
                    lssArray = Value.Split("-"c)
                    If lssArray.Length > 0 Then
                        ' Retries with the part before the first hyphen: for "fr-BE" with no
                        ' entry, Code "fr" is tried next; a value without a hyphen is simply
                        ' looked up again unchanged.
                        ssLanguage = GetAttributeValue("/NLS/Languages/Language[@Code=""" & lssArray(0) & """]", _
                                    "Translation", Nothing)
                    End If
                End If
            End If

            ' Fallback order is the exact code, then the neutral code, then the previous language,
            ' then "en".
            If ssLanguage Is Nothing OrElse
               ssLanguage.Length <= 0 Then

                ' Invalid or language not available in NLS
                ' Back To Previous Language
                If Not lssLanguage Is Nothing AndAlso lssLanguage.Length >= 0 Then

                    gProgramTrace.ErrorFormat("{0} [{1}] Language set to ({2}) ", _
                            MethodBase.GetCurrentMethod.DeclaringType.FullName, _
                            MethodBase.GetCurrentMethod.Name, _
                            lssLanguage)

                    ssLanguage = lssLanguage
                End If
            End If
            If ssLanguage Is Nothing OrElse
                ssLanguage.Length <= 0 Then
                ' default language "en"
                gProgramTrace.ErrorFormat("{0} [{1}] Language set to (en) ", _
                        MethodBase.GetCurrentMethod.DeclaringType.FullName, _
                        MethodBase.GetCurrentMethod.Name)
                ' "en" is then used as the element name even if the file has no such elements, in
                ' which case FindTranslation reports each label as not found.
                ssLanguage = "en"
            End If

        End Set
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Find translation in the defined language
    ''' </summary>
    '''
    ''' <param name="v_ssLabel"></param>
    ''' -----------------------------------------------------------------------------
    Public Function FindTranslation(ByVal v_ssLabel As String) As String
        Dim lssTranslation As String

        gProgramTrace.InfoFormat("{0} [{1}] {2}", _
                MethodBase.GetCurrentMethod.DeclaringType.FullName, _
                MethodBase.GetCurrentMethod.Name, _
                v_ssLabel)
        ' Both preconditions raise MemberAccessException; the Translate overloads catch it and
        ' return their fallback instead.
        If ssFileName Is Nothing OrElse ssFileName.Length <= 0 Then
            ' Warning No File
            gProgramTrace.ErrorFormat("{0} [{1}] Invalid ssFileName (null)", _
                    MethodBase.GetCurrentMethod.DeclaringType.FullName, _
                    MethodBase.GetCurrentMethod.Name)
            Throw New MemberAccessException("Invalid ssFileName")
        End If

        If ssLanguage Is Nothing OrElse
           ssLanguage.Length <= 0 Then
            ' Warning No Language
            gProgramTrace.ErrorFormat("{0} [{1}] Invalid ssLanguage (null)", _
                    MethodBase.GetCurrentMethod.DeclaringType.FullName, _
                    MethodBase.GetCurrentMethod.Name)
            Throw New MemberAccessException("Invalid ssLanguage")
        End If

        ' Selects the Translation element whose Label attribute equals the label and reads its
        ' child named after ssLanguage; for label "Title" and language "French" the path is
        ' /NLS/Translations/Translation[@Label = "Title"]/French.
        lssTranslation = GetNodeValue("/NLS/Translations/Translation[@Label = """ &
                                      v_ssLabel & """]/" & ssLanguage, Nothing)
        ' A label that exists but has no child for this language is handled the same as a missing
        ' label.
        If lssTranslation Is Nothing Then

            gProgramTrace.ErrorFormat("{0} [{1}] Translation {2} For language {3} Not Found", _
                    MethodBase.GetCurrentMethod.DeclaringType.FullName, _
                    MethodBase.GetCurrentMethod.Name, v_ssLabel, ssLanguage)

            Throw New ApplicationException(String.Format("Translation {0} For language {1} Not Found", v_ssLabel, ssLanguage))
        End If

        ' Stored texts use backslash escapes, which are expanded here before the text is returned.
        FindTranslation = StringCToVB(lssTranslation)

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Try to Find translation in the defined language,
    '''     Return String v_ssDefault if Not Found
    ''' </summary>
    '''
    ''' <param name="v_ssLabel"></param>
    ''' <param name="v_ssDefault"></param>
    ''' -----------------------------------------------------------------------------
    Public Function Translate(ByVal v_ssLabel As String, _
                              ByVal v_ssDefault As String) As String
        gProgramTrace.InfoFormat("{0} [{1}] {2} {3}", _
                    MethodBase.GetCurrentMethod.DeclaringType.FullName, _
                    MethodBase.GetCurrentMethod.Name, _
                    v_ssLabel, ssLanguage)
        Try
            ' Any exception from FindTranslation, including no file or no language, makes the
            ' caller's default the result.
            Translate = FindTranslation(v_ssLabel)
        Catch ex As Exception
            Translate = v_ssDefault
        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Try to Find translation in the defined language,
    '''     Return String v_ssLabel.ssLanguage if Not Found
    ''' </summary>
    '''
    ''' <param name="v_ssLabel"></param>
    ''' -----------------------------------------------------------------------------
    Public Function Translate(ByVal v_ssLabel As String) As String
        gProgramTrace.InfoFormat("{0} [{1}] {2}", _
                    MethodBase.GetCurrentMethod.DeclaringType.FullName, _
                    MethodBase.GetCurrentMethod.Name, _
                    v_ssLabel)
        Try
            Translate = FindTranslation(v_ssLabel)
        Catch ex As Exception
            ' The fallback joins the label and the language element name, e.g. "Title.French", or
            ' "Title." when no language is set, so untranslated labels stay visible.
            Translate = v_ssLabel & "." & ssLanguage
        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Try to Find translation in the defined language,
    '''     and call String.format with v_ssParameters
    ''' </summary>
    '''
    ''' <param name="v_ssLabel"></param>
    ''' <param name="v_ssDefault"></param>
    ''' <param name="v_ssParameters"></param>
    ''' -----------------------------------------------------------------------------
    Public Function Translate(ByVal v_ssLabel As String, _
                              ByVal v_ssDefault As String, _
                              ByVal ParamArray v_ssParameters() As String) As String
        gProgramTrace.InfoFormat("{0} [{1}] {2} {3} {4}", _
                    MethodBase.GetCurrentMethod.DeclaringType.FullName, _
                    MethodBase.GetCurrentMethod.Name, _
                    v_ssLabel, v_ssDefault, v_ssParameters)
        Try
            ' The translation is used as a String.Format template; if it is missing or its
            ' placeholders do not fit the parameters, the exception switches to formatting the
            ' default with the same parameters.
            Translate = String.Format(FindTranslation(v_ssLabel), v_ssParameters)
        Catch ex As Exception
            Translate = String.Format(v_ssDefault, v_ssParameters)
        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Try to Locate Nls File
    ''' </summary>
    '''
    ''' <param name="v_ssFileName"></param>
    ''' -----------------------------------------------------------------------------
    Public Function FindNLS(ByVal v_ssFileName As String) As String
        FindNLS = Nothing
        Dim lstTrace As StackTrace

        Try
            gProgramTrace.InfoFormat("{0} [{1}] {2}", _
                                       MethodBase.GetCurrentMethod.DeclaringType.FullName, _
                                       MethodBase.GetCurrentMethod.Name, _
                                       v_ssFileName)
            ' Ordered list of candidate paths without duplicates; the first one that exists on
            ' disk is returned.
            Dim lArray As New ArrayList
            ' Frames are read innermost first, so the assembly containing FindNLS is probed before
            ' the assemblies of its callers.
            lstTrace = New StackTrace
            Dim lstFrame As StackFrame

            Dim lssTypeNamespace As String
            Dim lssFileName As String

            For lIndex As Integer = 0 To lstTrace.FrameCount - 1
                Try
                    lstFrame = lstTrace.GetFrame(lIndex)
                    ' A frame whose method has no declaring type throws here and is skipped by the
                    ' empty catch below.
                    lssTypeNamespace = lstFrame.GetMethod.DeclaringType.Namespace
                    ' After upper-casing, only the exact namespace System is skipped; namespaces
                    ' such as System.Windows.Forms are still probed.
                    If Not lssTypeNamespace Is Nothing Then lssTypeNamespace = lssTypeNamespace.ToUpper
                    ' Avoid Confusion, Special Treatment for Classes Defined in the System Namespace
                    If String.Compare(lssTypeNamespace, "SYSTEM") = 0 Then Continue For
                    ' CodeBase is a file URI; LocalPath turns it into a filesystem path such as
                    ' C:\App\Lib.dll.
                    lssFileName = New Uri(lstFrame.GetMethod.DeclaringType.Assembly.CodeBase).LocalPath
                    If v_ssFileName Is Nothing Then
                        ' Without a requested name the candidate is the assembly path plus the
                        ' extension, e.g. C:\App\Lib.dll.NLS.
                        lssFileName += "." & cssNLSExtension
                    Else
                        ' With a requested name only the assembly's folder is kept, e.g.
                        ' C:\App\Strings.NLS.
                        lssFileName = Path.GetDirectoryName(lssFileName) & Path.DirectorySeparatorChar & v_ssFileName
                    End If
                    ' Empty paths and duplicates are dropped, so each candidate is probed once
                    ' even when many frames share an assembly.
                    If Not lssFileName Is Nothing AndAlso
                       lssFileName.Length > 0 AndAlso
                       Not lArray.Contains(lssFileName) Then
                        lArray.Add(lssFileName)
                    End If
                Catch ex As Exception
                Finally
                    lstFrame = Nothing
                End Try
            Next

            ' Config File From IIS
            lssFileName = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile

            ' The application configuration file adds one last candidate: its path without
            ' extension plus .NLS (C:\Site\web.config gives C:\Site\web.NLS), or its folder joined
            ' to the requested name.
            If Path.HasExtension(lssFileName) Then
                lssTypeNamespace = Path.GetExtension(lssFileName)
                ' Cuts the extension by length; GetExtension includes the leading dot, so the dot
                ' is removed too.
                lssFileName = lssFileName.Substring(0, lssFileName.Length - lssTypeNamespace.Length)
                If v_ssFileName Is Nothing Then
                    lssFileName += "." & cssNLSExtension
                Else
                    lssFileName = Path.GetDirectoryName(lssFileName) & Path.DirectorySeparatorChar & v_ssFileName
                End If
            Else
                If v_ssFileName Is Nothing Then
                    lssFileName += "." & cssNLSExtension
                Else
                    lssFileName = Path.GetDirectoryName(lssFileName) & Path.DirectorySeparatorChar & v_ssFileName
                End If
            End If

            If Not lssFileName Is Nothing AndAlso
               lssFileName.Length > 0 AndAlso
               Not lArray.Contains(lssFileName) Then
                lArray.Add(lssFileName)
            End If

            ' Probing follows insertion order, so paths taken from the stack come before the
            ' configuration-file path.
            For lIndex As Integer = 0 To (lArray.Count - 1)
                lssFileName = lArray(lIndex)
                gProgramTrace.InfoFormat("{0} [{1}] Search NLS {2}", _
                                       MethodBase.GetCurrentMethod.DeclaringType.FullName, _
                                       MethodBase.GetCurrentMethod.Name, _
                                       lssFileName)

                ' Existence is the only test here; a file that exists but cannot be read as XML is
                ' still returned and is then rejected by the FileName setter.
                If File.Exists(lssFileName) Then
                    FindNLS = lssFileName
                    Exit Function
                End If
            Next

        Catch ex As Exception
            ' A failure is only logged and the result stays Nothing, which leaves the
            ' constructor's object without a file.
            gProgramTrace.ErrorFormat("{0} [{1}] FindNLS Failure {2}", _
                                       MethodBase.GetCurrentMethod.DeclaringType.FullName, _
                                       MethodBase.GetCurrentMethod.Name, _
                                        ex.Message)
        Finally
            lstTrace = Nothing
        End Try
        ' Reached only when no candidate exists or the search threw.
        FindNLS = Nothing

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Convert StringC to String VB.Net
    ''' </summary>
    '''
    ''' <param name="v_ssSource">StringC</param>
    ''' <remarks>
    ''' CRLF : \n     Carriage Return + Line  Feed
    ''' CR   : \r     Carriage Return
    ''' LF   : \l     Line     Feed
    ''' TAB  : \t
    ''' AntiSlash : \\
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Function StringCToVB(ByVal v_ssSource As String) As String
        gProgramTrace.InfoFormat("{0} [{1}] {2}", _
            MethodBase.GetCurrentMethod.DeclaringType.FullName, _
            MethodBase.GetCurrentMethod.Name, _
            v_ssSource)

        Dim lIndex As Integer
        Dim lsbDestination As New StringBuilder("")

        ' Single pass over the text; on a backslash the loop also consumes the next character by
        ' advancing lIndex inside the loop.
        For lIndex = 0 To v_ssSource.Length - 1
            If v_ssSource.Substring(lIndex, 1) = "\" Then
                ' A backslash that is the last character has nothing after it and is not appended.
                If lIndex < v_ssSource.Length - 1 Then
                    ' A double backslash yields one backslash, so the stored text a\\t becomes a\t
                    ' as plain characters, not a tab.
                    If v_ssSource.Substring(lIndex + 1, 1) = "\" Then
                        lsbDestination.Append(v_ssSource.Substring(lIndex, 1))
                        lIndex = lIndex + 1
                    Else
                        Select Case v_ssSource.Substring(lIndex + 1, 1)
                            ' CRLF
                            Case "n"
                                ' \n produces CR plus LF, not a lone line feed; \l is the escape
                                ' for LF alone.
                                lsbDestination.Append(ControlChars.CrLf)
                            Case "r"        ' CR
                                lsbDestination.Append(ControlChars.Cr)
                            Case "l"       ' LF
                                lsbDestination.Append(ControlChars.Lf)
                            Case "t"        ' TAB
                                lsbDestination.Append(ControlChars.Tab)
                            ' Unknown escapes are kept as written, backslash included, e.g. \x
                            ' stays \x.
                            Case Else
                                lsbDestination.Append("\")
                                lsbDestination.Append(v_ssSource.Substring(lIndex + 1, 1))
                        End Select
                        lIndex = lIndex + 1
                    End If
                End If
            Else
                lsbDestination.Append(v_ssSource.Substring(lIndex, 1))
            End If
        Next
        StringCToVB = lsbDestination.ToString
    End Function

    ''' <summary>
    ''' Creates an object with no file and no language; FileName must be set before FindTranslation
    ''' can succeed.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        gProgramTrace = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName)

        gProgramTrace.InfoFormat("{0} [{1}]", _
                MethodBase.GetCurrentMethod.DeclaringType.FullName, _
                MethodBase.GetCurrentMethod.Name)
    End Sub

    ''' <summary>
    ''' Resolves v_ssFileName to a path and assigns it to FileName, which also sets Language from
    ''' the current culture.
    ''' </summary>
    Public Sub New(ByVal v_ssFileName As String)
        MyBase.New()

        gProgramTrace = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName)

        gProgramTrace.InfoFormat("{0} [{1}] {2}", _
             MethodBase.GetCurrentMethod.DeclaringType.FullName, _
             MethodBase.GetCurrentMethod.Name, _
             v_ssFileName)

        ' Priority v_ssFileName/<App>.NLS/<Lib>.NLS
        If v_ssFileName Is Nothing OrElse v_ssFileName.Length <= 0 Then
            ' An empty name searches default names built from each assembly path and the
            ' configuration file.
            FileName = FindNLS(Nothing)
        ElseIf File.Exists(v_ssFileName) Then
            ' An existing path, absolute or relative to the current directory, is used as given.
            FileName = v_ssFileName
        ElseIf Not Path.HasExtension(v_ssFileName) Then
            ' Without an extension, .NLS is added; any folder part of the given name is kept and
            ' joined to each probed folder.
            FileName = FindNLS(v_ssFileName & "." & cssNLSExtension)
        ElseIf Path.GetExtension(v_ssFileName).Substring(1).ToUpper = cssNLSExtension Then
            ' An NLS extension in any letter case searches for the file name alone, dropping any
            ' folder part.
            FileName = FindNLS(Path.GetFileName(v_ssFileName))
        Else
            ' Other extensions are kept and .NLS is added, e.g. Messages.xml becomes
            ' Messages.xml.NLS.
            FileName = FindNLS(Path.GetFileName(v_ssFileName) & "." & cssNLSExtension)
        End If

        ' A missing file is only logged; the object can still be used, and the Translate overloads
        ' then return their fallbacks.
        If ssFileName Is Nothing OrElse ssFileName.Length <= 0 Then
            ' Warning No File
            gProgramTrace.InfoFormat("{0} [{1}] NLS File Not Found", _
                    MethodBase.GetCurrentMethod.DeclaringType.FullName, _
                    MethodBase.GetCurrentMethod.Name)
        End If

    End Sub

End Class
