' Represents one vault file as an article that holds its versions and, for each version, its
' configurations, and writes them out as a PRODUCT XML node for export. A caller builds the
' article, fills the versions through AddAllVersion or AddVersion, adds configurations through
' clVersion.AddConfiguration and then calls ToXML, which walks each non-excluded version in list
' order and each configuration of that version. Revision labels come from an SQL table and are
' passed from one version to the next through _PreviousRevision, _2PreviousRevision and
' _IsPreviousAsRevision, so the order of the version list decides the revision attributes.
' Configurations find their parent drawings and their 2D and 3D PDF files only when first asked,
' opening drawings through the shared document manager. They list a PDF only when the vault or the
' disk confirms that the file exists.
Imports System.Xml
Imports System.IO
Imports SolidWorks.Interop.swdocumentmgr
Imports ePDMGatewayStandard2014.Talsaro.Library
Namespace Talsaro.EPDM.Library
''' <summary>
''' Equality and hashing both come from the wrapped vault file. Two articles are equal when their
''' files share an ID. The hash combines the file name and the file ID, so it can be used as a key
''' in caches and dictionaries.
''' </summary>
Public Class Article
    Implements IEquatable(Of Article)

    ''' <summary>
    ''' The vault file this article wraps. FullName, Name, the archive path, the hash and equality
    ''' are all derived from it.
    ''' </summary>
    Private _Epdmfile As Global.EPDM.Interop.epdm.IEdmFile8
    Private _EpdmParentFolder As Global.EPDM.Interop.epdm.IEdmFolder5
    ''' <summary>
    ''' Used for the vault root, both to turn the parent folder into a relative path in ToXML and to
    ''' decide whether a PDF folder lies inside the vault.
    ''' </summary>
    Private _riedmVault As Global.EPDM.Interop.epdm.IEdmVault11
    ''' <summary>
    ''' Receives the log entry for each caught error. The nested configuration class reaches it
    ''' through its owning article.
    ''' </summary>
    Private _ePDMGatewayStandard As Standard

    'List of all version of the article
    Private _Version As List(Of clVersion)
    ''' <summary>
    ''' Connection used for the per-version event comments and the revision lookups. ToXML and
    ''' GetInfoRevisionbyVersion may close and reopen it after a failed query.
    ''' </summary>
    Private _ConfigConnection As clRequestSQL
    ''' <summary>
    ''' Holds the PDF settings read by ToXML and the configurations: the name and folder templates,
    ''' the Attached2D and Attached3D switches, the optional fixed directories and the
    ''' one-PDF-per-sheet switch.
    ''' </summary>
    Private _PDFinfo As PDFInfo

    Public Property ClassName As String
    Public ReadOnly Property Name() As String
    Public ReadOnly Property FullName() As String
    Public ReadOnly Property ClassNameXml() As String
        Get
            ' "*" is treated as a wildcard class and is written to the XML as an empty attribute.
            ' Any other value, including the empty default set by the constructor, is passed
            ' through unchanged.
            If ClassName = "*" Then
                Return ""
            Else
                Return ClassName
            End If
        End Get
    End Property
    Public Property ClassFolderName As String
    Public ReadOnly Property ClassFolderNameXml() As String
        Get
            ' Same wildcard rule as ClassNameXml, applied to the class of the parent folder.
            If ClassFolderName = "*" Then
                Return ""
            Else
                Return ClassFolderName
            End If
        End Get
    End Property

    Public ReadOnly Property ConfigCountAllVersion As Integer
        Get
            ' Adds up the configuration count of every version in the list. For example, two
            ' versions holding 3 and 1 configurations give 4. An empty list gives 0.
            Dim intCount As Integer = 0
            For Each oVersion As clVersion In Version
                intCount += oVersion.AllConfiguration.Count
            Next
            Return intCount
        End Get
    End Property



    ''' <summary>
    ''' When True, GetDrawings opens each parent drawing and keeps it only if one of its views uses
    ''' the configuration. When False, every parent drawing is kept without being opened.
    ''' </summary>
    Public Property CheckConfigInDrawing() As Boolean
    ''' <summary>
    ''' Maps the lowercased last hex digit of a file ID to an archive root folder. It must be filled
    ''' before ToXML runs; a missing key makes GetPathArticleInArchive log the error and return an
    ''' empty path.
    ''' </summary>
    Public Property lstArchiveTable As Dictionary(Of String, String)

#Region "Sub"
    'New
    Sub New(ByVal v_riedmVault As Global.EPDM.Interop.epdm.IEdmVault11, ByVal v_Epdmfile As Global.EPDM.Interop.epdm.IEdmFile5, ByVal v_EpdmParentFolder As Global.EPDM.Interop.epdm.IEdmFolder5, ByVal clPDFinfo As PDFInfo, ByVal ePDMGatewayStandard As Standard, ByVal ConfigConnection As clRequestSQL)
        ' Both the file and the parent folder must be non-Nothing, because FullName and Name are
        ' read from them right away.
        _riedmVault = v_riedmVault
        _Epdmfile = v_Epdmfile
        _EpdmParentFolder = v_EpdmParentFolder
        _Epdmfile = v_Epdmfile
        _PDFinfo = clPDFinfo
        _ePDMGatewayStandard = ePDMGatewayStandard
        _ConfigConnection = ConfigConnection
        _Version = New List(Of clVersion)
        ' The class names start as empty strings rather than Nothing, so the Xml properties return
        ' empty text until a caller assigns a class.
        Me.ClassName = ""
        Me.ClassFolderName = ""
        ' FullName is the local path of the file, resolved against the ID of the parent folder.
        Me._FullName = Me.Epdmfile.GetLocalPath(EpdmParentFolder.ID)
        Me._Name = Me.Epdmfile.Name

    End Sub

    'For CACHE
    Public Sub Dispose()
        ' Only references are dropped here. The SQL connection and the archive table stay in
        ' place. Afterwards Epdmfile is Nothing, so ToXML would return a bare PRODUCT node.
        Me._Epdmfile = Nothing
        Me._EpdmParentFolder = Nothing
        Me._riedmVault = Nothing
        Me._ePDMGatewayStandard = Nothing

        ' Each version first releases its own configurations; then the list is emptied.
        Me._Version.ForEach(Function(m1 As clVersion) m1.Dispose())
        Me._Version.Clear()

        Me._PDFinfo = Nothing

    End Sub

    ''' <summary>
    ''' State carried between successive GetInfoRevisionbyVersion calls: the last revision label,
    ''' the one before it, and whether the last version handled was a revision. This class never
    ''' resets it, so a second ToXML run continues from where the first one ended.
    ''' </summary>
    Public Property _PreviousRevision As String = ""
    Public Property _2PreviousRevision As String = ""
    Public Property _IsPreviousAsRevision As Boolean

    'Return the text of the revision action
    Private Function GetTextByType(ByVal item As Global.EPDM.Interop.epdm.EdmHistoryItem) As String
        ' Turns a history entry type into a short label. Any type not listed here falls back to
        ' the enum member name.
        Select Case item.meType
            Case Global.EPDM.Interop.epdm.EdmHistoryType.EdmHis_File_ColdStoreRestore
                Return "ColdStoreRestore"
            Case Global.EPDM.Interop.epdm.EdmHistoryType.EdmHis_File_ColdStore
                Return "FileColdStore"
            Case Global.EPDM.Interop.epdm.EdmHistoryType.EdmHis_File_Delete
                Return "FileDelete"
            Case Global.EPDM.Interop.epdm.EdmHistoryType.EdmHis_File_Label
                Return "FileLabel"
            Case Global.EPDM.Interop.epdm.EdmHistoryType.EdmHis_File_Move
                Return "FileMove"
            Case Global.EPDM.Interop.epdm.EdmHistoryType.EdmHis_File_Rename
                Return "FileRename"
            Case Global.EPDM.Interop.epdm.EdmHistoryType.EdmHis_File_Revision
                Return "FileRevision"
            Case Global.EPDM.Interop.epdm.EdmHistoryType.EdmHis_File_Rollback
                Return "FileRollback"
            Case Global.EPDM.Interop.epdm.EdmHistoryType.EdmHis_File_Share
                Return "FileShare"
            Case Global.EPDM.Interop.epdm.EdmHistoryType.EdmHis_File_State
                Return "FileState"
            Case Global.EPDM.Interop.epdm.EdmHistoryType.EdmHis_File_Undelete
                Return "FileUndelete"
            Case Global.EPDM.Interop.epdm.EdmHistoryType.EdmHis_File_Version
                Return "FileVersion"
            Case Global.EPDM.Interop.epdm.EdmHistoryType.EdmHis_Folder_CardData
                Return "FolderCardData"
            Case Global.EPDM.Interop.epdm.EdmHistoryType.EdmHis_Folder_Create
                Return "FolderCreate"
            Case Global.EPDM.Interop.epdm.EdmHistoryType.EdmHis_Folder_Delete
                Return "FolderDelete"
            Case Global.EPDM.Interop.epdm.EdmHistoryType.EdmHis_Folder_Move
                Return "FolderMove"
            Case Global.EPDM.Interop.epdm.EdmHistoryType.EdmHis_Folder_Rename
                Return "FolderRename"
            Case Global.EPDM.Interop.epdm.EdmHistoryType.EdmHis_Folder_Undelete
                Return "FolderUndelete"
            Case Else
                Return item.meType.ToString()
        End Select
    End Function

    'Add all version at the collection
    Public Sub AddAllVersion()
        ' The file object is cast to the version enumerator interface. The walk ends when the
        ' position becomes null, and the list follows the order in which the enumerator returns
        ' the versions.
        Dim oEnumerator As Global.EPDM.Interop.epdm.IEdmEnumeratorVersion5 = _Epdmfile
        Dim VersionPosition As Global.EPDM.Interop.epdm.IEdmPos5 = oEnumerator.GetFirstVersionPosition
        Dim oversion As Global.EPDM.Interop.epdm.IEdmVersion5

        While Not VersionPosition.IsNull
            oversion = oEnumerator.GetNextVersion(VersionPosition)
            ' Each version goes through AddVersion, so a version already in the list is not added
            ' a second time.
            Me.AddVersion(oversion)
        End While

    End Sub

    ''' <summary>   Adds a version. </summary>
    ''' <param name="oversion"> The oversion to add. </param>
    Public Sub AddVersion(ByVal oversion As Global.EPDM.Interop.epdm.IEdmVersion5)

        If _Version Is Nothing Then
            _Version = New List(Of clVersion)
        Else
            ' A duplicate is detected by reference identity of the version object, not by its
            ' version number.
            If _Version.Find(Function(m1) m1.Version Is oversion) Is Nothing Then
                _Version.Add(New clVersion(oversion, Me))
            End If
        End If


    End Sub

#End Region


#Region "Function"
    Public ReadOnly Property AllExportProperties As List(Of Attribut)
        Get
            ' Reads the first configuration of the last version in the list. It throws when there
            ' are no versions or when that version has no configurations.
            Return _Version(_Version.Count - 1).AllConfiguration(0).Properties
        End Get
    End Property
    Public ReadOnly Property InfoConfiguration As String
        Get
            ' Same position as AllExportProperties: first configuration of the last version.
            Return _Version(_Version.Count - 1).AllConfiguration(0).name
        End Get
    End Property
    Public ReadOnly Property Epdmfile() As Global.EPDM.Interop.epdm.IEdmFile8
        Get
            Return Me._Epdmfile
        End Get
    End Property

    Public ReadOnly Property EpdmParentFolder() As Global.EPDM.Interop.epdm.IEdmFolder5
        Get
            Return Me._EpdmParentFolder
        End Get
    End Property

    Public ReadOnly Property Version() As List(Of Article.clVersion)
        Get
            Return _Version
        End Get
    End Property

    ''' <summary>
    ''' Finds the archived file for a version in the archive folder. Names are the version number
    ''' padded to eight digits plus the extension, either plain or with ".gz". If that version has
    ''' no file, it tries each lower version. It returns the padded number, or an empty string when
    ''' the folder is missing, nothing is found down to version 0, or an error occurs.
    ''' </summary>
    Private Function GetFileNameServer(ByVal intVersion As Integer, ByVal stPath As String, ByRef stExtension As String) As String
        Try
            If Directory.Exists(stPath) = False Then
                Return ""
            End If
            ' For example, version 7 with extension ".sldprt" gives the name "00000007.sldprt"
            ' inside stPath.
            Dim stFileName As String = IO.Path.Combine(stPath, intVersion.ToString.PadLeft(8, "0") & stExtension)
            If File.Exists(stFileName) = True Then
                Return intVersion.ToString.PadLeft(8, "0")
            End If

            If File.Exists(stFileName & ".gz") = True Then
                ' The extension is passed ByRef so the caller can build the FileName attribute
                ' with the compressed suffix, for example "00000007.sldprt.gz".
                stExtension = stExtension & ".gz"
                Return intVersion.ToString.PadLeft(8, "0")
            End If

            ' Version 0 is checked like any other version before the search gives up.
            If intVersion = 0 Then
                Return ""
            End If

            ' Steps down one version at a time. For example, if version 5 is asked for and only
            ' "00000003" exists, the result is "00000003". The recursion is at most as deep as the
            ' version number.
            Return GetFileNameServer(intVersion - 1, stPath, stExtension)

        Catch ex As Exception
            Return ""
        End Try


    End Function

    'Ajoute les informations au fichier XML
    Public Function ToXML(ByVal v_ssArticleIdent As String, ByVal v_ssConfigurationIdent As String, ByRef r_alxmlXMLMgt As XmlManagement, Optional ByVal onodeBom As XmlNode = Nothing, Optional ByVal oXmlBom As XmlManagement = Nothing, Optional ByRef intNumBom As Integer = 0) As XmlNode
        ' Declared outside the Try so that whatever was built before an exception is still
        ' returned to the caller.
        Dim nodeBom As XmlNode = Nothing
        Try
            Dim nodename As XmlNode = Nothing
            Dim nodeVersion As XmlNode = Nothing
            Dim nodeConfig As XmlNode = Nothing
            Dim nodeProperty As XmlNode = Nothing
            Dim nodePDF As XmlNode = Nothing
            Dim nodeFolder As XmlNode = Nothing
            'Cette partie va concerner le fichier

            nodeBom = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "PRODUCT", "")
            ' Without a file, the result is a PRODUCT element with no attributes and no children.
            If Me.Epdmfile IsNot Nothing Then

                ' The archive path is computed once. It serves both as the VaultPath attribute and
                ' as the folder searched for each version's stored file.
                Dim astArchivePath As String = GetPathArticleInArchive()
                r_alxmlXMLMgt.SetAttributeValue(nodeBom, "", "name", Me._Epdmfile.Name)
                r_alxmlXMLMgt.SetAttributeValue(nodeBom, "", "VaultPath", astArchivePath)
                r_alxmlXMLMgt.SetAttributeValue(nodeBom, "", "Class", Me.ClassNameXml)
                r_alxmlXMLMgt.SetAttributeValue(nodeBom, "", "STATE", Me._Epdmfile.CurrentState.Name)
                For Each objVersion As Article.clVersion In Me._Version


                    ' An excluded version gets no VERSION node. It is also never passed to
                    ' GetInfoRevisionbyVersion, so the revision state moves straight from the
                    ' previous included version to the next one.
                    If Not objVersion.blExlude Then

                        'Recuperation ds parametres pour chaque version
                        Dim stComment As String = ""
                        Dim ststEventComment As String = ""

                        ' On a failed lookup, the connection is reopened once and the query
                        ' repeated. If the connection object was Nothing, the comment and event
                        ' stay empty.
                        If Me._ConfigConnection.GetInfoEventbyVersion(Me._Epdmfile.ID, objVersion.Version.VersionNo, ststEventComment, stComment) = False Then

                            If Me._ConfigConnection.p_SQLConnection IsNot Nothing Then
                                Me._ConfigConnection.Close()
                                Me._ConfigConnection.CreateConnection()
                                If Me._ConfigConnection.GetInfoEventbyVersion(Me._Epdmfile.ID, objVersion.Version.VersionNo, ststEventComment, stComment) = False Then
                                    ' After the second failure, the comment falls back to the one
                                    ' stored with the vault version, and the event records the
                                    ' connection error.
                                    stComment = objVersion.Version.Comment
                                    ststEventComment = "Error connection SQL"
                                End If
                            End If
                        End If

                        Dim msRev As String
                        Dim stPreviousRevision As String
                        Dim btIsRevision As Boolean
                        Dim btIsPreviousAsRevision As Boolean

                        ' This must be called exactly once per version, in list order, because
                        ' each call updates the revision state that the next call reads. On
                        ' failure both text outputs carry the error text and the two flags stay
                        ' False.
                        If Me.GetInfoRevisionbyVersion(Me._Epdmfile.ID, objVersion.Version.VersionNo, msRev, stPreviousRevision, btIsRevision, btIsPreviousAsRevision) = False Then
                            msRev = "Error connection SQL"
                        End If

                        nodeVersion = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "VERSION", "")
                        r_alxmlXMLMgt.SetAttributeValue(nodeVersion, "", "Version", objVersion.Version.VersionNo.ToString)

                        r_alxmlXMLMgt.SetAttributeValue(nodeVersion, "", "Revision", msRev)
                        r_alxmlXMLMgt.SetAttributeValue(nodeVersion, "", "IsRevision", btIsRevision.ToString)
                        r_alxmlXMLMgt.SetAttributeValue(nodeVersion, "", "PreviousRevision", stPreviousRevision)
                        r_alxmlXMLMgt.SetAttributeValue(nodeVersion, "", "PreviousIsRevision", btIsPreviousAsRevision.ToString)
                        r_alxmlXMLMgt.SetAttributeValue(nodeVersion, "", "Event", ststEventComment)
                        'sometimes, when you research a lot iof file, epdm crash and the user.name can't be browse the information (if the file was destroy or not visible ).
                        Try
                            ' Reading the user name can throw for a version that is no longer
                            ' reachable. The error is logged and the attribute is written empty,
                            ' so one bad version does not stop the export.
                            r_alxmlXMLMgt.SetAttributeValue(nodeVersion, "", "User", objVersion.Version.User.Name)

                        Catch ex As Exception
                            _ePDMGatewayStandard.myCAD_WriteInLog("Erreur : impossible d'exporter l'utilisateur du fichier " & Me._Epdmfile.Name & " Version : " & objVersion.Version.VersionNo.ToString & ", la valeur dans le XML sera vide", False)
                            r_alxmlXMLMgt.SetAttributeValue(nodeVersion, "", "User", "")
                        End Try

                        r_alxmlXMLMgt.SetAttributeValue(nodeVersion, "", "Date", objVersion.Version.FileDate.ToString())
                        r_alxmlXMLMgt.SetAttributeValue(nodeVersion, "", "Comments", stComment)
                        'Set Attribut File name

                        If Me._Epdmfile.FileType = Global.EPDM.Interop.epdm.EdmFileType.EdmFType_Document Then
                            ' The extension comes from the current file name and is used for every
                            ' version. GetFileNameServer may append ".gz" to it.
                            Dim stExtension As String = System.IO.Path.GetExtension(Me._Epdmfile.Name)
                            Dim stFileNameServer As String = GetFileNameServer(objVersion.Version.VersionNo, astArchivePath, stExtension)
                            ' An empty result means the archive folder is missing or no numbered
                            ' file was found. A placeholder text is then written instead of a file
                            ' name.
                            If stFileNameServer <> "" Then
                                r_alxmlXMLMgt.SetAttributeValue(nodeVersion, "", "FileName", stFileNameServer & stExtension)
                            Else
                                r_alxmlXMLMgt.SetAttributeValue(nodeVersion, "", "FileName", "FileName only calculed on server")
                            End If
                        Else
                            ' Files that are not of document type get a fixed placeholder and skip
                            ' the archive search.
                            r_alxmlXMLMgt.SetAttributeValue(nodeVersion, "", "FileName", "no type file")
                        End If

                        'Generation of the different nodes
                        For Each oconf As Article.clConfiguration In objVersion.AllConfiguration
                            'Modification du nom
                            Dim startName As String = System.Text.RegularExpressions.Regex.Replace(v_ssArticleIdent, "[|]{1}([^|]*)[|]{1}", AddressOf oconf.FileConverter.matchEvaluatorFunction)
                            ' Both identifiers are templates. Each span between two pipe
                            ' characters, such as "|token|", is handed to the configuration's
                            ' FileConverter and replaced by what it returns. FileConverter must
                            ' therefore be set on every configuration before ToXML runs. The
                            ' results go into the Name and CONFIG fields.
                            Dim stConfigName As String = System.Text.RegularExpressions.Regex.Replace(v_ssConfigurationIdent, "[|]{1}([^|]*)[|]{1}", AddressOf oconf.FileConverter.matchEvaluatorFunction)

                            ' BOM output goes into a separate XML document supplied by the caller.
                            ' intNumBom is ByRef and counts the configurations that had a
                            ' one-level BOM; it adds to whatever value the caller passed in.
                            If onodeBom IsNot Nothing Then
                                If oconf.BOMOneLevel IsNot Nothing AndAlso onodeBom IsNot Nothing Then
                                    AddToXMLBomAticle(onodeBom, oconf.BOMOneLevel, v_ssArticleIdent, v_ssConfigurationIdent, oXmlBom)
                                    intNumBom += 1
                                End If
                            End If

                            ' Each CONFIGURATION holds a Name field and a CONFIG field, then one
                            ' FIELD per property, where the ERP name becomes the field name and
                            ' the vault value becomes the field value.
                            nodeConfig = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "CONFIGURATION", "")

                            r_alxmlXMLMgt.SetAttributeValue(nodeConfig, "", "Name", oconf.name)

                            nodeProperty = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "FIELD", "")
                            r_alxmlXMLMgt.SetAttributeValue(nodeProperty, "", "name", "Name")
                            r_alxmlXMLMgt.SetAttributeValue(nodeProperty, "", "value", startName)
                            r_alxmlXMLMgt.SetAttributeValue(nodeProperty, "", "type", "char")
                            nodeConfig.AppendChild(nodeProperty)

                            nodeProperty = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "FIELD", "")
                            r_alxmlXMLMgt.SetAttributeValue(nodeProperty, "", "name", "CONFIG")
                            r_alxmlXMLMgt.SetAttributeValue(nodeProperty, "", "value", stConfigName)
                            r_alxmlXMLMgt.SetAttributeValue(nodeProperty, "", "type", "char")
                            nodeConfig.AppendChild(nodeProperty)

                            For Each oProperty As Attribut In oconf.Properties
                                nodeProperty = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "FIELD", "")
                                r_alxmlXMLMgt.SetAttributeValue(nodeProperty, "", "name", oProperty.ErpProperty)
                                r_alxmlXMLMgt.SetAttributeValue(nodeProperty, "", "value", oProperty.EpdmProperty)
                                r_alxmlXMLMgt.SetAttributeValue(nodeProperty, "", "type", oProperty.Format)
                                nodeConfig.AppendChild(nodeProperty)
                            Next


                            'Cas des documents attachés 2D 

                            nodeFolder = Nothing

                            ' Calling AttachedFiles runs GetPDFs, and with it the opening of
                            ' drawings, whenever the cached list is empty. AndAlso makes sure this
                            ' work happens only when Attached2D is on.
                            If _PDFinfo.Attached2D = True _
                                AndAlso oconf.AttachedFiles IsNot Nothing _
                                AndAlso oconf.AttachedFiles.Count <> 0 Then

                                ' The ATTACHED_DOCUMENTS node is created fresh for each
                                ' configuration, because nodeFolder is reset before this block.
                                nodeFolder = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "ATTACHED_DOCUMENTS", "")
                                For Each objAttachedFile As Article.AttachedFile In oconf.AttachedFiles
                                    nodePDF = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "DOCUMENT", "")
                                    r_alxmlXMLMgt.SetAttributeValue(nodePDF, "", "FileName", objAttachedFile.FileName)
                                    'Add code 19 02 2015 because same path for 2D and 3D
                                    If _PDFinfo.PathPDF2D = "" Then
                                        ' An empty PathPDF2D keeps the folder computed from the
                                        ' template for each file. Any other value replaces it for
                                        ' every 2D document.
                                        r_alxmlXMLMgt.SetAttributeValue(nodePDF, "", "Directory", objAttachedFile.FilePath)
                                    Else
                                        r_alxmlXMLMgt.SetAttributeValue(nodePDF, "", "Directory", _PDFinfo.PathPDF2D)
                                    End If
                                    r_alxmlXMLMgt.SetAttributeValue(nodePDF, "", "SourceFormat", objAttachedFile.SourceFormat)
                                    nodeFolder.AppendChild(nodePDF)

                                    ' 2D documents carry FIELD children taken from the drawing's
                                    ' PDF properties. 3D documents carry none.
                                    If objAttachedFile.ListProperties IsNot Nothing Then
                                        For Each oAttribut As Attribut In objAttachedFile.ListProperties
                                            Dim nodeField As XmlNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "FIELD", "")
                                            r_alxmlXMLMgt.SetAttributeValue(nodeField, "", "name", oAttribut.ErpProperty)
                                            r_alxmlXMLMgt.SetAttributeValue(nodeField, "", "value", oAttribut.EpdmProperty)
                                            r_alxmlXMLMgt.SetAttributeValue(nodeField, "", "type", oAttribut.Format)
                                            nodePDF.AppendChild(nodeField)
                                        Next
                                    End If

                                Next
                            End If
                            'Cas des documents attachés 3D
                            If _PDFinfo.Attached3D = True _
                                AndAlso oconf.AttachedFiles3D IsNot Nothing _
                                AndAlso oconf.AttachedFiles3D.Count <> 0 Then
                                ' Unused holder for each 3D DOCUMENT element in turn.
                                Dim nodeFolder3D As XmlNode = Nothing
                                'Comme on ajoute le xml des documents 3D à la suite, il faut vérifier si le noeud existe 
                                If nodeFolder Is Nothing Then
                                    ' 2D and 3D documents share one ATTACHED_DOCUMENTS node. It is
                                    ' created here only if the 2D block did not already create it.
                                    nodeFolder = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "ATTACHED_DOCUMENTS", "")
                                End If

                                For Each objAttachedFile As Article.AttachedFile In oconf.AttachedFiles3D
                                    nodeFolder3D = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "DOCUMENT", "")
                                    r_alxmlXMLMgt.SetAttributeValue(nodeFolder3D, "", "FileName", objAttachedFile.FileName)
                                    'Add code 19 02 2015 because same path for 2D and 3D
                                    If _PDFinfo.PathPDF3D = "" Then
                                        ' Same directory rule as for 2D, using PathPDF3D.
                                        r_alxmlXMLMgt.SetAttributeValue(nodeFolder3D, "", "Directory", objAttachedFile.FilePath)
                                    Else
                                        r_alxmlXMLMgt.SetAttributeValue(nodeFolder3D, "", "Directory", _PDFinfo.PathPDF3D)
                                    End If

                                    r_alxmlXMLMgt.SetAttributeValue(nodeFolder3D, "", "SourceFormat", objAttachedFile.SourceFormat)
                                    nodeFolder.AppendChild(nodeFolder3D)

                                Next
                            End If
                            ' The node is attached only when at least one 2D or 3D document was
                            ' found. A configuration without documents has no ATTACHED_DOCUMENTS
                            ' element.
                            If nodeFolder IsNot Nothing Then
                                nodeConfig.AppendChild(nodeFolder)
                            End If

                            nodeVersion.AppendChild(nodeConfig)
                        Next

                        ' The VERSION node is added to the PRODUCT node only after all of its
                        ' configurations have been appended.
                        nodeBom.AppendChild(nodeVersion)

                    End If


                Next

                nodeFolder = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "FOLDER", "")
                ' The vault root is removed from the parent folder's local path. For example, root
                ' "C:\Vault" and folder "C:\Vault\Parts\A" give "\Parts\A".
                r_alxmlXMLMgt.SetAttributeValue(nodeFolder, "", "Name", Me._EpdmParentFolder.LocalPath.Replace(_riedmVault.RootFolder.LocalPath, ""))
                r_alxmlXMLMgt.SetAttributeValue(nodeFolder, "", "Class", Me.ClassFolderNameXml)
                nodeBom.AppendChild(nodeFolder)

            End If


        Catch ex As Exception
            ' Any error stops the export of this article. The error is logged, and the PRODUCT
            ' node built so far is still returned.
            _ePDMGatewayStandard.myCAD_WriteInLog("Error in ToXML", False)
            _ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
        Return nodeBom

    End Function
    Private Function AddToXMLBomAticle(ByVal sxmlChildBomNode As XmlNode, ByVal oArticlBom As BOM, ByVal ssArticleIdent As String, ByVal ssArticleConfigIdent As String, ByVal _alxmlBOMXML As XmlManagement) As Boolean
        ' The BOM writes itself into the BOM document, and the result is appended under the given
        ' node. Always returns True; exceptions reach the caller's handler.
        Dim sxmlArticleBom As XmlNode = oArticlBom.ToXML(False, ssArticleIdent, ssArticleConfigIdent, _alxmlBOMXML)
        sxmlChildBomNode.AppendChild(sxmlArticleBom)
        Return True
    End Function

    ''' <summary>
    ''' Joins the vault values of the first configuration of the first version, each followed by the
    ''' separator. For example, values "A" and "B" with ";" give "A;B;". Any error, including an
    ''' empty version list, yields an empty string.
    ''' </summary>
    Public Function ToClipper(ByVal fcFieldConverter As FieldConverter2, ByVal stSeparateur As String) As String
        Try
            Dim stResult As String
            stResult = ""
            If Not Me.Epdmfile Is Nothing Then
                ' Reads the first version, whereas AllExportProperties reads the last one.
                For Each OAttribute As Attribut In Version(0).AllConfiguration(0).Properties
                    stResult &= OAttribute.EpdmProperty & stSeparateur
                Next
            End If
            Return stResult
        Catch ex As Exception
            _ePDMGatewayStandard.myCAD_WriteInLog("Error in ToASCII", False)
            _ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Looks up whether a version is a revision and fills the labels from the revision state held
    ''' by the article. On a row, the version takes that row's label and the state shifts forward.
    ''' Without a row, the version inherits the last label. IsVersionAfterRevision reports whether
    ''' the previously processed version was a revision. Returns False only when there is no
    ''' connection or the query fails.
    ''' </summary>
    Function GetInfoRevisionbyVersion(ByVal idFile As Integer, ByVal intVersion As Integer, ByRef stRevision As String, ByRef stPreviousRevisionSend As String, ByRef IsRevision As Boolean, ByRef IsVersionAfterRevision As Boolean) As Boolean


        Dim SqlReader As OleDb.OleDbDataReader = Nothing

        Try
            ' Without a connection object, nothing is queried and the revision state is left
            ' unchanged.
            If _ConfigConnection Is Nothing Then
                stRevision = "Error connection SQL"
                stPreviousRevisionSend = "Error connection SQL"
                Return False
            End If
            ' A UserRevs row keyed by document ID and with RevNr equal to the version number marks
            ' that version as a revision. Its Comment column supplies the revision label.
            Dim stSql As String = "SELECT Comment FROM UserRevs where DocumentID= " & idFile & " and RevNr=" & intVersion

            Dim SqlCmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(stSql, _ConfigConnection.p_SQLConnection)
            ' The query is retried once on a fresh connection. A second failure goes to the outer
            ' handler, which returns the error texts.
            Try
                SqlReader = SqlCmd.ExecuteReader()
            Catch ex As Exception
                _ConfigConnection.Close()
                _ConfigConnection.CreateConnection()
                SqlCmd = New OleDb.OleDbCommand(stSql, _ConfigConnection.p_SQLConnection)
                SqlReader = SqlCmd.ExecuteReader()
            End Try

            ' Trace, starting from empty state: version 1 has row "A", giving Revision "A",
            ' Previous "", IsRevision True, after-revision False. Version 2 has no row, giving
            ' Revision "A", Previous "", IsRevision False, after-revision True. Version 3 has row
            ' "B", giving Revision "B", Previous "A".
            If SqlReader.HasRows Then
                'If IsRevision is true it is a revision came from the array _Revision
                SqlReader.Read()
                stRevision = SqlReader.GetValue(0).ToString()
                stPreviousRevisionSend = Me._PreviousRevision
                ' The shift order matters. The older label must be saved before _PreviousRevision
                ' is overwritten with the new one.
                Me._2PreviousRevision = Me._PreviousRevision
                Me._PreviousRevision = stRevision
                IsRevision = True
                If Me._IsPreviousAsRevision Then
                    IsVersionAfterRevision = True
                Else
                    IsVersionAfterRevision = False
                End If
                Me._IsPreviousAsRevision = True
                Return True

            End If
            'Else it's other version (IsRevision is false)
            stRevision = Me._PreviousRevision
            ' A version without a row reports the label before the current one as its previous
            ' revision, so it matches what the revision version itself reported.
            stPreviousRevisionSend = Me._2PreviousRevision

            IsRevision = False

            If Me._IsPreviousAsRevision Then
                IsVersionAfterRevision = True
            Else
                IsVersionAfterRevision = False
            End If
            ' Clearing the flag means the next version will report that it does not follow a
            ' revision.
            Me._IsPreviousAsRevision = False
            Return True
        Catch ex As Exception
            stRevision = "Error connection SQL"
            stPreviousRevisionSend = "Error connection SQL"

            Return False
        Finally
            Try
                ' The reader is closed on every path, including after an error, so the connection
                ' can be used for the next query.
                If SqlReader IsNot Nothing Then
                    SqlReader.Close()
                    SqlReader = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function


    Private Function GetPathArticleInArchive() As String
        Try
            Dim stHexaEpdmId As String
            ' The ID is written in uppercase hex. Its last digit, lowercased, selects the archive
            ' root, and the full hex value padded to eight digits names the subfolder. For
            ' example, ID 300 gives "12C", key "c" and folder "0000012C".
            stHexaEpdmId = Hex(Me.Epdmfile.ID)
            Dim stSubFolder As String = stHexaEpdmId.Substring(stHexaEpdmId.Length - 1)
            stSubFolder = stSubFolder.ToLower
            ' A key missing from lstArchiveTable, or an unset table, throws here and ends in the
            ' empty-string return.
            Return System.IO.Path.Combine(lstArchiveTable(stSubFolder), stHexaEpdmId.PadLeft(8, "0"))
        Catch ex As Exception
            Me._ePDMGatewayStandard.myCAD_WriteInLog("Error in GetPathArticleInArchive", False)
            Me._ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function

    'Description: Implémentation de l'interface IEquatable
    Public Overloads Function Equals(ByVal other As Article) As Boolean Implements IEquatable(Of Article).Equals
        'Check whether the compared object is null. 
        Try
            ' Nothing never equals an article. Identical references are equal without reading the
            ' file.
            If other Is Nothing Then
                Return False
            End If
            'Check whether the compared object references the same data. 
            If Me Is other Then
                Return True
            End If
            'Check whether the object's fields are equal. 
            Return _Epdmfile.ID.Equals(other.Epdmfile.ID)
        Catch ex As Exception
            Me._ePDMGatewayStandard.myCAD_WriteInLog("Error in Equals1", False)
            Me._ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try

    End Function

    'Description: Redefinition de la méthode GetHasCode For generate a key For this object
    Public Overrides Function GetHashCode() As Integer
        Try
            Dim hash_ID2 As Integer
            ' A missing file contributes 0 to the hash, so an article whose file was released by
            ' Dispose hashes to 0.
            Dim hash_ID1 As Integer = If(_Epdmfile Is Nothing, 0, _Epdmfile.Name.GetHashCode())
            hash_ID2 = If(_Epdmfile Is Nothing, 0, _Epdmfile.ID.GetHashCode())

            ' The name hash and the ID hash are combined with Xor. Any error is logged and gives
            ' 0.
            Return hash_ID1 Xor hash_ID2
        Catch ex As Exception
            Me._ePDMGatewayStandard.myCAD_WriteInLog("Error in GetHashCode", False)
            Me._ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return 0
        End Try

    End Function


#End Region

#Region "Class"
    ''' <summary>
    ''' One vault version of the article together with the configurations collected for it. Each
    ''' configuration receives the owning article, so it can reach the file, the folder, the vault
    ''' and the PDF settings.
    ''' </summary>
    Public Class clVersion
        Private iedmVersion As Global.EPDM.Interop.epdm.IEdmVersion5
        Private oArticle As Article
        Public Sub New(ByVal _Version As Global.EPDM.Interop.epdm.IEdmVersion5, ByVal _oArticle As Article)
            iedmVersion = _Version
            Me._glConfig = New List(Of clConfiguration)
            Me.oArticle = _oArticle
        End Sub
#Region "Dispose"

        ''' <summary>
        ''' Releases each configuration and then drops the list. Any error is swallowed, and the
        ''' method always returns True.
        ''' </summary>
        Public Function Dispose() As Boolean
            Try
                Me.oArticle = Nothing
                Me._glConfig.ForEach(Function(m1 As clConfiguration) m1.Dispose())
                _glConfig.Clear()
                _glConfig = Nothing
            Catch ex As Exception

            End Try
            Return True
        End Function
#End Region

        Public ReadOnly Property Version() As Global.EPDM.Interop.epdm.IEdmVersion5
            Get
                Return Me.iedmVersion
            End Get
        End Property


        Public Function AddConfiguration(ByVal stName As String, ByVal glProp As List(Of Attribut)) As Article.clConfiguration
            'Chek if Configuration is already exist
            Dim oconfiguration As Article.clConfiguration
            ' Acts as an upsert by configuration name. A new name adds a configuration; a known
            ' name only replaces its property list. Drawings, attached files, FileConverter and
            ' BOM are kept in that case.
            Dim config As Article.clConfiguration = Me._glConfig.Find(Function(m1) m1.name = stName)

            If config Is Nothing Then
                Me._glConfig.Add(New Article.clConfiguration(stName, glProp, oArticle))
                ' Searching again after the Add returns the newly added entry, since no other
                ' entry with that name existed.
                oconfiguration = Me._glConfig.Find(Function(m1) m1.name = stName)
            Else
                config.Properties = glProp
                oconfiguration = config
            End If
            Return oconfiguration
        End Function

        'Description: Classe permettant de stocker toutes les configurations de l'article pour cette version
        Private _glConfig As List(Of Article.clConfiguration)
        Public ReadOnly Property AllConfiguration() As List(Of Article.clConfiguration)
            Get
                Return Me._glConfig
            End Get
        End Property

        ''' <summary>
        ''' When set, ToXML writes nothing for this version and skips its revision lookup.
        ''' </summary>
        Public Property blExlude As Boolean

    End Class

    'Description: Classe permettant de stocker toutes les informations d'une configuration de l'article pour cette version
    Public Class clConfiguration
        ''' <summary>
        ''' One configuration of one version. Drawings and attached PDF lists are computed on first
        ''' request and cached only while they are non-empty.
        ''' </summary>
        Private _stName As String
        Private _glProperties As List(Of Attribut)
        Private _glDrawings As List(Of Article.Drawing)
        Private _glAttachedFiles As List(Of Article.AttachedFile)
        Private _glAttachedFiles3D As List(Of Article.AttachedFile)
        Private _oArticle As Article

        ''' <summary>
        ''' Template evaluator used to fill the "|token|" spans. GetPDFs3D creates it from the
        ''' article's file when it is missing; ToXML needs it to be set.
        ''' </summary>
        Public Property FileConverter As FieldConverter2
        ''' <summary>
        ''' One-level BOM that ToXML writes into the caller's BOM document when it is set.
        ''' </summary>
        Public Property BOMOneLevel As BOM


        Public Sub New(ByVal stName As String, ByVal glProperties As List(Of Attribut), ByVal oArticle As Article)
            Me._stName = stName
            Me._glProperties = glProperties
            ' Both attached lists start empty, and the drawing list starts as Nothing, so the
            ' first access to each one runs its search.
            Me._glAttachedFiles = New List(Of AttachedFile)
            Me._glAttachedFiles3D = New List(Of AttachedFile)
            Me._oArticle = oArticle
        End Sub


        ''' <summary>
        ''' References are cleared before the BOM. When no BOM was set, its Dispose call throws; the
        ''' exception is swallowed, and the other references are already cleared by then.
        ''' </summary>
        Public Function Dispose() As Boolean
            Try
                Me._glProperties = Nothing
                Me._glDrawings = Nothing
                Me._glAttachedFiles = Nothing
                Me._glAttachedFiles3D = Nothing
                Me._oArticle = Nothing
                Me.FileConverter = Nothing
                Me.BOMOneLevel.Dispose()
                Me.BOMOneLevel = Nothing
            Catch ex As Exception

            End Try
            Return True
        End Function

        Public ReadOnly Property name() As String
            Get
                Return Me._stName
            End Get

        End Property

        Public Property Properties() As List(Of Attribut)
            Get
                Return Me._glProperties
            End Get
            Set(ByVal value As List(Of Attribut))
                Me._glProperties = value
            End Set

        End Property

        Public Function Drawings() As List(Of Article.Drawing)
            ' An empty result is never cached. For a part with no drawing, every call runs the
            ' reference search again. A Nothing result after an error is also searched again on
            ' the next call.
            If Me._glDrawings Is Nothing OrElse Me._glDrawings.Count = 0 Then
                Me._glDrawings = GetDrawings(Me._oArticle.Epdmfile, Me._oArticle.EpdmParentFolder)
            End If
            Return Me._glDrawings
        End Function


        Public Function AttachedFiles() As List(Of Article.AttachedFile)
            ' Same caching rule: an empty PDF list makes every call open the drawings again.
            If Me._glAttachedFiles Is Nothing OrElse Me._glAttachedFiles.Count = 0 Then
                Me._glAttachedFiles = GetPDFs()
            End If

            Return Me._glAttachedFiles
        End Function

        Public Function AttachedFiles3D() As List(Of Article.AttachedFile)
            ' Same caching rule for the 3D PDF, which is searched again as long as none was found.
            If Me._glAttachedFiles3D Is Nothing OrElse Me._glAttachedFiles3D.Count = 0 Then
                Me._glAttachedFiles3D = GetPDFs3D()
            End If

            Return Me._glAttachedFiles3D
        End Function

        Private Function GetDrawings(ByVal v_riedmCurrentFile As Global.EPDM.Interop.epdm.IEdmFile5, ByVal v_riedmCurrentFileParentFolder As Global.EPDM.Interop.epdm.IEdmFolder5) As List(Of Article.Drawing)
            Dim glResult As New List(Of Article.Drawing)
            Try
                ' Walks the parents in the file's reference tree, which are the files that use it.
                ' Only parents whose names end with SLDDRW, in any letter case, are kept as
                ' drawings.
                Dim eParentRef As Global.EPDM.Interop.epdm.IEdmReference7 = v_riedmCurrentFile.GetReferenceTree(v_riedmCurrentFileParentFolder.ID, 0)
                Dim DrawPos As Global.EPDM.Interop.epdm.IEdmPos5 = eParentRef.GetFirstParentPosition2(0, False, 1)

                While Not DrawPos.IsNull
                    Dim Ref As Global.EPDM.Interop.epdm.IEdmReference7 = eParentRef.GetNextParent(DrawPos)
                    If Ref.File.Name.ToUpper.EndsWith("SLDDRW") = True Then
                        Dim drw As New Article.Drawing(Ref.File, Ref.Folder)
                        If _oArticle.CheckConfigInDrawing Then
                            'It's a focus about the visibility of a drawing for a specific user, may be, he could see the drawing but not a child
                            Ref.File.GetFileCopy(0, Nothing, Nothing, 1, "")
                            ' A local copy is fetched first so the document manager can read the
                            ' drawing from its local path.
                            If IsConfigIsUsedInDraw(Ref.File.GetLocalPath(Ref.FolderID), Me.name) Then
                                glResult.Add(drw)
                            End If
                        Else
                            glResult.Add(drw)
                        End If
                    End If

                End While
                Return glResult
            Catch ex As Exception
                _oArticle._ePDMGatewayStandard.myCAD_WriteInLog("Error in GetDrawings", False)
                _oArticle._ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
                ' Returns Nothing rather than a partial list when any reference or drawing fails.
                Return Nothing
            End Try
        End Function

        'Verifie si la configuration est utilisée dans la vue passée en paramètre. 
        Private Function IsConfigIsUsedInDraw(ByVal _PathFile As String, ByVal stConfiguration As String) As Boolean
            Dim oDocumentToOpen As SwDMDocument13 = Nothing
            Try
                Dim nret As SwDmDocumentOpenError
                ' The drawing is opened through the shared document manager. If it cannot be
                ' opened, an exception carrying the open-error code is raised and then logged, and
                ' the method answers False.
                oDocumentToOpen = Standard_Global.pswDataManager.GetDocument(_PathFile, SwDmDocumentType.swDmDocumentDrawing, True, nret)

                'msg101 description: can't load ' + _PathFile
                If oDocumentToOpen Is Nothing Then
                    Throw New Exception(_oArticle._ePDMGatewayStandard.mcmyCAD.Traduction2("msg101", "", "", "", "", "", "") & _PathFile & "   -> err number " & CInt(nret))
                End If

                For Each vue As ISwDMView In CType(oDocumentToOpen.GetViews, Array)
                    ' The view's configuration and the requested one are compared without regard
                    ' to letter case. The first match ends the search.
                    If vue.ReferencedConfiguration.ToLower = stConfiguration.ToLower Then
                        Return True
                    End If
                Next
                Return False
            Catch ex As Exception
                _oArticle._ePDMGatewayStandard.myCAD_WriteInLog("Error in isConfigIsUsedInDraw", False)
                _oArticle._ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
                Return False
            Finally
                If oDocumentToOpen IsNot Nothing Then
                    ' The document is closed on every path, including the early True return.
                    oDocumentToOpen.CloseDoc()
                    oDocumentToOpen = Nothing
                End If
            End Try
        End Function

        Private Function GetPDFs3D() As List(Of Article.AttachedFile)
            Dim glResult As New List(Of AttachedFile)
            Try

                'Generate the attached's pdf file information
                If Me.FileConverter Is Nothing Then
                    ' The converter is built once from the article's file and this configuration's
                    ' name, and then reused by ToXML for the identifier templates.
                    Me.FileConverter = New FieldConverter2(_oArticle.Epdmfile, _oArticle.EpdmParentFolder, Me.name, Nothing, _oArticle._ePDMGatewayStandard, True, Nothing, -1, False)
                End If

                ' The name and folder templates are expanded span by span, and ".pdf" is appended
                ' to the name. For example, a name template "|token|" expanding to "P100" gives
                ' "P100.pdf".
                Dim stPDFFileName As String = System.Text.RegularExpressions.Regex.Replace(_oArticle._PDFinfo.PDFName3D, "[|]{1}([^|]*)[|]{1}", AddressOf Me.FileConverter.matchEvaluatorFunction) & ".pdf"
                Dim stPdfpath As String = System.Text.RegularExpressions.Regex.Replace(_oArticle._PDFinfo.PDFFolder3D, "[|]{1}([^|]*)[|]{1}", AddressOf Me.FileConverter.matchEvaluatorFunction)

                Dim pdf3D As New AttachedFile(stPDFFileName, stPdfpath, Nothing)
                pdf3D.SourceFormat = "3D"

                'Check if file exist
                Dim sttmp As String = IO.Path.Combine(stPdfpath, stPDFFileName)
                ' A folder inside the vault is checked by asking the vault for the file. A folder
                ' outside it is checked on disk. An error in either check only leaves the PDF out.
                If Tools.IsPathInFolder(stPdfpath, _oArticle._riedmVault.RootFolderPath) Then
                    Try
                        Dim pdfEpdm As Global.EPDM.Interop.epdm.IEdmFile5 = _oArticle._riedmVault.GetFileFromPath(sttmp, Nothing)

                        If Not pdfEpdm Is Nothing Then
                            'Add 3D file to xml 
                            glResult.Add(pdf3D)
                        End If
                    Catch ex As Exception

                    End Try
                Else
                    Try
                        If File.Exists(sttmp) = True Then
                            glResult.Add(pdf3D)
                        End If
                    Catch ex As Exception
                    End Try
                End If


                ' The result holds at most one 3D PDF, and is empty when the file was not found.
                Return glResult

            Catch excp As Exception
                _oArticle._ePDMGatewayStandard.myCAD_WriteInLog("Error in GetPDFs3D", False)
                _oArticle._ePDMGatewayStandard.myCAD_WriteErrInLog(excp, Err)
                Return glResult

            End Try
        End Function

        Private Function GetPDFs() As List(Of Article.AttachedFile)


            Dim glResult As New List(Of AttachedFile)
            Dim pswDrawing As SwDMDocument13 = Nothing
            Try


                ' Calls GetDrawings directly, so this does not fill or reuse the cached Drawings
                ' list.
                For Each objDrawing As Article.Drawing In GetDrawings(_oArticle.Epdmfile, _oArticle.EpdmParentFolder)
                    'Generate the attached's pdf file information
                    Dim DrawFileConverter As New FieldConverter2(objDrawing.DrawingEpdmFile, objDrawing.DrawingEpdmParentFolder, "", Nothing, _oArticle._ePDMGatewayStandard, False, Nothing, -1, True)
                    'description: получение локальной копии
                    objDrawing.DrawingEpdmFile.GetFileCopy(0, Nothing, Nothing, 1, "")

                    'get full path of drawing file
                    Dim nret As SwDmDocumentOpenError
                    ' The drawing path is its parent folder's local path plus its file name, read
                    ' from the local copy fetched just before.
                    pswDrawing = Standard_Global.pswDataManager.GetDocument(IO.Path.Combine(objDrawing.DrawingEpdmParentFolder.LocalPath, objDrawing.DrawingEpdmFile.Name), SwDmDocumentType.swDmDocumentDrawing, True, nret)

                    'msg101 description: can't load
                    If pswDrawing Is Nothing Then
                        Throw New Exception(_oArticle._ePDMGatewayStandard.mcmyCAD.Traduction2("msg101", "", "", "", "", "", "") & IO.Path.Combine(objDrawing.DrawingEpdmParentFolder.LocalPath, objDrawing.DrawingEpdmFile.Name) & "   -> err number " & CInt(nret))
                    End If

                    'Count only SheetNames are in the reference of the objDrawing
                    Dim intSheet As Integer = CType(pswDrawing.GetSheetNames(), Array).Length
                    ' Properties are extracted once per drawing, and the same list is attached to
                    ' every PDF made from that drawing.
                    Dim glPDFProperties As List(Of Attribut) = DrawFileConverter.ExtractAttributPDF(Me._oArticle._PDFinfo.PDFVariablesData)

                    ' A drawing with one sheet, or with one-PDF-per-sheet turned off, yields a
                    ' single expected PDF. Otherwise one PDF is expected per sheet.
                    If intSheet = 1 OrElse _oArticle._PDFinfo.ExportOnePDFperSheet = False Then
                        Dim stpdfName As String = System.Text.RegularExpressions.Regex.Replace(_oArticle._PDFinfo.PDFName2D, "[|]{1}([^|]*)[|]{1}", AddressOf DrawFileConverter.matchEvaluatorFunction) & ".pdf"
                        Dim pdfPath As String = System.Text.RegularExpressions.Regex.Replace(_oArticle._PDFinfo.PDFFolder2D, "[|]{1}([^|]*)[|]{1}", AddressOf DrawFileConverter.matchEvaluatorFunction)
                        Dim pdf As New AttachedFile(stpdfName, pdfPath, glPDFProperties)
                        pdf.SourceFormat = "2D"
                        'Check if file exist
                        Dim stPathPdf As String = IO.Path.Combine(pdfPath, stpdfName)
                        If Tools.IsPathInFolder(pdfPath, _oArticle._riedmVault.RootFolderPath) Then
                            Try
                                Dim pdfEpdm As Global.EPDM.Interop.epdm.IEdmFile5 = _oArticle._riedmVault.GetFileFromPath(stPathPdf, Nothing)

                                If Not pdfEpdm Is Nothing Then
                                    'Add pdf to xml 
                                    glResult.Add(pdf)
                                End If
                            Catch ex As Exception

                            End Try
                        Else
                            Try
                                If File.Exists(stPathPdf) = True Then
                                    glResult.Add(pdf)
                                End If
                            Catch ex As Exception

                            End Try
                        End If


                    Else
                        'Add the editted PDF to the list
                        For i As Integer = 0 To intSheet - 1 Step 1
                            ' Sheet numbers are padded to two digits. A template giving "DWG" for
                            ' a three-sheet drawing yields "DWG-01.pdf", "DWG-02.pdf" and
                            ' "DWG-03.pdf"; sheet 100 would give "-100".
                            Dim stpdfName As String = System.Text.RegularExpressions.Regex.Replace(_oArticle._PDFinfo.PDFName2D, "[|]{1}([^|]*)[|]{1}", AddressOf DrawFileConverter.matchEvaluatorFunction) & "-" & (i + 1).ToString("0#") & ".pdf"
                            Dim pdfPath As String = System.Text.RegularExpressions.Regex.Replace(_oArticle._PDFinfo.PDFFolder2D, "[|]{1}([^|]*)[|]{1}", AddressOf DrawFileConverter.matchEvaluatorFunction)
                            Dim pdf As New AttachedFile(stpdfName, pdfPath, glPDFProperties)
                            pdf.SourceFormat = "2D"
                            'Check if file exist
                            Dim stPathPdf As String = IO.Path.Combine(pdfPath, stpdfName)
                            If Tools.IsPathInFolder(pdfPath, _oArticle._riedmVault.RootFolderPath) Then
                                Try
                                    Dim pdfEpdm As Global.EPDM.Interop.epdm.IEdmFile5 = _oArticle._riedmVault.GetFileFromPath(stPathPdf, Nothing)

                                    If Not pdfEpdm Is Nothing Then
                                        'Add pdf to xml 
                                        glResult.Add(pdf)
                                    End If
                                Catch ex As Exception

                                End Try
                            Else
                                Try
                                    If File.Exists(stPathPdf) = True Then
                                        glResult.Add(pdf)
                                    End If
                                Catch ex As Exception

                                End Try
                            End If


                        Next i
                    End If

                    ' Le 16-19/09/2013 Pas besoin de modifier le fichier on prend directement dans le DW
                    pswDrawing.CloseDoc()
                    ' Cleared after closing, so the error handler does not close the same drawing
                    ' a second time.
                    pswDrawing = Nothing
                Next

                Return glResult
            Catch excp As Exception
                ' On error the drawing that is open is closed, and the PDFs collected from earlier
                ' drawings are still returned.
                If pswDrawing IsNot Nothing Then pswDrawing.CloseDoc()
                _oArticle._ePDMGatewayStandard.myCAD_WriteInLog("Error in GetPDFs", False)
                _oArticle._ePDMGatewayStandard.myCAD_WriteErrInLog(excp, Err)
                Return glResult

            End Try
        End Function




    End Class

    ''' <summary>
    ''' Pairs a drawing file with its parent folder, so the drawing can later be copied locally and
    ''' opened by its path.
    ''' </summary>
    Public Class Drawing
        Private _DrawingEpdmfile As Global.EPDM.Interop.epdm.IEdmFile5
        Private _DrawingEpdmParentFolder As Global.EPDM.Interop.epdm.IEdmFolder5
        Public Sub New(ByVal v_Epdmfile As Global.EPDM.Interop.epdm.IEdmFile5, ByVal v_EpdmParentFolder As Global.EPDM.Interop.epdm.IEdmFolder5)
            _DrawingEpdmfile = v_Epdmfile
            _DrawingEpdmParentFolder = v_EpdmParentFolder
        End Sub
        Public ReadOnly Property DrawingEpdmFile() As Global.EPDM.Interop.epdm.IEdmFile5
            Get
                Return Me._DrawingEpdmfile
            End Get
        End Property

        Public ReadOnly Property DrawingEpdmParentFolder() As Global.EPDM.Interop.epdm.IEdmFolder5
            Get
                Return Me._DrawingEpdmParentFolder
            End Get
        End Property
    End Class

    Public Class AttachedFile
        Private _ssFileName As String
        Private _ssFilePath As String
        Private _glProperties As List(Of Attribut)
        'Description: Add the type of file
        Public Property SourceFormat() As String
        ''' <summary>
        ''' The property list may be Nothing. 3D PDFs are created that way, and ToXML then writes no
        ''' FIELD children for them.
        ''' </summary>
        Public Sub New(ByVal v_ssFileName As String, ByVal v_ssFilePath As String, ByVal glProperties As List(Of Attribut))
            Me._ssFileName = v_ssFileName
            Me._ssFilePath = v_ssFilePath
            Me._glProperties = glProperties
        End Sub

        Public ReadOnly Property FileName() As String
            Get
                Return Me._ssFileName
            End Get
        End Property

        Public ReadOnly Property FilePath() As String
            Get
                Return Me._ssFilePath
            End Get
        End Property

        Public ReadOnly Property ListProperties() As List(Of Attribut)
            Get
                Return Me._glProperties
            End Get
        End Property


    End Class

#End Region

End Class
End Namespace
