Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System.Xml
Imports System.IO

Namespace Talsaro.Library
    ''' <summary>
    ''' Wraps one XmlDocument and a namespace manager built from its root element, and routes the
    ''' node reads and writes through XPath lookups. Most operations come in pairs. The overload
    ''' without a node argument runs against the loaded document and throws MemberAccessException
    ''' when none is loaded.
    ''' </summary>
    Public Class XmlManagement

#Region "Private Members"

        ''' <summary>
        ''' The single document that all parameterless overloads query. It is set by OpenFile,
        ''' OpenString or the four-argument constructor, and Close sets it to Nothing.
        ''' </summary>
        Private m_oxdDocument As XmlDocument = Nothing
        ''' <summary>
        ''' Prefix-to-URI map passed to every SelectSingleNode and SelectNodes call. It is filled
        ''' only from xmlns attributes on the root element, so namespaces declared deeper in the
        ''' document are not mapped.
        ''' </summary>
        Private m_oxnmNamespace As XmlNamespaceManager = Nothing


#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Holds "default" after loading a root that declares an unprefixed xmlns, and is empty
        ''' otherwise. OpenFile and OpenString reset it before scanning.
        ''' </summary>
        Private m_sDefaultNamespace As String = ""
        ''' <summary>
        ''' Gives the prefix callers must put before element names in XPath when the document has a
        ''' default namespace, because XPath has no unprefixed default. For example, root &lt;Order
        ''' xmlns="urn:a"&gt; yields "default:", so "/" + DefaultNamespace + "Order" becomes
        ''' "/default:Order". It returns "" when there is no default namespace, which leaves paths
        ''' unchanged.
        ''' </summary>
        Public ReadOnly Property DefaultNamespace() As String
            Get
                If (m_sDefaultNamespace.Length <= 0) Then
                    Return ""
                Else
                    Return m_sDefaultNamespace + ":"
                End If
            End Get
        End Property

        ''' <summary>
        ''' Serialises only the root element and its content, so the XML declaration and any
        ''' comments or processing instructions outside the root are left out. Returns Nothing when
        ''' there is no document or no root.
        ''' </summary>
        Public ReadOnly Property XmlNodesText() As String
            Get
                If (m_oxdDocument Is Nothing) Then
                    Return Nothing
                End If
                If (m_oxdDocument.DocumentElement Is Nothing) Then
                    Return Nothing
                End If
                Return m_oxdDocument.DocumentElement.OuterXml
            End Get
        End Property

        ''' <summary>
        ''' Exposes the live document, so edits made through it are seen by every later query on
        ''' this instance.
        ''' </summary>
        Public ReadOnly Property oXml() As XmlDocument
            Get
                Return m_oxdDocument
            End Get
        End Property

        ''' <summary>
        ''' The same manager this class uses for its own queries, so callers running SelectNodes
        ''' directly on oXml can use the mapped prefixes.
        ''' </summary>
        Public ReadOnly Property oNameSpace() As XmlNamespaceManager
            Get
                Return m_oxnmNamespace
            End Get
        End Property


#End Region

#Region "Public Methodes"

        ''' <summary>
        ''' An empty path or "." returns the start node itself, so callers can pass "" to mean
        ''' "here". Any other path is evaluated with the loaded prefixes and yields the first match
        ''' in document order, or Nothing when nothing matches.
        ''' </summary>
        Public Function FindNode(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String) As XmlNode
            FindNode = Nothing
            If (v_oxnNode Is Nothing) Then
                Throw New ArgumentNullException("", "v_oxnNode Is Null")
            End If
            If (v_sXPath Is Nothing) Then
                Throw New ArgumentNullException("", "v_sXPath Is Null")
            End If
            If (v_sXPath.Length <= 0 Or v_sXPath = ".") Then
                FindNode = v_oxnNode
            Else
                ' The path is relative to v_oxnNode, but a path starting with "/" still searches
                ' from the document root.
                FindNode = v_oxnNode.SelectSingleNode(v_sXPath, m_oxnmNamespace)
            End If
        End Function

        ''' <summary>
        ''' Starts at the document node, so a relative path such as "Order/Line" must begin with the
        ''' root element's name.
        ''' </summary>
        Public Function FindNode(ByVal v_sXPath As String) As XmlNode
            FindNode = Nothing
            If (m_oxdDocument Is Nothing) Then
                Throw New MemberAccessException("Invalide m_oxdDocument")
            End If
            FindNode = FindNode(m_oxdDocument, v_sXPath)
        End Function

        ''' <summary>
        ''' True when FindNode finds a match. An empty path or "." always counts as existing,
        ''' because FindNode then returns the start node.
        ''' </summary>
        Public Function NodeExists(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String) As Boolean
            If (v_oxnNode Is Nothing) Then
                Throw New ArgumentNullException("", "v_oxnNode Is Null")
            End If
            If (FindNode(v_oxnNode, v_sXPath) Is Nothing) Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Function NodeExists(ByVal v_sXPath As String) As Boolean
            If (m_oxdDocument Is Nothing) Then
                Throw New MemberAccessException("Invalide m_oxdDocument")
            End If
            NodeExists = NodeExists(m_oxdDocument, v_sXPath)
        End Function

        ''' <summary>
        ''' Returns every match in document order. A path that matches nothing gives an empty list
        ''' rather than an error.
        ''' </summary>
        Public Function FindNodes(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String) As XmlNodeList
            FindNodes = Nothing
            If (v_oxnNode Is Nothing) Then
                Throw New ArgumentNullException("", "v_oxnNode Is Null")
            End If
            If (v_sXPath Is Nothing) Then
                Throw New ArgumentNullException("", "v_sXPath Is Null")
            End If
            FindNodes = v_oxnNode.SelectNodes(v_sXPath, m_oxnmNamespace)
        End Function

        Public Function FindNodes(ByVal v_sXPath As String) As XmlNodeList
            FindNodes = Nothing
            If (m_oxdDocument Is Nothing) Then
                Throw New MemberAccessException("Invalide m_oxdDocument")
            End If
            FindNodes = FindNodes(m_oxdDocument, v_sXPath)
        End Function

        ''' <summary>
        ''' Discards the current document and namespace state before checking the new filename. An
        ''' empty or missing filename therefore leaves the instance with no document, and later
        ''' parameterless calls throw MemberAccessException.
        ''' </summary>
        Public Sub OpenFile(ByVal v_sFilename As String)
            If (Not m_oxdDocument Is Nothing) Then
                m_oxdDocument = Nothing
                m_oxnmNamespace = Nothing
            End If
            If (v_sFilename Is Nothing OrElse v_sFilename.Length <= 0) Then
                Throw New ArgumentNullException("", "v_sFilename Is Null or Empty")
            End If
            If (Not File.Exists(v_sFilename)) Then
                Throw New FileNotFoundException(String.Format("File ({0}) not found", v_sFilename))
            End If
            m_oxdDocument = New XmlDocument
            ' Load parses the whole file, and malformed XML raises XmlException from here.
            m_oxdDocument.Load(v_sFilename)

            m_sDefaultNamespace = ""
            ' Built on the document's NameTable, so the prefixes and URIs added here share the
            ' name table the parser filled.
            m_oxnmNamespace = New XmlNamespaceManager(m_oxdDocument.NameTable)
            ' Only the root element's attributes are scanned. Declarations on descendants need
            ' manual AddNamespace calls through oNameSpace.
            If Not m_oxdDocument.DocumentElement Is Nothing AndAlso Not m_oxdDocument.DocumentElement.Attributes Is Nothing AndAlso m_oxdDocument.DocumentElement.Attributes.Count > 0 Then
                Dim loxaAttribute As XmlAttribute = Nothing
                For Each loxaAttribute In m_oxdDocument.DocumentElement.Attributes
                    ' This test also matches the bare "xmlns" attribute, which the split below
                    ' treats as the default namespace.
                    If loxaAttribute.Name.StartsWith("xmlns") Then
                        ' Splits the attribute name. "xmlns:inv" gives ["xmlns","inv"] and maps
                        ' prefix "inv" to the attribute value. Bare "xmlns" gives a single part
                        ' and is taken as the default namespace.
                        Dim lasSplit() As String = loxaAttribute.Name.Split(":"c)
                        Dim lsPrefix As String = Nothing
                        Dim lsURI As String = Nothing
                        If lasSplit.Length > 1 Then
                            lsPrefix = lasSplit(1)
                            lsURI = loxaAttribute.Value
                            m_oxnmNamespace.AddNamespace(lsPrefix, lsURI)
                        Else
                            ' XPath cannot address an unprefixed default namespace, so the default
                            ' URI is registered under the prefix "default", which DefaultNamespace
                            ' hands back for building paths.
                            m_sDefaultNamespace = "default"
                            lsPrefix = "default"
                            lsURI = loxaAttribute.Value
                            m_oxnmNamespace.AddNamespace(lsPrefix, lsURI)
                        End If
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same reset and root-attribute namespace scan as OpenFile, but the XML is parsed from the
        ''' string itself. Nothing or an empty string throws before any parsing.
        ''' </summary>
        Public Sub OpenString(ByVal v_sXml As String)
            If (Not m_oxdDocument Is Nothing) Then
                m_oxdDocument = Nothing
                m_oxnmNamespace = Nothing
            End If
            If (v_sXml Is Nothing) OrElse (v_sXml.Length <= 0) Then
                Throw New ArgumentNullException("", "v_sFilename Is Null or Empty")
            End If
            m_oxdDocument = New XmlDocument
            m_oxdDocument.LoadXml(v_sXml)

            m_sDefaultNamespace = ""


            m_oxnmNamespace = New XmlNamespaceManager(m_oxdDocument.NameTable)
            If Not m_oxdDocument.DocumentElement Is Nothing AndAlso Not m_oxdDocument.DocumentElement.Attributes Is Nothing AndAlso m_oxdDocument.DocumentElement.Attributes.Count > 0 Then
                Dim loxaAttribute As XmlAttribute = Nothing
                For Each loxaAttribute In m_oxdDocument.DocumentElement.Attributes
                    If loxaAttribute.Name.StartsWith("xmlns") Then
                        Dim lasSplit() As String = loxaAttribute.Name.Split(":"c)
                        Dim lsPrefix As String = Nothing
                        Dim lsURI As String = Nothing
                        If lasSplit.Length > 1 Then
                            lsPrefix = lasSplit(1)
                            lsURI = loxaAttribute.Value
                            m_oxnmNamespace.AddNamespace(lsPrefix, lsURI)
                        Else
                            m_sDefaultNamespace = "default"
                            lsPrefix = "default"
                            lsURI = loxaAttribute.Value
                            m_oxnmNamespace.AddNamespace(lsPrefix, lsURI)
                        End If
                    End If
                Next
            End If
        End Sub


        ''' <summary>
        ''' Finds the node at the path and returns the data of its first processing-instruction
        ''' child. For example, &lt;?route fast?&gt; under the node yields "fast". Returns Nothing
        ''' when the node is missing, has no children or has no such child.
        ''' </summary>
        Public Function GetNodeProcessingInstruction(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String) As String
            Dim loxnNode As XmlNode
            Dim lsXml As String = Nothing
            GetNodeProcessingInstruction = Nothing
            If (v_oxnNode Is Nothing) Then
                Throw New ArgumentNullException("", "v_oxnNode Is Null")
            End If
            If (v_sXPath Is Nothing) Then
                Throw New ArgumentNullException("", "v_sXPath Is Null")
            End If
            loxnNode = FindNode(v_oxnNode, v_sXPath)
            If (Not loxnNode Is Nothing) Then
                If (loxnNode.HasChildNodes) Then
                    For Each loxnChildNode As XmlNode In loxnNode.ChildNodes
                        If (loxnChildNode.NodeType = XmlNodeType.ProcessingInstruction) Then
                            lsXml = loxnChildNode.Value
                            Exit For
                        End If
                    Next
                    loxnNode = Nothing
                End If
            End If
            GetNodeProcessingInstruction = lsXml
        End Function

        Public Function GetNodeProcessingInstruction(ByVal v_sXPath As String) As String
            GetNodeProcessingInstruction = Nothing
            If (m_oxdDocument Is Nothing) Then
                Throw New MemberAccessException("Invalide m_oxdDocument")
            End If
            GetNodeProcessingInstruction = GetNodeProcessingInstruction(m_oxdDocument, v_sXPath)
        End Function


        ''' <summary>
        ''' Returns the default when no document is loaded, when the lookup returns Nothing, or when
        ''' it throws for any reason, such as a null path.
        ''' </summary>
        Public Function GetNodeProcessingInstruction(ByVal v_sXPath As String, ByVal v_ssDefaultValue As String) As String
            Dim lsProcessingInstruction As String
            Try
                If (m_oxdDocument Is Nothing) Then
                    Return v_ssDefaultValue
                End If
                lsProcessingInstruction = GetNodeProcessingInstruction(m_oxdDocument, v_sXPath)
                If (lsProcessingInstruction Is Nothing) Then
                    lsProcessingInstruction = v_ssDefaultValue
                End If
            Catch ex As Exception
                lsProcessingInstruction = v_ssDefaultValue
            End Try
            Return lsProcessingInstruction
        End Function

        ''' <summary>
        ''' Reads the first text child of the found node. A missing node returns Nothing. A node
        ''' with children but no text child, for example only CDATA or elements, throws
        ''' ApplicationException. A childless node returns "" or Nothing, depending on its markup.
        ''' </summary>
        Public Function GetNodeValue(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String) As String
            Dim loxnNode As XmlNode
            Dim lsValue As String = Nothing
            GetNodeValue = Nothing
            If (v_oxnNode Is Nothing) Then
                Throw New ArgumentNullException("", "v_oxnNode Is Null")
            End If
            If (v_sXPath Is Nothing) Then
                Throw New ArgumentNullException("", "v_sXPath Is Null")
            End If
            loxnNode = FindNode(v_oxnNode, v_sXPath)
            If (Not loxnNode Is Nothing) Then
                If (Not loxnNode.HasChildNodes) Then
                    ' Childless nodes are split by their markup. <Qty></Qty> has InnerText "" but
                    ' its OuterXml ends in "></Qty>", so it returns "". <Qty/> ends with "/>",
                    ' skips this return and falls through with lsValue still Nothing.
                    If Not (loxnNode.InnerText = "" And loxnNode.OuterXml.EndsWith("/>")) Then
                        Return ""
                    End If

                Else
                    ' Only XmlNodeType.Text counts, so CDATA and whitespace children are passed
                    ' over. For mixed content such as <a>x<b/>y</a>, only "x" is returned.
                    For Each loxnChildNode As XmlNode In loxnNode.ChildNodes
                        If (loxnChildNode.NodeType = XmlNodeType.Text) Then
                            lsValue = loxnChildNode.Value
                            Exit For
                        End If
                    Next
                    loxnNode = Nothing
                    If (lsValue Is Nothing) Then
                        Throw New ApplicationException(String.Format("Node Value Not Found With XPath {0}", v_sXPath))
                    End If
                End If

            End If
            Return lsValue
        End Function

        Public Function GetNodeValue(ByVal v_sXPath As String) As String
            GetNodeValue = Nothing
            If (m_oxdDocument Is Nothing) Then
                Throw New MemberAccessException("Invalide m_oxdDocument")
            End If
            GetNodeValue = GetNodeValue(m_oxdDocument, v_sXPath)
        End Function


        ''' <summary>
        ''' Falls back to the default both when GetNodeValue returns Nothing (a missing node or
        ''' &lt;Qty/&gt;) and when it throws. Callers therefore cannot tell an absent node from an
        ''' unreadable one.
        ''' </summary>
        Public Function GetNodeValue(ByVal v_sXPath As String, ByVal v_ssDefaultValue As String) As String
            Dim lsValue As String
            Try
                If (m_oxdDocument Is Nothing) Then
                    Return v_ssDefaultValue
                End If
                lsValue = GetNodeValue(m_oxdDocument, v_sXPath)
                If (lsValue Is Nothing) Then
                    lsValue = v_ssDefaultValue
                End If
            Catch ex As Exception
                lsValue = v_ssDefaultValue
            End Try
            Return lsValue
        End Function

        ''' <summary>
        ''' Still requires a loaded document even though the lookup starts at v_oxnNode. With no
        ''' document loaded, the default is returned without looking at the node at all.
        ''' </summary>
        Public Function GetNodeValue(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String, ByVal v_ssDefaultValue As String) As String
            Dim lsValue As String
            Try
                If (m_oxdDocument Is Nothing) Then
                    Return v_ssDefaultValue
                End If
                lsValue = GetNodeValue(v_oxnNode, v_sXPath)
                If (lsValue Is Nothing) Then
                    lsValue = v_ssDefaultValue
                End If
            Catch ex As Exception
                lsValue = v_ssDefaultValue
            End Try
            Return lsValue
        End Function

        ''' <summary>
        ''' Writes v_sValue into the first text child of the found node, or appends a new text node
        ''' when there is none. For example, &lt;Qty/&gt; becomes &lt;Qty&gt;5&lt;/Qty&gt;, and
        ''' &lt;a&gt;x&lt;b/&gt;y&lt;/a&gt; becomes &lt;a&gt;5&lt;b/&gt;y&lt;/a&gt;. A node holding
        ''' only CDATA gets an extra text node beside it.
        ''' </summary>
        Public Sub SetNodeValue(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String, ByVal v_sValue As String)
            Dim loxnNode As XmlNode
            Dim loxnChildNode As XmlNode
            Dim lbOK As Boolean = False
            If (v_oxnNode Is Nothing) Then
                Throw New ArgumentNullException("", "v_oxnNode Is Null")
            End If
            If (v_sXPath Is Nothing) Then
                Throw New ArgumentNullException("", "v_sXPath Is Null")
            End If
            If (v_sValue Is Nothing) Then
                Throw New ArgumentNullException("", "v_sValue Is Null")
            End If
            loxnNode = FindNode(v_oxnNode, v_sXPath)
            If (loxnNode Is Nothing) Then
                ' Unlike GetNodeValue, a missing node is an error here. The node must exist first,
                ' for example by creating it with AddNode.
                Throw New ApplicationException("Node not Found")
            End If
            If (loxnNode.HasChildNodes) Then
                For Each loxnChildNode In loxnNode.ChildNodes
                    If (loxnChildNode.NodeType = XmlNodeType.Text) Then
                        loxnChildNode.Value = v_sValue
                        lbOK = True
                        Exit For
                    End If
                Next
            End If
            If (Not lbOK) Then
                ' The document node itself has no OwnerDocument, so a path of "" or "." from the
                ' document reaches this exception instead of adding text.
                If (loxnNode.OwnerDocument Is Nothing) Then
                    Throw New ApplicationException("OwnerDocument not found")
                End If
                ' Created from the node's own document because AppendChild rejects nodes that
                ' belong to another document.
                loxnChildNode = loxnNode.OwnerDocument.CreateNode(XmlNodeType.Text, "", "")
                loxnChildNode.Value = v_sValue
                loxnNode.AppendChild(loxnChildNode)
                loxnChildNode = Nothing
            End If
            loxnNode = Nothing
        End Sub

        Public Sub SetNodeValue(ByVal v_sXPath As String, ByVal v_sValue As String)
            If (m_oxdDocument Is Nothing) Then
                Throw New MemberAccessException("Invalide m_oxdDocument")
            End If
            SetNodeValue(m_oxdDocument, v_sXPath, v_sValue)
        End Sub

        ''' <summary>
        ''' Updates the named attribute on the found node, or creates it with no namespace when it
        ''' is absent. The lookup uses the qualified name and is case-sensitive, so "ns:id" matches
        ''' only an attribute written with that prefix.
        ''' </summary>
        Public Sub SetAttributeValue(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String, ByVal v_sAttributeName As String, ByVal v_sValue As String)
            Dim loxnNode As XmlNode
            Dim loxnAttribute As XmlAttribute
            Dim loxnNewAttribute As XmlNode
            If (v_oxnNode Is Nothing) Then
                Throw New ArgumentNullException("", "v_oxnNode Is Null")
            End If
            If (v_sXPath Is Nothing) Then
                Throw New ArgumentNullException("", "v_sXPath Is Null")
            End If
            If (v_sAttributeName Is Nothing OrElse v_sAttributeName.Length <= 0) Then
                Throw New ArgumentNullException("", "v_sAttributeName Is Null or Empty")
            End If
            If (v_sValue Is Nothing) Then
                Throw New ArgumentNullException("", "v_sValue Is Null")
            End If
            loxnNode = FindNode(v_oxnNode, v_sXPath)
            If (loxnNode Is Nothing) Then
                Throw New ApplicationException("Node not found")
            End If
            If (Not loxnNode.Attributes Is Nothing) Then
                loxnAttribute = loxnNode.Attributes(v_sAttributeName)
            Else
                loxnAttribute = Nothing
            End If
            If (loxnAttribute Is Nothing) Then
                ' A new attribute needs an owning document to be created from, so a node without
                ' one throws instead.
                If (loxnNode.OwnerDocument Is Nothing) Then
                    Throw New ApplicationException("OwnerDocument not found")
                End If
                loxnNewAttribute = loxnNode.OwnerDocument.CreateNode(XmlNodeType.Attribute, v_sAttributeName, "")
                loxnNewAttribute.Value = v_sValue
                loxnNode.Attributes.SetNamedItem(loxnNewAttribute)
            Else
                loxnAttribute.Value = v_sValue
            End If
        End Sub

        Public Sub SetAttributeValue(ByVal v_sXPath As String, ByVal v_sAttributeName As String, ByVal v_sValue As String)
            If (m_oxdDocument Is Nothing) Then
                Throw New MemberAccessException("Invalide m_oxdDocument")
            End If
            SetAttributeValue(m_oxdDocument, v_sXPath, v_sAttributeName, v_sValue)
        End Sub


        ''' <summary>
        ''' Shared core for the public attribute readers. Each failed step throws an
        ''' ApplicationException naming the path, and also the attribute for a missing attribute, so
        ''' the default-value overloads can turn any failure into their fallback.
        ''' </summary>
        Private Function GetAttributeValue(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String, ByVal v_sAttributeName As String, ByVal v_sbLog As Boolean) As String
            Dim loxnNode As XmlNode
            Dim loxnAttribute As XmlAttribute
            GetAttributeValue = Nothing
            If (v_oxnNode Is Nothing) Then
                Throw New ArgumentNullException("", "v_oxnNode Is Null")
            End If
            If (v_sXPath Is Nothing) Then
                Throw New ArgumentNullException("", "v_sXPath Is Null")
            End If
            If (v_sAttributeName Is Nothing OrElse v_sAttributeName.Length <= 0) Then
                Throw New ArgumentNullException("", "v_sAttributeName Is Null or Empty")
            End If
            loxnNode = FindNode(v_oxnNode, v_sXPath)
            If (loxnNode Is Nothing) Then
                Throw New ApplicationException(String.Format("FindNode Failed With XPath {0}", v_sXPath))
            End If
            If (loxnNode.Attributes Is Nothing) Then
                Throw New ApplicationException(String.Format("Attributes Not Found With XPath {0}", v_sXPath))
            End If
            ' An element with no attributes at all throws here with the same message as a node
            ' that cannot carry attributes.
            If (loxnNode.Attributes.Count <= 0) Then
                Throw New ApplicationException(String.Format("Attributes Not Found With XPath {0}", v_sXPath))
            End If
            ' Looked up by qualified name, case-sensitive.
            loxnAttribute = loxnNode.Attributes(v_sAttributeName)
            If (loxnAttribute Is Nothing) Then
                Throw New ApplicationException(String.Format("Attribute {1} Not Found With XPath {0}", v_sXPath, v_sAttributeName))
            End If
            GetAttributeValue = loxnAttribute.Value
        End Function

        Public Function GetAttributeValue(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String, ByVal v_sAttributeName As String) As String
            GetAttributeValue = GetAttributeValue(v_oxnNode, v_sXPath, v_sAttributeName, True)
        End Function

        Public Function GetAttributeValue(ByVal v_sXPath As String, ByVal v_sAttributeName As String) As String
            If (m_oxdDocument Is Nothing) Then
                Throw New MemberAccessException("Invalide m_oxdDocument")
            End If
            GetAttributeValue = GetAttributeValue(m_oxdDocument, v_sXPath, v_sAttributeName)
        End Function


        Public Function GetAttributeValue(ByVal v_sXPath As String, ByVal v_sAttributeName As String, ByVal v_ssDefaultValue As String) As String
            Dim lsAttributeValue As String
            Try
                If (m_oxdDocument Is Nothing) Then
                    Return v_ssDefaultValue
                End If
                lsAttributeValue = GetAttributeValue(m_oxdDocument, v_sXPath, v_sAttributeName, False)
                If (lsAttributeValue Is Nothing) Then
                    lsAttributeValue = v_ssDefaultValue
                End If
            Catch ex As Exception
                lsAttributeValue = v_ssDefaultValue
            End Try
            Return lsAttributeValue
        End Function


        Public Function GetAttributeValue(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String, ByVal v_sAttributeName As String, ByVal v_ssDefaultValue As String) As String
            Dim lsAttributeValue As String
            Try
                If (m_oxdDocument Is Nothing) Then
                    Return v_ssDefaultValue
                End If
                lsAttributeValue = GetAttributeValue(v_oxnNode, v_sXPath, v_sAttributeName, False)
                If (lsAttributeValue Is Nothing) Then
                    lsAttributeValue = v_ssDefaultValue
                End If
            Catch ex As Exception
                lsAttributeValue = v_ssDefaultValue
            End Try
            Return lsAttributeValue
        End Function

        ''' <summary>
        ''' Chooses the source by the name. Nothing returns Nothing, "" reads the node's text
        ''' through GetNodeValue, and any other name reads that attribute through the throwing
        ''' GetAttributeValue overload.
        ''' </summary>
        Public Function GetNodeAttributeValue(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String, ByVal v_sAttributeName As String) As String
            GetNodeAttributeValue = Nothing
            If (v_sAttributeName Is Nothing) Then
                Return Nothing
            ElseIf (v_sAttributeName Is Nothing OrElse v_sAttributeName.Length <= 0) Then
                Return GetNodeValue(v_oxnNode, v_sXPath)
            Else
                Return GetAttributeValue(v_oxnNode, v_sXPath, v_sAttributeName)
            End If
        End Function

        Public Function GetNodeAttributeValue(ByVal v_sXPath As String, ByVal v_sAttributeName As String) As String
            GetNodeAttributeValue = Nothing
            If (m_oxdDocument Is Nothing) Then
                Throw New MemberAccessException("Invalide m_oxdDocument")
            End If
            GetNodeAttributeValue = GetNodeAttributeValue(m_oxdDocument, v_sXPath, v_sAttributeName)
        End Function

        ''' <summary>
        ''' Creates an element named v_sNodeName in the parent's document and appends it as the last
        ''' child. It returns the appended node, so callers can continue with AddNode or
        ''' SetNodeValue using it as the start node.
        ''' </summary>
        Public Function AddNode(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String, ByVal v_sNodeName As String) As XmlNode
            Dim loxnParentNode As XmlNode
            Dim loxnNodeToAdd As XmlNode
            AddNode = Nothing
            loxnParentNode = FindNode(v_oxnNode, v_sXPath)
            If (loxnParentNode Is Nothing) Then
                Throw New ApplicationException(String.Format("FindNode Failed With XPath {0}", v_sXPath))
            End If
            ' The empty namespace URI puts the new element in no namespace, even under a root with
            ' a default namespace. It is serialised with xmlns="" there and will not match
            ' "default:" paths.
            loxnNodeToAdd = loxnParentNode.OwnerDocument.CreateNode(XmlNodeType.Element, v_sNodeName, "")
            AddNode = loxnParentNode.AppendChild(loxnNodeToAdd)
        End Function

        Public Function AddNode(ByVal v_sXPath As String, ByVal v_sNodeName As String) As XmlNode
            AddNode = Nothing
            If (m_oxdDocument Is Nothing) Then
                Throw New MemberAccessException("Invalide m_oxdDocument")
            End If
            AddNode = AddNode(m_oxdDocument, v_sXPath, v_sNodeName)
        End Function


        ''' <summary>
        ''' Deep-copies a node that may come from another document, such as the result of
        ''' ApplyXLSTtoNode, into the loaded document. The copy is appended under the node at the
        ''' path and returned, and the argument stays where it was.
        ''' </summary>
        Public Function ImportNode(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String) As XmlNode
            If (m_oxdDocument Is Nothing) Then
                Throw New MemberAccessException("Invalide m_oxdDocument")
            End If
            If (v_oxnNode Is Nothing) Then
                Throw New ArgumentNullException("", "v_oxnNode Is Null")
            End If
            ' Always resolved from the loaded document, so relative paths start at the document
            ' node.
            Dim loxnParentNode As XmlNode = FindNode(v_sXPath)
            If (loxnParentNode Is Nothing) Then
                Throw New ApplicationException(String.Format("FindNode Failed With XPath {0}", v_sXPath))
            End If
            Dim loxnNodeToAdd As XmlNode = m_oxdDocument.ImportNode(v_oxnNode, True)
            Return loxnParentNode.AppendChild(loxnNodeToAdd)
        End Function

        ''' <summary>
        ''' Appends the given node as it is. It must already belong to the parent's document or
        ''' AppendChild throws, which is what ImportNode avoids for foreign nodes. A node already in
        ''' the tree is moved, not copied.
        ''' </summary>
        Public Function AddNode(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String, ByVal v_sxxnXmlNode As XmlNode) As XmlNode
            Dim loxnParentNode As XmlNode
            AddNode = Nothing
            If (v_oxnNode Is Nothing) Then
                Throw New ArgumentNullException("", "v_oxnNode Is Null")
            End If
            loxnParentNode = FindNode(v_oxnNode, v_sXPath)
            If (loxnParentNode Is Nothing) Then
                Throw New ApplicationException(String.Format("FindNode Failed With XPath {0}", v_sXPath))
            End If
            AddNode = loxnParentNode.AppendChild(v_sxxnXmlNode)
        End Function

        Public Function AddNode(ByVal v_sXPath As String, ByVal v_sxxnXmlNode As XmlNode) As XmlNode
            AddNode = Nothing
            If (m_oxdDocument Is Nothing) Then
                Throw New MemberAccessException("Invalide m_oxdDocument")
            End If
            AddNode = AddNode(m_oxdDocument, v_sXPath, v_sxxnXmlNode)
        End Function

        ''' <summary>
        ''' Counts matches across the whole document. The -1 start value is returned only if
        ''' FindNodes gives Nothing, so a path that matches nothing yields 0.
        ''' </summary>
        Public Function GetNodesCount(ByVal v_sXpath As String) As Integer
            Dim loxlNodeList As XmlNodeList
            Dim liNodesCount As Integer = -1
            loxlNodeList = Nothing
            If (m_oxdDocument Is Nothing) Then
                Throw New MemberAccessException("Invalide m_oxdDocument")
            End If

            loxlNodeList = FindNodes(m_oxdDocument, v_sXpath)
            If Not loxlNodeList Is Nothing Then
                liNodesCount = loxlNodeList.Count
            End If
            loxlNodeList = Nothing

            GetNodesCount = liNodesCount
        End Function


        ''' <summary>
        ''' Drops the document and manager references without writing anything, so unsaved changes
        ''' are lost. DefaultNamespace keeps its last value.
        ''' </summary>
        Public Sub Close()
            If (Not m_oxdDocument Is Nothing) Then
                m_oxdDocument = Nothing
                m_oxnmNamespace = Nothing
            End If
        End Sub

#End Region

#Region "Constructor and Destructor"

        Public Sub New()
            m_oxdDocument = Nothing
            m_oxnmNamespace = Nothing
        End Sub

        ''' <summary>
        ''' Builds a new document holding an xml declaration and an empty root element. An empty
        ''' root name leaves no document, so later parameterless calls throw MemberAccessException.
        ''' The namespace manager stays Nothing here, so prefixed paths have no mappings.
        ''' </summary>
        Public Sub New(ByVal v_sRootName As String, ByVal v_sVersion As String, ByVal v_sEncoding As String, Optional ByVal v_ident As Boolean = True)
            Dim lProcessingInstruction As String = Nothing
            Dim loxnProcessingInstruction As XmlProcessingInstruction = Nothing
            Dim loxnRoot As XmlNode
            Dim loStringBuilder As System.Text.StringBuilder
            m_oxdDocument = Nothing
            m_oxnmNamespace = Nothing

            If v_sRootName Is Nothing OrElse v_sRootName.Length <= 0 Then
                Exit Sub
            End If
            m_oxdDocument = New XmlDocument
            ' Collects the declaration's data text, each part with a leading space. With version
            ' "" and encoding "UTF-8", it becomes " version='1.0' encoding='UTF-8'".
            loStringBuilder = New System.Text.StringBuilder("", 100)
            If v_sVersion Is Nothing OrElse v_sVersion.Length <= 0 Then
                loStringBuilder.Append(" version='1.0'")
            Else
                ' AppendFormat with no arguments appends the literal text " version='", so a
                ' version of "1.1" yields " version='1.1'".
                loStringBuilder.AppendFormat(" version='", New Object() {})
                loStringBuilder.Append(v_sVersion)
                loStringBuilder.Append("'")
            End If
            If v_sEncoding IsNot Nothing AndAlso v_sEncoding.Length > 0 Then
                loStringBuilder.Append(" encoding='")
                loStringBuilder.Append(v_sEncoding)
                loStringBuilder.Append("'")
            End If
            ' Indented saving is the default. Passing False sets PreserveWhitespace, which makes
            ' Save write the tree as built instead of indenting it.
            If Not v_ident Then
                m_oxdDocument.PreserveWhitespace = True
            End If

            lProcessingInstruction = loStringBuilder.ToString

            loxnProcessingInstruction = m_oxdDocument.CreateProcessingInstruction("xml", lProcessingInstruction)
            m_oxdDocument.AppendChild(loxnProcessingInstruction)

            ' The root is created with no namespace URI, so no default namespace is declared on
            ' documents built this way.
            loxnRoot = m_oxdDocument.CreateNode(XmlNodeType.Element, v_sRootName, "")
            m_oxdDocument.AppendChild(loxnRoot)
        End Sub

#End Region

#Region " Save "

        ''' <summary>
        ''' Sauvegarde le fichier XML dans le fichier dont le chemin est passé en argument
        ''' </summary>
        ''' <param name="v_sFilename">Chemin du fichier XML</param>
        ''' <remarks></remarks>
        Public Sub Save(ByVal v_sFilename As String)
            If (m_oxdDocument Is Nothing) Then
                Throw New MemberAccessException("Invalide m_oxdDocument")
            End If
            If (v_sFilename Is Nothing OrElse v_sFilename.Length <= 0) Then
                Throw New ArgumentNullException("", "v_sFilename Is Null")
            End If
            m_oxdDocument.Save(v_sFilename)
        End Sub


#End Region

#Region "SUB and FUNCTIONS to escape Xml"


        ''' <summary>
        ''' Escapes the four characters that matter in HTML text and double-quoted attributes.
        ''' "&amp;" is replaced first so entities made by later replacements are not escaped again.
        ''' For example, "a&lt;b" becomes "a&amp;lt;b", and an existing "&amp;lt;" becomes
        ''' "&amp;amp;lt;".
        ''' </summary>
        Public Function TextToHtml(ByVal v_ssValue As String) As String
            If (v_ssValue Is Nothing) Then
                Return Nothing
            End If
            If v_ssValue.Length <= 0 Then
                Return ""
            End If
            v_ssValue = v_ssValue.Replace("&", "&amp;")
            v_ssValue = v_ssValue.Replace("<", "&lt;")
            v_ssValue = v_ssValue.Replace(">", "&gt;")
            Return v_ssValue.Replace("""", "&quot;")
        End Function

        ''' <summary>
        ''' Same as TextToHtml plus the apostrophe, covering all five predefined XML entities, so
        ''' the result also fits single-quoted attributes.
        ''' </summary>
        Public Function TextToXml(ByVal v_ssValue As String) As String
            If (v_ssValue Is Nothing) Then
                Return Nothing
            End If
            If v_ssValue.Length <= 0 Then
                Return ""
            End If
            v_ssValue = v_ssValue.Replace("&", "&amp;")
            v_ssValue = v_ssValue.Replace("<", "&lt;")
            v_ssValue = v_ssValue.Replace(">", "&gt;")
            v_ssValue = v_ssValue.Replace("""", "&quot;")
            Return v_ssValue.Replace("'", "&apos;")
        End Function


        ''' <summary>
        ''' Reverses TextToXml and also turns "&amp;#160;" into a plain space. "&amp;amp;" is
        ''' decoded last, so "&amp;amp;lt;" yields the literal "&amp;lt;" rather than "&lt;". Other
        ''' named or numeric entities are left as they are.
        ''' </summary>
        Public Function XmlToText(ByVal v_ssValue As String) As String
            If (v_ssValue Is Nothing) Then
                Return Nothing
            End If
            If v_ssValue.Length <= 0 Then
                Return ""
            End If
            v_ssValue = v_ssValue.Replace("&#160;", " ")
            v_ssValue = v_ssValue.Replace("&apos;", "'")
            v_ssValue = v_ssValue.Replace("&quot;", """")
            v_ssValue = v_ssValue.Replace("&gt;", ">")
            v_ssValue = v_ssValue.Replace("&lt;", "<")
            Return v_ssValue.Replace("&amp;", "&")
        End Function


#End Region

        ''' <summary>
        ''' Runs an XSLT file over one node's subtree and returns the root element of the result,
        ''' which lives in a new, separate document. When the file does not exist, the input node is
        ''' returned unchanged. To place the result in the loaded document, use ImportNode rather
        ''' than AddNode.
        ''' </summary>
        Public Function ApplyXLSTtoNode(ByVal XLSTFilePath As String, ByVal sxmlArticleNode As XmlNode) As XmlNode

            Try

                If (IO.File.Exists(XLSTFilePath)) Then

                    'convert the XmlNode To an XmlReader.
                    Dim reader As XmlReader = sxmlArticleNode.CreateNavigator().ReadSubtree()
                    'position the reader on the first child
                    reader.MoveToContent()

                    Dim xmlNodeTransform As New System.Xml.Xsl.XslCompiledTransform()
                    Dim xmlSetting As New System.Xml.Xsl.XsltSettings
                    ' Enabling document() and embedded script, together with the URL resolver,
                    ' lets the stylesheet read other files through imports, includes and
                    ' document() calls, and run script code.
                    xmlSetting.EnableDocumentFunction = True
                    xmlSetting.EnableScript = True
                    xmlNodeTransform.Load(XLSTFilePath, xmlSetting, New XmlUrlResolver())

                    ' A plain StringWriter reports UTF-16, which XmlWriter would put into the
                    ' output declaration. This writer reports UTF-8 instead.
                    Dim xmlTransformerOutput As New StringWriterWithEncoding(System.Text.Encoding.UTF8)
                    ' If attribute contains like xmlns:ns="http://www.w3.org/2001/XMLSchema-instance", xlst will not find it,
                    ' but raises no exception.
                    xmlNodeTransform.Transform(reader, XmlWriter.Create(xmlTransformerOutput, xmlNodeTransform.OutputSettings))

                    Dim xmlDocResult As New XmlDocument()
                    ' The output is reparsed, so it must be well-formed XML with a single root
                    ' element, or LoadXml throws.
                    xmlDocResult.LoadXml(xmlTransformerOutput.ToString())
                    sxmlArticleNode = xmlDocResult.DocumentElement

                End If

            Catch ex As Exception

                Throw ex

            End Try

            Return sxmlArticleNode
        End Function

        ''' <summary>
        ''' Transforms the XML file at path stDoc with the stylesheet and overwrites that same file
        ''' with the result. It uses the same script and document() settings as ApplyXLSTtoNode, but
        ''' a missing stylesheet file throws instead of being skipped.
        ''' </summary>
        Public Sub ApplyXLSTtoDoc(ByVal XLSTFilePath As String, ByVal stDoc As String)

            Try

                Dim xslt As New System.Xml.Xsl.XslCompiledTransform()
                Dim xmlSetting As New System.Xml.Xsl.XsltSettings
                xmlSetting.EnableScript = True
                xmlSetting.EnableDocumentFunction = True

                Dim xmlNodeTransform As New System.Xml.Xsl.XslCompiledTransform()
                xmlNodeTransform.Load(XLSTFilePath, xmlSetting, New XmlUrlResolver())

                ' GetTempFileName creates an empty temporary file. The result is written there
                ' first, so a transform that fails leaves stDoc untouched.
                Dim stOutput As String = System.IO.Path.GetTempFileName

                Try
                    xmlNodeTransform.Transform(stDoc, stOutput)

                    System.IO.File.Copy(stOutput, stDoc, True)
                Finally
                    ' Runs whether or not the transform or the copy succeeded, so the temporary
                    ' file is removed either way.
                    System.IO.File.Delete(stOutput)
                End Try

            Catch ex As Exception
                Throw ex
            End Try

        End Sub


    End Class

    ''' <summary>
    ''' A StringWriter whose Encoding property reports the encoding given at construction. The text
    ''' is still held in memory as a string; only the encoding name an XmlWriter puts into the
    ''' declaration changes.
    ''' </summary>
    Public Class StringWriterWithEncoding
        Inherits StringWriter

        Private myEncoding As System.Text.Encoding

        Public Overrides ReadOnly Property Encoding As System.Text.Encoding
            Get
                Return myEncoding
            End Get
        End Property

        Public Sub New(ByVal encoding As System.Text.Encoding)
            myEncoding = encoding
        End Sub

    End Class

End Namespace
