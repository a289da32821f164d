Imports System.Runtime.CompilerServices

Namespace Talsaro.EPDM.Library

    ''' <summary>
    ''' File-name helpers of the export jobs. AddOnlyKnownExtension is also an extension of String,
    ''' so path.AddOnlyKnownExtension(ext, list) works.
    ''' </summary>
    Public Module Tools

        ''' <summary>
        ''' Appends stExtension unless stFilePath already ends with one of the extensions of
        ''' stKnownExtensions (";"-separated, case ignored), which the user keeps: with ".xml;.csv",
        ''' "Articles" gives "Articles.xml" and "Articles.CSV" stays as it is.
        ''' </summary>
        <Extension()>
        Public Function AddOnlyKnownExtension(ByVal stFilePath As String, ByVal stExtension As String, ByVal stKnownExtensions As String) As String
            Dim stCurrent As String = EPDMGetExtension(stFilePath).ToLower()
            If stCurrent <> "" AndAlso stKnownExtensions IsNot Nothing Then
                For Each stKnown As String In stKnownExtensions.Split(";"c)
                    If stKnown.Trim().ToLower() = stCurrent Then Return stFilePath
                Next
            End If
            Return stFilePath & stExtension
        End Function

        ''' <summary>
        ''' The extension with its dot, taken after the last "." of the last path part ("" when there
        ''' is none). Unlike Path.GetExtension it accepts any character a vault name may hold.
        ''' </summary>
        Public Function EPDMGetExtension(ByVal stName As String) As String
            If String.IsNullOrEmpty(stName) Then Return ""
            Dim inDot As Integer = stName.LastIndexOf("."c)
            If inDot < 0 OrElse inDot < stName.LastIndexOfAny(New Char() {"\"c, "/"c}) Then Return ""
            Return stName.Substring(inDot)
        End Function

        ''' <summary>
        ''' True when stPath holds stFolder followed by "\" or at its end, case ignored, so a sibling
        ''' whose name starts with the folder's is outside: with "C:\Vault", "C:\Vault\PDF" is in and
        ''' "C:\Vault-out" is not.
        ''' </summary>
        Public Function IsPathInFolder(ByVal stPath As String, ByVal stFolder As String) As Boolean
            Return (stPath.ToUpper & "\").Contains(stFolder.ToUpper & "\")
        End Function

        ''' <summary>
        ''' True for the patterns that stand for every file type: "*.*", "*" and "%".
        ''' </summary>
        Public Function IndentifyWildcard(ByVal stExtension As String) As Boolean
            Select Case stExtension
                Case "*.*", "*", "%"
                    Return True
                Case Else
                    Return False
            End Select
        End Function

    End Module

End Namespace
