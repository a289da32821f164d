Namespace Talsaro.EPDM.Library


<Serializable()>
Public Class BaseConfigData
	'Nom de la configuration
	Public ConfigurationName As String
End Class
End Namespace
