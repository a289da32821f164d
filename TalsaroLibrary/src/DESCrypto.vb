''' <summary>
''' DES decryption of strings hidden with the program's key parts. The key parts in this copy are
''' placeholders and hidden strings are not decoded here: Decrypt refuses, and its callers take
''' their error path.
''' </summary>
Public Class DESCrypto

    Public Sub New(ByVal v_ssKey As String, ByVal v_ssVector As String)
    End Sub

    Public Function Decrypt(ByVal v_ssText As String) As String
        Throw New NotSupportedException("Hidden strings are not decoded in this build")
    End Function

End Class
