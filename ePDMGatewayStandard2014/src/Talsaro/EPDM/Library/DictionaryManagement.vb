Imports Epdm.Interop.Epdm
Namespace Talsaro.EPDM.Library

''' <summary>
''' Gestion du dictionnaire
''' </summary>
Public Class DictionaryManagement
	Private _iedmVault As IEdmVault11 = Nothing
	Private _sDictionaryName As String = String.Empty
	Private _iedmDictionary As IEdmDictionary5 = Nothing 'Déclaration du dictionnaire
	Private _bCreate As Boolean = True

	''' <summary>
	''' Constructeur
	''' </summary>
	''' <param name="r_iedmVault">Objet de connexion Epdm</param>
	''' <param name="v_sDictionaryName">Nom du dictionnaire</param>
	''' <param name="v_bCreate">Créé le dictionnaire si il n'existe pas ?</param>
	Sub New(ByRef r_iedmVault As IEdmVault11, ByVal v_sDictionaryName As String, Optional ByVal v_bCreate As Boolean = True)
		_iedmVault = r_iedmVault
		_sDictionaryName = v_sDictionaryName
		_bCreate = v_bCreate

		_iedmDictionary = _iedmVault.GetDictionary(_sDictionaryName, _bCreate)  'récupère le dictionnaire
	End Sub


	''' <summary>
	''' Rechargement du dictionnaire
	''' </summary>
	Public Function Reload() As Boolean
		Reload = False
		Try
			_iedmDictionary = _iedmVault.GetDictionary(_sDictionaryName, _bCreate)  'récupère le dictionnaire
			Reload = True
		Catch Excep As Exception
			Reload = False
		End Try
	End Function

	''' <summary>
	''' Retourne True si le dictionnaire est utilisable
	''' </summary>
	Public Function IsUsable() As Boolean

		IsUsable = True
		If _iedmDictionary Is Nothing Then
			IsUsable = False
		Else
			IsUsable = True
		End If
	End Function

	''' <summary>
	''' Rafraichit le dictionnaire
	''' </summary>
	''' <returns>Vrai si le dictionnaire est rafraichit autrement faux</returns>
	Public Function Refresh() As Boolean
		Refresh = False
		Try
			_iedmDictionary.Refresh()
			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function

	''' <summary>
	''' Supprime le dictionnaire
	''' </summary>
	''' <returns>Vrai si supprimé autrement faux</returns>
	Public Function DestroyDictionary() As Boolean
		DestroyDictionary = False
		Try
			_iedmDictionary.RemoveDictionary()
			_iedmDictionary = Nothing
			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function

	''' <summary>
	''' Lecture de chacune des paires du dictonnaire
	''' </summary>
	''' <returns>Une liste de paires clé/valeur</returns>
	Public Function GetAllPair() As Dictionary(Of String, String)
		Try
			' Création d'un dictionary local
			Dim lstDic As New Dictionary(Of String, String)
			Dim iEnum As IEdmPos5 = _iedmDictionary.StringGetFirstPosition() ' Un dictionnaire contient un ensemble de couple Clé Valeur  iEnum contient la position du premier élément
			Do While Not iEnum.IsNull ' Tant que l'on est pas arrivé a la fin du dictionnaire
				Dim sKey As String = String.Empty
				Dim sValue As String = String.Empty
				_iedmDictionary.StringGetNextAssoc(iEnum, sKey, sValue) 'On récupere la clé et la valeur avec la position, ensuite iEnum se positionne sur le prochain couple Clé Valeur
				lstDic.Add(sKey, sValue) 'on ajoute ces informations dans notre List
			Loop
			Return lstDic	'On retourne notre liste		
		Catch ex As Exception
			Return Nothing
		End Try
	End Function

	''' <summary>
	''' Retourne la valeur associé à une clé
	''' </summary>
	''' <param name="v_sKey">Clé</param>
	''' <returns>Valeur</returns>
	Public Function GetValue(ByVal v_sKey As String) As String
		Try

			If v_sKey Is Nothing OrElse v_sKey = "" Then
				Return String.Empty
			End If

			Dim sValueGetFromDico As String = String.Empty
			If Not _iedmDictionary Is Nothing Then
				If _iedmDictionary.StringGetAt(v_sKey, sValueGetFromDico) Then			' Recherche dans le dictionnaire si la clé existe
					'Récupération de la valeur pour la clé choisie*
					Return sValueGetFromDico
				Else
					Return String.Empty
				End If
			Else
				Return String.Empty
			End If
		Catch Excep As Exception
			Return String.Empty			' Cas d'une erreur de lecture dans le dictionnaire ou d'objets non instancié
		End Try
	End Function

	''' <summary>
	''' Modifie la valeur d'une clé existante ou crée une nouvelle clé
	''' </summary>
	''' <param name="v_sKey">Clé</param>
	''' <param name="v_sValue">Valeur</param>
	''' <returns>True - Success, False - Failure</returns>
	Public Function SetValue(ByVal v_sKey As String, ByVal v_sValue As String) As Boolean
		Try
			If v_sKey Is Nothing OrElse v_sKey = "" Then
				Return False
			End If
			If v_sValue Is Nothing Then
				Return False
			End If
			If Not _iedmDictionary Is Nothing Then
				_iedmDictionary.StringSetAt(v_sKey, v_sValue)
				Return True
			Else
				Return False
			End If
		Catch Excep As Exception
			Return False			' Cas d'une erreur de l'ajout ou modification dans le dictionnaire ou d'objets non instancié
		End Try
	End Function

	''' <summary>
	''' Enléve une clé/valeur dictionnaire à partir de la Clé
	''' </summary>
	''' <param name="v_sKey">Clé</param>
	''' <returns>True - Success, False - Failure</returns>
	Public Function RemoveKey(ByVal v_sKey As String) As Boolean
		Try
			If v_sKey Is Nothing OrElse v_sKey = "" Then
				Return False			' Cas d'une erreur dans les paramètres en entrée
			End If
			If Not _iedmDictionary Is Nothing Then
				_iedmDictionary.StringRemoveAt(v_sKey)
				Return True			' Cas d'une suppression réussie dans le dictionnaire
			Else
				Return False
			End If
		Catch Excep As Exception
			Return False			' Cas d'une erreur de la suppresion ou d'objets non instancié
		End Try

	End Function

	Overrides Function ToString() As String
		Return _sDictionaryName
	End Function

End Class
End Namespace
