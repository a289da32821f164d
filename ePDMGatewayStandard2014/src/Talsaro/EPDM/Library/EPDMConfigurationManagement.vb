Imports Epdm.Interop.Epdm
Imports System.Xml

Namespace Talsaro.EPDM.Library


''' <summary>
''' Class de base pour la gestion des configuration d'un plugin
''' </summary>
''' <typeparam name="T">Type de la classe héritante</typeparam>
Public Class EPDMConfigurationManagement(Of T As {EPDMBaseConfigData, New})
	Inherits ConfigurationManagement(Of T)


	''' <summary>
	''' Creation de la configuration à partir du fichier de configuration stocké dans  un Fichier ou une propriété Epdm
	''' </summary>
	''' <param name="v_sXmlContent">ConfigEpdm en format Xml</param>
	Overrides Sub CreateConfigFromXml(ByVal v_sXmlContent As String, ByVal v_sXmlRootName As String)
		MyBase.CreateConfigFromXml(v_sXmlContent, v_sXmlRootName)
		'gestion des triggers
		_cdConfiguration.triggers = New List(Of EPDMBaseConfigData.Trigger)
		For Each xmlNod As XmlNode In _axXml.FindNodes(_sXmlRootName & "/triggers/trigger")

			Dim sTriggerMode As Byte = 0
			If Not Byte.TryParse(_axXml.GetNodeValue(xmlNod, "triggerMode", "0"), sTriggerMode) Then
				sTriggerMode = 0
			End If

			If sTriggerMode <> EPDMBaseConfigData.Trigger.eTriggerMode.None Then

				Dim DataTrigger As New EPDMBaseConfigData.Trigger

				Dim sTriggerType As Integer = 0
				DataTrigger.triggerMode = sTriggerMode

				'Recuperation du type du trigger
				If Not Integer.TryParse(_axXml.GetNodeValue(xmlNod, "triggerType", "0"), sTriggerType) Then
					sTriggerType = 0
				End If
				DataTrigger.triggerType = sTriggerType

				'parametres du trigger
				DataTrigger.triggerParameters = New EPDMBaseConfigData.Trigger.CTriggerParameters()
				DataTrigger.triggerParameters.menuText = _axXml.GetNodeValue(xmlNod, "triggerParameters/menuText", "")
				Dim sMenuFlag As Integer = 0
				If Not Integer.TryParse(_axXml.GetNodeValue(xmlNod, "triggerParameters/menuFlag", "0"), sMenuFlag) Then
					sMenuFlag = 0
				End If
				DataTrigger.triggerParameters.menuFlag = sMenuFlag
				DataTrigger.triggerParameters.menuStatusHelpText = _axXml.GetNodeValue(xmlNod, "triggerParameters/menuStatusHelpText", "")
				Dim sMenuCmdID As Integer = 0
				If Not Integer.TryParse(_axXml.GetNodeValue(xmlNod, "triggerParameters/menuCmdID", "0"), sMenuCmdID) Then
					sMenuCmdID = 0
				End If
				DataTrigger.triggerParameters.menuCmdID = sMenuCmdID

				'recuperation des conditions du trigger
				DataTrigger.conditionMode = _axXml.GetNodeValue(xmlNod, "conditions/conditionMode", "0")
				DataTrigger.conditions = New List(Of EPDMBaseConfigData.Condition)
				For Each xmlCond As XmlNode In _axXml.FindNodes(xmlNod, "conditions/condition")
					Dim confCondition As New EPDMBaseConfigData.Condition

					Dim sConditionType As Byte = 0
					Dim bRequired As Byte = 0
					If Not Byte.TryParse(_axXml.GetNodeValue(xmlCond, "conditionType", "0"), sConditionType) Then
						sConditionType = 0
					End If
					confCondition.conditionType = sConditionType
					confCondition.fieldName = _axXml.GetNodeValue(xmlCond, "fieldName", "")
					confCondition.fieldValue = _axXml.GetNodeValue(xmlCond, "fieldValue", "")
					If Not Byte.TryParse(_axXml.GetNodeValue(xmlCond, "required", "0"), bRequired) Then
						bRequired = 0
					End If
					confCondition.required = bRequired = 1
					DataTrigger.conditions.Add(confCondition)
				Next

				'recuperation de l'etat de transition
				DataTrigger.changeStateTo = New EPDMBaseConfigData.ChangeStateTo
				DataTrigger.changeStateTo.failure = _axXml.GetNodeValue(xmlNod, "changeStateTo/failure", "")
				DataTrigger.changeStateTo.success = _axXml.GetNodeValue(xmlNod, "changeStateTo/success", "")
				'ajout du trigger
				_cdConfiguration.triggers.Add(DataTrigger)
			End If

		Next
	End Sub

	''' <summary>
	''' La configuration créée à partir des parametres de sérialisation
	''' </summary>
	Public Property Configuration() As EPDMBaseConfigData
		Get
			Return _cdConfiguration
		End Get
		Set(ByVal value As EPDMBaseConfigData)
			_cdConfiguration = value
		End Set
	End Property

End Class
End Namespace
