''' <summary>
''' Number helpers reached through Standard.mcMath.
''' </summary>
Public Class clMath
    Inherits StandardShared

    ''' <summary>
    ''' Reads a number written with either "." or "," as the decimal mark, whatever the culture:
    ''' "2.5" and "2,5" both give 2.5. Text that is no number is written to oLog (when given) and
    ''' raises an exception with blRaiseError, or gives 0 without it.
    ''' </summary>
    Public Function ConvertStrToDbl(stValue As String, Optional oLog As System.IO.StreamWriter = Nothing, Optional blRaiseError As Boolean = False) As Double
        If stSeparateurDecimal Is Nothing Then stSeparateurDecimal = _GetCurrencyDecimalSeparator()
        Dim stNumber As String = If(stValue, "").Trim().Replace(".", stSeparateurDecimal).Replace(",", stSeparateurDecimal)
        Dim dbValue As Double
        If Double.TryParse(stNumber, Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, dbValue) Then Return dbValue
        If oLog IsNot Nothing Then oLog.WriteLine("Not a number: " & stValue)
        If blRaiseError Then Throw New FormatException("Not a number: " & stValue)
        Return 0
    End Function

End Class
