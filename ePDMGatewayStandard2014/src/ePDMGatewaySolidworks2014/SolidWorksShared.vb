' Base class that holds the state shared with SolidWorks: the log writer, the embedded resource
' stream, the translation XmlDocument and the language code. It also provides language detection,
' translation lookup with placeholder substitution, string encryption through Simple3Des, and log
' writing. The derived constructor must load xmlNLSDoc and set stLangue before Traduction can find
' anything. Every log helper silently does nothing when pLogFile is Nothing.
Imports System.Xml
Namespace ePDMGatewaySolidworks2014
#Disable Warning IDE1006    ' Naming Styles
    Public MustInherit Class SolidWorksShared

        Friend pLogFile As System.IO.StreamWriter
        Friend Resource As System.IO.Stream
        Friend xmlNLSDoc As XmlDocument = Nothing
        Friend stLangue As String = ""

        ''' <summary>
        ''' The returned code names a child element of each Translation node. German maps to "en",
        ''' as does every culture other than en, es and fr.
        ''' </summary>
        Friend Function GetLangageWindows() As String
            Try
                'get language version of current culture (en, de, fr, it…)
                Select Case System.Globalization.CultureInfo.CurrentCulture.TwoLetterISOLanguageName
                    Case "de"

                        Return "en"
                    Case "en"

                        Return "en"
                    Case "es"

                        Return "es"
                    Case "fr"

                        Return "fr"
                    Case Else

                        'set to your default language culture
                        Return "en"
                End Select

            Catch ex As Exception
                myCAD_WriteErrInLog(ex, Err)
                Return "en"
            End Try

        End Function
        Friend Function GetProcessByName(ByVal ProcessName As String) As System.Diagnostics.Process
            Try
                ' Returns the first process the system lists under that name, or Nothing when
                ' there is none or the lookup throws.
                If System.Diagnostics.Process.GetProcessesByName(ProcessName).Length <> 0 Then
                    Return System.Diagnostics.Process.GetProcessesByName(ProcessName)(0)
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                myCAD_WriteErrInLog(ex, Err)
                Return Nothing
            End Try

        End Function
        Friend Function Traduction(ByVal ControlName As String, Optional ByRef oLogFile As System.IO.StreamWriter = Nothing, Optional ByVal stValue1 As String = "",
                          Optional ByVal stValue2 As String = "", Optional ByVal stValue3 As String = "", Optional ByVal stValue4 As String = "",
                          Optional ByVal stValue5 As String = "") As String

            Try
                ' Builds an XPath such as /NLS/Translations/Translation[@Label='X']/fr. A
                ' ControlName containing a single quote makes the expression invalid, which ends
                ' in the Catch and returns an empty string.
                Dim xmlNode As XmlNode = Me.xmlNLSDoc.SelectSingleNode("/NLS/Translations/Translation[@Label='" & ControlName & "']/" & Me.stLangue)
                If xmlNode IsNot Nothing Then
                    Dim stValue As String = xmlNode.InnerText
                    ' Substitution runs only when the text contains an underscore, the marker used
                    ' by the 1_ to 5_ placeholders.
                    If InStr(stValue, "_") > 0 Then
                        Return ReplaceFields(stValue, stValue1, stValue2, stValue3, stValue4, stValue5)
                    Else
                        Return stValue
                    End If
                Else
                    ' The missing-translation message goes to the writer passed in, not to
                    ' pLogFile. When no writer is supplied, the miss is silent.
                    If oLogFile IsNot Nothing Then oLogFile.WriteLine("Pas de traduction pour le controle : " & ControlName)
                    Return ""
                End If

            Catch ex As Exception
                myCAD_WriteErrInLog(ex, Err)
                Return ""
            End Try

        End Function
        ''' <summary>
        ''' Replaces the placeholders in order 1_ to 5_, and unused placeholders become empty. For
        ''' example, "Open 1_ in 2_" with "A" and "B" gives "Open A in B". Because the steps run in
        ''' sequence, a value that itself contains a later placeholder such as "2_" is replaced
        ''' again by the later step.
        ''' </summary>
        Friend Function ReplaceFields(ByVal stField As String, ByVal stValue1 As String,
                                        Optional ByVal stValue2 As String = "", Optional ByVal stValue3 As String = "",
                                        Optional ByVal stValue4 As String = "", Optional ByVal stValue5 As String = "") As String
            stField = stField.Replace("1_", stValue1)
            stField = stField.Replace("2_", stValue2)
            stField = stField.Replace("3_", stValue3)
            stField = stField.Replace("4_", stValue4)
            stField = stField.Replace("5_", stValue5)
            Return stField

        End Function
        ''' <summary>
        ''' Each call builds a fresh Simple3Des. Text encrypted with one key decrypts only with that
        ''' same key.
        ''' </summary>
        Friend Function EncodingText(ByVal stText As String, Optional ByVal stKey As String = "OL") As String

            Dim crypt As New Simple3Des(stKey)
            Return crypt.EncryptData(stText)

        End Function
        Friend Function DecodingText(ByVal stText As String, Optional ByVal stKey As String = "OL") As String

            Dim crypt As New Simple3Des(stKey)
            Return crypt.DecryptData(stText)

        End Function
        ''' <summary>
        ''' Returns False when there is no writer or the write fails. OnSameLine writes without a
        ''' newline, and every call flushes.
        ''' </summary>
        Friend Function myCAD_WriteInLog(ByVal stValue As String, Optional ByVal OnSameLine As Boolean = False) As Boolean
            Try
                If Me.pLogFile Is Nothing Then Return False
                If OnSameLine Then
                    Me.pLogFile.Write(stValue)
                Else
                    Me.pLogFile.WriteLine(stValue)
                End If
                Me.pLogFile.Flush()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
        Friend Sub myCAD_WriteErrInLog(ByVal ex As Exception, ByVal oErr As ErrObject)
            Try
                If Me.pLogFile Is Nothing Then Return
                Me.pLogFile.WriteLine(vbTab & "********************** Error *************************")
                Me.pLogFile.WriteLine(vbTab & "Message : " & ex.Message)
                Me.pLogFile.WriteLine(vbTab & "Number : " & oErr.Number)
                Me.pLogFile.WriteLine(vbTab & "Location : " & oErr.Source)
                Me.pLogFile.WriteLine(vbTab & "Function : " & ex.StackTrace)
                ' Erl is nonzero only when the failing code uses numbered lines, so this line is
                ' otherwise omitted.
                If oErr.Erl > 0 Then
                    Me.pLogFile.WriteLine(vbTab & "Line : " & oErr.Erl)
                End If
                ' If TargetSite is Nothing, this line throws; the remaining lines are skipped and
                ' the exception is swallowed below.
                Me.pLogFile.WriteLine(vbTab & "API : " & ex.TargetSite.Name)
                Me.pLogFile.WriteLine(vbTab & "Time : " & Date.UtcNow.ToString)
                Me.pLogFile.WriteLine(vbTab & "******************** End Error ***********************")
                Me.pLogFile.Flush()
            Catch ex1 As Exception

            End Try

        End Sub
        ''' <summary>
        ''' Forwards unchanged to myCAD_WriteInLog, so both names share the same writer and return
        ''' values.
        ''' </summary>
        Friend Function ralreTia_WriteInLog(ByVal stValue As String, Optional ByVal OnSameLine As Boolean = False) As Boolean
            Return myCAD_WriteInLog(stValue, OnSameLine)
        End Function
        Friend Sub ralreTia_WriteErrInLog(ByVal ex As Exception, ByVal oErr As ErrObject)
            myCAD_WriteErrInLog(ex, oErr)
        End Sub

    End Class
#Enable Warning IDE1006    ' Naming Styles
End Namespace
