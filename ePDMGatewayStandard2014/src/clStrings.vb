Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Text helpers: splitting on a multi-character separator, text counters, accent removal and
''' wildcard comparison.
''' </summary>
Public Class clStrings
    Inherits StandardShared

    ''' <summary>
    ''' Splits on the whole separator, e.g. "Visible:=True" on ":=" gives {"Visible", "True"}. Empty
    ''' parts are kept; Nothing gives an empty array.
    ''' </summary>
    Public Function Split(stValue As String, stSeparator As String) As String()
        If stValue Is Nothing Then Return New String() {}
        Return stValue.Split(New String() {stSeparator}, StringSplitOptions.None)
    End Function

    ''' <summary>
    ''' Next value of a text counter: the last letter or digit is advanced and carries to the left
    ''' like an odometer, keeping each position's kind and case ("A" -> "B", "AZ" -> "BA",
    ''' "Z" -> "AA", "a9" -> "b0"). Other characters are left in place and skipped.
    ''' </summary>
    Public Function IncrementAlphaValue(stValue As String) As String
        If String.IsNullOrEmpty(stValue) Then Return "A"
        Dim chars As Char() = stValue.ToCharArray()
        Dim firstCarried As Char = "A"c
        For i As Integer = chars.Length - 1 To 0 Step -1
            Dim c As Char = chars(i)
            If Not Char.IsLetterOrDigit(c) OrElse c > "z"c Then Continue For
            Select Case c
                Case "Z"c : chars(i) = "A"c
                Case "z"c : chars(i) = "a"c
                Case "9"c : chars(i) = "0"c
                Case Else
                    chars(i) = ChrW(AscW(c) + 1)
                    Return New String(chars)
            End Select
            firstCarried = c
        Next
        ' Every position carried: a new first position of the same kind is added.
        Dim stFirst As String = If(firstCarried = "9"c, "1", If(firstCarried = "z"c, "a", "A"))
        Return stFirst & New String(chars)
    End Function

    ''' <summary>
    ''' Removes accents and other combining marks: "Pièce détachée" gives "Piece detachee".
    ''' </summary>
    Public Function RemoveDiacritics(stValue As String) As String
        If String.IsNullOrEmpty(stValue) Then Return ""
        Dim sb As New StringBuilder
        For Each c As Char In stValue.Normalize(NormalizationForm.FormD)
            If CharUnicodeInfo.GetUnicodeCategory(c) <> UnicodeCategory.NonSpacingMark Then sb.Append(c)
        Next
        Return sb.ToString().Normalize(NormalizationForm.FormC)
    End Function

    ''' <summary>
    ''' True when stValue matches the whole of stPattern, where "*" stands for any text (also none)
    ''' and "?" for one character: ("Part-12.sldprt", "Part-*.sld???") is True. Other characters
    ''' are literal. blCaseSensitive False ignores case.
    ''' </summary>
    Public Function CheckEgalityWithJoker(stValue As String, stPattern As String, Optional blCaseSensitive As Boolean = True) As Boolean
        Try
            If stValue Is Nothing Then stValue = ""
            If stPattern Is Nothing Then stPattern = ""
            Dim stRegex As String = "^" & Regex.Escape(stPattern).Replace("\*", ".*").Replace("\?", ".") & "$"
            Dim eOptions As RegexOptions = RegexOptions.Singleline
            If Not blCaseSensitive Then eOptions = eOptions Or RegexOptions.IgnoreCase
            Return Regex.IsMatch(stValue, stRegex, eOptions)
        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function

End Class
