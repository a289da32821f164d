Imports EPDM.Interop.epdm
Imports ePDMGatewayStandard2014.Talsaro.Library
Imports Talsaro.EPDM.Library
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library
Imports Talsaro.EPDM.Gateway.ImportFromERP
Imports System.Data.OleDb
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml

Public Class ClImportGateway

#Region "Declaration Variables"

    ''' <summary>
    ''' Vault session used by the import methods; the same object is also cast to IEdmUserMgr5,
    ''' IEdmVariableMgr5 and IEdmWorkflowMgr6 wherever those interfaces are needed.
    ''' </summary>
    Private _riedmVault As IEdmVault11
    ''' <summary>
    ''' Source of every import setting read here: directories, search mode and attribute,
    ''' configuration option, modification type, templates, target folder, workflow state and
    ''' comment, XSLT path, CSV separator and encoding, and SQL credentials.
    ''' </summary>
    Private _rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData)
    ''' <summary>
    ''' Helper object used for logging, translated messages, waiting, vault folder creation,
    ''' database name lookup and file check-out.
    ''' </summary>
    Private ePDMGatewayStandard As ePDMGatewayStandard2014.Standard
    ''' <summary>
    ''' User logged in when the instance was built; its ID is passed to the check-out in
    ''' ProcessFileSync.
    ''' </summary>
    Private _iedmUser As IEdmUser5

    Public Enum DocType
        NONE = 0
        SLDPRT = 1
        SLDASM = 2
    End Enum

    Public Enum IdentType
        FileName = 0
        VarValue = 1
        Mixed = 2
    End Enum

    ''' <summary>
    ''' Interprets a search formula such as "|I#FileName|" or "|Number|" and, for each article
    ''' identifier, decides whether it is a full file name, a name without extension, a file ID or
    ''' the value of vault variables to search on. The constructor runs Compute, so the variable
    ''' list is ready before Extract is first called; callers create one instance per article and
    ''' read the three file properties after Extract.
    ''' </summary>
    Public Class ArticleIdentifier

        Private _IdentType As IdentType
        Private _sFormule As String
        ''' <summary>
        ''' Names of vault variables whose pipe-delimited token appears in the formula, as returned
        ''' by the vault, filled by Compute; stays empty when the formula holds only tokens the
        ''' vault does not know as variables.
        ''' </summary>
        Private _glVars As List(Of String)
        ''' <summary>
        ''' The vault viewed through the variable-manager interface; assigned in the constructor
        ''' before Compute needs it.
        ''' </summary>
        Private iedmVariableMgr As IEdmVariableMgr5
        Private _iedmVault As IEdmVault11

        ''' <summary>
        ''' Stores the formula and vault, builds the empty variable list and parses the formula at
        ''' once; the variable manager must be assigned first because the regex evaluator calls
        ''' GetVariable.
        ''' </summary>
        Public Sub New(ByVal v_iedmVault As IEdmVault11, ByVal v_sFormule As String)
            _sFormule = v_sFormule
            _iedmVault = v_iedmVault
            _glVars = New List(Of String)
            iedmVariableMgr = _iedmVault
            Compute()
        End Sub

        Public ReadOnly Property HasFileNameWithExtention As Boolean
            Get
                ' Tokens are matched literally with their pipes, so only the exact text
                ' "|I#FileName|" in the formula sets this flag.
                Return _sFormule.Contains("|I#FileName|")
            End Get
        End Property

        Public ReadOnly Property HasFileID As Boolean
            Get
                Return _sFormule.Contains("|I#pdmweid|")
            End Get
        End Property

        Public ReadOnly Property HasFileNameWithoutExtention As Boolean
            Get
                Return _sFormule.Contains("|I#FileNameWithoutExtention|")
            End Get
        End Property

        Private _sFileNameWithExtention As String
        Public ReadOnly Property FileNameWithExtention As String
            Get
                Return _sFileNameWithExtention
            End Get
        End Property

        Private _sFileNameWithoutExtention As String
        Public ReadOnly Property FileNameWithoutExtention As String
            Get
                Return _sFileNameWithoutExtention
            End Get
        End Property

        Private _sFileID As String
        ''' <summary>
        ''' Filled by Extract in file-ID mode; SeachDocumentXML compares it with each search
        ''' result's ID after converting it with Val.
        ''' </summary>
        Public ReadOnly Property FileID As String
            Get
                Return _sFileID
            End Get
        End Property

        ''' <summary>
        ''' Routes one identifier string according to the formula. With no known variables it fills
        ''' one of the file-name, name-without-extension or file-ID fields, or returns the
        ''' identifier under an empty key; with known variables and neither file-name token, the
        ''' returned dictionary maps each variable name to the identifier, and the caller adds those
        ''' pairs as search conditions.
        ''' </summary>
        Public Function Extract(ByVal v_sIdent As String) As Dictionary(Of String, String)
            Extract = New Dictionary(Of String, String)
            ' Example: formula "|Number|" where Number is a vault variable gives _glVars =
            ' {"Number"}, and Extract("A-100") returns {"Number": "A-100"} with the three file
            ' fields left unset. A variable named twice in the formula appears twice in _glVars,
            ' and the second Add then throws on the duplicate key.
            If _glVars.Count <> 0 Then
                For i As Integer = 0 To _glVars.Count - 1
                    If Not HasFileNameWithExtention AndAlso Not HasFileNameWithoutExtention Then
                        Extract.Add(_glVars(i), v_sIdent)
                    ElseIf Not HasFileNameWithExtention Then
                        _sFileNameWithExtention = v_sIdent
                    ElseIf Not HasFileNameWithoutExtention Then
                        _sFileNameWithoutExtention = v_sIdent
                    ElseIf Not HasFileID Then
                        _sFileID = v_sIdent
                    End If
                Next
            Else
                ' Without variables exactly one field is set, tested in this order, so a formula
                ' holding both file-name tokens only fills FileNameWithExtention.
                If HasFileNameWithExtention Then
                    _sFileNameWithExtention = v_sIdent
                ElseIf HasFileNameWithoutExtention Then
                    _sFileNameWithoutExtention = v_sIdent
                ElseIf HasFileID Then
                    _sFileID = v_sIdent
                Else
                    ' No recognised token: the identifier is returned under an empty key, which
                    ' the callers then pass to AddVariable as a search condition with an empty
                    ' name.
                    Extract.Add("", v_sIdent)
                End If
            End If

        End Function

        ''' <summary>
        ''' The replaced string is discarded; Regex.Replace runs only so that matchEvaluatorFunction
        ''' sees each pipe-delimited token once. Matches do not overlap, so "|A|B|" yields only
        ''' "|A|", because the pipe after A is consumed by the first match.
        ''' </summary>
        Public Sub Compute()
            System.Text.RegularExpressions.Regex.Replace(_sFormule, "[|]{1}([^|]*)[|]{1}", AddressOf matchEvaluatorFunction)
        End Sub

        ''' <summary>
        ''' Strips the pipes from the matched token, asks the vault for a variable of that name and
        ''' records the name the vault returns. A null result or an exception leaves _glVars
        ''' unchanged, and the returned empty string is never used by Compute.
        ''' </summary>
        Function matchEvaluatorFunction(ByVal v_Match As Match) As String
            matchEvaluatorFunction = ""
            Try
                Dim sVar As String = v_Match.Value.Replace("|", "")
                Dim fVar As IEdmVariable5 = iedmVariableMgr.GetVariable(sVar)
                If fVar IsNot Nothing Then
                    _glVars.Add(fVar.Name)
                End If
            Catch ex As Exception
                Return ""
            End Try

        End Function

        ''' <summary>
        ''' Performs the same variable lookup and recording as matchEvaluatorFunction.
        ''' </summary>
        Function matchIdentEvaluatorFunction(ByVal v_Match As Match) As String
            matchIdentEvaluatorFunction = ""
            Try
                Dim sVar As String = v_Match.Value.Replace("|", "")
                Dim fVar As IEdmVariable5 = iedmVariableMgr.GetVariable(sVar)
                If fVar IsNot Nothing Then
                    _glVars.Add(fVar.Name)
                End If
            Catch ex As Exception
                Return ""
            End Try

        End Function

    End Class

#End Region

    ''' <summary>
    ''' Keeps the collaborators for all later calls and reads the logged-in user once; any exception
    ''' is rethrown unchanged to the caller, so a failed construction leaves no instance.
    ''' </summary>
    Public Sub New(ByVal v_riedmVault As IEdmVault11, ByVal v_redmCmd As EdmCmd, ByVal rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), ByVal _ePDMGStandard As ePDMGatewayStandard2014.Standard)
        Try
            ePDMGatewayStandard = _ePDMGStandard
            _riedmVault = v_riedmVault
            _rtcmTaskConfigMng = rtcmTaskConfigMng
            ' The vault must also implement IEdmUserMgr5 for this assignment to succeed; the user
            ' read here is reused by ProcessFileSync when it checks files out.
            Dim userMgr As IEdmUserMgr5 = _riedmVault
            _iedmUser = userMgr.GetLoggedInUser()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Process Import on XML File
    ''' </summary>
    Public Function ProcessImportFromXML(ByVal glFields As Dictionary(Of String, String)) As Boolean
        ' Handles every *.xml file in ImportDirectory\ERP, oldest first. Each file is loaded and
        ' optionally reshaped by the configured XSLT. SeachDocumentXML collects the matching vault
        ' files, the action named in EPDM_GATEWAY_ACTION is applied to them, and the file is
        ' archived. Returns True when there is nothing to process or no step failed; a failure in
        ' one file is logged and the loop continues with the next file.
        Dim alxmlXML As XmlManagement = New XmlManagement
        Dim alxmlARTICLEXML As New XmlManagement
        Dim sxmlRootNode As XmlNode
        Dim sxmlTypeActionNode As XmlNode
        Dim ssRootPath As String
        Dim slTypeImport As String
        Dim glFilesAndParents As List(Of FileAndParent)

        ' Input is read from the ERP subfolder, and handled files go to the Archives subfolder,
        ' both under the configured import directory.
        Dim sImportDir As String = System.IO.Path.Combine(_rtcmTaskConfigMng.Configuration.TaskImport_ImportDirectory, "ERP")
        Dim sArchiveDir As String = System.IO.Path.Combine(_rtcmTaskConfigMng.Configuration.TaskImport_ImportDirectory, "Archives")
        ' Overall result of the call: any failure in any file clears it and nothing sets it back,
        ' so one bad file makes the method return False.
        Dim blMoveFile As Boolean = True
        Dim stTypeSeach As String
        ' Becomes True only for attribute searches with the ResultSearch configuration option; it
        ' later tells the import methods to write each file's lstConfigToImport instead of
        ' following the configured configuration rule.
        Dim blSearchConfigToProcess As Boolean = False
        Try
            ' No XML files means no work and a True result, returned before anything is logged.
            If Directory.GetFiles(sImportDir, "*.xml", SearchOption.TopDirectoryOnly).Length = 0 Then Return True

            AddErrorLog("Service Processing Import...", True)
            Dim blMoveCurrentFile As Boolean
            Dim lstXmlFiles As List(Of FileInfo)
            Dim lstSortedFiles As List(Of FileInfo)
            ' Builds the formula handed to ArticleIdentifier from the search mode; for example
            ' attribute mode with SearchAttribut "Number" gives "|Number|", a variable token,
            ' while the other modes give the fixed I# tokens.
            Select Case _rtcmTaskConfigMng.Configuration.TaskImport_TypeSearch
                Case TaskConfigData.eTypeSearch.Attribut
                    stTypeSeach = "|" & _rtcmTaskConfigMng.Configuration.TaskImport_SearchAttribut & "|"
                    If _rtcmTaskConfigMng.Configuration.TaskImport_OptionsConfiguration = TaskConfigData.eTypeOptionsConfiguration.ResultSearch Then
                        blSearchConfigToProcess = True
                    End If
                Case TaskConfigData.eTypeSearch.FileNameWithExtention
                    stTypeSeach = "|I#FileName|"
                Case TaskConfigData.eTypeSearch.FileNameWithoutExtention
                    stTypeSeach = "|I#FileNameWithoutExtention|"
                Case TaskConfigData.eTypeSearch.IDPDM
                    stTypeSeach = "|I#pdmweid|"
                ' An unknown search mode aborts the whole run before any file is opened.
                Case Else
                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg031", "", "", "", "", "", ""))
                    Return False

            End Select

            '******************************************************
            ' ON PARCOURE CHAQUE XML 
            '*****************************************************
            blMoveCurrentFile = True
            lstXmlFiles = New List(Of FileInfo)
            For Each sFile As String In Directory.GetFiles(sImportDir, "*.xml", SearchOption.TopDirectoryOnly)
                lstXmlFiles.Add(New FileInfo(sFile))
            Next
            ' Files are handled in creation-time order, so when two files set the same variable on
            ' the same file the newer file is applied last.
            lstSortedFiles = (From x In lstXmlFiles Order By x.CreationTime).ToList
            ' Waits through the helper before the first file is opened.
            ePDMGatewayStandard.mcStandard.Wait(2)

            For Each flFileToprocess As FileInfo In lstSortedFiles
                ' Per-file success flag, reset for each file; when TaskImport_NoMoveErrorFile is
                ' set it decides whether this file is archived or left in place.
                blMoveCurrentFile = True
                Dim rsImportFile As String = flFileToprocess.FullName
                Dim stErrorPath As String = ""
                Try
                    ' A fresh list for each file, so files collected from one input are never
                    ' applied with another input's values.
                    glFilesAndParents = New List(Of FileAndParent)

                    AddErrorLog("")
                    AddErrorLog("---------------------------------------")
                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg032", "", "", "", "", "", "") & rsImportFile)

                    '***********************************************************************************
                    ' ON CHARGE LE XML
                    '************************************************************************************
                    alxmlXML = New XmlManagement
                    ' The file is parsed as XML before its extension is tested, so a malformed
                    ' file throws here and is reported by the per-file handler.
                    alxmlXML.OpenFile(rsImportFile)

                    ' An EPDM_GATEWAY root marks the gateway's own format; without it the analysis
                    ' below falls back to a bare PRODUCTS/PRODUCT layout.
                    sxmlRootNode = alxmlXML.FindNode("./EPDM_GATEWAY")
                    '********************
                    ' CAS XML DETECTED
                    '******************************
                    If Not rsImportFile.ToLower.EndsWith(".xml") Then
                        ' Directory.GetFiles with a three-letter pattern such as "*.xml" also
                        ' returns extensions that only begin with xml, which is how a name not
                        ' ending in .xml reaches this branch. Such input is rejected unless XSLT
                        ' is enabled and its file exists; Or evaluates both sides, so GetPathXSLT
                        ' runs even when XSLT is off.
                        If Not _rtcmTaskConfigMng.Configuration.TaskImport_ApplyXSLT Or Not File.Exists(GetPathXSLT()) Then
                            Throw New Exception(ePDMGatewayStandard.mcmyCAD.Traduction2("msg033", "", "", "", "", "", ""))
                        Else
                            ' ON TRANSFORME LES ELEMENTS AVEC LE FICHIER XSLT from GED FORMATE
                            Try
                                ' Starts an empty EPDM_GATEWAY document whose action element is
                                ' fixed to Import_Attributs, so converted CSV rows are always
                                ' handled as an attribute import.
                                alxmlXML = New XmlManagement("EPDM_GATEWAY", "1.0", "utf-8", True)
                                Dim sxmlParentNode As XmlNode = alxmlXML.FindNode("EPDM_GATEWAY")
                                sxmlTypeActionNode = alxmlXML.oXml.CreateNode(XmlNodeType.Element, "EPDM_GATEWAY_ACTION", "")
                                sxmlParentNode.AppendChild(sxmlTypeActionNode)
                                alxmlXML.SetAttributeValue(sxmlTypeActionNode, "", "name", "Type")
                                alxmlXML.SetAttributeValue(sxmlTypeActionNode, "", "value", "Import_Attributs")

                                ' ON TRANSFORME LE CSV EN XML AVANT

                                Dim doc As New XmlDocument
                                ' Reads the file as CSV with a header row, exposing each data row
                                ' as a PRODUCT element under a PRODUCTS root, split on the
                                ' configured separator.
                                Dim reader As New XmlCsvReader(New Uri(rsImportFile), doc.NameTable)
                                ' Set properties accordingly.
                                reader.FirstRowHasColumnNames = True
                                reader.RootName = "PRODUCTS"
                                reader.RowName = "PRODUCT"
                                reader.separator = _rtcmTaskConfigMng.Configuration.TaskImport_stSeparateurCSV
                                ' Use the XmlCsvReader like any other XmlReader.
                                doc.Load(reader)

                                '**********************************
                                ' PROCES XLST TO GET XML WE NEED
                                '*********************************
                                Dim sXslPath As String = GetPathXSLT()
                                ' Brings the latest vault version of the XSLT into the local cache
                                ' when its path lies inside the vault; a path outside the vault is
                                ' left as it is.
                                getFileLastVersion(0, sXslPath, _riedmVault)
                                Dim prdouctsNode As XmlNode
                                ' When the configured XSLT file is absent, the fixed file name
                                ' Transform_ARTICLE_Import.xsl is passed to the transform instead.
                                If File.Exists(sXslPath) Then
                                    prdouctsNode = alxmlXML.ApplyXLSTtoNode(sXslPath, doc.SelectSingleNode("/"))
                                Else
                                    prdouctsNode = alxmlXML.ApplyXLSTtoNode("Transform_ARTICLE_Import.xsl", doc.SelectSingleNode("/"))
                                End If

                                If prdouctsNode IsNot Nothing Then
                                    ' Only the /PRODUCTS subtree of the transform output is copied
                                    ' under EPDM_GATEWAY, and the manager is reloaded from that
                                    ' XML so the later XPath queries see the combined tree.
                                    Dim nodeImport As XmlNode = sxmlParentNode.OwnerDocument.ImportNode(prdouctsNode.SelectSingleNode("/PRODUCTS"), True)
                                    sxmlParentNode.AppendChild(nodeImport)
                                    alxmlXML.OpenString(sxmlParentNode.OuterXml)
                                End If
                                ' ON PREND LA PARTIE CHIFFREE AVEC LES ARTICLES UNIQUEMENT
                                sxmlRootNode = alxmlXML.FindNode("./EPDM_GATEWAY")


                            Catch ex As Exception
                                AddErrorLog("Erreur lors de l'application du fichier XSLT:")
                                ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
                                ' A transform failure marks the run as failed but does not stop
                                ' this file; analysis continues with the documents as they stand
                                ' after the error.
                                blMoveFile = False
                            End Try
                        End If

                    Else
                        ' ON PEUT AVOIR APPELER EN MEME TEMPS LA FONCTION D'IMPORT DES CSV                    
                        If _rtcmTaskConfigMng.Configuration.TaskImport_ApplyXSLT Then
                            ' Even a file already in XML form is reshaped by the XSLT when the
                            ' option is on; if the XSLT file is absent the loaded document is used
                            ' unchanged.
                            Try
                                Dim sXslPath As String = GetPathXSLT()
                                getFileLastVersion(0, sXslPath, _riedmVault)
                                If System.IO.File.Exists(sXslPath) Then
                                    ' The transform output replaces the loaded document entirely,
                                    ' and the EPDM_GATEWAY root is looked up again in the new one.
                                    Dim sString As String = TransformXMLDocument(alxmlXML.oXml, sXslPath)
                                    alxmlXML = New XmlManagement
                                    alxmlXML.OpenString(sString)
                                    ' ON PREND LA PARTIE CHIFFREE AVEC LES ARTICLES UNIQUEMENT
                                    sxmlRootNode = alxmlXML.FindNode("./EPDM_GATEWAY")
                                End If

                            Catch ex As Exception
                                AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg034", "", "", "", "", "", ""))
                                ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
                                blMoveFile = False
                            End Try
                        End If
                    End If


                    ' The archive target keeps the input's file name, for example ERP\order1.xml
                    ' is archived as Archives\order1.xml.
                    If sArchiveDir <> "" Then
                        stErrorPath = Path.Combine(sArchiveDir, Path.GetFileName(rsImportFile))
                    Else
                        AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg034", "", "", "", "", "", ""))
                        blMoveFile = False
                    End If

                    '*******************************************************
                    ' ON ANALYSE LE FICHIER XML
                    '*******************************************************

                    If sxmlRootNode Is Nothing Then
                        ' Without an EPDM_GATEWAY root the products are read from a bare PRODUCTS
                        ' list and treated as an attribute import; otherwise the value attribute
                        ' of EPDM_GATEWAY_ACTION chooses between Import_Attributs and
                        ' Import_Perimes.
                        ssRootPath = "./PRODUCTS/PRODUCT"
                        slTypeImport = "Import_Attributs"
                    Else
                        sxmlTypeActionNode = alxmlXML.FindNode("./EPDM_GATEWAY/EPDM_GATEWAY_ACTION")
                        slTypeImport = alxmlXML.GetAttributeValue(sxmlTypeActionNode, "", "value")
                        ssRootPath = "./EPDM_GATEWAY/PRODUCTS/PRODUCT"
                    End If


                    ' ON RECUPERE LES ARTICLES A IMPORTER

                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg036", "", "", "", "", "", ""))
                    ' Fills glFilesAndParents with the vault files matched or created for each
                    ' PRODUCT; a False result marks the run failed, but the files that were found
                    ' are still imported below.
                    If Not SeachDocumentXML(glFilesAndParents, alxmlXML, ssRootPath, slTypeImport, glFields, stTypeSeach) Then
                        blMoveFile = False
                    End If

                    '*******************************************************
                    ' ON IMPORTE LES FICHIERS PERIMES OU NON
                    '*******************************************************
                    If glFilesAndParents.Count <> 0 Then
                        ' Import_Perimes changes the workflow state of the matched files and
                        ' Import_Attributs writes their variables; any other action value collects
                        ' files but applies nothing and reports no failure.
                        If slTypeImport = "Import_Perimes" Then
                            AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg037", "", "", "", "", "", ""))
                            AddErrorLog("---------------------------------------")
                            If Not ImportPerimes(glFilesAndParents) Then
                                blMoveFile = False
                                blMoveCurrentFile = False
                            End If

                        ElseIf slTypeImport = "Import_Attributs" Then

                            ' API mode writes through the batch-update utility with check-out and
                            ' check-in; any other modification type writes rows directly into the
                            ' vault database over OLE DB.
                            Select Case _rtcmTaskConfigMng.Configuration.TaskImport_TypeModification
                                Case TaskConfigData.eTypeModificationImport.API
                                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg038", "", "", "", "", "", ""))
                                    If Not ImportAttributsAPI(glFilesAndParents, blSearchConfigToProcess) Then
                                        blMoveFile = False
                                        blMoveCurrentFile = False
                                    End If

                                Case Else
                                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg039", "", "", "", "", "", ""))
                                    AddErrorLog("---------------------------------------")
                                    If Not ImportAttributsSQL(glFilesAndParents, blSearchConfigToProcess) Then
                                        blMoveFile = False
                                        blMoveCurrentFile = False
                                    End If

                            End Select
                        End If
                    Else
                        AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg040", "", "", "", "", "", ""))
                        blMoveFile = False
                        blMoveCurrentFile = False
                    End If

                    '*********************************************************
                    ' DEPLACEMENT DES FICHIERS XML EN ERREUR
                    '********************************************************
                    Try
                        ' Failed files stay in the ERP folder only when TaskImport_NoMoveErrorFile
                        ' is set; otherwise successes and failures alike move to the archive,
                        ' replacing an archived file of the same name.
                        If _rtcmTaskConfigMng.Configuration.TaskImport_NoMoveErrorFile AndAlso Not blMoveCurrentFile Then
                            AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg041-1", "", "", "", "", "", ""))
                        Else
                            AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg041", "", "", "", "", "", ""))
                            If stErrorPath <> "" Then
                                CreateFolder(Path.GetDirectoryName(stErrorPath))
                                If File.Exists(stErrorPath) Then File.Delete(stErrorPath)
                                File.Move(rsImportFile, stErrorPath)
                            End If
                        End If
                    Catch ex As Exception
                        AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg042", "", "", "", "", "", ""))
                        blMoveFile = False
                    End Try
                Catch ex As Exception
                    ' Any exception for this file, including the one raised for unsupported input,
                    ' is logged with the file name and the loop moves on; the file is then not
                    ' archived, because the move step was never reached.
                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg043", "", "", "", "", "", "") & rsImportFile & "': " & ex.Message & vbNewLine)
                    blMoveFile = False
                End Try
                AddErrorLog("---------------------------------------")
            Next
            ' True only if no file in the batch failed at any stage.
            Return blMoveFile

        Catch ex As Exception
            Me.ePDMGatewayStandard.myCAD_WriteInLog("Error in ProcessImportFromXML", False)
            Me.ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' For each PRODUCT node under ssRootPath, reads the identifier, configuration, template type
    ''' and path from FIND or FIELD children, searches the vault and adds a FileAndParent to
    ''' _gliedmFilesAndParents. Each entry carries the chosen configurations and the mapped property
    ''' values; a file matched again with the same configuration set is merged, later values
    ''' winning. When nothing matches and article creation is enabled, the file is created from the
    ''' template named by TYPE. Returns False when an article could not be read or created, a file
    ''' ID failed to resolve, or an unexpected error occurred.
    ''' </summary>
    Private Function SeachDocumentXML(ByRef _gliedmFilesAndParents As List(Of FileAndParent), ByVal _alxmlARTICLEXML As XmlManagement,
                                      ByVal ssRootPath As String, ByVal sImportType As String, ByVal glFields As Dictionary(Of String, String), ByVal stTypeSeach As String) As Boolean

        Dim flFileToAdd As FileAndParent
        Dim sxmlArticleNode As XmlNode
        Dim sxmlARTICLEField As XmlNode
        Dim sxmlConfigField As XmlNode
        Dim sxmlTypeField As XmlNode
        Dim sxmlPathField As XmlNode
        Dim stFileName As String
        Dim stConfName As String
        Dim stFilePath As String = ""
        ' Set True once any identifier variable is added to the search, and handed to
        ' AddConfigurationResult along with that variable's name and value.
        Dim blIsConfig038 As Boolean = False
        Dim fFile As IEdmFile5
        Dim fFolder As IEdmFolder6
        Dim stFieldName As String = ""
        Dim stFieldValue As String = ""

        Dim dictVPDMWithIdentifier As Dictionary(Of String, String)
        Dim iedmSearch5 As IEdmSearch6
        Dim iedmSearchResult As IEdmSearchResult5
        Dim sSearchString As String = ""
        Dim sArticleTemplateType As String = ""
        Dim blFileFound As Boolean = False
        ' Result flag, cleared by any article whose fields cannot be read or that cannot be
        ' created; processing of the remaining articles continues either way.
        Dim bAtLeastOneTemplateExist As Boolean = True

        ' ON VERIFIE QUIL ON UN CHAMP POUR IDENTIFIER LE DOCUMENT (NOMDOC OU IDPDM)
        AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg071", "", "", "", "", "", ""))
        Try
            ' Articles are handled independently; the per-article values are reset first so an
            ' absent field does not inherit the previous article's value.
            For Each sxmlArticleNode In _alxmlARTICLEXML.FindNodes(ssRootPath)

                flFileToAdd = Nothing
                stFilePath = String.Empty
                stFieldValue = ""
                stFieldName = ""
                sxmlConfigField = Nothing
                sArticleTemplateType = String.Empty
                sxmlARTICLEField = Nothing
                AddErrorLog("---------------------------------------")
                Try
                    ' Identification fields are looked up first as FIND children, accepting Name
                    ' or NAME, CONFIG, Config or Configuration, TYPE and PATH.
                    sxmlARTICLEField = _alxmlARTICLEXML.FindNode(sxmlArticleNode, "FIND[@name='Name']")
                    If sxmlARTICLEField Is Nothing Then
                        sxmlARTICLEField = _alxmlARTICLEXML.FindNode(sxmlArticleNode, "FIND[@name='NAME']")
                    End If
                    sxmlConfigField = _alxmlARTICLEXML.FindNode(sxmlArticleNode, "FIND[@name='CONFIG']")
                    If sxmlConfigField Is Nothing Then sxmlConfigField = _alxmlARTICLEXML.FindNode(sxmlArticleNode, "FIND[@name='Config']")
                    If sxmlConfigField Is Nothing Then sxmlConfigField = _alxmlARTICLEXML.FindNode(sxmlArticleNode, "FIND[@name='Configuration']")
                    sxmlTypeField = _alxmlARTICLEXML.FindNode(sxmlArticleNode, "FIND[@name='TYPE']")
                    sxmlPathField = _alxmlARTICLEXML.FindNode(sxmlArticleNode, "FIND[@name='PATH']")

                    ' An empty default is passed for these four reads, so a missing FIND node
                    ' yields an empty string.
                    stFileName = _alxmlARTICLEXML.GetAttributeValue(sxmlARTICLEField, "", "value", "")
                    stConfName = _alxmlARTICLEXML.GetAttributeValue(sxmlConfigField, "", "value", "")
                    sArticleTemplateType = _alxmlARTICLEXML.GetAttributeValue(sxmlTypeField, "", "value", "")
                    stFilePath = _alxmlARTICLEXML.GetAttributeValue(sxmlPathField, "", "value", "")

                    ' When FIND supplies no name, FIELD children are searched instead (Name, name
                    ' or Identifiant_Doc), and configuration, type and path are filled from FIELD
                    ' only where FIND left them unset.
                    If stFileName = "" Then
                        sxmlARTICLEField = _alxmlARTICLEXML.FindNode(sxmlArticleNode, "FIELD[@name='Name']")
                        If sxmlARTICLEField Is Nothing Then sxmlARTICLEField = _alxmlARTICLEXML.FindNode(sxmlArticleNode, "FIELD[@name='name']")
                        If sxmlARTICLEField Is Nothing Then sxmlARTICLEField = _alxmlARTICLEXML.FindNode(sxmlArticleNode, "FIELD[@name='Identifiant_Doc']")

                        If sxmlConfigField Is Nothing Then
                            sxmlConfigField = _alxmlARTICLEXML.FindNode(sxmlArticleNode, "FIELD[@name='CONFIG']")
                            If sxmlConfigField Is Nothing Then sxmlConfigField = _alxmlARTICLEXML.FindNode(sxmlArticleNode, "FIELD[@name='Configuration']")
                        End If
                        If sxmlTypeField Is Nothing Then
                            sxmlTypeField = _alxmlARTICLEXML.FindNode(sxmlArticleNode, "FIELD[@name='TYPE']")
                            If sxmlTypeField Is Nothing Then sxmlTypeField = _alxmlARTICLEXML.FindNode(sxmlArticleNode, "FIELD[@name='TYPE_FICHIER']")
                        End If

                        If sxmlTypeField IsNot Nothing Then sArticleTemplateType = _alxmlARTICLEXML.GetAttributeValue(sxmlTypeField, "", "value")
                        If sxmlPathField Is Nothing Then sxmlPathField = _alxmlARTICLEXML.FindNode(sxmlArticleNode, "FIELD[@name='PATH']")
                        If sxmlPathField IsNot Nothing Then stFilePath = _alxmlARTICLEXML.GetAttributeValue(sxmlPathField, "", "value")
                    End If

                Catch ex As Exception
                    ' A malformed article is logged and flags the result as failed, but the search
                    ' code below still runs with whatever values were read.
                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg044", "", "", "", "", "", ""))
                    bAtLeastOneTemplateExist = False
                End Try

                '************************************************************************************
                ' ON EST DANS LE CAS Identifiants_Documents
                ' EN FONCTION DU FORMAT DU CARACTERE SPECIAL ON PERMET DE DETERMINER SI C'EST UN NOM OU UN ID
                '************************************************************************************

                stFileName = _alxmlARTICLEXML.GetAttributeValue(sxmlARTICLEField, "", "value")
                ' The identifier is read again from the chosen name node, and a new
                ' ArticleIdentifier parses the search formula for this article.
                Dim oArticleIdentifier As New ArticleIdentifier(_riedmVault, stTypeSeach)

                ' An article with a blank identifier is skipped without a search, a creation or a
                ' change to the result flag.
                If stFileName.Trim <> "" Then

                    ' ON EXTRAIT LA VALEUR DE LA VARIABLE
                    ' SI NOM DU FICHIER ON RECUPERERE LE NOM DU FICHIER UNIQUMEENT LE NOM DU FICHIER
                    ' SINON ON RECUPERERE UNIQUEMENT LA VALEUR TRAVERS LE CHAMPS ET LE DOCID
                    dictVPDMWithIdentifier = oArticleIdentifier.Extract(stFileName)

                    ' The search file-name pattern follows the identifier kind: the exact name,
                    ' the name plus ".%", the name of the file fetched by ID, or "%.%" when the
                    ' identifier is a variable value; for example "BRACKET-01" in
                    ' without-extension mode searches "BRACKET-01.%".
                    If oArticleIdentifier.FileNameWithExtention <> "" Then
                        sSearchString = oArticleIdentifier.FileNameWithExtention
                    ElseIf oArticleIdentifier.FileNameWithoutExtention <> "" Then
                        sSearchString = oArticleIdentifier.FileNameWithoutExtention & ".%"
                    ElseIf oArticleIdentifier.FileID <> "" Then
                        Try
                            AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg045.1", "", "", "", "", "", "") & stFileName)
                            ' In ID mode the identifier string is passed to GetObject and the
                            ' fetched file's name becomes the pattern; a failure here returns
                            ' False at once, so no later article of this input is searched.
                            sSearchString = CType(_riedmVault.GetObject(EdmObjectType.EdmObject_File, stFileName), IEdmFile5).Name
                        Catch ex As Exception
                            AddErrorLog(ex.Message)
                            AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg056", "", "", "", "", "", ""))
                            Return False
                        End Try
                    Else
                        sSearchString = "%.%" 'on recherche tout
                    End If

                    ' Without a configuration field the configuration name "@" is used.
                    If sxmlConfigField IsNot Nothing Then
                        stConfName = _alxmlARTICLEXML.GetAttributeValue(sxmlConfigField, "", "value")
                    Else
                        stConfName = "@"
                    End If

                    iedmSearchResult = Nothing
                    fFile = Nothing
                    fFolder = Nothing

                    '--------------------------------
                    'lecture des documents à importer
                    '--------------------------------
                    iedmSearch5 = _riedmVault.CreateSearch
                    ' The search starts at the configured folder ID, descends into subfolders and
                    ' returns files only.
                    iedmSearch5.StartFolderID = _rtcmTaskConfigMng.Configuration.TaskImport_SearchSpecificPathID
                    iedmSearch5.Recursive = True
                    iedmSearch5.FindFiles = True
                    iedmSearch5.FindFolders = False
                    iedmSearch5.FileName = sSearchString
                    iedmSearch5.SetToken(EdmSearchToken.Edmstok_FindFolders, False)

                    ' ON AJOUTE LE CRITERE DE RECHERCHE QU'IL NOUS MANQUE
                    Dim stSearchPropriétés As String = String.Empty
                    ' Each identifier variable becomes a search condition. _ and % are wrapped in
                    ' brackets so they are taken literally; when the value holds square brackets,
                    ' each bracket first becomes a pipe and finally an unescaped _. Trace:
                    ' "A_B[1]" gives "A_B|1|", then "A[_]B|1|", then "A[_]B_1_".
                    For iField As Integer = 0 To dictVPDMWithIdentifier.Count - 1
                        stFieldName = dictVPDMWithIdentifier.Keys(iField)
                        stFieldValue = dictVPDMWithIdentifier(stFieldName)
                        Dim stFieldValueTemp As String = stFieldValue
                        blIsConfig038 = True

                        ' Collects a readable list of the search conditions, used only in the log
                        ' line below.
                        stSearchPropriétés = stSearchPropriétés & Environment.NewLine & ePDMGatewayStandard.mcmyCAD.Traduction2("msg045-1", stFieldName, stFieldValue, "", "", "", "")

                        ' On doit formatter la valeur car si c'est un nom de fichier alors il faut echapper les parenthese et/ou les underscore
                        ' il taut change le symbole qui isole la valeur de la variable de recherche
                        If stFieldValueTemp.Contains("[") Or stFieldValueTemp.Contains("]") Then
                            stFieldValueTemp = stFieldValueTemp.Replace("[", "|")
                            stFieldValueTemp = stFieldValueTemp.Replace("]", "|")
                            stFieldValueTemp = stFieldValueTemp.Replace("_", "[_]")
                            stFieldValueTemp = stFieldValueTemp.Replace("%", "[%]")
                            stFieldValueTemp = stFieldValueTemp.Replace("|", "_")
                        Else
                            stFieldValueTemp = stFieldValueTemp.Replace("_", "[_]")
                            stFieldValueTemp = stFieldValueTemp.Replace("%", "[%]")
                        End If

                        iedmSearch5.AddVariable(stFieldName, stFieldValueTemp)
                    Next

                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg045", "", "", "", "", "", "") & sSearchString & stSearchPropriétés)
                    ' Walks the search results: in ID mode only the result whose ID equals the
                    ' identifier is used and the loop stops after it; otherwise every result
                    ' passing the optional case-sensitive check is processed.
                    iedmSearchResult = iedmSearch5.GetFirstResult
                    If iedmSearchResult IsNot Nothing Then
                        blFileFound = False
                        While iedmSearchResult IsNot Nothing
                            If oArticleIdentifier.FileID <> "" Then
                                ' Val reads the leading number of the identifier, so the
                                ' identifier "1234" selects the result whose ID is 1234 and skips
                                ' every other result.
                                If iedmSearchResult.ID = CInt(Val(oArticleIdentifier.FileID)) Then
                                    GoTo searchedcase1
                                Else
                                    iedmSearchResult = iedmSearch5.GetNextResult
                                    Continue While
                                End If
                            Else
                                ' The vault search can return names that differ in letter case or
                                ' that only fit the ".%" wildcard; with
                                ' TaskImport_SearchCaseSensitive those are skipped unless the full
                                ' name, or the name without extension, is exactly equal.
                                If _rtcmTaskConfigMng.Configuration.TaskImport_SearchCaseSensitive Then
                                    If oArticleIdentifier.FileNameWithExtention <> "" Then
                                        If iedmSearchResult.Name = oArticleIdentifier.FileNameWithExtention Then
                                            GoTo searchedcase1
                                        Else
                                            iedmSearchResult = iedmSearch5.GetNextResult ' test parce que cas de la variable à AA à trouver avec un rech avec des % (on examine car n'est pas celui qui differe que par la case.
                                            Continue While
                                        End If
                                    ElseIf oArticleIdentifier.FileNameWithoutExtention <> "" Then
                                        If Path.GetFileNameWithoutExtension(iedmSearchResult.Name) <> oArticleIdentifier.FileNameWithoutExtention Then
                                            iedmSearchResult = iedmSearch5.GetNextResult ' test parce que cas de la variable à AA à trouver avec un rech avec des % (on examine car n'est pas celui qui differe que par la case.
                                            Continue While
                                        End If
                                    End If
                                End If
                            End If

' Common handling for an accepted result, reached by falling through or by GoTo from the checks
' above.
searchedcase1:

                            ' GetFileFromPath returns the file and fills fFolder with its parent
                            ' folder, which the later check-out and state change calls need.
                            fFile = _riedmVault.GetFileFromPath(iedmSearchResult.Path, fFolder)
                            flFileToAdd = New FileAndParent(fFile, fFolder, stConfName)


                            ' ResultSearch lets AddConfigurationResult fill lstConfigToImport,
                            ' This uses the configuration named by the article, and All adds an
                            ' empty name; a result left without any configuration is not imported.
                            Select Case _rtcmTaskConfigMng.Configuration.TaskImport_OptionsConfiguration
                                Case TaskConfigData.eTypeOptionsConfiguration.ResultSearch
                                    AddConfigurationResult(flFileToAdd, stFieldName, stFieldValue, blIsConfig038, Me.ePDMGatewayStandard)

                                Case TaskConfigData.eTypeOptionsConfiguration.This
                                    flFileToAdd.lstConfigToImport.Add(stConfName)

                                Case TaskConfigData.eTypeOptionsConfiguration.All
                                    flFileToAdd.lstConfigToImport.Add("")

                            End Select

                            ' Only results that received at least one configuration go further.
                            If flFileToAdd.lstConfigToImport.Count <> 0 Then
                                AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg047", "", "", "", "", "", "") & iedmSearchResult.Path)
                                If sImportType = "Import_Attributs" Then

                                    Dim glFilesPropsName As Dictionary(Of String, String) = New Dictionary(Of String, String)

                                    Dim stPropName As String
                                    Dim stPropValue As String
                                    ' Copies each FIELD whose lower-cased name is a key of
                                    ' glFields, storing its value under the mapped vault variable;
                                    ' a field given twice keeps its last value. Example: glFields
                                    ' {"desc" → "Description"} and FIELD name="DESC" value="Bolt"
                                    ' gives {"Description" → "Bolt"}.
                                    For Each sxmlProperty As XmlNode In _alxmlARTICLEXML.FindNodes(sxmlArticleNode, "FIELD") 'ON PARCOURE TOUTE LES PROPRIETES POUR EN AJOUTER
                                        stPropName = _alxmlARTICLEXML.GetAttributeValue(sxmlProperty, "", "name").ToLower
                                        If glFields.ContainsKey(stPropName) Then
                                            stPropValue = _alxmlARTICLEXML.GetAttributeValue(sxmlProperty, "", "value", "")
                                            If Not glFilesPropsName.ContainsKey(glFields(stPropName)) Then
                                                glFilesPropsName.Add(glFields(stPropName), stPropValue)
                                            Else
                                                glFilesPropsName(glFields(stPropName)) = stPropValue
                                            End If
                                            AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg048", "", "", "", "", "", "") & stPropName & ePDMGatewayStandard.mcmyCAD.Traduction2("msg049", "", "", "", "", "", "") & stPropValue)
                                        End If
                                    Next

                                    flFileToAdd.Properties = glFilesPropsName
                                    ' A file already collected with the same ID and the same
                                    ' configuration set is updated in place, new values
                                    ' overwriting old ones, so it is written once.
                                    Dim fFileToAdd2 As FileAndParent = _gliedmFilesAndParents.Find(Function(m As FileAndParent) m.EpdmFile.ID = flFileToAdd.EpdmFile.ID AndAlso m.GetallConfigurationToImport = flFileToAdd.GetallConfigurationToImport)
                                    If fFileToAdd2 Is Nothing Then
                                        ' A new entry without any mapped property is not
                                        ' collected, but the search loop continues with the next
                                        ' result.
                                        If flFileToAdd.Properties.Count = 0 Then
                                            AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg048-1", "", "", "", "", "", ""))
                                            GoTo searchedcasenext
                                        End If
                                        blFileFound = True
                                        _gliedmFilesAndParents.Add(flFileToAdd)
                                    Else
                                        For Each propertyToAdd As KeyValuePair(Of String, String) In flFileToAdd.Properties
                                            If fFileToAdd2.Properties.ContainsKey(propertyToAdd.Key) Then
                                                fFileToAdd2.Properties(propertyToAdd.Key) = propertyToAdd.Value
                                            Else
                                                fFileToAdd2.Properties.Add(propertyToAdd.Key, propertyToAdd.Value)
                                            End If
                                        Next
                                        blFileFound = True
                                    End If
                                Else
                                    ' For other import types the result is collected as it is,
                                    ' without property mapping or a duplicate check.
                                    blFileFound = True
                                    _gliedmFilesAndParents.Add(flFileToAdd)
                                End If
                            End If
' In ID mode one match is enough; otherwise the next result is fetched.
searchedcasenext:

                            If oArticleIdentifier.FileID <> "" Then
                                Exit While
                            Else
                                iedmSearchResult = iedmSearch5.GetNextResult
                            End If

                        End While
                        ' An article that collected at least one file skips template creation;
                        ' when every result was rejected, creation below may still run.
                        If blFileFound Then Continue For
                    End If

                    ' Missing articles are created only when TaskImport_CreateArticle is on and
                    ' the article names a template type.
                    If _rtcmTaskConfigMng.Configuration.TaskImport_CreateArticle AndAlso sArticleTemplateType <> String.Empty Then 'on regarder si on crée les articles manquants de la GED
                        Dim NewFileId As Integer
                        Dim efParentFile As IEdmFile6
                        Dim EpdmParentFolder As IEdmFolder6 = Nothing
                        AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg050", "", "", "", "", "", "") & sSearchString)
                        '************************************************
                        ' ON DOIT DETERMIER SOURCE POUR VOIR SI VIENT DU XML ou NON
                        ' SI VIENT DU XML ON UTILISE LE PATH DU XML
                        '**********************************************
                        Select Case _rtcmTaskConfigMng.Configuration.TaskImport_TargetFolder
                            ' The target folder is either the fixed folder from configuration or
                            ' the article's PATH made absolute under the vault root and created in
                            ' the vault when missing; for example PATH "Parts\Bolts" becomes the
                            ' vault root followed by "\Parts\Bolts".
                            Case True
                                fFolder = _riedmVault.GetObject(EdmObjectType.EdmObject_Folder, _rtcmTaskConfigMng.Configuration.TaskImport_PathNewArticleID)
                            Case Else
                                If Not stFilePath.Contains(_riedmVault.RootFolderPath) Then
                                    If stFilePath.First <> "\" Then stFilePath = "\" & stFilePath
                                    stFilePath = _riedmVault.RootFolderPath & stFilePath
                                End If

                                ePDMGatewayStandard.mcPdm.CheckAndCreateFolder(stFilePath, _riedmVault)
                                fFolder = _riedmVault.GetFolderFromPath(stFilePath)
                        End Select

                        If fFolder Is Nothing Then
                            AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg225", "", "", "", "", "", "") & ": '" & stFilePath & "'")
                            bAtLeastOneTemplateExist = False
                        Else
                            ' Template lookup ignores case, so TYPE "Part" finds a template named
                            ' "PART".
                            Dim clTemplates As TaskConfigData.clTemplates = _rtcmTaskConfigMng.Configuration.TaskImport_lstTemplates.Find(Function(m As TaskConfigData.clTemplates) m._sName.ToLower = sArticleTemplateType.ToLower)
                            If clTemplates Is Nothing Then
                                AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg051_1", "", "", "", "", "", "") & "'" & sArticleTemplateType & "'")
                                AddErrorLog("---------------------------------------")
                                bAtLeastOneTemplateExist = False
                            Else
                                ' The template path is relative to the vault root; GetFileFromPath
                                ' also returns the template's folder, whose ID is needed to fetch
                                ' and address its local copy.
                                efParentFile = _riedmVault.GetFileFromPath(_riedmVault.RootFolderPath & clTemplates._sPath, EpdmParentFolder)
                                If efParentFile Is Nothing Then
                                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg051", "", "", "", "", "", "") & _riedmVault.RootFolderPath & clTemplates._sPath)
                                    AddErrorLog("---------------------------------------")
                                    bAtLeastOneTemplateExist = False
                                Else
                                    ' ON DOIT CREER L'ARTICLE AVIC UN TEMPLATE
                                    If Path.GetExtension(stFileName).ToLower <> clTemplates._sExt.ToLower Then sSearchString = stFileName & clTemplates._sExt

                                    '============================
                                    ' ON ENVOIE L'ELEMENT CHOISI 
                                    '============================
                                    Dim oParentFolderID As Object = EpdmParentFolder.ID
                                    ' The new file is named after the identifier plus the template
                                    ' extension when the identifier lacks that extension, e.g.
                                    ' "BRACKET-01" with ".sldprt" becomes "BRACKET-01.sldprt";
                                    ' otherwise the earlier search pattern is kept as the name.
                                    Dim oVersion As Object = 0
                                    Dim iMaxCount As Integer = 1
                                    Dim blCopyOk As Boolean = False
                                    Dim eCtp As Exception = Nothing

                                    ' The latest template version is fetched to the local cache
                                    ' unless it is checked out on this computer, so the copy added
                                    ' to the target folder comes from the current local file.
                                    If Not efParentFile.IsLocked Then
                                        efParentFile.GetFileCopy(0, oVersion, oParentFolderID, 0, "")
                                    ElseIf efParentFile.LockedOnComputer <> My.Computer.Name Then
                                        efParentFile.GetFileCopy(0, oVersion, oParentFolderID, 0, "")
                                    End If

                                    NewFileId = 0
                                    ' With iMaxCount starting at 1 there is one attempt, followed
                                    ' by a 250 ms pause; AddFile copies the local template into
                                    ' fFolder under the new name and returns the new file's ID.
                                    Do While (iMaxCount > 0) AndAlso (Not blCopyOk)
                                        Try
                                            NewFileId = fFolder.AddFile(0, efParentFile.GetLocalPath(EpdmParentFolder.ID), sSearchString, 0)
                                            blCopyOk = True
                                        Catch ex As Exception
                                            AddErrorLog(Err.Description)
                                            bAtLeastOneTemplateExist = False
                                            iMaxCount = iMaxCount - 1
                                            eCtp = ex
                                        End Try
                                        Threading.Thread.Sleep(250)
                                    Loop

                                    ' on renvoi le resultat de la creation du fichier avec son fullpath
                                    If Not blCopyOk Then
                                        AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg054", sSearchString, "", "", "", "", "") & eCtp.Message)
                                        bAtLeastOneTemplateExist = False
                                    Else
                                        ' The created file is wrapped with the article's
                                        ' configuration and flagged not locked, so the check-in
                                        ' pass of ImportAttributsAPI later includes it.
                                        fFile = _riedmVault.GetObject(EdmObjectType.EdmObject_File, NewFileId)
                                        If fFile IsNot Nothing Then
                                            flFileToAdd = New FileAndParent(fFile, fFolder, stConfName)
                                            flFileToAdd.IsLocked = False

                                            Dim glNewFilePropsName As Dictionary(Of String, String) = New Dictionary(Of String, String)
                                            Dim stNewPropName As String
                                            Dim stNewPropValue As String
                                            ' Same FIELD-to-variable mapping as for found files,
                                            ' logged straight to the helper.
                                            For Each sxmlProperty As XmlNode In _alxmlARTICLEXML.FindNodes(sxmlArticleNode, "FIELD") 'ON PARCOURE TOUTE LES PROPRIETES POUR EN AJOUTER
                                                stNewPropName = _alxmlARTICLEXML.GetAttributeValue(sxmlProperty, "", "name").ToLower
                                                If glFields.ContainsKey(stNewPropName) Then
                                                    stNewPropValue = _alxmlARTICLEXML.GetAttributeValue(sxmlProperty, "", "value", "")
                                                    If Not glNewFilePropsName.ContainsKey(glFields(stNewPropName)) Then
                                                        glNewFilePropsName.Add(glFields(stNewPropName), stNewPropValue)
                                                    Else
                                                        glNewFilePropsName(glFields(stNewPropName)) = stNewPropValue
                                                    End If
                                                    ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg048", "", "", "", "", "", "") & stNewPropName & ePDMGatewayStandard.mcmyCAD.Traduction2("msg049", "", "", "", "", "", "") & stNewPropValue, False)
                                                End If
                                            Next

                                            flFileToAdd.Properties = glNewFilePropsName
                                            Dim fExistingFile As FileAndParent = _gliedmFilesAndParents.Find(Function(m As FileAndParent) m.EpdmFile.ID = flFileToAdd.EpdmFile.ID AndAlso m.GetallConfigurationToImport = flFileToAdd.GetallConfigurationToImport)
                                            If fExistingFile Is Nothing Then
                                                ' A new entry gets its configurations from
                                                ' AddConfigurationResult with the variable-search
                                                ' flag False before it is collected; a file already
                                                ' listed with the same configuration set only has
                                                ' its properties merged.
                                                AddConfigurationResult(flFileToAdd, stFieldName, stFieldValue, False, Me.ePDMGatewayStandard)
                                                _gliedmFilesAndParents.Add(flFileToAdd)
                                            Else
                                                For Each propertyToAdd As KeyValuePair(Of String, String) In flFileToAdd.Properties
                                                    If fExistingFile.Properties.ContainsKey(propertyToAdd.Key) Then
                                                        fExistingFile.Properties(propertyToAdd.Key) = propertyToAdd.Value
                                                    Else
                                                        fExistingFile.Properties.Add(propertyToAdd.Key, propertyToAdd.Value)
                                                    End If
                                                Next
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    ElseIf _rtcmTaskConfigMng.Configuration.TaskImport_CreateArticle AndAlso sArticleTemplateType = String.Empty Then
                        ' Creation is enabled but the article names no template type, which counts
                        ' as a failure.
                        AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg055", "", "", "", "", "", ""))
                        bAtLeastOneTemplateExist = False
                    Else
                        ' Not found and creation disabled: only logged, the result flag is
                        ' unchanged.
                        AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg056", "", "", "", "", "", ""))
                    End If

                End If

            Next


            ' False when any article hit a read, folder or template problem, even if other
            ' articles were collected.
            Return bAtLeastOneTemplateExist

        Catch ex As Exception
            ' An unexpected error ends the scan; articles collected so far stay in the caller's
            ' list because it is passed ByRef.
            Me.ePDMGatewayStandard.myCAD_WriteInLog("Error in SearchDocument", False)
            Me.ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)

            Return False
        End Try

    End Function

    '''<summary>
    ''' Mise à jour des variables des documents par requêtes SQL
    '''<param name="_gliedmFilesAndParents">Contient pour chaque document à importer: son IEdmFile5, IEdmFolder5 et glFilePropsName de type Dictionary(Of String, String)</param>
    '''<param name="blUseConfigResult">on utilise configuration de resultat de recherche ou la liste des configurations à importer</param>
    '''</summary>
    Private Function ImportAttributsSQL(ByVal _gliedmFilesAndParents As List(Of FileAndParent), ByVal blUseConfigResult As Boolean) As Boolean

        ' Writes each collected property straight into the vault database inside one transaction.
        ' For each file and property it resolves the variable, picks the target configurations and
        ' upserts a variablevalue row for the file's current version. Any exception inside the
        ' loop rolls back every row written in this call; an unknown variable only marks failure
        ' and skips that property.
        Dim oRadpVFileAndParentAED As FileAndParent

        ' Separate connection for the configuration ID lookups, which run outside the transaction;
        ' SQlCon below carries the transaction for all writes.
        Dim SQLConnection As New OleDb.OleDbConnection
        Dim stServerName, stDbName As String
        stServerName = ""
        stDbName = ""
        Dim stOLEConnectionString As String
        Dim blResult As Boolean = True

        Dim efile As IEdmFile5
        Dim fFolder As IEdmFolder5
        Dim fVariable As IEdmVariable5
        Dim stPropName As String
        Dim stPropValue As String
        Dim ivariableMgr As IEdmVariableMgr5

        Dim SQLTransaction As OleDb.OleDbTransaction = Nothing
        Dim iConfigId As Integer

        Dim EdmStrList As EdmStrLst5

        Try
            ePDMGatewayStandard.mcPdm.GetDbServerAndDbName(stServerName, stDbName, _riedmVault)
            ' Server and database names come from the vault, the credentials from the task
            ' configuration.
            stOLEConnectionString = String.Format("Provider=sqloledb;Data Source={0};Initial Catalog={1};Persist Security Info=True;User ID={2};Password={3}", stServerName, stDbName, _rtcmTaskConfigMng.Configuration.ImportSQLUser, _rtcmTaskConfigMng.Configuration.ImportSQLPassword)
            ivariableMgr = _riedmVault

            '******************************************************
            ' ON PARCOURE CHAQUE FICHIER POUR METTRE A JOURS LES VARIABLES
            '*****************************************************

            If _gliedmFilesAndParents.Count <> 0 Then

                AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg057", "", "", "", "", "", ""))

                ' Both connections are opened only when there is at least one file to write.
                SQLConnection.ConnectionString = stOLEConnectionString
                SQLConnection.Open()

                ' The Using block disposes the transactional connection whether the commit
                ' succeeds or not.
                Using SQlCon As New OleDb.OleDbConnection
                    SQlCon.ConnectionString = stOLEConnectionString
                    SQlCon.Open()
                    SQLTransaction = SQlCon.BeginTransaction()

                    Try
                        For indexFile As Integer = 0 To _gliedmFilesAndParents.Count - 1

                            oRadpVFileAndParentAED = _gliedmFilesAndParents(indexFile)
                            efile = oRadpVFileAndParentAED.EpdmFile
                            fFolder = oRadpVFileAndParentAED.ParentFolder

                            AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg032", "", "", "", "", "", "") & efile.Name)


                            '**********************************************
                            ' BOUCLE SUR LES PROPRIETES A AJOUTER 
                            '*************************************************

                            For indexProperty As Integer = 0 To oRadpVFileAndParentAED.Properties.Count - 1
                                stPropName = oRadpVFileAndParentAED.Properties.Keys(indexProperty)
                                stPropValue = oRadpVFileAndParentAED.Properties(stPropName)
                                fVariable = Nothing

                                AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg048", "", "", "", "", "", "") & stPropName & ePDMGatewayStandard.mcmyCAD.Traduction2("msg049", "", "", "", "", "", "") & stPropValue)

                                '***********************************
                                ' ON RECUPERE L'ID DE LA VARIABLE
                                '*********************************
                                Try
                                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg058", "", "", "", "", "", "") & stPropName)
                                    ' A variable name the vault does not know throws here; the
                                    ' property is skipped and the result marked failed, while
                                    ' other properties continue.
                                    fVariable = ivariableMgr.GetVariable(stPropName)
                                Catch ex As Exception
                                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg059", stPropName, "", "", "", "", ""))
                                    blResult = False
                                End Try


                                '***************************************************************************************
                                ' ON RECUPERE LA CONFIGURATION VISIBLE ON SE SERT DE CELLE CLA
                                '****************************************************************************************

                                EdmStrList = oRadpVFileAndParentAED.EpdmFile.GetConfigurations(Nothing)
                                '*************************************************************
                                '  ON SET ATTRIBUTS
                                '*************************************************************

                                If fVariable IsNot Nothing Then
                                    Dim iVariableID As Integer
                                    iVariableID = fVariable.ID

                                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg060", "", "", "", "", "", "") & fVariable.Name)

                                    If blUseConfigResult Then
                                        'on utilise les configurations du résultat de la recherches
                                        For Each sConfig As String In oRadpVFileAndParentAED.lstConfigToImport
                                            ' ResultSearch mode: one row per configuration the
                                            ' search chose for this file.
                                            iConfigId = GetConfigurationId(sConfig, SQLConnection)
                                            SetVariableValue(SQlCon, SQLTransaction, fVariable.ID, efile.ID, iConfigId, efile.CurrentVersion, stPropValue)
                                        Next
                                    Else
                                        '******************************************************************
                                        ' ON PARCOURT LES CONFIGURATIONS POUR LES SETTER AVECLA MEME VALUE
                                        '*****************************************************************
                                        If _rtcmTaskConfigMng.Configuration.TaskImport_OptionsConfiguration = TaskConfigData.eTypeOptionsConfiguration.All Then
                                            'on utilise toutes les configs
                                            Dim gpos As IEdmPos5 = EdmStrList.GetHeadPosition()
                                            ' All mode: one row per configuration listed on the
                                            ' file, each given the same value.
                                            While Not gpos.IsNull
                                                Dim sConfigName As String = EdmStrList.GetNext(gpos)
                                                iConfigId = GetConfigurationId(sConfigName, SQLConnection)
                                                SetVariableValue(SQlCon, SQLTransaction, fVariable.ID, efile.ID, iConfigId, efile.CurrentVersion, stPropValue)
                                            End While
                                        Else 'on garde la même config que le document
                                            ' Otherwise the entry's own configuration name is
                                            ' used. GetConfigurationId returns 0 when the name is
                                            ' not in DocumentConfiguration and -1 on a query
                                            ' error, and that ID is written as it is.
                                            iConfigId = GetConfigurationId(oRadpVFileAndParentAED.Configuration, SQLConnection)
                                            SetVariableValue(SQlCon, SQLTransaction, fVariable.ID, efile.ID, iConfigId, efile.CurrentVersion, stPropValue)
                                        End If

                                    End If

                                End If

                            Next


                        Next

                        ' The commit runs only after every file and property went through without
                        ' an exception.
                        SQLTransaction.Commit()

                    Catch ex As Exception
                        AddErrorLog(ex.Message)
                        blResult = False
                        Try
                            ' A failing rollback is only written to the console.
                            SQLTransaction.Rollback()
                        Catch exp As Exception
                            Console.WriteLine(exp.Message)
                        End Try

                    End Try
                End Using
                ' The lookup connection is closed here; the transactional one was closed by the
                ' Using block.
                SQLConnection.Close()
            End If

            ' True unless a variable was unknown or the transaction was rolled back.
            Return blResult


        Catch ex As Exception
            Me.ePDMGatewayStandard.myCAD_WriteInLog("Error in ImportAttributSQL", False)
            Me.ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            SQLConnection.Close()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Mise à jour des variables des documents par l'API
    ''' </summary>
    ''' <param name="_gliedmFilesAndParents">tableau des documents importés</param>
    ''' <param name="blUseConfigResult">si l'on doit utiliser le resultat des configs de recherches à importer mais la liste des compostionsvisibles</param>
    ''' <remarks>utilisation de l'api variables pour mieux verifier chaque import</remarks>
    Private Function ImportAttributsAPI(ByVal _gliedmFilesAndParents As List(Of FileAndParent), ByVal blUseConfigResult As Boolean) As Boolean
        ' Writes properties through the vault's batch-update utility: files are checked out where
        ' needed, one SetVar per property and configuration is queued, and the batch is committed
        ' once. Errors from the commit are logged per file, and the collected files flagged not
        ' locked are checked in. A file already locked by another user gets no writes and raises
        ' no error.
        Try
            Dim oRadpVFileAndParentAED As FileAndParent

            Dim bvpdmBatchUpdate As IEdmBatchUpdate2
            Dim vpdmBatchUnlock As IEdmBatchUnlock

            Dim fFolder As IEdmFolder5
            Dim fVariable As IEdmVariable5
            Dim stConfig As String
            Dim ivariableMgr As IEdmVariableMgr5

            Dim blImportOK As Boolean = True
            Dim itypeMod As Integer

            Dim blIsCheckOutNeeded As Boolean
            Dim edu As IEdmUser5
            ' Logged-in user, compared with the lock owner to decide whether an already locked
            ' file may be written.
            edu = CType(_riedmVault, IEdmUserMgr5).GetLoggedInUser()
            bvpdmBatchUpdate = _riedmVault.CreateUtility(EdmUtility.EdmUtil_BatchUpdate)
            vpdmBatchUnlock = _riedmVault.CreateUtility(EdmUtility.EdmUtil_BatchUnlock)
            ivariableMgr = _riedmVault

            ' Remembers the file, configuration and variable triples already queued, so in
            ' ResultSearch mode the same variable is not set twice for one file and configuration.
            Dim tpLstProp As New List(Of AddVarListFileAndConfig)
            '******************************************************
            ' ON PARCOURE CHAQUE FICHIER POUR METTRE A JOURS LES VARIABLES
            'comme L'INTERFACE DE VPDM
            '*****************************************************

            For Each oRadpVFileAndParentAEDManag As FileAndParent In _gliedmFilesAndParents
                Dim efile As IEdmFile5

                AddErrorLog("---------------------------------------")


                '*****************************************
                ' ON VERIFIE SI ON DOIT TESTER LE LOCK
                '*******************************************

                oRadpVFileAndParentAED = oRadpVFileAndParentAEDManag
                efile = oRadpVFileAndParentAED.EpdmFile
                fFolder = oRadpVFileAndParentAED.ParentFolder

                ' Refresh reloads the lock state before it is tested.
                efile.Refresh()

                ' In API mode an unlocked file is checked out here and then written; an already
                ' locked file is written only when the current user holds the lock.
                If _rtcmTaskConfigMng.Configuration.TaskImport_TypeModification = TaskConfigData.eTypeModificationImport.API Then
                    If Not efile.IsLocked Then
                        Try
                            AddErrorLog("Extraction du document  : " & efile.Name)
                            ' The check-out is done in the file's parent folder as recorded during
                            ' the search.
                            efile.LockFile(fFolder.ID, 0, 0)
                            blIsCheckOutNeeded = True
                        Catch ex As Exception
                            AddErrorLog("L'extraction du document  : " & efile.Name & " a échoué")
                            blImportOK = False
                        End Try

                    Else
                        AddErrorLog("Le document  : " & efile.Name & " est déjà extrait!")
                        blIsCheckOutNeeded = (efile.LockedByUserID = edu.ID)
                    End If

                Else
                    ' Other modification types only write files that are not locked.
                    blIsCheckOutNeeded = (Not efile.IsLocked)
                End If


                AddErrorLog("Etat d'extraction: " & blIsCheckOutNeeded)

                '***************************************
                ' SI TOUT EST OK ON PEUT FAIRE LA MISE A JOURS
                '**************************************

                If blIsCheckOutNeeded Then

                    ' Properties are handled one by one; a failed variable lookup marks failure
                    ' but lets the remaining properties run.
                    For indexProperty As Integer = 0 To oRadpVFileAndParentAED.Properties.Count - 1

                        Dim iVarID As Integer
                        Dim stPropName As String = oRadpVFileAndParentAED.Properties.Keys(indexProperty)
                        Dim stPropValue As String = oRadpVFileAndParentAED.Properties(stPropName)

                        fVariable = Nothing
                        '***********************************
                        ' ON RECUPERE L'ID DE LA VARIABLE
                        '*********************************
                        Try
                            AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg061", "", "", "", "", "", "") & stPropName)
                            fVariable = ivariableMgr.GetVariable(stPropName)
                        Catch ex As Exception
                            AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg059", stPropName, "", "", "", "", ""))
                            blImportOK = False
                        End Try

                        '***************************************************************************************
                        ' ON RECUPERE LA CONFIGURATION CHOISIE VISIBLE OU TOUTES LES CONFIG DE LA PIECE POUR SETTER AVECLA MEME VALUE
                        '****************************************************************************************

                        stConfig = oRadpVFileAndParentAED.Configuration

                        ' ON CONTROLE LA CONFIG ON IMPORTE UNIQUEMENT DANS CE CAS
                        If Left(ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.EPDMGetExtension(efile.Name).ToLower, 4) <> ".sld" Then
                            stConfig = Nothing
                        End If

                        '*************************************************************
                        '  ON SET ATTRIBUTS
                        '*************************************************************
                        If fVariable IsNot Nothing Then
                            iVarID = fVariable.ID
                            AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg060", "", "", "", "", "", "") & fVariable.Name)

                            If blUseConfigResult Then
                                '*************************************************************
                                ' ON UTILISE LA CONFIG RECUP resultat de recherche
                                '*************************************************************
                                For Each stConfRe As String In oRadpVFileAndParentAED.lstConfigToImport
                                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg060-1", "", "", "", "", "", "") & stConfRe & ePDMGatewayStandard.mcmyCAD.Traduction2("msg060-2", "", "", "", "", "", "") & stPropValue)
                                    ' Example: two articles matching the same file and
                                    ' configuration with the same mapped variable queue only the
                                    ' first value; the second is logged and dropped.
                                    If Not tpLstProp.Exists(Function(m As AddVarListFileAndConfig) m.FileID = efile.ID AndAlso m.Configuration = stConfRe AndAlso m.VarID = iVarID) Then
                                        tpLstProp.Add(New AddVarListFileAndConfig With {
                                             .FileID = efile.ID,
                                              .Configuration = stConfRe,
                                              .VarID = iVarID
                                                 })
                                        ' Queued only; nothing reaches the vault until
                                        ' CommitUpdate below.
                                        bvpdmBatchUpdate.SetVar(efile.ID, iVarID, stPropValue, stConfRe, 2)
                                    Else
                                        AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg060-3", "", "", "", "", "", "") & fVariable.Name)
                                    End If

                                Next


                            Else
                                '**************************************
                                ' ON UTILISE LA  CONFIG DE VFILE
                                '******************************************

                                If _rtcmTaskConfigMng.Configuration.TaskImport_OptionsConfiguration = TaskConfigData.eTypeOptionsConfiguration.All Then
                                    'on boucle sur toutes les configs
                                    bvpdmBatchUpdate.SetVar(efile.ID, iVarID, stPropValue, stConfig, 3)
                                Else
                                    ' Otherwise the value is queued for stConfig, with a different
                                    ' flag when the All option is configured; the flags are passed
                                    ' unchanged to SetVar.
                                    bvpdmBatchUpdate.SetVar(efile.ID, iVarID, stPropValue, stConfig, 2)
                                End If
                            End If

                        End If


                    Next
                End If

            Next

            '********************************************************
            ' VERIFICATION SI MISE A JOURS HORS CHECKOUT OK
            '********************************************************

            Dim vpdmResults2() As EdmBatchError2
            ' One commit for all files; when it returns more than zero, each entry of vpdmResults2
            ' is logged with its file's lock path and the vault's error text, and the import is
            ' marked failed.
            itypeMod = bvpdmBatchUpdate.CommitUpdate(vpdmResults2, Nothing)

            If itypeMod > 0 Then

                For Each vpdmBatchError As EdmBatchError2 In vpdmResults2
                    Try

                        Dim ErrorString1 As String = ""
                        Dim ErrorString2 As String = ""

                        Dim file1 As IEdmFile5
                        'il faut parcourir les fichiers de la liste a nouveau pour verifier les verrous
                        _riedmVault.GetErrorString(vpdmBatchError.mlErrorCode, ErrorString1, ErrorString2)
                        file1 = _riedmVault.GetObject(EdmObjectType.EdmObject_File, vpdmBatchError.mlFileID)
                        ' A failure while building the error report is itself logged and also
                        ' counts as failure.
                        AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg062", "", "", "", "", "", "") + file1.LockPath + " _ " + ErrorString2)
                        blImportOK = False

                    Catch ex As Exception
                        AddErrorLog(ex.Message)
                        blImportOK = False

                    End Try

                Next
            Else
                AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg063", "", "", "", "", "", ""))
            End If


            '*************************************************************************
            ' METTRE A JOURS DES FICHIERS DEJA EXTRAIT EN DEHORS DU BATCH
            '**************************************************************************
            For Each oRadpVFileAndParentAEDManag As FileAndParent In _gliedmFilesAndParents.FindAll(Function(m As FileAndParent) Not m.IsLocked)

                Dim vFileToAdd As IEdmFile5 = oRadpVFileAndParentAEDManag.EpdmFile
                fFolder = oRadpVFileAndParentAEDManag.ParentFolder
                '***************************************************************
                ' MISE A JOURS EN DEHORS DU BATCH
                '***************************************************************

                vFileToAdd.Refresh()
                Try
                    If vFileToAdd.IsLocked Then
                        AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg064", "", "", "", "", "", "") & vFileToAdd.Name)
                        If _rtcmTaskConfigMng.Configuration.TaskImport_CheckInReplace Then
                            vFileToAdd.UnlockFile(0, "PDM Gateway import", ECheckinOption.ECheckin_ReplaceLocal + ECheckinOption.ECheckin_SameState, Nothing)
                        Else
                            vFileToAdd.UnlockFile(0, "PDM Gateway import", ECheckinOption.ECheckin_SameState, Nothing)
                        End If

                    End If

                Catch ex As Exception
                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg065", "", "", "", "", "", "") & ex.Message)
                    blImportOK = False
                End Try

            Next

            ' False when any check-out, variable lookup, batch entry or check-in failed.
            Return blImportOK

        Catch ex As Exception

            Me.ePDMGatewayStandard.myCAD_WriteInLog("Error in ImportAttributsAPI", False)
            Me.ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Change l'état des documents périmés
    ''' </summary>
    ''' <param name="_gliedmFilesAndParents">Contient pour chaque document à importer: son IEdmFile5, IEdmFolder5 et glFilePropsName de type Dictionary(Of String, String)</param>
    Private Function ImportPerimes(ByVal _gliedmFilesAndParents As List(Of FileAndParent)) As Boolean
        ' Moves each collected file to the workflow state whose ID is configured in
        ' TaskImport_WorkFlowsStates, using the configured transition comment. A checked-out file
        ' is left unchanged and makes the result False, as does a failed transition; the remaining
        ' files are still processed.
        Dim oRadpVFileAndParentAED As FileAndParent
        Dim efile As IEdmFile5
        Dim fFolder As IEdmFolder5

        Dim blResult As Boolean

        Try
            blResult = True
            Dim idState As Object = _rtcmTaskConfigMng.Configuration.TaskImport_WorkFlowsStates

            For indexFile As Integer = 0 To _gliedmFilesAndParents.Count - 1
                oRadpVFileAndParentAED = _gliedmFilesAndParents.Item(indexFile)
                efile = oRadpVFileAndParentAED.EpdmFile
                fFolder = oRadpVFileAndParentAED.ParentFolder

                If Not efile.IsLocked Then
                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg066", "", "", "", "", "", "") & efile.Name)
                    Try
                        ' The configured state is converted with CInt, so it must hold a numeric
                        ' ID; a non-numeric value throws and is reported as a failed change for
                        ' this file.
                        efile.ChangeState(CInt(idState), fFolder.ID, _rtcmTaskConfigMng.Configuration.TaskImport_WorkFlowsTransitionComment, 0, 0)
                        ' CurrentState is read after the change, so the log shows the state the
                        ' file actually reached.
                        AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg067", efile.Name, efile.CurrentState.Name, "", "", "", ""))
                    Catch ex As Exception
                        AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg068", "", "", "", "", "", "") & ex.Message)
                        blResult = False

                    End Try

                Else
                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg068", efile.Name, "", "", "", "", ""))
                    blResult = False
                End If

            Next

            Return blResult
        Catch ex As Exception
            Me.ePDMGatewayStandard.myCAD_WriteInLog("Error in ImportPerimes", False)
            Me.ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Sync mode: each subfolder of the import directory is one package holding XML manifests and
    ''' the files they list. ProcessFolderSync reads the manifests, ProcessFileSync adds or updates
    ''' each listed file in the vault, and a PDMGatewayImport.Status file records the relative paths
    ''' already done so a rerun skips them. Each package is then moved into an Archive folder beside
    ''' the import directory unless it failed and TaskImport_NoMoveErrorFile is set. Returns False
    ''' at once when the task instance reports status 6, checked before each package and each file.
    ''' </summary>
    Public Function ProcessImportSync(ByVal glFields As Dictionary(Of String, String), ByVal oTaskInstance As IEdmTaskInstance) As Boolean
        Dim sImportDir As String = _rtcmTaskConfigMng.Configuration.TaskImport_ImportDirectory
        Dim sArchiveDir As String = Path.Combine(_rtcmTaskConfigMng.Configuration.TaskImport_ImportDirectory, "Archives")
        ' Overall result, cleared by any manifest or file failure.
        Dim blMoveFile As Boolean = True

        Try
            AddErrorLog("Service Processing Import..." & sImportDir, True)

            AddErrorLog("Analyse subfolder in " & sImportDir)
            ' The archive sits next to the import directory: import directory D:\Import gives
            ' D:\Archive, while a trailing backslash, D:\Import\, gives D:\Import\Archive.
            Dim sArchiveFolder As String = Path.Combine(Path.GetDirectoryName(sImportDir), "Archive")

            '******************************************************
            ' ON PARCOURE CHAQUE FICHIER POUR METTRE A JOURS LES VARIABLES
            'comme L'INTERFACE DE VPDM
            '*****************************************************
            For Each stFolderPath As String In Directory.GetDirectories(sImportDir)
                If oTaskInstance.GetStatus() = CType(6, EdmTaskStatus) Then Return False
                ' Nothing means a manifest failed to load; the package then imports no files and
                ' is only archived or kept.
                Dim lstFilesToAdd As List(Of ImportPDM) = ProcessFolderSync(stFolderPath, glFields)
                Dim swStatusFile As StreamWriter = Nothing
                Dim lstFilesImported As New List(Of String)
                Dim stStatusFilePath As String = Path.Combine(stFolderPath, "PDMGatewayImport.Status")

                If lstFilesToAdd Is Nothing Then
                    blMoveFile = False

                ElseIf lstFilesToAdd.Count <> 0 Then

                    ' Status lines from an earlier interrupted run are loaded and the file is
                    ' reopened for appending; otherwise a new status file is created.
                    If File.Exists(stStatusFilePath) Then
                        ' Empty lines are ignored, and the loop stops when ReadLine returns
                        ' Nothing at end of file.
                        Dim drSrFile As New StreamReader(stStatusFilePath, Text.Encoding.UTF8)
                        Dim st As String
                        Do
                            st = drSrFile.ReadLine
                            If Not String.IsNullOrEmpty(st) Then
                                lstFilesImported.Add(st)
                            End If
                        Loop Until st Is Nothing
                        drSrFile.Close()

                        swStatusFile = New StreamWriter(stStatusFilePath, True, Text.Encoding.UTF8)
                    Else
                        swStatusFile = New StreamWriter(stStatusFilePath, False, Text.Encoding.UTF8)
                    End If

                    ' AutoFlush writes each completed path at once, so an interruption still
                    ' leaves an accurate record of finished files.
                    swStatusFile.AutoFlush = True

                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg043.1", "", "", "", "", "", ""))

                    For Each fileToAdd As ImportPDM In lstFilesToAdd
                        If oTaskInstance.GetStatus() = CType(6, EdmTaskStatus) Then Return False
                        ' The comparison ignores case on Path\Name, so a recorded "parts\a.sldprt"
                        ' also skips "Parts\A.SLDPRT".
                        If lstFilesImported.Exists(Function(u As String) u.ToLower = Path.Combine(fileToAdd.Path, fileToAdd.Name).ToLower) Then
                            AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg043.9", "", "", "", "", "", "") & " -> " & Path.Combine(fileToAdd.Path, fileToAdd.Name))
                        Else
                            ' Only successful files are recorded, so failed ones are tried again
                            ' on a later run if the package stays in place.
                            If Not ProcessFileSync(fileToAdd, stFolderPath) Then
                                blMoveFile = False
                            Else
                                swStatusFile.WriteLine(Path.Combine(fileToAdd.Path, fileToAdd.Name))
                            End If
                        End If
                    Next
                End If

                If Not swStatusFile Is Nothing Then swStatusFile.Close()

                '*********************************************************
                ' DEPLACEMENT DES FICHIERS XML EN ERREUR
                '********************************************************
                If _rtcmTaskConfigMng.Configuration.TaskImport_NoMoveErrorFile AndAlso Not blMoveFile Then
                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg041-1", "", "", "", "", "", ""))
                Else
                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg041", "", "", "", "", "", ""))
                    ' The package keeps its folder name inside Archive; a taken name gets a
                    ' numeric suffix, trying Pkg-1, then Pkg-2, until a free name is found.
                    If sArchiveFolder <> "" Then
                        Dim stErrorPath As String = Path.Combine(sArchiveFolder, Path.GetFileName(stFolderPath))
                        Try
                            CreateFolder(sArchiveFolder) 'on crée le dossier principal
                            If Directory.Exists(stErrorPath) Then
                                Dim index As Integer = 1
                                Dim stFirstPath As String = stErrorPath
                                Do
                                    stErrorPath = stFirstPath & "-" & index
                                    index += 1
                                Loop Until Not Directory.Exists(stErrorPath)
                            End If
                            ' Moves the whole package at once: manifests, data files and status
                            ' file.
                            Directory.Move(stFolderPath, stErrorPath)
                        Catch ex As Exception
                            AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg042", "", "", "", "", "", ""))
                            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
                            blMoveFile = False
                        End Try
                    End If
                End If

            Next

            Return blMoveFile

        Catch ex As Exception
            Me.ePDMGatewayStandard.myCAD_WriteInLog("Error in ProcessImportFromXML", False)
            Me.ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Reads every XML manifest of one package folder, oldest first, appending one ImportPDM per
    ''' PRODUCT to a single list. Returns an empty list when the folder holds no XML, Nothing when
    ''' any manifest could not be loaded, and the combined list otherwise.
    ''' </summary>
    Private Function ProcessFolderSync(ByVal stDir As String, ByVal glFields As Dictionary(Of String, String)) As List(Of ImportPDM)

        Try
            Dim alxmlXML As XmlManagement = New XmlManagement
            Dim lstFilestoProcess As List(Of ImportPDM) = New List(Of ImportPDM)

            AddErrorLog("Process folder " & stDir, True)

            ' A package without XML yields an empty list, which the caller treats as nothing to
            ' import and no failure.
            If Directory.GetFiles(stDir, "*.xml", SearchOption.TopDirectoryOnly).Length = 0 Then Return lstFilestoProcess
            Dim blMoveFile As Boolean = True

            '******************************************************
            ' ON PARCOURE CHAQUE XML 
            '*****************************************************

            ' Pour ne prendre que les fichiers avec l'extension XML
            Dim lstXmlFiles As New List(Of FileInfo)
            For Each sFile As String In Directory.GetFiles(stDir, "*.xml", SearchOption.TopDirectoryOnly)
                lstXmlFiles.Add(New FileInfo(sFile))
            Next
            ' Manifests are read in creation-time order, so entries of older manifests come first
            ' in the list.
            Dim lstSortedFiles As List(Of FileInfo) = (From x In lstXmlFiles Order By x.CreationTime).ToList
            ePDMGatewayStandard.mcStandard.Wait(2)

            For Each flFileToprocess As FileInfo In lstSortedFiles
                AddErrorLog("   Read file list to add in file  " & flFileToprocess.Name, True)
                Try
                    '***********************************************************************************
                    ' ON CHARGE LE XML
                    '************************************************************************************
                    If GetRootNodeXMLFile(flFileToprocess, alxmlXML) Is Nothing Then Throw New Exception(ePDMGatewayStandard.mcmyCAD.Traduction2("msg033", "", "", "", "", "", ""))

                    '*******************************************************
                    ' ON IMPORTE LES FICHIERS PERIMES OU NON
                    '*******************************************************

                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg036", "", "", "", "", "", ""))
                    ' alxmlXML was replaced by GetRootNodeXMLFile through its ByRef parameter, so
                    ' the products are read from the document just loaded or transformed.
                    ProcessReadDocSync(alxmlXML, lstFilestoProcess, glFields)


                Catch ex As Exception
                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg043", "", "", "", "", "", "") & flFileToprocess.FullName & "': " & ex.Message & vbNewLine)
                    blMoveFile = False
                End Try
            Next

            alxmlXML.Close()
            ' A single failed manifest discards the whole list, so no file of the package is
            ' imported.
            If blMoveFile Then Return lstFilestoProcess Else Return Nothing

        Catch ex As Exception
            Me.ePDMGatewayStandard.myCAD_WriteInLog("Error in ProcessFolderSync", False)
            Me.ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Adds or updates one vault file from a package. A new file is added into a folder created on
    ''' demand, while an existing one is checked out and overwritten. Each configuration's
    ''' attributes are then written in one batch update and the file is checked in. Returns False on
    ''' a path, copy, check-out, lookup or check-in failure; batch entry errors are only logged.
    ''' </summary>
    Private Function ProcessFileSync(ByVal clFileToAdd As ImportPDM, ByVal stStartPath As String) As Boolean
        Try
            '***********************************************************************************
            ' ON CHARGE LE XML
            '************************************************************************************
            Dim rootPath As String = _riedmVault.RootFolderPath
            Dim edmFile As IEdmFile5
            Dim edmFolder As IEdmFolder5
            ' With Path "Parts", Name "a.sldprt", package D:\Import\Pkg and vault root C:\Vault,
            ' the source is D:\Import\Pkg\Parts\a.sldprt and the target C:\Vault\Parts\a.sldprt.
            Dim stFileToAddFullPath As String = Path.Combine(clFileToAdd.Path, clFileToAdd.Name)
            Dim stFullPathNewFile As String = Path.Combine(rootPath, stFileToAddFullPath)
            Dim stSourceFilePath As String = Path.Combine(stStartPath, stFileToAddFullPath)
            Dim stMsgError As String = ""
            AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg043.5", "", "", "", "", "", "") & " -> " & stFileToAddFullPath)
            ' Both resolved paths must stay under their base folder, so a Path or Name with ..\
            ' segments or an absolute path leaving the vault root or the package is rejected; e.g.
            ' Path "..\x" under C:\Vault resolves to C:\x and returns False.
            If Not IsPathInsideFolder(stFullPathNewFile, rootPath) OrElse Not IsPathInsideFolder(stSourceFilePath, stStartPath) Then
                AddErrorLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg043.2", "", "", "", "", "", "") & " -> " & stFileToAddFullPath)
                Return False
            End If
            If Not File.Exists(stSourceFilePath) Then
                AddErrorLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg043.2", "", "", "", "", "", "") & " -> " & stSourceFilePath)
                Return False
            End If

            '****************************
            ' on recuperer si le fichier existe deja
            '*************************************

            edmFile = _riedmVault.GetFileFromPath(stFullPathNewFile, edmFolder)
            ' A file not yet in the vault is added from the source path into the folder found or
            ' created by GetOrCreateFolderPDM; if that returns Nothing, the call throws and the
            ' handler returns False.
            If edmFile Is Nothing Then
                GetOrCreateFolderPDM(Path.Combine(rootPath, clFileToAdd.Path), rootPath).AddFile(0, stSourceFilePath, "", 0)
            Else
                '*************************************
                ' Ok le file existe en ged deja so we need to update this file
                '**************************************

                If Not ePDMGatewayStandard.mcPdm.CheckOutFile(New ePDMGatewayStandard2014.Talsaro.EPDM.Library.PDMFile(edmFile, edmFolder, Nothing, ePDMGatewayStandard), _iedmUser.ID, stMsgError) Then
                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg043.3", "", "", "", "", "", "") & "-> " & stMsgError, False)
                    Return False
                End If

                Try
                    ' The existing file's vault path is overwritten in place after the check-out,
                    ' before its variables are set and it is checked in.
                    File.Copy(stSourceFilePath, stFullPathNewFile, True)
                Catch ex As Exception
                    ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg043.4", "", "", "", "", "", "") & "-> " & ex.Message, False)
                    Return False
                End Try

            End If

            ' Looked up again because a newly added file was never held in edmFile; Nothing here
            ' means the add did not produce the file.
            edmFile = _riedmVault.GetFileFromPath(stFullPathNewFile, edmFolder)
            If edmFile Is Nothing Then
                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg043.6", "", "", "", "", "", "") & "-> " & stFullPathNewFile, False)
                Return False
            End If

            ' One batch per file, committed once after every configuration's values were queued.
            Dim bvpdmBatchUpdate As IEdmBatchUpdate2 = _riedmVault.CreateUtility(EdmUtility.EdmUtil_BatchUpdate)
            Dim ivariableMgr As IEdmVariableMgr5 = _riedmVault

            ' Attribut maps each configuration name to its variables, so each value is set for the
            ' configuration it was listed under; unknown variable names are logged and skipped.
            For Each fileProp As KeyValuePair(Of String, Dictionary(Of String, String)) In clFileToAdd.Attribut

                For Each prop As KeyValuePair(Of String, String) In fileProp.Value

                    Dim stPropName As String = prop.Key
                    Dim stPropValue As String = prop.Value

                    Dim fVar As IEdmVariable5 = Nothing
                    '***********************************
                    ' ON RECUPERE L'ID DE LA VARIABLE
                    '*********************************
                    Try
                        fVar = ivariableMgr.GetVariable(stPropName)
                    Catch ex As Exception
                        AddErrorLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg059", stPropName, "", "", "", "", ""))
                    End Try

                    If Not fVar Is Nothing Then
                        Dim iFileVAriable As Integer
                        iFileVAriable = fVar.ID
                        bvpdmBatchUpdate.SetVar(edmFile.ID, iFileVAriable, stPropValue, fileProp.Key, 0)
                    End If
                Next
            Next

            '============================================
            'FIN DE LA FONCTION APRES MISE A JOURS DES ATTRIBUTS
            '============================================
            Dim vpdmResults2() As EdmBatchError2
            Dim itypeMod As Integer = bvpdmBatchUpdate.CommitUpdate(vpdmResults2, Nothing)

            ' Batch entry errors are logged with the variable ID and error texts but do not change
            ' the result.
            If itypeMod > 0 Then
                For Each vpdmBatchError As EdmBatchError2 In vpdmResults2
                    Try

                        Dim ErrorString1 As String = ""
                        Dim ErrorString2 As String = ""

                        _riedmVault.GetErrorString(vpdmBatchError.mlErrorCode, ErrorString1, ErrorString2)

                        AddErrorLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg062", "", "", "", "", "", "") & "-> Var ID " & vpdmBatchError.mlVariableID & ": " & ErrorString1 & ": " & ErrorString2)
                    Catch ex As Exception
                        AddErrorLog(vbTab & ex.Message)
                    End Try

                Next
            Else
                AddErrorLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg063.1", "", "", "", "", "", ""))
            End If

            '*************************************************************************
            ' METTRE A JOURS DES FICHIERS DEJA EXTRAIT EN DEHORS DU BATCH
            '**************************************************************************
            Try
                ' Check-in runs even when the batch reported errors; only a failed check-in makes
                ' the method return False.
                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg064", "", "", "", "", "", "") & edmFile.Name, False)
                edmFile.UnlockFile(0, "PDM Gateway import", ECheckinOption.ECheckin_SameState, Nothing)
            Catch ex As Exception
                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg065", "", "", "", "", "", "") & ex.Message, False)
                Return False
            End Try

            AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg063", "", "", "", "", "", ""))

            Return True
        Catch ex As Exception
            Me.ePDMGatewayStandard.myCAD_WriteInLog(vbTab & "Error in ProcessFileSync", False)
            Me.ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Normalises both paths with GetFullPath and tests a case-insensitive prefix; the base gets
    ''' exactly one trailing separator, so C:\Vault2\a is not counted as inside C:\Vault.
    ''' </summary>
    Private Function IsPathInsideFolder(ByVal stPath As String, ByVal stBaseFolder As String) As Boolean
        Dim stBase As String = Path.GetFullPath(stBaseFolder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim stFull As String = Path.GetFullPath(stPath)
        Return stFull.StartsWith(stBase, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Returns the vault folder for an absolute path, creating missing levels below the vault root
    ''' one by one. Segments are accumulated as "segment\", and work starts once the prefix equals
    ''' the root plus "\": for root C:\Vault and path C:\Vault\A\B it checks C:\Vault\, then
    ''' C:\Vault\A\ and C:\Vault\A\B\. Returns Nothing for an empty path or when a level is missing
    ''' before any parent was found.
    ''' </summary>
    Private Function GetOrCreateFolderPDM(ByVal stPath As String, ByVal stPathRoot As String) As IEdmFolder5

        If stPath = "" Then Return Nothing

        Dim stFullPath As String = ""
        Dim lstrPathFolder() As String = stPath.Split("\"c, "/"c)
        Dim blFolderDirectoryFound As Boolean = False
        Dim fFolderParent As IEdmFolder5 = Nothing

        '***********************
        ' check if folder exist
        '***********************

        Dim fFolder As IEdmFolder5 = _riedmVault.GetFolderFromPath(stPath)
        ' An existing folder is returned without walking the segments.
        If fFolder IsNot Nothing Then
            Return fFolder
        End If

        For Each stSubFolder As String In lstrPathFolder
            stFullPath = stFullPath & stSubFolder & "\"

            ' Slashes in the root are turned into backslashes and case is ignored, so the root
            ' match works for either separator.
            If stFullPath.ToLower = stPathRoot.Replace("/", "\").ToLower & "\" Then blFolderDirectoryFound = True

            If blFolderDirectoryFound Then

                Dim fFolder2 As IEdmFolder5 = _riedmVault.GetFolderFromPath(stFullPath)

                If fFolder2 Is Nothing Then
                    If fFolderParent IsNot Nothing Then
                        Try
                            fFolderParent = fFolderParent.AddFolder(0, stSubFolder, Nothing)
                        Catch ex As Exception
                            ' If AddFolder throws but the folder can now be found, it is used as
                            ' the parent; otherwise the exception propagates to the caller.
                            fFolderParent = _riedmVault.GetFolderFromPath(stFullPath)
                            If fFolderParent Is Nothing Then
                                Throw ex
                            End If
                        End Try
                    Else
                        ' A segment is missing before any existing parent was found, so there is
                        ' nowhere to create it.
                        Return Nothing
                    End If
                Else
                    fFolderParent = fFolder2
                End If
            End If
        Next
        Return fFolderParent
    End Function

    ''' <summary>
    ''' Loads one manifest into _alxmlARTICLEXML, passed ByRef, and returns its EPDM_GATEWAY node.
    ''' Non-.xml input goes through TransformCSVImport; .xml input is transformed when XSLT is
    ''' enabled and its file exists, and opened as it is when XSLT is off. With XSLT enabled but its
    ''' file absent nothing is loaded and Nothing is returned, as it is for a missing root, a failed
    ''' transform or unsupported input.
    ''' </summary>
    Private Function GetRootNodeXMLFile(ByVal ofileinfo As FileInfo, ByRef _alxmlARTICLEXML As XmlManagement) As System.Xml.XmlNode
        Dim rsImportFile As String = ofileinfo.FullName

        Dim result As String
        Dim sxmlRootNode As System.Xml.XmlNode = Nothing
        Try
            AddErrorLog("")
            AddErrorLog("---------------------------------------")
            AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg032", "", "", "", "", "", "") & rsImportFile)
            '***********************************************************************************
            ' ON CHARGE LE XML SI C'EST UN .XML
            '************************************************************************************

            '********************
            ' CAS XML DETECTED
            '******************************
            If Not rsImportFile.ToLower.EndsWith(".xml") Then
                ' Non-XML input needs the XSLT; otherwise an exception is thrown here and turned
                ' into Nothing by the handler below.
                If Not _rtcmTaskConfigMng.Configuration.TaskImport_ApplyXSLT Or Not File.Exists(GetPathXSLT()) Then
                    Throw New Exception(ePDMGatewayStandard.mcmyCAD.Traduction2("msg033", "", "", "", "", "", ""))
                Else
                    ' ON TRANSFORME LES ELEMENTS AVEC LE FICHIER XSLT from GED FORMATE

                    _alxmlARTICLEXML = TransformCSVImport(rsImportFile, sxmlRootNode)
                End If

            Else
                ' ON PEUT AVOIR APPELER EN MEME TEMPS LA FONCTION D'IMPORT DES CSV                    

                If _rtcmTaskConfigMng.Configuration.TaskImport_ApplyXSLT Then
                    Try
                        Dim sXslPath As String = GetPathXSLT()
                        getFileLastVersion(0, sXslPath, _riedmVault)
                        If System.IO.File.Exists(sXslPath) Then
                            _alxmlARTICLEXML = New XmlManagement
                            ' The manifest is opened, transformed, and the manager replaced by a
                            ' new one holding the output.
                            _alxmlARTICLEXML.OpenFile(rsImportFile)
                            result = TransformXMLDocument(_alxmlARTICLEXML.oXml, sXslPath)
                            _alxmlARTICLEXML = New XmlManagement
                            _alxmlARTICLEXML.OpenString(result)
                            ' ON PREND LA PARTIE CHIFFREE AVEC LES ARTICLES UNIQUEMENT
                            sxmlRootNode = _alxmlARTICLEXML.FindNode("./EPDM_GATEWAY")
                        End If

                    Catch ex As Exception
                        AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg034", "", "", "", "", "", ""))
                        ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
                        Return Nothing
                    End Try
                Else
                    ' Without XSLT the manifest must already use the EPDM_GATEWAY layout.
                    _alxmlARTICLEXML = New XmlManagement
                    _alxmlARTICLEXML.OpenFile(rsImportFile)
                    sxmlRootNode = _alxmlARTICLEXML.FindNode("./EPDM_GATEWAY")
                End If
            End If

            Return sxmlRootNode

        Catch ex As Exception
            Me.ePDMGatewayStandard.myCAD_WriteInLog("Error in GetRootNodeXMLFile", False)
            Me.ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' The import XSLT: a path stored with its drive (a file outside the vault) is used as it is,
    ''' any other path is under the vault root.
    ''' </summary>
    Private Function GetPathXSLT() As String
        ' Example: "D:\xsl\t.xsl" has root "D:\" and is used as it is, while "\Config\t.xsl" has
        ' root "\", only one character long, so the vault root is put in front of it.
        Dim stPathXSLT As String = _rtcmTaskConfigMng.Configuration.TaskImport_PathXSLT
        Return If(Path.GetPathRoot(stPathXSLT).Length > 1, "", _riedmVault.RootFolderPath) & stPathXSLT
    End Function

    ''' <summary>
    ''' Same CSV-to-XML conversion as the inline branch of ProcessImportFromXML. It builds an
    ''' EPDM_GATEWAY document with an Import_Attributs action, reads the CSV into PRODUCTS/PRODUCT
    ''' rows, applies the configured XSLT or the fixed fallback name, and appends the resulting
    ''' PRODUCTS subtree. Returns the manager and sets sxmlRootNode through ByRef; on error returns
    ''' Nothing.
    ''' </summary>
    Private Function TransformCSVImport(ByVal rssImportFilePath As String, ByRef sxmlRootNode As XmlNode) As XmlManagement
        Try
            Dim sxmlTypeActionNode As XmlNode
            Dim sxmlParentNode As XmlNode
            Dim xmlManager As XmlManagement = New XmlManagement("EPDM_GATEWAY", "1.0", "utf-8", True)
            sxmlParentNode = xmlManager.FindNode("EPDM_GATEWAY")
            sxmlTypeActionNode = xmlManager.oXml.CreateNode(XmlNodeType.Element, "EPDM_GATEWAY_ACTION", "")
            sxmlParentNode.AppendChild(sxmlTypeActionNode)
            xmlManager.SetAttributeValue(sxmlTypeActionNode, "", "name", "Type")
            xmlManager.SetAttributeValue(sxmlTypeActionNode, "", "value", "Import_Attributs")

            ' ON TRANSFORME LE CSV EN XML AVANT

            Dim doc As New XmlDocument
            ' The header row supplies the column names and the configured separator splits each
            ' row.
            Dim reader As New XmlCsvReader(New Uri(rssImportFilePath), doc.NameTable)
            ' Set properties accordingly.
            reader.FirstRowHasColumnNames = True
            reader.RootName = "PRODUCTS"
            reader.RowName = "PRODUCT"
            reader.separator = _rtcmTaskConfigMng.Configuration.TaskImport_stSeparateurCSV
            ' Use the XmlCsvReader like any other XmlReader.
            doc.Load(reader)

            '**********************************
            ' GET check if XLST exist
            '*********************************

            Dim sXslPath As String = GetPathXSLT()
            getFileLastVersion(0, sXslPath, _riedmVault)
            Dim prdouctsNode As XmlNode

            If File.Exists(sXslPath) Then
                prdouctsNode = xmlManager.ApplyXLSTtoNode(sXslPath, doc.SelectSingleNode("/"))

            Else
                prdouctsNode = xmlManager.ApplyXLSTtoNode("Transform_ARTICLE_Import.xsl", doc.SelectSingleNode("/"))
            End If

            If prdouctsNode IsNot Nothing Then
                ' Only the /PRODUCTS subtree of the output is copied, and the manager is reloaded
                ' from the combined XML.
                Dim nodeImport As XmlNode = sxmlParentNode.OwnerDocument.ImportNode(prdouctsNode.SelectSingleNode("/PRODUCTS"), True)
                sxmlParentNode.AppendChild(nodeImport)
                xmlManager.OpenString(sxmlParentNode.OuterXml)
            End If
            ' ON PREND LA PARTIE CHIFFREE AVEC LES ARTICLES UNIQUEMENT
            sxmlRootNode = xmlManager.FindNode("./EPDM_GATEWAY")

            Return xmlManager

        Catch ex As Exception
            AddErrorLog("Erreur lors de l'application du fichier XSLT:")
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return Nothing

        End Try
    End Function

    ''' <summary>
    ''' Turns each child of EPDM_GATEWAY/PRODUCTS into an ImportPDM with the product's name and path
    ''' attributes. Each child element of a product becomes an entry keyed by that element's Name
    ''' attribute, holding its FIELD values. Field names found in glFields are stored under the
    ''' mapped variable name, others under their lower-cased name; a repeated field keeps its first
    ''' value.
    ''' </summary>
    Private Function ProcessReadDocSync(ByVal _alxmlARTICLEXML As XmlManagement, ByVal gFilesToAdd As List(Of ImportPDM), ByVal glFields As Dictionary(Of String, String)) As Boolean

        Dim blAddOk As Boolean = True
        Dim sxmlArticleNode As XmlNode

        AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg071", "", "", "", "", "", ""))

        If gFilesToAdd Is Nothing Then gFilesToAdd = New List(Of ImportPDM)
        Try
            ' A manifest without EPDM_GATEWAY/PRODUCTS throws here, so nothing is added and the
            ' method returns False.
            For Each sxmlArticleNode In _alxmlARTICLEXML.FindNode("./EPDM_GATEWAY/PRODUCTS").ChildNodes
                Try
                    ' name and path attributes are required; a product lacking either, or with two
                    ' children sharing one Name, throws and is skipped with a log entry while the
                    ' other products continue.
                    Dim stFileName As String = sxmlArticleNode.Attributes("name").Value
                    Dim stPath As String = sxmlArticleNode.Attributes("path").Value
                    Dim stAttributClass As New Dictionary(Of String, Dictionary(Of String, String))

                    If sxmlArticleNode.ChildNodes IsNot Nothing Then
                        For Each child As XmlNode In sxmlArticleNode.ChildNodes

                            Dim dicAttributes As Dictionary(Of String, String) = New Dictionary(Of String, String)
                            Dim stConfName As String = _alxmlARTICLEXML.GetAttributeValue(child, "", "Name")
                            For Each node_Attribut As XmlNode In _alxmlARTICLEXML.FindNodes(child, "FIELD")
                                Dim stAttName As String = _alxmlARTICLEXML.GetAttributeValue(node_Attribut, "", "name").ToLower
                                Dim stValAtt As String = _alxmlARTICLEXML.GetAttributeValue(node_Attribut, "", "value", "")
                                If glFields.ContainsKey(stAttName) Then
                                    Try
                                        dicAttributes.Add(glFields(stAttName), stValAtt)
                                    Catch ex As Exception
                                    End Try

                                Else
                                    Try
                                        dicAttributes.Add(stAttName, stValAtt)
                                    Catch ex As Exception
                                    End Try

                                End If

                            Next
                            stAttributClass.Add(stConfName, dicAttributes)
                        Next
                    End If
                    gFilesToAdd.Add(New ImportPDM With {.Name = stFileName, .Path = stPath, .Attribut = stAttributClass})
                Catch ex As Exception
                    Me.ePDMGatewayStandard.myCAD_WriteInLog("Error In  For Each sxmlArticleNode", False)
                    Me.ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
                End Try

            Next
            Return blAddOk

        Catch ex As Exception
            Me.ePDMGatewayStandard.myCAD_WriteInLog("Error In ProcessReadDocSync", False)
            Me.ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Fonction principale d'importation des documents 
    ''' </summary>
    Public Function ProcessImportFromCSV(ByVal stSeparator As String, ByVal glFields As Dictionary(Of String, String)) As Boolean


        Dim sLine As String
        Dim iImportNameAdress As String = ""
        Dim icsvImportTable As String = ""
        Dim gliedmFilesAndParents As List(Of FileAndParent)
        Dim gliedmFilesAndParentsPerime As List(Of FileAndParent)

        Dim sImportDir As String = Path.Combine(_rtcmTaskConfigMng.Configuration.TaskImport_ImportDirectory, "ERP")
        Dim sArchiveDir As String = Path.Combine(_rtcmTaskConfigMng.Configuration.TaskImport_ImportDirectory, "Archives")
        Dim stTypeSeach As String
        Dim blResult As Boolean = True
        Dim blSearchConfigToProcess As Boolean = False
        Try

            ' No CSV files means no work and a True result.
            If Directory.GetFiles(sImportDir, "*.csv", SearchOption.TopDirectoryOnly).Length = 0 Then Return True

            AddErrorLog("Service Processing Import...", True)

            Select Case _rtcmTaskConfigMng.Configuration.TaskImport_TypeSearch
                Case TaskConfigData.eTypeSearch.Attribut
                    stTypeSeach = "|" & _rtcmTaskConfigMng.Configuration.TaskImport_SearchAttribut & "|"

                    If _rtcmTaskConfigMng.Configuration.TaskImport_OptionsConfiguration = TaskConfigData.eTypeOptionsConfiguration.ResultSearch Then
                        blSearchConfigToProcess = True
                    End If
                Case TaskConfigData.eTypeSearch.FileNameWithExtention
                    stTypeSeach = "|I#FileName|"
                Case TaskConfigData.eTypeSearch.FileNameWithoutExtention
                    stTypeSeach = "|I#FileNameWithoutExtention|"
                ' File-ID search is not handled here; that mode, like any unknown one, ends the
                ' call with False.
                Case Else
                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg070", "", "", "", "", "", ""))
                    Return False
            End Select
            '******************************************************
            ' ON PARCOURE CHAQUE FICHIER POUR METTRE A JOURS LES VARIABLES
            'comme L'INTERFACE DE VPDM
            '*****************************************************
            Dim lstCsvFiles As New List(Of FileInfo)
            For Each sFile As String In Directory.GetFiles(sImportDir, "*.csv", SearchOption.TopDirectoryOnly)
                lstCsvFiles.Add(New FileInfo(sFile))
            Next

            Dim lstSortedFiles As List(Of FileInfo) = (From x In lstCsvFiles Order By x.CreationTime).ToList
            ePDMGatewayStandard.mcStandard.Wait(2)
            ' Per-file error flag, reset for each file, which decides archiving; blResult keeps
            ' the overall result across files.
            Dim bHasErrors As Boolean = False

            For Each flFileToprocess As FileInfo In lstSortedFiles
                bHasErrors = False
                Dim rsImportFile As String = flFileToprocess.FullName
                ' Two lists per file: files whose variables are written, and files whose workflow
                ' state is changed.
                gliedmFilesAndParents = New List(Of FileAndParent)
                gliedmFilesAndParentsPerime = New List(Of FileAndParent)
                Try

                    AddErrorLog("")
                    AddErrorLog("---------------------------------------")
                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg032", "", "", "", "", "", "") & rsImportFile)

                    Dim stErrorPath As String = ""
                    If sArchiveDir <> "" Then
                        stErrorPath = Path.Combine(sArchiveDir, Path.GetFileName(rsImportFile))
                    End If

                    '*************************************************
                    ' ON CHARGE LE CSV 
                    ' par defaut on prende UTF8  mais on peut avoir choisi une autre tables depuis la fiche de config
                    '*************************************************

                    Dim fileReader As StreamReader
                    ' Encoding choice: UTF-8, the system ANSI code page, UTF-16 little-endian, or
                    ' StreamReader's default for an unknown setting.
                    Select Case _rtcmTaskConfigMng.Configuration.TaskImport_FormatCSVEncodage
                        Case TaskConfigData.eFormatEncodage.UTF8
                            fileReader = New StreamReader(rsImportFile, Text.Encoding.UTF8)
                        Case TaskConfigData.eFormatEncodage.ANSI
                            fileReader = New StreamReader(rsImportFile, Text.Encoding.Default)
                        Case TaskConfigData.eFormatEncodage.Unicode
                            fileReader = New StreamReader(rsImportFile, Text.Encoding.Unicode)
                        Case Else
                            fileReader = New StreamReader(rsImportFile)
                    End Select

                    ' The first line is read but only tested for being non-empty.
                    iImportNameAdress = fileReader.ReadLine

                    '*************************************************
                    ' ON CONTINUE SI CERTAIN FICHIERS ON PAS DE PATH
                    '*************************************************
                    If iImportNameAdress <> "" Then

                        '*************************************************
                        ' DETERMINER LE TYPE D'IMPORT
                        '************************************************
                        icsvImportTable = fileReader.ReadLine.Trim.Trim(CChar(stSeparator))
                        ' Separators around the type are trimmed using only the first character of
                        ' stSeparator, so "Import_Attributs;;;" with ";" becomes
                        ' "Import_Attributs".
                        icsvImportTable = icsvImportTable.Trim

                        Dim iArticleProperty As String()
                        ' RemoveEmptyEntries drops blank header cells, so header positions line up
                        ' with data columns only when no header cell is blank.
                        iArticleProperty = fileReader.ReadLine.Split(New Char() {CChar(stSeparator)}, StringSplitOptions.RemoveEmptyEntries)

                        '************************************************
                        ' ON PARCOURE CHAQUE LIGNE DU CSV POUR OBTENIR UNE LISTE DE PIECE A IMPORTER
                        '*************************************************
                        AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg071", "", "", "", "", "", ""))
                        ' Reads to end of file; blank lines are skipped, and a failing line marks
                        ' the file as erroneous while later lines still run.
                        Do
                            sLine = fileReader.ReadLine
                            AddErrorLog("---------------------------------------")


                            If sLine <> "" Then
                                If Not SeachDocumentCSV(gliedmFilesAndParents, gliedmFilesAndParentsPerime, iArticleProperty, sLine, stSeparator, icsvImportTable, glFields, stTypeSeach, blSearchConfigToProcess) Then
                                    blResult = False
                                    bHasErrors = True
                                End If
                            End If

                        Loop Until sLine Is Nothing
                    End If


                    fileReader.Close()
                    ' ON IMPORTE LES FICHIERS PERIMES OU PAS
                    If icsvImportTable = "Import_Perimes" Then
                        AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg037", "", "", "", "", "", ""))
                        AddErrorLog("---------------------------------------")

                        ' Whitespace is trimmed before CInt converts the configured state ID.
                        Dim idState As Object = Trim(_rtcmTaskConfigMng.Configuration.TaskImport_WorkFlowsStates)

                        ' Same state change as ImportPerimes, applied to the list of files that
                        ' SeachDocumentCSV gathered for Import_Perimes.
                        For indexFile As Integer = 0 To gliedmFilesAndParentsPerime.Count - 1
                            Dim efile As IEdmFile5 = gliedmFilesAndParentsPerime(indexFile).EpdmFile
                            Dim fFolder As IEdmFolder5 = gliedmFilesAndParentsPerime(indexFile).ParentFolder

                            AddErrorLog("---------------------------------------")

                            If Not efile.IsLocked Then
                                AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg066", "", "", "", "", "", "") & efile.Name)
                                Try
                                    efile.ChangeState(CInt(idState), fFolder.ID, _rtcmTaskConfigMng.Configuration.TaskImport_WorkFlowsTransitionComment, 0, 0)
                                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg067", efile.Name, efile.CurrentState.Name, "", "", "", ""))
                                Catch ex As Exception
                                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg068", "", "", "", "", "", "") & efile.Name & ", " & ex.Message)
                                    bHasErrors = True
                                    blResult = False
                                End Try
                            Else
                                AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg069", efile.Name, "", "", "", "", ""))
                                bHasErrors = True
                                blResult = False
                            End If

                        Next


                    ElseIf icsvImportTable = "Import_Attributs" Then
                        Select Case _rtcmTaskConfigMng.Configuration.TaskImport_TypeModification
                            Case TaskConfigData.eTypeModificationImport.API
                                AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg038", "", "", "", "", "", ""))
                                If Not ImportAttributsAPI(gliedmFilesAndParents, blSearchConfigToProcess) Then
                                    blResult = False
                                    bHasErrors = True
                                End If
                            Case Else
                                AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg039", "", "", "", "", "", ""))
                                AddErrorLog("---------------------------------------")
                                If Not ImportAttributsSQL(gliedmFilesAndParents, blSearchConfigToProcess) Then
                                    blResult = False
                                    bHasErrors = True
                                End If
                        End Select

                    End If
                    '*********************************************************
                    ' DEPLACEMENT DES FICHIERS XML EN ERREUR
                    '********************************************************
                    Try
                        ' Same archive rule as the XML import: failed files stay only when
                        ' TaskImport_NoMoveErrorFile is set, and an archived file of the same name
                        ' is replaced.
                        If _rtcmTaskConfigMng.Configuration.TaskImport_NoMoveErrorFile AndAlso bHasErrors Then
                            AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg041-1", "", "", "", "", "", ""))
                        Else
                            AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg041", "", "", "", "", "", ""))
                            If stErrorPath <> "" Then
                                CreateFolder(Path.GetDirectoryName(stErrorPath))
                                If File.Exists(stErrorPath) Then File.Delete(stErrorPath)
                                File.Move(rsImportFile, stErrorPath)
                            End If
                        End If
                    Catch ex As Exception
                        AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg042", "", "", "", "", "", ""))
                        AddErrorLog(ex.Message)
                        blResult = False
                    End Try
                Catch ex As Exception
                    ' An exception while handling this file is logged with its name and the loop
                    ' continues with the next file, which leaves this one unarchived.
                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg043", "", "", "", "", "", "") & rsImportFile & "': " & ex.Message & vbNewLine)
                    blResult = False
                End Try
                AddErrorLog("---------------------------------------")
            Next

            Return blResult
        Catch ex As Exception
            ' After logging, the function ends without a Return, so the caller receives False.
            Me.ePDMGatewayStandard.myCAD_WriteInLog("Error in ProcessImportFromCSV", False)
            Me.ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Function

    ''' <summary>
    ''' Handles one CSV data line. It reads identifier, configuration, type and path from named
    ''' columns and searches the vault as SeachDocumentXML does, but without file-ID mode. Each
    ''' accepted result goes to the attribute or the state-change list according to the import type.
    ''' When an Import_Attributs line collected nothing and creation is enabled, the file is created
    ''' from the template named by the type column. Returns False on a missing folder or template, a
    ''' failed copy, creation without a type, or an exception.
    ''' </summary>
    Private Function SeachDocumentCSV(ByRef _gliedmFilesAndParents As List(Of FileAndParent), ByRef _gliedmFilesAndParentsPerime As List(Of FileAndParent),
                                      ByVal asPropertiesName As String(), ByVal sLine As String, ByVal stSeparator As String, ByVal sImportType As String,
                                      ByVal glFields As Dictionary(Of String, String), ByVal stTypeSeach As String, ByVal blSearchConfigToProcess As Boolean) As Boolean

        Dim flFileToAdd As FileAndParent
        Dim stSplitCSVLine As String()
        Dim stArticleName As String
        Dim stConfName As String
        Dim stFilePath As String = ""
        Dim blIsConfigCorrect As Boolean = False
        Dim fFile As IEdmFile5
        Dim fFolder As IEdmFolder6

        Dim dictVPDMWithIdentifier As Dictionary(Of String, String)
        Dim iedmSearch5 As IEdmSearch6
        Dim iedmSearchResult As IEdmSearchResult5
        Dim sSearchString As String = ""
        Dim sArticleTemplateType As String = ""
        Dim blFileFound As Boolean
        Dim bIsArticlesToImport As Boolean = True
        Dim stPropName As String = ""
        Dim stPropValue As String = ""
        Try

            '*****************************************************
            ' REPERTORIE LA LIGNE
            '***************************************************
            stSplitCSVLine = sLine.Split(CChar(stSeparator))
            ' Column 0 is the default identifier, replaced by a column headed name when one
            ' appears among the first four headers.
            stArticleName = stSplitCSVLine(0).Trim
            stConfName = String.Empty
            sArticleTemplateType = String.Empty
            stFilePath = String.Empty


            '************************************************
            ' ON PARCOURE LES PROPEIETES POUR EN EXTRAIRE
            ' LE NOM LA CONFIGURATION, LE TYPE ET LE PATH
            '**********************************************
            Dim index As Integer = 0
            ' Only the first four headers are checked for name, configuration or config, type and
            ' path, ignoring case; with headers {"Config","Name","Type","Path","Desc"} all four
            ' are read, while a path column in fifth place is ignored.
            For Each propertyName As String In asPropertiesName
                If propertyName.ToLower = "name" AndAlso stSplitCSVLine.Length > index Then
                    stArticleName = stSplitCSVLine(index).Trim
                End If
                If (propertyName.ToLower = "configuration" Or propertyName.ToLower = "config") AndAlso stSplitCSVLine.Length > index Then
                    stConfName = stSplitCSVLine(index).Trim
                End If
                If propertyName.ToLower = "type" AndAlso stSplitCSVLine.Length > index Then
                    sArticleTemplateType = stSplitCSVLine(index).Trim
                End If
                If propertyName.ToLower = "path" AndAlso stSplitCSVLine.Length > index Then
                    stFilePath = stSplitCSVLine(index).Trim
                End If

                index = index + 1
                If index > 3 Then Exit For
            Next


            '******************************************
            ' on extrait chaque champs
            '******************************* 
            Dim oArticleIdentifier As New ArticleIdentifier(_riedmVault, stTypeSeach)
            dictVPDMWithIdentifier = oArticleIdentifier.Extract(stArticleName)

            ' Anything other than a file-name identifier searches "%.%", with the identifier added
            ' below as a variable value.
            If oArticleIdentifier.FileNameWithExtention <> "" Then
                sSearchString = oArticleIdentifier.FileNameWithExtention
            ElseIf oArticleIdentifier.FileNameWithoutExtention <> "" Then
                sSearchString = oArticleIdentifier.FileNameWithoutExtention & ".%"
            Else
                sSearchString = "%.%" 'on recherche tout
            End If

            ' A blank configuration becomes "@", as in the XML import.
            If stConfName.Trim = "" Then stConfName = "@"
            AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg072", stTypeSeach, stArticleName, "", "", "", ""))

            iedmSearchResult = Nothing
            fFile = Nothing
            fFolder = Nothing

            '--------------------------------
            'lecture des documents à importer
            '--------------------------------
            iedmSearch5 = _riedmVault.CreateSearch
            iedmSearch5.StartFolderID = _rtcmTaskConfigMng.Configuration.TaskImport_SearchSpecificPathID
            iedmSearch5.Recursive = True
            iedmSearch5.FindFiles = True
            iedmSearch5.FindFolders = False
            iedmSearch5.FileName = sSearchString
            iedmSearch5.SetToken(EdmSearchToken.Edmstok_FindFolders, False)


            '*****************************************
            ' ON RECHERCHE LES ARTICLES EXISTANTS
            '**************************************************


            ' ON RAJOUTE LE CRITERE DE RECHERCHE QU'IL NOUS MANQUE
            For iField As Integer = 0 To dictVPDMWithIdentifier.Count - 1
                ' After this loop stPropName and stPropValue hold the last identifier variable,
                ' which is what AddConfigurationResult later receives.
                stPropName = dictVPDMWithIdentifier.Keys(iField)
                stPropValue = dictVPDMWithIdentifier(stPropName)
                Dim stPropValueTemp As String = stPropValue
                blIsConfigCorrect = True

                AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg073", stPropName, stPropValue, "", "", "", ""))

                ' Same escaping as in SeachDocumentXML: _ and % are bracketed, and square brackets
                ' end up as an unescaped _.
                If stPropValueTemp.Contains("[") Or stPropValueTemp.Contains("]") Then
                    stPropValueTemp = stPropValueTemp.Replace("[", "|")
                    stPropValueTemp = stPropValueTemp.Replace("]", "|")
                    stPropValueTemp = stPropValueTemp.Replace("_", "[_]")
                    stPropValueTemp = stPropValueTemp.Replace("%", "[%]")
                    stPropValueTemp = stPropValueTemp.Replace("|", "_")
                Else
                    stPropValueTemp = stPropValueTemp.Replace("_", "[_]")
                    stPropValueTemp = stPropValueTemp.Replace("%", "[%]")
                End If

                iedmSearch5.AddVariable(stPropName, stPropValueTemp)

            Next

            iedmSearchResult = iedmSearch5.GetFirstResult
            If iedmSearchResult IsNot Nothing Then
                ' Without the case-sensitive option every result is accepted.
                While iedmSearchResult IsNot Nothing
                    If _rtcmTaskConfigMng.Configuration.TaskImport_SearchCaseSensitive Then
                        If oArticleIdentifier.FileNameWithExtention <> "" Then
                            If iedmSearchResult.Name = oArticleIdentifier.FileNameWithExtention Then
                                GoTo searchedcase1
                            Else
                                iedmSearchResult = iedmSearch5.GetNextResult
                                Continue While
                            End If
                        ElseIf oArticleIdentifier.FileNameWithoutExtention <> "" Then
                            If Path.GetFileNameWithoutExtension(iedmSearchResult.Name) <> oArticleIdentifier.FileNameWithoutExtention Then
                                iedmSearchResult = iedmSearch5.GetNextResult 'cas des articles pas identique en case mais qui semblent identique avec les %
                                Continue While
                            End If
                        End If
                    End If

searchedcase1:

                    ' GetFileFromPath also fills fFolder with the parent folder used for check-out
                    ' and state changes.
                    fFile = _riedmVault.GetFileFromPath(iedmSearchResult.Path, fFolder)
                    flFileToAdd = New FileAndParent(fFile, fFolder, stConfName)

                    Select Case _rtcmTaskConfigMng.Configuration.TaskImport_OptionsConfiguration
                        Case TaskConfigData.eTypeOptionsConfiguration.ResultSearch
                            AddConfigurationResult(flFileToAdd, stPropName, stPropValue, blIsConfigCorrect, Me.ePDMGatewayStandard)

                        Case TaskConfigData.eTypeOptionsConfiguration.This
                            flFileToAdd.lstConfigToImport.Add(stConfName)

                        Case TaskConfigData.eTypeOptionsConfiguration.All
                            flFileToAdd.lstConfigToImport.Add("")

                    End Select

                    If flFileToAdd.lstConfigToImport.Count <> 0 Then
                        AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg047", "", "", "", "", "", "") & iedmSearchResult.Path)
                        If sImportType = "Import_Attributs" Then
                            AddErrorLog("Import_Attributs")
                            Dim glFilesPropsName As Dictionary(Of String, String) = New Dictionary(Of String, String)
                            ' Data cells are paired with header names by position i and taken
                            ' untrimmed; a mapped header without a data cell is skipped, and a
                            ' mapped name appearing twice makes Dictionary.Add throw, ending this
                            ' line with False through the handler.
                            Dim i As Integer = 0

                            For Each property2name As String In asPropertiesName 'ON PARCOURE TOUTE LES PROPRIETES POUR EN AJOUTER
                                Dim stPropName2 As String = property2name.ToLower
                                If glFields.ContainsKey(stPropName2) Then
                                    If stSplitCSVLine.Length > i Then
                                        Dim stPropValue2 As String = stSplitCSVLine(i)
                                        glFilesPropsName.Add(glFields(stPropName2), stPropValue2)
                                        AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg048", "", "", "", "", "", "") & stPropName2 & ePDMGatewayStandard.mcmyCAD.Traduction2("msg049", "", "", "", "", "", "") & stPropValue2)
                                    End If
                                End If
                                i = i + 1
                            Next

                            flFileToAdd.Properties = glFilesPropsName
                            ' Same merge as the XML import: same file ID and configuration set
                            ' means the values are copied onto the existing entry.
                            Dim fFileToAdd2 As FileAndParent = _gliedmFilesAndParents.Find(Function(m As FileAndParent) m.EpdmFile.ID = flFileToAdd.EpdmFile.ID AndAlso m.GetallConfigurationToImport = flFileToAdd.GetallConfigurationToImport)
                            If fFileToAdd2 Is Nothing Then
                                If flFileToAdd.Properties.Count = 0 Then
                                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg048-1", "", "", "", "", "", ""))
                                    GoTo searchedcasenext1
                                End If
                                blFileFound = True
                                _gliedmFilesAndParents.Add(flFileToAdd)
                            Else
                                For Each propertyToAdd As KeyValuePair(Of String, String) In flFileToAdd.Properties
                                    If fFileToAdd2.Properties.ContainsKey(propertyToAdd.Key) Then
                                        fFileToAdd2.Properties(propertyToAdd.Key) = propertyToAdd.Value
                                    Else
                                        fFileToAdd2.Properties.Add(propertyToAdd.Key, propertyToAdd.Value)
                                    End If
                                Next
                                blFileFound = True
                            End If
                        ElseIf sImportType = "Import_Perimes" Then
                            ' The state-change list is deduplicated by file ID alone; a file
                            ' already listed is not added again and does not set blFileFound.
                            Dim fFileToAdd2 As FileAndParent = _gliedmFilesAndParentsPerime.Find(Function(m As FileAndParent) m.EpdmFile.ID = flFileToAdd.EpdmFile.ID)
                            If fFileToAdd2 Is Nothing Then
                                blFileFound = True
                                _gliedmFilesAndParentsPerime.Add(flFileToAdd)
                            End If
                        End If
                    End If

searchedcasenext1:
                    iedmSearchResult = iedmSearch5.GetNextResult
                End While

                ' Any collected result ends the line with True, skipping creation.
                If blFileFound Then GoTo searchedcase1_1
            End If

            '************************************************
            ' PERMET DE GERER A LA VOLEE LES ARTICLES TROUVE A IMPORTER ET LIE AUX TEMPLATES
            '************************************************
            ' TEMPLATES
            '***************************************************


            AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg056", "", "", "", "", "", ""))
            '************************************************************
            ' ON VERIFIE SI L'ON DOIT CREER DES ARTICLES DEPUIS LA GED
            '*************************************************************

            If sImportType = "Import_Attributs" AndAlso _rtcmTaskConfigMng.Configuration.TaskImport_CreateArticle Then 'on regarder si on crée les articles manquants de la GED
                Dim efParentFile As IEdmFile6
                Dim EpdmParentFolder As IEdmFolder6 = Nothing

                '************************************************
                ' ON DOIT DETERMIER SOURCE POUR VOIR SI VIENT DU XML ou NON
                ' SI VIENT DU XML ON UTILISE LE PATH DU XML
                '**********************************************
                Select Case _rtcmTaskConfigMng.Configuration.TaskImport_TargetFolder
                    ' Target folder is either the fixed folder from configuration or the PATH
                    ' column made absolute under the vault root and created when missing.
                    Case True
                        fFolder = _riedmVault.GetObject(EdmObjectType.EdmObject_Folder, _rtcmTaskConfigMng.Configuration.TaskImport_PathNewArticleID)
                    Case Else
                        If Not stFilePath.Contains(_riedmVault.RootFolderPath) Then
                            If stFilePath.First <> "\" Then stFilePath = "\" & stFilePath
                            stFilePath = _riedmVault.RootFolderPath & stFilePath
                        End If

                        ePDMGatewayStandard.mcPdm.CheckAndCreateFolder(stFilePath, _riedmVault)
                        fFolder = _riedmVault.GetFolderFromPath(stFilePath)
                End Select

                ' Unlike the XML import, a missing folder, template or template file ends this
                ' line with False at once.
                If fFolder Is Nothing Then
                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg225", "", "", "", "", "", "") & ": '" & stFilePath & "'")
                    Return False
                End If

                '************************************************
                ' ON PARCOURE LES TEMPLATES POUR VOIR IL EXISTE PROUVER   FileName
                '*********************************************************

                Dim clTemplates As TaskConfigData.clTemplates = _rtcmTaskConfigMng.Configuration.TaskImport_lstTemplates.Find(Function(m As TaskConfigData.clTemplates) m._sName.ToLower = sArticleTemplateType.ToLower)
                If clTemplates Is Nothing Then
                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg051_1", "", "", "", "", "", "") & "'" & sArticleTemplateType & "'")
                    Return False
                End If

                ' ON DOIT CREER L'ARTICLE AVIC UN TEMPLATE
                If Path.GetExtension(stArticleName) = "" Then sSearchString = stArticleName & clTemplates._sExt
                ' The new name is the identifier plus the template extension only when the
                ' identifier has no extension; otherwise the search pattern, such as the exact
                ' file name, is used.
                AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg050", "", "", "", "", "", "") & sSearchString)

                efParentFile = _riedmVault.GetFileFromPath(_riedmVault.RootFolderPath & clTemplates._sPath, EpdmParentFolder)
                If efParentFile Is Nothing Then
                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg051", "", "", "", "", "", "") & _riedmVault.RootFolderPath & clTemplates._sPath)
                    Return False
                End If

                Dim NewFileId As Integer
                '============================
                ' ON ENVOIE L'ELEMENT CHOISI 
                '============================

                Dim oParentFolderID As Object = EpdmParentFolder.ID
                Dim oVersion As Object = 0
                Dim iMaxCount As Integer = 1
                Dim blCopyOk As Boolean = False
                Dim eCtp As Exception = Nothing

                ' The latest template version is fetched locally unless it is checked out on this
                ' computer, so AddFile copies a current local file.
                If Not efParentFile.IsLocked Then
                    efParentFile.GetFileCopy(0, oVersion, oParentFolderID, 0, "")
                ElseIf efParentFile.LockedOnComputer <> My.Computer.Name Then
                    efParentFile.GetFileCopy(0, oVersion, oParentFolderID, 0, "")
                End If

                NewFileId = 0
                ' One attempt, since iMaxCount starts at 1, followed by a 250 ms pause.
                Do While (iMaxCount > 0) AndAlso (Not blCopyOk)
                    Try

                        NewFileId = fFolder.AddFile(0, efParentFile.GetLocalPath(EpdmParentFolder.ID), sSearchString, 0)
                        blCopyOk = True
                    Catch ex As Exception
                        AddErrorLog(Err.Description)
                        iMaxCount = iMaxCount - 1
                        eCtp = ex
                    End Try
                    Threading.Thread.Sleep(250)
                Loop

                ' on renvoi le resultat de la creation du fichier avec son fullpath
                If Not blCopyOk Then
                    AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg054", sSearchString, "", "", "", "", "") & eCtp.Message)
                    Return False
                End If

                ' If GetObject yields no file, nothing is collected and the line still returns
                ' True.
                fFile = _riedmVault.GetObject(EdmObjectType.EdmObject_File, NewFileId)
                If Not fFile Is Nothing Then
                    flFileToAdd = New FileAndParent(fFile, fFolder, stConfName)
                    flFileToAdd.IsLocked = False


                    AddErrorLog("Import_Attributs")
                    Dim glFilesPropsName As Dictionary(Of String, String) = New Dictionary(Of String, String)
                    ' For a created file, mapped properties come from header index 2 onward, with
                    ' names trimmed and lower-cased and data cells taken at the same index; a line
                    ' shorter than the header throws and the line returns False.
                    For i As Integer = 2 To asPropertiesName.Count - 1 'ON PARCOURE TOUTE LES PROPRIETES POUR EN AJOUTER          
                        Dim stPropName2 As String = asPropertiesName(i).Trim.ToLower
                        If glFields.ContainsKey(stPropName2) Then
                            Dim stPropValue2 As String = stSplitCSVLine(i)
                            glFilesPropsName.Add(glFields(stPropName2), stPropValue2)
                            AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg048", "", "", "", "", "", "") & stPropName2 & ePDMGatewayStandard.mcmyCAD.Traduction2("msg049", "", "", "", "", "", "") & stPropValue2)
                        End If
                    Next

                    flFileToAdd.Properties = glFilesPropsName

                    ' Configurations for the created file are chosen by AddConfigurationResult
                    ' with the last identifier variable and the flag False.
                    AddConfigurationResult(flFileToAdd, stPropName, stPropValue, False, Me.ePDMGatewayStandard)

                    _gliedmFilesAndParents.Add(flFileToAdd)
                End If
                ' ON JOIUTE LE CAS OU L'ARTICLE NEXISTE PAS ET IL N'EST PAS DANS LE XML
            ElseIf _rtcmTaskConfigMng.Configuration.TaskImport_CreateArticle AndAlso sArticleTemplateType = String.Empty Then
                ' Creation requested but the type column is empty, which counts as a failure of
                ' this line.
                AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg052", "", "", "", "", "", ""))
                bIsArticlesToImport = False
            Else
                AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg056", "", "", "", "", "", ""))
            End If

searchedcase1_1:

            Return bIsArticlesToImport

        Catch ex As Exception
            AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg077", "", "", "", "", "", "") & ex.Message)
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Applies an XSLT file to a loaded document and returns the output text; on failure it logs
    ''' and the function ends without a Return, so the result is Nothing.
    ''' </summary>
    Public Function TransformXMLDocument(ByVal v_sxxddXMLDoc As XmlDocument, ByVal v_ssXSLFullFilePath As String) As String
        Try
            Dim xsltedString As New StringWriter()
            Dim MyXslt As New System.Xml.Xsl.XslCompiledTransform
            MyXslt.Load(v_ssXSLFullFilePath)
            MyXslt.Transform(v_sxxddXMLDoc, XmlWriter.Create(xsltedString))
            Return xsltedString.ToString
        Catch ex As Exception
            Me.ePDMGatewayStandard.myCAD_WriteInLog("Error in TransformXMLDocument", False)
            Me.ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Function

    ''' <summary>
    ''' Forwards the message to the helper's log, always passing False as the second argument.
    ''' </summary>
    Public Sub AddErrorLog(ByVal v_rsMessage As String, Optional ByVal blFirst As Boolean = False)
        ePDMGatewayStandard.myCAD_WriteInLog(v_rsMessage, False)
    End Sub

    ''' <summary>
    ''' Creates a local or UNC directory path level by level and returns True when it exists or was
    ''' created. For a UNC path the first three pieces (two empty and the server) are skipped, so
    ''' \\srv\share\a\b checks \\srv\share\, then \\srv\share\a\ and \\srv\share\a\b\; C:\x\y checks
    ''' C:\, C:\x\ and C:\x\y\.
    ''' </summary>
    Public Function CreateFolder(ByVal stPath As String) As Boolean
        Try
            If Directory.Exists(stPath) Then Return True
            ' An empty path gives False; Directory.Exists returned False for it just before.
            If stPath = "" Then Return False

            Dim stFullPath As String = ""
            Dim lstrPathFolder() As String = stPath.Split("\"c)
            Dim iItem As Integer = 0

            For Each stSubFolder As String In lstrPathFolder
                iItem += 1
                stFullPath = stFullPath & stSubFolder & "\"
                If stPath.StartsWith("\\") Then
                    If iItem < 4 Then

                    Else
                        If stFullPath <> "\\" AndAlso stFullPath <> "\" Then
                            If Not Directory.Exists(stFullPath) Then
                                If Directory.CreateDirectory(stFullPath) Is Nothing Then Return False
                            End If
                        End If
                    End If
                Else
                    If stFullPath <> "\\" AndAlso stFullPath <> "\" Then
                        If Not Directory.Exists(stFullPath) Then
                            If Directory.CreateDirectory(stFullPath) Is Nothing Then Return False
                        End If
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            Me.ePDMGatewayStandard.myCAD_WriteInLog("Error in CreateFolder", False)
            Me.ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function

    '''<summary>
    ''' But              : Obtention de l'ID d'une configuration sachant son nom
    ''' <param name="v_sConfigurationName">Nom de la configuration à déterminer</param>
    ''' <param name="v_Connection">Connection à la base de données</param>
    ''' <returns>retourne l'id de la configuration de la source cible</returns>
    '''</summary>
    Private Function GetConfigurationId(ByVal v_sConfigurationName As String, ByVal v_Connection As OleDbConnection) As Integer
        ' Looks up a configuration ID by name with a parameterised query on the caller's open
        ' connection; the first returned row wins. Returns 0 when no row matches, because the
        ' function's return value is never assigned then, and -1 on a query error.
        Dim stSQL As String
        Dim sqlDtReader As OleDbDataReader = Nothing

        Try
            stSQL = "select ConfigurationID from DocumentConfiguration"
            stSQL = stSQL & " where ConfigurationName = ?"

            ' Creation de la commande et definition du texte SQL
            Dim sqlRequest As OleDbCommand = v_Connection.CreateCommand()
            sqlRequest.CommandText = stSQL
            ' A null name is sent as an empty string, so the parameter always has a value.
            sqlRequest.Parameters.AddWithValue("@ConfigurationName", If(v_sConfigurationName, ""))

            sqlDtReader = sqlRequest.ExecuteReader()
            If sqlDtReader.HasRows Then
                sqlDtReader.Read()
                GetConfigurationId = CInt(sqlDtReader.GetValue(0))
            End If

        Catch ex As Exception
            Me.ePDMGatewayStandard.myCAD_WriteInLog("Error in GetConfigurationId", False)
            Me.ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return -1
        Finally
            'Fermeture de l'enregistrement et reinitialisation de la variable
            Try
                ' Only the reader is closed; the connection belongs to the caller and stays open.
                If Not sqlDtReader Is Nothing Then
                    sqlDtReader.Close()
                    sqlDtReader = Nothing
                End If
            Catch ex As Exception
            End Try
            ' Note: ne ferme pas la connection, puique pas de Open (on ne l'a pas ouverte non plus)
        End Try

    End Function

    ''' <summary>
    ''' Permet d'ajouter une valeur ou de modifier la valeur d'une variables
    ''' </summary>
    ''' <param name="_Connection">Connection à la base de données</param>
    ''' <param name="sqlTran">Transaction en cours</param>
    ''' <param name="VariableId">Id de la variables</param>
    ''' <param name="FileID">Document à modifier</param>
    ''' <param name="Configuration">Id de la configuration</param>
    ''' <param name="Revision">Revision a mettre à jours</param>
    ''' <param name="VarValue">Nouvelle valeur </param>
    Private Function SetVariableValue(ByVal _Connection As OleDbConnection, ByVal sqlTran As OleDbTransaction, ByVal VariableId As Integer, ByVal FileID As Integer, ByVal Configuration As Integer, ByVal Revision As Integer, ByVal VarValue As String) As Boolean
        ' Upserts one value for a file, configuration, variable and revision in variablevalue
        ' inside the caller's transaction: a select decides between update and insert. A value
        ' longer than 64 characters sets Islongtext to 1 and caches its first 63 characters; a
        ' 70-character value caches characters 1 to 63, while a value of exactly 64 is cached
        ' whole with Islongtext 0.
        Dim stSQL As String = ""
        Dim sqlDtReader As OleDbDataReader = Nothing

        Try
            ' Numeric keys are formatted directly into the SQL text, while the value strings go
            ' through parameters.
            stSQL = "select valuetext from variablevalue"
            stSQL = stSQL & " where documentid = " & FileID.ToString
            stSQL = stSQL & " and Configurationid = " & Configuration.ToString
            stSQL = stSQL & " and variableID = " & VariableId.ToString
            stSQL = stSQL & " and revisionno = " & Revision.ToString

            ' Creation de la commande et definition du texte SQL
            Dim sqlRequest As OleDbCommand = _Connection.CreateCommand()
            ' The connection has a transaction open, and ADO.NET requires every command on it to
            ' carry that transaction.
            sqlRequest.Transaction = sqlTran
            sqlRequest.CommandText = stSQL

            sqlDtReader = sqlRequest.ExecuteReader()

            Dim iLongTest As Int64 = 0
            Dim stCacheTextValue As String

            If VarValue.Length > 64 Then
                stCacheTextValue = VarValue.Substring(0, 63)
                iLongTest = 1
            Else
                stCacheTextValue = VarValue
                iLongTest = 0
            End If

            ' An existing row is updated in place; otherwise a new row is inserted with a fixed
            ' projectid and null int, float and date columns.
            If sqlDtReader.HasRows Then
                stSQL = "Update variablevalue set valuetext=?, valuecache=?, Islongtext='" & iLongTest.ToString & "'"
                stSQL = stSQL & " where documentid = " & FileID.ToString
                stSQL = stSQL & " and Configurationid = " & Configuration.ToString
                stSQL = stSQL & " and variableID = " & VariableId.ToString
                stSQL = stSQL & " and revisionno = " & Revision.ToString

            Else
                stSQL = "insert into variablevalue"
                stSQL = stSQL & " (variableID, documentid, projectid, revisionno,configurationid, valuetext,"
                stSQL = stSQL & " valueint, valuefloat, valuedate, valuecache, Islongtext)"
                stSQL = stSQL & " values"
                stSQL = stSQL & " (" & VariableId.ToString & "," & FileID.ToString & ","
                stSQL = stSQL & "2," & Revision.ToString & ","
                stSQL = stSQL & Configuration.ToString & ",?,"
                stSQL = stSQL & "null,null,null,?," & iLongTest & ")"
            End If
            ' The reader is closed before the second command runs, because an OleDb connection
            ' runs no other command while a reader is open.
            sqlDtReader.Close()
            sqlDtReader = Nothing
            Dim sqlRequest2 As New OleDbCommand(stSQL, _Connection)

            sqlRequest2.Transaction = sqlTran
            ' OLE DB binds ? markers by position, so valuetext must be added before valuecache to
            ' match both statements.
            sqlRequest2.Parameters.AddWithValue("@valuetext", VarValue)
            sqlRequest2.Parameters.AddWithValue("@valuecache", stCacheTextValue)
            sqlRequest2.ExecuteNonQuery()
            AddErrorLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg078", "", "", "", "", "", ""))
            Return True

        Catch ex As Exception
            ' The failing SQL text is logged with the exception, and False tells the caller this
            ' write did not happen.
            AddErrorLog("ERREUR SQL : " + stSQL + vbNewLine + ex.ToString)
            Me.ePDMGatewayStandard.myCAD_WriteInLog("Error in SetVariableValue", False)
            Me.ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        Finally
            Try
                If Not sqlDtReader Is Nothing Then
                    sqlDtReader.Close()
                    sqlDtReader = Nothing
                End If
            Catch ex As Exception

            End Try
            ' Note: ne ferme pas la connection, puique pas de Open (on ne l'a pas ouverte non plus)
        End Try
    End Function

    ''' <summary>
    ''' For a path under the vault root, resolves the vault file and fetches its latest version into
    ''' the local cache, skipping the fetch only when the current user holds it checked out on this
    ''' computer. A path outside the vault returns Nothing and leaves epdmFolder as passed; a folder
    ''' or file missing from the vault returns Nothing and clears epdmFolder.
    ''' </summary>
    Private Function getFileLastVersion(ByVal handle As Long, ByVal filename As String, ByVal vault As IEdmVault11, Optional ByRef epdmFolder As IEdmFolder5 = Nothing) As IEdmFile7

        Try
            Dim epdmFile As IEdmFile7 = Nothing


            ' The root test ignores case, so a path whose letters differ in case from the root
            ' still counts as inside the vault.
            If filename.ToLower.StartsWith(vault.RootFolderPath.ToLower) Then
                epdmFolder = vault.GetFolderFromPath(Path.GetDirectoryName(filename))

                If epdmFolder Is Nothing Then
                    Return Nothing
                End If

                Try
                    epdmFile = epdmFolder.GetFile(Path.GetFileName(filename))
                Catch ex As Exception
                    epdmFolder = Nothing
                    Return Nothing
                End Try
                If epdmFile Is Nothing Then
                    epdmFolder = Nothing
                    Return Nothing
                End If

                Dim epdmUser As IEdmUser6
                epdmUser = CType(vault, IEdmUserMgr7).GetLoggedInUser

                ' The fetch is skipped only when both the lock owner's name and the locking
                ' computer match; a file locked by the same user on another computer is still
                ' fetched.
                If Not epdmFile.IsLocked Then
                    epdmFile.GetFileCopy(CInt(handle), "", epdmFolder.ID, 0, "")
                ElseIf epdmFile.LockedByUser.Name <> epdmUser.Name Then
                    epdmFile.GetFileCopy(CInt(handle), "", epdmFolder.ID, 0, "")
                ElseIf epdmFile.LockedOnComputer <> My.Computer.Name Then
                    epdmFile.GetFileCopy(CInt(handle), "", epdmFolder.ID, 0, "")
                End If
            End If

            Return epdmFile

        Catch ex As Exception
            Me.ePDMGatewayStandard.myCAD_WriteInLog("Error in getFileLastVersion", False)
            Me.ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Scans the vault's workflows: with blReturnID it returns the ID of the workflow named stName,
    ''' otherwise the name of the workflow whose ID equals stName read as a number. Returns an empty
    ''' string when nothing matches or on any error, including a non-numeric stName.
    ''' </summary>
    Private Function getInfoFlowByText(ByVal blReturnID As Boolean, ByVal stName As String) As Object
        Dim positionViewsInThecurDoc As IEdmPos5 = Nothing
        Try

            Dim egetworkFlowManager As IEdmWorkflowMgr6 = CType(_riedmVault, IEdmWorkflowMgr6)
            positionViewsInThecurDoc = egetworkFlowManager.GetFirstWorkflowPosition()

            ' Boucle de recuperation de nom des vues
            Dim demworkflows As IEdmWorkflow6

            While Not positionViewsInThecurDoc.IsNull
                demworkflows = egetworkFlowManager.GetNextWorkflow(positionViewsInThecurDoc)
                If blReturnID Then
                    If stName = demworkflows.Name Then Return demworkflows.ID
                Else
                    If CDbl(stName) = demworkflows.ID Then Return demworkflows.Name
                End If


            End While
            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Finds the workflow named sWorkFlowName and scans its states: with blReturnID it returns the
    ''' ID of the state named stName, otherwise the name of the state whose ID equals stName read as
    ''' a number. Returns an empty string when nothing matches or on any error.
    ''' </summary>
    Private Function getInfoStateByText(ByVal sWorkFlowName As String, ByVal blReturnID As Boolean, ByVal stName As String) As Object
        Dim positionViewsInThecurDoc As IEdmPos5 = Nothing
        Dim positionViewsInThecurDocDetail As IEdmPos5 = Nothing
        Try

            Dim egetworkFlowManager As IEdmWorkflowMgr6 = CType(_riedmVault, IEdmWorkflowMgr6)

            positionViewsInThecurDoc = egetworkFlowManager.GetFirstWorkflowPosition()

            ' Boucle de recuperation de nom des vues
            Dim demworkflows As IEdmWorkflow6
            Dim desState As IEdmState5
            While Not positionViewsInThecurDoc.IsNull

                demworkflows = egetworkFlowManager.GetNextWorkflow(positionViewsInThecurDoc)
                If sWorkFlowName = demworkflows.Name Then
                    positionViewsInThecurDocDetail = demworkflows.GetFirstStatePosition()
                    While Not positionViewsInThecurDocDetail.IsNull
                        desState = demworkflows.GetNextState(positionViewsInThecurDocDetail)
                        If blReturnID Then
                            If stName = desState.Name Then Return desState.ID
                        Else
                            If CDbl(stName) = desState.ID Then Return desState.Name
                        End If
                    End While

                End If
            End While
            Return ""
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' One file to sync: Path, relative to both the package and the vault root, its Name, and
    ''' Attribut, which maps each configuration name to variable name and value pairs.
    ''' </summary>
    Public Class ImportPDM
        Public Property Path As String
        Public Property Name As String
        Public Property Attribut As Dictionary(Of String, Dictionary(Of String, String))

    End Class

    ''' <summary>
    ''' Key of one queued variable write in ImportAttributsAPI, used to skip a repeat for the same
    ''' file, configuration and variable.
    ''' </summary>
    Public Class AddVarListFileAndConfig

        Public Property FileID As Integer
        Public Property Configuration As String
        Public Property VarID As Integer

    End Class

End Class
