' Selects the vault files that start bill-of-materials extraction, and drives the extraction for
' one BOM head. RetrieveBomHeads and RetrieveAll3DASM both read the shared _gliedmFilesAndParents
' list and return subsets of its entries. The first keeps files that IsParentsPresentInList does
' not match against the list, and the second keeps assemblies. ExtractBoms takes a BOM built for
' one head and uses the task configuration to decide whether to extract it. It then hands the BOM
' to multi-level or first-level extraction and adds filled BOMs to the caller's list.
Imports Talsaro.ePDM.Addins.Tools.Core

Imports EPDM.Interop.epdm
Imports ePDMGatewayStandard2014.Talsaro.EPDM
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library.SageCRM
Imports ePDMGatewayStandard2014.Wrapper
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Language
Imports System.IO
Imports System.Security.AccessControl
Imports System.Web
Imports System.Runtime.InteropServices
Imports Talsaro.EPDM.Gateway.SharedFunction
Imports ePDMGatewayStandard2014
Imports Talsaro.EPDM.Gateway.Addins_ePDMGateway


Friend Partial Class TaskProcessor

    Public Function RetrieveBomHeads() As List(Of FileAndParent)

        Dim _rglFilesAndParents As New List(Of FileAndParent)
        Dim epdm_fileonpath As ePDMGatewayStandard2014.Talsaro.EPDM.Library.PDMFile

        Try


            For cpt As Integer = 0 To _gliedmFilesAndParents.Count - 1

                Dim _aEpdmFile As IEdmFile6 = DirectCast(_gliedmFilesAndParents(cpt).EpdmFile, IEdmFile6)

                'Drawings are skipped when the nomenclature is built from the plan
                If Not _aEpdmFile.Name.ToLower.EndsWith("slddrw") OrElse _rtcmTaskConfigMng.Configuration.NomenclatureType <> TaskConfigData.eNomenclatureType.PLAN Then

                    ' Both branches do the same work: wrap the file with its parent folder and
                    ' keep the entry only when IsParentsPresentInList returns False for that
                    ' wrapper.
                    If _aEpdmFile.Name.ToUpper.EndsWith("PRT") Then
                        Dim _aEpdmFolder As IEdmFolder5 = _gliedmFilesAndParents(cpt).ParentFolder
                        epdm_fileonpath = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.PDMFile(_riedmVault, _aEpdmFile, _aEpdmFolder, ePDMGatewayStandard)

                        If Not IsParentsPresentInList(epdm_fileonpath) Then
                            _rglFilesAndParents.Add(_gliedmFilesAndParents(cpt))

                        End If

                    Else
                        Dim _aEpdmFolder As IEdmFolder5 = _gliedmFilesAndParents(cpt).ParentFolder
                        epdm_fileonpath = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.PDMFile(_riedmVault, _aEpdmFile, _aEpdmFolder, ePDMGatewayStandard)
                        If Not IsParentsPresentInList(epdm_fileonpath) Then
                            _rglFilesAndParents.Add(_gliedmFilesAndParents(cpt))
                        End If

                    End If
                End If
            Next


        Catch ex As Exception
            ' The entries added before the failure are still returned, so callers can get a
            ' partial list rather than an exception.
            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction("ExportMessage08", "", "", "", "", "") & " : " & ex.Message, False)
        End Try

        Return _rglFilesAndParents

    End Function


    Public Function RetrieveAll3DASM() As List(Of FileAndParent)

        Dim _rglFilesAndParents As New List(Of FileAndParent)

        Try
            For cpt As Integer = 0 To _gliedmFilesAndParents.Count - 1
                Dim _aEpdmFile As IEdmFile6 = DirectCast(_gliedmFilesAndParents(cpt).EpdmFile, IEdmFile6)

                ' The match ignores case and needs no parent check, so every assembly entry is
                ' returned in list order.
                If _aEpdmFile.Name.ToLower.EndsWith("sldasm") Then
                    Dim _aEpdmFolder As IEdmFolder5 = _gliedmFilesAndParents(cpt).ParentFolder
                    Dim epdm_fileonpath As ePDMGatewayStandard2014.Talsaro.EPDM.Library.PDMFile = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.PDMFile(_riedmVault, _aEpdmFile, _aEpdmFolder, ePDMGatewayStandard)
                    _rglFilesAndParents.Add(_gliedmFilesAndParents(cpt))

                End If
            Next

        Catch ex As Exception
            ' As in RetrieveBomHeads, a failure is only logged and the entries gathered so far are
            ' returned.
            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction("ExportMessage08", "", "", "", "", "") & " : " & ex.Message, False)
        End Try

        Return _rglFilesAndParents
    End Function
    Private Function ExtractBoms(ByVal oProcessArticle As clProcessArticle, _
                                 ByRef r_aepdmBom As ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOM, _
                                 ByRef r_glepdmBoms As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOM), _
                                 ByVal ListVariablePDF As List(Of Attribut), _
                                 Optional intQuantityFantome As Integer = 1) As Boolean

        Try
            Dim myArticle As BOM_TYPE
            ' With the header filter switched off, every head is treated as a full article;
            ' otherwise the type is read from the file through GetTypeArticleExtract.
            If _rtcmTaskConfigMng.Configuration.blNoUsedFilterBOMHeader Then
                myArticle = BOM_TYPE.eArticle_OUI
            Else
                myArticle = GetTypeArticleExtract(ePDMGatewayStandard, _rtcmTaskConfigMng, r_aepdmBom.FileConverter, r_aepdmBom.Epdmfile)
            End If

            ' Phantom articles are extracted only in part-only mode; any other type falls through
            ' to the log-and-skip branch.
            If myArticle = BOM_TYPE.eArticle_OUI Or (myArticle = BOM_TYPE.eArticle_FANTOME AndAlso _rtcmTaskConfigMng.Configuration.PartOnly = True) Then
                Dim file8 As IEdmFile8
                If _rtcmTaskConfigMng.Configuration.MultiNiveau Or _rtcmTaskConfigMng.Configuration.PartOnly = True Then
                    ' The cut list is extracted before the structure, so its rows land in the same
                    ' BOM first; its position is Format(1, "#000") & "/" & 1, which gives "001/1".
                    If System.IO.Path.GetExtension(System.IO.Path.GetExtension(r_aepdmBom.Epdmfile.Name.ToUpper)).Contains("PRT") Then
                        file8 = r_aepdmBom.Epdmfile
                        If IsPartContainCutList(file8, r_aepdmBom.EpdmParentFolder) Then
                            ExtractCutList(r_aepdmBom, False, Format(1, "#000") + "/" + 1.ToString, "1", ListVariablePDF, 1)
                        End If
                    End If
                    ' The multi-level result becomes the return value, and the BOM is added to the
                    ' caller's list only if items were left in it, so empty BOMs are not added
                    ' here.
                    ExtractBoms = BomExtractionMultiLevel(oProcessArticle, r_aepdmBom, True, Format(1, "#000"), "", ListVariablePDF, 1, intQuantityFantome)
                    If r_aepdmBom.glItemList.Count > 0 Then
                        r_glepdmBoms.Add(r_aepdmBom)
                    End If

                Else
                    ' In first-level mode this BOM is added right after cut-list extraction,
                    ' before BomExtractionFirstLevel, which also receives the list.
                    If System.IO.Path.GetExtension(System.IO.Path.GetExtension(r_aepdmBom.Epdmfile.Name.ToUpper)).Contains("PRT") Then
                        file8 = r_aepdmBom.Epdmfile
                        If IsPartContainCutList(file8, r_aepdmBom.EpdmParentFolder) Then
                            ExtractCutList(r_aepdmBom, False, Format(1, "#000") + "/" + 1.ToString, "1", ListVariablePDF, 1)

                            If r_aepdmBom.glItemList.Count > 0 Then
                                r_glepdmBoms.Add(r_aepdmBom)
                            End If


                        End If
                    End If

                    Return BomExtractionFirstLevel(oProcessArticle, r_aepdmBom, True, "", r_glepdmBoms, ListVariablePDF, 1, intQuantityFantome)
                End If
            Else
                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg157", "", "", "", "", "", ""), False)
                ' A skipped head counts as success, so only an exception makes the method return
                ' False.
                Return True
            End If

        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in ExtractBoms", False)
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        Finally
            ' FieldHeader is cleared on every exit path, including the early returns, so the next
            ' head does not start with a leftover header.
            FieldHeader = Nothing
        End Try


    End Function


End Class
