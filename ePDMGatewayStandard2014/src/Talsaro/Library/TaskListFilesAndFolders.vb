Namespace Talsaro.Library

    ''' <summary>
    ''' A document-publication list: the files a user put on it, stored as one configuration string
    ''' in the vault dictionary "PDM_Gateway_List" (clPDM Load/Add/Delete...ListDocPublication).
    ''' Stored lists are read back by type and field name, so neither may be renamed.
    ''' </summary>
    <Serializable()>
    Public Class TaskListFilesAndFolders

        ''' <summary>
        ''' Nothing until the first file is added.
        ''' </summary>
        Public DocPublication_ListFile As List(Of FileList)

        ''' <summary>
        ''' One vault file on the list, at one version. The IDs are kept as text.
        ''' </summary>
        <Serializable()>
        Public Class FileList
            Public name As String
            Public EpdmFileID As String
            Public ParentFolderID As String
            Public version As Integer
            Public userName As String
            Public localPath As String

            Public Sub New(ByVal name As String, ByVal EpdmFileID As String, ByVal ParentFolderID As String, ByVal version As Integer, ByVal userName As String, ByVal localPath As String)
                Me.name = name
                Me.EpdmFileID = EpdmFileID
                Me.ParentFolderID = ParentFolderID
                Me.version = version
                Me.userName = userName
                Me.localPath = localPath
            End Sub
        End Class

    End Class

    ''' <summary>
    ''' Loads and saves a list (T) as a configuration string, like the add-in's configuration
    ''' managers.
    ''' </summary>
    Public Class ListFilesAndFolders_SaveLoadOptions(Of T As {Class, New})
        Inherits Talsaro.EPDM.Library.LoadSaveConverter(Of T)

        Sub New()
            _cdConfiguration = New T
        End Sub

        Property Configuration() As T
            Get
                Return _cdConfiguration
            End Get
            Set(ByVal Value As T)
                _cdConfiguration = Value
            End Set
        End Property

    End Class

End Namespace
