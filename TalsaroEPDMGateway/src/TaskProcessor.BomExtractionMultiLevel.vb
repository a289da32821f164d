' Walks the EPDM bill of materials of one file and builds its list of components, calling itself
' for sub-assemblies, phantom children and parts with derived or mirror references. For each BOM
' row at the chosen tree level, it resolves the child file, builds a child BOM with a
' FieldConverter2, reads the configuration and quantity, and gives the child a rank made of the
' parent rank plus "/" and a three-digit index. The article type then decides whether the row is
' skipped, added, merged by ReferenceArticle into an existing entry with summed quantities, or
' expanded. Every call shares the parent's glItemList, the running child index iIndexEnfant and
' the child reference list. A failure is caught at the end, logged, and returned as False.
Imports System.IO
Imports System.Runtime.InteropServices
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library

Imports EPDM.Interop.epdm

''' <summary>
''' Classe de traitement des taches assignées au service EPDM_Gateway
''' </summary>
''' <remarks></remarks>
Partial Friend Class TaskProcessor


    ''' <summary>
    ''' v_Rank is the parent's rank, and children get v_Rank &amp; "/" &amp; Format(index, "#000"),
    ''' so "001" with index 3 gives "001/003". LevelBOM is passed on plus one at each recursion.
    ''' intQuantityFantome multiplies every row quantity read here and defaults to 1. The function
    ''' returns True when the file has nothing to expand or when all rows are processed.
    ''' </summary>
    Private Function BomExtractionMultiLevel(ByVal oProcessArticle As clProcessArticle, ByRef aepdmBom As BOM, ByVal v_sbFirstLevel As Boolean, ByRef v_Rank As String, ByVal v_sQuantity As String, ByVal ListVariablePDF As List(Of Attribut), ByVal LevelBOM As Integer, Optional ByVal intQuantityFantome As Integer = 1) As Boolean
        Dim bomView As IEdmBomView
        Dim vBomRows As System.Array = Nothing
        Dim Name As Object
        Dim Config As Object
        Dim File As String
        Dim CompleteConf As Boolean
        Dim oRefData As RefData
        Dim partDoc As BOM
        Dim oBomComponent As BOMComponent
        Dim vBomCell As EdmBomCell
        Dim BomFlag As EdmBomFlag
        ' This is the running child index for this level. On the first processed row it is set
        ' from iIndexNumbering while it is still 0, and later it only grows when a row is counted
        ' by the rank rules further down.
        Dim iIndexEnfant As Integer
        ' This version is passed to the child BOM and FieldConverter2. It is non-zero only in
        ' as-built mode, when a matching child reference exists.
        Dim iVersionRef As Integer


        Try
            ' The file's references for this configuration and version are used twice. First they
            ' decide whether a part has anything to expand. Then, in as-built mode, they supply
            ' each child's referenced version. Matched entries are removed, so a second row with
            ' the same path picks up the next reference instead of the same one.
            Dim vChildReferences As List(Of IEdmReference10) = Me.GetAllReferencesChild(aepdmBom.Epdmfile, aepdmBom.EpdmParentFolder, aepdmBom.Configuration, aepdmBom.version)
            Dim part As IEdmFile8

            ' Header information is filled in and the file itself is registered as an article
            ' before any early return, so leaf files are recorded too.
            SharedFunction.ExtractBomHeaderInformation(Me.ePDMGatewayStandard, Me._rtcmTaskConfigMng, aepdmBom, v_sbFirstLevel, v_sQuantity, False)
            Me.AddArticleFromBomComponent(oProcessArticle, aepdmBom)

            part = aepdmBom.Epdmfile

            ' The upper-cased extension only has to contain "PRT", so ".SLDPRT" qualifies.
            ' ExtractBrut runs only when Clipper_AddBrut is set.
            If System.IO.Path.GetExtension(part.Name.ToUpper).Contains("PRT") Then
                If Me._rtcmTaskConfigMng.Configuration.Clipper_AddBrut Then
                    Me.ExtractBrut(aepdmBom, False)
                End If
            End If

            ' A plain file with no references is a leaf. It returns True without computing a BOM,
            ' and its glItemList is left as it is.
            If vChildReferences.Count = 0 Then
                If aepdmBom.Epdmfile.ObjectType = EdmObjectType.EdmObject_File Then
                    Return True
                End If
            End If

            ' A .sldprt file is expanded only if one of its references has the PartDrawing or
            ' Drawing file type. Otherwise it is treated as a leaf and returns True here.
            If System.IO.Path.GetExtension(part.Name).ToLower = ".sldprt" Then
                Dim bIsPartContainDerivedPartOrPartMirror As Boolean = False
                For Each CheckPartReference As IEdmReference10 In vChildReferences
                    If CheckPartReference.FileType = EdmFileType.EdmFileType_PartDrawing Or CheckPartReference.FileType = EdmFileType.EdmFileType_Drawing Then
                        bIsPartContainDerivedPartOrPartMirror = True
                        Exit For
                    End If
                Next
                If Not bIsPartContainDerivedPartOrPartMirror Then
                    Return True
                End If
            End If


            ' A flag of 0 asks for the default computed BOM. The as-built flag is used only when
            ' BOMAsBuilt is set.
            BomFlag = 0
            If _rtcmTaskConfigMng.Configuration.BOMAsBuilt = True Then
                BomFlag = EdmBomFlag.EdmBf_AsBuilt
            End If

            Dim iLevel As Integer

            ' In Nammed mode, a derived BOM is tried first. Any exception is swallowed, and if
            ' nothing comes back the computed BOM is used instead. iLevel is the only tree level
            ' whose rows are read: 0 for the derived BOM and 1 for the computed BOM. Deeper rows
            ' are reached through recursion, not from this row set.
            If _rtcmTaskConfigMng.Configuration.NomenclatureType = TaskConfigData.eNomenclatureType.Nammed Then
                bomView = Nothing
                Try
                    bomView = GetEpdmDerivedBom(_riedmVault, part)
                Catch ex As Exception

                End Try
                If bomView Is Nothing Then
                    bomView = part.GetComputedBOM(_rtcmTaskConfigMng.Configuration.ExportedNomenclature, aepdmBom.version, aepdmBom.Configuration, BomFlag)
                    iLevel = 1
                Else
                    iLevel = 0
                End If
            Else
                bomView = part.GetComputedBOM(_rtcmTaskConfigMng.Configuration.ExportedNomenclature, aepdmBom.version, aepdmBom.Configuration, BomFlag)
                iLevel = 1
            End If




            ' GetRows fills vBomRows by reference. Each element is read back as an EdmBomCell.
            bomView.GetRows(vBomRows)

            ' The starting index changes only at the root rank "001" with Clipper_ForceRang. It is
            ' the Clipper_VariableRang field value minus one, so the first increment lands on it.
            ' A field value of "5" gives 4, and the first counted child becomes "001/005". A
            ' non-numeric value gives Val = 0, which leaves numbering at 0.
            Dim iIndexNumbering As Integer = 0
            If v_Rank = "001" Then
                If Me._rtcmTaskConfigMng.Configuration.Clipper_ForceRang Then
                    iIndexNumbering = Val(aepdmBom.FileConverter.getFieldValue(Me._rtcmTaskConfigMng.Configuration.Clipper_VariableRang, 0))
                    If iIndexNumbering <> 0 Then
                        iIndexNumbering = iIndexNumbering - 1
                    End If
                End If
            End If
            For j As Integer = 0 To vBomRows.Length - 1
                Dim ChildRefFile As IEdmFile6 = Nothing
                Dim ChildRefFolder As IEdmFolder5 = Nothing
                Dim bIsPiecePlit As Boolean = False
                Dim ChildName As String = ""

                ' This check runs on every row, but it only takes effect while no row has yet
                ' advanced the index.
                If iIndexEnfant = 0 Then
                    iIndexEnfant = iIndexNumbering
                End If

                vBomCell = vBomRows.GetValue(j)
                ' Null cells and rows outside iLevel are skipped before any state changes.
                If vBomCell Is Nothing Then
                    Continue For
                End If

                If vBomCell.GetTreeLevel <> iLevel Then Continue For

                oRefData = New RefData

                Name = Nothing
                Config = Nothing
                File = ""
                ' A missing file name, configuration or quantity logs two messages and throws. The
                ' outer Catch turns that into a False return for the whole extraction, including
                ' the parent calls.
                vBomCell.GetVar(0, EdmBomColumnType.EdmBomColumn_FileName, Name, Config, File, CompleteConf)
                If (Name Is Nothing) Then
                    Me.ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg127", "", "", "", "", "", ""), False)
                    Me.ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg128", "", "", "", "", "", ""), False)
                    Throw New Exception(ePDMGatewayStandard.mcmyCAD.Traduction2("msg129", "", "", "", "", "", ""))
                End If
                File = DirectCast(Name, String)
                ' The State column value is read into ChildName. When it equals the literal
                ' "<item>", File gets ".<item>" appended before the prt/asm extension checks
                ' below.
                vBomCell.GetVar(0, EdmBomColumnType.EdmBomColumn_State, Name, Config, ChildName, CompleteConf)
                ChildName = DirectCast(Name, String)

                If Not File Is Nothing Then
                    If ChildName = "<item>" Then
                        File = File & ".<item>"
                    End If
                End If
                Name = Nothing
                Config = Nothing
                Dim sChildConfig As String = ""
                ' The configuration is kept in two places. sChildConfig feeds FieldConverter2 and
                ' SetConfigurationToArticle, and oRefData.ConfigurationName feeds the child BOM
                ' and later merges.
                vBomCell.GetVar(0, EdmBomColumnType.EdmBomColumn_Configuration, Name, Config, sChildConfig, CompleteConf)

                If Name Is Nothing Then
                    Me.ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg130", "", "", "", "", "", ""), False)
                    Me.ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg128", "", "", "", "", "", ""), False)
                    Throw New Exception(ePDMGatewayStandard.mcmyCAD.Traduction2("msg129", "", "", "", "", "", ""))
                End If
                sChildConfig = DirectCast(Name, String)
                oRefData.ConfigurationName = DirectCast(Name, String)
                Name = Nothing
                Config = Nothing
                vBomCell.GetVar(0, EdmBomColumnType.EdmBomColumn_Quantity, Name, Config, "", CompleteConf)
                If Name Is Nothing Then
                    Me.ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg132", "", "", "", "", "", ""), False)
                    Me.ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg128", "", "", "", "", "", ""), False)
                    Throw New Exception(ePDMGatewayStandard.mcmyCAD.Traduction2("msg129", "", "", "", "", "", ""))
                End If

                ' The quantity is multiplied by intQuantityFantome using late binding and stored
                ' as a string. A row quantity "2" with multiplier 3 gives "6". If the implicit
                ' conversion fails, ConvertStrToDbl is tried. If that also fails, a translated
                ' exception is thrown.
                Try
                    oRefData.RefCount = (Name * intQuantityFantome).ToString()
                Catch ex As Exception
                    Try
                        oRefData.RefCount = (Me.ePDMGatewayStandard.mcMath.ConvertStrToDbl(Name, Nothing, True) * intQuantityFantome).ToString()
                    Catch ex1 As Exception
                        Throw New Exception(ePDMGatewayStandard.mcmyCAD.Traduction2("msg134", "", "", "", "", "", ""))
                    End Try
                End Try

                partDoc = Nothing
                oBomComponent = Nothing
                Try

                    ChildRefFolder = Nothing
                    ' The child is first looked up by path. If that fails, as for a virtual
                    ' component, it falls back to the VirtualFileID column and the folder of the
                    ' row's path. Without that column, the row is logged and skipped.
                    ChildRefFile = Me._riedmVault.GetFileFromPath(vBomCell.GetPathName, ChildRefFolder)

                    If ChildRefFile Is Nothing Then
                        vBomCell.GetVar(0, EdmBomColumnType.EdmBomColumn_VirtualFileID, Name, Config, "", CompleteConf)
                        If Not Name Is Nothing Then
                            ChildRefFile = Me._riedmVault.GetObject(EdmObjectType.EdmObject_File, Name)
                            ChildRefFolder = Me._riedmVault.GetFolderFromPath(System.IO.Path.GetDirectoryName(vBomCell.GetPathName))
                        Else
                            Me.ePDMGatewayStandard.myCAD_WriteInLog("La nomenclature doit contenir les colonnes id pour analyser les composants virtuels", False)
                            Me.ePDMGatewayStandard.myCAD_WriteInLog("Fichier non pris en compte dans la nomenclature: " & vBomCell.GetPathName, False)
                            Continue For
                        End If
                    End If


                    ' In as-built mode, the matching reference's VersionRef is used and the entry
                    ' is consumed. With no match, or outside as-built mode, version 0 is passed.
                    Dim currentItemIndex As Integer = vChildReferences.FindIndex(Function(cp) cp.GetName() = vBomCell.GetPathName())
                    If _rtcmTaskConfigMng.Configuration.BOMAsBuilt Then
                        If currentItemIndex <> -1 Then
                            iVersionRef = vChildReferences(currentItemIndex).VersionRef
                            vChildReferences.RemoveAt(currentItemIndex)
                        Else
                            iVersionRef = 0
                        End If
                    Else
                        iVersionRef = 0
                    End If

                    ' If no file could be resolved, a BOM without a file is built and
                    ' FileConverter is set to Nothing. That makes the check below skip the row
                    ' without advancing the index.
                    If Not ChildRefFile Is Nothing Then
                        partDoc = New BOM(Me._riedmVault, ChildRefFile, ChildRefFolder, oRefData.ConfigurationName, iVersionRef, _OptionPDF, Me.ePDMGatewayStandard, SQLConnection)
                        partDoc.FileConverter = New FieldConverter2(ChildRefFile, ChildRefFolder, sChildConfig, SQLConnection, ePDMGatewayStandard, blConfigOrCustomProperty, Date.MinValue, iVersionRef, False)
                        oBomComponent = New BOMComponent(Me._riedmVault, partDoc, oRefData.RefCount, v_Rank & "/" & Format(iIndexEnfant, "#000"), ePDMGatewayStandard, vBomCell.GetPathName)
                    Else
                        partDoc = New BOM(oRefData.ConfigurationName, Me.ePDMGatewayStandard, Me._OptionPDF, SQLConnection)
                        oBomComponent = New BOMComponent(_riedmVault, partDoc, oRefData.RefCount, v_Rank & "/" & Format(iIndexEnfant, "#000"), ePDMGatewayStandard, vBomCell.GetPathName)
                        partDoc.FileConverter = Nothing
                    End If

                    partDoc.ClassName = SharedFunction.GetClassName(Me.ePDMGatewayStandard, Me._rtcmTaskConfigMng.Configuration.ListClasseArticle, partDoc.FileConverter)

                Catch ex As Exception
                    Throw
                End Try

                ' The child configuration is recorded on the article only when not all articles
                ' are exported and ExportRefBOMArticle is on.
                If Not Me._rtcmTaskConfigMng.Configuration.ExportAllArticles AndAlso Me._rtcmTaskConfigMng.Configuration.ExportRefBOMArticle Then
                    oProcessArticle.SetConfigurationToArticle(ChildRefFile, ChildRefFolder, sChildConfig)
                End If



                If Not partDoc.FileConverter Is Nothing Then

                    '/////////////////////////////
                    'PREMIER PASSAGE: Calcul de la référence
                    '/////////////////////////////

                    SharedFunction.ExtractBomInformationFromCell(Me.ePDMGatewayStandard, Me._rtcmTaskConfigMng, partDoc.FileConverter, vBomCell, oRefData, Nothing, oBomComponent, LevelBOM, "")

                    Dim BomType As BOM_TYPE
                    Dim sValue As String


                    ' The rank rules work like this. With Clipper_CheckPiece, a row counts when
                    ' the piece variable matches Clipper_VariablePieceValue case-insensitively
                    ' under Equal, or differs from it otherwise. A counted row advances the index
                    ' and gets its rank. A row that is not counted gets an empty rank, but an ASM
                    ' file still advances the index. Without CheckPiece, only ASM files advance
                    ' the index and are marked as counted, and other files lose their rank.
                    If Me._rtcmTaskConfigMng.Configuration.Clipper_CheckPiece Then
                        sValue = partDoc.FileConverter.getFieldValue(Me._rtcmTaskConfigMng.Configuration.Clipper_VariablePiece, 0)
                        oBomComponent.CheckPieceClipper = True
                        If Me._rtcmTaskConfigMng.Configuration.Clipper_VariableCondition = TaskConfigData.enconditionVar.Equal Then
                            If sValue.ToLower = Me._rtcmTaskConfigMng.Configuration.Clipper_VariablePieceValue.ToLower Then
                                iIndexEnfant += 1
                                bIsPiecePlit = True
                                oBomComponent._sRank = v_Rank & "/" & Format(iIndexEnfant, "#000")
                            Else
                                If Tools.EPDMGetExtension(File).ToUpper.Contains("ASM") Then
                                    iIndexEnfant += 1
                                End If
                                bIsPiecePlit = False
                                oBomComponent._sRank = ""
                            End If
                        Else
                            If sValue.ToLower <> Me._rtcmTaskConfigMng.Configuration.Clipper_VariablePieceValue.ToLower Then
                                iIndexEnfant += 1
                                bIsPiecePlit = True
                                oBomComponent._sRank = v_Rank & "/" & Format(iIndexEnfant, "#000")
                            Else
                                If Tools.EPDMGetExtension(File).ToUpper.Contains("ASM") Then
                                    iIndexEnfant += 1
                                End If
                                bIsPiecePlit = False
                                oBomComponent._sRank = ""
                            End If
                        End If
                    Else
                        If Tools.EPDMGetExtension(File).ToUpper.Contains("ASM") Then
                            iIndexEnfant += 1
                            bIsPiecePlit = True
                        Else
                            bIsPiecePlit = False
                            oBomComponent._sRank = ""
                        End If
                    End If
                    ' BomType decides the row's handling. NON is skipped. OUI parts are merged or
                    ' expanded, and OUI assemblies are expanded and then merged. FANTOME children
                    ' are expanded and their items folded into this list. UNITAIRE is added
                    ' directly with no duplicate search. Any other type is logged and skipped.
                    BomType = SharedFunction.GetTypeArticleExtract(Me.ePDMGatewayStandard, Me._rtcmTaskConfigMng, partDoc.FileConverter, ChildRefFile)
                    Dim vItemList As BOMComponent
                    Dim myFileConverter As FieldConverter2

                    Select Case BomType
                        Case BOM_TYPE.eArticle_NON
                            Continue For
                        Case BOM_TYPE.eArticle_OUI
                            'je vérifie si l'article n'a pas déjà été ajouté dans la liste
                            If Tools.EPDMGetExtension(File).ToLower.Contains("prt") Then
                                'Pour le moment on va verifier si la piece n'existe pas deja dans la nomenclature pour ne pas la facturer deux fois. 
                                'Dans le cas de la Clipper on va juste modifier la quantité de la piece enfant de l'assemblage de premier niveau 
                                Dim vfind As BOMComponent = Nothing
                                If Not aepdmBom.glItemList Is Nothing Then
                                    ' Duplicates are found by an exact match on
                                    ' ReferenceArticle.
                                    vfind = aepdmBom.glItemList.Find(Function(comp) comp.ReferenceArticle = oBomComponent.ReferenceArticle)
                                End If
                                ' When the part is already listed, the entry is removed, and its
                                ' quantity becomes the sum of the old quantity and this row's
                                ' quantity through CInt, so 2 and "3" give 5. The cell information
                                ' is then read again through a fresh FieldConverter2 with that
                                ' total, and the entry is added back at the end of the list.
                                If Not vfind Is Nothing Then
                                    'Donc elle à été trouver Dans la Nomenclature. 
                                    aepdmBom.glItemList.Remove(vfind)
                                    vfind._iQuantity = CInt(vfind._iQuantity) + CInt(oRefData.RefCount)
                                    oRefData.RefCount = vfind._iQuantity
                                    Dim sConfName As String = ""
                                    If Not oRefData Is Nothing Then
                                        sConfName = oRefData.ConfigurationName
                                    Else
                                        sConfName = ""
                                    End If

                                    myFileConverter = New FieldConverter2(vfind._Bom.Epdmfile, vfind._Bom.EpdmParentFolder, sConfName, SQLConnection, ePDMGatewayStandard, blConfigOrCustomProperty, Date.MinValue, vfind._Bom.version, False)
                                    SharedFunction.ExtractBomInformationFromCell(Me.ePDMGatewayStandard, Me._rtcmTaskConfigMng, myFileConverter, vBomCell, oRefData, Nothing, vfind, LevelBOM, "")
                                    myFileConverter = Nothing
                                    aepdmBom.glItemList.Add(vfind)
                                    Me.AddArticleFromBomComponent(oProcessArticle, vfind)
                                Else
                                    ' A new part is expanded first, with the default multiplier of
                                    ' 1, so that its derived or mirror references fill partDoc
                                    ' before it is added here.
                                    If Not Me.BomExtractionMultiLevel(oProcessArticle, partDoc, False, v_Rank.ToString & "/" & Format(iIndexEnfant, "#000"), oRefData.RefCount, ListVariablePDF, LevelBOM + 1) Then Return False

                                    If IsPartContainCutList(ChildRefFile, ChildRefFolder) Then
                                        'je vais analyser les débits pour les intégrer dans la nomenclature.
                                        Dim cutListComponent As BOMComponent
                                        Dim bIsBuy As Boolean = False
                                        ' After the cut list is extracted, cutListComponent is
                                        ' built only to get a ReferenceArticle for the duplicate
                                        ' search. When there is no match, oBomComponent is the one
                                        ' added.
                                        Me.ExtractCutList(partDoc, bIsBuy, v_Rank.ToString & "/" & iIndexEnfant.ToString, oRefData.RefCount, ListVariablePDF, 1)
                                        cutListComponent = New BOMComponent(Me._riedmVault, partDoc, oRefData.RefCount, v_Rank & "/" & Format(iIndexEnfant, "#000"), ePDMGatewayStandard, vBomCell.GetPathName)
                                        vfind = Nothing
                                        If Not aepdmBom.glItemList Is Nothing Then
                                            vfind = aepdmBom.glItemList.Find(Function(comp) comp.ReferenceArticle = cutListComponent.ReferenceArticle)
                                        End If
                                        If Not vfind Is Nothing Then
                                            aepdmBom.glItemList.Remove(vfind)
                                            vfind._iQuantity = CInt(vfind._iQuantity) + CInt(oRefData.RefCount)
                                            oRefData.RefCount = vfind._iQuantity
                                            Me.UpdateBomInformationQuantity(oRefData, vfind._Bom)
                                            aepdmBom.glItemList.Add(vfind)
                                            Me.AddArticleFromBomComponent(oProcessArticle, vfind)
                                        Else
                                            aepdmBom.glItemList.Add(oBomComponent)
                                            Me.AddArticleFromBomComponent(oProcessArticle, oBomComponent)
                                        End If
                                    Else
                                        aepdmBom.glItemList.Add(oBomComponent)
                                        Me.AddArticleFromBomComponent(oProcessArticle, oBomComponent)
                                    End If
                                End If
                            Else
                                If Not partDoc Is Nothing Then
                                    Dim asmComponent As BOMComponent
                                    ' The multiplier is 1 unless ApplyQteASMToComponant is set. In
                                    ' that case the assembly quantity is passed down, so an
                                    ' assembly of quantity 2 with a child row of quantity 3
                                    ' records the child as "6".
                                    Dim iQtyForce As Integer = 1

                                    If Me._rtcmTaskConfigMng.Configuration.ApplyQteASMToComponant Then
                                        iQtyForce = oRefData.RefCount
                                    End If
                                    If Not Me.BomExtractionMultiLevel(oProcessArticle, partDoc, False, v_Rank.ToString & "/" & Format(iIndexEnfant, "#000"), oRefData.RefCount, ListVariablePDF, LevelBOM + 1, iQtyForce) Then Return False

                                    ' The assembly entry is built only after its children are
                                    ' extracted. It carries the rank only when the rank rules
                                    ' counted the row.
                                    If bIsPiecePlit Then
                                        asmComponent = New BOMComponent(Me._riedmVault, partDoc, oRefData.RefCount, v_Rank & "/" & Format(iIndexEnfant, "#000"), ePDMGatewayStandard, vBomCell.GetPathName)
                                    Else
                                        asmComponent = New BOMComponent(Me._riedmVault, partDoc, oRefData.RefCount, "", ePDMGatewayStandard, vBomCell.GetPathName)
                                    End If

                                    asmComponent.CheckPieceClipper = Me._rtcmTaskConfigMng.Configuration.Clipper_CheckPiece
                                    vItemList = Nothing
                                    If Not aepdmBom.glItemList Is Nothing Then
                                        vItemList = aepdmBom.glItemList.Find(Function(comp) comp.ReferenceArticle = asmComponent.ReferenceArticle)
                                    End If
                                    ' This is the same merge as for parts, except that
                                    ' UpdateBomInformationQuantity refreshes the stored entry
                                    ' instead of re-reading the cell.
                                    If Not vItemList Is Nothing Then
                                        aepdmBom.glItemList.Remove(vItemList)
                                        vItemList._iQuantity = CInt(vItemList._iQuantity) + CInt(oRefData.RefCount)
                                        oRefData.RefCount = vItemList._iQuantity
                                        Me.UpdateBomInformationQuantity(oRefData, vItemList._Bom)
                                        aepdmBom.glItemList.Add(vItemList)
                                        Me.AddArticleFromBomComponent(oProcessArticle, vItemList)
                                    Else
                                        aepdmBom.glItemList.Add(asmComponent)
                                        Me.AddArticleFromBomComponent(oProcessArticle, asmComponent)
                                    End If
                                Else
                                    Continue For
                                End If
                            End If
                        Case BOM_TYPE.eArticle_FANTOME
                            If Tools.EPDMGetExtension(File).ToLower.Contains("prt") Then
                                'Je vais rechercher les pieces enfants pour m'affranchir des assemblages fantomes
                                '1- ON va extraire les débits si le composant contient des débits
                                'etd Integrer les débits dans la nomeclature
                                If Not partDoc Is Nothing Then
                                    ' A phantom part is expanded with its own quantity as the
                                    ' multiplier. Its items are folded into this list only inside
                                    ' the cut-list branch, and the phantom part itself is never
                                    ' added.
                                    If Not Me.BomExtractionMultiLevel(oProcessArticle, partDoc, False, v_Rank.ToString & "/" & Format(iIndexEnfant, "#000"), oRefData.RefCount, ListVariablePDF, LevelBOM + 1, oRefData.RefCount) Then Return False
                                    'Partiedivision de pieces parentes
                                    If IsPartContainCutList(ChildRefFile, ChildRefFolder) Then
                                        'je vais analyser les débits pour les intégrer dans la nomenclature.
                                        Dim bomComponentFantome As BOMComponent
                                        Dim bIsBuy As Boolean = False
                                        Me.ExtractCutList(partDoc, bIsBuy, v_Rank.ToString & "/" & iIndexEnfant.ToString, oRefData.RefCount, ListVariablePDF, oRefData.RefCount)
                                        ' Each item of the phantom's list is merged by
                                        ' ReferenceArticle, with the summed quantity, or added as
                                        ' the same object when there is no match.
                                        ' oRefData.RefCount is overwritten with each merged total.
                                        For GlItemListBomComponent As Integer = 0 To partDoc.glItemList.Count - 1
                                            bomComponentFantome = partDoc.glItemList(GlItemListBomComponent)
                                            Dim vfind As BOMComponent = Nothing
                                            If Not aepdmBom.glItemList Is Nothing Then
                                                vfind = aepdmBom.glItemList.Find(Function(comp) comp.ReferenceArticle = bomComponentFantome.ReferenceArticle)
                                            End If
                                            If Not vfind Is Nothing Then
                                                aepdmBom.glItemList.Remove(vfind)
                                                vfind._iQuantity = CInt(vfind._iQuantity) + CInt(bomComponentFantome._iQuantity)
                                                oRefData.RefCount = vfind._iQuantity
                                                Me.UpdateBomInformationQuantity(oRefData, vfind._Bom)
                                                aepdmBom.glItemList.Add(vfind)
                                            Else
                                                aepdmBom.glItemList.Add(partDoc.glItemList(GlItemListBomComponent))
                                            End If
                                        Next
                                    End If
                                End If
                            Else '' Assemblage virtual
                                ' A phantom assembly is replaced by its contents. After recursion,
                                ' each item in partDoc.glItemList is folded into this list. If
                                ' this list already holds X with quantity 2 and the phantom yields
                                ' X with quantity 4 (already multiplied by the phantom quantity),
                                ' X becomes 6.
                                If partDoc Is Nothing Then
                                    Continue For
                                End If
                                Dim bomComponentFantome As BOMComponent
                                '2- Exploration de la structure de l'assemblage
                                If Not Me.BomExtractionMultiLevel(oProcessArticle, partDoc, False, v_Rank.ToString & "/" & Format(iIndexEnfant, "#000"), oRefData.RefCount, ListVariablePDF, LevelBOM + 1, oRefData.RefCount) Then Return False

                                For GlItemListBomComponent As Integer = 0 To partDoc.glItemList.Count - 1
                                    bomComponentFantome = partDoc.glItemList(GlItemListBomComponent)
                                    Dim vfind As BOMComponent = Nothing
                                    If Not aepdmBom.glItemList Is Nothing Then
                                        vfind = aepdmBom.glItemList.Find(Function(comp) comp.ReferenceArticle = bomComponentFantome.ReferenceArticle)
                                    End If

                                    If Not vfind Is Nothing Then
                                        aepdmBom.glItemList.Remove(vfind)
                                        vfind._iQuantity = CInt(vfind._iQuantity) + CInt(bomComponentFantome._iQuantity)
                                        oRefData.RefCount = vfind._iQuantity
                                        Me.UpdateBomInformationQuantity(oRefData, vfind._Bom)
                                        aepdmBom.glItemList.Add(vfind)
                                    Else
                                        aepdmBom.glItemList.Add(partDoc.glItemList(GlItemListBomComponent))
                                    End If
                                Next

                            End If
                        Case BOM_TYPE.eArticle_UNITAIRE
                            ' Unit articles are appended even if the same ReferenceArticle is
                            ' already listed.
                            aepdmBom.glItemList.Add(oBomComponent)
                            Me.AddArticleFromBomComponent(oProcessArticle, oBomComponent)
                        Case Else
                            ' This branch logs the child's name with a translated message and
                            ' skips the row.
                            Me.ePDMGatewayStandard.myCAD_WriteInLog(String.Format(Me.ePDMGatewayStandard.mcmyCAD.Traduction("ExportMessage06", "", "", "", "", ""), ChildRefFile.Name, ""), False)
                            Continue For
                    End Select

                End If
            Next



            ' This is reached only after every row is processed without an exception.
            Return True
        Catch ex As Exception
            ' For drawings, only the name is logged. Otherwise LastErrorMessage is set, the
            ' exception is logged, and False is returned. In both cases Return True is never
            ' reached, so the caller gets False.
            If CType(aepdmBom.Epdmfile, IEdmFile8).FileType = EdmFileType.EdmFileType_Drawing Then
                Me.ePDMGatewayStandard.myCAD_WriteInLog(aepdmBom.Epdmfile.Name & ePDMGatewayStandard.mcmyCAD.Traduction("msg257", "", "", "", "", ""), False)
            Else
                LastErrorMessage = String.Format(Me.ePDMGatewayStandard.mcmyCAD.Traduction("ExportMessage04", "", "", "", "", ""), aepdmBom.Epdmfile.Name, _iedmUser.Name, ex.Message)
                Me.ePDMGatewayStandard.myCAD_WriteInLog("Error in MultiLevelBomExtraction", False)
                Me.ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
                Return False
            End If
        End Try


    End Function


End Class
