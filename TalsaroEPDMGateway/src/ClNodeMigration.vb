''' <summary>
''' Bundles an article XML node and a BOM XML node with a class name and a file name, all set once
''' in the constructor and exposed only through read-only properties. The nodes are held by
''' reference, so changes made to them elsewhere show through NodeArticle and NodeBOM.
''' </summary>
Friend Class ClNodeMigration

    Private stClass As String
    Public ReadOnly Property ClassName() As String
        Get
            Return stClass
        End Get
    End Property

    Private stNameFile As String
    Public ReadOnly Property FileName() As String
        Get
            Return stNameFile
        End Get
    End Property

    Private XmlNodeArticle As System.Xml.XmlNode
    Public ReadOnly Property NodeArticle() As System.Xml.XmlNode
        Get
            Return XmlNodeArticle
        End Get
    End Property

    Private XmlNodeBOM As System.Xml.XmlNode
    Public ReadOnly Property NodeBOM() As System.Xml.XmlNode
        Get
            Return XmlNodeBOM
        End Get
    End Property

    Public Sub New(_XmlNodeArticle As System.Xml.XmlNode, _XmlNodeBOM As System.Xml.XmlNode, _stClass As String, _stNameFile As String)
        XmlNodeArticle = _XmlNodeArticle
        XmlNodeBOM = _XmlNodeBOM
        stClass = _stClass
        stNameFile = _stNameFile
    End Sub

End Class
