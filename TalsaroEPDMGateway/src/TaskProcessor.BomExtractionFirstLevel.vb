' Builds a nested bill of materials for one vault file by reading its computed BOM one tree level
' at a time and recursing into children. Each direct child row is turned into a BOMComponent,
' added to the parent BOM's glItemList and registered with the process article. The child's
' version is the referenced version when as-built BOMs are configured, otherwise the file's
' current version. With the export filter on, the article type decides whether a child is skipped,
' nested, flattened into the parent with quantities merged, or added as one unit. Each visited
' non-phantom BOM is appended once, by file ID, to the shared r_glepdmBoms list, and with link
' export the remaining file references are appended as link components.
Imports EPDM.Interop.epdm
Imports System.IO
Imports Microsoft.Win32
Imports ePDMGatewayStandard2014
Imports System.xml
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library
Imports Talsaro.EPDM.Gateway.SharedFunction

Partial Friend Class TaskProcessor


#Region "BOM ExtractionFirstLevel"
    ''' <summary>
    ''' Bom extraction first level 
    ''' </summary>
    Private Function BomExtractionFirstLevel(ByVal oProcessArticle As clProcessArticle, ByVal v_aepdmBom As BOM, ByVal v_sbFirstLevel As Boolean, ByVal v_sQuantity As String, ByRef r_glepdmBoms As List(Of BOM), ByVal ListVariablePDF As List(Of Attribut), ByVal level As Integer, Optional ByVal intQuantityFantome As Integer = 1) As Boolean

        ' Tested with Contains on the lowercased row file name, so any name holding these letters,
        ' such as one ending in ".sldasm", takes the assembly branches below.
        Dim const_ASM As String = "asm"
        Dim const_ASM_AlphaFirst As String = ".<item>"

        Dim lpEdmBomCell As EdmBomCell

        Dim oEdmFolder5 As IEdmFolder5 = Nothing
        Dim oEdmFile As IEdmFile6 = Nothing
        Dim RefVarFileID As Object
        Dim RefVarName As Object
        Dim RefFileName As String
        Dim RefconfigurationName As String
        Dim resolved As Boolean

        Dim aepdmBomFromComponent As BOM
        Dim articleType As BOM_TYPE

        Dim ibomflag As EdmBomFlag
        Dim components As Array
        Dim oBomView As EdmBomView

        ' Set to False only when a recursive call fails; later rows are still processed, so one
        ' failing child does not stop its siblings.
        Dim bRet As Boolean = True

        Try


            Dim glEpdmBomChilds As List(Of IEdmReference10)

            ' This reference list is used four ways: the leaf test, the drawing-reference test for
            ' parts, as-built version lookup, and link export at the end.
            glEpdmBomChilds = GetAllReferencesChild(v_aepdmBom.Epdmfile, v_aepdmBom.EpdmParentFolder, v_aepdmBom.Configuration, v_aepdmBom.version)


            ' Header extraction and article registration run before the early returns, so a leaf
            ' file is still recorded on the article even though it never reaches r_glepdmBoms.
            ExtractBomHeaderInformation(ePDMGatewayStandard, _rtcmTaskConfigMng, v_aepdmBom, v_sbFirstLevel, v_sQuantity, False)
            AddArticleFromBomComponent(oProcessArticle, v_aepdmBom)

            ' A plain file with no references returns here without computing a BOM and without
            ' being appended to r_glepdmBoms.
            If glEpdmBomChilds.Count = 0 AndAlso v_aepdmBom.Epdmfile.ObjectType = EdmObjectType.EdmObject_File Then

                Return True

                'ajt filtre part avec reference dans la nomenclature
            ElseIf Path.GetExtension(v_aepdmBom.Epdmfile.Name).ToLower = ".sldprt" Then
                ' Only reached when the file has references; a part is expanded further only if at
                ' least one reference is a drawing type, otherwise it is treated as a leaf.
                Dim bReference As Boolean = False
                For Each ref1 As Object In glEpdmBomChilds
                    If ref1.FileType = EdmFileType.EdmFileType_PartDrawing Or ref1.FileType = EdmFileType.EdmFileType_Drawing Then
                        bReference = True
                        Exit For
                    End If
                Next
                If bReference = False Then

                    Return True

                End If

                'end ajt     
            End If

            ' Converter for the parent file itself; it is used only after the row loop, to decide
            ' the parent's own article type.
            Dim oFieldConverterTempo As New FieldConverter2(v_aepdmBom.Epdmfile, v_aepdmBom.EpdmParentFolder, v_aepdmBom.Configuration, SQLConnection, ePDMGatewayStandard, blConfigOrCustomProperty)
            Dim oFilebom As IEdmFile8 = v_aepdmBom.Epdmfile

            components = Nothing
            ibomflag = 0

            ' The flag passed to GetComputedBOM is 1 when as-built BOMs are configured and 0
            ' otherwise.
            If _rtcmTaskConfigMng.Configuration.BOMAsBuilt Then ibomflag = 1

            ' The BOM layout name comes from the configuration, while version and configuration
            ' come from the parent BOM being expanded.
            oBomView = oFilebom.GetComputedBOM(_rtcmTaskConfigMng.Configuration.ExportedNomenclature, v_aepdmBom.version, v_aepdmBom.Configuration, ibomflag)

            oBomView.GetRows(components)


            ' With link export on, an empty row set does not return early, so the references can
            ' still be appended as links after the loop.
            If _rtcmTaskConfigMng.Configuration.ExportLink = False Then
                If components.Length = 0 Then
                    Return True
                End If
            End If


            ' Rows come back for every tree level; only level 1 rows are handled here, and deeper
            ' levels are reached through the recursive calls.
            For Each lpEdmBomCell In components

                If Not (lpEdmBomCell Is Nothing) Then
                    If lpEdmBomCell.GetTreeLevel = 1 Then

                        Dim oRefData As New RefData

                        'quantity
                        RefVarFileID = Nothing
                        RefVarName = Nothing
                        RefFileName = ""
                        ' A missing file-name value throws, which ends the whole extraction
                        ' through the outer Catch rather than skipping the row.
                        lpEdmBomCell.GetVar(0, EdmBomColumnType.EdmBomColumn_FileName, RefVarFileID, RefVarName, RefFileName, resolved)
                        If RefVarFileID Is Nothing Then
                            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg127"), False)
                            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg128"), False)
                            Throw New Exception(ePDMGatewayStandard.mcmyCAD.Traduction2("msg129"))
                        End If
                        ' The file-name value replaces RefFileName, and this string is what the
                        ' assembly and part tests below check.
                        RefFileName = DirectCast(RefVarFileID, String)

                        'nom de la references
                        RefVarFileID = Nothing
                        RefVarName = Nothing
                        RefconfigurationName = ""
                        ' The configuration value is kept twice: on oRefData for building the
                        ' child BOM and converters, and in RefconfigurationName for
                        ' SetConfigurationToArticle.
                        lpEdmBomCell.GetVar(0, EdmBomColumnType.EdmBomColumn_Configuration, RefVarFileID, RefVarName, RefconfigurationName, resolved)
                        If RefVarFileID Is Nothing Then
                            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg130"), False)
                            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg128"), False)
                            Throw New Exception(ePDMGatewayStandard.mcmyCAD.Traduction2("msg129"))
                        End If
                        oRefData.ConfigurationName = DirectCast(RefVarFileID, String)
                        RefconfigurationName = DirectCast(RefVarFileID, String)

                        'rcount
                        lpEdmBomCell.GetVar(0, EdmBomColumnType.EdmBomColumn_Quantity, RefVarFileID, RefVarName, "", resolved)
                        ' A missing quantity value aborts the extraction in the same way as a
                        ' missing file name or configuration.
                        If RefVarFileID Is Nothing Then
                            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg132"), False)
                            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg128"), False)
                            Throw New Exception(ePDMGatewayStandard.mcmyCAD.Traduction2("msg129"))
                        End If

                        Try
                            ' The row quantity is multiplied by intQuantityFantome, which is 1
                            ' unless a phantom parent passed its own count; a row quantity of 2
                            ' under a phantom used 3 times becomes "6". RefCount is kept as a
                            ' string.
                            oRefData.RefCount = (RefVarFileID * intQuantityFantome).ToString()
                        Catch excep As Exception
                            Try
                                ' If the late-bound multiplication fails, the value is parsed as
                                ' text through ConvertStrToDbl before multiplying; a second
                                ' failure aborts the extraction.
                                oRefData.RefCount = (ePDMGatewayStandard.mcMath.ConvertStrToDbl(CType(RefVarFileID, String), Nothing, True) * intQuantityFantome).ToString()
                            Catch ex As Exception
                                Throw New Exception(ePDMGatewayStandard.mcmyCAD.Traduction2("msg134"))
                            End Try
                        End Try

                        RefVarFileID = Nothing
                        RefVarName = Nothing
                        ' Cleared per row so that, if resolution below fails, the guard further
                        ' down sees Nothing rather than the previous row's BOM.
                        aepdmBomFromComponent = Nothing

                        Dim directComponent As BOMComponent = Nothing


                        ' Any exception in this block is logged. The row then has no BOM or
                        ' converter and drops out at the guard further down.
                        Try
                            oEdmFolder5 = Nothing
                            ' The row is first resolved by its path in the vault; rows whose path
                            ' does not resolve fall back to the ID column below.
                            oEdmFile = CType(_riedmVault.GetFileFromPath(lpEdmBomCell.GetPathName, oEdmFolder5), IEdmFile6)

                            If oEdmFile Is Nothing Then

                                ' The ID fallback needs an ID column in the BOM layout; without
                                ' one the row is logged and oEdmFile stays Nothing.
                                lpEdmBomCell.GetVar(0, EdmBomColumnType.EdmBomColumn_ID, RefVarFileID, RefVarName, "", resolved)
                                If Not RefVarFileID Is Nothing Then
                                    oEdmFile = CType(_riedmVault.GetObject(EdmObjectType.EdmObject_File, RefVarFileID), IEdmFile6)
                                    oEdmFolder5 = _riedmVault.GetFolderFromPath(Path.GetDirectoryName(lpEdmBomCell.GetPathName))
                                Else
                                    ePDMGatewayStandard.myCAD_WriteInLog("La nomenclature doit contenir les colonnes id pour analyser les composants virtuels", False)
                                    ePDMGatewayStandard.myCAD_WriteInLog("Fichier non pris en compte dans la nomenclature: " & lpEdmBomCell.GetPathName(), False)
                                End If
                            End If


                            Dim iversionchild As Integer


                            If _rtcmTaskConfigMng.Configuration.BOMAsBuilt Then

                                ' In as-built mode the row is matched to a reference by folder
                                ' name and file name, and the match is removed. It cannot then be
                                ' matched by another row, and it is not exported again as a link
                                ' at the end.
                                Dim index As Integer = glEpdmBomChilds.FindIndex(Function(p) p.Folder.Name = oEdmFolder5.Name AndAlso p.FileName = oEdmFile.Name)

                                If index <> -1 Then
                                    iversionchild = glEpdmBomChilds(index).VersionRef
                                    glEpdmBomChilds.RemoveAt(index)
                                Else
                                    ' No matching reference gives version 0.
                                    iversionchild = 0
                                End If
                            Else


                                If Not oEdmFile Is Nothing Then
                                    ' Without as-built mode the child is read at its current
                                    ' version.
                                    iversionchild = oEdmFile.CurrentVersion
                                Else
                                    iversionchild = 0
                                End If

                            End If


                            If Not oEdmFile Is Nothing Then

                                ' The child BOM and its converter use the row's configuration and
                                ' the chosen version; directComponent wraps that BOM with the row
                                ' quantity and path.
                                aepdmBomFromComponent = New BOM(_riedmVault, oEdmFile, oEdmFolder5, oRefData.ConfigurationName, iversionchild, _OptionPDF, Me.ePDMGatewayStandard, SQLConnection)
                                aepdmBomFromComponent.FileConverter = New FieldConverter2(oEdmFile, oEdmFolder5, oRefData.ConfigurationName, SQLConnection, ePDMGatewayStandard, blConfigOrCustomProperty, , iversionchild)
                                directComponent = New BOMComponent(_riedmVault, aepdmBomFromComponent, oRefData.RefCount, Me.ePDMGatewayStandard, lpEdmBomCell.GetPathName())

                            Else
                                ' An unresolved row gets a component built from a BOM that carries
                                ' only the configuration name.
                                directComponent = New BOMComponent(_riedmVault, New BOM(oRefData.ConfigurationName, ePDMGatewayStandard, _OptionPDF, SQLConnection), oRefData.RefCount, Me.ePDMGatewayStandard, lpEdmBomCell.GetPathName())
                                aepdmBomFromComponent.FileConverter = Nothing
                            End If

                            ' The article class is derived from the child's converter and the
                            ' configured class list.
                            aepdmBomFromComponent.ClassName = GetClassName(Me.ePDMGatewayStandard, _rtcmTaskConfigMng.Configuration.ListClasseArticle, aepdmBomFromComponent.FileConverter)


                        Catch ex As Exception
                            ePDMGatewayStandard.myCAD_WriteInLog("Fichier non pris en compte dans la nomenclature: " & lpEdmBomCell.GetPathName() & " : " & ex.Message, False)
                        End Try


                        ' Runs for every level 1 row, before the guard, so the configuration is
                        ' registered on the article even when the row is later dropped.
                        If _rtcmTaskConfigMng.Configuration.ExportAllArticles = False AndAlso _rtcmTaskConfigMng.Configuration.ExportRefBOMArticle Then
                            oProcessArticle.SetConfigurationToArticle(oEdmFile, oEdmFolder5, RefconfigurationName)
                        End If
                        ' Rows without a child BOM and converter are dropped here; nothing from
                        ' them reaches glItemList.
                        If Not aepdmBomFromComponent Is Nothing AndAlso Not aepdmBomFromComponent.FileConverter Is Nothing Then
                            ' Fills directComponent from the row's cells at the current level
                            ' before the type decides where, or whether, it is added.
                            ExtractBomInformationFromCell(ePDMGatewayStandard, _rtcmTaskConfigMng, aepdmBomFromComponent.FileConverter, lpEdmBomCell, oRefData, , directComponent, level)
                            ' With the export filter, the child's article type drives the
                            ' handling; without it, only the assembly-or-part test on the file
                            ' name does.
                            If _rtcmTaskConfigMng.Configuration.UseExportFilter Then

                                ' The type is read from the child's converter, not from the
                                ' parent's.
                                articleType = GetTypeArticleExtract(Me.ePDMGatewayStandard, Me._rtcmTaskConfigMng, aepdmBomFromComponent.FileConverter, oEdmFile)

                                Select Case articleType
                                    ' Children of this type add nothing to the parent list.
                                    Case BOM_TYPE.eArticle_NON
                                    Case BOM_TYPE.eArticle_OUI
                                        ' An assembly article is expanded as its own BOM, through
                                        ' recursion that also appends it to r_glepdmBoms, and is
                                        ' then listed in the parent as one component.
                                        If RefFileName.ToLower.Contains(const_ASM) Or RefFileName.ToLower.Contains(const_ASM_AlphaFirst) Then
                                            If aepdmBomFromComponent Is Nothing Then
                                                Continue For
                                            End If
                                            ' The phantom multiplier is 1 here because a real
                                            ' article carries its own quantity.
                                            If Not BomExtractionFirstLevel(oProcessArticle, aepdmBomFromComponent, False, oRefData.RefCount, r_glepdmBoms, ListVariablePDF, level + 1, 1) Then bRet = False


                                            Dim oBomComponent As New BOMComponent(_riedmVault, aepdmBomFromComponent, oRefData.RefCount, Me.ePDMGatewayStandard, lpEdmBomCell.GetPathName())
                                            ' Merging is by file name and configuration, so two
                                            ' configurations of the same assembly stay separate.
                                            ' Quantities are summed through CInt as whole numbers,
                                            ' for example 2 existing plus 3 new gives 5.
                                            Dim allreadyexist As BOMComponent = v_aepdmBom.glItemList.Find(Function(p) p.Epdmfile.Name = oBomComponent.Epdmfile.Name AndAlso p._Bom.Configuration = oBomComponent._Bom.Configuration)

                                            If allreadyexist IsNot Nothing Then
                                                v_aepdmBom.glItemList.Remove(allreadyexist)
                                                allreadyexist._iQuantity = CInt(allreadyexist._iQuantity) + CInt(oRefData.RefCount)
                                                ' The merged total is written back to oRefData so
                                                ' UpdateBomInformationQuantity sees the sum;
                                                ' removing and re-adding moves the entry to the end
                                                ' of the list.
                                                oRefData.RefCount = allreadyexist._iQuantity
                                                UpdateBomInformationQuantity(oRefData, allreadyexist._Bom)
                                                v_aepdmBom.glItemList.Add(allreadyexist)
                                                AddArticleFromBomComponent(oProcessArticle, allreadyexist)
                                            Else
                                                v_aepdmBom.glItemList.Add(oBomComponent)
                                                AddArticleFromBomComponent(oProcessArticle, oBomComponent)
                                            End If

                                        Else
                                            ' For parts, an existing entry is matched by identity
                                            ' of the Epdmfile object, not by name and
                                            ' configuration as for assemblies.
                                            Dim BOMComponentExist As BOMComponent = v_aepdmBom.glItemList.Find(Function(p) p.Epdmfile Is directComponent.Epdmfile)

                                            If BOMComponentExist IsNot Nothing Then
                                                v_aepdmBom.glItemList.Remove(BOMComponentExist)
                                                ' Quantities are summed through CInt, which rounds,
                                                ' so a stored 1.5 counts as 2; 4 existing plus 1 new
                                                ' gives 5.
                                                BOMComponentExist._iQuantity = CInt(BOMComponentExist._iQuantity) + CInt(oRefData.RefCount)
                                                oRefData.RefCount = BOMComponentExist._iQuantity

                                                Dim RefConfiguration As String = ""

                                                If oRefData IsNot Nothing Then
                                                    RefConfiguration = oRefData.ConfigurationName

                                                Else
                                                    RefConfiguration = ""
                                                End If


                                                ' A fresh converter on the existing entry's file and
                                                ' version, with this row's configuration, so its
                                                ' cell information is re-extracted with the new
                                                ' total quantity.
                                                Dim oFieldConverter As New FieldConverter2(BOMComponentExist._Bom.Epdmfile, BOMComponentExist._Bom.EpdmParentFolder, RefConfiguration, SQLConnection, ePDMGatewayStandard, blConfigOrCustomProperty, , BOMComponentExist._Bom.version)
                                                ExtractBomInformationFromCell(ePDMGatewayStandard, _rtcmTaskConfigMng, oFieldConverter, lpEdmBomCell, oRefData, , BOMComponentExist, level)
                                                oFieldConverter = Nothing
                                                v_aepdmBom.glItemList.Add(BOMComponentExist)
                                                AddArticleFromBomComponent(oProcessArticle, BOMComponentExist)
                                            Else

                                                ' A new part is first expanded by recursion; a cut
                                                ' list then decides which component object is added
                                                ' to the parent.
                                                If Not BomExtractionFirstLevel(oProcessArticle, aepdmBomFromComponent, False, oRefData.RefCount, r_glepdmBoms, ListVariablePDF, level + 1, 1) Then bRet = False
                                                If IsPartContainCutList(oEdmFile, oEdmFolder5) Then
                                                    ' When cut-list extraction returns True, a new
                                                    ' component on the child BOM is listed; otherwise
                                                    ' the cell-filled directComponent is listed.
                                                    If BOMFirstLevelCutListExtraction(aepdmBomFromComponent, False, oRefData.RefCount, r_glepdmBoms, ListVariablePDF, 1) Then
                                                        Dim directComponent2 As New BOMComponent(_riedmVault, aepdmBomFromComponent, oRefData.RefCount, Me.ePDMGatewayStandard, lpEdmBomCell.GetPathName())
                                                        v_aepdmBom.glItemList.Add(directComponent2)
                                                        AddArticleFromBomComponent(oProcessArticle, directComponent2)
                                                    Else
                                                        v_aepdmBom.glItemList.Add(directComponent)
                                                        AddArticleFromBomComponent(oProcessArticle, directComponent)
                                                    End If
                                                Else
                                                    v_aepdmBom.glItemList.Add(directComponent)
                                                    AddArticleFromBomComponent(oProcessArticle, directComponent)
                                                End If
                                            End If
                                        End If
                                    ' A phantom is not listed itself; its children are lifted into
                                    ' the parent list.
                                    Case BOM_TYPE.eArticle_FANTOME



                                        If RefFileName.ToLower.Contains(const_ASM) Or RefFileName.ToLower.Contains(const_ASM_AlphaFirst) Then
                                            If aepdmBomFromComponent Is Nothing Then
                                                Continue For
                                            End If


                                            ' The phantom's count is passed as intQuantityFantome,
                                            ' so each child quantity is multiplied by it: a
                                            ' phantom used 2 times with a child row of 3 gives 6.
                                            If Not BomExtractionFirstLevel(oProcessArticle, aepdmBomFromComponent, False, oRefData.RefCount, r_glepdmBoms, ListVariablePDF, level + 1, oRefData.RefCount) Then bRet = False

                                            ' Each phantom child is merged into the parent by file
                                            ' name only, ignoring configuration: 4 screws already
                                            ' listed plus 6 from the phantom gives 10. This loop
                                            ' registers no articles itself.
                                            For i = 0 To aepdmBomFromComponent.glItemList.Count - 1
                                                Dim currentcomp As BOMComponent = aepdmBomFromComponent.glItemList(i)
                                                Dim allreadyexist As BOMComponent = v_aepdmBom.glItemList.Find(Function(p) p.Epdmfile.Name = currentcomp.Epdmfile.Name)

                                                If allreadyexist IsNot Nothing Then
                                                    v_aepdmBom.glItemList.Remove(allreadyexist)
                                                    allreadyexist._iQuantity = CInt(allreadyexist._iQuantity) + CInt(currentcomp._iQuantity)
                                                    oRefData.RefCount = allreadyexist._iQuantity
                                                    UpdateBomInformationQuantity(oRefData, allreadyexist._Bom)
                                                    v_aepdmBom.glItemList.Add(allreadyexist)
                                                Else
                                                    v_aepdmBom.glItemList.Add(aepdmBomFromComponent.glItemList(i))
                                                End If
                                            Next

                                        ElseIf RefFileName.ToLower.Contains("prt") Then

                                            ' A phantom part is expanded with the default
                                            ' multiplier of 1; only when it has a cut list do its
                                            ' cut-list items reach the parent, merged by file name
                                            ' as above.
                                            If aepdmBomFromComponent Is Nothing Then
                                                Continue For
                                            End If
                                            If Not BomExtractionFirstLevel(oProcessArticle, aepdmBomFromComponent, False, oRefData.RefCount, r_glepdmBoms, ListVariablePDF, level + 1) Then bRet = False
                                            If IsPartContainCutList(oEdmFile, oEdmFolder5) Then

                                                ' The phantom count is passed both as the quantity
                                                ' string and as an integer through CInt.
                                                ExtractCutList(aepdmBomFromComponent, False, oRefData.RefCount, CInt(oRefData.RefCount), ListVariablePDF, 1)

                                                For i = 0 To aepdmBomFromComponent.glItemList.Count - 1
                                                    Dim currentcomp As BOMComponent = aepdmBomFromComponent.glItemList(i)
                                                    Dim allreadyexist As BOMComponent = v_aepdmBom.glItemList.Find(Function(p) p.Epdmfile.Name = currentcomp.Epdmfile.Name)

                                                    If allreadyexist IsNot Nothing Then
                                                        v_aepdmBom.glItemList.Remove(allreadyexist)
                                                        allreadyexist._iQuantity = CInt(allreadyexist._iQuantity) + CInt(currentcomp._iQuantity)
                                                        oRefData.RefCount = allreadyexist._iQuantity
                                                        UpdateBomInformationQuantity(oRefData, allreadyexist._Bom)
                                                        v_aepdmBom.glItemList.Add(allreadyexist)
                                                    Else
                                                        v_aepdmBom.glItemList.Add(aepdmBomFromComponent.glItemList(i))
                                                    End If
                                                Next
                                            End If
                                        End If
                                    ' A unit article is listed as it stands, with no recursion
                                    ' into its structure.
                                    Case BOM_TYPE.eArticle_UNITAIRE
                                        v_aepdmBom.glItemList.Add(directComponent)
                                        AddArticleFromBomComponent(oProcessArticle, directComponent)
                                    ' Any other type is logged with the parent's file name and the
                                    ' row is skipped.
                                    Case Else
                                        ePDMGatewayStandard.myCAD_WriteInLog(String.Format(ePDMGatewayStandard.mcmyCAD.Traduction("ExportMessage09"), v_aepdmBom.Epdmfile.Name), False)
                                        Continue For

                                End Select

                            Else
                                ' Without the export filter, assemblies are recursed and listed
                                ' with no merging, so repeated rows become separate entries.
                                If RefFileName.ToLower.Contains(const_ASM) Or RefFileName.ToLower.Contains(const_ASM_AlphaFirst) Then
                                    If Not aepdmBomFromComponent Is Nothing Then
                                        If Not BomExtractionFirstLevel(oProcessArticle, aepdmBomFromComponent, False, oRefData.RefCount, r_glepdmBoms, ListVariablePDF, level + 1) Then bRet = False

                                        Dim oBomComponent As New BOMComponent(_riedmVault, aepdmBomFromComponent, oRefData.RefCount, Me.ePDMGatewayStandard, lpEdmBomCell.GetPathName())
                                        v_aepdmBom.glItemList.Add(oBomComponent)
                                        AddArticleFromBomComponent(oProcessArticle, oBomComponent)
                                    End If
                                Else

                                    ' Parts are recursed and then handled by cut list as in the
                                    ' filtered branch.
                                    If Not BomExtractionFirstLevel(oProcessArticle, aepdmBomFromComponent, False, oRefData.RefCount, r_glepdmBoms, ListVariablePDF, level + 1) Then bRet = False
                                    If IsPartContainCutList(oEdmFile, oEdmFolder5) Then
                                        If BOMFirstLevelCutListExtraction(aepdmBomFromComponent, False, oRefData.RefCount, r_glepdmBoms, ListVariablePDF, 1) Then
                                            Dim directComponent2 As New BOMComponent(_riedmVault, aepdmBomFromComponent, oRefData.RefCount, Me.ePDMGatewayStandard, lpEdmBomCell.GetPathName())
                                            v_aepdmBom.glItemList.Add(directComponent2)
                                            AddArticleFromBomComponent(oProcessArticle, directComponent2)
                                        Else

                                            Dim RefConfiguration As String = ""

                                            If oRefData IsNot Nothing Then
                                                RefConfiguration = oRefData.ConfigurationName

                                            Else
                                                RefConfiguration = ""
                                            End If


                                            Dim oFieldConverter As New FieldConverter2(directComponent._Bom.Epdmfile, directComponent._Bom.EpdmParentFolder, RefConfiguration, SQLConnection, ePDMGatewayStandard, blConfigOrCustomProperty, , directComponent._Bom.version)
                                            ' When cut-list extraction fails, the row's cell
                                            ' information is read again through a fresh converter
                                            ' at directComponent's version and this row's
                                            ' configuration.
                                            ExtractBomInformationFromCell(ePDMGatewayStandard, _rtcmTaskConfigMng, oFieldConverter, lpEdmBomCell, oRefData, , directComponent, level)
                                            oFieldConverter = Nothing

                                            v_aepdmBom.glItemList.Add(directComponent)
                                            AddArticleFromBomComponent(oProcessArticle, directComponent)
                                        End If

                                    Else
                                        v_aepdmBom.glItemList.Add(directComponent)
                                        AddArticleFromBomComponent(oProcessArticle, directComponent)
                                    End If
                                End If

                            End If

                        End If


                    End If
                End If
            Next

            Dim bBOM_TYPE As BOM_TYPE
            ' The parent's own type, computed from the converter built before the row loop.
            bBOM_TYPE = GetTypeArticleExtract(ePDMGatewayStandard, _rtcmTaskConfigMng, oFieldConverterTempo, v_aepdmBom.Epdmfile)
            ' A BOM is appended only once per file ID, comparing the IDs as strings, and phantoms
            ' are never appended because their rows were already folded into their parent.
            If r_glepdmBoms.Find(Function(x) CStr(x.Epdmfile.ID) = v_aepdmBom.Epdmfile.ID) Is Nothing AndAlso bBOM_TYPE <> BOM_TYPE.eArticle_FANTOME Then
                r_glepdmBoms.Add(v_aepdmBom)
            End If

            If _rtcmTaskConfigMng.Configuration.ExportLink Then
                ' Each reference still in the list becomes a link component with its own version,
                ' configuration and count; in as-built mode this excludes references already
                ' matched by rows.
                For Each RefAchild As IEdmReference9 In glEpdmBomChilds
                    Dim aepdmBomFromComponent2 As New BOM(_riedmVault, RefAchild.File, RefAchild.Folder, RefAchild.RefConfiguration, RefAchild.VersionRef, _OptionPDF, ePDMGatewayStandard, SQLConnection)
                    aepdmBomFromComponent2.FileConverter = New FieldConverter2(RefAchild.File, RefAchild.Folder, RefAchild.RefConfiguration, SQLConnection, ePDMGatewayStandard, blConfigOrCustomProperty)
                    aepdmBomFromComponent2.ClassName = GetClassName(Me.ePDMGatewayStandard, _rtcmTaskConfigMng.Configuration.ListClasseArticle, aepdmBomFromComponent2.FileConverter)

                    Dim directComponent2 As New BOMComponent(_riedmVault, aepdmBomFromComponent2, RefAchild.RefCount, Me.ePDMGatewayStandard, RefAchild.FoundPath)
                    directComponent2.Typelink = BOMComponent.enmtypelink.link
                    ' Information is taken from the reference instead of a BOM cell, so the cell
                    ' and row arguments are omitted.
                    ExtractBomInformationFromCell(ePDMGatewayStandard, _rtcmTaskConfigMng, aepdmBomFromComponent2.FileConverter, , , RefAchild, directComponent2, level)

                    v_aepdmBom.glItemList.Add(directComponent2)
                    AddArticleFromBomComponent(oProcessArticle, directComponent2)
                Next
            End If


            Return (bRet)


        Catch ex As Exception

            ' A failure on a drawing is logged and counted as success; items already added to
            ' glItemList stay there.
            If CType(v_aepdmBom.Epdmfile, IEdmFile8).FileType = EdmFileType.EdmFileType_Drawing Then
                ePDMGatewayStandard.myCAD_WriteInLog(v_aepdmBom.Epdmfile.Name & ePDMGatewayStandard.mcmyCAD.Traduction("msg257"), False)

                Return True
            End If

            ' LastErrorMessage combines the file name, the vault user's name and the exception
            ' message.
            LastErrorMessage = String.Format(ePDMGatewayStandard.mcmyCAD.Traduction("ExportMessage04"), v_aepdmBom.Epdmfile.Name, Me._iedmUser.Name, ex.Message)
            ePDMGatewayStandard.myCAD_WriteInLog("Error in BomExtractionFirstLevel", False)
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            ' A recursive caller records this False in its bRet and goes on with its next row.
            Return False

        End Try
    End Function
#End Region


End Class
