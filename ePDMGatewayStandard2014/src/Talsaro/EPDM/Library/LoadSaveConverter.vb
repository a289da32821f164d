Imports System.Text
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO


Namespace Talsaro.EPDM.Library


''' <summary>
''' Classe permettant de vérifier que le chargement d'une confiugration a reussi
''' </summary>
<Serializable()> _
Public Class LoadSaveConverter(Of T As {Class, New})
    Protected _cdConfiguration As T
    Protected _bIsLoaded As Boolean = False

    Public Property IsLoaded() As Boolean
        Get
            Return _bIsLoaded
        End Get
        Set(ByVal value As Boolean)
            _bIsLoaded = value
        End Set
    End Property

    ''' <summary>
    ''' Charge une configuration, donnée sous forme de string
    ''' </summary>
    ''' <param name="v_sCurrentConfig">chaine de caractere contenant toute une configuration</param>
    Public Function LoadConfigurationFromConfigString(ByVal v_sCurrentConfig As String) As Boolean
        Try
            Dim sCurrentConfig As String = v_sCurrentConfig
            _bIsLoaded = False

            If Not sCurrentConfig = "" Then

                Dim ms As MemoryStream
                Dim bf As BinaryFormatter

                ms = Nothing
                bf = New BinaryFormatter
                bf.AssemblyFormat = FormatterAssemblyStyle.Simple
                Dim aByteArray() As Byte = System.Convert.FromBase64String(sCurrentConfig)

                If aByteArray.Length > 0 Then
                    ms = New MemoryStream(aByteArray)
                    _cdConfiguration = CType(bf.Deserialize(ms), T)
                Else
                    Return False
                End If
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
        _bIsLoaded = True
        Return True
    End Function

    ''' <summary>
    ''' Sauvegarde de la configuration sous forme de chaine de caractere
    ''' </summary>
    ''' <param name="r_sCurrentConfig">la chaine dans laquelle la configuration est stockée</param>
    ''' <returns>vrai ou faux</returns>
    Public Function SaveConfigurationToConfigString(ByRef r_sCurrentConfig As String) As Boolean
        SaveConfigurationToConfigString = False
        Try
            Dim sCurrentConfig As String
            Dim ms As MemoryStream
            Dim bf As BinaryFormatter
            ms = New MemoryStream()
            bf = New BinaryFormatter

            bf.Serialize(ms, _cdConfiguration)
            sCurrentConfig = System.Convert.ToBase64String(ms.GetBuffer)

            If Not sCurrentConfig = "" Then
                r_sCurrentConfig = sCurrentConfig
                Return True
            Else
                r_sCurrentConfig = ""
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
End Namespace
