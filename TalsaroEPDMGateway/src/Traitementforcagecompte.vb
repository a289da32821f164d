''' <summary>
''' Holds plain data for user accounts and their groups: users carries a user's identity fields and
''' an access level, and Groups carries a group's identifiers, a text right and a list of users. A
''' Groups instance starts with an empty list that callers fill with users objects. SetRight turns a
''' text flag into the users access level.
''' </summary>
Friend Class users : Implements ICloneable

    Public Property id() As String
        Get
            Return _id
        End Get
        Set(ByVal value As String)
            _id = value
        End Set
    End Property
    Dim _id As String

    Public Property externalid() As String
        Get
            Return _externalid
        End Get
        Set(ByVal value As String)
            _externalid = value
        End Set
    End Property
    Dim _externalid As String

    Public Property login() As String
        Get
            Return _login
        End Get
        Set(ByVal value As String)
            _login = value
        End Set
    End Property
    Dim _login As String

    Public Property firsname() As String
        Get
            Return _firsname
        End Get
        Set(ByVal value As String)
            _firsname = value
        End Set
    End Property
    Dim _firsname As String

    Public Property lastname() As String
        Get
            Return _lastname
        End Get
        Set(ByVal value As String)
            _lastname = value
        End Set
    End Property
    Dim _lastname As String

    Public Property email() As String
        Get
            Return _email
        End Get
        Set(ByVal value As String)
            _email = value
        End Set
    End Property
    Dim _email As String

    ''' <summary>
    ''' Read is 0, the enum's default, so a new users object has Read until Levelrights or SetRight
    ''' changes it.
    ''' </summary>
    Public Enum rights
        Read = 0
        ReadWrite = 1
    End Enum
    Public Property Levelrights() As rights
        Get
            Return _Levelrights
        End Get
        Set(ByVal value As rights)
            _Levelrights = value
        End Set
    End Property
    Dim _Levelrights As rights

    ''' <summary>
    ''' This property is write-only, so the text given cannot be read back; only the mapped
    ''' Levelrights is kept. For example, "R W" gives ReadWrite, while "RW" or "R  W" give Read.
    ''' </summary>
    Public WriteOnly Property SetRight() As String
        Set(ByVal value As String)
            ' Only exactly "R W" gives ReadWrite; any other value, including an empty string or
            ' Nothing, gives Read.
            If value <> "R W" Then
                Levelrights = rights.Read
            Else
                Levelrights = rights.ReadWrite
            End If
        End Set
    End Property

#Region "Autre"
    ''' <summary>
    ''' MemberwiseClone makes a shallow copy. Every field here is a String or an enum, so assigning
    ''' new values on the copy leaves the original unchanged.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Return Me.MemberwiseClone
    End Function
#End Region

End Class

Friend Class Groups

    Public Property id() As String
        Get
            Return _id
        End Get
        Set(ByVal value As String)
            _id = value
        End Set
    End Property
    Dim _id As String

    ''' <summary>
    ''' The getter returns the same list object that the group holds, so adding to it changes this
    ''' group. The setter can replace the list, including with Nothing.
    ''' </summary>
    Public Property users() As List(Of users)
        Get
            Return _users
        End Get
        Set(ByVal value As List(Of users))
            _users = value
        End Set
    End Property
    Dim _users As List(Of users)

    Public Property protocol_uri() As String
        Get
            Return _protocol_uri
        End Get
        Set(ByVal value As String)
            _protocol_uri = value
        End Set
    End Property
    Dim _protocol_uri As String

    Public Property name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property
    Dim _name As String

    ''' <summary>
    ''' This is free text and is not converted to users.rights anywhere in this class.
    ''' </summary>
    Public Property right() As String
        Get
            Return _right
        End Get
        Set(ByVal value As String)
            _right = value
        End Set
    End Property
    Dim _right As String

    Public Property entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            _entity = value
        End Set
    End Property
    Dim _entity As String

    ''' <summary>
    ''' The list is created here so that users.Add works on a new group without a null check.
    ''' </summary>
    Public Sub New()
        users = New List(Of users)
    End Sub
End Class
