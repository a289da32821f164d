' Adds child components to a part's BOM from two sources. ExtractBrut builds a single extra
' component from the part's own header: the "AU_REF_MP" entry is renamed to the article code, and
' the quantity comes from a configured PDM weight variable. ExtractCutList opens the part through
' the Document Manager (GetDocument) and reads the cut list of the BOM's configuration
' (getCutList). It then appends one weldment component for each cut-list item with a non-zero
' quantity. Both methods first call SharedFunction.ExtractBomHeaderInformation on the incoming
' BOM, and both report success through their Boolean return.
Imports System.Drawing.Printing
Imports System.IO
Imports EPDM.Interop.epdm
Imports ePDMGatewayStandard2014
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library

Partial Friend Class TaskProcessor

    ''' <summary>
    ''' Extract the brut of the part
    ''' </summary>
    Private Function ExtractBrut(ByRef v_aepdmBom As BOM, ByVal v_sbFirstLevel As Boolean) As Boolean
        ' The header is extracted with quantity "1" before the glCompProperties lookups below read
        ' the header's property lists.
        SharedFunction.ExtractBomHeaderInformation(ePDMGatewayStandard, _rtcmTaskConfigMng, v_aepdmBom, v_sbFirstLevel, "1", False)

        'Charge la feuille de propriétés
        Dim lVolume As String = v_aepdmBom.FileConverter.getFieldValue(_rtcmTaskConfigMng.Configuration.Clipper_VarQTEPoidsBrut, 0)
        ' Both sides are lower-cased, so an ERP property named "au_ref_mp" in any case matches;
        ' Find returns only the first match.
        Dim attribValueBRUT As Attribut = v_aepdmBom.biBomHeader.glCompProperties.Find(Function(m As Attribut) m.ErpProperty.ToLower = "AU_REF_MP".ToLower)
        ' Each of the three guards logs and returns False before the BOM is touched: a missing
        ' attribute, an empty attribute value, or an empty weight value.
        If attribValueBRUT Is Nothing Then
            ePDMGatewayStandard.myCAD_WriteInLog("Pas d'ajout de brut, Pas d'export à l'ERP de la variable '" & "AU_REF_MP" & "' défini dans le paramètrage de la tache")
            Return False
        End If

        ' The attribute's EpdmProperty holds the value that becomes nom_article on the new
        ' component.
        Dim lBrutName As String = attribValueBRUT.EpdmProperty
        If attribValueBRUT.EpdmProperty = "" Then
            ePDMGatewayStandard.myCAD_WriteInLog("Pas d'ajout de brut, la valeur de l'attribut destiné à l'ERP '" & "AU_REF_MP" & "' est vide ")
            Return False
        End If

        ' Only an empty string is rejected; any other text, "0" included, is passed on as the
        ' quantity.
        If lVolume = "" Then
            ePDMGatewayStandard.myCAD_WriteInLog("Pas d'ajout de brut au composant '" & v_aepdmBom.Epdmfile.Name & "', la valeur de l'attribut destiné à définir la quantité du brut (Variable poids '" & _rtcmTaskConfigMng.Configuration.Clipper_VarQTEPoidsBrut & "') est vide ")
            Return False
        End If

        ePDMGatewayStandard.myCAD_WriteInLog("Ajout de brut à la pièce '" & v_aepdmBom.Epdmfile.Name & "', Attribut  '" & "AU_REF_MP" & "' = " & attribValueBRUT.EpdmProperty & " -> Quantité (Poids, variable PDM '" & _rtcmTaskConfigMng.Configuration.Clipper_VarQTEPoidsBrut & "') = " & lVolume)

        Try
            Dim bomComp As BOMComponent
            ' The new BOM points at the same file, folder, configuration and current version as
            ' the part itself.
            Dim lbom As New BOM(_riedmVault, v_aepdmBom.Epdmfile, v_aepdmBom.EpdmParentFolder, v_aepdmBom.Configuration, v_aepdmBom.Epdmfile.CurrentVersion, _OptionPDF, ePDMGatewayStandard, SQLConnection)
            lbom.biBomHeader = v_aepdmBom.biBomHeader.Clone
            ' Removing the existing code_article entries means the renamed AU_REF_MP entry is the
            ' code_article that remains; Remove drops only the first match found.
            If Not lbom.biBomHeader.glProperties.Find(Function(m As Attribut) m.ErpProperty.ToLower = "code_article".ToLower) Is Nothing Then lbom.biBomHeader.glProperties.Remove(lbom.biBomHeader.glProperties.Find(Function(m As Attribut) m.ErpProperty.ToLower = "code_article".ToLower))
            If Not lbom.biBomHeader.glCompProperties.Find(Function(m As Attribut) m.ErpProperty.ToLower = "code_article".ToLower) Is Nothing Then lbom.biBomHeader.glCompProperties.Remove(lbom.biBomHeader.glCompProperties.Find(Function(m As Attribut) m.ErpProperty.ToLower = "code_article".ToLower))

            ' The renaming is done by ERP property name. For example, with the weight variable
            ' reading "12.5", the AU_REF_MP entry becomes code_article and quantite's EpdmProperty
            ' becomes "12.5".
            If Not lbom.biBomHeader.glProperties.Find(Function(m As Attribut) m.ErpProperty.ToLower = "AU_REF_MP".ToLower) Is Nothing Then lbom.biBomHeader.glProperties.Find(Function(m As Attribut) m.ErpProperty.ToLower = "AU_REF_MP".ToLower).ErpProperty = "code_article"
            If Not lbom.biBomHeader.glProperties.Find(Function(m As Attribut) m.ErpProperty.ToLower = "quantite".ToLower) Is Nothing Then lbom.biBomHeader.glProperties.Find(Function(m As Attribut) m.ErpProperty.ToLower = "quantite".ToLower).EpdmProperty = lVolume

            If Not lbom.biBomHeader.glCompProperties.Find(Function(m As Attribut) m.ErpProperty.ToLower = "AU_REF_MP".ToLower) Is Nothing Then lbom.biBomHeader.glCompProperties.Find(Function(m As Attribut) m.ErpProperty.ToLower = "AU_REF_MP".ToLower).ErpProperty = "code_article"
            If Not lbom.biBomHeader.glCompProperties.Find(Function(m As Attribut) m.ErpProperty.ToLower = "quantite".ToLower) Is Nothing Then lbom.biBomHeader.glCompProperties.Find(Function(m As Attribut) m.ErpProperty.ToLower = "quantite".ToLower).EpdmProperty = lVolume

            ' Both property lists receive the raw AU_REF_MP value as the article name.
            If Not lbom.biBomHeader.glCompProperties.Find(Function(m As Attribut) m.ErpProperty.ToLower = "nom_article".ToLower) Is Nothing Then lbom.biBomHeader.glCompProperties.Find(Function(m As Attribut) m.ErpProperty.ToLower = "nom_article".ToLower).EpdmProperty = lBrutName
            If Not lbom.biBomHeader.glProperties.Find(Function(m As Attribut) m.ErpProperty.ToLower = "nom_article".ToLower) Is Nothing Then lbom.biBomHeader.glProperties.Find(Function(m As Attribut) m.ErpProperty.ToLower = "nom_article".ToLower).EpdmProperty = lBrutName

            ' AU_REF_MP is removed from the parent's own header only after lBrutName was read, so
            ' the parent no longer carries that entry.
            If Not v_aepdmBom.biBomHeader.glProperties.Find(Function(m As Attribut) m.ErpProperty.ToLower = "AU_REF_MP".ToLower) Is Nothing Then v_aepdmBom.biBomHeader.glProperties.Remove(v_aepdmBom.biBomHeader.glProperties.Find(Function(m As Attribut) m.ErpProperty.ToLower = "AU_REF_MP".ToLower))
            If Not v_aepdmBom.biBomHeader.glCompProperties.Find(Function(m As Attribut) m.ErpProperty.ToLower = "AU_REF_MP".ToLower) Is Nothing Then v_aepdmBom.biBomHeader.glCompProperties.Remove(v_aepdmBom.biBomHeader.glCompProperties.Find(Function(m As Attribut) m.ErpProperty.ToLower = "AU_REF_MP".ToLower))

            lbom.NameCutFolder = "Other"


            ' The component's quantity is the weight string itself, not a count.
            bomComp = New BOMComponent(_riedmVault, lbom, lVolume, ePDMGatewayStandard, "")
            v_aepdmBom.glItemList.Add(bomComp)
            Return True

        Catch ex As Exception
            ' On any exception nothing has been added to glItemList, though the AU_REF_MP removals
            ' from the parent header may already have happened.
            ePDMGatewayStandard.myCAD_WriteInLog("ExtractBrut error")
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Extract the cutlist of the part 
    ''' </summary>
    Private Function ExtractCutList(ByRef v_aepdmBom As BOM, ByVal v_sbFirstLevel As Boolean, ByRef v_Rank As String, ByVal v_sQuantity As String, ListVariablePDF As List(Of Attribut), Optional intQuantityFantome As Integer = 1) As Boolean
        Dim refData As RefData
        Dim CutListItems As Array
        Dim cutListItem As SolidWorks.Interop.swdocumentmgr.SwDMCutListItem2
        Dim swDocument As SolidWorks.Interop.swdocumentmgr.SwDMDocument15 = Nothing
        Dim epdmFile As IEdmFile8
        Dim epdmFilePath As String
        ' The part file is opened read-only.
        Dim WithReadOnly As Boolean = True
        ' Starting at Fail means GetDocument reports an error unless the open actually succeeds.
        Dim OpenError As SolidWorks.Interop.swdocumentmgr.SwDmDocumentOpenError = SolidWorks.Interop.swdocumentmgr.SwDmDocumentOpenError.swDmDocumentOpenErrorFail
        Dim mysbCutList As Boolean = False
        Try
            ' Unlike ExtractBrut, the header quantity here is the caller's v_sQuantity.
            SharedFunction.ExtractBomHeaderInformation(ePDMGatewayStandard, _rtcmTaskConfigMng, v_aepdmBom, v_sbFirstLevel, v_sQuantity, False)

            epdmFile = v_aepdmBom.Epdmfile
            epdmFilePath = epdmFile.GetLocalPath(v_aepdmBom.EpdmParentFolder.ID)
            swDocument = GetDocument(epdmFilePath, WithReadOnly, OpenError)
            ' When the open fails, the method logs the path and returns False; Finally finds
            ' nothing to close.
            If swDocument Is Nothing Then
                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg158") & epdmFile.GetLocalPath(v_aepdmBom.EpdmParentFolder.ID))
                Return False
            Else
                CutListItems = getCutList(swDocument, v_aepdmBom.Configuration, mysbCutList)
                ' getCutList sets mysbCutList when a cut list exists only at document level; the
                ' part is then rejected with msg300.
                If mysbCutList Then
                    ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg300", v_aepdmBom.Configuration))

                    Return False
                End If

                ' A missing cut list is not an error: the method returns True and adds no
                ' components.
                If CutListItems Is Nothing Then
                    Return True
                End If

                ' UBound is inclusive, so every element from 0 to the last index is visited.
                For lIndex2 As Long = 0 To UBound(CutListItems)
                    refData = New RefData
                    cutListItem = CutListItems(lIndex2)
                    ' Items with a zero quantity produce no component.
                    If cutListItem.Quantity = 0 Then Continue For
                    refData.ConfigurationName = v_aepdmBom.Configuration
                    ' The count is scaled by intQuantityFantome, e.g. 3 items × 2 = 6.
                    refData.RefCount = cutListItem.Quantity * intQuantityFantome
                    Dim lBom As BOM = Nothing
                    Dim bomCompCut As BOMComponent = Nothing
                    Try
                        Dim lf As IEdmFolder5 = v_aepdmBom.EpdmParentFolder
                        ' A separate BOM is created for each cut item on the same file, with an
                        ' empty configuration name.
                        lBom = New BOM(_riedmVault, epdmFile, lf, "", epdmFile.CurrentVersion, _OptionPDF, ePDMGatewayStandard, SQLConnection)
                        lBom.ClassName = ""


                        bomCompCut = New BOMComponent(_riedmVault, lBom, refData.RefCount, ePDMGatewayStandard, "")
                        ' The item's name goes into NameCutFolder, which tells each weldment
                        ' component apart from the others.
                        bomCompCut._Bom.IsWeldment = True
                        bomCompCut._Bom.NameCutFolder = cutListItem.Name

                    Catch ex As Exception
                        Throw
                    End Try
                    ' ExtractWeldInformationFromCell receives the item, its refData and the new
                    ' component's BOM before the component is appended.
                    ExtractWeldInformationFromCell(cutListItem, refData, bomCompCut._Bom)
                    v_aepdmBom.glItemList.Add(bomCompCut)
                Next
                Return True
            End If
        Catch ex As Exception
            ' LastErrorMessage is formatted from the file name, the user name and the exception
            ' text.
            LastErrorMessage = String.Format(ePDMGatewayStandard.mcmyCAD.Traduction("ExportMessage04"), New String() {v_aepdmBom.Epdmfile.Name, _iedmUser.Name, ex.Message})
            ePDMGatewayStandard.myCAD_WriteInLog("Error in ExtractCutList")
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        Finally
            ' Finally closes the document on every path that opened it, including the early
            ' returns.
            If swDocument IsNot Nothing Then swDocument.CloseDoc()
        End Try
    End Function


    ''' <summary>
    ''' Returns the configuration's cut-list items. errorSave is set to True when that list is empty
    ''' but the document-level GetCutListItems2 returns something.
    ''' </summary>
    Private Function getCutList(ByVal swdoc As SolidWorks.Interop.swdocumentmgr.SwDMDocument15, ByVal configName As String, ByRef errorSave As Boolean) As Array
        'Errorsave = true --> cutlists have been saved with a previous version on SW (<2013) and depend on the sw version of the current user
        Dim cutListItems As Object
        Try
            ' If the configuration lookup or read throws, the catch falls back to the
            ' document-level list and leaves errorSave unchanged.
            Dim currentConfig As SolidWorks.Interop.swdocumentmgr.SwDMConfiguration16 = swdoc.ConfigurationManager.GetConfigurationByName(configName)
            cutListItems = currentConfig.GetCutListItems

            ' If Result = 0, it means that we are opening the file for the first time on PDM. The cut list should have been generated. We will try to get it anyway, but if != empty, it means that
            ' the cutlist has been saved with a version prior to SW 2013. We need a current user with relevant version. We are not blocking the save of the document as we don't want
            ' to override the previously saved cutlist.
            If cutListItems Is Nothing OrElse cutListItems.Length = 0 Then
                ' Only a non-Nothing document-level result flags errorSave; otherwise the empty
                ' configuration result is returned as is.
                If swdoc.GetCutListItems2 IsNot Nothing Then
                    errorSave = True
                End If
            End If

        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog(swdoc.FullName & ":")
            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction("msg298"))
            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction("msg299"))
            cutListItems = swdoc.GetCutListItems2
        End Try

        ' The result may be Nothing, which ExtractCutList treats as "no cut list".
        Return cutListItems
    End Function

    ''' <summary>
    ''' Returns an open document only when inError ends as None; otherwise it returns Nothing.
    ''' </summary>
    Public Function GetDocument(ByVal PathName As String, Optional ByVal WithReadOnly As Boolean = True, Optional ByRef inError As SolidWorks.Interop.swdocumentmgr.SwDmDocumentOpenError = SolidWorks.Interop.swdocumentmgr.SwDmDocumentOpenError.swDmDocumentOpenErrorFail) As SolidWorks.Interop.swdocumentmgr.SwDMDocument13
        Try
            Dim swDocument As SolidWorks.Interop.swdocumentmgr.SwDMDocument13 = Nothing
            Dim DocumentType As SolidWorks.Interop.swdocumentmgr.SwDmDocumentType

            'Get Document type
            DocumentType = GetDocumentTypeByName(PathName)

            ' When the type is unknown, no open is attempted and inError keeps the value the
            ' caller passed in.
            If Not DocumentType = SolidWorks.Interop.swdocumentmgr.SwDmDocumentType.swDmDocumentUnknown Then
                'We have a valid Document type so try to open the document
                swDocument = pswDataManager.GetDocument(PathName, DocumentType, WithReadOnly, inError)
            End If

            If inError = SolidWorks.Interop.swdocumentmgr.SwDmDocumentOpenError.swDmDocumentOpenErrorNone Then
                'We have successfully opened the document
                GetDocument = swDocument
            Else
                GetDocument = Nothing
            End If

        Catch ex As Exception
            ' An exception also yields Nothing; inError then holds whatever the open last set.
            GetDocument = Nothing
        End Try
    End Function

End Class
