Imports Epdm.Interop.Epdm

Namespace Talsaro.EPDM.Library


''' <summary>
''' Marked serializable, and each nested type below carries the attribute too, because binary
''' serialization fails on any field whose type is not serializable.
''' </summary>
<Serializable()>
Public Class EPDMBaseConfigData
	Inherits BaseConfigData

	<Serializable()>
	Public Class Trigger
		Public triggerType As EdmCmdType
		Public triggerMode As eTriggerMode

		<Serializable()>
		Public Class CTriggerParameters
			Public menuCmdID As Integer
			Public menuText As String
			Public menuFlag As EdmMenuFlags
			''' <summary>
			''' Starts as an empty string, unlike the other menu fields, which stay Nothing until
			''' set.
			''' </summary>
			Public menuStatusHelpText As String = ""
		End Class
		Public triggerParameters As CTriggerParameters

		Public conditions As List(Of Condition)
		Public conditionMode As String

		''' <summary>
		''' Backed by Byte, and None (0) is what an unset triggerMode field holds.
		''' </summary>
		Enum eTriggerMode As Byte
			None
			Automatic
			UserChose

		End Enum
		Public changeStateTo As ChangeStateTo
	End Class

	<Serializable()>
	Public Class Condition
		''' <summary>
		''' Equal is 0, so it is the value an unset conditionType field holds.
		''' </summary>
		Enum eConditionType
			Equal = 0
			NotEqual = 1
			Contains = 2
			StartWith = 3
			EndWith = 4
			FilterBy = 5
		End Enum
		Public conditionType As eConditionType
		Public fieldName As String
		Public fieldValue As String
		Public required As Boolean

	End Class

	<Serializable()>
	Public Class ChangeStateTo
		Public failure As String
		Public [success] As String
	End Class

	''' <summary>
	''' Liste de déclenchement du traitement
	''' </summary>
	Public triggers As List(Of Trigger)

End Class
End Namespace
