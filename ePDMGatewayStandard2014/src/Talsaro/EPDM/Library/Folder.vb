Imports System.Xml
Imports EPDM.Interop.epdm
Imports ePDMGatewayStandard2014.Talsaro.Library

Namespace Talsaro.EPDM.Library
    ''' <summary>
    ''' A vault folder exported beside the articles: its class and exported properties (filled
    ''' through ofolderConverter), written by ToXML as a FOLDER node. IsExport marks a folder
    ''' already written.
    ''' </summary>
    Public Class Folder
        Private _iedmFolder As IEdmFolder5
        Private _riedmVault As IEdmVault11

        Public Property IsExport As Boolean
        Public Property ClassName As String = ""
        Public Property Properties As New List(Of Attribut)
        Public ofolderConverter As FieldConverter2

        Public Sub New(ByVal v_riedmVault As IEdmVault11, ByVal v_iedmFolder As IEdmFolder5, ByVal v_ePDMGatewayStandard As Standard)
            _riedmVault = v_riedmVault
            _iedmFolder = v_iedmFolder
            ofolderConverter = New FieldConverter2(v_iedmFolder, v_ePDMGatewayStandard)
        End Sub

        Public ReadOnly Property FolderID As Integer
            Get
                Return _iedmFolder.ID
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return _iedmFolder.Name
            End Get
        End Property

        ''' <summary>
        ''' Local path of the folder.
        ''' </summary>
        Public ReadOnly Property FullPath As String
            Get
                Return _iedmFolder.LocalPath
            End Get
        End Property

        ''' <summary>
        ''' Path from the vault root, as in the articles' FOLDER node: "C:\Vault\Parts" under
        ''' "C:\Vault" gives "\Parts".
        ''' </summary>
        Public ReadOnly Property Path As String
            Get
                Return _iedmFolder.LocalPath.Replace(_riedmVault.RootFolder.LocalPath, "")
            End Get
        End Property

        ''' <summary>
        ''' FOLDER node with Name (the path from the root), ID and Class ("*" is written empty),
        ''' and one FIELD per exported property. The node is created on r_alxmlXMLMgt's document
        ''' and not attached.
        ''' </summary>
        Public Function ToXML(ByVal r_alxmlXMLMgt As XmlManagement) As XmlNode
            Dim FolderNode As XmlNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "FOLDER", "")
            r_alxmlXMLMgt.SetAttributeValue(FolderNode, "", "Name", Me.Path)
            r_alxmlXMLMgt.SetAttributeValue(FolderNode, "", "ID", Me.FolderID.ToString)
            r_alxmlXMLMgt.SetAttributeValue(FolderNode, "", "Class", If(Me.ClassName = "*", "", Me.ClassName))
            For Each oAttribut As Attribut In Me.Properties
                Dim FieldNode As XmlNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "FIELD", "")
                r_alxmlXMLMgt.SetAttributeValue(FieldNode, "", "name", oAttribut.ErpProperty)
                r_alxmlXMLMgt.SetAttributeValue(FieldNode, "", "value", oAttribut.EpdmProperty)
                r_alxmlXMLMgt.SetAttributeValue(FieldNode, "", "type", oAttribut.Format)
                FolderNode.AppendChild(FieldNode)
            Next
            Return FolderNode
        End Function
    End Class
End Namespace
