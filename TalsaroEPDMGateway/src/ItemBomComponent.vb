''' <summary>
''' Holds one bill-of-materials component: its path name, configuration, quantity, the vault file
''' and folder objects it refers to, and a version reference. The constructor assigns every value
''' through its public property. Each property is a plain get and set with no checks, so Nothing
''' paths or zero and negative quantities are stored as given. Clone returns a shallow
''' MemberwiseClone. The copy's strings and numbers can be changed without touching the original,
''' but the copy shares the same file and folder interop objects with it.
''' </summary>
Friend Class ItemBomComponent

    Private _stPathname As String
    Private _stConfig As String
    Private _intQuantity As Integer
    Private _ioFile As Global.EPDM.Interop.epdm.IEdmFile5
    Private _ioFolder As Global.EPDM.Interop.epdm.IEdmFolder5
    Private _intVersionRef As Integer

    Public Property stPathname() As String
        Get
            Return _stPathname
        End Get
        Set(ByVal Value As String)
            _stPathname = Value
        End Set
    End Property

    Public Property stConfig() As String
        Get
            Return _stConfig
        End Get
        Set(ByVal Value As String)
            _stConfig = Value
        End Set
    End Property

    Public Property intQuantity() As Integer
        Get
            Return _intQuantity
        End Get
        Set(ByVal Value As Integer)
            _intQuantity = Value
        End Set
    End Property

    Public Property ioFile() As Global.EPDM.Interop.epdm.IEdmFile5
        Get
            Return _ioFile
        End Get
        Set(ByVal Value As Global.EPDM.Interop.epdm.IEdmFile5)
            _ioFile = Value
        End Set
    End Property

    Public Property ioFolder() As Global.EPDM.Interop.epdm.IEdmFolder5
        Get
            Return _ioFolder
        End Get
        Set(ByVal Value As Global.EPDM.Interop.epdm.IEdmFolder5)
            _ioFolder = Value
        End Set
    End Property

    Public Property intVersionRef() As Integer
        Get
            Return _intVersionRef
        End Get
        Set(ByVal Value As Integer)
            _intVersionRef = Value
        End Set
    End Property

    Sub New(ByVal _stName As String, ByVal _stConfig As String, ByVal _intQuantity As Integer, ByVal _ioFile As Global.EPDM.Interop.epdm.IEdmFile5, ByVal _ioFolderId As Global.EPDM.Interop.epdm.IEdmFolder5, ByVal _intVersionRef As Integer)
        stPathname = _stName
        stConfig = _stConfig
        intQuantity = _intQuantity
        ioFile = _ioFile
        ioFolder = _ioFolderId
        intVersionRef = _intVersionRef
    End Sub

    Public Function Clone() As ItemBomComponent
        Return CType(MemberwiseClone, ItemBomComponent)
    End Function

End Class
