' Gathers the data that feeds exported BOMs for files in a SOLIDWORKS PDM vault. It collects a
' file's child references, writes reference counts into matching BOM property slots, reads derived
' BOM views and their configuration cells, and turns a part's weldment cut list into one BOM
' component per cut-list folder. The cut-list extraction relies on the shared header extraction
' and on the document manager to open the local copy. Every method logs its exceptions through
' ePDMGatewayStandard and returns an empty or negative result instead of throwing.
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library
Imports EPDM.Interop.epdm
Imports EPDM.Interop.EPDMResultCode
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swdocumentmgr
Imports System.Type


Partial Friend Class TaskProcessor

#Region "Declaration des variables"

#End Region

#Region "Recup References et composants (Interface étendue))"

    ''' <summary>
    ''' Reads the reference tree of one file version in a given configuration and returns its direct
    ''' children in tree order. If an exception occurs part way through, the references collected up
    ''' to that point are still returned.
    ''' </summary>
    Private Function GetAllReferencesChild(ByVal v_riedmCurrentFile As IEdmFile5, ByVal v_riedmCurrentFileParentFolder As IEdmFolder5, ByVal stConfiguration As String, ByVal intVersion As Integer) As List(Of IEdmReference10)
        Dim listeRef As New List(Of IEdmReference10)
        Dim rie As IEdmReference10
        Dim strName As String = ""
        Dim iedmPos As IEdmPos5

        Try

            rie = v_riedmCurrentFile.GetReferenceTree(v_riedmCurrentFileParentFolder.ID, intVersion)
            iedmPos = rie.GetFirstChildPosition4(strName, True, True, False, 15, stConfiguration, intVersion)
            ' If the configuration name holds an apostrophe and the first lookup found no child,
            ' the lookup is retried with each apostrophe doubled, using the same options.
            If iedmPos.IsNull AndAlso stConfiguration.Contains("'") Then
                iedmPos = rie.GetFirstChildPosition4(strName, True, True, False, 15, stConfiguration.Replace("'", "''"), intVersion)
            End If
            Do While Not iedmPos.IsNull
                ' GetNextChild advances iedmPos, so the loop ends once the last child has been
                ' read.
                Dim iedmReferenceData As IEdmReference9 = rie.GetNextChild(iedmPos)
                listeRef.Add(iedmReferenceData)

            Loop
            Return listeRef


        Catch ex As System.Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in GetAllReferencesChild")
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)

            Return listeRef
        End Try


    End Function


    ''' <summary>
    ''' Overwrites the "RefCount" entries of a BOM item's component and header property lists with
    ''' the reference count from v_rfRefData, stored as a "number" attribute under the configured
    ''' ERP field name.
    ''' </summary>
    Public Sub UpdateBomInformationQuantity(ByVal v_rfRefData As RefData, ByVal v_aepdmBomItem As BOM)
        Try

            Dim iedmFileToBuild As IEdmFile5 = v_aepdmBomItem.Epdmfile
            Dim iedmVariableMgr As IEdmVariableMgr5 = _riedmVault
            Dim varVariables As List(Of TaskConfigData.ExportData)


            'Component BOM
            If _rtcmTaskConfigMng.Configuration.UseClassArticle Then
                If v_aepdmBomItem.ClassName = "" Then
                    varVariables = _rtcmTaskConfigMng.Configuration.ComponentBomVariables.FindAll(Function(m1 As TaskConfigData.ExportData) m1.ClassArticle = "" Or m1.ClassArticle = "*" Or m1.ClassArticle Is Nothing)
                Else
                    varVariables = _rtcmTaskConfigMng.Configuration.ComponentBomVariables.FindAll(Function(m1 As TaskConfigData.ExportData) ((m1.ClassArticle Is Nothing Or m1.ClassArticle = "*") AndAlso v_aepdmBomItem.ClassName Is Nothing) OrElse m1.ClassArticle = "*" OrElse m1.ClassArticle = v_aepdmBomItem.ClassName)
                End If
            Else
                varVariables = _rtcmTaskConfigMng.Configuration.ComponentBomVariables.FindAll(Function(m1 As TaskConfigData.ExportData) m1.ClassArticle = "" Or m1.ClassArticle = "*" Or m1.ClassArticle Is Nothing)
            End If


            ' Fg counts every filtered variable, matched or not, so each write lands at the same
            ' index the variable holds in the filtered list. The property lists are assumed to be
            ' laid out in that same order.
            Dim Fg As Integer = 0


            For Each varVariable As TaskConfigData.ExportData In varVariables
                ' A variable applies when the file's uppercased extension contains its FileType,
                ' for example "SLDASM" contains "ASM", or when FileType is a wildcard.
                If ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.EPDMGetExtension(iedmFileToBuild.Name).ToUpper.Contains(varVariable.FileType.ToUpper) OrElse ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.IndentifyWildcard(varVariable.FileType) Then

                    If varVariable.EPDMVar = "RefCount" Then
                        Dim typein As Attribut = New Attribut(varVariable.ERPField, v_rfRefData.RefCount, "number")
                        v_aepdmBomItem.biBomHeader.glListPropertiesCOMP(Fg) = typein
                        v_aepdmBomItem.biBomHeader.glCompProperties(Fg) = typein

                    End If

                End If
                Fg += 1
            Next

            Dim varVariablesHeader As List(Of TaskConfigData.ExportData)

            If _rtcmTaskConfigMng.Configuration.UseClassArticle Then
                If v_aepdmBomItem.ClassName = "" Then
                    varVariablesHeader = _rtcmTaskConfigMng.Configuration.HeaderBomVariables.FindAll(Function(m1 As TaskConfigData.ExportData) m1.ClassArticle = "" Or m1.ClassArticle = "*" Or m1.ClassArticle Is Nothing)
                Else
                    varVariablesHeader = _rtcmTaskConfigMng.Configuration.HeaderBomVariables.FindAll(Function(m1 As TaskConfigData.ExportData) ((m1.ClassArticle Is Nothing Or m1.ClassArticle = "*") AndAlso v_aepdmBomItem.ClassName Is Nothing) OrElse m1.ClassArticle = "*" OrElse m1.ClassArticle = v_aepdmBomItem.ClassName)
                End If
            Else
                varVariablesHeader = _rtcmTaskConfigMng.Configuration.HeaderBomVariables.FindAll(Function(m1 As TaskConfigData.ExportData) m1.ClassArticle = "" Or m1.ClassArticle = "*" Or m1.ClassArticle Is Nothing)
            End If

            ' ij follows the header variable list in the same way Fg follows the component list.
            Dim ij As Integer = 0
            'Header BOM

            For Each varVariable As TaskConfigData.ExportData In varVariablesHeader
                If ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.EPDMGetExtension(iedmFileToBuild.Name).ToUpper.Contains(varVariable.FileType.ToUpper) OrElse ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.IndentifyWildcard(varVariable.FileType) Then


                    If varVariable.EPDMVar = "RefCount" Then
                        Dim typein As Attribut = New Attribut(varVariable.ERPField, v_rfRefData.RefCount, "number")
                        ' Header values go only into glListPropertiesBOM. Component values above
                        ' are written to both component lists.
                        v_aepdmBomItem.biBomHeader.glListPropertiesBOM(ij) = typein
                    End If

                End If
                ij += 1
            Next

        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in UpdateBomInformationQuantity")
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)

        End Try


    End Sub

#End Region

#Region "Recup contenu BOM des bom"

    ''' <summary>
    ''' Returns the first view of the last BOM listed in the file's derived BOMs. It returns Nothing
    ''' when the file has no derived BOM, when the vault gives no object for it, or when an error
    ''' occurs.
    ''' </summary>
    Public Function GetEpdmDerivedBom(ByVal i_eVault As EdmVault5, ByVal i_eFile As IEdmFile8) As IEdmBomView
        Try
            Dim aDerivedBomInfo As Array = Nothing

            i_eFile.GetDerivedBOMs(aDerivedBomInfo)

            Dim iedmObject As IEdmObject5 = Nothing
            If (aDerivedBomInfo IsNot Nothing) AndAlso (aDerivedBomInfo.Length > 0) Then
                ' aDerivedBomInfo is an untyped Array, so mlBomID is resolved at run time.
                iedmObject = i_eVault.GetObject(EdmObjectType.EdmObject_BOM, aDerivedBomInfo.GetValue(aDerivedBomInfo.Length - 1).mlBomID)
                If iedmObject IsNot Nothing Then
                    Return (DirectCast(iedmObject, IEdmBom)).GetView(0)

                Else
                    Return Nothing
                End If
            Else


                Return Nothing
            End If


        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in GetEpdmDerivedBom")
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' Finds the first BOM column whose caption equals i_strColConfig, ignoring case, and returns
    ''' the cell's value for that column as text. It returns "" when no column matches.
    ''' </summary>
    Public Function GetEpdmConfigBom(ByVal i_EpdmColumns As Array, ByVal i_EpdmCell As IEdmBomCell, ByVal i_strColConfig As String) As String
        Try
            For Each startObject As Object In i_EpdmColumns

                Dim iedmBomColumn1 As EdmBomColumn = DirectCast(startObject, EdmBomColumn)
                If iedmBomColumn1.mbsCaption.ToLower = i_strColConfig.ToLower Then
                    Dim objVal, objValOut As Object
                    Dim strValOut, sVar As String
                    Dim bResolved As Boolean
                    objVal = Nothing
                    objValOut = Nothing
                    strValOut = String.Empty
                    bResolved = True
                    i_EpdmCell.GetVar(iedmBomColumn1.mlVariableID, iedmBomColumn1.meType, objVal, objValOut, strValOut, bResolved)
                    ' If GetVar leaves objVal as Nothing, ToString throws, and the Catch block
                    ' returns "".
                    sVar = objVal.ToString()
                    Return sVar
                End If

            Next
            Return ""
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in GetEpdmConfigBom")
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return ""

        End Try

    End Function


    ''' <summary>
    ''' Fills the BOM header, then opens the part through the document manager and adds one
    ''' BOMComponent to v_aepdmBom.glItemList for each cut-list folder in the BOM's configuration.
    ''' It returns True only after the BOM has been appended to r_glepdmBoms.
    ''' </summary>
    Private Function BOMFirstLevelCutListExtraction(ByVal v_aepdmBom As BOM, ByVal v_sbFirstLevel As Boolean, ByVal v_sQuantity As String, ByRef r_glepdmBoms As List(Of BOM), ListVariablePDF As List(Of Attribut), Optional ByVal intQuantityFantome As Integer = 1) As Boolean
        Dim swDoc As SwDMDocument15 = Nothing
        Try
            Dim epdmFile As IEdmFile8
            epdmFile = v_aepdmBom.Epdmfile


            ' The header is filled before the document is opened, so the header work is done even
            ' when the method later returns False.
            SharedFunction.ExtractBomHeaderInformation(ePDMGatewayStandard, _rtcmTaskConfigMng, v_aepdmBom, v_sbFirstLevel, v_sQuantity, False)


            Dim ePDM As RefData

            Dim IsDerived As Boolean

            Dim ListCutItem As Array
            Dim cutListFolderData As SwDMCutListItem2

            Dim _ePDMParentFolder As IEdmFolder5
            Dim i As Long
            Dim partFullPath As String
            Dim openError As SwDmDocumentOpenError = SwDmDocumentOpenError.swDmDocumentOpenErrorFail


            Dim vfile1 As IEdmFile8 = v_aepdmBom.Epdmfile


            partFullPath = vfile1.GetLocalPath(v_aepdmBom.EpdmParentFolder.ID)

            ' The document is opened from its local vault path. The Finally block closes it on
            ' every exit path.
            swDoc = GetDocument(partFullPath, True, openError)
            'Check derived 
            If Not swDoc Is Nothing Then

                ListCutItem = getCutList(swDoc, v_aepdmBom.Configuration, IsDerived)

                ' A derived cut list is logged with message msg300 and the BOM is not added to the
                ' output.
                If IsDerived Then

                    ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg300", v_aepdmBom.Configuration))
                    Return False
                End If

                'Create BOM CutList
                If ListCutItem Is Nothing Then

                    ' Exit Function returns the Boolean default False without adding the BOM. The
                    ' document is still closed in Finally.
                    Exit Function

                End If


                For i = 0 To UBound(ListCutItem)


                    ' Each cut-list item gets a new RefData, so components do not share a count.
                    ePDM = New RefData

                    cutListFolderData = ListCutItem(i)

                    'ckecking quantity

                    If cutListFolderData.Quantity = 0 Then
                        ' Cut-list folders with a quantity of zero produce no component.
                        Continue For
                    End If

                    ePDM.ConfigurationName = v_aepdmBom.Configuration
                    ' The quantity is multiplied by intQuantityFantome and stored as text. For
                    ' example, a folder quantity of 3 with intQuantityFantome 2 gives "6".
                    ePDM.RefCount = CStr(cutListFolderData.Quantity * intQuantityFantome)

                    Dim bom1 As BOM = Nothing
                    Dim bomComp As BOMComponent = Nothing


                    ' A failure while building one component is logged and skips only that
                    ' cut-list item.
                    Try
                        _ePDMParentFolder = v_aepdmBom.EpdmParentFolder
                        ' Each component's BOM points to the same file, folder and current version
                        ' as the parent. It is marked as a weldment and tagged with its cut-folder
                        ' name, which tells it apart from the others.
                        bom1 = New BOM(_riedmVault, vfile1, _ePDMParentFolder, "", vfile1.CurrentVersion, _OptionPDF, ePDMGatewayStandard, SQLConnection)
                        bom1.ClassName = ""
                        bomComp = New BOMComponent(_riedmVault, bom1, ePDM.RefCount, ePDMGatewayStandard)
                        bomComp.Typelink = BOMComponent.enmtypelink.No
                        bomComp._Bom.IsWeldment = True
                        bomComp._Bom.NameCutFolder = cutListFolderData.Name
                    Catch ex3 As Exception
                        ePDMGatewayStandard.myCAD_WriteInLog("Error in FirstLevelCutListExtraction")
                        ePDMGatewayStandard.myCAD_WriteErrInLog(ex3, Err)
                        Continue For
                    End Try

                    ExtractWeldInformationFromCell(cutListFolderData, ePDM, bomComp._Bom)
                    v_aepdmBom.glItemList.Add(bomComp)

                Next

                ' The parent BOM is added once, after all cut-list components have been attached.
                r_glepdmBoms.Add(v_aepdmBom)

                Return True

            End If

            ' Reached only when the document could not be opened. Message msg158 is logged with
            ' the file's local path.
            ePDMGatewayStandard.myCAD_WriteInLog(vbTab & ePDMGatewayStandard.mcmyCAD.Traduction2("msg158") & vfile1.GetLocalPath(v_aepdmBom.EpdmParentFolder.ID))

            Return False
        Catch ex As Exception
            ' LastErrorMessage combines the file name, the vault user name and the exception text,
            ' using the ExportMessage04 format.
            LastErrorMessage = String.Format(ePDMGatewayStandard.mcmyCAD.Traduction("ExportMessage04"), v_aepdmBom.Epdmfile.Name, _iedmUser.Name, ex.Message)

            ePDMGatewayStandard.myCAD_WriteInLog("Error in FirstLevelCutListExtraction")
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        Finally
            If swDoc IsNot Nothing Then swDoc.CloseDoc()
        End Try
    End Function


    'Vérifie si la piece contient une liste des pièces soudées
    Private Function IsPartContainCutList(ByRef edmFile As IEdmFile8, ByVal ieParentFolder As IEdmFolder5)
        ' Reports whether the part has a weldment BOM. It is always False when cut-list folder
        ' export is switched off in the configuration, and also False on any error.
        Try

            If Not _rtcmTaskConfigMng.Configuration.ExportCutListFolder Then Return False

            ' The weldment lookup is given the export SQL credentials from the task configuration
            ' along with the vault.
            Dim _weldments As New EPDMWeldments(_rtcmTaskConfigMng.Configuration.ExportSQLUser, _rtcmTaskConfigMng.Configuration.ExportSQLPassword, _riedmVault, ePDMGatewayStandard)

            _weldments.ieFile = edmFile
            If _weldments.HasWeldmentBOM Then
                ' edmFile is ByRef, so the caller's reference is replaced with the latest version
                ' only when a weldment BOM exists and the latest version is found.
                Dim lastFile = _weldments.getFileLastVersion(edmFile, ieParentFolder)
                If lastFile IsNot Nothing Then edmFile = lastFile
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("IsPartContainCutList error")
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)

            Return False
        End Try
    End Function


#End Region

End Class
