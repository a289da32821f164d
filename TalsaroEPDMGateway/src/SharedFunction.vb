' Gathers the shared steps of exporting vault documents: choosing the class of a document or
' folder, picking the export variables for that class, and turning them into named attributes on
' BOM headers, BOM components and folders. GetClassName tests each class rule through
' GetClassByDocument, and GetExportByClass filters the variable list by the class it returns. The
' extraction methods then resolve each selected variable through a FieldConverter2, a BOM cell or
' a reference, and tag each value with a format. GetTypeArticleExtract decides from configured
' conditions how a file is treated in the BOM, IsConfigToExport picks the configuration to export,
' and StartExe runs an external program after export. Apart from the shared FieldHeader property,
' which every |H# variable reads, the class keeps no state, and each method works from its
' arguments.
Imports System.IO
Imports Talsaro.EPDM

Friend NotInheritable Class SharedFunction

    ''' <summary>
    ''' Returns True whenever no launch is due, either because the feature is off or because
    ''' Filemode does not match the chosen mode, so True means only that nothing failed. Only a
    ''' launch or an exception can give False, and exceptions are logged before returning False.
    ''' </summary>
    Shared Function StartExe(_rtcmTaskConfigMng As Gateway.TaskConfigurationManagement(Of Gateway.TaskConfigData), ePDMGatewayStandard As ePDMGatewayStandard2014.Standard,
                             stPathExport As String, Optional pathFile As String = "", Optional Filemode As Boolean = False) As Boolean
        Try
            If _rtcmTaskConfigMng.Configuration.MigrationStartExe Then
                ' ForEachGeneratedFile launches once per exported file (Filemode True), and OneAtEnd
                ' launches once when Filemode is False.
                If _rtcmTaskConfigMng.Configuration.MigrationStartExeType = Gateway.TaskConfigData.enmStartExe.ForEachGeneratedFile Then
                    If Filemode Then
                        Return LaunchExe(_rtcmTaskConfigMng, ePDMGatewayStandard, stPathExport, pathFile)
                    End If
                ElseIf _rtcmTaskConfigMng.Configuration.MigrationStartExeType = Gateway.TaskConfigData.enmStartExe.OneAtEnd Then
                    If Not Filemode Then
                        Return LaunchExe(_rtcmTaskConfigMng, ePDMGatewayStandard, stPathExport, pathFile)
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Erreur dans StartExe")
            ePDMGatewayStandard.myCAD_WriteInLog(ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Runs the configured program synchronously and reports success by comparing its exit code
    ''' with MigrationStartExeReturnCodeSucess. When the resolved program path does not exist, it
    ''' logs that and returns False without starting anything.
    ''' </summary>
    Shared Function LaunchExe(_rtcmTaskConfigMng As Gateway.TaskConfigurationManagement(Of Gateway.TaskConfigData), ePDMGatewayStandard As ePDMGatewayStandard2014.Standard,
                              stPathExport As String, pathFile As String) As Boolean
        ' The running assembly's directory replaces the $AddinsFolder token in both the program
        ' path and the arguments, so a tool placed beside the add-in can be referenced without an
        ' absolute path.
        Dim oFileLocation As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        ' Token replacement uses CompareMethod.Text, so any letter case of the token is replaced.
        ' Here the folder is inserted without quotes, because it becomes FileName rather than part
        ' of a command line.
        Dim stPathStartExe As String = Replace(_rtcmTaskConfigMng.Configuration.MigrationStartExePath, "$AddinsFolder", oFileLocation, , , CompareMethod.Text)
        If File.Exists(stPathStartExe) Then
            ePDMGatewayStandard.myCAD_WriteInLog("Start exe and wait " & stPathStartExe)
            ' The Process object is disposed when the Using block ends, after the exit code has
            ' been read.
            Using operationProcess As New Process()
            operationProcess.StartInfo.FileName = stPathStartExe

            ' $Folder is inserted bare, while $File and $AddinsFolder are wrapped in double
            ' quotes. Example: the template $File /out:$Folder with file C:\a b.pdf and folder
            ' C:\out gives "C:\a b.pdf" /out:C:\out, so a template must quote $Folder itself if
            ' the export path can hold spaces.
            Dim stArgExterne As String = Replace(_rtcmTaskConfigMng.Configuration.MigrationStartExeArg, "$Folder", stPathExport, , , CompareMethod.Text)
            stArgExterne = Replace(stArgExterne, "$File", """" & pathFile & """", , , CompareMethod.Text)
            stArgExterne = Replace(stArgExterne, "$AddinsFolder", """" & oFileLocation & """", , , CompareMethod.Text)
            operationProcess.StartInfo.Arguments = stArgExterne

            operationProcess.Start()
            ' WaitForExit has no timeout, so the calling task stays blocked until the program
            ' ends.
            operationProcess.WaitForExit()

            ' Any exit code other than the configured one counts as failure. In both outcomes the
            ' program's own log file, if found, is appended to the gateway log before returning.
            If operationProcess.ExitCode = _rtcmTaskConfigMng.Configuration.MigrationStartExeReturnCodeSucess Then
                ePDMGatewayStandard.myCAD_WriteInLog("Return code: " & operationProcess.ExitCode & "      -> Succes")

                ' The arguments are split at every double quote and handed to GetArguments with
                ' the key LogFile to find the program's log path. Nothing is read when the
                ' returned path does not exist.
                Dim pathLog As String = ePDMGatewayStandard.mcmyCAD.GetArguments(stArgExterne.Split(""""), "LogFile")
                If File.Exists(pathLog) Then
                    Using fichier As StreamReader = New StreamReader(pathLog)
                        ePDMGatewayStandard.myCAD_WriteInLog(fichier.ReadToEnd)
                    End Using
                End If
                Return True
            Else
                ePDMGatewayStandard.myCAD_WriteInLog("Return code: " & operationProcess.ExitCode & "      -> Echec")
                Dim pathLog As String = ePDMGatewayStandard.mcmyCAD.GetArguments(stArgExterne.Split(""""), "LogFile")
                If File.Exists(pathLog) Then
                    Using fichier As StreamReader = New StreamReader(pathLog)
                        ePDMGatewayStandard.myCAD_WriteInLog(fichier.ReadToEnd)
                    End Using
                End If
                Return False
            End If
            End Using
        Else
            ePDMGatewayStandard.myCAD_WriteInLog(stPathStartExe & " do not exist")
            Return False
        End If
    End Function

    ''' <summary>
    ''' Shared by all calls in the process. Every |H# variable is read from this converter at index
    ''' 0, and while it is Nothing those variables resolve to empty text.
    ''' </summary>
    Public Shared Property FieldHeader As ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2

    ''' <summary>
    ''' Picks the one class whose rule matches the current document. Nothing, an empty option list
    ''' or any exception gives "*". With no matching rule, the first option's name is used as the
    ''' default, so list order in the configuration matters.
    ''' </summary>
    Shared Function GetClassName(ePDMGatewayStandard As ePDMGatewayStandard2014.Standard, oClassDataOption As List(Of Gateway.TaskConfigData.ClasseData), fcFieldConverter As ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2) As String

        Try
            If oClassDataOption Is Nothing Then Return "*"
            If oClassDataOption.Count = 0 Then Return "*"

            ' GetClassByDocument is evaluated for every option. A rule whose EPDMVar is "*" never
            ' matches there, so it can only be chosen through the no-match default below.
            Dim oListVar As List(Of Gateway.TaskConfigData.ClasseData) = oClassDataOption.FindAll(
            Function(ByVal m1 As Gateway.TaskConfigData.ClasseData)
                Return SharedFunction.GetClassByDocument(ePDMGatewayStandard, m1, fcFieldConverter)
            End Function)
            Dim stResultClass As String = ""

            Select Case oListVar.Count
                Case 0
                    Return oClassDataOption(0).Name
                Case 1
                    Return oListVar(0).Name
                Case Else
                    ' Several rules matched, so among the folder rules the one with the longest
                    ' Value wins as the most specific folder. Example: Values \Projects (9 chars)
                    ' and \Projects\Pumps (15 chars) both match a document under Projects\Pumps,
                    ' and the second is returned. Equal lengths keep the earlier rule because the
                    ' test is strictly greater.
                    Dim oListFolder As List(Of Gateway.TaskConfigData.ClasseData) = oListVar.FindAll(Function(getFolder) getFolder.EPDMVar = "|I#absolutedirectory|")
                    If oListFolder.Count > 1 Then
                        Dim max As Integer = 0
                        Dim maxname As String = "*"

                        For Each oItem As Gateway.TaskConfigData.ClasseData In oListFolder
                            If oItem.Value.Length > max Then
                                max = oItem.Value.Length
                                maxname = oItem.Name
                            End If
                        Next
                        Return maxname
                    Else
                        ' Reached with several matches but at most one folder rule among them. The
                        ' ambiguity is logged with the document name, and the first matching rule
                        ' in list order is returned, even if it is not the folder rule.
                        ePDMGatewayStandard.myCAD_WriteInLog(fcFieldConverter.getFieldValue("|I#Name|", 0) & ": " & ePDMGatewayStandard.mcmyCAD.Traduction2("msg126", "", "", "", "", "", ""))
                        Return oListVar(0).Name
                    End If

            End Select

        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in GetClassName")
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)

            Return "*"
        End Try
    End Function

    ''' <summary>
    ''' Tests one class rule against the document behind v_fcFieldConverter. The folder rule is a
    ''' substring test, the two name rules are wildcard comparisons, and any other variable needs
    ''' plain string equality with the rule's Value. Errors count as no match.
    ''' </summary>
    Shared Function GetClassByDocument(ePDMGatewayStandard As ePDMGatewayStandard2014.Standard, ClasseArticle As Talsaro.EPDM.Gateway.TaskConfigData.ClasseData, v_fcFieldConverter As ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2) As Boolean

        Try
            If ClasseArticle.EPDMVar <> "*" Then
                Dim stDocValue As String
                Select Case ClasseArticle.EPDMVar

                    Case "|I#absolutedirectory|"
                        stDocValue = v_fcFieldConverter.getFieldValue(ClasseArticle.EPDMVar, ClasseArticle.EPDMVarID)
                        ' The rule's Value is read as a path relative to the vault root: root
                        ' C:\Vault and Value \Projects build c:\vault\projects. That matches any
                        ' document whose folder contains this text, subfolders included. Both
                        ' sides are lower-cased, so case is ignored.
                        If stDocValue.ToLower.Contains(v_fcFieldConverter._iedmVault.RootFolderPath.toLower() & ClasseArticle.Value.ToLower) Then
                            Return True
                        Else
                            Return False
                        End If

                    Case "|I#Name|"
                        stDocValue = v_fcFieldConverter.getFieldValue(ClasseArticle.EPDMVar, ClasseArticle.EPDMVarID)
                        Return ePDMGatewayStandard.mcStrings.CheckEgalityWithJoker(stDocValue, ClasseArticle.Value, False)

                    Case "|I#NameWithExtension|"
                        stDocValue = v_fcFieldConverter.getFieldValue(ClasseArticle.EPDMVar, ClasseArticle.EPDMVarID)
                        Return ePDMGatewayStandard.mcStrings.CheckEgalityWithJoker(stDocValue, ClasseArticle.Value, False)

                    Case Else
                        stDocValue = v_fcFieldConverter.getFieldValue(ClasseArticle.EPDMVar, ClasseArticle.EPDMVarID)
                        ' When the values differ, control falls through to the final Return False.
                        If ClasseArticle.Value = stDocValue Then Return True
                End Select
            End If
            Return False
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in GetClassByDocument")
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the property lists of one BOM component, replacing all four lists with new empty
    ''' ones first, so values from an earlier call are dropped. The component's path, used only for
    ''' the file-type filter, comes from the BOM's own vault file, else from the BOM cell, else from
    ''' the reference link's LockPath.
    ''' </summary>
    Shared Sub ExtractBomInformationFromCell(ePDMGatewayStandard As ePDMGatewayStandard2014.Standard, _rtcmTaskConfigMng As Gateway.TaskConfigurationManagement(Of Gateway.TaskConfigData),
                                             fcFieldConverter As ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2, Optional ByVal v_redmBomCells As Global.EPDM.Interop.epdm.EdmBomCell = Nothing, Optional ByVal v_rfRefData As Gateway.RefData = Nothing,
                                             Optional ByVal v_rfRefLink As Global.EPDM.Interop.epdm.IEdmReference9 = Nothing, Optional ByVal v_aepdmBomComponentItem As ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOMComponent = Nothing, Optional ByVal level As Integer = 0, Optional stPathFile As String = "")
        Try

            Dim stPath As String = ""

            ' These assignments need v_aepdmBomComponentItem, its _Bom and its biBomHeader to be
            ' set. With Nothing, the resulting exception is logged and no attributes are added.
            v_aepdmBomComponentItem._Bom.biBomHeader.glListPropertiesBOM = New List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut)
            v_aepdmBomComponentItem._Bom.biBomHeader.glListPropertiesCOMP = New List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut)
            v_aepdmBomComponentItem._Bom.biBomHeader.glProperties = New List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut)
            v_aepdmBomComponentItem._Bom.biBomHeader.glCompProperties = New List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut)

            If v_aepdmBomComponentItem._Bom.Epdmfile Is Nothing Then
                If v_redmBomCells Is Nothing Then
                    If v_rfRefLink IsNot Nothing Then
                        stPath = v_rfRefLink.LockPath
                    End If
                Else
                    stPath = v_redmBomCells.GetPathName()
                End If
            Else
                stPath = v_aepdmBomComponentItem._Bom.Epdmfile.Name
            End If

            ' The class name is passed ByRef, so when article classes are enabled,
            ' GetExportByClass writes the computed class back into _Bom.ClassName before the loop
            ' starts.
            For Each oExportData As Gateway.TaskConfigData.ExportData In SharedFunction.GetExportByClass(ePDMGatewayStandard, _rtcmTaskConfigMng, False, _rtcmTaskConfigMng.Configuration.ComponentBomVariables,
                                                                                                          fcFieldConverter, v_aepdmBomComponentItem._Bom.ClassName)
                ' A variable applies when the file's extension, upper-cased, contains its
                ' FileType, or when FileType is a wildcard. Containment is loose: FileType ASM is
                ' found inside an extension such as .SLDASM.
                If ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.EPDMGetExtension(stPath).ToUpper.Contains(oExportData.FileType.ToUpper) OrElse ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.IndentifyWildcard(oExportData.FileType) Then
                    Dim stFormatV As String
                    Dim stValue As String = GetValueAttributComponent(ePDMGatewayStandard, fcFieldConverter, oExportData, v_redmBomCells, v_rfRefData, v_rfRefLink, v_aepdmBomComponentItem, stFormatV, level)
                    Dim oAttribut As New ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut(oExportData.ERPField, stValue, stFormatV)
                    ' The same Attribut object goes into both lists, so a change made through one
                    ' list shows in the other.
                    v_aepdmBomComponentItem._Bom.biBomHeader.glListPropertiesCOMP.Add(oAttribut)
                    v_aepdmBomComponentItem._Bom.biBomHeader.glCompProperties.Add(oAttribut)
                End If
            Next

            ' Header variables follow the same value rules as component ones, including the
            ' component's level and quantity, and land in the BOM-side pair of lists.
            For Each oExportData As Gateway.TaskConfigData.ExportData In SharedFunction.GetExportByClass(ePDMGatewayStandard, _rtcmTaskConfigMng, False, _rtcmTaskConfigMng.Configuration.HeaderBomVariables,
                                                                                                          fcFieldConverter, v_aepdmBomComponentItem._Bom.ClassName)
                If ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.EPDMGetExtension(stPath).ToUpper.Contains(oExportData.FileType.ToUpper) OrElse ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.IndentifyWildcard(oExportData.FileType) Then
                    Dim stFormatV As String
                    Dim stValue As String = GetValueAttributComponent(ePDMGatewayStandard, fcFieldConverter, oExportData, v_redmBomCells, v_rfRefData, v_rfRefLink, v_aepdmBomComponentItem, stFormatV, level)
                    Dim oAttribut As New ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut(oExportData.ERPField, stValue, stFormatV)
                    v_aepdmBomComponentItem._Bom.biBomHeader.glListPropertiesBOM.Add(oAttribut)
                    v_aepdmBomComponentItem._Bom.biBomHeader.glProperties.Add(oAttribut)
                End If
            Next
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in ExtractBomInformationFromCell")
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves one export variable for a BOM component, returns its value as text and reports its
    ''' format through oformatVar ("number", "char" or the variable's configured type). The checks
    ''' run in a fixed order: RefCount, |I#filename|, the |H# prefix, |I#Level|, any other text with
    ''' a pipe, then the field converter. Only when there is no converter is the BOM cell itself
    ''' read. Any exception returns empty text.
    ''' </summary>
    Shared Function GetValueAttributComponent(ePDMGatewayStandard As ePDMGatewayStandard2014.Standard, fcFieldConverter As ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2, ByVal fField As Gateway.TaskConfigData.ExportData,
                                              ByVal v_redmBomCells As Global.EPDM.Interop.epdm.EdmBomCell, ByVal v_rfRefData As Gateway.RefData, ByVal orefLink As Global.EPDM.Interop.epdm.IEdmReference9, ByVal v_aepdmBomItem As ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOMComponent, ByRef oformatVar As String, ByVal level As Integer) As String
        Try
            Dim stConfig As String
            If Not v_rfRefData Is Nothing Then
                stConfig = v_rfRefData.ConfigurationName
            ElseIf Not (orefLink Is Nothing) Then
                stConfig = orefLink.RefConfiguration
            End If

            Dim stResult As String = ""
            ' Quantity comes from the reference data first, then the reference link, then the
            ' component's own _iQuantity, so a call with neither reference uses the stored
            ' quantity.
            If fField.EPDMVar = "RefCount" Then
                If Not v_rfRefData Is Nothing Then
                    stResult = v_rfRefData.RefCount
                ElseIf Not orefLink Is Nothing Then
                    stResult = orefLink.RefCount
                Else
                    stResult = v_aepdmBomItem._iQuantity
                End If
                oformatVar = "number"
            ElseIf fField.EPDMVar = "|I#filename|" Then
                ' The BOM's own vault file takes precedence over the reference link's name, and
                ' with neither the name is empty.
                If Not v_aepdmBomItem._Bom.Epdmfile Is Nothing Then
                    stResult = v_aepdmBomItem._Bom.Epdmfile.Name
                ElseIf orefLink IsNot Nothing Then
                    stResult = orefLink.Name
                Else
                    stResult = ""
                End If
                oformatVar = "char"
            ElseIf fField.EPDMVar.StartsWith("|H#") Then
                If SharedFunction.FieldHeader IsNot Nothing Then
                    ' Strips the three-character prefix and every pipe, so |H#Description| becomes
                    ' Description, which is then looked up in FieldHeader at index 0.
                    Dim FieldName = fField.EPDMVar.Substring(3).Replace("|", "")
                    stResult = SharedFunction.FieldHeader.getFieldValue(FieldName, 0)
                    oformatVar = "char"
                Else
                    stResult = ""
                    oformatVar = "char"
                End If
            ElseIf fField.EPDMVar = "|I#Level|" Then
                ' The depth passed by the caller is converted to text, so level 2 gives "2".
                stResult = level
                oformatVar = "number"
            ElseIf fField.EPDMVar.Contains("|") Then
                ' Each |name| token in the template is replaced by the converter's evaluator, and
                ' text outside the pipes is kept. Example: |Number|-|Revision| yields the two
                ' resolved values joined by the literal dash. A lone pipe without a partner stays
                ' as it is.
                stResult = System.Text.RegularExpressions.Regex.Replace(fField.EPDMVar, "[|]{1}([^|]*)[|]{1}", New System.Text.RegularExpressions.MatchEvaluator(AddressOf fcFieldConverter.matchEvaluatorFunction))
                oformatVar = "char"
            ElseIf fcFieldConverter IsNot Nothing Then
                ' With a converter present, the BOM cell is never read, even when one is passed.
                stResult = fcFieldConverter.getFieldValue(fField.EPDMVar, fField.EPDMVarID)
                oformatVar = fField.ePDMVarType
            Else
                Dim vValue As Object = Nothing
                Dim vValue1 As Object = Nothing
                Dim vValue2 As String = String.Empty
                Dim vValue3 As Boolean = True

                ' This is set before the early return, so the caller receives the configured
                ' format even when no cell is available.
                oformatVar = fField.ePDMVarType
                If v_redmBomCells Is Nothing Then
                    Return ""
                End If

                ' EPDMVarID selects the column, and only the first out value is used. A Nothing
                ' there logs msg159 with the variable and the cell path, and the result is empty
                ' text.
                v_redmBomCells.GetVar(fField.EPDMVarID, Global.EPDM.Interop.epdm.EdmBomColumnType.EdmBomCol_Variable, vValue, vValue1, vValue2, vValue3)
                If Not vValue Is Nothing Then
                    stResult = vValue.ToString()
                Else
                    ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg159", fField.EPDMVar, v_redmBomCells.GetPathName(), "", "", "", ""))
                    stResult = ""
                End If
            End If

            Return stResult
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in GetValueAttributComponent")
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Fills the BOM-level and component-level lists of a BOM header from the vault file behind
    ''' v_aepdmBom, taking values from v_aepdmBom.FileConverter. Each pair of lists is filled only
    ''' while it is still empty, so a second call keeps the existing entries and adds no duplicates.
    ''' v_sQuantity supplies every RefCount value.
    ''' </summary>
    Shared Sub ExtractBomHeaderInformation(ePDMGatewayStandard As ePDMGatewayStandard2014.Standard, _rtcmTaskConfigMng As Gateway.TaskConfigurationManagement(Of Gateway.TaskConfigData), ByRef v_aepdmBom As ePDMGatewayStandard2014.Talsaro.EPDM.Library.BOM, ByVal v_sbFirstLevel As Boolean, v_sQuantity As String, Optional blMigration As Boolean = False)
        Try

            ' Epdmfile's Name decides by file type which variables apply. Errors from reading it
            ' are logged and end the fill.
            Dim RiedmCurrentFile As Global.EPDM.Interop.epdm.IEdmFile5 = v_aepdmBom.Epdmfile
            Dim RiedmCurrentFolder As Global.EPDM.Interop.epdm.IEdmFolder5 = v_aepdmBom.EpdmParentFolder

            'Ajouter toute les colone du header
            If v_aepdmBom.biBomHeader IsNot Nothing AndAlso v_aepdmBom.biBomHeader.glProperties.Count = 0 Then
                For Each oExportData As Gateway.TaskConfigData.ExportData In SharedFunction.GetExportByClass(ePDMGatewayStandard, _rtcmTaskConfigMng, False, _rtcmTaskConfigMng.Configuration.HeaderBomVariables,
                                                                                                              v_aepdmBom.FileConverter, v_aepdmBom.ClassName)
                    Dim stValue As String
                    ' The format defaults to "char", and the |H# branch keeps that default even
                    ' when FieldHeader is Nothing.
                    Dim stFormatV As String = "char"
                    If ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.EPDMGetExtension(RiedmCurrentFile.Name).ToUpper.Contains(oExportData.FileType.ToUpper) OrElse
                    ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.IndentifyWildcard(oExportData.FileType) Then
                        If oExportData.EPDMVar = "RefCount" Then
                            ' At the header, RefCount is the quantity text given by the caller,
                            ' not a value read from the vault.
                            stValue = v_sQuantity
                            stFormatV = "number"
                        ElseIf (oExportData.EPDMVar.StartsWith("|H#")) Then
                            If SharedFunction.FieldHeader IsNot Nothing Then
                                Dim FieldName = oExportData.EPDMVar.Substring(3).Replace("|", "")
                                stValue = SharedFunction.FieldHeader.getFieldValue(FieldName, 0)
                                stFormatV = "char"
                            Else
                                stValue = ""
                            End If
                        ElseIf oExportData.EPDMVar = "|I#Level|" Then
                            ' At the header the level is always 0, the top of the tree.
                            stValue = 0
                            stFormatV = "number"
                        ElseIf oExportData.EPDMVar.Contains("|") Then
                            stFormatV = "char"
                            stValue = System.Text.RegularExpressions.Regex.Replace(oExportData.EPDMVar, "[|]{1}([^|]*)[|]{1}", New System.Text.RegularExpressions.MatchEvaluator(AddressOf v_aepdmBom.FileConverter.matchEvaluatorFunction))
                        Else
                            stValue = v_aepdmBom.FileConverter.getFieldValue(oExportData.EPDMVar, oExportData.EPDMVarID)
                            stFormatV = oExportData.ePDMVarType
                        End If
                        Dim oAttribut As New ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut(oExportData.ERPField, stValue, stFormatV)
                        v_aepdmBom.biBomHeader.glListPropertiesBOM.Add(oAttribut)
                        v_aepdmBom.biBomHeader.glProperties.Add(oAttribut)
                    End If
                Next
            End If

            ' The component-side variables of the header row have no |H# branch. An |H#name|
            ' variable here therefore goes through the pipe-template branch and the converter's
            ' evaluator instead of FieldHeader.
            If v_aepdmBom.biBomHeader IsNot Nothing AndAlso v_aepdmBom.biBomHeader.glCompProperties.Count = 0 Then
                For Each oExportData As Gateway.TaskConfigData.ExportData In SharedFunction.GetExportByClass(ePDMGatewayStandard, _rtcmTaskConfigMng, False, _rtcmTaskConfigMng.Configuration.ComponentBomVariables,
                                                                                                              v_aepdmBom.FileConverter, v_aepdmBom.ClassName)
                    If ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.EPDMGetExtension(RiedmCurrentFile.Name).ToUpper.Contains(oExportData.FileType.ToUpper) OrElse ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.IndentifyWildcard(oExportData.FileType) Then
                        Dim stValue As String
                        Dim stFormatV As String
                        If oExportData.EPDMVar = "RefCount" Then
                            stValue = v_sQuantity
                        ElseIf oExportData.EPDMVar = "|I#Level|" Then
                            stValue = 0
                            stFormatV = "number"
                        ElseIf oExportData.EPDMVar.Contains("|") Then
                            stValue = System.Text.RegularExpressions.Regex.Replace(oExportData.EPDMVar, "[|]{1}([^|]*)[|]{1}", New System.Text.RegularExpressions.MatchEvaluator(AddressOf v_aepdmBom.FileConverter.matchEvaluatorFunction))
                        Else
                            stValue = v_aepdmBom.FileConverter.getFieldValue(oExportData.EPDMVar, oExportData.EPDMVarID)
                        End If
                        ' The configured type overrides every format set above, so |I#Level| is
                        ' not forced to "number" in this list as it is for header variables.
                        stFormatV = oExportData.ePDMVarType
                        Dim oAttribut As New ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut(oExportData.ERPField, stValue, stFormatV)
                        v_aepdmBom.biBomHeader.glListPropertiesCOMP.Add(oAttribut)
                        v_aepdmBom.biBomHeader.glCompProperties.Add(oAttribut)
                    End If
                Next
            End If

        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in ExtractBomHeaderInformation")
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)

        End Try
    End Sub

    ''' <summary>
    ''' Classifies the file for the BOM export as OUI, NON, FANTOME or UNITAIRE, or returns -1 when
    ''' no classification applies or an error occurs. With the export filter off, every file is OUI.
    ''' With a non-empty condition list, the first condition in list order whose file type and value
    ''' both match decides. Otherwise the single variable named by NomExportConditionVar is read,
    ''' and its text must be one of the four keywords.
    ''' </summary>
    Friend Shared Function GetTypeArticleExtract(ePDMGatewayStandard As ePDMGatewayStandard2014.Standard, _rtcmTaskConfigMng As Gateway.TaskConfigurationManagement(Of Gateway.TaskConfigData), fcFieldConverter As ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2, ByVal riedmCurrentFile As Global.EPDM.Interop.epdm.IEdmFile5) As BOM_TYPE
        Dim varEPDMArticle As Boolean = False
        Try
            If _rtcmTaskConfigMng.Configuration.UseExportFilter = False Then
                Return BOM_TYPE.eArticle_OUI
            Else
                If _rtcmTaskConfigMng.Configuration.ListExportConditions IsNot Nothing Then
                    If _rtcmTaskConfigMng.Configuration.ListExportConditions.Count <> 0 Then
                        ' varEPDMArticle records whether any condition defines ARTICLE_OUI,
                        ' whatever its file type. If no condition matches, a list without such a
                        ' condition makes the file OUI, while a list with one returns -1. Example:
                        ' only ARTICLE_NON conditions, none matching, gives OUI; ARTICLE_OUI and
                        ' ARTICLE_NON conditions, none matching, give -1.
                        For Each oExportData As Gateway.TaskConfigData.ExportData In _rtcmTaskConfigMng.Configuration.ListExportConditions
                            Dim stFileType As String = oExportData.FileType
                            ' ERPField holds the condition as pipe-separated text. Element 0 is
                            ' the vault variable and element 2 is the expected value, which may
                            ' contain wildcards. Without the second '|' the expected value is empty.
                            Dim stSplitVariablesBoM() As String = oExportData.ERPField.Split("|")
                            ' Example: ERPField Type|=|Std* gives the variable Type and the
                            ' expected value Std*. The middle element is not read.
                            Dim stVariable As String = stSplitVariablesBoM(0)
                            Dim stValue As String
                            If stSplitVariablesBoM.Length > 2 Then
                                stValue = stSplitVariablesBoM(2)
                            Else
                                stValue = ""
                            End If

                            Dim stDefOfVariable = oExportData.EPDMVar
                            If stDefOfVariable = "ARTICLE_OUI" Then varEPDMArticle = True
                            If ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.EPDMGetExtension(riedmCurrentFile.Name).ToUpper.Contains(stFileType.ToUpper) OrElse ePDMGatewayStandard2014.Talsaro.EPDM.Library.Tools.IndentifyWildcard(stFileType) Then
                                Dim stCurrentValue As String
                                ' The variable is read at index 0 and trimmed, and so is the
                                ' expected value, so surrounding spaces never affect the match.
                                stCurrentValue = fcFieldConverter.getFieldValue(stVariable, 0).Trim()
                                If ePDMGatewayStandard.mcStrings.CheckEgalityWithJoker(stCurrentValue, stValue.Trim(), False) Then
                                    Select Case stDefOfVariable

                                        Case "ARTICLE_OUI"
                                            Return BOM_TYPE.eArticle_OUI
                                        Case "ARTICLE_NON"
                                            Return BOM_TYPE.eArticle_NON
                                        Case "ARTICLE_FANTOME"
                                            Return BOM_TYPE.eArticle_FANTOME
                                        Case "ARTICLE_UNITAIRE"
                                            Return BOM_TYPE.eArticle_UNITAIRE
                                    End Select
                                End If
                            End If
                        Next

                        If Not varEPDMArticle Then
                            Return BOM_TYPE.eArticle_OUI
                        End If
                        Return -1
                    End If
                End If
            End If

            ' Reached only with the filter on and no conditions listed. An empty variable name
            ' then means OUI.
            If _rtcmTaskConfigMng.Configuration.NomExportConditionVar <> "" Then
                Select Case fcFieldConverter.getFieldValue(_rtcmTaskConfigMng.Configuration.NomExportConditionVar, 0)

                    Case "ARTICLE_OUI"
                        Return BOM_TYPE.eArticle_OUI
                    Case "ARTICLE_NON"
                        Return BOM_TYPE.eArticle_NON
                    Case "ARTICLE_FANTOME"
                        Return BOM_TYPE.eArticle_FANTOME
                    Case "ARTICLE_UNITAIRE"
                        Return BOM_TYPE.eArticle_UNITAIRE
                    Case Else
                        ' An unrecognised keyword is logged as msg165 with the variable name and
                        ' its current value.
                        ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg165", _rtcmTaskConfigMng.Configuration.NomExportConditionVar, fcFieldConverter.getFieldValue(_rtcmTaskConfigMng.Configuration.NomExportConditionVar, 0), "", "", "", ""))
                        Return -1

                End Select
            Else
                Return BOM_TYPE.eArticle_OUI
            End If
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in GetTypeArticleExtract")
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return -1
        Finally
            ' Runs after every Return above, including the -1 and error results. When PartOnly is
            ' set, an assembly (.sldasm, any case) becomes FANTOME unless it was already UNITAIRE,
            ' by reading and overwriting the value already chosen through the function name.
            If _rtcmTaskConfigMng.Configuration.PartOnly AndAlso Path.GetExtension(riedmCurrentFile.Name).ToLower = ".sldasm" _
            AndAlso GetTypeArticleExtract <> BOM_TYPE.eArticle_UNITAIRE Then
                GetTypeArticleExtract = BOM_TYPE.eArticle_FANTOME
            End If
        End Try
    End Function

    ''' <summary>
    ''' Selects the export variables that apply to the current document's class, with oFolder
    ''' choosing between the folder class rules and the article class rules. With classes enabled,
    ''' only entries whose ClassArticle equals the computed class are kept, and that class is
    ''' written to stClass. With classes disabled, only unclassified entries ("", "*" or Nothing)
    ''' are kept and stClass is left untouched. Returns Nothing on error.
    ''' </summary>
    Shared Function GetExportByClass(ePDMGatewayStandard As ePDMGatewayStandard2014.Standard, _rtcmTaskConfigMng As Gateway.TaskConfigurationManagement(Of Gateway.TaskConfigData),
                                     oFolder As Boolean, AllExportData As List(Of Gateway.TaskConfigData.ExportData), v_fcFieldConverter As ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2, ByRef stClass As String) As List(Of Gateway.TaskConfigData.ExportData)
        Try
            If oFolder = True Then
                If _rtcmTaskConfigMng.Configuration.UseClassFolder = True Then

                    ' Matching is exact, so entries marked "*" are not added to a named class.
                    ' They are returned only when GetClassName itself yields "*".
                    Dim stClassCAD As String = GetClassName(ePDMGatewayStandard, _rtcmTaskConfigMng.Configuration.ListClasseFolder, v_fcFieldConverter)
                    stClass = stClassCAD
                    Return AllExportData.FindAll(
                        Function(ByVal m1 As Gateway.TaskConfigData.ExportData)
                            Return m1.ClassArticle = stClassCAD
                        End Function)
                Else
                    Return AllExportData.FindAll(Function(ByVal m1 As Gateway.TaskConfigData.ExportData)
                                                     Return m1.ClassArticle = "" Or m1.ClassArticle = "*" Or m1.ClassArticle Is Nothing
                                                 End Function)
                End If
            Else
                If _rtcmTaskConfigMng.Configuration.UseClassArticle = True Then
                    Dim stClassCAD As String = GetClassName(ePDMGatewayStandard, _rtcmTaskConfigMng.Configuration.ListClasseArticle, v_fcFieldConverter)
                    stClass = stClassCAD
                    Return AllExportData.FindAll(
                        Function(ByVal m1 As Gateway.TaskConfigData.ExportData)
                            Return m1.ClassArticle = stClassCAD
                        End Function)
                Else
                    Return AllExportData.FindAll(Function(ByVal m1 As Gateway.TaskConfigData.ExportData)
                                                     Return m1.ClassArticle = "" Or m1.ClassArticle = "*" Or m1.ClassArticle Is Nothing
                                                 End Function)
                End If
            End If

        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in GetExportArticleByClass")
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds the folder's attribute list from the folder variables of its class and then replaces
    ''' ofolder.Properties with it. ofolder.ClassName receives stClassArticle after the call. That
    ''' is the computed folder class when class folders are enabled, or otherwise the value passed
    ''' in, which is empty by default. On any error it logs and returns False, and Properties is
    ''' left as it was.
    ''' </summary>
    Shared Function GetExtractFolder(ePDMGatewayStandard As ePDMGatewayStandard2014.Standard, _rtcmTaskConfigMng As Gateway.TaskConfigurationManagement(Of Gateway.TaskConfigData), ByRef ofolder As ePDMGatewayStandard2014.Talsaro.EPDM.Library.Folder, Optional ByRef stClassArticle As String = "") As Boolean
        Try
            Dim folderProperties As New List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut)
            Dim extractInfo As List(Of Gateway.TaskConfigData.ExportData) = GetExportByClass(ePDMGatewayStandard, _rtcmTaskConfigMng, True, _rtcmTaskConfigMng.Configuration.FolderVariables, ofolder.ofolderConverter, stClassArticle)
            ofolder.ClassName = stClassArticle

            For Each item In extractInfo
                Dim stValue As String
                ' Values with pipes are templates resolved token by token, as in
                ' GetValueAttributComponent. Plain names are read directly with EPDMVarID.
                If (item.EPDMVar.Contains("|")) Then
                    stValue = System.Text.RegularExpressions.Regex.Replace(item.EPDMVar, "[|]{1}([^|]*)[|]{1}", New System.Text.RegularExpressions.MatchEvaluator(AddressOf ofolder.ofolderConverter.matchEvaluatorFunction))
                Else
                    stValue = ofolder.ofolderConverter.getFieldValue(item.EPDMVar, item.EPDMVarID)
                End If
                Dim stformatV As String = item.ePDMVarType
                Dim oAttribut As New ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut(item.ERPField, stValue, stformatV)
                folderProperties.Add(oAttribut)
            Next

            ofolder.Properties = folderProperties
            Return True
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in ExtractArticle")
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns through ssconfig the first configuration name that matches the semicolon-separated
    ''' patterns of ExportedConfiguration. The outer loop runs over patterns, so pattern order
    ''' decides: with patterns Default;* and names @, A, Default, the result is Default. When
    ''' nothing matches, ssconfig keeps its value. An error is logged and then rethrown as a new
    ''' exception carrying the translated msg123 text.
    ''' </summary>
    Public Shared Function IsConfigToExport(ListNameConfigFile As List(Of String), ePDMGatewayStandard As ePDMGatewayStandard2014.Standard, _rtcmTaskConfigMng As Gateway.TaskConfigurationManagement(Of Gateway.TaskConfigData), ByRef ssconfig As String) As Boolean
        Try
            If _rtcmTaskConfigMng.Configuration.ExportedConfiguration Is Nothing Then Return False

            For Each stPattern In _rtcmTaskConfigMng.Configuration.ExportedConfiguration.Split(";")
                For Each stNameConfigFile In ListNameConfigFile
                    If ePDMGatewayStandard.mcStrings.CheckEgalityWithJoker(stNameConfigFile, stPattern, False) Then
                        ' The name @ never matches through the bare * pattern, so it is chosen
                        ' only when some other pattern matches it.
                        If (stPattern = "*" AndAlso stNameConfigFile = "@") Then
                        Else
                            ssconfig = stNameConfigFile
                            Return True
                        End If
                    End If
                Next
            Next

            Return False
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in IsConfigtoExport : " & ex.Message)
            Throw New Exception(ePDMGatewayStandard.mcmyCAD.Traduction2("msg123", "", "", "", "", "", ""))
        End Try
    End Function

    ''' <summary>
    ''' Maps each of the sixteen archive table slots, named 0 to 9 and a to f, to the value
    ''' ArchiveTable followed by the slot, read under the vault's ArchiveServer key in
    ''' HKEY_LOCAL_MACHINE with read rights only. When the vault key is absent, each slot gets the
    ''' text ArchivePath\ followed by the slot. Any exception yields an empty dictionary instead.
    ''' </summary>
    Public Shared Function RetrieveVaultDataFromRegistry(ByVal _riedmVault As Global.EPDM.Interop.epdm.IEdmVault8) As Dictionary(Of String, String)
        Try
            Dim localVault As String = _riedmVault.Name

            ' <HKEY_LOCAL_MACHINE\SOFTWARE\SolidWorks\Applications\PDMWorks Enterprise\ArchiveServer\Vaults>
            '	<HKEY_LOCAL_MACHINE\SOFTWARE\SolidWorks\Applications\PDMWorks Enterprise\ArchiveServer\Vaults\vault1>
            '		<HKEY_LOCAL_MACHINE\SOFTWARE\SolidWorks\Applications\PDMWorks Enterprise\ArchiveServer\Vaults\vault1\ArchiveTable>

            'retrieve data from the registry (high architecture cache)
            'if the vault key does not exist, a default value is assigned to the dictionary
            Dim result As New Dictionary(Of String, String)()
            Dim archivesListing As String() = New String() { _
                "0", _
                "1", _
                "2", _
                "3", _
                "4", _
                "5", _
                "6", _
                "7", _
                "8", _
                "9", _
                "a", _
                "b", _
                "c", _
                "d", _
                "e", _
                "f"}

            ' The key path joins the fixed ArchiveServer\Vaults prefix with the vault's Name, so
            ' the key is found only when the registry entry carries exactly that name.
            Using archiveTableKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\SolidWorks\Applications\PDMWorks Enterprise\ArchiveServer\Vaults\" & localVault, Microsoft.Win32.RegistryKeyPermissionCheck.ReadSubTree, System.Security.AccessControl.RegistryRights.EnumerateSubKeys Or System.Security.AccessControl.RegistryRights.QueryValues)
            If archiveTableKey IsNot Nothing Then
                Using archiveTable As Microsoft.Win32.RegistryKey = archiveTableKey.OpenSubKey("ArchiveTable", Microsoft.Win32.RegistryKeyPermissionCheck.ReadSubTree, System.Security.AccessControl.RegistryRights.EnumerateSubKeys Or System.Security.AccessControl.RegistryRights.QueryValues)

                For Each archive As String In archivesListing
                    ' Each slot is read as one value. The dictionary indexer adds or overwrites
                    ' without throwing, so every slot gets an entry.
                    result(archive) = CStr(archiveTable.GetValue("ArchiveTable" & archive))
                Next
                End Using
            Else
                For Each archive As String In archivesListing
                    result(archive) = "ArchivePath\" & archive
                Next
            End If
            End Using


            Return result
        Catch ex As Exception
            Return New Dictionary(Of String, String)()
        End Try
    End Function

    'Récupère tout ce qui concerne le pdf. Le nom du fichier PDF, le dossier de sauvegarde du fichier et la liste des variables qui doivent être exportées en pdf
    Public Shared Function GetOptionPDF(_rtcmTaskConfigMng As Gateway.TaskConfigurationManagement(Of Gateway.TaskConfigData)) As ePDMGatewayStandard2014.Talsaro.EPDM.Library.PDFInfo
        Try
            Dim ListVariablePDF As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut) = GetListVariablePDF(_rtcmTaskConfigMng)

            ' Each export folder is passed as empty text unless its own InFolder flag is set,
            ' while PDFFolder and PDFExport3D_PPDFFolder are passed through unchanged.
            Dim stPDFfolder As String
            If _rtcmTaskConfigMng.Configuration.PDFExportInFolder Then
                stPDFfolder = _rtcmTaskConfigMng.Configuration.PDFFolderExport
            Else
                stPDFfolder = ""
            End If
            Dim stPDF3DFolder As String
            If _rtcmTaskConfigMng.Configuration.PDFExport3D_PDFExportInFolder Then
                stPDF3DFolder = _rtcmTaskConfigMng.Configuration.PDFExport3D_PDFFolderExport
            Else
                stPDF3DFolder = ""
            End If

            Return New ePDMGatewayStandard2014.Talsaro.EPDM.Library.PDFInfo(_rtcmTaskConfigMng.Configuration.PDFName, _rtcmTaskConfigMng.Configuration.PDFFolder, _rtcmTaskConfigMng.Configuration.PDFExport3D_PPDFName,
                                                    _rtcmTaskConfigMng.Configuration.PDFExport3D_PPDFFolder, ListVariablePDF, _rtcmTaskConfigMng.Configuration.PDFExportInfoInFile, _rtcmTaskConfigMng.Configuration.PDFExport3D_PDFExportInfoInFile,
                                                    stPDFfolder, stPDF3DFolder, _rtcmTaskConfigMng.Configuration.PDFCheckConfig, _rtcmTaskConfigMng.Configuration.PDFSeparateSheet)
        Catch ex As Exception
            ' Any exception gives Nothing instead of a PDFInfo, so callers receive no partial
            ' result.
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Copies each configured PDF variable into an Attribut built from ERPField, EPDMVar and
    ''' FileType, keeping the variable name unresolved in the value slot. No PDFVariables gives an
    ''' empty list, and an exception gives Nothing.
    ''' </summary>
    Private Shared Function GetListVariablePDF(_rtcmTaskConfigMng As Gateway.TaskConfigurationManagement(Of Gateway.TaskConfigData)) As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut)
        Dim oAttribut As ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut
        Dim finaloListPart As New List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut)
        Try
            If Not (_rtcmTaskConfigMng.Configuration.PDFVariables Is Nothing) Then
                For Each item In _rtcmTaskConfigMng.Configuration.PDFVariables
                    oAttribut = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut(item.ERPField, item.EPDMVar, item.FileType)
                    finaloListPart.Add(oAttribut)
                    oAttribut = Nothing
                Next
            End If

            Return finaloListPart
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Class
