' Wraps one XmlDocument with XPath lookups, reads and writes of element text, attributes and
' processing instructions, node insertion, saving, and string escaping helpers. A document comes
' from OpenFile, OpenString or the three-argument constructor. OpenFile and OpenString also
' register the root element's namespace declarations in a shared XmlNamespaceManager that every
' XPath query here passes along. Most operations have two overloads: one resolves its XPath
' relative to a given node, and a shorter one applies it to the loaded document and throws
' MemberAccessException when none is loaded. Overloads that take a default value catch every
' exception and return that default instead.
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports log4net

Public Class Xml
    ''' <summary>
    ''' Logger named after this class's full type name. Validation failures are logged at Error
    ''' level just before the matching exception is thrown, while the default-value overloads log a
    ''' missing document only at Info level.
    ''' </summary>
    Private ReadOnly gProgramTrace As log4net.ILog = log4net.LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName)

    ''' <summary>
    ''' The document that all document-level overloads work on. It is Nothing before any load, after
    ''' Close, after a new load's argument check fails, or when the constructor got no root name.
    ''' </summary>
    Private m_oxdDocument As XmlDocument = Nothing
    ''' <summary>
    ''' Prefix-to-URI map handed to every XPath query here. Only OpenFile and OpenString create it,
    ''' so a document built by the three-argument constructor is queried with Nothing here and has
    ''' no prefix mappings.
    ''' </summary>
    Private m_oxnmNamespace As XmlNamespaceManager = Nothing
    ''' <summary>
    ''' Either "" or "default". It becomes "default" when the root element declares an unprefixed
    ''' xmlns, whose URI is then registered under that prefix.
    ''' </summary>
    Private m_sDefaultNamespace As String = ""
    ''' <summary>
    ''' Returns the prefix ready to go in front of an XPath step, e.g. "default:" so a caller can
    ''' write DefaultNamespace &amp; "item", or "" when the root declares no default namespace.
    ''' XPath 1.0 has no default namespace, so elements in one can only be matched through such a
    ''' prefix.
    ''' </summary>
    Public ReadOnly Property DefaultNamespace() As String
        Get
            If m_sDefaultNamespace.Length <= 0 Then
                Return ""
            End If
            Return String.Format("{0}:", m_sDefaultNamespace)
        End Get
    End Property

    ''' <summary>
    ''' Serialized root element only, so the XML declaration and any processing instructions or
    ''' comments outside the root are not included. Nothing when no document is loaded or it has no
    ''' root element.
    ''' </summary>
    Public ReadOnly Property XmlNodesText() As String
        Get
            If m_oxdDocument Is Nothing Then
                Return Nothing
            End If
            If m_oxdDocument.DocumentElement Is Nothing Then
                Return Nothing
            End If
            Return m_oxdDocument.DocumentElement.OuterXml
        End Get
    End Property

    ''' <summary>
    ''' The live document, not a copy. Edits made through it are seen by every method here.
    ''' </summary>
    Public ReadOnly Property oXml() As System.Xml.XmlDocument
        Get
            Return m_oxdDocument
        End Get
    End Property

    ''' <summary>
    ''' The live namespace manager. It is Nothing until OpenFile or OpenString has run, and after
    ''' Close.
    ''' </summary>
    Public ReadOnly Property oNameSpace() As XmlNamespaceManager
        Get
            Return m_oxnmNamespace
        End Get
    End Property


    ''' <summary>
    ''' Resolves an XPath relative to v_oxnNode. An empty XPath or "." returns v_oxnNode itself
    ''' without running a query, which lets the getters and setters act on the context node
    ''' directly. Otherwise the first selected node is returned, or Nothing when nothing matches. A
    ''' syntactically invalid XPath throws from SelectSingleNode.
    ''' </summary>
    Public Function FindNode(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String) As XmlNode
        Dim oxnNode As System.Xml.XmlNode = Nothing
        If v_oxnNode Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Node (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                            Reflection.MethodBase.GetCurrentMethod.Name))

            ' Here and throughout, the parameter name given to ArgumentNullException is empty and
            ' the second argument becomes the message.
            Throw New ArgumentNullException("", "v_oxnNode Is Null")
        End If
        If v_sXPath Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid XPath (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                        Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New ArgumentNullException("", "v_sXPath Is Null")
        End If

        If v_sXPath.Length <= 0 Or v_sXPath = "." Then
            oxnNode = v_oxnNode
        Else
            oxnNode = v_oxnNode.SelectSingleNode(v_sXPath, m_oxnmNamespace)
        End If

        Return oxnNode
    End Function


    ''' <summary>
    ''' Queries from the document node, so both "/root/item" and "root/item" reach the same element.
    ''' </summary>
    Public Function FindNode(ByVal v_sXPath As String) As XmlNode
        Dim oxnNode As XmlNode = Nothing
        If m_oxdDocument Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Xml Document (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                        Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New MemberAccessException("Invalide m_oxdDocument")
        End If
        oxnNode = FindNode(m_oxdDocument, v_sXPath)
        Return oxnNode
    End Function

    ''' <summary>
    ''' True when FindNode selects a node. A null XPath still throws through FindNode rather than
    ''' returning False.
    ''' </summary>
    Public Function NodeExists(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String) As Boolean
        If v_oxnNode Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Node (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                            Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New ArgumentNullException("", "v_oxnNode Is Null")
        End If

        Dim oxnNode As XmlNode = FindNode(v_oxnNode, v_sXPath)

        If oxnNode Is Nothing Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' An empty XPath or "." yields True whenever a document is loaded, because FindNode then
    ''' returns the document node itself.
    ''' </summary>
    Public Function NodeExists(ByVal v_sXPath As String) As Boolean
        If m_oxdDocument Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Xml Document (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                        Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New MemberAccessException("Invalide m_oxdDocument")
        End If

        Return NodeExists(m_oxdDocument, v_sXPath)

    End Function

    ''' <summary>
    ''' Unlike FindNode, an empty XPath or "." is passed to SelectNodes as it is instead of standing
    ''' for the context node.
    ''' </summary>
    Public Function FindNodes(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String) As XmlNodeList
        Dim oxnNodeList As XmlNodeList = Nothing
        If v_oxnNode Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Node (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                            Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New ArgumentNullException("", "v_oxnNode Is Null")
        End If
        If v_sXPath Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid XPath (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                        Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New ArgumentNullException("", "v_sXPath Is Null")
        End If

        oxnNodeList = v_oxnNode.SelectNodes(v_sXPath, m_oxnmNamespace)

        Return oxnNodeList

    End Function

    Public Function FindNodes(ByVal v_sXPath As String) As XmlNodeList
        Dim oxnNodeList As XmlNodeList = Nothing
        If m_oxdDocument Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Xml Document (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                        Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New MemberAccessException("Invalide m_oxdDocument")
        End If
        oxnNodeList = FindNodes(m_oxdDocument, v_sXPath)
        Return oxnNodeList
    End Function

    ''' <summary>
    ''' Loads an XML file and rebuilds the namespace manager from the root element's xmlns
    ''' attributes. The previous document is dropped before the filename is checked, so a bad
    ''' filename leaves the object with no document. XmlResolver is set to Nothing so external DTDs
    ''' and entities are not fetched while loading.
    ''' </summary>
    Public Sub OpenFile(ByVal v_sFilename As String)

        If m_oxdDocument IsNot Nothing Then
            m_oxdDocument = Nothing
            m_oxnmNamespace = Nothing
        End If

        If v_sFilename Is Nothing OrElse v_sFilename.Length <= 0 Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Filename ({2})", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                        Reflection.MethodBase.GetCurrentMethod.Name, v_sFilename))

            Throw New ArgumentNullException("", "v_sFilename Is Null or Empty")
        End If
        If Not IO.File.Exists(v_sFilename) Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] File ({2}) Not Found", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                      Reflection.MethodBase.GetCurrentMethod.Name, v_sFilename))

            Throw New IO.FileNotFoundException([String].Format("File ({0}) not found", v_sFilename))
        End If

        m_oxdDocument = New XmlDocument
        m_oxdDocument.XmlResolver = Nothing
        ' If Load throws on malformed XML, the field keeps this new empty document and the
        ' namespace manager stays Nothing.
        m_oxdDocument.Load(v_sFilename)
        m_sDefaultNamespace = ""
        ' Built on the document's own NameTable, so prefixes and names are compared as the same
        ' atomized strings the document uses.
        m_oxnmNamespace = New XmlNamespaceManager(m_oxdDocument.NameTable)

        ' Only declarations on the root element are registered. xmlns attributes on descendant
        ' elements are not read here, so their prefixes must also appear on the root to be usable
        ' in XPath.
        If m_oxdDocument.DocumentElement IsNot Nothing AndAlso m_oxdDocument.DocumentElement.Attributes IsNot Nothing AndAlso m_oxdDocument.DocumentElement.Attributes.Count > 0 Then
            Dim oxaAttr As XmlAttribute
            Dim strAttEntry() As String
            Dim sPrefix As String
            Dim sUri As String
            Dim oxaEnum As IEnumerator = m_oxdDocument.DocumentElement.Attributes.GetEnumerator
            While oxaEnum.MoveNext
                oxaAttr = DirectCast(oxaEnum.Current, XmlAttribute)
                If oxaAttr.Name.StartsWith("xmlns") Then
                    ' Splitting the attribute name on ":" separates the two forms. For <r
                    ' xmlns="urn:a" xmlns:p="urn:b">, "xmlns" gives one part and urn:a is
                    ' registered under "default", while "xmlns:p" gives ["xmlns","p"] and urn:b is
                    ' registered under "p".
                    strAttEntry = oxaAttr.Name.Split(New [Char]() {":"c})
                    If strAttEntry.Length > 1 Then
                        sPrefix = strAttEntry(1)
                        sUri = oxaAttr.Value
                        m_oxnmNamespace.AddNamespace(sPrefix, sUri)
                    Else
                        m_sDefaultNamespace = "default"
                        sPrefix = "default"
                        sUri = oxaAttr.Value
                        m_oxnmNamespace.AddNamespace(sPrefix, sUri)
                    End If
                End If
            End While

        End If

    End Sub


    ''' <summary>
    ''' Same as OpenFile but parses an XML string, and the namespace registration below is
    ''' identical, so a change to one copy must be repeated in the other. A null or empty string
    ''' throws before parsing, after the previous document has already been dropped.
    ''' </summary>
    Public Sub OpenString(ByVal v_sXml As String)

        If m_oxdDocument IsNot Nothing Then
            m_oxdDocument = Nothing
            m_oxnmNamespace = Nothing
        End If

        If v_sXml Is Nothing OrElse v_sXml.Length <= 0 Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Xml String ({2})", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                        Reflection.MethodBase.GetCurrentMethod.Name, v_sXml))

            Throw New ArgumentNullException("", "v_sFilename Is Null or Empty")
        End If

        m_oxdDocument = New XmlDocument
        m_oxdDocument.XmlResolver = Nothing
        ' LoadXml throws XmlException on malformed text, leaving the empty document and no
        ' namespace manager, as in OpenFile.
        m_oxdDocument.LoadXml(v_sXml)
        m_sDefaultNamespace = ""
        m_oxnmNamespace = New XmlNamespaceManager(m_oxdDocument.NameTable)

        If m_oxdDocument.DocumentElement IsNot Nothing AndAlso m_oxdDocument.DocumentElement.Attributes IsNot Nothing AndAlso m_oxdDocument.DocumentElement.Attributes.Count > 0 Then
            Dim oxaAttr As XmlAttribute
            Dim strAttEntry() As String
            Dim sPrefix As String
            Dim sUri As String
            Dim oxaEnum As IEnumerator = m_oxdDocument.DocumentElement.Attributes.GetEnumerator
            While oxaEnum.MoveNext
                oxaAttr = DirectCast(oxaEnum.Current, XmlAttribute)
                If oxaAttr.Name.StartsWith("xmlns") Then
                    strAttEntry = oxaAttr.Name.Split(New [Char]() {":"c})
                    If strAttEntry.Length > 1 Then
                        sPrefix = strAttEntry(1)
                        sUri = oxaAttr.Value
                        m_oxnmNamespace.AddNamespace(sPrefix, sUri)
                    Else
                        m_sDefaultNamespace = "default"
                        sPrefix = "default"
                        sUri = oxaAttr.Value
                        m_oxnmNamespace.AddNamespace(sPrefix, sUri)
                    End If
                End If
            End While

        End If

    End Sub

    ''' <summary>
    ''' Returns the value, which is the text after the target, of the first processing-instruction
    ''' child of the node the XPath selects. For &lt;cfg&gt;&lt;?theme dark?&gt;&lt;/cfg&gt; and
    ''' XPath "cfg" it returns "dark". Only direct children are examined. Nothing comes back when
    ''' the node is missing, has no children, or has no processing-instruction child.
    ''' </summary>
    Public Function GetNodeProcessingInstruction(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String) As String
        Dim sValue As String = Nothing

        If v_oxnNode Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Node (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                            Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New ArgumentNullException("", "v_oxnNode Is Null")
        End If
        If v_sXPath Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid XPath ({2})", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                        Reflection.MethodBase.GetCurrentMethod.Name, v_sXPath))

            Throw New ArgumentNullException("", "v_sXPath Is Null")
        End If

        Dim oNode As XmlNode = FindNode(v_oxnNode, v_sXPath)
        If oNode IsNot Nothing Then
            If oNode.HasChildNodes Then
                Dim oChildNode As XmlNode
                Dim oChildNodeEnum As IEnumerator = oNode.ChildNodes.GetEnumerator
                While oChildNodeEnum.MoveNext
                    oChildNode = DirectCast(oChildNodeEnum.Current, XmlNode)
                    If oChildNode.NodeType = XmlNodeType.ProcessingInstruction Then
                        sValue = oChildNode.Value
                        Exit While
                    End If
                End While
                oNode = Nothing
            End If
        End If

        Return sValue
    End Function

    Public Function GetNodeProcessingInstruction(ByVal v_sXPath As String) As String

        If m_oxdDocument Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Xml Document (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                        Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New MemberAccessException("Invalide m_oxdDocument")
        End If

        Dim oProcessingInstruction As String = GetNodeProcessingInstruction(m_oxdDocument, v_sXPath)
        Return oProcessingInstruction
    End Function


    ''' <summary>
    ''' Returns v_ssDefaultValue when no document is loaded, when no processing instruction is
    ''' found, and for any exception, including one raised by a null or invalid XPath.
    ''' </summary>
    Public Function GetNodeProcessingInstruction(ByVal v_sXPath As String, ByVal v_ssDefaultValue As String) As String

        Try
            If m_oxdDocument Is Nothing Then
                Me.gProgramTrace.Info([String].Format("{0} [{1}] Invalid Xml Document (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                        Reflection.MethodBase.GetCurrentMethod.Name))
                Return v_ssDefaultValue
            End If
            Dim oProcessingInstruction As String = GetNodeProcessingInstruction(m_oxdDocument, v_sXPath)
            If oProcessingInstruction Is Nothing Then
                oProcessingInstruction = v_ssDefaultValue
            End If

            Return oProcessingInstruction
        Catch ex As Exception
            Return v_ssDefaultValue
        End Try

    End Function


    ''' <summary>
    ''' Returns the text of the node the XPath selects. A missing node or a self-closing &lt;a/&gt;
    ''' gives Nothing, and a childless &lt;a&gt;&lt;/a&gt; gives "". Otherwise the value of the
    ''' first direct Text child is returned, so &lt;a&gt;x&lt;b/&gt;y&lt;/a&gt; gives "x". With no
    ''' Text child, as in &lt;a&gt;&lt;b&gt;1&lt;/b&gt;&lt;/a&gt; or content held only in CDATA, an
    ''' ApplicationException is thrown.
    ''' </summary>
    Public Function GetNodeValue(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String) As String
        Dim sValue As String = Nothing

        If v_oxnNode Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Node (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                            Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New ArgumentNullException("", "v_oxnNode Is Null")
        End If
        If v_sXPath Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid XPath ({2})", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                        Reflection.MethodBase.GetCurrentMethod.Name, v_sXPath))

            Throw New ArgumentNullException("", "v_sXPath Is Null")
        End If

        Dim oNode As XmlNode = FindNode(v_oxnNode, v_sXPath)
        If oNode IsNot Nothing Then
            If oNode.HasChildNodes = False Then
                ' The OuterXml test tells <a/> from <a></a>. Both have no children and empty
                ' InnerText, but only the self-closing form serializes ending in "/>".
                If oNode.InnerText = "" And oNode.OuterXml.EndsWith("/>") Then
                    ' l''element existe et il n'y a pas de text
                Else
                    sValue = ""
                End If
            Else
                Dim oChildNode As XmlNode
                Dim oChildNodeEnum As IEnumerator = oNode.ChildNodes.GetEnumerator
                While oChildNodeEnum.MoveNext
                    oChildNode = DirectCast(oChildNodeEnum.Current, XmlNode)
                    If oChildNode.NodeType = XmlNodeType.Text Then
                        sValue = oChildNode.Value
                        Exit While
                    End If
                End While
                oNode = Nothing

                If sValue Is Nothing Then
                    Throw New ApplicationException([String].Format("Node Value Not Found With XPath {0}", v_sXPath))
                End If
            End If
        End If

        Return sValue
    End Function


    ''' <summary>
    ''' Exceptions from the node-based version propagate, including the one for a missing Text
    ''' child.
    ''' </summary>
    Public Function GetNodeValue(ByVal v_sXPath As String) As String

        If m_oxdDocument Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Xml Document (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                        Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New MemberAccessException("Invalide m_oxdDocument")
        End If

        Dim oValue As String = GetNodeValue(m_oxdDocument, v_sXPath)
        Return oValue
    End Function


    ''' <summary>
    ''' Folds every failure into the default. No document, a missing or self-closing node, no Text
    ''' child, or an invalid XPath all return v_ssDefaultValue, while an empty element
    ''' &lt;a&gt;&lt;/a&gt; still returns "".
    ''' </summary>
    Public Function GetNodeValue(ByVal v_sXPath As String, ByVal v_ssDefaultValue As String) As String

        Try
            If m_oxdDocument Is Nothing Then
                Me.gProgramTrace.Info([String].Format("{0} [{1}] Invalid Xml Document (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                        Reflection.MethodBase.GetCurrentMethod.Name))
                Return v_ssDefaultValue
            End If
            Dim oValue As String = GetNodeValue(m_oxdDocument, v_sXPath)
            If oValue Is Nothing Then
                oValue = v_ssDefaultValue
            End If

            Return oValue
        Catch ex As Exception
            Return v_ssDefaultValue
        End Try

    End Function


    ''' <summary>
    ''' Checks that a document is loaded even though the XPath is resolved from v_oxnNode. It
    ''' therefore returns the default whenever the object has no document, whatever node is passed.
    ''' </summary>
    Public Function GetNodeValue(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String, ByVal v_ssDefaultValue As String) As String

        Try
            If m_oxdDocument Is Nothing Then
                Me.gProgramTrace.Info([String].Format("{0} [{1}] Invalid Xml Document (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                        Reflection.MethodBase.GetCurrentMethod.Name))
                Return v_ssDefaultValue
            End If
            Dim oValue As String = GetNodeValue(v_oxnNode, v_sXPath)
            If oValue Is Nothing Then
                oValue = v_ssDefaultValue
            End If

            Return oValue
        Catch ex As Exception
            Return v_ssDefaultValue
        End Try

    End Function

    ''' <summary>
    ''' Writes text into the node the XPath selects. The first direct Text child gets the new value
    ''' and later text children are left alone. When there is no Text child, a new text node is
    ''' appended after the existing children, so &lt;a&gt;&lt;b/&gt;&lt;/a&gt; set to "x" becomes
    ''' &lt;a&gt;&lt;b/&gt;x&lt;/a&gt;. An empty string is accepted and only Nothing is rejected.
    ''' </summary>
    Public Sub SetNodeValue(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String, ByVal v_sValue As String)
        If v_oxnNode Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Node (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                            Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New ArgumentNullException("", "v_oxnNode Is Null")
        End If
        If v_sXPath Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid XPath (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                        Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New ArgumentNullException("", "v_sXPath Is Null")
        End If
        If v_sValue Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Value (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                        Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New ArgumentNullException("", "v_sValue Is Null")
        End If

        Dim oNode As XmlNode = FindNode(v_oxnNode, v_sXPath)
        If oNode Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Node not Found with XPath {2}", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                        Reflection.MethodBase.GetCurrentMethod.Name, v_sXPath))

            Throw New ApplicationException("Node not Found")
        End If

        Dim oChildNode As XmlNode
        Dim bModified As Boolean = False
        If oNode.HasChildNodes Then
            Dim oChildNodeEnum As IEnumerator = oNode.ChildNodes.GetEnumerator
            While oChildNodeEnum.MoveNext
                oChildNode = DirectCast(oChildNodeEnum.Current, XmlNode)
                If oChildNode.NodeType = XmlNodeType.Text Then
                    oChildNode.Value = v_sValue
                    bModified = True
                    Exit While
                End If
            End While
        End If

        If Not bModified Then
            ' The XmlDocument node has no OwnerDocument and no Text children. Targeting the
            ' document with an empty XPath or "." therefore always ends here.
            If oNode.OwnerDocument Is Nothing Then
                Me.gProgramTrace.[Error]([String].Format("{0} [{1}] OwnerDocument not found", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                        Reflection.MethodBase.GetCurrentMethod.Name))

                Throw New ApplicationException("OwnerDocument not found")
            End If

            oChildNode = oNode.OwnerDocument.CreateNode(XmlNodeType.Text, "", "")
            oChildNode.Value = v_sValue
            oNode.AppendChild(oChildNode)
            oChildNode = Nothing
        End If
        oNode = Nothing
    End Sub


    ''' <summary>
    ''' Resolves from the document node, so the XPath must name a node below it.
    ''' </summary>
    Public Sub SetNodeValue(ByVal v_sXPath As String, ByVal v_sValue As String)
        If m_oxdDocument Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Xml Document (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                        Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New MemberAccessException("Invalide m_oxdDocument")
        End If
        SetNodeValue(m_oxdDocument, v_sXPath, v_sValue)
    End Sub


    ''' <summary>
    ''' Sets or creates an attribute on the node the XPath selects. An existing attribute is found
    ''' by its qualified name, so calling twice with the same name updates it rather than adding a
    ''' second one. A new attribute is created with that name and no namespace URI and added through
    ''' SetNamedItem.
    ''' </summary>
    Public Sub SetAttributeValue(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String, ByVal v_sAttributeName As String, ByVal v_sValue As String)
        If v_oxnNode Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Node (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                            Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New ArgumentNullException("", "v_oxnNode Is Null")
        End If
        If v_sXPath Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid XPath (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                        Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New ArgumentNullException("", "v_sXPath Is Null")
        End If
        If v_sAttributeName Is Nothing OrElse v_sAttributeName.Length <= 0 Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid attribute (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                        Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New ArgumentNullException("", "v_sAttributeName Is Null or Empty")
        End If
        If v_sValue Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Value (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                        Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New ArgumentNullException("", "v_sValue Is Null")
        End If

        Dim oNode As XmlNode = FindNode(v_oxnNode, v_sXPath)
        If oNode Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Node not found with XPath {2}", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                        Reflection.MethodBase.GetCurrentMethod.Name, v_sXPath))

            Throw New ApplicationException("Node not found")
        End If

        Dim oAttribute As System.Xml.XmlAttribute
        If oNode.Attributes IsNot Nothing Then
            oAttribute = oNode.Attributes(v_sAttributeName)
        Else
            oAttribute = Nothing
        End If

        If oAttribute Is Nothing Then
            ' l'attribute n'existe pas donc il faut le créer
            If oNode.OwnerDocument Is Nothing Then
                Me.gProgramTrace.[Error]([String].Format("{0} [{1}] OwnerDocument not found", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                        Reflection.MethodBase.GetCurrentMethod.Name, v_sXPath))

                Throw New ApplicationException("OwnerDocument not found")
            End If
            Dim oChildNode As XmlNode = oNode.OwnerDocument.CreateNode(XmlNodeType.Attribute, v_sAttributeName, "")
            oChildNode.Value = v_sValue
            oNode.Attributes.SetNamedItem(oChildNode)
        Else
            ' l'attribute existe  il suffit de changer sa valleur
            oAttribute.Value = v_sValue
        End If

    End Sub

    Public Sub SetAttributeValue(ByVal v_sXPath As String, ByVal v_sAttributeName As String, ByVal v_sValue As String)
        If m_oxdDocument Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Xml Document (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                        Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New MemberAccessException("Invalide m_oxdDocument")
        End If
        SetAttributeValue(m_oxdDocument, v_sXPath, v_sAttributeName, v_sValue)
    End Sub

    ''' <summary>
    ''' Shared lookup behind the public GetAttributeValue overloads. v_sbLog only decides whether
    ''' failures are logged; the same ApplicationException is thrown either way, which lets the
    ''' default-value callers pass False and keep expected misses out of the error log. Checks run
    ''' in order: node found, node has an attribute collection, collection not empty, attribute
    ''' present. The value is returned as is, so attr="" gives "".
    ''' </summary>
    Private Function GetAttributeValue(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String, ByVal v_sAttributeName As String, ByVal v_sbLog As Boolean) As String
        Dim sValue As String = Nothing
        If v_oxnNode Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Node (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                            Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New ArgumentNullException("", "v_oxnNode Is Null")
        End If
        If v_sXPath Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid XPath (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                        Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New ArgumentNullException("", "v_sXPath Is Null")
        End If
        If v_sAttributeName Is Nothing OrElse v_sAttributeName.Length <= 0 Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid attribute (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                        Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New ArgumentNullException("", "v_sAttributeName Is Null or Empty")
        End If

        Dim oNode As XmlNode = FindNode(v_oxnNode, v_sXPath)
        If oNode Is Nothing Then
            If v_sbLog Then
                Me.gProgramTrace.ErrorFormat("{0} [{1}] FindNode Failed With XPath {2}", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                        Reflection.MethodBase.GetCurrentMethod.Name, v_sXPath)
            End If

            Throw New ApplicationException([String].Format("FindNode Failed With XPath {0}", v_sXPath))
        End If
        If oNode.Attributes Is Nothing Then
            If v_sbLog Then
                Me.gProgramTrace.ErrorFormat("{0} [{1}] Attributes Not Found With XPath {2}", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                        Reflection.MethodBase.GetCurrentMethod.Name, v_sXPath)
            End If

            Throw New ApplicationException([String].Format("Attributes Not Found With XPath {0}", v_sXPath))
        ElseIf oNode.Attributes.Count <= 0 Then
            If v_sbLog Then
                Me.gProgramTrace.ErrorFormat("{0} [{1}] Attributes Not Found With XPath {2}", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                        Reflection.MethodBase.GetCurrentMethod.Name, v_sXPath)
            End If

            Throw New ApplicationException([String].Format("Attributes Not Found With XPath {0}", v_sXPath))
        End If
        ' Lookup is by the qualified name as written, e.g. "p:id" for a prefixed attribute.
        Dim oAttribute As XmlAttribute = oNode.Attributes(v_sAttributeName)
        If oAttribute Is Nothing Then
            If v_sbLog Then
                Me.gProgramTrace.ErrorFormat("{0} [{1}] Attribute {3} Not Found With XPath {2}", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                        Reflection.MethodBase.GetCurrentMethod.Name, v_sXPath, v_sAttributeName)
            End If

            Throw New ApplicationException([String].Format("Attribute {1} Not Found With XPath {0}", v_sXPath, v_sAttributeName))
        End If

        sValue = oAttribute.Value

        Return sValue
    End Function

    ''' <summary>
    ''' Logging variant: every failure is logged at Error level and then thrown.
    ''' </summary>
    Public Function GetAttributeValue(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String, ByVal v_sAttributeName As String) As String
        Dim oValue As String = GetAttributeValue(v_oxnNode, v_sXPath, v_sAttributeName, True)
        Return oValue
    End Function

    Public Function GetAttributeValue(ByVal v_sXPath As String, ByVal v_sAttributeName As String) As String
        If m_oxdDocument Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Xml Document (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                        Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New MemberAccessException("Invalide m_oxdDocument")
        End If

        Dim oValue As String = GetAttributeValue(m_oxdDocument, v_sXPath, v_sAttributeName)
        Return oValue
    End Function

    ''' <summary>
    ''' Any failure, including a missing node or attribute, returns v_ssDefaultValue without logging
    ''' an error.
    ''' </summary>
    Public Function GetAttributeValue(ByVal v_sXPath As String, ByVal v_sAttributeName As String, ByVal v_ssDefaultValue As String) As String
        Try
            If m_oxdDocument Is Nothing Then
                Me.gProgramTrace.Info([String].Format("{0} [{1}] Invalid Xml Document (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                        Reflection.MethodBase.GetCurrentMethod.Name))
                Return v_ssDefaultValue
            End If
            Dim oValue As String = GetAttributeValue(m_oxdDocument, v_sXPath, v_sAttributeName, False)
            If oValue Is Nothing Then
                oValue = v_ssDefaultValue
            End If

            Return oValue
        Catch ex As Exception
            Return v_ssDefaultValue
        End Try
    End Function

    ''' <summary>
    ''' Same as the overload above but resolved from v_oxnNode. Like the node-based GetNodeValue
    ''' with a default, it still returns the default whenever the object has no loaded document.
    ''' </summary>
    Public Function GetAttributeValue(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String, ByVal v_sAttributeName As String, ByVal v_ssDefaultValue As String) As String
        Try
            If m_oxdDocument Is Nothing Then
                Me.gProgramTrace.Info([String].Format("{0} [{1}] Invalid Xml Document (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                        Reflection.MethodBase.GetCurrentMethod.Name))
                Return v_ssDefaultValue
            End If
            Dim oValue As String = GetAttributeValue(v_oxnNode, v_sXPath, v_sAttributeName, False)
            If oValue Is Nothing Then
                oValue = v_ssDefaultValue
            End If

            Return oValue
        Catch ex As Exception
            Return v_ssDefaultValue
        End Try
    End Function

    ''' <summary>
    ''' Chooses between element text and an attribute. An empty attribute name reads the node's text
    ''' through GetNodeValue and a non-empty one reads the attribute. Nothing returns Nothing
    ''' without looking anything up. Errors from either path propagate.
    ''' </summary>
    Public Function GetNodeAttributeValue(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String, ByVal v_sAttributeName As String) As String
        Dim sValue As String = Nothing

        If v_sAttributeName IsNot Nothing Then
            If v_sAttributeName Is Nothing OrElse v_sAttributeName.Length <= 0 Then
                sValue = GetNodeValue(v_oxnNode, v_sXPath)
            Else
                sValue = GetAttributeValue(v_oxnNode, v_sXPath, v_sAttributeName)
            End If
        End If

        Return sValue
    End Function


    Public Function GetNodeAttributeValue(ByVal v_sXPath As String, ByVal v_sAttributeName As String) As String

        If m_oxdDocument Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Xml Document (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                        Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New MemberAccessException("Invalide m_oxdDocument")
        End If

        Dim oValue As String = GetNodeAttributeValue(m_oxdDocument, v_sXPath, v_sAttributeName)
        Return oValue
    End Function

    ''' <summary>
    ''' Creates an empty element named v_sNodeName with no namespace URI and appends it as the last
    ''' child of the node the XPath selects; the returned node is the one now in the tree. A null
    ''' v_oxnNode is not checked here but makes FindNode throw ArgumentNullException. The element is
    ''' created through the target's OwnerDocument, so the target must belong to a document, which
    ''' the XmlDocument node itself does not.
    ''' </summary>
    Public Function AddNode(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String, ByVal v_sNodeName As String) As XmlNode
        Dim oNewNode As System.Xml.XmlNode = Nothing

        Dim oNode As XmlNode = FindNode(v_oxnNode, v_sXPath)
        If oNode Is Nothing Then
            Me.gProgramTrace.ErrorFormat("{0} [{1}] FindNode Failed With XPath {2}", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                        Reflection.MethodBase.GetCurrentMethod.Name, v_sXPath)

            Throw New ApplicationException([String].Format("FindNode Failed With XPath {0}", v_sXPath))
        End If


        Dim xnTempNode As XmlNode = oNode.OwnerDocument.CreateNode(XmlNodeType.Element, v_sNodeName, "")
        oNewNode = oNode.AppendChild(xnTempNode)

        Return oNewNode
    End Function


    Public Function AddNode(ByVal v_sXPath As String, ByVal v_sNodeName As String) As XmlNode
        If m_oxdDocument Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Xml Document (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                        Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New MemberAccessException("Invalide m_oxdDocument")
        End If

        Dim oNode As XmlNode = AddNode(m_oxdDocument, v_sXPath, v_sNodeName)
        Return oNode
    End Function

    ''' <summary>
    ''' Appends a shallow copy of v_oxnNode, which may come from another document, under the node
    ''' the XPath selects in the loaded document. ImportNode with deep set to False copies an
    ''' element and its attributes but none of its children, so importing &lt;item
    ''' id="1"&gt;&lt;x/&gt;&lt;/item&gt; adds &lt;item id="1"/&gt;. The source node is left
    ''' unchanged.
    ''' </summary>
    Public Function ImportNode(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String) As XmlNode
        Dim oNewNode As System.Xml.XmlNode

        If m_oxdDocument Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Xml Document (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                        Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New MemberAccessException("Invalide m_oxdDocument")
        End If

        If v_oxnNode Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Node (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                            Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New ArgumentNullException("", "v_oxnNode Is Null")
        End If

        ' The target is searched from the document node, not from v_oxnNode.
        Dim oNode As XmlNode = FindNode(v_sXPath)
        If oNode Is Nothing Then
            Me.gProgramTrace.ErrorFormat("{0} [{1}] FindNode Failed With XPath {2}", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                        Reflection.MethodBase.GetCurrentMethod.Name, v_sXPath)

            Throw New ApplicationException([String].Format("FindNode Failed With XPath {0}", v_sXPath))
        End If


        Dim xnTempNode As XmlNode = m_oxdDocument.ImportNode(v_oxnNode, False)
        oNewNode = oNode.AppendChild(xnTempNode)

        Return oNewNode
    End Function

    ''' <summary>
    ''' Appends v_sxxnXmlNode itself, not a copy. AppendChild requires the node to have been created
    ''' by the same document, so nodes from elsewhere must go through ImportNode first. A node
    ''' already in the tree is moved rather than duplicated.
    ''' </summary>
    Public Function AddNode(ByVal v_oxnNode As XmlNode, ByVal v_sXPath As String, ByVal v_sxxnXmlNode As XmlNode) As XmlNode
        Dim oAddedNode As System.Xml.XmlNode = Nothing
        If v_oxnNode Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Node (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                            Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New ArgumentNullException("", "v_oxnNode Is Null")
        End If

        Dim oNode As XmlNode = FindNode(v_oxnNode, v_sXPath)
        If oNode Is Nothing Then
            Me.gProgramTrace.ErrorFormat("{0} [{1}] FindNode Failed With XPath {2}", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                                        Reflection.MethodBase.GetCurrentMethod.Name, v_sXPath)

            Throw New ApplicationException([String].Format("FindNode Failed With XPath {0}", v_sXPath))
        End If


        oAddedNode = oNode.AppendChild(v_sxxnXmlNode)

        Return oAddedNode
    End Function


    Public Function AddNode(ByVal v_sXPath As String, ByVal v_sxxnXmlNode As XmlNode) As XmlNode
        If m_oxdDocument Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Xml Document (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                        Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New MemberAccessException("Invalide m_oxdDocument")
        End If
        Dim oAddedNode As XmlNode = AddNode(m_oxdDocument, v_sXPath, v_sxxnXmlNode)
        Return oAddedNode
    End Function

    ''' <summary>
    ''' Counts the nodes the XPath selects from the document node: 0 when nothing matches, and -1
    ''' only if FindNodes returns Nothing.
    ''' </summary>
    Public Function GetNodesCount(ByVal v_sXpath As String) As Integer

        Dim intCount As Integer = -1

        If m_oxdDocument Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Xml Document (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                        Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New MemberAccessException("Invalide m_oxdDocument")
        End If

        Dim xnList As XmlNodeList = FindNodes(m_oxdDocument, v_sXpath)

        If xnList IsNot Nothing Then
            intCount = xnList.Count
        End If
        xnList = Nothing

        Return intCount
    End Function

    ''' <summary>
    ''' Drops the document and namespace manager, so the document-level overloads throw
    ''' MemberAccessException until the next load. DefaultNamespace keeps its last value.
    ''' </summary>
    Public Sub Close()
        If m_oxdDocument IsNot Nothing Then
            m_oxdDocument = Nothing
            m_oxnmNamespace = Nothing
        End If
    End Sub

    Public Sub New()
        MyBase.New()

    End Sub


    ''' <summary>
    ''' Builds a new document holding an XML declaration and an empty root element. For ("config",
    ''' "", "utf-8") the declaration data is " version='1.0' encoding='utf-8'", followed by
    ''' &lt;config/&gt;. A null or empty version falls back to 1.0, and a null or empty encoding is
    ''' left out. A null or empty root name leaves no document at all. No namespace manager is
    ''' created, so queries run without prefix mappings.
    ''' </summary>
    Public Sub New(ByVal v_sRootName As String, ByVal v_sVersion As String, ByVal v_sEncoding As String)
        MyBase.New()

        If v_sRootName IsNot Nothing AndAlso v_sRootName.Length > 0 Then
            Me.m_oxdDocument = New System.Xml.XmlDocument

            Dim strb As New System.Text.StringBuilder("", 100)
            If v_sVersion Is Nothing OrElse v_sVersion.Length <= 0 Then
                strb.Append(" version='1.0'")
            Else
                ' The format string has no placeholders, so AppendFormat appends it unchanged,
                ' giving " version='" before the version value.
                strb.AppendFormat(" version='", {})
                strb.Append(v_sVersion)
                strb.Append("'")
            End If
            If v_sEncoding IsNot Nothing AndAlso v_sEncoding.Length > 0 Then
                strb.Append(" encoding='")
                strb.Append(v_sEncoding)
                strb.Append("'")
            End If

            Dim xnPI As System.Xml.XmlProcessingInstruction = Nothing
            xnPI = m_oxdDocument.CreateProcessingInstruction("xml", strb.ToString)
            Me.m_oxdDocument.AppendChild(xnPI)

            ' The root is created with no namespace URI.
            Dim xnTemp As System.Xml.XmlNode = m_oxdDocument.CreateNode(System.Xml.XmlNodeType.Element, v_sRootName, "")
            Me.m_oxdDocument.AppendChild(xnTemp)

        End If
    End Sub

    ''' <summary>
    ''' Writes the current document to the path through XmlDocument.Save, replacing any existing
    ''' file.
    ''' </summary>
    Public Sub Save(ByVal v_sFilename As String)
        If Me.m_oxdDocument Is Nothing Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid Xml Document (null)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                        Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New MemberAccessException("Invalide m_oxdDocument")
        End If
        If v_sFilename Is Nothing OrElse v_sFilename.Length <= 0 Then
            Me.gProgramTrace.[Error]([String].Format("{0} [{1}] Invalid FileName (null or empty)", Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName,
                                        Reflection.MethodBase.GetCurrentMethod.Name))

            Throw New ArgumentNullException("", "v_sFilename Is Null")
        End If
        Me.m_oxdDocument.Save(v_sFilename)

    End Sub

    ''' <summary>
    ''' Escapes &amp;, &lt;, &gt; and " but, unlike TextToXml, leaves apostrophes as they are;
    ''' Nothing and "" are returned unchanged. For a &amp; "b" the result is a &amp;amp;
    ''' &amp;quot;b&amp;quot;.
    ''' </summary>
    Public Function TextToHtml(ByVal v_ssValue As String) As String
        If v_ssValue Is Nothing Then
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
    ''' Escapes all five predefined XML entities, returning Nothing and "" unchanged.
    ''' </summary>
    Public Function TextToXml(ByVal v_ssValue As String) As String
        If v_ssValue Is Nothing Then
            Return Nothing
        End If
        If v_ssValue.Length <= 0 Then
            Return ""
        End If


        ' The ampersand must be replaced first. Replaced later, it would turn the entities made by
        ' the other replacements into "&amp;lt;" and the like. Example: "a<b & 'c'" becomes
        ' "a&lt;b &amp; &apos;c&apos;".
        v_ssValue = v_ssValue.Replace("&", "&amp;")
        v_ssValue = v_ssValue.Replace("<", "&lt;")
        v_ssValue = v_ssValue.Replace(">", "&gt;")
        v_ssValue = v_ssValue.Replace("""", "&quot;")

        Return v_ssValue.Replace("'", "&apos;")
    End Function

    ''' <summary>
    ''' Reverses TextToXml for the five predefined entities, so "a &amp;lt; b" becomes "a &lt; b". A
    ''' value escaped by TextToXml comes back as it was, because none of the escaped forms such as
    ''' "&amp;amp;lt;" contain the sequences decoded before "&amp;amp;".
    ''' </summary>
    Public Function XmlToText(ByVal v_ssValue As String) As String

        If v_ssValue Is Nothing Then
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

        ' The ampersand is decoded last so that escaped entities stay literal: "&amp;lt;" becomes
        ' "&lt;", not "<". Only these six sequences are decoded and other numeric references are
        ' left in place. "&#160;" becomes an ordinary space.
        Return v_ssValue.Replace("&amp;", "&")
    End Function


End Class
