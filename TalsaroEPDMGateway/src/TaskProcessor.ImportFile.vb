' Imports attribute values from an ERP exchange file into files of a PDM vault. ProcessImportFile
' loads the file into an XmlManagement document that must contain an
' EPDM_GATEWAY/EPDM_GATEWAY_ACTION node. A .xml file is opened directly; any other file is read as
' delimited text into PRODUCTS/PRODUCT rows and passed through an XSLT. When the variable mapping
' is enabled, each PRODUCT is located in the vault by a search built from its FIND entries, and
' its FIELD values are mapped to vault variables and queued. The queue is written through
' ImportAttributsAPI or ImportAttributsSQL only after every product has been resolved; otherwise
' the products' error/reason attributes are only read and logged.
Imports EPDM.Interop.epdm
Imports System.IO
Imports System.Xml
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library
Imports System.Web
Imports EPDM.Interop.EPDMResultCode
Imports System.Runtime.InteropServices


Partial Friend Class TaskProcessor

#Region "Variables Membre"

#End Region

#Region "Import"

    ''' <summary>
    ''' Returns False as soon as the file is missing, malformed, or any single product cannot be
    ''' resolved, and in that case nothing is written to the vault. Otherwise it returns the result
    ''' of the write step. Messages for the caller are appended to errorMessages, which must already
    ''' be a list.
    ''' </summary>
    Public Function ProcessImportFile(ByVal FilePath As String, ByRef errorMessages As List(Of String), ByVal xsltPath As String) As Boolean
        Dim _alxmlARTICLEXML As ePDMGatewayStandard2014.Talsaro.Library.XmlManagement = Nothing
        Dim messageErreur As String
        Dim bDoneSQL As Boolean = True
        Dim dListVariables As Dictionary(Of String, String)
        Dim NodeProduct As XmlNode

        Try

            ' Maps each lower-cased ERP field name to a vault variable name, so FIELD names are
            ' matched case-insensitively later. A duplicate ERPField in the configuration makes
            ' Add throw, and the outer Catch turns that into a False return.
            dListVariables = New Dictionary(Of String, String)
            If _rtcmTaskConfigMng.Configuration.ImportUseListVariables = True Then
                For I = 0 To _rtcmTaskConfigMng.Configuration.ImportListVariables.Count - 1
                    dListVariables.Add(_rtcmTaskConfigMng.Configuration.ImportListVariables(I).ERPField.ToLower, _rtcmTaskConfigMng.Configuration.ImportListVariables(I).EPDMVar)
                Next
            End If


            ' The extension test below is case-sensitive, so a file named "A.XML" takes the
            ' delimited-text path.
            Me.ePDMGatewayStandard.myCAD_WriteInLog(vbTab & Me.ePDMGatewayStandard.mcmyCAD.Traduction2("msg191") & FilePath)
            ' On lit les informations du fichier
            If Not FilePath.EndsWith(".xml") Then
                If File.Exists(FilePath) Then
                    Try
                        ' Builds a fresh EPDM_GATEWAY document with an action node of type
                        ' Import_Attributs, so CSV input passes the EPDM_GATEWAY_ACTION check
                        ' further down.
                        _alxmlARTICLEXML = New ePDMGatewayStandard2014.Talsaro.Library.XmlManagement("EPDM_GATEWAY", "1.0", "utf-8", True)
                        Dim Xn As XmlNode = _alxmlARTICLEXML.FindNode("EPDM_GATEWAY")
                        Dim Xn2 = _alxmlARTICLEXML.oXml.CreateNode(XmlNodeType.Element, "EPDM_GATEWAY_ACTION", "")
                        Xn.AppendChild(Xn2)
                        _alxmlARTICLEXML.SetAttributeValue(Xn2, "", "name", "Type")
                        _alxmlARTICLEXML.SetAttributeValue(Xn2, "", "value", "Import_Attributs")
                        Dim oxmlCSV As New XmlDocument
                        ' The reader presents the text file as XML: the first row supplies the
                        ' column names, the root is PRODUCTS and each data row becomes a PRODUCT
                        ' element.
                        Dim oCsvMgt As New ePDMGatewayStandard2014.Talsaro.Library.XmlCsvReader(FilePath, oxmlCSV.NameTable)
                        oCsvMgt.FirstRowHasColumnNames = True

                        oCsvMgt.RootName = "PRODUCTS"
                        oCsvMgt.RowName = "PRODUCT"

                        ' pr tester, créer un doc xml et passer le xslt de l'article
                        oCsvMgt.separator = CChar(_rtcmTaskConfigMng.Configuration.stSeparateurCSV)
                        oxmlCSV.Load(oCsvMgt)
                        Dim Xn3 As XmlNode

                        ' The configured XSLT is used when it exists on disk; otherwise the call
                        ' falls back to the fixed name Transform_ARTICLE_Import.xsl.
                        If IO.File.Exists(xsltPath) = True Then
                            Xn3 = _alxmlARTICLEXML.ApplyXLSTtoNode(xsltPath, oxmlCSV.SelectSingleNode("/"))
                        Else
                            Xn3 = _alxmlARTICLEXML.ApplyXLSTtoNode("Transform_ARTICLE_Import.xsl", oxmlCSV.SelectSingleNode("/"))
                        End If

                        ' If the transform returns Nothing, the document keeps only the action
                        ' node and has no PRODUCTS.
                        If Xn3 IsNot Nothing Then
                            ' When the transform yields a /PRODUCTS tree, it is imported under
                            ' EPDM_GATEWAY and the whole tree is reloaded from its string.
                            ' Otherwise, and only with a configured XSLT, that XSLT is reapplied
                            ' to the whole CSV document and its output replaces the document, so
                            ' it must then produce EPDM_GATEWAY_ACTION itself.
                            If Xn3.SelectSingleNode("/PRODUCTS") IsNot Nothing Then
                                Dim Xn4 As XmlNode = Xn.OwnerDocument.ImportNode(Xn3.SelectSingleNode("/PRODUCTS"), True)
                                Xn.AppendChild(Xn4)

                                _alxmlARTICLEXML.OpenString(Xn.OuterXml)
                            Else
                                If IO.File.Exists(xsltPath) = True Then
                                    Xn3 = _alxmlARTICLEXML.ApplyXLSTtoNode(xsltPath, oxmlCSV)
                                    _alxmlARTICLEXML.OpenString(Xn3.OuterXml)
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        errorMessages.Add(vbTab & vbTab & Me.ePDMGatewayStandard.mcmyCAD.Traduction2("msg192") & ex.Message)
                        Return False
                    End Try
                Else
                    errorMessages.Add(Me.ePDMGatewayStandard.mcmyCAD.Traduction2("msg193") & FilePath)
                    Return False
                End If
            Else
                If File.Exists(FilePath) Then
                    _alxmlARTICLEXML = New ePDMGatewayStandard2014.Talsaro.Library.XmlManagement
                    ' The XSLT call is given the file path and runs before the file itself is
                    ' opened into the document.
                    If IO.File.Exists(xsltPath) = True Then
                        _alxmlARTICLEXML.ApplyXLSTtoDoc(xsltPath, FilePath)
                    End If
                    _alxmlARTICLEXML.OpenFile(FilePath)
                Else
                    errorMessages.Add(Me.ePDMGatewayStandard.mcmyCAD.Traduction2("msg193") & FilePath)
                    Return False
                End If
            End If

            ' Both input paths must end with an action node; without it the import stops here
            ' before any vault search.
            If _alxmlARTICLEXML.FindNode("//EPDM_GATEWAY/EPDM_GATEWAY_ACTION") Is Nothing Then
                errorMessages.Add(vbTab & vbTab & "Fichier malformé ...")
                Return False
            End If

            Dim Results As List(Of ImportFromERP.FileAndParent)
            Dim oXnProduct As XmlNode
            Dim sr As IEdmSearchResult5
            Dim oSearch As IEdmSearch5
            ' Lancement du traitement ... Import des attributs avec l'API

            If Me._rtcmTaskConfigMng.Configuration.ImportUseListVariables = True Then '
                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg194"))

                ' On marque le xml pour PDMC
                If Me._rtcmTaskConfigMng.Configuration.ImportApplyAllConfiguration Then
                    ' With the all-configurations option, every FIELD of every PRODUCT is tagged
                    ' UpdateAllConfig="True".
                    For Each Xn As XmlNode In _alxmlARTICLEXML.FindNodes("//EPDM_GATEWAY/PRODUCTS/PRODUCT/FIELD")
                        _alxmlARTICLEXML.SetAttributeValue(Xn, "", "UpdateAllConfig", "True")
                    Next
                End If

                Results = New List(Of ImportFromERP.FileAndParent)
                oXnProduct = _alxmlARTICLEXML.FindNode("//EPDM_GATEWAY/PRODUCTS")

                Dim nProductsTreated = 0
                Dim msReference As String
                Dim msValue As String

                ' A single search object serves all products; it is cleared at the start of each
                ' product so criteria do not accumulate.
                oSearch = _riedmVault.CreateSearch

                For Each NodeProduct In oXnProduct.ChildNodes
                    Dim oFileAndParent As ImportFromERP.FileAndParent = Nothing
                    Dim Xnid2 As XmlNode
                    Dim Xnverifrev As XmlNode = Nothing
                    Xnid2 = Nothing
                    oSearch.Clear()
                    nProductsTreated += 1
                    Try
                        ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg195") & nProductsTreated)

                        ' A product is identified by its FIND node named Name (the reference) and
                        ' its FIND node named CONFIG (the wanted configuration).
                        Xnid2 = _alxmlARTICLEXML.FindNode(NodeProduct, "FIND[@name='Name']")
                        Xnverifrev = _alxmlARTICLEXML.FindNode(NodeProduct, "FIND[@name='CONFIG']")
                        If Xnverifrev Is Nothing Then
                            Xnverifrev = _alxmlARTICLEXML.FindNode(NodeProduct, "FIND[@name='CONFIG']")
                        End If

                        msReference = _alxmlARTICLEXML.GetAttributeValue(Xnid2, "", "value")
                        msValue = _alxmlARTICLEXML.GetAttributeValue(Xnverifrev, "", "value")

                        Dim bSearchAttribut = False 'booleen de test si on cherche en priorité sur un attribut 
                        ' sReference keeps the reference as written. It is used for the exact-name
                        ' check and for AddConfigurationResult, while msReference is escaped for
                        ' the search.
                        Dim sReference As String = msReference

                        Dim blnCarsRecherche As Boolean = False
                        Dim bSansExtension As Boolean = False

                        ' Escapes msReference in place and sets blnCarsRecherche when it contained
                        ' square brackets.
                        TransformValueToSearch(msReference, blnCarsRecherche)
                        Select Case _rtcmTaskConfigMng.Configuration.TaskImport_TypeSearch
                            Case TaskConfigData.eTypeSearch.FileNameWithExtention
                                ' Example: reference "A_1" becomes "A[_]1". Because the extension
                                ' lookup returns empty, the search pattern is "A[_]1.%", matching
                                ' any extension, and bSansExtension is set. "A_1.sldprt" would be
                                ' searched as-is after escaping.
                                If Tools.EPDMGetExtension(msReference) = "" Then
                                    oSearch.FileName = msReference & ".%"
                                    bSansExtension = True
                                Else
                                    oSearch.FileName = msReference
                                End If
                            Case TaskConfigData.eTypeSearch.FileNameWithoutExtention
                                ' cas ou l'utilisateur renseigne uniquement le nom sans l'extension
                                ' on ajoute une extention % qui correspond a toutes les extentions
                                oSearch.FileName = msReference & ".%"
                                bSansExtension = True

                            Case TaskConfigData.eTypeSearch.Attribut
                                'Recherche par un attribut
                                bSearchAttribut = True
                                ' Attribute mode searches on the configured vault variable instead
                                ' of the file name.
                                oSearch.AddVariable(_rtcmTaskConfigMng.Configuration.TaskImport_SearchAttribut, msReference)

                            ' ID mode resolves the reference as a vault file ID and searches by
                            ' that file's name. The loop below then drops every hit whose ID
                            ' differs, so same-named files elsewhere are ignored.
                            Case TaskConfigData.eTypeSearch.IDPDM
                                Try
                                    ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg045.1") & msReference)

                                    Dim oFl As IEdmFile5 = _riedmVault.GetObject(EdmObjectType.EdmObject_File, msReference)

                                    oSearch.FileName = oFl.Name
                                Catch ex As System.Exception
                                    ePDMGatewayStandard.myCAD_WriteInLog(ex.Message)
                                    ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg056"))
                                    ' A bad ID, or a file that cannot be loaded, aborts the whole
                                    ' import, not just this product.
                                    Return False
                                End Try

                            Case Else
                                ' An unrecognised search mode aborts the import.
                                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg031"))
                                Return False

                        End Select

                        sr = Nothing
                        Dim ofl5 As IEdmFile5 = Nothing
                        Dim of6 As IEdmFolder6 = Nothing

                        ' Searches the whole vault from the root, recursively, for files only.
                        ' Folder matching is switched off both by the property and by the
                        ' IEdmSearch6 token.
                        oSearch.StartFolderID = _riedmVault.RootFolder.ID
                        oSearch.Recursive = True

                        ' Filter sur les CARS
                        oSearch.FindFiles = True
                        oSearch.FindFolders = False
                        CType(oSearch, IEdmSearch6).SetToken(EdmSearchToken.Edmstok_FindFolders, False)

                        Dim iNbCarToSearch = 0
                        ' Every other FIND entry adds an extra variable criterion, escaped the
                        ' same way. A bracket in any of these values also sets blnCarsRecherche.
                        ' Entries with an empty name are counted but add no criterion.
                        For Each xnCAR As XmlNode In _alxmlARTICLEXML.FindNodes(NodeProduct, "FIND[@name!='Name' and @name!='CONFIG']")
                            Dim sVariable = _alxmlARTICLEXML.GetAttributeValue(xnCAR, "", "name")
                            Dim sValeur = _alxmlARTICLEXML.GetAttributeValue(xnCAR, "", "value")
                            If sVariable <> "" Then
                                Dim sValeurRecherche As String = sValeur
                                TransformValueToSearch(sValeurRecherche, blnCarsRecherche)
                                oSearch.AddVariable(sVariable, sValeurRecherche)
                            End If
                            iNbCarToSearch += 1
                        Next

                        ' A product with neither a reference nor any extra criterion cannot be
                        ' searched, and the import fails.
                        If msReference = "" And iNbCarToSearch = 0 Then
                            messageErreur = ePDMGatewayStandard.mcmyCAD.Traduction2("msg196")
                            errorMessages.Add(vbTab & vbTab & messageErreur)
                            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & messageErreur)
                            Return False
                        End If

                        Dim bTrouve = False

                        sr = oSearch.GetFirstResult

                        If sr Is Nothing Then
                            ' No hit fails the import. The message depends on the product's own
                            ' error attribute: a missing attribute counts as "OK" and gives
                            ' msg200, and any other value gives msg199 with the product's reason.
                            If _alxmlARTICLEXML.GetAttributeValue(NodeProduct, "", "error", "OK") = "OK" Then
                                messageErreur = ePDMGatewayStandard.mcmyCAD.Traduction2("msg200")
                            Else
                                messageErreur = String.Format(ePDMGatewayStandard.mcmyCAD.Traduction2("msg199"), _alxmlARTICLEXML.GetAttributeValue(NodeProduct, "", "reason", ""))
                            End If
                            errorMessages.Add(vbTab & vbTab & messageErreur)
                            Return False
                        End If

                        ' Even when the vault has a hit, a product flagged with an error other
                        ' than "OK" fails the whole import.
                        If _alxmlARTICLEXML.GetAttributeValue(NodeProduct, "", "error", "OK") <> "OK" Then
                            messageErreur = String.Format(ePDMGatewayStandard.mcmyCAD.Traduction2("msg198"), sr.Name, _alxmlARTICLEXML.GetAttributeValue(NodeProduct, "", "reason", ""))
                            errorMessages.Add(vbTab & vbTab & messageErreur)
                            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & messageErreur)
                            Return False
                        End If

                        ' Walks every search hit. Each rejection path fetches the next result
                        ' before Continue While, so the loop always advances.
                        While Not sr Is Nothing


                            'filtre 
                            If _rtcmTaskConfigMng.Configuration.TaskImport_TypeSearch = TaskConfigData.eTypeSearch.IDPDM AndAlso sr.ID <> msReference Then
                                'si l'id est déjà utilisé dans le xml
                                sr = oSearch.GetNextResult
                                Continue While
                            End If


                            ' On recupere la config pour l'ajouter 
                            ofl5 = Me._riedmVault.GetFileFromPath(sr.Path, of6)
                            ' A provisional entry for the requested configuration;
                            ' AddConfigurationResult fills its lstConfigToImport, and a hit that
                            ' yields no configuration is skipped.
                            oFileAndParent = New ImportFromERP.FileAndParent(ofl5, of6, msValue)

                            ' Juste l'interet du bool blnKeyContaintSpecial pour afficher "^mot[_]avec[_]chars[%]" et ne pas mettre à part le texte uniquement
                            'modif pour ajouter dans la liste uniquement les propriétés modifiés
                            ImportFromERP.AddConfigurationResult(oFileAndParent, _rtcmTaskConfigMng.Configuration.TaskImport_SearchAttribut, sReference, bSearchAttribut, Me.ePDMGatewayStandard)
                            If oFileAndParent.lstConfigToImport.Count = 0 Then

                                sr = oSearch.GetNextResult
                                Continue While
                            End If

                            ' The file counts as found once it passes the exact-name filter
                            ' below.
                            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg197") & sr.Name & " -> " & sr.Path)

                            ' The exact-name check applies only to name searches whose criteria
                            ' contained brackets. Example: reference "AB[1]" is searched as
                            ' "AB_1_", where each bracket became an unescaped underscore. Hits
                            ' such as "ABx1y" are then dropped unless the name, compared
                            ' case-insensitively and without extension when bSansExtension is set,
                            ' equals "ab[1]".
                            If blnCarsRecherche AndAlso Not bSearchAttribut AndAlso _rtcmTaskConfigMng.Configuration.TaskImport_TypeSearch <> TaskConfigData.eTypeSearch.IDPDM Then
                                If bSansExtension Then
                                    If Path.GetFileNameWithoutExtension(sr.Path).ToLower <> sReference.ToLower Then
                                        sr = oSearch.GetNextResult
                                        Continue While
                                    End If
                                Else
                                    If Path.GetFileName(sr.Path).ToLower <> sReference.ToLower Then
                                        sr = oSearch.GetNextResult
                                        Continue While
                                    End If
                                End If
                            End If
                            ' From here the product counts as found, even if no configuration
                            ' matches below and nothing is queued for it.
                            bTrouve = True
                            ofl5 = Me._riedmVault.GetFileFromPath(sr.Path, of6)
                            Dim vConfUS = ofl5.GetConfigurations

                            '20151216 ajout solution pour empêcher la création d'une propriété dans une config suite a son inexistence...
                            Dim v As IEdmEnumeratorVariable9 = ofl5.GetEnumeratorVariable("")

                            Dim sCONFIG As String
                            ' Scans the file's configuration names for the requested one,
                            ' case-insensitively. On a match, sCONFIG keeps the vault's spelling,
                            ' for example "DEFAULT" for a requested "Default". A file with no
                            ' configurations leaves ConfigExist False.
                            Dim vConf As EdmStrLst5 = vConfUS  'dans l'interface norme
                            Dim pos As IEdmPos5 = vConf.GetHeadPosition
                            Dim ConfigExist As Boolean
                            While Not pos.IsNull
                                sCONFIG = vConf.GetNext(pos)
                                If msValue.ToLower = sCONFIG.ToLower Then
                                    ConfigExist = True
                                    Exit While
                                Else
                                    ConfigExist = False
                                End If
                            End While

                            ' Priorité sur le XML :
                            ' on sauvegardera toutes les config
                            Dim bUpdateAllConfig As Boolean = CBool(_alxmlARTICLEXML.GetAttributeValue(NodeProduct, "", "UpdateAllConfig", "False").ToLower = "true")

                            If Me._rtcmTaskConfigMng.Configuration.ImportApplyAllConfiguration = True Then
                                bUpdateAllConfig = True
                            End If

                            ' With neither a matching configuration nor all-configurations mode,
                            ' this hit is skipped without any error.
                            If (ConfigExist = True) Or (bUpdateAllConfig = True) Then
                                If bUpdateAllConfig = True Then
                                    ' c'est le xml qui commande, on force la config défaut donc 
                                    oFileAndParent = New ImportFromERP.FileAndParent(ofl5, of6, "")
                                Else
                                    ' évolution 20150831 : Util.Config1 = "$PRP:""CONFIG"""
                                    ' on est dans un cas classique ou l'ERP connait la config  (il n'est pas soucieux de savoir les autres variantes d'une meme réference) 
                                    oFileAndParent = New ImportFromERP.FileAndParent(ofl5, of6, sCONFIG)
                                End If

                                oFileAndParent.UpdateAllConfigs = bUpdateAllConfig

                                ' on rajoute les propriétés
                                Dim Props As New Dictionary(Of String, String)
                                ' Only FIELD names present in the mapping are kept, keyed by their
                                ' vault variable. If two FIELDs map to the same variable, the
                                ' later value wins.
                                For Each XnField As XmlNode In Me._alxmlARTICLEXML.FindNodes(NodeProduct, "FIELD")
                                    Dim msVar As String = Me._alxmlARTICLEXML.GetAttributeValue(XnField, "", "name").ToLower
                                    If dListVariables.ContainsKey(msVar) = True Then
                                        Dim msValue1 As String = Me._alxmlARTICLEXML.GetAttributeValue(XnField, "", "value")
                                        If Props.ContainsKey(dListVariables(msVar)) = False Then
                                            Props.Add(dListVariables(msVar), msValue1)
                                        Else
                                            Props(dListVariables(msVar)) = msValue1
                                        End If
                                        ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg048") & msVar & ePDMGatewayStandard.mcmyCAD.Traduction2("msg049") & msValue1)
                                    End If
                                Next
                                oFileAndParent.Properties = Props
                                'on cree une liste comparant les .fileid
                                Dim theNode As ImportFromERP.FileAndParent = Results.Find(Function(mc) mc.EpdmFile.ID = oFileAndParent.EpdmFile.ID)

                                'si le .fileid n'existe pas on rajoute le node dans le tableau des nodes
                                'si le .fileid existe pas on va parcourir les propriétés du node et les rajouter ou les modifiés dans la liste
                                If theNode Is Nothing Then
                                    Results.Add(oFileAndParent)
                                Else
                                    For Each propertyAndValue In oFileAndParent.Properties
                                        If theNode.Properties.ContainsKey(propertyAndValue.Key) Then
                                            theNode.Properties(propertyAndValue.Key) = propertyAndValue.Value
                                        Else
                                            theNode.Properties.Add(propertyAndValue.Key, propertyAndValue.Value)
                                        End If
                                    Next
                                End If
                            End If
                            sr = oSearch.GetNextResult
                        End While
                        ' Hits existed, but all of them were filtered out, so the import fails for
                        ' this product.
                        If bTrouve = False Then
                            messageErreur = ePDMGatewayStandard.mcmyCAD.Traduction2("msg196")

                            errorMessages.Add(vbTab & vbTab & messageErreur)
                            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & messageErreur)
                            Return False
                        End If
                    Catch ex As System.Exception
                        ' Any exception while handling one product becomes msg201 and aborts the
                        ' import before anything is written.
                        errorMessages.Add(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg201"))
                        Return False
                    End Try
                Next

                ' Application des modifications 
                If Results.Count <> 0 Then
                    If _rtcmTaskConfigMng.Configuration.ImportTypeModification = TaskConfigData.eTypeModificationImport.API Then
                        If ImportAttributsAPI(Results) = False Then
                            bDoneSQL = False
                        End If
                    ElseIf _rtcmTaskConfigMng.Configuration.ImportTypeModification = TaskConfigData.eTypeModificationImport.SQL Then
                        If ImportAttributsSQL(Results) = False Then
                            bDoneSQL = False
                        End If
                    End If
                End If
            Else
                ' <RESULT>KO<RESULT> est fait pour engendrer une erreur dans le xml 
                If _alxmlARTICLEXML.oXml.OuterXml.Contains("<RESULT>KO<RESULT>") = True Then ' l'erreur est moche mais elle ne sera pas visible par le client, elle sera tracée en log et le fichier d'erreur sera déplacé
                    ' The KO marker is reported in errorMessages, but the function still falls
                    ' through to return bDoneSQL, which is True on this path.
                    errorMessages.Add(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg202"))
                Else

                    ' On execute les codes SQL ... 
                    Try
                        ' Without the variable mapping, the products' error and reason attributes
                        ' are only reported; no vault search is made.
                        Results = New List(Of ImportFromERP.FileAndParent)
                        oXnProduct = _alxmlARTICLEXML.FindNode("//EPDM_GATEWAY/PRODUCTS")

                        Dim nProductsTreated As Integer = 0
                        Dim ReasonsError = ""
                        Dim bErrorProcessing = False

                        For Each NodeProduct In oXnProduct.ChildNodes
                            nProductsTreated += 1
                            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg195") & nProductsTreated)

                            ' Test Result
                            Dim msResult As String = _alxmlARTICLEXML.GetAttributeValue(NodeProduct, "", "error", ePDMGatewayStandard.mcmyCAD.Traduction2("msg203", "error"))
                            If msResult.ToUpper = "OK" Then
                                ReasonsError = ""
                                Try
                                    ReasonsError = _alxmlARTICLEXML.GetAttributeValue(NodeProduct, "", "reason", ePDMGatewayStandard.mcmyCAD.Traduction2("msg203", "reason"))
                                Catch ex As System.Exception
                                    ReasonsError = ePDMGatewayStandard.mcmyCAD.Traduction2("msg203", "reason")
                                End Try

                                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg204") & ReasonsError)
                            Else
                                Try
                                    ' A failure to read the reason is replaced by the generic
                                    ' msg205 text.
                                    messageErreur = String.Format("Retour  {0} , raison : {1}", msResult, _alxmlARTICLEXML.GetAttributeValue(NodeProduct, "", "reason", ePDMGatewayStandard.mcmyCAD.Traduction2("msg203", "reason")))
                                Catch ex As System.Exception
                                    messageErreur = ePDMGatewayStandard.mcmyCAD.Traduction2("msg205")
                                End Try

                                bErrorProcessing = True
                                ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & vbTab & messageErreur)


                            End If

                        Next

                        ' A single summary message is added however many products failed. The
                        ' return value still comes from bDoneSQL.
                        If bErrorProcessing = True Then
                            errorMessages.Add(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg206"))
                        End If

                    Catch ex As System.Exception
                        errorMessages.Add(vbTab & vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg201"))
                        Return False
                    End Try
                End If
            End If

            ' False here only when the API or SQL write step reported failure.
            Return bDoneSQL

        Catch ex As System.Exception
            ' The text returned by the log call is what gets added to errorMessages.
            errorMessages.Add(ePDMGatewayStandard.myCAD_WriteInLog("Error in ProcessImportFile"))
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err())
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Escapes underscores and percent signs as [_] and [%] so they match literally in the search
    ''' pattern. Input square brackets are first turned into "|" and then into unescaped
    ''' underscores, which match any single character; the flag tells the caller to check the exact
    ''' name afterwards. Example: "P_[2]" becomes "P[_]_2_" and sets the flag to True. The flag is
    ''' only ever set, never cleared.
    ''' </summary>
    Private Shared Sub TransformValueToSearch(ByRef ssIentifiant As String, ByRef blKeyContaintSpecial As Boolean)
        If ssIentifiant.Contains("[") Or ssIentifiant.Contains("]") Then
            blKeyContaintSpecial = True
            ssIentifiant = ssIentifiant.Replace("[", "|")
            ssIentifiant = ssIentifiant.Replace("]", "|")
            ssIentifiant = ssIentifiant.Replace("_", "[_]")
            ssIentifiant = ssIentifiant.Replace("%", "[%]")
            ssIentifiant = ssIentifiant.Replace("|", "_")
        Else
            ssIentifiant = ssIentifiant.Replace("_", "[_]")
            ssIentifiant = ssIentifiant.Replace("%", "[%]")
        End If
    End Sub

#End Region

End Class
