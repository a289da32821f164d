' Holds the gateway's general options (logging, SQL login, language, and the task list's context
' menu and columns) and wraps them in a generic manager. The manager's constructor creates a T, so
' Configuration holds a usable object from the start. The task list's column set is built lazily
' the first time it is requested.
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library
Imports XMLPDMGateDotNet

Public Class OptionsConfigManagement(Of T As {EPDMGateway_GeneralOptions, New})
    Inherits LoadSaveConverter(Of T)

    Sub New()
        ' Creating T here means Configuration is not Nothing after construction. The property is
        ' typed as the base class, so its setter accepts any EPDMGateway_GeneralOptions or
        ' Nothing, not only a T.
        _cdConfiguration = New T
    End Sub

    ''' <summary>
    ''' Define user configuration.
    ''' </summary>
    Property Configuration() As EPDMGateway_GeneralOptions
        Get
            Return _cdConfiguration
        End Get
        Set(ByVal Value As EPDMGateway_GeneralOptions)
            _cdConfiguration = Value
        End Set
    End Property

End Class


<Serializable()> _
Public Class ListMenu
    Public Property NameContextMenu As String ' Name of contextmenu
    Public Property CheckMenu As Boolean
    Public Property AllowDelete As Boolean
End Class

<Serializable()> _
Public Class ColunmInfo
    Public Property Name As String
    Public Property Value As String
    Public Property Tag As String
    Public Property Size As Integer
End Class

<Serializable()> _
Public Class EPDMGateway_GeneralOptions
    Public General_CreateLog As Boolean
    Public General_Pathlog As String
    Public General_DayLogKeep As Integer
    Public General_SQLName As String
    Public General_SQLPassword As String
    Public General_Language As String


    Public TaskList_ContextMenu As ListMenu
    Public Task_ListCustomizeColunm As List(Of ColunmInfo)

    ''' <summary>
    ''' On the first call, when the field is Nothing, this builds five default columns tagged
    ''' IDColunmName through IDColunmAddVersion with widths 150, 100, 50, 75 and 0. Later calls
    ''' return that same list instance, so caller edits persist and a loaded list is never
    ''' overwritten.
    ''' </summary>
    Friend Function GetTask_ListCustomizeColunm() As List(Of ColunmInfo)


        If (Task_ListCustomizeColunm Is Nothing) Then
            Task_ListCustomizeColunm = New List(Of ColunmInfo)
            Task_ListCustomizeColunm.Add(New ColunmInfo With {.Name = "", .Value = "", .Size = 150, .Tag = "IDColunmName"})
            Task_ListCustomizeColunm.Add(New ColunmInfo With {.Name = "", .Value = "", .Size = 100, .Tag = "IDColunmPath"})
            Task_ListCustomizeColunm.Add(New ColunmInfo With {.Name = "", .Value = "", .Size = 50, .Tag = "IDColunmUser"})
            Task_ListCustomizeColunm.Add(New ColunmInfo With {.Name = "", .Value = "", .Size = 75, .Tag = "IDColunmAddDate"})
            Task_ListCustomizeColunm.Add(New ColunmInfo With {.Name = "", .Value = "", .Size = 0, .Tag = "IDColunmAddVersion"})
        End If

        Return Task_ListCustomizeColunm
    End Function

End Class
