''' <summary>
''' Plain data holder of seven properties; idFile starts as an empty string list rather than
''' Nothing.
''' </summary>
Public Class Notifyinfo
    Public Property URIParent As String
    Public Property URIFolder As String
    Public Property idFile As New List(Of String)
    Public Property mail As String
    Public Property language As String
    Public Property message As String
    Public Property Subject As String
End Class
