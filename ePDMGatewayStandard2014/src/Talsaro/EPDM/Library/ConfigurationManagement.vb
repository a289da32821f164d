Namespace Talsaro.EPDM.Library


''' <summary>
''' Class de base pour la gestion des configuration d'un plugin
''' </summary>
''' <typeparam name="T">Type de la classe héritante</typeparam>
Public MustInherit Class ConfigurationManagement(Of T As {BaseConfigData, New})
    Inherits LoadSaveConverter(Of T)

    Protected _axXml As Talsaro.Library.XmlManagement
    Protected _sXmlRootName As String

    ''' <summary>
    ''' Constructeur pas défaut
    ''' </summary>
    Protected Sub New()
        _cdConfiguration = New T
        _bIsLoaded = False
    End Sub

    ''' <summary>
    ''' La configuration créée à partir des parametres de sérialisation
    ''' </summary>
    Public Property Configuration() As T
        Get
            Return _cdConfiguration
        End Get
        Set(ByVal value As T)
            _cdConfiguration = value
        End Set
    End Property

    ''' <summary>
    ''' Creation de la configuration à partir du fichier de configuration stocké dans  un Fichier ou une propriété Epdm
    ''' </summary>
    ''' <param name="v_sXmlContent">ConfigEpdm en format Xml</param>
    Public Overridable Sub CreateConfigFromXml(ByVal v_sXmlContent As String, ByVal v_sXmlRootName As String)
        _sXmlRootName = v_sXmlRootName

        'chargement du fichier de config
        _axXml = New Talsaro.Library.XmlManagement
        _axXml.OpenString(v_sXmlContent)

        _cdConfiguration.ConfigurationName = _axXml.GetNodeValue(_sXmlRootName & "/configurationName", "")
    End Sub

End Class
End Namespace
