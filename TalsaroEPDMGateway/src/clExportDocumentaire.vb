' Exports vault files either to a Windows folder or to a remote document space reached through
' ClVdoc, with every choice driven by the options in rtcmTaskConfigMng. The constructor reads the
' list and date variable names and, in document-space mode, connects and fixes RightLevel.
' AnalyseExportFiles must run before ExportFiles: it leaves the destination in SelectFolderID, and
' for automatic routing it also leaves the per-file routing string and stAutoNotify, which
' ExportFiles parses back file by file. ExportFilesSync is the folder-sync route; it copies each
' file under a relative directory and writes product data into numbered XML files of at most 100
' products. Names and paths come from templates whose |...| tokens are expanded through
' FieldConverter2.matchEvaluatorFunction, and fields such as xmlMan, cGenerate, lstTempPDF,
' blShowMsgReplace, dtCardPDM and intNbXML carry state from one call to the next.
Option Strict Off
Imports EPDM.Interop.epdm
Imports ePDMGatewayStandard2014.Standard
Imports ePDMGatewayStandard2014.Talsaro.Library
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library
Imports Talsaro.EPDM.Gateway.Addins_ePDMGateway
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Data.OleDb
Imports System.Xml
Imports System.TimeZoneInfo


Friend Class clExportDocumentaire

    ''' <summary>
    ''' Vault used to resolve files, folders and variables by ID; Dispose sets it to Nothing, so
    ''' nothing that touches the vault may run afterwards.
    ''' </summary>
    Private rdVault As IEdmVault10
    Private myStandard As ePDMGatewayStandard2014.Standard
    ''' <summary>
    ''' Created only by the constructor when TaskExportDoc_Exportvdoc is on; in Windows mode it
    ''' stays Nothing, so every document-space call depends on that option.
    ''' </summary>
    Private ovdocClass As ClVdoc
    ''' <summary>
    ''' XML document being built. CreateXMLInfo and CreateXMLInfoSync create it on their first
    ''' product; ExportAttributOne and the 100-product flush in CreateXMLInfoSync reset it to
    ''' Nothing, and ApplyXSLAndCopyFile uses it to run the XSLT.
    ''' </summary>
    Private xmlMan As ePDMGatewayStandard2014.Talsaro.Library.XmlManagement

    ''' <summary>
    ''' PDF generator built at the start of ExportFiles and ExportFilesSync and released at their
    ''' end; GetFinallyPathToSend needs it whenever a PDF option applies.
    ''' </summary>
    Private cGenerate As GeneratePDF
    ''' <summary>
    ''' New random temp path for each run; GetFinallyPathToSend writes the PDFs there and
    ''' ExportFiles deletes the folder when it finishes.
    ''' </summary>
    Private stTempFolderPDF As String
    ''' <summary>
    ''' Paths of every PDF that GetFinallyPathToSend generates, so that ClearTemporaryPDF can delete
    ''' them once the export is over.
    ''' </summary>
    Private lstTempPDF As List(Of String) = New List(Of String)

    ''' <summary>
    ''' Cache of card variables, keyed by card ID, filled by GetAllVarCardFile so that each card is
    ''' read from the vault only once per instance.
    ''' </summary>
    Private dtCardPDM As Dictionary(Of Integer, List(Of TaskConfigData.ExportData))
    Private rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData)

    ''' <summary>
    ''' Its meaning depends on the mode: a Windows folder path; a folder ID picked in the
    ''' document-space dialog; or, with automatic routing, "|"-separated entries of
    ''' "fileID;folderID;comment" built by CheckAutoFolder and parsed in ExportFiles. In the sync
    ''' route it holds each file's relative subfolder, which is written to the XML "path" attribute.
    ''' </summary>
    Public Property SelectFolderID As String
    ''' <summary>
    ''' IDs of the documents created in the document space during ExportFiles; they go into a single
    ''' notification when stMailList is not empty.
    ''' </summary>
    Private lstFileNotify As List(Of String)
    ''' <summary>
    ''' Mail list, language, message and subject come from the dialog; on the automatic route
    ''' AnalyseExportFiles sets all four to "".
    ''' </summary>
    Public Property stMailList As String
    Public Property stLanguage As String
    Public Property stMessage As String
    Public Property stSubject As String
    ''' <summary>
    ''' "|"-separated records of six "§"-separated fields,
    ''' parentID§folderID§mail§message§language§subject, built by CheckAutoFolder and parsed into
    ''' Notifyinfo objects by ExportFiles.
    ''' </summary>
    Public Property stAutoNotify As String

    ''' <summary>
    ''' Names taken from TaskExportDoc_VarList when the list option is on; they are passed to
    ''' AddDocument together with TaskExportDoc_SeparatorList.
    ''' </summary>
    Private lstCollectionName As List(Of String)

    ''' <summary>
    ''' Names of attributes that ExportDocumentationDoc sends as ISO UTC dates rather than as
    ''' strings, filled only when the date option is on.
    ''' </summary>
    Private lstDateName As List(Of String)
    ''' <summary>
    ''' Suffix counter for the sync XML files, formatted "#000" (0 gives "000", 12 gives "012"); it
    ''' is never reset, so a second sync run on the same instance continues the numbering.
    ''' </summary>
    Private intNbXML As Integer = 0

    ''' <summary>
    ''' Ensures the replace question is asked at most once per instance. After the first answer,
    ''' later conflicts either follow the accepted replacement or fail without another dialog.
    ''' </summary>
    Private blShowMsgReplace As Boolean = False

    ''' <summary>
    ''' Tree level whose folder defines rights and notification groups in
    ''' CalculFinallyPathOnTechCenter; it also bounds the tree loading calls.
    ''' </summary>
    Private RightLevel As Integer
    ''' <summary>
    ''' Read once at construction and handed to every FieldConverter2, so every expansion made by
    ''' this instance sees the same date.
    ''' </summary>
    Private dtForceDate As Date = Date.Now

    ''' <summary>
    ''' Groups every destination folder that shares one parent at RightLevel, together with that
    ''' parent's notification settings. CalculFinallyPathOnTechCenter fills the list and
    ''' CheckAutoFolder flattens it into stAutoNotify.
    ''' </summary>
    Public Class FolderNotify
        Public Property IDFolderParent As String
        Public Property IDFolder As List(Of String)

        Public Property mail As String
        Public Property MessageNotify As String
        Public Property SubjectNotify As String
        Public Property Language As String

        ''' <summary>
        ''' IDFolder is created here so that callers can Add to it without a null check.
        ''' </summary>
        Public Sub New()
            IDFolder = New List(Of String)
        End Sub
    End Class

    ''' <summary>
    ''' One parsed "fileID;folderID;comment" entry of the automatic routing string; ExportFiles
    ''' looks entries up by file ID.
    ''' </summary>
    Public Class FileToFolderVdoc
        Public Property idFile As Integer
        Public Property idFolder As String
        Public Property comment As String
    End Class

    ''' <summary>
    ''' Needs _options with a loaded Configuration. In document-space mode an empty URI or name
    ''' shows an error and throws, and any ClVdoc connection failure is rethrown with its message,
    ''' so no instance is ever left half connected.
    ''' </summary>
    Public Sub New(ByVal _rdVault As IEdmVault10, ByVal _myStandard As ePDMGatewayStandard2014.Standard, ByVal _options As TaskConfigurationManagement(Of TaskConfigData))
        rdVault = _rdVault
        myStandard = _myStandard
        rtcmTaskConfigMng = _options
        lstFileNotify = New List(Of String)
        lstCollectionName = New List(Of String)
        lstDateName = New List(Of String)
        dtCardPDM = New Dictionary(Of Integer, List(Of TaskConfigData.ExportData))

        ' Split on ";" keeps empty pieces, so "a;b;" adds "a", "b" and "".
        If rtcmTaskConfigMng.Configuration.TaskExportDoc_CheckListTechCenter Then lstCollectionName.AddRange(rtcmTaskConfigMng.Configuration.TaskExportDoc_VarList.Split(";"))
        If rtcmTaskConfigMng.Configuration.TaskExportDoc_CheckDateTechCenter Then lstDateName.AddRange(rtcmTaskConfigMng.Configuration.TaskExportDoc_VarDate.Split(";"))


        If rtcmTaskConfigMng.Configuration.TaskExportDoc_Exportvdoc Then
            ' Or evaluates both sides; either value missing is enough to stop the construction.
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocURI = "" Or rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocName = "" Then
                MessageBox.Show(myStandard.mcmyCAD.Traduction2("msg230", "", "", "", "", "", ""), "PDM Gateway", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Throw New Exception(myStandard.mcmyCAD.Traduction2("msg230", "", "", "", "", "", ""))
            End If
            Try
                ovdocClass = New ClVdoc(rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocURI, rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocName, rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocPassWord, myStandard, Convert.ToInt32(rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocTimeOut))
                ' Val reads the leading number of the version text: "9.2" gives 9.2, so the rights
                ' level is asked from the server, while "8" uses the configured
                ' TaskExportDoc_VdocLevelRights.
                If Val(ovdocClass.MajorVersion) >= 9 Then
                    RightLevel = ovdocClass.GetRightLevel
                Else
                    RightLevel = rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocLevelRights
                End If
            Catch ex As Exception
                Throw New Exception(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Only clears the three references and forces a collection; ovdocClass, xmlMan and cGenerate
    ''' are left as they are.
    ''' </summary>
    Public Sub Dispose()
        rdVault = Nothing
        myStandard = Nothing
        rtcmTaskConfigMng = Nothing
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Picks the destination before any export and returns True if the export may go on. Select
    ''' Case True runs the first enabled mode, so Windows mode wins when both flags are set, and
    ''' with neither flag the code reaches Return False. The list must not be empty, because element
    ''' 0 is read; an empty list throws into the outer Catch and the method returns False.
    ''' </summary>
    Public Function AnalyseExportFiles(ByVal lsFilesAndFolder As List(Of FileAndParent)) As Boolean
        Dim stPathFolder As String = rtcmTaskConfigMng.Configuration.TaskExportDoc_WindFolderPre
        Dim AllIDFolder As String = ""

        Try
            Select Case True
                Case rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportWindows
                    ' Sync mode needs no preparation here, because ExportFilesSync works out its
                    ' own folders.
                    If rtcmTaskConfigMng.Configuration.TaskExportDoc_WindSyncMode Then Return True

                    ' The template is expanded for the first file only, so the dialog starts on
                    ' one folder for the whole selection.
                    Dim ofieldConvert As New FieldConverter2(lsFilesAndFolder(0).EpdmFile, lsFilesAndFolder(0).ParentFolder, "", Nothing, myStandard, False, dtForceDate, -1, True)
                    ' The pattern matches each |token| (bars with no bar between them) and
                    ' replaces it with the evaluator's value; "D:\Out\|X|\Docs" has one match,
                    ' "|X|".
                    stPathFolder = RegularExpressions.Regex.Replace(rtcmTaskConfigMng.Configuration.TaskExportDoc_WindFolderPre, "[|]{1}([^|]*)[|]{1}", New RegularExpressions.MatchEvaluator(AddressOf ofieldConvert.matchEvaluatorFunction))

                    ' The folder is created before the dialog opens so that the dialog can start
                    ' on it.
                    myStandard.mcPdm.CheckAndCreateFolder(stPathFolder, rdVault)

                    If rtcmTaskConfigMng.Configuration.TaskExportDoc_WindShowDialogFolder Then
                        Dim fdialog As New FolderBrowserDialog
                        fdialog.SelectedPath = stPathFolder
                        fdialog.ShowNewFolderButton = True
                        If fdialog.ShowDialog = DialogResult.OK Then
                            ' The chosen path becomes the destination for every file; ExportFiles
                            ' does not recompute it while the dialog option is on.
                            SelectFolderID = fdialog.SelectedPath
                            Return True
                        Else
                            ' A cancelled dialog is logged and stops the export.
                            myStandard.myCAD_WriteInLog(myStandard.mcmyCAD.Traduction2("msg231", "", "", "", "", "", ""), False)
                            Return False
                        End If
                    Else
                        ' The first file's folder is only a starting value; ExportFiles recomputes
                        ' it for each file because the dialog option is off.
                        SelectFolderID = stPathFolder
                        Return True
                    End If

                Case rtcmTaskConfigMng.Configuration.TaskExportDoc_Exportvdoc
                    ' The folder state saved earlier under VdocSelectFolder is handed to loadData
                    ' below.
                    Dim stvDocStatefolder As String = myStandard.mcmyCAD.GetXMLSetting("ePDMGateway", "VdocSelectFolder", "", "", "", "")
                    Try
                        Dim swffExportvDocForm As New swffExportvDoc With {.CheckAccess = rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocActiveRights, .modelFolder = rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocModel, .CheckNotify = rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocActiveNotify, .levelToRights = RightLevel, .AllNotifyUsers = rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocNotifyAllAuto}
                        swffExportvDocForm.swftvInfo.Nodes.Clear()
                        ' With no configured start folder, the whole space is loaded under a root
                        ' node labelled with the URI; otherwise the tree is built from the
                        ' configured folder ID.
                        If rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocFolderPre = "" Then
                            Dim otvNode As TreeNode = swffExportvDocForm.swftvInfo.Nodes.Add(rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocURI)
                            ovdocClass.AddAllEspaceDocumentaire(otvNode, True, RightLevel)
                        Else
                            ovdocClass.AddEspaceDocumentaireByID(swffExportvDocForm.swftvInfo, rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocFolderPre, RightLevel)
                        End If

                        swffExportvDocForm.loadData(myStandard, stvDocStatefolder, ovdocClass, rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocDefaultModel)
                        ' Dialog route: the user picks one folder and the notification fields.
                        ' Automatic route: each file's folder is computed from
                        ' TaskExportDoc_PathDocSpace.
                        If rtcmTaskConfigMng.Configuration.TaskExportDoc_ShowDialogPath Then
                            'Display Dailog
                            If swffExportvDocForm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                                stMailList = swffExportvDocForm.MailNotify
                                stLanguage = swffExportvDocForm.LanguageNotify
                                stMessage = swffExportvDocForm.MessageNotify
                                stSubject = swffExportvDocForm.SubjectNotify
                                ' The folder comes from the form's ovdocClass, and the check below
                                ' also runs against the form's ovdocClass.
                                SelectFolderID = swffExportvDocForm.SelectFolderID
                                ' Old copies in the chosen folder are checked against the replace
                                ' rules before anything is sent; False stops the whole export.
                                If CheckExistingFile(SelectFolderID, lsFilesAndFolder, swffExportvDocForm.ovdocClass, rtcmTaskConfigMng.Configuration.TaskExportDoc_EraseFile) = False Then Return False
                                Return True
                            Else
                                myStandard.myCAD_WriteInLog(myStandard.mcmyCAD.Traduction2("msg231", "", "", "", "", "", ""), False)
                                Return False
                            End If
                        Else
                            ' The validation form gets one row per file from
                            ' CalculFinallyPathOnTechCenter, whether or not it is shown
                            ' afterwards.
                            Dim oValidationPath As New fmValidationPath
                            oValidationPath.loadData(myStandard)
                            ' SelectFolderID receives the per-file routing string and AllIDFolder
                            ' the notification records; the dialog fields are then cleared so
                            ' ExportFiles notifies per folder group.
                            SelectFolderID = CheckAutoFolder(swffExportvDocForm, lsFilesAndFolder, rtcmTaskConfigMng.Configuration.TaskExportDoc_CreateFolderAuto, rtcmTaskConfigMng.Configuration.TaskExportDoc_EraseFile, oValidationPath, AllIDFolder)
                            stAutoNotify = AllIDFolder
                            stMailList = ""
                            stLanguage = ""
                            stMessage = ""
                            stSubject = ""
                            ' An empty routing string (no file resolved, or CheckAutoFolder
                            ' failed) leaves the Select and ends at Return False.
                            If SelectFolderID <> "" Then
                                If rtcmTaskConfigMng.Configuration.TaskExportDoc_ShowConfirmForm Then
                                    ' The confirmation form lets the user stop after seeing the
                                    ' computed destinations.
                                    If oValidationPath.ShowDialog() = System.Windows.Forms.DialogResult.OK Then Return True
                                    Return False
                                Else
                                    Return True
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        ' Document-space errors are logged and shown to the user, and the method
                        ' then falls through to Return False.
                        myStandard.myCAD_WriteInLog("Error in rtcmTaskConfigMng.Configuration.TaskExportDoc_Exportvdoc", False)
                        myStandard.myCAD_WriteInLog(ex.Message, False)
                        MessageBox.Show(ex.Message, "PDM Gateway", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try

            End Select
            Return False
        Catch ex As Exception
            myStandard.myCAD_WriteInLog("Error in AnalyseExportFiles", False)
            myStandard.myCAD_WriteInLog(ex.Message, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the chosen folder's files once and applies the old-copy rules to every selected file
    ''' against that same list. Nothing or an empty list means there is nothing to replace. It
    ''' returns False as soon as an old copy may not be replaced.
    ''' </summary>
    Private Function CheckExistingFile(ByVal sturiFolder As String, ByRef lstFilesAndFolder As List(Of FileAndParent), ByVal ovdocClass As ClVdoc, ByRef blreplace As Boolean) As Boolean
        Dim ofileInfo As List(Of XmlNode) = ovdocClass.GetFilesByFolder(sturiFolder)
        If ofileInfo Is Nothing Then Return True
        If ofileInfo.Count = 0 Then Return True
        ' Every selected file is checked against the same listing, so the folder is read only
        ' once.
        For Each oFileF In lstFilesAndFolder
            ' blreplace is passed on by reference, so once the user accepts a replacement for one
            ' file, the later files in the loop replace without asking.
            If DeleteOldFileByOptions(ofileInfo, oFileF.EpdmFile, oFileF.ParentFolder, blreplace) = False Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Works out the name an exported copy of this file would have in the folder, then lets
    ''' DeleteOldFile apply the replace rules. Each later option overwrites fileName, in the order
    ''' rename, 2D PDF, 3D PDF, search by name. The steps mirror the naming in GetFinallyPathToSend
    ''' so that an old copy can be found by the name the new upload will have.
    ''' </summary>
    Private Function DeleteOldFileByOptions(ByVal ofile As List(Of XmlNode), ByVal riedmFile As IEdmFile5, ByVal riedmParentFolder As IEdmFolder5, ByRef blreplace As Boolean) As Boolean
        Dim stOldName As String = riedmFile.GetLocalPath(riedmParentFolder.ID)
        Dim fileName = Path.GetFileName(stOldName)

        Dim stExtension As String
        Dim noversionning As Boolean = False
        Dim ofieldConvert As New FieldConverter2(riedmFile, riedmParentFolder, "", Nothing, myStandard, False, dtForceDate, -1, True)
        ' Lowercased, so the extension tests below ignore case.
        stExtension = Path.GetExtension(stOldName).ToLower
        'Contournement du renommage de la doc 3D
        If rtcmTaskConfigMng.Configuration.TaskExportDoc_RenameFileNameWithExport Then
            ' In Visual Basic a string compared with Nothing is equal when it is Nothing or "", so
            ' an empty option falls back to the plain file-name token.
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_NamedRenameFileNameWithExport = Nothing Then
                fileName = "|I#filename|"
            Else
                fileName = rtcmTaskConfigMng.Configuration.TaskExportDoc_NamedRenameFileNameWithExport
            End If
            fileName = RegularExpressions.Regex.Replace(fileName, "[|]{1}([^|]*)[|]{1}", New RegularExpressions.MatchEvaluator(AddressOf ofieldConvert.matchEvaluatorFunction))
            ' The renamed base keeps the source extension, so the file is searched under that
            ' extension.
            fileName = fileName & stExtension
        End If

        If rtcmTaskConfigMng.Configuration.TaskExportDoc_PDF2D Then
            ' A drawing turned into a PDF is searched as name + ".pdf". stExtension becomes
            ' ".pdf", so the 3D test below no longer matches this file.
            If stExtension = ".slddrw" Then
                If rtcmTaskConfigMng.Configuration.TaskExportDoc_PDF2DName = Nothing Then
                    fileName = "|I#filename|"
                Else
                    fileName = rtcmTaskConfigMng.Configuration.TaskExportDoc_PDF2DName
                End If
                fileName = RegularExpressions.Regex.Replace(fileName, "[|]{1}([^|]*)[|]{1}", New RegularExpressions.MatchEvaluator(AddressOf ofieldConvert.matchEvaluatorFunction))
                fileName = fileName & ".pdf"
                stExtension = ".pdf"
            End If
        End If
        If rtcmTaskConfigMng.Configuration.TaskExportDoc_PDF3D Then
            ' Catches every extension beginning with ".sld"; drawings get here only when the 2D
            ' option is off.
            If stExtension.StartsWith(".sld") = True Then
                If rtcmTaskConfigMng.Configuration.TaskExportDoc_PDF3DName = Nothing Then
                    fileName = "|I#filename|"
                Else
                    fileName = rtcmTaskConfigMng.Configuration.TaskExportDoc_PDF3DName
                End If
                fileName = RegularExpressions.Regex.Replace(fileName, "[|]{1}([^|]*)[|]{1}", New RegularExpressions.MatchEvaluator(AddressOf ofieldConvert.matchEvaluatorFunction))
                fileName = fileName & ".pdf"
                stExtension = ".pdf"
            End If
        End If

        If rtcmTaskConfigMng.Configuration.TaskExportDoc_SearchOldFileNamed Then
            ' A search by name turns versioning off, so DeleteOldFile treats matches as copies to
            ' delete or refuse.
            noversionning = True
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_NamedSearchOldFile = Nothing Then
                fileName = "|I#filename|"
            Else
                fileName = rtcmTaskConfigMng.Configuration.TaskExportDoc_NamedSearchOldFile
            End If
            fileName = RegularExpressions.Regex.Replace(fileName, "[|]{1}([^|]*)[|]{1}", New RegularExpressions.MatchEvaluator(AddressOf ofieldConvert.matchEvaluatorFunction))
            ' Example: "ABC-01" becomes "*ABC-01*", which CheckEgalityWithJoker compares with each
            ' reference; an empty expansion stays empty.
            If fileName <> "" Then fileName = "*" & fileName & "*"
        End If

        Return DeleteOldFile(ofile, fileName, stExtension, blreplace, noversionning)
    End Function

    ''' <summary>
    ''' Finds the folder entries whose "reference" attribute matches stNamedSearch (both lowercased)
    ''' and has the same extension, then applies the replace policy to each match. True means the
    ''' export may go on.
    ''' </summary>
    Private Function DeleteOldFile(ByVal ofile As List(Of XmlNode), ByVal stNamedSearch As String, ByVal stExtension As String, ByRef blreplace As Boolean, ByVal noversionning As Boolean) As Boolean
        Try
            Dim lstFile As List(Of XmlNode) = ofile.FindAll(Function(m1 As XmlNode) ((myStandard.mcStrings.CheckEgalityWithJoker(m1.Attributes("reference").Value.ToString.ToLower, stNamedSearch.ToLower, False)) AndAlso System.IO.Path.GetExtension(m1.Attributes("reference").Value.ToString.ToLower) = stExtension.ToLower))

            ' Versioning counts only when the server enables it, its major version is at least 10,
            ' and no search by name is used.
            Dim bversion As Boolean = ovdocClass.IsVersioningEnable AndAlso Val(ovdocClass.MajorVersion) >= 10 AndAlso Not noversionning
            For Each onodeFile In lstFile
                If blreplace Then
                    ' With replacement allowed, a match is deleted unless versioning will keep it
                    ' as an earlier version; the ExportDataSheet action deletes in any case.
                    If rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocAction = enuVdocAction.ExportDataSheet Or Not bversion Then
                        myStandard.myCAD_WriteInLog(myStandard.mcmyCAD.Traduction2("msg248-2", "", "", "", "", "", "") & stNamedSearch, False)
                        ovdocClass.DeleteFile(onodeFile.Attributes("reference").Value.ToString, onodeFile.Attributes("protocol-uri").Value.ToString, True)
                    End If
                Else
                    ' Without replacement, a versioning server accepts the new upload as a new
                    ' version, so the loop stops and the method returns True.
                    If bversion Then Exit For
                    ' This option refuses the conflict silently, without the dialog.
                    If rtcmTaskConfigMng.Configuration.TaskExportDoc_EraseFileNoReplaceMessage Then
                        Return False
                    Else
                        If blShowMsgReplace = False Then
                            Dim odialog As New MessageBoxShow(myStandard, myStandard.mcmyCAD.Traduction2("msg248", "", "", "", "", "", ""), myStandard.mcmyCAD.Traduction2("msg255", "", "", "", "", "", ""))
                            If odialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                                ' Accepting sets blreplace by reference, so the later matches in
                                ' this loop and the later files of the caller are deleted without
                                ' asking.
                                blShowMsgReplace = True
                                blreplace = True
                                myStandard.myCAD_WriteInLog(myStandard.mcmyCAD.Traduction2("msg248-2", "", "", "", "", "", "") & stNamedSearch, False)
                                ovdocClass.DeleteFile(onodeFile.Attributes("reference").Value.ToString, onodeFile.Attributes("protocol-uri").Value.ToString, True)
                            Else
                                ' The flag is set on a refusal as well, so every later conflict
                                ' fails through the Else branch without a dialog.
                                blShowMsgReplace = True
                                myStandard.myCAD_WriteInLog(myStandard.mcmyCAD.Traduction2("msg248-1", "", "", "", "", "", "") & stNamedSearch, False)
                                Return False
                            End If
                        Else
                            myStandard.myCAD_WriteInLog(myStandard.mcmyCAD.Traduction2("msg248-1", "", "", "", "", "", "") & stNamedSearch, False)
                            Return False
                        End If
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            ' Any exception, for example an entry without a "reference" or "protocol-uri"
            ' attribute, is treated as a refusal to replace.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs CalculFinallyPathOnTechCenter for each file, which fills the routing string, the
    ''' validation rows and the notification groups, then flattens those groups into stIDNotify.
    ''' Returns the "fileID;folderID;comment|" string, or "" on error.
    ''' </summary>
    Private Function CheckAutoFolder(ByVal oFromVdoc As swffExportvDoc, ByVal lsFilesAndFolder As List(Of FileAndParent), ByVal blCreate As Boolean, ByVal blReplaceAuto As Boolean, ByVal ofValidation As fmValidationPath, ByRef stIDNotify As String) As String

        Try
            Dim AllIDFolderFile As String = ""
            Dim rlFile As IEdmFile5 = Nothing
            Dim rlParentFolder As IEdmFolder5 = Nothing
            Dim sbDeleteFile As Boolean
            Dim oFolderNotify As List(Of FolderNotify) = New List(Of FolderNotify)
            Dim mail As String, language As String
            sbDeleteFile = blReplaceAuto
            ' The ExportDataSheet action always replaces existing copies, whatever the erase
            ' option says.
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocAction = enuVdocAction.ExportDataSheet Then sbDeleteFile = True

            For Each oFlistAnalyse As Addins_ePDMGateway.FileAndParent In lsFilesAndFolder
                Dim stFolderComment As String = ""
                rlFile = oFlistAnalyse.EpdmFile
                rlParentFolder = oFlistAnalyse.ParentFolder

                CalculFinallyPathOnTechCenter(oFromVdoc, blCreate, ofValidation, rlFile, rlParentFolder, AllIDFolderFile, sbDeleteFile, oFolderNotify, stFolderComment)
            Next

            For Each FolderNotif As FolderNotify In oFolderNotify
                ' A mail list set on the form applies to every group; otherwise each group keeps
                ' the mail gathered for it.
                If oFromVdoc.MailNotify Is Nothing Then
                    mail = FolderNotif.mail
                Else
                    mail = oFromVdoc.MailNotify
                End If
                If oFromVdoc.LanguageNotify Is Nothing Then
                    ' With no language on the form, inLanguage 1 gives "fr" and any other value
                    ' gives "en".
                    If myStandard.inLanguage = 1 Then
                        language = "fr"
                    Else
                        language = "en"
                    End If
                Else
                    language = oFromVdoc.LanguageNotify
                End If

                For Each idfolder In FolderNotif.IDFolder
                    ' One record per destination folder. Parent "P1" with folders F1 and F2, mail
                    ' "a;b", message "m", language "en" and subject "s" adds
                    ' "P1§F1§a;b§m§en§s|P1§F2§a;b§m§en§s|". Message and subject always come from
                    ' the form.
                    stIDNotify = stIDNotify & FolderNotif.IDFolderParent & "§" & idfolder & "§" & mail & "§" & oFromVdoc.MessageNotify & "§" & language & "§" & oFromVdoc.SubjectNotify & "|"
                Next
            Next
            Return AllIDFolderFile
        Catch ex As Exception
            myStandard.myCAD_WriteInLog("Error in CheckAutoFolder", False)
            myStandard.myCAD_WriteInLog(ex.Message, False)
            ' Returning "" makes AnalyseExportFiles end with False.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' For one file, walks the form's tree along the expanded TaskExportDoc_PathDocSpace and can
    ''' create missing nodes and remote folders when blCreate is set. It then registers the rights
    ''' or notification group, applies the replace rules, appends an entry to AllIDFolderFile and
    ''' adds a row to the validation list. Nothing is added when the file or its parent is Nothing.
    ''' </summary>
    Private Sub CalculFinallyPathOnTechCenter(ByRef oFromVdoc As swffExportvDoc, ByVal blCreate As Boolean, ByVal ofValidation As fmValidationPath, ByVal riedmFile As IEdmFile5, ByVal riedmParentFolder As IEdmFolder5, ByRef AllIDFolderFile As String, ByRef blReplace As Boolean, ByVal lstFolderNotify As List(Of FolderNotify), ByRef stComment As String)

        Try
            If Not riedmFile Is Nothing AndAlso Not riedmParentFolder Is Nothing Then
                Dim ofieldConvert As New FieldConverter2(riedmFile, riedmParentFolder, "", Nothing, myStandard, False, dtForceDate, -1, True)

                Dim stPathFolder As String = RegularExpressions.Regex.Replace(rtcmTaskConfigMng.Configuration.TaskExportDoc_PathDocSpace, "[|]{1}([^|]*)[|]{1}", New RegularExpressions.MatchEvaluator(AddressOf ofieldConvert.matchEvaluatorFunction))
                Dim stTechnCenterArboFlder() As String = stPathFolder.Split("\")
                Dim rtvNode As TreeNode = oFromVdoc.swftvInfo.Nodes(0)
                Dim stFolderID As String = ""
                Dim stFolderPath As String = ""
                Dim stPathComment As String = ""
                ' Display name for the validation row; it does not decide the uploaded name.
                Dim stFinallyName As Object = GetFinallyName(riedmFile, riedmParentFolder)

                Dim stModel_list As List(Of String)
                stModel_list = rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocModel
                Dim bval As Boolean = True

                ' The loop runs again only after a "$model" segment: model paths are created under
                ' the node reached so far, "\$model" is removed from the path, and the walk
                ' restarts at the root. "A\$model\B" becomes "A\B" on the second pass.
                Do
                    stTechnCenterArboFlder = stPathFolder.Split("\")
                    rtvNode = oFromVdoc.swftvInfo.Nodes(0)
                    ' An empty path targets the root node itself, whose Tag is taken as the folder
                    ' ID.
                    If stPathFolder = "" Then
                        stFolderID = rtvNode.Tag
                        Exit Do
                    End If
                    For Each sArboFolderTechCenter As String In stTechnCenterArboFlder
                        ' Empty segments, from doubled, leading or trailing backslashes, are
                        ' skipped.
                        If sArboFolderTechCenter.Trim = "" Then Continue For
                        Dim blFindFolder As Boolean = False

                        If sArboFolderTechCenter.ToLower = "$model" Then
                            If blCreate AndAlso Not stModel_list Is Nothing Then
                                For Each stModelTemp As String In stModel_list
                                    ' Each model template has "$model" replaced by the current
                                    ' node's full path before CreatePath runs on it.
                                    oFromVdoc.CreatePath(oFromVdoc.swftvInfo.Nodes, stModelTemp.Replace("$model", rtvNode.FullPath), 4)
                                Next
                            End If
                            stPathFolder = stPathFolder.Replace("\$model", "")
                            Continue Do
                        Else
                            For Each nodeADrive As TreeNode In rtvNode.Nodes
                                ' Segment and node text are compared ignoring case.
                                If sArboFolderTechCenter.ToLower = nodeADrive.Text.ToLower Then
                                    blFindFolder = True
                                    rtvNode = nodeADrive
                                    ' Children of a matched node are loaded from the server only
                                    ' when the node has none yet, so the walk can go deeper.
                                    If rtvNode.Nodes.Count = 0 Then ovdocClass.AddFolderTotree(rtvNode, oFromVdoc.levelToRights)
                                    Exit For
                                End If
                            Next
                        End If

                        ' A missing segment clears the folder ID. With blCreate a local node is
                        ' added and the walk continues, so every later segment is added as a new
                        ' node too; without it the walk stops at the deepest existing node.
                        If blFindFolder = False Then
                            stFolderID = ""
                            If blCreate = True Then
                                ' The new node's image depends on the parent's image index: 3
                                ' under an image-2 parent, 5 otherwise.
                                If rtvNode.ImageIndex = 2 Then
                                    rtvNode = rtvNode.Nodes.Add(sArboFolderTechCenter, sArboFolderTechCenter, 3, 3)
                                Else
                                    rtvNode = rtvNode.Nodes.Add(sArboFolderTechCenter, sArboFolderTechCenter, 5, 5)
                                End If
                                oFromVdoc.swftvInfo.ExpandAll()
                                oFromVdoc.swftvInfo.SelectedNode = rtvNode
                            Else
                                Exit Do
                            End If
                        Else
                            ' The ID is reset at each matched segment, so only the last segment's
                            ' Tag counts.
                            stFolderID = rtvNode.Tag
                        End If
                    Next
                    Exit Do
                Loop

                ' The rights parent is the node at RightLevel on the way to the root. With
                ' RightLevel 2 and a destination at level 4, the climb passes level 3 and stops at
                ' the level-2 ancestor. A node above RightLevel leaves stFolderPath empty.
                If rtvNode.Level = RightLevel Then
                    stFolderPath = rtvNode.Tag
                Else
                    If rtvNode.Level > RightLevel Then
                        Dim rlparent As TreeNode = rtvNode
                        Do
                            rlparent = rlparent.Parent
                            If rlparent Is Nothing Then Exit Do
                            If rlparent.Level = RightLevel Then Exit Do
                            If rlparent.Parent Is Nothing Then Exit Do
                        Loop
                        If rlparent.Level = RightLevel Then
                            stFolderPath = rlparent.Tag
                        Else
                            stFolderPath = ""
                        End If
                    End If
                End If

                ' A path that needed new nodes is created on the server. A non-Nothing result from
                ' GetNodeExistingFolder counts as success, and the ID is then read from the node's
                ' Tag; otherwise the comment carries msg242 and the path.
                If blCreate AndAlso stFolderID = "" Then
                    oFromVdoc.CreateFolderVdoc(rtvNode, False)
                    Dim rlFolder As TreeNode = oFromVdoc.GetNodeExistingFolder(rtvNode)
                    If rlFolder Is Nothing Then
                        stComment = myStandard.mcmyCAD.Traduction2("msg242", "", "", "", "", "", "") & " -> " & rtvNode.FullPath
                        stPathComment = " " & rtvNode.FullPath
                        stFolderID = ""
                    Else
                        oFromVdoc.CreateFolderVdoc(rlFolder, False)
                        stFolderID = rtvNode.Tag
                        stComment = "Folder Techcenter -> " & rtvNode.FullPath
                    End If
                Else
                    ' Without creation, an unresolved path gets msg242-1 with the root text and
                    ' the configured path, and the file gets no folder.
                    If stFolderID = "" Then
                        stComment = myStandard.mcmyCAD.Traduction2("msg242-1", "", "", "", "", "", "") & " -> " & oFromVdoc.swftvInfo.Nodes(0).Text & "\" & stPathFolder
                        stPathComment = " " & oFromVdoc.swftvInfo.Nodes(0).Text & "\" & stPathFolder
                    Else
                        stComment = "Folder Techcenter -> " & rtvNode.FullPath
                    End If

                End If

                ' Rights, notification and old-copy checks run only for files that have a
                ' destination folder.
                If stFolderID <> "" Then
                    If rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocActiveNotify Or rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocActiveRights Then
                        ' Files are grouped by rights parent. The first file of a new group opens
                        ' the rights screen when notification is off, or the notify dialog
                        ' otherwise; later files of that group only add their folder ID, so each
                        ' dialog appears once per parent.
                        Dim oFolderNotif As FolderNotify = lstFolderNotify.Find(Function(m As FolderNotify) (m.IDFolderParent = stFolderPath))
                        If oFolderNotif Is Nothing Then
                            If rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocActiveNotify = False Then
                                oFromVdoc.swftvInfo.SelectedNode = rtvNode
                                oFromVdoc.swfsbRights_Click(Nothing, Nothing)
                            Else
                                oFromVdoc.ShowCheckNotify(rtvNode, False, rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocActiveRights, rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocNotifyAllAuto)
                            End If
                            ' A parent without a value falls back to the destination node's Tag.
                            If stFolderPath Is Nothing Then stFolderPath = rtvNode.Tag
                            Dim fNotify As New FolderNotify With {.IDFolderParent = stFolderPath, .Language = oFromVdoc.LanguageNotify, .mail = oFromVdoc.MailNotify, .MessageNotify = oFromVdoc.MessageNotify, .SubjectNotify = oFromVdoc.SubjectNotify}
                            fNotify.IDFolder.Add(stFolderID)
                            lstFolderNotify.Add(fNotify)
                        Else
                            oFolderNotif.IDFolder.Add(stFolderID)
                        End If
                    ElseIf rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocNotifyAllAuto Then
                        'Notify all users
                        Dim olstuser As List(Of users) = ovdocClass.GetUsersRightFileAndFolder(rtvNode.FullPath.Replace("\", "/"), True)
                        Dim stusers As String = ""
                        If Not olstuser Is Nothing Then
                            For Each ouser In olstuser
                                If stusers = "" Then
                                    stusers = ouser.login
                                Else
                                    stusers = stusers & ";" & ouser.login
                                End If
                            Next
                            Dim fNotify As New FolderNotify With {.IDFolderParent = rtvNode.Tag, .Language = oFromVdoc.LanguageNotify, .mail = stusers, .MessageNotify = oFromVdoc.MessageNotify, .SubjectNotify = oFromVdoc.SubjectNotify}
                            fNotify.IDFolder.Add(stFolderID)
                            lstFolderNotify.Add(fNotify)
                        End If

                    End If


                    ' The destination folder's existing files are checked now, so a refused
                    ' replacement is known before any upload.
                    Dim rlExistingFiles As List(Of XmlNode) = ovdocClass.GetFilesByFolder(stFolderID)
                    bval = DeleteOldFileByOptions(rlExistingFiles, riedmFile, riedmParentFolder, blReplace)
                End If
                If bval Then
                    ' Successful entry: file 42 in folder "F9" with comment "Folder Techcenter ->
                    ' Root\A" appends "42;F9;Folder Techcenter -> Root\A|".
                    AllIDFolderFile = AllIDFolderFile & riedmFile.ID & ";" & stFolderID & ";" & stComment & stPathComment & "|"
                Else
                    ' A refused replacement leaves the folder field empty and appends msg234-2 to
                    ' the comment; ExportFiles finds that text and skips the file without counting
                    ' it as an error.
                    AllIDFolderFile = AllIDFolderFile & riedmFile.ID & ";" & ";" & stComment & myStandard.mcmyCAD.Traduction2("msg234-2", "", "", "", "", "", "") & "|"

                End If

                ' Row: display name, comment (msg270 when empty), target path, with the file ID on
                ' the row and the folder ID on the path cell; image 1 marks an unresolved folder
                ' and 0 a resolved one.
                Dim lviFolder As ListViewItem = ofValidation.swflvInfo.Items.Add(stFinallyName)
                lviFolder.Tag = riedmFile.ID
                If stComment = "" Then stComment = myStandard.mcmyCAD.Traduction("msg270", "", "", "", "", "")
                lviFolder.SubItems.Add(stComment)
                lviFolder.SubItems.Add(oFromVdoc.swftvInfo.Nodes(0).Text & "\" & stPathFolder)
                lviFolder.SubItems(2).Tag = stFolderID
                If stFolderID = "" Then
                    lviFolder.ImageIndex = 1
                Else
                    lviFolder.ImageIndex = 0
                End If
            End If
            myStandard.myCAD_WriteInLog(stComment, False)

        Catch ex As Exception
            myStandard.myCAD_WriteInLog("Error in CalculFinallyPathOnTechCenter", False)
            myStandard.myCAD_WriteInLog(ex.Message, False)
        End Try
    End Sub

    ''' <summary>
    ''' Exports every file in the list with the options prepared by AnalyseExportFiles. It opens a
    ''' SQL connection for field expansion and status writes, sets up per-mode data, loops over the
    ''' files, then writes the single XML or sends notifications and deletes temporary PDFs. Returns
    ''' False if any file failed, and in that case puts the failing command data in v_ReturnppoData.
    ''' </summary>
    Public Function ExportFiles(ByVal lsFilesAndFolder As List(Of FileAndParent), ByVal _redmCmd As EdmCmd, ByRef oTaskInstance As IEdmTaskInstance, ByRef v_ReturnppoData As System.Array) As Boolean
        Dim oSQLAdp As ePDMGatewayStandard2014.Talsaro.EPDM.Library.clRequestSQL = Nothing

        Try

            'creation du dossier d'export
            Dim stTempExportFolder As String = Path.Combine(Path.GetTempPath(), "EpdmGatewayExport" & Date.Now.Ticks.ToString)
            ' The connection feeds FieldConverter2 and SetVarStatus and is closed in Finally on
            ' every exit.
            oSQLAdp = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.clRequestSQL(myStandard, rdVault, rtcmTaskConfigMng.Configuration.ExportSQLUser, rtcmTaskConfigMng.Configuration.ExportSQLPassword)
            oSQLAdp.CreateConnection()
            myStandard.myCAD_WriteInLog(myStandard.mcmyCAD.Traduction2("msg246", "", "", "", "", "", ""), False)

            Dim stPathFolder As String = Nothing
            Dim stXmlFilePathTemp As String
            Dim stXmlFilePath As String = Nothing
            Dim lstTempXmlFile As New List(Of String)

            Dim blStatusExport As Boolean = True
            Dim xmlarticleroot As XmlNode = Nothing

            Dim intProgress As Integer = 0
            Dim lstFileToFolderVdoc As List(Of FileToFolderVdoc) = New List(Of FileToFolderVdoc)
            Dim lstDataError As New List(Of EdmCmdData)

            Dim lstNotifyInfo As New List(Of Notifyinfo)

            If rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportWindows Then
                ' Single-XML mode: the name is expanded for the first file, the temp file is built
                ' in the run folder, and the destination path inside SelectFolderID is recorded
                ' for the copy after the loop.
                If rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportVar AndAlso rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportOne Then
                    If rtcmTaskConfigMng.Configuration.TaskExportDoc_NameXmlOne = "" Then
                        myStandard.myCAD_WriteInLog(myStandard.mcmyCAD.Traduction2("msg244", "", "", "", "", "", ""), False)
                        Return False
                    End If

                    'creation du dossier temporaire d'export si fichie xml
                    Dim ofieldConvert0 As New FieldConverter2(lsFilesAndFolder(0).EpdmFile, lsFilesAndFolder(0).ParentFolder, "", Nothing, myStandard, False, dtForceDate, -1, True)
                    myStandard.mcIO.CreateFolder(stTempExportFolder)
                    Dim stNamePlusExtension As String = Regex.Replace(rtcmTaskConfigMng.Configuration.TaskExportDoc_NameXmlOne, "[|]{1}([^|]*)[|]{1}", New RegularExpressions.MatchEvaluator(AddressOf ofieldConvert0.matchEvaluatorFunction))
                    stXmlFilePathTemp = Path.Combine(stTempExportFolder, Path.GetFileName(stNamePlusExtension))
                    stXmlFilePath = Tools.AddOnlyKnownExtension(stXmlFilePathTemp, ".xml", rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)
                    lstTempXmlFile.Add(Tools.AddOnlyKnownExtension(Path.Combine(SelectFolderID, Path.GetFileName(stNamePlusExtension)), ".xml", rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension))

                Else
                    'Export XML
                    If rtcmTaskConfigMng.Configuration.TaskExportDoc_NameXmlAll = "" Then
                        myStandard.myCAD_WriteInLog(myStandard.mcmyCAD.Traduction2("msg244", "", "", "", "", "", ""), False)
                        Return False
                    End If
                End If
            Else
                ' Automatic routing: the strings left by AnalyseExportFiles are turned back into
                ' lookup lists.
                If rtcmTaskConfigMng.Configuration.TaskExportDoc_ShowDialogPath = False Then

                    Dim stvDocGroupSelectFolderID As String()
                    stvDocGroupSelectFolderID = SelectFolderID.Split("|")
                    For Each sGroupSelect As String In stvDocGroupSelectFolderID
                        Dim sTab As String() = sGroupSelect.Split(";")
                        ' Only entries with exactly three fields are kept, which drops the empty
                        ' piece after the last "|".
                        If sTab.Length = 3 Then
                            lstFileToFolderVdoc.Add(New FileToFolderVdoc With {.idFile = sTab(0), .idFolder = sTab(1), .comment = sTab(2)})
                        End If
                    Next

                    Dim stvDocNotifySelect As String()
                    stvDocNotifySelect = stAutoNotify.Split("|")
                    For Each sGroupSelect As String In stvDocNotifySelect
                        Dim sTab As String() = sGroupSelect.Split("§")
                        ' Records with other than six fields, such as the trailing empty one, are
                        ' ignored.
                        If sTab.Length = 6 Then
                            lstNotifyInfo.Add(New Notifyinfo With {.URIParent = sTab(0), .URIFolder = sTab(1), .mail = sTab(2), .message = sTab(3), .language = sTab(4), .Subject = sTab(5)})
                        End If
                    Next
                End If
            End If
            Dim ilCount As Integer = lsFilesAndFolder.Count
            myStandard.myCAD_WriteInLog("File to process : " & ilCount, False)
            oTaskInstance.SetProgressRange(ilCount, 0, myStandard.mcmyCAD.Traduction2("msg246", "", "", "", "", "", ""))
            ' A new generator and PDF folder for this run; GetFinallyPathToSend uses both.
            cGenerate = New GeneratePDF(rdVault, _redmCmd, myStandard, False)
            stTempFolderPDF = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
            For Each oFnP As FileAndParent In lsFilesAndFolder
                Try
                    Dim sResultComment As String = ""
                    oTaskInstance.SetProgressPos(intProgress, myStandard.mcmyCAD.Traduction2("msg232", "", "", "", "", "", "") & " " & oFnP.EpdmFile.Name & " " & (intProgress + 1) & "/" & ilCount)
                    myStandard.myCAD_WriteInLog(myStandard.mcmyCAD.Traduction2("msg232", "", "", "", "", "", "") & oFnP.EpdmFile.Name, False)
                    ' Files with a filtered-out extension are marked NoTread and do not count as
                    ' failures.
                    If IsExtentionToExport(Path.GetExtension(oFnP.EpdmFile.Name)) = False Then
                        oFnP.Status = FileAndParent.enmStatus.NoTread
                        myStandard.myCAD_WriteInLog(vbTab & myStandard.mcmyCAD.Traduction2("msg235", "", "", "", "", "", ""), False)
                    Else
                        'Identifier la classe de l'article
                        Dim ofieldConvert As New FieldConverter2(oFnP.EpdmFile, oFnP.ParentFolder, "", oSQLAdp, myStandard, False, dtForceDate, -1, True)
                        Dim oExportVar As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut) = Nothing
                        ' sResultComment is filled by reference with the class chosen for the
                        ' file; later it is used as the class name.
                        If rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportVar Then
                            If rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportAllVar Then
                                oExportVar = GetAllExtractAttribut(ofieldConvert, oFnP.EpdmFile.Name, sResultComment)
                            Else
                                oExportVar = GetExtractAttribut(ofieldConvert, oFnP.EpdmFile.Name, sResultComment)
                            End If
                        End If

                        Select Case True
                            Case rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportWindows
                                'calcul du folder cible
                                If rtcmTaskConfigMng.Configuration.TaskExportDoc_WindShowDialogFolder = False Then
                                    stPathFolder = RegularExpressions.Regex.Replace(rtcmTaskConfigMng.Configuration.TaskExportDoc_WindFolderPre, "[|]{1}([^|]*)[|]{1}", New RegularExpressions.MatchEvaluator(AddressOf ofieldConvert.matchEvaluatorFunction))
                                    myStandard.mcPdm.CheckAndCreateFolder(stPathFolder, rdVault)
                                    SelectFolderID = stPathFolder
                                End If
                                If rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportVar AndAlso Not rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportOne Then
                                    ' Writes a separate XML for this file; a failure marks the
                                    ' file Err even if the copy below succeeds.
                                    If Not ExportAttributOne(sResultComment, rtcmTaskConfigMng.Configuration.TaskExportDoc_NameXmlAll, oExportVar, ofieldConvert) Then
                                        blStatusExport = False
                                        oFnP.Status = FileAndParent.enmStatus.Err
                                    End If
                                ElseIf rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportVar AndAlso rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportOne Then
                                    ' Adds the product to the shared XML, which is saved after the
                                    ' loop.
                                    xmlarticleroot = CreateXMLInfo(xmlarticleroot, ofieldConvert, sResultComment, oExportVar)
                                End If
                                oExportVar = Nothing
                                If ExportDocumentInWindows(ofieldConvert, oFnP.EpdmFile, oFnP.ParentFolder, SelectFolderID) = False Then
                                    blStatusExport = False
                                    oFnP.Status = FileAndParent.enmStatus.Err
                                    lstDataError.Add(oFnP.CurrentCmdData)
                                    If rtcmTaskConfigMng.Configuration.TaskExportDoc_UpdateVarStatus Then
                                        ' A failed copy writes the failure value into the status
                                        ' variable when that option is on.
                                        SetVarStatus(oSQLAdp.p_SQLConnection, oFnP.EpdmFile, rtcmTaskConfigMng.Configuration.TaskExportDoc_NameVarStatus, False)
                                    End If
                                    myStandard.myCAD_WriteInLog(vbTab & myStandard.mcmyCAD.Traduction2("msg233", "", "", "", "", "", ""), False)
                                Else
                                    oFnP.Status = FileAndParent.enmStatus.OK
                                    If rtcmTaskConfigMng.Configuration.TaskExportDoc_UpdateVarStatus Then If SetVarStatus(oSQLAdp.p_SQLConnection, oFnP.EpdmFile, rtcmTaskConfigMng.Configuration.TaskExportDoc_NameVarStatus, True) = False Then blStatusExport = False
                                    ' The vault file is deleted only after a successful export; a
                                    ' failed delete makes the run fail but leaves the file's
                                    ' Status OK.
                                    If rtcmTaskConfigMng.Configuration.TaskExportDoc_DeletePDMFile Then
                                        myStandard.myCAD_WriteInLog(vbTab & myStandard.mcmyCAD.Traduction2("msg234-1", "", "", "", "", "", "") & oFnP.EpdmFile.GetLocalPath(oFnP.ReferenceFolderID), False)
                                        Try
                                            oFnP.ParentFolder.DeleteFile(0, oFnP.EpdmFile.ID, True)
                                        Catch ex As Exception
                                            myStandard.myCAD_WriteInLog(vbTab & myStandard.mcmyCAD.Traduction2("msg234-1", "", "", "", "", "", "") & ex.Message, False)
                                            blStatusExport = False
                                        End Try
                                    End If
                                    myStandard.myCAD_WriteInLog(vbTab & myStandard.mcmyCAD.Traduction2("msg234", "", "", "", "", "", ""), False)
                                End If

                            Case rtcmTaskConfigMng.Configuration.TaskExportDoc_Exportvdoc
                                Dim stresulCommentFromFolderSelect As String = ""
                                If rtcmTaskConfigMng.Configuration.TaskExportDoc_ShowDialogPath = False Then
                                    ' Entries are found by file ID; a missing entry gives an empty
                                    ' folder and an empty comment.
                                    Dim osFileToFolder As FileToFolderVdoc = lstFileToFolderVdoc.Find(Function(m As FileToFolderVdoc) (m.idFile = oFnP.EpdmFile.ID))
                                    If Not osFileToFolder Is Nothing Then
                                        SelectFolderID = osFileToFolder.idFolder
                                        stresulCommentFromFolderSelect = osFileToFolder.comment
                                    Else
                                        SelectFolderID = ""
                                        stresulCommentFromFolderSelect = ""
                                    End If
                                End If
                                If SelectFolderID = "" Then
                                    ' A file with no folder fails unless its comment holds the
                                    ' msg234-2 text, which CalculFinallyPathOnTechCenter adds when
                                    ' a replacement was refused.
                                    If stresulCommentFromFolderSelect.Contains(myStandard.mcmyCAD.Traduction2("msg234-2", "", "", "", "", "", "")) = False Then
                                        blStatusExport = False
                                        oFnP.Status = FileAndParent.enmStatus.Err
                                    End If
                                    If rtcmTaskConfigMng.Configuration.TaskExportDoc_UpdateVarStatus Then SetVarStatus(oSQLAdp.p_SQLConnection, oFnP.EpdmFile, rtcmTaskConfigMng.Configuration.TaskExportDoc_NameVarStatus, False)
                                    myStandard.myCAD_WriteInLog(vbTab & myStandard.mcmyCAD.Traduction2("msg235-1", "", "", "", "", "", "") & stresulCommentFromFolderSelect, False)
                                Else
                                    myStandard.myCAD_WriteInLog(stresulCommentFromFolderSelect, False)
                                    Dim stFileID As String = ""
                                    ' sResultComment is passed as the class, overriding the class
                                    ' template inside ExportDocumentationDoc.
                                    If Not ExportDocumentationDoc(ofieldConvert, oFnP.EpdmFile, oFnP.ParentFolder, SelectFolderID, oExportVar, stFileID, sResultComment) Then
                                        oFnP.Status = FileAndParent.enmStatus.Err
                                        blStatusExport = False
                                        lstDataError.Add(oFnP.CurrentCmdData)
                                        If rtcmTaskConfigMng.Configuration.TaskExportDoc_UpdateVarStatus Then
                                            SetVarStatus(oSQLAdp.p_SQLConnection, oFnP.EpdmFile, rtcmTaskConfigMng.Configuration.TaskExportDoc_NameVarStatus, False)
                                        End If
                                        myStandard.myCAD_WriteInLog(vbTab & myStandard.mcmyCAD.Traduction2("msg233", "", "", "", "", "", ""), False)
                                    Else
                                        oFnP.Status = FileAndParent.enmStatus.OK
                                        ' The new document ID goes to the overall notify list and
                                        ' to the record for this destination folder.
                                        lstFileNotify.Add(stFileID)
                                        If Not lstNotifyInfo Is Nothing Then
                                            Dim oNOtify As Notifyinfo = lstNotifyInfo.Find(Function(m As Notifyinfo) (m.URIFolder = SelectFolderID))
                                            If Not oNOtify Is Nothing Then oNOtify.idFile.Add(stFileID)
                                        End If
                                        myStandard.myCAD_WriteInLog(vbTab & myStandard.mcmyCAD.Traduction2("msg234", "", "", "", "", "", ""), False)
                                        If rtcmTaskConfigMng.Configuration.TaskExportDoc_UpdateVarStatus Then If SetVarStatus(oSQLAdp.p_SQLConnection, oFnP.EpdmFile, rtcmTaskConfigMng.Configuration.TaskExportDoc_NameVarStatus, True) = False Then blStatusExport = False
                                        If rtcmTaskConfigMng.Configuration.TaskExportDoc_DeletePDMFile Then
                                            myStandard.myCAD_WriteInLog(vbTab & myStandard.mcmyCAD.Traduction2("msg234-1", "", "", "", "", "", "") & oFnP.EpdmFile.GetLocalPath(oFnP.ReferenceFolderID), False)
                                            Try
                                                oFnP.ParentFolder.DeleteFile(0, oFnP.EpdmFile.ID, True)
                                            Catch ex As Exception
                                                myStandard.myCAD_WriteInLog(vbTab & myStandard.mcmyCAD.Traduction2("msg234-1", "", "", "", "", "", "") & ex.Message, False)
                                                blStatusExport = False
                                            End Try
                                        End If
                                    End If
                                End If

                        End Select
                    End If
                Catch ex As Exception
                    ' An exception here is only logged; it does not change blStatusExport, the
                    ' file's Status or the error list.
                    myStandard.myCAD_WriteInLog(vbTab & ex.Message, False)
                End Try
                ' Progress advances once per file, whatever the outcome.
                intProgress += 1
            Next
            oTaskInstance.SetProgressPos(0, "")
            'ecriture de l'xml
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportWindows Then
                If rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportVar AndAlso rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportOne Then
                    ' The shared XML is saved to the run folder, then each destination gets the
                    ' XSLT, the copy and the per-file StartExe.
                    xmlMan.Save(stXmlFilePath)
                    ' The lambda's return value is discarded; an exception from
                    ' ApplyXSLAndCopyFile leaves the loop and the outer Catch returns False.
                    lstTempXmlFile.ForEach(Function(m1) ApplyXSLAndCopyFile(Tools.AddOnlyKnownExtension(Path.Combine(stTempExportFolder, Path.GetFileName(m1)), ".xml", rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension), m1))
                End If
                ' stPathFolder holds the last file's computed folder, or Nothing when the folder
                ' came from the dialog.
                If Not SharedFunction.StartExe(rtcmTaskConfigMng, myStandard, stPathFolder, "", False) Then Throw New ApplicationException(vbTab & vbTab & myStandard.mcmyCAD.Traduction2("msg181-1", "", "", "", "", "", ""))
            Else
                If rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocActiveNotify Or rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocNotifyAllAuto Then
                    ' A mail list from the dialog gets one message with every document created.
                    If stMailList <> "" Then
                        ovdocClass.SendMessageNotify(stMailList, lstFileNotify, ClVdoc.enTypeMessage.Notification, stLanguage, stMessage, stSubject)
                    Else
                        If Not lstNotifyInfo Is Nothing Then
                            Dim lstSturi As New List(Of String)
                            For Each onotifyInfo As Notifyinfo In lstNotifyInfo
                                If Not lstSturi.Exists(Function(m As String) (m = onotifyInfo.URIParent)) Then lstSturi.Add(onotifyInfo.URIParent)
                            Next
                            ' Otherwise one message per distinct parent, listing the files of
                            ' every record under it, sent with the first record's mail, language,
                            ' message and subject.
                            For Each sturiParent As String In lstSturi
                                Dim lstStIDFile As List(Of String) = New List(Of String)
                                Dim oResultNotify As Notifyinfo = lstNotifyInfo.Find(Function(m As Notifyinfo) (m.URIParent = sturiParent))
                                If Not oResultNotify Is Nothing Then
                                    'rechercher si c'est sur l'uri parent que l'on notifie
                                    Dim olistNotifyInfo As List(Of Notifyinfo) = lstNotifyInfo.FindAll(Function(m As Notifyinfo) (m.URIParent = sturiParent))
                                    For Each osmallnotify As Notifyinfo In olistNotifyInfo
                                        lstStIDFile.AddRange(osmallnotify.idFile)
                                    Next
                                    ovdocClass.SendMessageNotify(oResultNotify.mail, lstStIDFile, ClVdoc.enTypeMessage.Notification, oResultNotify.language, oResultNotify.message, oResultNotify.Subject)
                                End If
                            Next
                        End If
                    End If
                End If
            End If
            ' The failing command data goes back to the caller only when the run failed.
            If blStatusExport = False Then v_ReturnppoData = lstDataError.ToArray

            cGenerate.Release(False)
            cGenerate = Nothing
            ClearTemporaryPDF()
            Try
                ' Deletion errors are ignored; the folder may not exist when no PDF was made.
                Directory.Delete(stTempFolderPDF, True)
            Catch ex As Exception
            End Try
            Return blStatusExport

        Catch ex As Exception
            myStandard.myCAD_WriteInLog("Error in ExportFiles", False)
            myStandard.myCAD_WriteInLog(ex.Message, False)
            Return False
        Finally
            If Not oSQLAdp Is Nothing Then oSQLAdp.Close()
        End Try
    End Function

    ''' <summary>
    ''' Sync export: each exported file is copied under the root from TaskExportDoc_WindFolderSync
    ''' plus its own relative directory. Product data, one CONFIGURATION element per configuration,
    ''' is written to numbered XML files in a temp folder, and those files are copied to the root. A
    ''' StartExe failure at the end marks every file Err.
    ''' </summary>
    Public Function ExportFilesSync(ByVal lsFilesAndFolder As List(Of FileAndParent), ByVal _redmCmd As EdmCmd, ByRef oTaskInstance As IEdmTaskInstance, ByRef v_ReturnppoData As System.Array) As Boolean
        Dim oSQLAdp As ePDMGatewayStandard2014.Talsaro.EPDM.Library.clRequestSQL = Nothing

        Try
            'creation du dossier d'export
            Dim stTempExportFolder As String = Path.Combine(Path.GetTempPath(), "EpdmGatewayExport" & Date.Now.Ticks.ToString)
            oSQLAdp = New ePDMGatewayStandard2014.Talsaro.EPDM.Library.clRequestSQL(myStandard, rdVault, rtcmTaskConfigMng.Configuration.ExportSQLUser, rtcmTaskConfigMng.Configuration.ExportSQLPassword)
            oSQLAdp.CreateConnection()

            Dim stXmlFilePath As String
            Dim lstTempXmlFile As New List(Of String)

            Dim blStatusExport As Boolean = True
            Dim xmlarticleroot As XmlNode = Nothing

            Dim intProgress As Integer = 0
            Dim lstFileToFolderVdoc As List(Of FileToFolderVdoc) = New List(Of FileToFolderVdoc)
            Dim lstDataError As New List(Of EdmCmdData)

            Dim lstNotifyInfo As New List(Of Notifyinfo)

            myStandard.myCAD_WriteInLog(myStandard.mcmyCAD.Traduction2("msg246", "", "", "", "", "", ""), False)
            ' The temp folder is always created, because the XML chunks and StartExe use it.
            myStandard.mcIO.CreateFolder(stTempExportFolder)
            Dim ilCount As Integer = lsFilesAndFolder.Count
            oTaskInstance.SetProgressRange(ilCount, 0, myStandard.mcmyCAD.Traduction2("msg246", "", "", "", "", "", ""))
            cGenerate = New GeneratePDF(rdVault, _redmCmd, myStandard, False)
            stTempFolderPDF = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
            Dim stWindFolderPath As String = ""

            Dim sFilename As String = ""

            For Each oFnP As FileAndParent In lsFilesAndFolder

                Try
                    Dim sResultComment As String = ""
                    oTaskInstance.SetProgressPos(intProgress, myStandard.mcmyCAD.Traduction2("msg232", "", "", "", "", "", "") & " " & oFnP.EpdmFile.Name & " " & (intProgress + 1) & "/" & ilCount)
                    myStandard.myCAD_WriteInLog(myStandard.mcmyCAD.Traduction2("msg232", "", "", "", "", "", "") & oFnP.EpdmFile.Name, False)
                    If IsExtentionToExport(Path.GetExtension(oFnP.EpdmFile.Name)) = False Then
                        myStandard.myCAD_WriteInLog(vbTab & myStandard.mcmyCAD.Traduction2("msg235", "", "", "", "", "", ""), False)
                        ' The counter is raised here because Continue For skips the increment at
                        ' the bottom.
                        intProgress += 1
                        Continue For
                    End If

                    'Identifier la classe de l'article
                    Dim oExportVar As Dictionary(Of String, List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut)) = New Dictionary(Of String, List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut))
                    Dim ofieldConvert As FieldConverter2 = Nothing
                    If rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportVar Then
                        ' Each configuration gets its own converter and attribute list, keyed by
                        ' configuration name. The converter kept for paths and names is the first
                        ' one, replaced by a configuration named "" or "@": with "Default" then
                        ' "@", the "@" converter is kept.
                        Dim stConfigList As IEdmStrLst5 = oFnP.EpdmFile.GetConfigurations(Nothing)
                        Dim posConfig As IEdmPos5 = stConfigList.GetHeadPosition
                        Do While posConfig.IsNull = False
                            Dim value As String = stConfigList.GetNext(posConfig)
                            Dim ofieldConvert2 As New FieldConverter2(oFnP.EpdmFile, oFnP.ParentFolder, value, oSQLAdp, myStandard, False, dtForceDate, -1, False)
                            If ofieldConvert Is Nothing Then ofieldConvert = ofieldConvert2
                            If value = "" Or value = "@" Then ofieldConvert = ofieldConvert2
                            Dim colConfAttrib As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut)
                            If rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportAllVar Then
                                colConfAttrib = GetAllExtractAttribut(ofieldConvert2, oFnP.EpdmFile.Name, sResultComment)
                            Else
                                colConfAttrib = GetExtractAttribut(ofieldConvert2, oFnP.EpdmFile.Name, sResultComment)
                            End If
                            ' A configuration whose extraction returned Nothing gets no dictionary
                            ' entry.
                            If colConfAttrib Is Nothing = False Then oExportVar.Add(value, colConfAttrib)
                        Loop

                    Else
                        ' Without variable export, a single converter for the "" configuration
                        ' serves names and paths.
                        oExportVar = Nothing
                        ofieldConvert = New FieldConverter2(oFnP.EpdmFile, oFnP.ParentFolder, "", oSQLAdp, myStandard, False, dtForceDate, -1, True)
                    End If
                    ofieldConvert.ValueCounterInterne = GTW_Global.InternalTaskCounter

                    ' The XML base name is expanded only for the first exported file, so every
                    ' chunk of the run shares it.
                    If sFilename = "" Then sFilename = RegularExpressions.Regex.Replace(rtcmTaskConfigMng.Configuration.TaskExportDoc_NameXmlOne, "[|]{1}([^|]*)[|]{1}", New RegularExpressions.MatchEvaluator(AddressOf ofieldConvert.matchEvaluatorFunction))


                    'calcul du folder cible
                    If stWindFolderPath = "" Then stWindFolderPath = RegularExpressions.Regex.Replace(rtcmTaskConfigMng.Configuration.TaskExportDoc_WindFolderSync, "[|]{1}([^|]*)[|]{1}", New RegularExpressions.MatchEvaluator(AddressOf ofieldConvert.matchEvaluatorFunction))
                    Dim stsousdir As String = RegularExpressions.Regex.Replace(rtcmTaskConfigMng.Configuration.TaskExportDoc_WindFolderSync & "|I#relativedirectory|", "[|]{1}([^|]*)[|]{1}", New RegularExpressions.MatchEvaluator(AddressOf ofieldConvert.matchEvaluatorFunction))
                    myStandard.mcPdm.CheckAndCreateFolder(Path.Combine(stWindFolderPath, stsousdir), rdVault)
                    SelectFolderID = stsousdir.Replace(stWindFolderPath, "")


                    ' May save a chunk of 100 products and return Nothing, so the next product
                    ' starts a new document.
                    xmlarticleroot = CreateXMLInfoSync(xmlarticleroot, ofieldConvert, sResultComment, oExportVar, lstTempXmlFile, stTempExportFolder, sFilename)
                    oExportVar = Nothing
                    ' The copy goes to stsousdir, which may differ from the root-combined folder
                    ' created above.
                    If ExportDocumentInWindows(ofieldConvert, oFnP.EpdmFile, oFnP.ParentFolder, stsousdir) = False Then
                        oFnP.Status = FileAndParent.enmStatus.Err
                        blStatusExport = False
                        lstDataError.Add(oFnP.CurrentCmdData)
                        If rtcmTaskConfigMng.Configuration.TaskExportDoc_UpdateVarStatus Then
                            SetVarStatus(oSQLAdp.p_SQLConnection, oFnP.EpdmFile, rtcmTaskConfigMng.Configuration.TaskExportDoc_NameVarStatus, False)
                        End If
                        myStandard.myCAD_WriteInLog(vbTab & myStandard.mcmyCAD.Traduction2("msg233", "", "", "", "", "", ""), False)
                    Else
                        If rtcmTaskConfigMng.Configuration.TaskExportDoc_UpdateVarStatus Then
                            If SetVarStatus(oSQLAdp.p_SQLConnection, oFnP.EpdmFile, rtcmTaskConfigMng.Configuration.TaskExportDoc_NameVarStatus, True) = False Then blStatusExport = False
                        End If
                        oFnP.Status = FileAndParent.enmStatus.OK
                        myStandard.myCAD_WriteInLog(vbTab & myStandard.mcmyCAD.Traduction2("msg234", "", "", "", "", "", ""), False)
                    End If
                Catch ex As Exception
                    myStandard.myCAD_WriteInLog("Failed to export " & oFnP.EpdmFile.GetLocalPath(oFnP.ReferenceFolderID), False)
                    myStandard.myCAD_WriteInLog(ex.Message, False)
                    blStatusExport = False
                    lstDataError.Add(oFnP.CurrentCmdData)
                End Try
                intProgress += 1
            Next
            oTaskInstance.SetProgressPos(0, "")

            ' Products left after the last full chunk are saved under the next number; when a
            ' flush has just emptied xmlMan, no extra file is written.
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportVar AndAlso xmlMan IsNot Nothing Then
                stXmlFilePath = Path.Combine(stTempExportFolder, sFilename & "-" & Format(intNbXML, "#000") & ".xml")
                lstTempXmlFile.Add(stXmlFilePath)
                xmlMan.Save(stXmlFilePath)
            End If
            ' Each temp XML gets the XSLT, is copied into the sync root and starts the per-file
            ' StartExe; exceptions go to the outer Catch.
            lstTempXmlFile.ForEach(Function(m1) ApplyXSLAndCopyFile(m1, Tools.AddOnlyKnownExtension(Path.Combine(stWindFolderPath, Path.GetFileName(m1)), ".xml", rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)))

            ' A failing StartExe marks every file as Err.
            If Not SharedFunction.StartExe(rtcmTaskConfigMng, myStandard, stTempExportFolder, "", False) Then
                For Each oFnP As FileAndParent In lsFilesAndFolder
                    oFnP.Status = FileAndParent.enmStatus.Err
                Next
                Throw New ApplicationException(vbTab & vbTab & myStandard.mcmyCAD.Traduction2("msg181-1", "", "", "", "", "", ""))
            End If

            If blStatusExport = False Then v_ReturnppoData = lstDataError.ToArray
            cGenerate.Release(False)
            cGenerate = Nothing
            Return blStatusExport

        Catch ex As Exception
            myStandard.myCAD_WriteInLog("Error in ExportFiles", False)
            myStandard.myCAD_WriteInLog(ex.Message, False)
            Return False
        Finally
            If Not oSQLAdp Is Nothing Then oSQLAdp.Close()
        End Try
    End Function

    ''' <summary>
    ''' Turns command data into file/folder pairs. Only entries whose mlLongData1 marks a file and
    ''' whose file and folder IDs are non-zero and resolve are kept; resolve errors skip the entry
    ''' silently. Each pair keeps its command data so that failures can be reported back.
    ''' </summary>
    Private Function GetAllFilesAndFolders(ByVal v_ppoData As Array) As List(Of FileAndParent)
        Dim lsFilesAndFolders As List(Of Addins_ePDMGateway.FileAndParent) = New List(Of Addins_ePDMGateway.FileAndParent)
        Dim oFile As IEdmFile5 = Nothing
        Dim oParent As IEdmFolder5 = Nothing
        Try
            For Each oEDMData As EdmCmdData In v_ppoData
                oFile = Nothing
                oParent = Nothing

                Dim oLocalCMDData As EdmCmdData = oEDMData

                Dim lFileID As Integer = oLocalCMDData.mlObjectID1
                Dim lFolderID As Integer = oLocalCMDData.mlObjectID2

                If oLocalCMDData.mlLongData1 = EdmObjectType.EdmObject_File Then
                    Try
                        If lFileID <> 0 Then
                            oFile = CType(rdVault.GetObject(EdmObjectType.EdmObject_File, lFileID), IEdmFile5)
                        Else
                            oFile = Nothing
                        End If
                        If lFolderID <> 0 Then
                            oParent = CType(rdVault.GetObject(EdmObjectType.EdmObject_Folder, lFolderID), IEdmFolder5)
                        Else
                            oParent = Nothing
                        End If
                    Catch ex As Exception
                    End Try
                End If
                If (oFile IsNot Nothing) AndAlso (oParent IsNot Nothing) AndAlso (oFile IsNot Nothing) Then
                    lsFilesAndFolders.Add(New FileAndParent(oFile, oParent) With {.CurrentCmdData = oLocalCMDData})
                End If

            Next

        Catch ex As Exception
            myStandard.myCAD_WriteInLog(vbTab & "Error in GetallFilesAndFolders", False)
            myStandard.myCAD_WriteInLog(vbTab & ex.Message, False)
        End Try
        Return lsFilesAndFolders
    End Function

    ''' <summary>
    ''' Writes the success or failure value into variable stVar for every configuration of the file.
    ''' With Flags 4 or 8 it writes through the file's variable enumerator; if that fails and a SQL
    ''' connection exists, or when the flags differ, it writes the rows directly in one SQL
    ''' transaction.
    ''' </summary>
    Private Function SetVarStatus(ByVal sqlConnection As OleDbConnection, ByVal edmfile As IEdmFile5, ByVal stVar As String, ByVal blStatus As Boolean) As Boolean
        Try
            Dim stValue As String
            If blStatus Then
                stValue = rtcmTaskConfigMng.Configuration.TaskExportDoc_ValueVarStatusSucess
            Else
                stValue = rtcmTaskConfigMng.Configuration.TaskExportDoc_ValueVarStatusEchec
            End If

            Dim var As IEdmVariable5 = Nothing
            var = CType(rdVault, IEdmVariableMgr5).GetVariable(stVar)
            If var.Flags = 4 Or var.Flags = 8 Then
                Dim ofile As IEdmEnumeratorVariable5 = edmfile.GetEnumeratorVariable("")
                Try
                    Dim stConfigList As IEdmStrLst5 = edmfile.GetConfigurations(Nothing)
                    Dim posConfig As IEdmPos5 = stConfigList.GetHeadPosition
                    Do While posConfig.IsNull = False
                        Dim valueName As String = stConfigList.GetNext(posConfig)
                        ' Each configuration name gets the same value; CloseFile(True) after the
                        ' loop saves them together.
                        ofile.SetVar(stVar, valueName, stValue, False)
                    Loop
                Catch ex As Exception
                    ' On failure the enumerator is closed without saving; without SQL the method
                    ' logs and returns False, with SQL it jumps to the database route.
                    CObj(ofile).CloseFile(False)
                    If sqlConnection Is Nothing Then
                        myStandard.myCAD_WriteInLog(vbTab & myStandard.mcmyCAD.Traduction2("msg245", stVar, "", "", "", "", "") & ex.Message, False)
                        myStandard.myCAD_WriteInLog(vbTab & myStandard.mcmyCAD.Traduction2("ucTaskExportDocOptionsEx.swflInfoUpdate.Text", "", "", "", "", "", ""), False)
                    Else
                        GoTo GetVarConfig
                    End If
                    Return False
                End Try
                CObj(ofile).CloseFile(True)
                Return True
            End If

GetVarConfig:
            ' Without a connection the database route cannot run, so the method fails.
            If sqlConnection Is Nothing Then
                myStandard.myCAD_WriteInLog(myStandard.mcmyCAD.Traduction2("msg057-1", stVar, "", "", "", "", ""), False)
                Return False
            End If
            Dim lstArticleID As List(Of Integer) = New List(Of Integer)
            Dim stConfigList1 As IEdmStrLst5 = edmfile.GetConfigurations(Nothing)
            Dim posConfig1 As IEdmPos5 = stConfigList1.GetHeadPosition
            Do While posConfig1.IsNull = False
                Dim valueName As String = stConfigList1.GetNext(posConfig1)
                ' Configurations unknown to the database (ID -1) are skipped.
                Dim lngArticleID As Integer = myStandard.mcPdm.GetConfigurationId(valueName, sqlConnection)
                If lngArticleID <> -1 Then lstArticleID.Add(lngArticleID)
            Loop

            'Changer la variable dans la base SQL
            Dim openSQLTransaction As OleDbTransaction = sqlConnection.BeginTransaction
            Try
                For Each lngArticleID As Integer In lstArticleID
                    myStandard.mcPdm.SetVariableValue(sqlConnection, openSQLTransaction, var.ID, edmfile.ID, lngArticleID, edmfile.CurrentVersion, stValue)
                Next

            Catch ex As Exception
                openSQLTransaction.Rollback()
                myStandard.myCAD_WriteInLog(myStandard.mcmyCAD.Traduction2("msg059", stVar, "", "", "", "", ""), False)
                Return False
            End Try
            openSQLTransaction.Commit()

            Return True
        Catch ex As Exception
            myStandard.myCAD_WriteInLog(vbTab & "Error in SetVarStatus", False)
            myStandard.myCAD_WriteInLog(vbTab & ex.Message, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks the extension, dot included (".pdf"), against each ";"-separated pattern of
    ''' TaskExportDoc_FilterExtension using CheckEgalityWithJoker. An empty or missing filter is set
    ''' to "*" in the configuration itself before the test.
    ''' </summary>
    Private Function IsExtentionToExport(ByVal stExtension As String) As Boolean
        Try
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_FilterExtension Is Nothing Or rtcmTaskConfigMng.Configuration.TaskExportDoc_FilterExtension = "" Then
                rtcmTaskConfigMng.Configuration.TaskExportDoc_FilterExtension = "*"
            End If
            Dim astExtension As String() = rtcmTaskConfigMng.Configuration.TaskExportDoc_FilterExtension.Split(";")
            For Each stFilter As String In astExtension
                If myStandard.mcStrings.CheckEgalityWithJoker(stExtension, stFilter, False) Then Return True
            Next
            Return False
        Catch ex As Exception
            myStandard.myCAD_WriteInLog("Error in IsExtentionToExport", False)
            myStandard.myCAD_WriteInLog(ex.Message, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Gets a local copy, unless the file is locked on this computer, where the existing local file
    ''' is used, then copies the result of GetFinallyPathToSend (original, PDF or zip) into the
    ''' export folder under its own file name. The rename option does not affect this copy's name,
    ''' because the fileName returned is not used.
    ''' </summary>
    Private Function ExportDocumentInWindows(ByVal ofieldConvert As ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2, ByVal riedmFile As IEdmFile5, ByVal riedmParentFolder As IEdmFolder5, ByVal stPathFolderExport As String) As Boolean
        Try
            'sortir le fichier temp
            Dim ostr As Object = Nothing
            If Not riedmFile.IsLocked Then
                riedmFile.GetFileCopy(0, ostr, Nothing, 1, "")
            Else
                If riedmFile.LockedOnComputer <> My.Computer.Name Then
                    riedmFile.GetFileCopy(0, ostr, Nothing, 1, "")
                End If
            End If

            Dim stPathToSend As String = GetFinallyPathToSend(riedmFile, riedmParentFolder, ofieldConvert, "")

            Return myStandard.mcmyCAD.CopyTempFileInFolderExport(rdVault, stPathToSend, Path.Combine(stPathFolderExport, Path.GetFileName(stPathToSend)))
        Catch ex As Exception
            myStandard.myCAD_WriteInLog("Error in ExportDocumentInWindows", False)
            myStandard.myCAD_WriteInLog(ex.Message, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the title, class, description and attribute list, gets the file, PDF or zip to send,
    ''' optionally deletes a same-named copy, then creates and files the document. URIFile receives
    ''' the new document ID; False means nothing was filed.
    ''' </summary>
    Private Function ExportDocumentationDoc(ByVal ofieldConvert As ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2, ByVal riedmFile As IEdmFile5, ByVal riedmParentFolder As IEdmFolder5, ByVal stPathFolderExport As String, ByVal oExportVar As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut), ByRef URIFile As String, ByVal sClass As String) As Boolean
        Try
            Dim stOldName As String = riedmFile.GetLocalPath(riedmParentFolder.ID)

            Dim stDescription As String = ""
            Dim bversion As Boolean = ovdocClass.IsVersioningEnable AndAlso Val(ovdocClass.MajorVersion) >= 10
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocArchiveDoc Then
                ' The archive option puts today plus TaskExportDoc_VdocArchiveNumberDay days into
                ' the description as dd/MM/yyyy.
                Dim ddate As Date = Date.Today.AddDays(rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocArchiveNumberDay)
                stDescription = ddate.ToString("dd/MM/yyyy")
            End If

            Dim stTitle As String = RegularExpressions.Regex.Replace(rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocFieldDescription, "[|]{1}([^|]*)[|]{1}", New RegularExpressions.MatchEvaluator(AddressOf ofieldConvert.matchEvaluatorFunction))
            Dim stClasseName As String = RegularExpressions.Regex.Replace(rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocFieldType, "[|]{1}([^|]*)[|]{1}", New RegularExpressions.MatchEvaluator(AddressOf ofieldConvert.matchEvaluatorFunction))
            ' An empty title falls back to the local file name; the sClass argument overrides the
            ' class template, and "general" is the last fallback.
            If stTitle = "" Then stTitle = Path.GetFileName(stOldName)
            If sClass <> "" Then stClasseName = sClass
            If stClasseName = "" Then stClasseName = "general"

            Dim oVarList As List(Of String()) = Nothing
            If Not oExportVar Is Nothing Then
                oVarList = New List(Of String())
                For i As Integer = 0 To oExportVar.Count - 1
                    Dim oattribut As Attribut = oExportVar(i)
                    ' ErpProperty is lowercased on the Attribut itself, and a name already in the
                    ' list is skipped, so only its first value is sent.
                    oattribut.ErpProperty = oattribut.ErpProperty.ToLower
                    If oVarList.Exists(Function(m) m(0) = oattribut.ErpProperty) = False Then
                        'modif du 20/09/2018 
                        'recherche si c'est la variable  à convertir est en date

                        If rtcmTaskConfigMng.Configuration.TaskExportDoc_CheckDateTechCenter AndAlso lstDateName.Exists(Function(m) (Regex.Replace(myStandard.mcStrings.RemoveDiacritics(m.ToLower), "[^A-Za-z0-9]", "") = Regex.Replace(myStandard.mcStrings.RemoveDiacritics(oattribut.ErpProperty.ToLower), "[^A-Za-z0-9]", ""))) Then
                            If oattribut.EpdmProperty <> "" Then
                                'c'est une date a convertir on passe au format iso
                                Try
                                    ' The PDM date format defaults to dd/MM/yyyy, and Y, m and D
                                    ' are turned into y, M and d; the result is written back into
                                    ' the configuration, so "DD/mm/YYYY" becomes "dd/MM/yyyy".
                                    If Me.rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocDateFormatPDM Is Nothing OrElse Me.rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocDateFormatPDM = "" Then Me.rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocDateFormatPDM = "dd/MM/yyyy"

                                    Me.rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocDateFormatPDM = Me.rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocDateFormatPDM.Replace("Y", "y")
                                    Me.rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocDateFormatPDM = Me.rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocDateFormatPDM.Replace("m", "M")
                                    Me.rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocDateFormatPDM = Me.rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocDateFormatPDM.Replace("D", "d")
                                    Dim ddateCultureSys As DateTime
                                    Try
                                        ' Exact parsing with the current culture comes first;
                                        ' DateTime.Parse is the fallback, and if that fails too
                                        ' the outer Catch logs msg294 and msg295 and leaves the
                                        ' attribute out.
                                        ddateCultureSys = DateTime.ParseExact(oattribut.EpdmProperty, rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocDateFormatPDM, System.Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.None)
                                    Catch exD As Exception
                                        ddateCultureSys = DateTime.Parse(oattribut.EpdmProperty)
                                        myStandard.myCAD_WriteInLog(myStandard.myCAD_WriteInLog(myStandard.mcmyCAD.Traduction2("msg291", "", "", "", "", "", ""), False) & rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocDateFormatPDM & myStandard.myCAD_WriteInLog(myStandard.mcmyCAD.Traduction2("msg292", "", "", "", "", "", "") & oattribut.ErpProperty & " = " & ddateCultureSys.ToString, False), False)
                                    End Try

                                    ' The date is read in this machine's time zone. The value is
                                    ' sent in "s" format followed by "Z", i.e.
                                    ' yyyy-MM-ddTHH:mm:ssZ.
                                    Dim oTimeZone As TimeZoneInfo = TimeZoneInfo.Local
                                    ' On a machine two hours ahead of UTC, a parsed midnight
                                    ' becomes 22:00 of the day before, sent as "...T22:00:00Z".
                                    oVarList.Add(New String() {oattribut.ErpProperty, TimeZoneInfo.ConvertTimeToUtc(ddateCultureSys, oTimeZone).ToString("s") & "Z", "date"})
                                    myStandard.myCAD_WriteInLog("Attribut:" & Regex.Replace(myStandard.mcStrings.RemoveDiacritics(oattribut.ErpProperty.ToLower), "[^A-Za-z0-9]", "") & ", Value:" & ddateCultureSys.ToString & "ConvertToTimezone : " & TimeZoneInfo.ConvertTimeToUtc(ddateCultureSys, oTimeZone).ToString("s") & "Z , Type: date", False)
                                Catch ex As Exception
                                    myStandard.myCAD_WriteInLog(myStandard.mcmyCAD.Traduction2("msg294", "", "", "", "", "", "") & Regex.Replace(myStandard.mcStrings.RemoveDiacritics(oattribut.ErpProperty.ToLower), "[^A-Za-z0-9]", "") & myStandard.mcmyCAD.Traduction2("msg295", "", "", "", "", "", "") & ex.Message, False)
                                End Try

                            Else
                                ' A date attribute with an empty value is logged with msg296 and
                                ' left out.
                                myStandard.myCAD_WriteInLog(myStandard.mcmyCAD.Traduction2("msg294", "", "", "", "", "", "") & Regex.Replace(myStandard.mcStrings.RemoveDiacritics(oattribut.ErpProperty.ToLower), "[^A-Za-z0-9]", "") & myStandard.mcmyCAD.Traduction2("msg296", "", "", "", "", "", ""), False)
                            End If
                        Else
                            ' Every other attribute is sent as a string with its value unchanged.
                            oVarList.Add(New String() {oattribut.ErpProperty, oattribut.EpdmProperty, "string"})
                            myStandard.myCAD_WriteInLog("Attribut: " & Regex.Replace(myStandard.mcStrings.RemoveDiacritics(oattribut.ErpProperty.ToLower), "[^A-Za-z0-9]", "") & ", Value: " & oattribut.EpdmProperty & " , Type: string", False)
                        End If
                    End If
                Next
            End If

            Dim objectCopy As Object = Nothing
            If Not riedmFile.IsLocked Then
                riedmFile.GetFileCopy(0, objectCopy, Nothing, 1, "")
            Else
                If riedmFile.LockedOnComputer <> My.Computer.Name Then
                    riedmFile.GetFileCopy(0, objectCopy, Nothing, 1, "")
                End If
            End If

            Dim fileName As String = ""
            ' fileName receives the name to use in the document space: the PDF name, the zip name
            ' or the renamed file name.
            Dim stPathToSend As String = GetFinallyPathToSend(riedmFile, riedmParentFolder, ofieldConvert, fileName)
            ' A file whose extension is not in the dependency list is sent as it is, without a zip.
            Dim blSendZip As Boolean = rtcmTaskConfigMng.Configuration.TaskExportDoc_SendAlldependencies AndAlso stPathToSend <> stOldName
            'suppression du ficher si option de remplacement
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_EraseFile AndAlso bversion = False Then
                ' With erase on and no versioning, a copy whose reference equals the name of the
                ' path to send, ignoring case, is deleted before the upload.
                Dim rlFileVault As XmlNode = ovdocClass.GetFilesByFolder(stPathFolderExport).Find(Function(m1 As XmlNode) (m1.Attributes("reference").Value.ToString.ToLower = Path.GetFileName(stPathToSend).ToLower))
                If Not rlFileVault Is Nothing Then ovdocClass.DeleteFile(rlFileVault.Attributes("reference").Value.ToString, rlFileVault.Attributes("protocol-uri").Value.ToString, True)
            End If

            Dim stFileID As String = ""
            Dim sourcecheckin As Boolean = False
            'Creation du document
            Dim documentID As String = ovdocClass.CreateDocument(stPathToSend, rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocTimeOut, sourcecheckin, blSendZip, stFileID)
            ' When CreateDocument sets sourcecheckin, the code authenticates again and retries
            ' once with the same arguments.
            If sourcecheckin = True Then
                ovdocClass.Authentification()
                documentID = ovdocClass.CreateDocument(stPathToSend, rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocTimeOut, sourcecheckin, blSendZip, stFileID)
            End If

            If documentID <> "" Then
                myStandard.myCAD_WriteInLog(myStandard.mcmyCAD.Traduction2("msg289", "", "", "", "", "", "") & stClasseName, False)
                ' An empty result from AddDocument means failure; otherwise its value becomes
                ' URIFile for notification.
                Dim resultID As String = ovdocClass.AddDocument(documentID, stPathFolderExport, fileName, stTitle, stClasseName, oVarList, lstCollectionName, rtcmTaskConfigMng.Configuration.TaskExportDoc_SeparatorList, stDescription, blSendZip, stFileID)
                If resultID = "" Then Return False
                URIFile = resultID
            Else
                Return False
            End If

            Return True
        Catch ex As Exception
            myStandard.myCAD_WriteInLog("Error in ExportDocumentinvDoc", False)
            myStandard.myCAD_WriteInLog(ex.Message, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Display name only: when a PDF option applies, ".PDF" is appended to the whole vault name, so
    ''' "a.slddrw" shows as "a.slddrw.PDF".
    ''' </summary>
    Private Function GetFinallyName(ByVal riedmFile As IEdmFile5, ByVal riedmParentFolder As IEdmFolder5) As Object
        Dim stVaultName As String = riedmFile.Name
        If rtcmTaskConfigMng.Configuration.TaskExportDoc_PDF2D AndAlso Path.GetExtension(stVaultName).ToLower = ".slddrw" Then
            GetFinallyName = stVaultName & ".PDF"
        ElseIf rtcmTaskConfigMng.Configuration.TaskExportDoc_PDF3D AndAlso Path.GetExtension(stVaultName).ToLower.StartsWith(".sld") Then
            GetFinallyName = stVaultName & ".PDF"
        Else
            GetFinallyName = stVaultName
        End If
    End Function

    ''' <summary>
    ''' Returns the path of what will be sent and sets fileName to the name to give it. Drawings (2D
    ''' option) and any ".sld*" file (3D option) are converted to PDF; with SendAlldependencies,
    ''' listed extensions are zipped with their dependencies; anything else is the local file,
    ''' optionally renamed.
    ''' </summary>
    Private Function GetFinallyPathToSend(ByVal riedmFile As IEdmFile5, ByVal riedmParentFolder As IEdmFolder5, ByVal fieldConvert As ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2, ByRef fileName As String) As String
        Dim stVaultName As String = riedmFile.GetLocalPath(riedmParentFolder.ID)
        fileName = Path.GetFileName(stVaultName)

        If rtcmTaskConfigMng.Configuration.TaskExportDoc_PDF2D AndAlso Path.GetExtension(stVaultName).ToLower = ".slddrw" Then
            Dim stNamePlusExtension As String
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_PDF2DName = Nothing Then
                stNamePlusExtension = "|I#filename|"
            Else
                stNamePlusExtension = rtcmTaskConfigMng.Configuration.TaskExportDoc_PDF2DName
            End If
            stNamePlusExtension = RegularExpressions.Regex.Replace(stNamePlusExtension, "[|]{1}([^|]*)[|]{1}", New RegularExpressions.MatchEvaluator(AddressOf fieldConvert.matchEvaluatorFunction))
            ' The PDF is written into this run's temp folder and recorded for ClearTemporaryPDF.
            Dim stvaultnamePDF As String = cGenerate.ConvertFile(riedmFile, riedmParentFolder, False, False, stNamePlusExtension, stTempFolderPDF)
            lstTempPDF.Add(stvaultnamePDF)
            fileName = Path.GetFileName(stvaultnamePDF)
            Return stvaultnamePDF
        ElseIf rtcmTaskConfigMng.Configuration.TaskExportDoc_PDF3D AndAlso Path.GetExtension(stVaultName).ToLower.StartsWith(".sld") Then
            Dim stNamePlusExtension As String
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_PDF3DName = Nothing Then
                stNamePlusExtension = "|I#filename|"
            Else
                stNamePlusExtension = rtcmTaskConfigMng.Configuration.TaskExportDoc_PDF3DName
            End If
            stNamePlusExtension = RegularExpressions.Regex.Replace(stNamePlusExtension, "[|]{1}([^|]*)[|]{1}", New RegularExpressions.MatchEvaluator(AddressOf fieldConvert.matchEvaluatorFunction))
            Dim stvaultnamePDF As String = cGenerate.ConvertFile(riedmFile, riedmParentFolder, False, False, stNamePlusExtension, stTempFolderPDF)
            lstTempPDF.Add(stvaultnamePDF)
            fileName = Path.GetFileName(stvaultnamePDF)
            Return stvaultnamePDF
        Else
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_SendAlldependencies Then
                ' The list is lowercased and split on ";", and the file extension is tested for an
                ' exact entry; the trailing ";" leaves an empty entry, so a file without an
                ' extension also matches.
                If ".smg;.smgGeom;.dcm;.sat;.asat;.sab;.asab;._pd;_pd;.model;.dlv;.dlv3;.exp;.model;.dlv;.dlv3;.exp;.session;.CATDrawing;.CATPart;.CATProduct;.3dxml;.sdt;.cdt;.idt;.cgr;.ol;.ed;.edz;.pvs;.pvz;.fbx;.gltf;.bin;.glb;.ifc;.ifcxml;.ifczip;.igs;.iges;.ipt;.iam;.jt;.obj;.x_t;.x_b;.xmt_txt;.xmt_bin;.plmxml;.c3s;.prt;.prt.*;.xpr;.asm;.asm.*;.xas;.rvt;.rfa;.3dm;.rf;.dft;.par;.psm;.asm;.sldprt;.sldasm;.stp;.step;.stpZ;.stl;.prt;.vda;".ToLower.Split(";".Chars(0)).Contains(System.IO.Path.GetExtension(riedmFile.Name).ToLower()) Then
                    Dim stPrincipaleFile As String = myStandard.mcPdm.CreateZipWithDependencies(riedmFile, riedmParentFolder)
                    fileName = Path.GetFileName(stPrincipaleFile)
                    Return stPrincipaleFile
                End If
            End If

            ' Renaming changes only fileName, never the returned path. An empty expansion keeps
            ' the original name; otherwise the original extension is appended.
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_RenameFileNameWithExport Then
                If rtcmTaskConfigMng.Configuration.TaskExportDoc_NamedRenameFileNameWithExport = Nothing Then
                    fileName = "|I#filename|"
                Else
                    fileName = rtcmTaskConfigMng.Configuration.TaskExportDoc_NamedRenameFileNameWithExport
                End If
                fileName = RegularExpressions.Regex.Replace(fileName, "[|]{1}([^|]*)[|]{1}", New RegularExpressions.MatchEvaluator(AddressOf fieldConvert.matchEvaluatorFunction))
                If String.IsNullOrEmpty(fileName) Then
                    fileName = Path.GetFileName(stVaultName)
                Else
                    fileName = fileName & Path.GetExtension(stVaultName)
                End If
            End If
            Return stVaultName
        End If
    End Function

    ''' <summary>
    ''' Deletes every generated PDF that still exists and logs each attempt; a failed delete is
    ''' logged with its stack trace and the loop goes on. lstTempPDF itself is not emptied.
    ''' </summary>
    Private Sub ClearTemporaryPDF()
        Try
            For Each stvaultnamePDF As String In lstTempPDF
                If File.Exists(stvaultnamePDF) Then
                    myStandard.myCAD_WriteInLog(myStandard.mcmyCAD.Traduction2("DocPublication.msg028", "", "", "", "", "", ""), False)
                    Try
                        File.Delete(stvaultnamePDF)
                        myStandard.myCAD_WriteInLog(myStandard.mcmyCAD.Traduction2("DocPublication.msg029", "", "", "", "", "", ""), False)
                    Catch ex As Exception
                        myStandard.myCAD_WriteInLog(myStandard.mcmyCAD.Traduction2("DocPublication.msg030", "", "", "", "", "", "") & ex.StackTrace, False)
                    End Try
                End If
            Next
        Catch ex As Exception
            myStandard.myCAD_WriteInLog("Error in ClearTemporaryPDF", False)
            myStandard.myCAD_WriteInLog(ex.Message, False)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one file's product XML into its own new temp folder, copies it into SelectFolderID
    ''' through ApplyXSLAndCopyFile, then resets xmlMan. Passing Nothing as the root makes
    ''' CreateXMLInfo start a new document, so nothing from earlier files is included.
    ''' </summary>
    Private Function ExportAttributOne(ByVal stClassName As String, ByVal stNameFile As String, ByVal oExportVar As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut), ByVal fieldConvert As ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2) As Boolean
        Dim stTempExportFolder As String = Path.Combine(Path.GetTempPath(), "EpdmGatewayExport" & Date.Now.Ticks.ToString)
        Dim stXmlFilePath As String
        Dim stXmlFilePathTmep As String
        Dim lstTempXmlFile As New List(Of String)
        Try
            'creation du dossier temporaire d'export si fichie xml
            myStandard.mcIO.CreateFolder(stTempExportFolder)
            Dim stNamePlusExtension As String = Regex.Replace(stNameFile, "[|]{1}([^|]*)[|]{1}", New RegularExpressions.MatchEvaluator(AddressOf fieldConvert.matchEvaluatorFunction))
            stXmlFilePathTmep = Path.Combine(stTempExportFolder, Path.GetFileName(stNamePlusExtension))
            stXmlFilePath = Tools.AddOnlyKnownExtension(stXmlFilePathTmep, ".xml", rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension)
            stXmlFilePathTmep = Path.Combine(SelectFolderID, Path.GetFileName(stNamePlusExtension))
            lstTempXmlFile.Add(Tools.AddOnlyKnownExtension(stXmlFilePathTmep, ".xml", rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension))
            Dim xmlArticleRoot As XmlNode = Nothing
            CreateXMLInfo(xmlArticleRoot, fieldConvert, stClassName, oExportVar)
            xmlMan.Save(stXmlFilePath)
            lstTempXmlFile.ForEach(Function(m1) ApplyXSLAndCopyFile(Tools.AddOnlyKnownExtension(Path.Combine(stTempExportFolder, Path.GetFileName(m1)), ".xml", rtcmTaskConfigMng.Configuration.ExportListToReplaceExtension), m1))
            xmlMan = Nothing
            Return True
        Catch ex As Exception
            myStandard.myCAD_WriteInLog(vbTab & "Error in ExportDocumentinvDoc", False)
            myStandard.myCAD_WriteInLog(vbTab & ex.Message, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Applies the configured XSLT to the temp XML only when the option is on and the stylesheet
    ''' exists, copies the file to stDestPathXml, then runs StartExe with the destination folder and
    ''' file. Any copy or StartExe failure throws ApplicationException with msg181 or msg181-1.
    ''' </summary>
    Public Function ApplyXSLAndCopyFile(ByVal stTempPathXml As String, ByVal stDestPathXml As String) As Boolean
        If rtcmTaskConfigMng.Configuration.TaskExportDoc_ApplyXSLT AndAlso System.IO.File.Exists(rtcmTaskConfigMng.Configuration.TaskExportDoc_PathXSLT) Then
            ' The transform goes through xmlMan, so it needs the XML document still to be in
            ' memory.
            xmlMan.ApplyXLSTtoDoc(rtcmTaskConfigMng.Configuration.TaskExportDoc_PathXSLT, stTempPathXml)
        End If
        If Not myStandard.mcmyCAD.CopyTempFileInFolderExport(rdVault, stTempPathXml, stDestPathXml) Then Throw New ApplicationException(vbTab & vbTab & myStandard.mcmyCAD.Traduction2("msg181", "", "", "", "", "", "") & stDestPathXml)

        If Not SharedFunction.StartExe(rtcmTaskConfigMng, myStandard, IO.Path.GetDirectoryName(stDestPathXml), stDestPathXml, True) Then Throw New ApplicationException(vbTab & vbTab & myStandard.mcmyCAD.Traduction2("msg181-1", "", "", "", "", "", ""))
        Return True
    End Function

    ''' <summary>
    ''' On the first call it creates the document: root EPDM_GATEWAY with an EPDM_GATEWAY_ACTION
    ''' element (name "Type", value "Export_Articles_2015") and an empty PRODUCTS element. It
    ''' returns the EPDM_GATEWAY node, so each PRODUCT is appended to that root after PRODUCTS. The
    ''' caller keeps the returned node to pass back in for the next file.
    ''' </summary>
    Private Function CreateXMLInfo(ByRef sxmlArticlesNode As XmlNode, ByVal ofieldConvert As ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2, ByVal stClassName As String, ByVal oExportVar As List(Of ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut)) As XmlNode
        If sxmlArticlesNode Is Nothing Then
            xmlMan = New ePDMGatewayStandard2014.Talsaro.Library.XmlManagement("EPDM_GATEWAY", "1.0", "utf-8", True)
            sxmlArticlesNode = xmlMan.FindNode("EPDM_GATEWAY")
            Dim xmlActionNode As XmlNode = xmlMan.oXml.CreateNode(XmlNodeType.Element, "EPDM_GATEWAY_ACTION", "")
            Dim xmlArticleRoot As XmlNode = xmlMan.oXml.CreateNode(XmlNodeType.Element, "PRODUCTS", "")
            sxmlArticlesNode.AppendChild(xmlActionNode)
            sxmlArticlesNode.AppendChild(xmlArticleRoot)
            xmlMan.SetAttributeValue(xmlActionNode, "", "name", "Type")
            xmlMan.SetAttributeValue(xmlActionNode, "", "value", "Export_Articles_2015")
        End If
        'creer le noeud de l'article
        Dim xml_articles As XmlNode = xmlMan.oXml.CreateNode(XmlNodeType.Element, "PRODUCT", "")
        ' name, state and version come from the converter's field tokens, and path is the current
        ' SelectFolderID.
        xmlMan.SetAttributeValue(xml_articles, "", "name", ofieldConvert.getFieldValue("|I#NameWithExtension|", 0))
        xmlMan.SetAttributeValue(xml_articles, "", "class", stClassName)
        xmlMan.SetAttributeValue(xml_articles, "", "state", ofieldConvert.getFieldValue("|I#State|", 0))
        xmlMan.SetAttributeValue(xml_articles, "", "version", ofieldConvert.getFieldValue("|I#Version|", 0))
        xmlMan.SetAttributeValue(xml_articles, "", "path", SelectFolderID)
        'ajouter les variables complementaire si besoin
        If Not oExportVar Is Nothing Then
            ' Each attribute becomes a FIELD child with name, value and type taken from
            ' ErpProperty, EpdmProperty and Format.
            For Each ooption As ePDMGatewayStandard2014.Talsaro.EPDM.Library.Attribut In oExportVar
                Dim xml_article_field As System.Xml.XmlNode = xmlMan.oXml.CreateNode(System.Xml.XmlNodeType.Element, "FIELD", "")
                xmlMan.SetAttributeValue(xml_article_field, "", "name", ooption.ErpProperty)
                xmlMan.SetAttributeValue(xml_article_field, "", "value", ooption.EpdmProperty)
                xmlMan.SetAttributeValue(xml_article_field, "", "type", ooption.Format)
                xml_articles.AppendChild(xml_article_field)
            Next
        End If

        'et dans le noeud root
        sxmlArticlesNode.AppendChild(xml_articles)
        Return sxmlArticlesNode
    End Function

    ''' <summary>
    ''' Sync form of CreateXMLInfo: the returned node is PRODUCTS, each PRODUCT holds one
    ''' CONFIGURATION per dictionary key with FIELD children, and the document is flushed to disk
    ''' every 100 products.
    ''' </summary>
    Private Function CreateXMLInfoSync(ByRef sxmlArticleRootNode As XmlNode, ByVal ofieldConvert As ePDMGatewayStandard2014.Talsaro.EPDM.Library.FieldConverter2, ByVal stClassName As String, ByVal oExportVar As Dictionary(Of String, List(Of Attribut)), ByVal stFileTemp As List(Of String), ByVal stTempExportFolder As String, ByVal stname As String) As XmlNode

        If sxmlArticleRootNode Is Nothing Then
            xmlMan = New ePDMGatewayStandard2014.Talsaro.Library.XmlManagement("EPDM_GATEWAY", "1.0", "utf-8", True)
            Dim xmlRoot As XmlNode = xmlMan.FindNode("EPDM_GATEWAY")
            Dim xmlActionNode As XmlNode = xmlMan.oXml.CreateNode(XmlNodeType.Element, "EPDM_GATEWAY_ACTION", "")
            sxmlArticleRootNode = xmlMan.oXml.CreateNode(XmlNodeType.Element, "PRODUCTS", "")
            xmlRoot.AppendChild(xmlActionNode)
            xmlRoot.AppendChild(sxmlArticleRootNode)
            xmlMan.SetAttributeValue(xmlActionNode, "", "name", "Type")
            xmlMan.SetAttributeValue(xmlActionNode, "", "value", "Export_Articles_2015")
        End If
        'creer le noeud de l'article
        Dim xml_articles As XmlNode = xmlMan.oXml.CreateNode(XmlNodeType.Element, "PRODUCT", "")
        xmlMan.SetAttributeValue(xml_articles, "", "name", ofieldConvert.getFieldValue("|I#NameWithExtension|", 0))
        xmlMan.SetAttributeValue(xml_articles, "", "class", stClassName)
        xmlMan.SetAttributeValue(xml_articles, "", "state", ofieldConvert.getFieldValue("|I#State|", 0))
        xmlMan.SetAttributeValue(xml_articles, "", "version", ofieldConvert.getFieldValue("|I#Version|", 0))
        xmlMan.SetAttributeValue(xml_articles, "", "path", SelectFolderID)
        'ajouter les variables complementaire si besoin
        If Not oExportVar Is Nothing Then
            For Each ooption As KeyValuePair(Of String, List(Of Attribut)) In oExportVar
                Dim m As System.Xml.XmlNode = xmlMan.oXml.CreateNode(XmlNodeType.Element, "CONFIGURATION", "")
                xmlMan.SetAttributeValue(m, "", "Name", ooption.Key)
                For Each onAttribut As Attribut In ooption.Value
                    Dim xml_article_field As System.Xml.XmlNode = xmlMan.oXml.CreateNode(System.Xml.XmlNodeType.Element, "FIELD", "")
                    xmlMan.SetAttributeValue(xml_article_field, "", "name", onAttribut.ErpProperty)
                    xmlMan.SetAttributeValue(xml_article_field, "", "value", onAttribut.EpdmProperty)
                    xmlMan.SetAttributeValue(xml_article_field, "", "type", onAttribut.Format)
                    m.AppendChild(xml_article_field)
                Next
                xml_articles.AppendChild(m)
            Next


        End If
        'et dans le noeud root
        sxmlArticleRootNode.AppendChild(xml_articles)
        ' At 100 products the document is saved as name-NNN.xml (the first one is "-000"), the
        ' path is added to stFileTemp, the counter is raised, and both the node and xmlMan are
        ' cleared so the next product starts a new document.
        If sxmlArticleRootNode.ChildNodes.Count >= 100 Then
            Dim stXmlFilePath As String = Path.Combine(stTempExportFolder, stname & "-" & Format(intNbXML, "#000") & ".xml")
            xmlMan.Save(stXmlFilePath)
            stFileTemp.Add(stXmlFilePath)
            intNbXML += 1
            sxmlArticleRootNode = Nothing
            xmlMan = Nothing
        End If

        Return sxmlArticleRootNode
    End Function

    ''' <summary>
    ''' Returns the configured variables whose class fits the file, skipping empty values, and
    ''' reports the class through stClassArticle. Returns Nothing when no variables are configured
    ''' or on error.
    ''' </summary>
    Private Function GetExtractAttribut(ByVal v_fcFieldConverter As FieldConverter2, ByVal stFileName As String, Optional ByRef stClassArticle As String = "") As List(Of Attribut)
        Try

            Dim olistAttributs As List(Of Attribut) = New List(Of Attribut)
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_ListVariables Is Nothing Then Return Nothing

            Dim lstExportData As List(Of TaskConfigData.ExportData)
            Dim stClassDefault As String

            If rtcmTaskConfigMng.Configuration.TaskExportDoc_UseClassArticle Then
                stClassDefault = GetClassName(rtcmTaskConfigMng.Configuration.TaskExportDoc_ListClasseArticle, v_fcFieldConverter)
                ' Only entries whose class equals the chosen class exactly are kept; when
                ' GetClassName returns "*", that means entries whose class is "*".
                lstExportData = rtcmTaskConfigMng.Configuration.TaskExportDoc_ListVariables.FindAll(Function(m1 As TaskConfigData.ExportData) (m1.ClassArticle = stClassDefault))
            Else
                ' Without classes, entries with class "", "*" or Nothing apply to every file.
                lstExportData = rtcmTaskConfigMng.Configuration.TaskExportDoc_ListVariables.FindAll(Function(m1 As TaskConfigData.ExportData) (m1.ClassArticle = "" Or m1.ClassArticle = "*" Or m1.ClassArticle Is Nothing))
                stClassDefault = ""
            End If
            stClassArticle = stClassDefault

            For Each odata As TaskConfigData.ExportData In lstExportData
                Dim sTemp As String = v_fcFieldConverter.getFieldValue(odata.EPDMVar, odata.EPDMVarID)

                If sTemp <> "" Then
                    Dim stformat As String = odata.ePDMVarType
                    Dim oattribut As Attribut
                    oattribut = New Attribut(odata.ERPField, sTemp, stformat)
                    olistAttributs.Add(oattribut)
                End If
            Next
            Return olistAttributs
        Catch ex As Exception
            myStandard.myCAD_WriteInLog("Error in ExtractArticle", False)
            myStandard.myCAD_WriteErrInLog(ex, Err)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns every variable on the file's card, empty values included, and reports the class
    ''' through stClassArticle. A file whose card cannot be read gives an empty list; an error gives
    ''' Nothing.
    ''' </summary>
    Private Function GetAllExtractAttribut(ByVal v_fcFieldConverter As FieldConverter2, ByVal stFileName As String, Optional ByRef stClassArticle As String = "") As List(Of Attribut)
        Try
            Dim olistAttributs As List(Of Attribut) = New List(Of Attribut)
            Dim stClassDefault As String
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_UseClassArticle Then
                stClassDefault = GetClassName(rtcmTaskConfigMng.Configuration.TaskExportDoc_ListClasseArticle, v_fcFieldConverter)
            Else
                stClassDefault = ""
            End If
            stClassArticle = stClassDefault
            'Recupérer toutes les variables de la card du fichier
            Dim lstDataExport = GetAllVarCardFile(v_fcFieldConverter)

            If lstDataExport Is Nothing Then
                Return olistAttributs
            End If

            For Each odata As TaskConfigData.ExportData In lstDataExport
                Dim sTemp As String = v_fcFieldConverter.getFieldValue(odata.EPDMVar, odata.EPDMVarID)
                Dim stformat As String = odata.ePDMVarType
                Dim oattribut As Attribut
                oattribut = New Attribut(odata.ERPField, sTemp, stformat)
                olistAttributs.Add(oattribut)
            Next
            Return olistAttributs
        Catch ex As Exception
            myStandard.myCAD_WriteInLog("Error in ExtractArticle", False)
            myStandard.myCAD_WriteErrInLog(ex, Err)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads the card for the file's extension (without the dot) and lists each control bound to a
    ''' variable, using the variable's name, ID and type with "*" in the remaining fields. Results
    ''' are cached in dtCardPDM by card ID. A file without an extension makes Substring fail, and
    ''' the method returns Nothing.
    ''' </summary>
    Private Function GetAllVarCardFile(ByVal v_fcFieldConverter As FieldConverter2) As List(Of TaskConfigData.ExportData)
        Dim lstExportData As List(Of TaskConfigData.ExportData) = New List(Of TaskConfigData.ExportData)
        Dim oEdmFolder As IEdmFolder5 = Nothing
        Dim oEdmCard As IEdmCard6 = Nothing
        Dim ioControl As IEdmCardControl5
        Dim iVarID As Integer
        Try
            Dim oEdmFile As IEdmFile5 = v_fcFieldConverter._iedmFile
            oEdmFolder = v_fcFieldConverter._iedmParentFolder

            Dim idCard As Integer = oEdmFolder.GetCardID(Path.GetExtension(oEdmFile.Name).Substring(1))
            'Verifier si la carte a déjà été lu si on ne l'a pas enregistrerla dans la collection dtCardPDM
            'Si la carte a déjà était lu on retourne les données dans la collection

            If dtCardPDM.ContainsKey(idCard) = True Then
                Return dtCardPDM(idCard)
            End If

            Try
                oEdmCard = CType(oEdmFolder.GetCard(Path.GetExtension(oEdmFile.Name).Substring(1)), IEdmCard6)
            Catch ex As Exception
                ' A file type with no card is logged and gives Nothing, which
                ' GetAllExtractAttribut turns into an empty list.
                myStandard.myCAD_WriteInLog(Path.GetExtension(oEdmFile.Name).Substring(1) & " files type are not associated datacard", False)
                Return Nothing
            End Try

            Dim pos As IEdmPos5
            pos = oEdmCard.GetFirstControlPosition()
            While Not pos.IsNull
                ioControl = oEdmCard.GetNextControl(pos)
                If ioControl.VariableID <> 0 Then
                    iVarID = ioControl.VariableID
                    Dim oVarPDM As IEdmVariable5 = CType(rdVault.GetObject(EdmObjectType.EdmObject_Variable, iVarID), IEdmVariable5)
                    lstExportData.Add(New TaskConfigData.ExportData("*", oVarPDM.Name, oVarPDM.Name, oVarPDM.ID, oVarPDM.VariableType, "*"))
                End If
            End While
            dtCardPDM.Add(oEdmCard.ID, lstExportData)
            Return lstExportData
        Catch ex As Exception
            myStandard.myCAD_WriteInLog("Error in GetAllVarCardFile", False)
            myStandard.myCAD_WriteErrInLog(ex, Err)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Picks the file's class from the configured classes. No classes gives "*". No accepted class
    ''' gives the first configured class. One accepted class wins. Among several, if more than one
    ''' is based on |I#absolutedirectory| the one with the longest Value wins ("\Projects\Pumps"
    ''' over "\Projects", the first on a tie); otherwise msg126 is logged and the first accepted
    ''' class is used.
    ''' </summary>
    Private Function GetClassName(ByVal oClassDataOption As List(Of TaskConfigData.ClasseData), ByVal fcFieldConverter As FieldConverter2) As String
        Try
            If oClassDataOption Is Nothing Then Return "*"

            If oClassDataOption.Count = 0 Then Return "*"
            'Recuperer les classes que le document accepte 
            'Extraire toutes les classes que le fichier accept
            'Si toutes les valeurs du nom de la classe sont compatibles on retourne la class avec la chaine la plus longue (la plus precise)

            Dim lstClassArticleAccept As List(Of TaskConfigData.ClasseData) = oClassDataOption.FindAll(Function(m1 As TaskConfigData.ClasseData) (GetClassByDocument(m1, fcFieldConverter)))

            Dim stClassArticle As String = ""
            Select Case lstClassArticleAccept.Count
                Case 0
                    'Si aucune classe on prend la premiere apres avoir controler les variables
                    Return oClassDataOption(0).Name
                Case 1
                    Return lstClassArticleAccept(0).Name
                Case Else
                    Dim oClasseAbsolutePath As List(Of TaskConfigData.ClasseData) = lstClassArticleAccept.FindAll(Function(getFolder As TaskConfigData.ClasseData) (getFolder.EPDMVar = "|I#absolutedirectory|"))
                    If oClasseAbsolutePath.Count > 1 Then
                        Dim ilentgh As Integer = 0
                        Dim stClassName As String = "*"
                        For Each oclass As TaskConfigData.ClasseData In oClasseAbsolutePath
                            If oclass.Value.Length > ilentgh Then
                                ilentgh = oclass.Value.Length
                                stClassName = oclass.Name
                            End If
                        Next
                        Return stClassName
                    Else
                        myStandard.myCAD_WriteInLog(fcFieldConverter.getFieldValue("|I#Name|", 0) & ": " & myStandard.mcmyCAD.Traduction2("msg126", "", "", "", "", "", ""), False)
                        Return lstClassArticleAccept(0).Name
                    End If
            End Select
        Catch ex As Exception
            myStandard.myCAD_WriteInLog("Error in GetClassName", False)
            myStandard.myCAD_WriteErrInLog(ex, Err)
            Return "*"
        End Try
    End Function

    ''' <summary>
    ''' Tests whether a class rule fits the file. A "*" variable never fits. The folder rule fits
    ''' when the file's directory contains the vault root plus the Value, ignoring case; the name
    ''' rules use CheckEgalityWithJoker; any other variable must equal the Value exactly, with case.
    ''' </summary>
    Private Function GetClassByDocument(ByVal ClasseArticle As TaskConfigData.ClasseData, ByVal v_fcFieldConverter As FieldConverter2) As Boolean
        Try
            If ClasseArticle.EPDMVar <> "*" Then
                Select Case ClasseArticle.EPDMVar
                    Case "|I#absolutedirectory|"
                        Dim stArticleValue As String = v_fcFieldConverter.getFieldValue(ClasseArticle.EPDMVar, ClasseArticle.EPDMVarID)
                        ' With root "C:\Vault" and Value "\Projects", every directory whose
                        ' lowercased text contains "c:\vault\projects" fits, subfolders included.
                        If stArticleValue.ToLower.Contains((rdVault.RootFolderPath & ClasseArticle.Value).ToLower) = True Then
                            Return True
                        Else
                            Return False
                        End If
                    Case "|I#Name|"
                        Dim stArticleValue As String = v_fcFieldConverter.getFieldValue(ClasseArticle.EPDMVar, ClasseArticle.EPDMVarID)
                        Return myStandard.mcStrings.CheckEgalityWithJoker(stArticleValue, ClasseArticle.Value, False)
                    Case "|I#NameWithExtension|"
                        Dim stArticleValue As String = v_fcFieldConverter.getFieldValue(ClasseArticle.EPDMVar, ClasseArticle.EPDMVarID)
                        Return myStandard.mcStrings.CheckEgalityWithJoker(stArticleValue, ClasseArticle.Value, False)
                    Case Else
                        Dim stArticleValue As String = v_fcFieldConverter.getFieldValue(ClasseArticle.EPDMVar, ClasseArticle.EPDMVarID)
                        If ClasseArticle.Value = stArticleValue Then Return True
                End Select
            End If
            Return False
        Catch ex As Exception
            myStandard.myCAD_WriteInLog("Error in GetClassByDocument", False)
            myStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function
End Class
