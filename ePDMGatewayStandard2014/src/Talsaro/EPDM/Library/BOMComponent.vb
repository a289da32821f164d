Imports System.Text.RegularExpressions
Imports System.Xml
Imports EPDM.Interop.epdm
Imports ePDMGatewayStandard2014.Talsaro.Library

Namespace Talsaro.EPDM.Library
    ''' <summary>
    ''' One line of a BOM: the child BOM (file, configuration, properties and its own lines), the
    ''' quantity, the rank in the numbered structure ("001/004") and the kind of link. The child's
    ''' component properties are in _Bom.biBomHeader (glCompProperties for XML and CSV,
    ''' glListPropertiesCOMP for the Clipper lines). The writers follow BOM's: ToXML gives a
    ''' BOM_ITEM node, ToCSV a "parent;child;values;" line, ToASCII a Clipper "LIEN" line.
    ''' </summary>
    Public Class BOMComponent

        ''' <summary>
        ''' No is a link of the computed BOM; the others come from the vault references.
        ''' </summary>
        Public Enum enmtypelink
            No
            link
            Reference
            Suppress
            Exclude
        End Enum

        Public _Bom As BOM
        ''' <summary>
        ''' Quantity as given (a reference count or a computed quantity); callers add with CInt.
        ''' </summary>
        Public _iQuantity As String
        Public _sRank As String
        Private _stPath As String

        Public Property Typelink As enmtypelink = enmtypelink.No
        ''' <summary>
        ''' Set when the Clipper numbering checks the parts: a line without a rank is then not a
        ''' numbered part and is left out of the Clipper lines.
        ''' </summary>
        Public Property CheckPieceClipper As Boolean

        Public Sub New(ByVal v_riedmVault As IEdmVault11, ByVal v_Bom As BOM, ByVal v_Quantity As String, ByVal v_ePDMGatewayStandard As Standard, Optional ByVal v_stPath As String = "")
            Me.New(v_riedmVault, v_Bom, v_Quantity, "", v_ePDMGatewayStandard, v_stPath)
        End Sub

        Public Sub New(ByVal v_riedmVault As IEdmVault11, ByVal v_Bom As BOM, ByVal v_Quantity As String, ByVal v_sRank As String, ByVal v_ePDMGatewayStandard As Standard, ByVal v_stPath As String)
            _Bom = v_Bom
            _iQuantity = v_Quantity
            _sRank = v_sRank
            _stPath = If(v_stPath, "")
        End Sub

        Public ReadOnly Property Epdmfile As IEdmFile5
            Get
                Return _Bom.Epdmfile
            End Get
        End Property

        ''' <summary>
        ''' The article a line stands for: file name without extension and configuration, such as
        ''' "Screw M6(Default)". Two lines with the same reference are the same article.
        ''' </summary>
        Public ReadOnly Property ReferenceArticle As String
            Get
                Dim stName As String = If(_Bom.Epdmfile IsNot Nothing, _Bom.Epdmfile.Name, _stPath)
                Return IO.Path.GetFileNameWithoutExtension(stName) & "(" & _Bom.Configuration & ")"
            End Get
        End Property

        Public Function Dispose() As Boolean
            Try
                If _Bom IsNot Nothing Then _Bom.Dispose()
                _Bom = Nothing
            Catch ex As Exception
            End Try
            Return True
        End Function

        ''' <summary>
        ''' Identifier of the child: the article template resolved on the child's file, the cut
        ''' folder name for a weldment line, the file name for a line outside the vault.
        ''' </summary>
        Private Function GetIdent(ByVal v_ssTemplate As String, ByVal blConfig As Boolean) As String
            If _Bom.IsWeldment Then
                Return If(blConfig, _Bom.Configuration, _Bom.NameCutFolder)
            ElseIf _Bom.FileConverter IsNot Nothing Then
                Return Regex.Replace(v_ssTemplate, "[|]{1}([^|]*)[|]{1}", AddressOf _Bom.FileConverter.matchEvaluatorFunction)
            Else
                Return If(blConfig, _Bom.Configuration, IO.Path.GetFileNameWithoutExtension(_stPath))
            End If
        End Function

        ''' <summary>
        ''' LINKTYPE is "BOM" for a link of the computed BOM and "Link" for any other vault link.
        ''' </summary>
        Private ReadOnly Property LinkType As String
            Get
                Return If(Typelink = enmtypelink.No, "BOM", "Link")
            End Get
        End Property

        ''' <summary>
        ''' BOM_ITEM with the file name, configuration, quantity and rank as attributes, then FIELD
        ''' children Name, CONFIG, LINKTYPE and the component properties. In multi-level mode the
        ''' child's own lines follow in a BOM_ITEMS_LIST.
        ''' </summary>
        Public Function ToXML(ByVal v_MultiLevelMode As Boolean, ByVal v_ssArticleIdent As String, ByVal v_ssArticleConfigIdent As String, ByRef r_alxmlXMLMgt As XmlManagement) As XmlNode
            Dim ItemNode As XmlNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "BOM_ITEM", "")
            Dim stFileName As String = If(_Bom.Epdmfile IsNot Nothing, _Bom.Epdmfile.Name, IO.Path.GetFileName(_stPath))
            r_alxmlXMLMgt.SetAttributeValue(ItemNode, "", "name", stFileName)
            r_alxmlXMLMgt.SetAttributeValue(ItemNode, "", "Class", _Bom.ClassName)
            r_alxmlXMLMgt.SetAttributeValue(ItemNode, "", "Configuration", _Bom.Configuration)
            r_alxmlXMLMgt.SetAttributeValue(ItemNode, "", "Quantity", _iQuantity)
            If _sRank <> "" Then r_alxmlXMLMgt.SetAttributeValue(ItemNode, "", "Rank", _sRank)

            AddField(r_alxmlXMLMgt, ItemNode, "Name", Me.GetIdent(v_ssArticleIdent, False), "char")
            AddField(r_alxmlXMLMgt, ItemNode, "CONFIG", Me.GetIdent(v_ssArticleConfigIdent, True), "char")
            AddField(r_alxmlXMLMgt, ItemNode, "LINKTYPE", Me.LinkType, "char")
            If _Bom.biBomHeader IsNot Nothing Then
                For Each oAttribut As Attribut In _Bom.biBomHeader.glCompProperties
                    AddField(r_alxmlXMLMgt, ItemNode, oAttribut.ErpProperty, oAttribut.EpdmProperty, oAttribut.Format)
                Next
            End If

            If v_MultiLevelMode AndAlso _Bom.glItemList IsNot Nothing AndAlso _Bom.glItemList.Count <> 0 Then
                Dim ItemsListNode As XmlNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "BOM_ITEMS_LIST", "")
                ItemNode.AppendChild(ItemsListNode)
                For Each oChild As BOMComponent In _Bom.glItemList
                    ItemsListNode.AppendChild(oChild.ToXML(True, v_ssArticleIdent, v_ssArticleConfigIdent, r_alxmlXMLMgt))
                Next
            End If
            Return ItemNode
        End Function

        Private Shared Sub AddField(ByVal r_alxmlXMLMgt As XmlManagement, ByVal ParentNode As XmlNode, ByVal stName As String, ByVal stValue As String, ByVal stType As String)
            Dim FieldNode As XmlNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "FIELD", "")
            r_alxmlXMLMgt.SetAttributeValue(FieldNode, "", "name", stName)
            r_alxmlXMLMgt.SetAttributeValue(FieldNode, "", "value", stValue)
            r_alxmlXMLMgt.SetAttributeValue(FieldNode, "", "type", stType)
            ParentNode.AppendChild(FieldNode)
        End Sub

        ''' <summary>
        ''' "parent;child;" then each component property followed by the separator, under BOM's
        ''' "Composé ; Composant ;" header. In multi-level mode the child's lines follow, with the
        ''' child as parent.
        ''' </summary>
        Public Function ToCSV(ByVal v_biIdent As String, ByVal v_ssArticleIdent As String, ByVal v_MultiLevelMode As Boolean, ByVal stSeparateur As String) As String
            Dim stIdent As String = Me.GetIdent(v_ssArticleIdent, False)
            Dim strResult As String = v_biIdent & stSeparateur & stIdent & stSeparateur
            If _Bom.biBomHeader IsNot Nothing Then
                For Each oAttribut As Attribut In _Bom.biBomHeader.glCompProperties
                    strResult &= oAttribut.EpdmProperty & stSeparateur
                Next
            End If
            If v_MultiLevelMode AndAlso _Bom.glItemList IsNot Nothing Then
                For Each oChild As BOMComponent In _Bom.glItemList
                    strResult &= Environment.NewLine & oChild.ToCSV(stIdent, v_ssArticleIdent, True, stSeparateur)
                Next
            End If
            Return strResult
        End Function

        ''' <summary>
        ''' Clipper line "LIEN;parent;child;quantity;" then each component property followed by the
        ''' separator; in multi-level mode the rank follows the child, and a child assembly not yet
        ''' written follows with its own PIECE block (stFistName holds the assemblies written).
        ''' With CheckPieceClipper, a line without a rank gives "".
        ''' </summary>
        Public Function ToASCII(ByVal v_biIdent As String, ByVal v_ssArticleIdent As String, ByVal v_MultiLevelMode As Boolean, ByVal stSeparateur As String, ByRef stFistName As List(Of String)) As String
            If CheckPieceClipper AndAlso _sRank = "" Then Return ""
            Dim strResult As String = "LIEN" & stSeparateur & v_biIdent & stSeparateur & Me.GetIdent(v_ssArticleIdent, False) & stSeparateur
            If v_MultiLevelMode Then strResult &= _sRank & stSeparateur
            strResult &= _iQuantity & stSeparateur
            If _Bom.biBomHeader IsNot Nothing Then
                For Each oAttribut As Attribut In _Bom.biBomHeader.glListPropertiesCOMP
                    strResult &= oAttribut.EpdmProperty & stSeparateur
                Next
            End If
            If v_MultiLevelMode AndAlso _Bom.FileConverter IsNot Nothing AndAlso _Bom.glItemList IsNot Nothing AndAlso _Bom.glItemList.Count <> 0 Then
                Dim stChild As String = _Bom.ToCSVClipper(_Bom.FileConverter, True, v_ssArticleIdent, Nothing, False, stSeparateur, stFistName).TrimEnd(ControlChars.Cr, ControlChars.Lf)
                If stChild <> "" Then strResult &= Environment.NewLine & stChild
            End If
            Return strResult
        End Function

    End Class
End Namespace
