''' <summary>
''' Pairs a count, held as text rather than a number, with a configuration name.
''' </summary>
Friend Class RefData
    Public RefCount As String
    Public ConfigurationName As String
End Class
