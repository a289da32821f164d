' Edits the export-document settings of a PDM task, with a local Windows folder target and a
' remote Vdoc document-space target. LoadData fills the simple fields and then starts a
' BackgroundWorker, whose DoWork marshals itself onto the UI thread to read the rest of the shared
' configuration and query the Vdoc server through ClVdoc. RunWorkerCompleted then applies the
' dependent layout and licence state and sets blload, which arms the start-exe handler. StoreData
' writes every control back into the same configuration object and serialises it into the task
' properties. Several handlers also drive the three sibling option controls passed to the
' constructor, so the radio and action choices made here change what those panels show and allow.
Imports ePDMGatewayStandard2014

Public Class ucTaskExportDocOptions
    ''' <summary>
    ''' Configuration manager owned by the caller; LoadData and DoWork read from it, and StoreData
    ''' and the dialog handlers write into the same instance.
    ''' </summary>
    Dim rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData)
    Dim _riedmVault As Global.EPDM.Interop.epdm.IEdmVault11
    Dim _ValidatedFont As Font
    Dim _DefautFont As Font
    Dim oFormPropValue As swffModifyProp
    Dim ePDMGStandard As ePDMGatewayStandard2014.Standard
    Dim _edmCmd As Global.EPDM.Interop.epdm.EdmCmd
    Dim ucListvar As ucTaskExportDocVariable
    Dim ucClass As ucTaskExportDocClassesArticle
    Dim ucOption As ucTaskExportDocOptionsEx
    ''' <summary>
    ''' Stays False until RunWorkerCompleted has finished, so Checked changes made while loading do
    ''' not open the start-exe dialog.
    ''' </summary>
    Dim blload As Boolean = False

    ''' <summary>
    ''' Only stores the collaborators; no configuration is read until LoadData is called.
    ''' </summary>
    Public Sub New(ByVal v_riedmVault As Global.EPDM.Interop.epdm.IEdmVault11, ByRef r_rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), _
                   _ePDMGStandard As ePDMGatewayStandard2014.Standard, _ucListvar As ucTaskExportDocVariable, _ucClass As ucTaskExportDocClassesArticle, _ucOption As ucTaskExportDocOptionsEx)
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        _riedmVault = v_riedmVault
        rtcmTaskConfigMng = r_rtcmTaskConfigMng
        ePDMGStandard = _ePDMGStandard
        ucListvar = _ucListvar
        ucClass = _ucClass
        ucOption = _ucOption
    End Sub

    ''' <summary>
    ''' Cancellation support is used only by StoreData, which cancels a load still running and then
    ''' returns without saving.
    ''' </summary>
    Private WithEvents BackgroundWorker1 As New System.ComponentModel.BackgroundWorker With {.WorkerSupportsCancellation = True}
    Private Sub LoadDataBackground()
        ' Démarre l'exécution de l'opération en arrière-plan.
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' The Invoke call re-enters this method on the UI thread and blocks the worker until it
    ''' returns, so every control access and Vdoc query below runs on the UI thread. The worker
    ''' thread only waits, and RunWorkerCompleted fires after this work is done.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            If Me.InvokeRequired Then
                Me.Invoke(New System.ComponentModel.DoWorkEventHandler(AddressOf BackgroundWorker1_DoWork), sender, e)
                Exit Sub
            End If

            ePDMGStandard.mcmyCAD.TraductionsForm(Me, Me, ToolTip1)
            swftxtURI.Text = rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocURI
            swftxtUser.Text = rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocName
            swftxtPassword.Text = rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocPassWord
            swftxtFolderPreVdoc.Tag = rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocFolderPre

            swfcbShowDialog.Checked = rtcmTaskConfigMng.Configuration.TaskExportDoc_WindShowDialogFolder
            swfModifyAcces.Checked = rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocActiveRights
            swfcbActiveNotification.Checked = rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocActiveNotify
            swfcbNotifAllAuto.Checked = rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocNotifyAllAuto
            swfcbCheckinFile.Checked = rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocArchiveDoc
            ' A stored 0 is treated as unset and shown as 10 days; any other value is taken as
            ' stored.
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocArchiveNumberDay = 0 Then
                nupDaytoArchive.Value = 10
            Else
                nupDaytoArchive.Value = rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocArchiveNumberDay
            End If
            ' Set directly because assigning Checked the same value it already had raises no
            ' CheckedChanged.
            nupDaytoArchive.Enabled = swfcbCheckinFile.Checked
            swfTypeAction.SelectedIndex = rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocAction
            swfcbShowDialogPath.Checked = rtcmTaskConfigMng.Configuration.TaskExportDoc_ShowDialogPath
            ' Called explicitly so swflFolderSelect and the dependent check boxes are brought into
            ' line even when the loaded value matches the designer default and no event fired.
            swfcbShowDialogPath_CheckedChanged(Nothing, Nothing)
            swfcbCreateFolder.Checked = rtcmTaskConfigMng.Configuration.TaskExportDoc_CreateFolderAuto
            swfcbShowConfirm.Checked = rtcmTaskConfigMng.Configuration.TaskExportDoc_ShowConfirmForm
            ' A stored 0 is shown as level 2. InitModel may replace this value later with the
            ' level read from the server.
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocLevelRights = 0 Then
                swfnuLevelRights.Value = 2
            Else
                swfnuLevelRights.Value = rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocLevelRights
            End If

            ' Value is lowered to 1 before the maximum is widened, and the minimum is applied
            ' last. A stored value outside the allowed range, for example 150000 against the
            ' maximum of 100000, makes the NumericUpDown throw, and 60 is used instead.
            swfupTimeOut.Value = 1
            swfupTimeOut.Maximum = 100000
            Try
                swfupTimeOut.Value = rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocTimeOut
            Catch ex As Exception
                swfupTimeOut.Value = 60
            End Try
            ' If the value left in the control is below 1, raising Minimum to 1 pulls it up to 1.
            swfupTimeOut.Minimum = 1
            swfnuLevelRights.Enabled = swfModifyAcces.Checked

            ' The first true flag wins, so Windows takes precedence if both are set. If neither is
            ' set, both radio buttons keep their designer state.
            Select Case True
                Case rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportWindows
                    rbWindows.Checked = True
                    rbVdoc.Checked = False
                Case rtcmTaskConfigMng.Configuration.TaskExportDoc_Exportvdoc
                    rbWindows.Checked = False
                    rbVdoc.Checked = True
            End Select
            ' Applies the panel layout and sibling-control settings for whichever target is now
            ' checked, even when no CheckedChanged fired.
            rbXML_CheckedChanged(Nothing, Nothing)
            If swftxtFolderPreVdoc.Tag IsNot Nothing Or swftxtFolderPreVdoc.Tag = "" Then
                ' The folder Tag holds the document-space ID. It is resolved to a display name
                ' here, and InitModel then reads the server version, templates, rights and
                ' workplace URL from the same connection.
                Dim oVdoc As ClVdoc = New ClVdoc(swftxtURI.Text, swftxtUser.Text, swftxtPassword.Text, ePDMGStandard, 5)
                swftxtFolderPreVdoc.Text = oVdoc.GetEspaceDocumentaireByID(swftxtFolderPreVdoc.Tag)
                InitModel(oVdoc)
            End If

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in BackgroundWorker1", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub
    Dim VersionVdoc As String
    Dim URLVDOC As String
    ''' <summary>
    ''' Configures the UI from the server's major version. Val turns a string such as "9.2" into 9,
    ''' so 9 and above takes the first branch, and a non-numeric version gives 0 and takes the else
    ''' branch. Errors, such as a failed server call, are logged and leave the controls as far as
    ''' they got.
    ''' </summary>
    Private Sub InitModel(ByVal ovdoc As ClVdoc)
        Try
            ' Kept for swfModifyAcces_CheckedChanged and RunWorkerCompleted, which branch on the
            ' same threshold.
            VersionVdoc = ovdoc.MajorVersion
            If Val(ovdoc.MajorVersion) >= 9 Then
                swfcbModel.Visible = True
                swfcbModel.Items.Clear()
                lnotificationDefault.Visible = True

                ' listMessage and swfcbModel.Items are filled in the same order, so a combo index
                ' is also an index into listMessage. StoreData relies on this.
                listMessage = ovdoc.GetTemplatesNotify
                If listMessage IsNot Nothing AndAlso listMessage.Count > 0 Then
                    Dim ind As Integer = 0
                    For Each notif As ClVdoc.notificationTemplate In listMessage
                        ' ind is the combo position the template is about to take. If no reference
                        ' matches the saved default, the first template is selected; if several
                        ' match, the last one wins.
                        If notif.reference = rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocDefaultModel Then ind = swfcbModel.Items.Count
                        swfcbModel.Items.Add(notif.title)
                    Next
                    swfcbModel.SelectedIndex = ind
                End If
                ' For version 9 and above the rights level comes from the server, and the spinner
                ' is locked so the user cannot override it.
                swfnuLevelRights.Enabled = False
                swfnuLevelRights.Value = ovdoc.GetRightLevel
                swfcbCheckinFile.Enabled = True

                ' Stored for the tech-center button, which launches this address.
                URLVDOC = ovdoc.GetURLWorkplace
            Else
                swfcbModel.Visible = False
                lnotificationDefault.Visible = False
                swfcbCheckinFile.Enabled = False
                ' Unchecking also disables nupDaytoArchive through
                ' swfcbCheckinFile_CheckedChanged.
                swfcbCheckinFile.Checked = False

            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in InitModel", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)

        End Try
    End Sub
    ''' <summary>
    ''' Runs on the UI thread once DoWork returns. Every handler is called with Nothing arguments,
    ''' which the connection check treats as a silent, programmatic call.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' If the connection panel is expanded, this tests the connection and collapses the panel
        ' on success; otherwise it expands the panel. No message box is shown either way.
        swfbCheckConnection_Click(Nothing, Nothing)
        swfTypeAction_SelectedIndexChanged(Nothing, Nothing)

        swfcbWinExport_CheckedChanged(Nothing, Nothing)
        swfcbWinSync_CheckedChanged(Nothing, Nothing)
        ' Full and View licences leave the whole control disabled, continuing the disabled state
        ' set at the start of LoadData; any other licence type enables it.
        Select Case ePDMGStandard.mcmyCAD.TypeLicence
            Case clmyCAD.e_TypeLicence.Full
                Me.Enabled = False
            Case clmyCAD.e_TypeLicence.View
                Me.Enabled = False
            Case Else
                Me.Enabled = True

        End Select
        Me.Refresh()
        ' The tech-center button is only ever made visible here, for servers whose version is 9 or
        ' above.
        If VersionVdoc >= 9 Then
            swfbTechCenter.Visible = True
        End If
        blload = True
    End Sub


    ''' <summary>
    ''' Must be called once after construction. Data-bound field selectors are loaded and filled
    ''' synchronously; the remaining fields and server queries are deferred to the background
    ''' worker. The control is disabled in the meantime.
    ''' </summary>
    Public Sub LoadData(ByVal r_edmCmd As Global.EPDM.Interop.epdm.EdmCmd)
        Try
            _edmCmd = r_edmCmd
            Me.Enabled = False

            UcSelectFieldReference.loadData(_riedmVault, ePDMGStandard, False)
            UcSelectFieldType.loadData(_riedmVault, ePDMGStandard, False)
            UcSelectFieldDescription.loadData(_riedmVault, ePDMGStandard, False)
            swftxtFolderPreWin.loadData(_riedmVault, ePDMGStandard, True)
            swftxtFolderPreWinSync.loadData(_riedmVault, ePDMGStandard, True)
            UcPathDocSpace.loadData(_riedmVault, ePDMGStandard, False)

            swftxtFolderPreWin.TextValue = rtcmTaskConfigMng.Configuration.TaskExportDoc_WindFolderPre
            swftxtFolderPreWinSync.TextValue = rtcmTaskConfigMng.Configuration.TaskExportDoc_WindFolderSync
            UcSelectFieldReference.TextValue = rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocFieldReference
            UcSelectFieldDescription.TextValue = rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocFieldDescription
            UcSelectFieldType.TextValue = rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocFieldType
            UcPathDocSpace.TextValue = rtcmTaskConfigMng.Configuration.TaskExportDoc_PathDocSpace

            swfcbWinSync.Checked = rtcmTaskConfigMng.Configuration.TaskExportDoc_WindSyncMode
            ' The two Windows modes are kept opposite. Their CheckedChanged handlers also push
            ' SyncMode into ucOption and ucListvar.
            swfcbWinExport.Checked = Not rtcmTaskConfigMng.Configuration.TaskExportDoc_WindSyncMode
            ' The action combo gets exactly two entries, index 0 and index 1. DoWork selects the
            ' stored index and swfTypeAction_SelectedIndexChanged treats index 1 specially.
            swfTypeAction.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("msg281", "", "", "", "", "", ""))
            swfTypeAction.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("msg282", "", "", "", "", "", ""))

            ' Set while blload is still False, so this does not open the start-exe settings
            ' dialog.
            cbxStartExe.Checked = rtcmTaskConfigMng.Configuration.MigrationStartExe

            LoadDataBackground()
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in LoadData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

    End Sub

    ''' <summary>
    ''' Copies every control into the shared configuration, serialises it and writes it to the task
    ''' properties found in mpoExtra. If the background load is still running, the load is cancelled
    ''' and nothing is saved.
    ''' </summary>
    Public Sub StoreData(ByVal r_edmCmd As Global.EPDM.Interop.epdm.EdmCmd)
        Dim oEdmTask As Global.EPDM.Interop.epdm.IEdmTaskProperties

        Dim ReturnValue As String = ""

        Try
            If BackgroundWorker1.IsBusy = True Then
                BackgroundWorker1.CancelAsync()
                Exit Sub
            End If


            rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportWindows = rbWindows.Checked
            rtcmTaskConfigMng.Configuration.TaskExportDoc_Exportvdoc = rbVdoc.Checked
            rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocURI = swftxtURI.Text
            rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocName = swftxtUser.Text
            rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocPassWord = swftxtPassword.Text
            rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocFolderPre = swftxtFolderPreVdoc.Tag
            rtcmTaskConfigMng.Configuration.TaskExportDoc_WindFolderPre = swftxtFolderPreWin.TextValue
            rtcmTaskConfigMng.Configuration.TaskExportDoc_WindFolderSync = swftxtFolderPreWinSync.TextValue
            ' Ensures a trailing separator. For example, "C:\Out" becomes "C:\Out\", and an empty
            ' value becomes "\".
            If Strings.Right(rtcmTaskConfigMng.Configuration.TaskExportDoc_WindFolderSync, 1) <> "\" Then rtcmTaskConfigMng.Configuration.TaskExportDoc_WindFolderSync &= "\"
            rtcmTaskConfigMng.Configuration.TaskExportDoc_WindShowDialogFolder = swfcbShowDialog.Checked
            rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocFieldReference = UcSelectFieldReference.TextValue
            rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocFieldDescription = UcSelectFieldDescription.TextValue

            rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocFieldType = UcSelectFieldType.TextValue
            rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocTimeOut = swfupTimeOut.Value
            rtcmTaskConfigMng.Configuration.TaskExportDoc_ShowDialogPath = swfcbShowDialogPath.Checked
            rtcmTaskConfigMng.Configuration.TaskExportDoc_CreateFolderAuto = swfcbCreateFolder.Checked
            rtcmTaskConfigMng.Configuration.TaskExportDoc_ShowConfirmForm = swfcbShowConfirm.Checked
            rtcmTaskConfigMng.Configuration.TaskExportDoc_PathDocSpace = UcPathDocSpace.TextValue
            rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocActiveRights = swfModifyAcces.Checked
            rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocActiveNotify = swfcbActiveNotification.Checked
            rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocNotifyAllAuto = swfcbNotifAllAuto.Checked
            rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocArchiveDoc = swfcbCheckinFile.Checked
            rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocArchiveNumberDay = nupDaytoArchive.Value
            rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocLevelRights = swfnuLevelRights.Value
            rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocAction = swfTypeAction.SelectedIndex

            rtcmTaskConfigMng.Configuration.TaskExportDoc_WindSyncMode = swfcbWinSync.Checked
            rtcmTaskConfigMng.Configuration.MigrationStartExe = cbxStartExe.Checked
            ' If no template is selected, SelectedIndex is -1, the indexer throws, and the catch
            ' keeps the previously saved default model.
            If listMessage IsNot Nothing Then
                Try
                    Dim notifs As ClVdoc.notificationTemplate = Me.listMessage(Me.swfcbModel.SelectedIndex)
                    rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocDefaultModel = notifs.reference
                Catch ex As Exception

                End Try

            End If


            oEdmTask = r_edmCmd.mpoExtra


            ' The same serialised string is stored under two keys: one named after the task and
            ' one fixed key. Nothing is written when serialisation fails or returns an empty
            ' string.
            If rtcmTaskConfigMng.SaveConfigurationToConfigString(ReturnValue) = True Then
                If ReturnValue <> "" Then
                    oEdmTask.SetValEx("Set-" & oEdmTask.TaskName, ReturnValue)

                    oEdmTask.SetValEx("ePDMGateway-Settings", ReturnValue)

                End If
            End If

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in StoreData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try


        ' Reached after a save or a logged error, but not after the early return when the load was
        ' still busy.
        r_edmCmd.mbCancel = -1
    End Sub

    ''' <summary>
    ''' Handles both radio buttons. It also runs when a button is unchecked, but only the currently
    ''' checked target is applied. Besides its own panels, it reconfigures the variable list, the
    ''' class panel and the option check boxes of the sibling controls.
    ''' </summary>
    Private Sub rbXML_CheckedChanged(sender As Object, e As EventArgs) Handles rbWindows.CheckedChanged, rbVdoc.CheckedChanged
        If rbWindows.Checked Then
            Title1.mcHelpTitle = "MoovappsTechCenter"
            upWindows.Expand = True
            upVdoc.Expand = False
            upVdoc.AllControlLocalize(False)
            ' Expanding or collapsing the panels moves them, so the Vdoc radio button is realigned
            ' with the top of its panel.
            rbVdoc.Location = New Drawing.Point(rbVdoc.Location.X, upVdoc.Location.Y)
            ucListvar.UserPanel1.Visible = True
            ucListvar.UcExportedVarMgr.Location = New Drawing.Point(4, 180)
            ucListvar.UcExportedVarMgr.Label22.Text = ePDMGStandard.mcmyCAD.Traduction2("ucTaskBOM.Label22.Text", "", "", "", "", "", "")

            ucListvar.UcExportedVarMgr.lvItems.Columns(0).Text = ePDMGStandard.mcmyCAD.Traduction2("ucTaskBOM.Label22.Text", "", "", "", "", "", "")

            ucListvar.upListTech.Visible = False
            ucListvar.upDateTech.Visible = False
            ucClass.IsCollaboration = False
            ' The Windows target forces erase-file and no-message on and all-dependencies off, and
            ' locks these options. The Vdoc branch only unlocks them and leaves their values as
            ' they are.
            ucOption.swfcbSendAllDependencies.Enabled = False
            ucOption.swfcbSendAllDependencies.Checked = False
            ucOption.swfEraseFile.Enabled = False
            ucOption.swfcbNoMessage.Enabled = False
            ucOption.swfEraseFile.Checked = True
            ucOption.swfcbNoMessage.Checked = True
        ElseIf rbVdoc.Checked Then
            Title1.mcHelpTitle = "Windows"
            upWindows.Expand = False
            upVdoc.Expand = True
            upVdoc.AllControlLocalize(False)
            rbVdoc.Location = New Drawing.Point(rbVdoc.Location.X, upVdoc.Location.Y)
            ucListvar.UserPanel1.Visible = False
            ucListvar.UcExportedVarMgr.Location = New Drawing.Point(4, 31)
            ucListvar.UcExportedVarMgr.Label22.Text = ePDMGStandard.mcmyCAD.Traduction2("ucTaskBOM.Label22-1.Text", "", "", "", "", "", "")
            ucListvar.UcExportedVarMgr.lvItems.Columns(0).Text = ePDMGStandard.mcmyCAD.Traduction2("ucTaskBOM.Label22-1.Text", "", "", "", "", "", "")
            ucListvar.upListTech.Visible = True
            ucListvar.upDateTech.Visible = True
            ucClass.IsCollaboration = True
            ucOption.swfcbSendAllDependencies.Enabled = True
            ucOption.swfEraseFile.Enabled = True
            ucOption.swfcbNoMessage.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Requires a URI and a user. It then connects, refreshes the version-dependent UI, and offers
    ''' a tree of document spaces filtered by the saved rights level. The folder name and ID are
    ''' replaced only when the dialog returns OK.
    ''' </summary>
    Private Sub swfbSelectDoc_Click(sender As Object, e As EventArgs) Handles swfbSelectDoc.Click
        If swftxtURI.Text = "" Or swftxtUser.Text = "" Then
            MessageBox.Show(ePDMGStandard.mcmyCAD.Traduction2("msg230", "", "", "", "", "", ""), "PDM Gateway", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Try
            Dim oVdoc As ClVdoc = New ClVdoc(swftxtURI.Text, swftxtUser.Text, swftxtPassword.Text, ePDMGStandard, 0)
            InitModel(oVdoc)
            Dim oFMChooseDest As fmSelectEspaceDoc = New fmSelectEspaceDoc
            oFMChooseDest.swftvInfo.Nodes.Clear()
            Dim mNode As TreeNode = oFMChooseDest.swftvInfo.Nodes.Add("view")
            oVdoc.AddAllEspaceDocumentaire(mNode, False, rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocLevelRights)
            mNode.ExpandAll()
            oFMChooseDest.SelectFolderName = swftxtFolderPreVdoc.Text
            oFMChooseDest.SelectFolderID = swftxtFolderPreVdoc.Tag
            oFMChooseDest.loadData(ePDMGStandard)
            If oFMChooseDest.ShowDialog = DialogResult.OK Then
                swftxtFolderPreVdoc.Text = oFMChooseDest.SelectFolderName
                swftxtFolderPreVdoc.Tag = oFMChooseDest.SelectFolderID
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "PDM Gateway", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ucTaskExportDocOptions_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub UcPathDocSpace_Load(sender As Object, e As EventArgs) Handles UcPathDocSpace.Load

    End Sub

    ''' <summary>
    ''' This handler and swfcbShowDialogPath_CheckedChanged keep the two options opposite. The
    ''' mutual calls stop because setting Checked to its current value raises no further event. For
    ''' example, ticking swflFolderSelect unchecks swfcbShowDialogPath, whose handler sets
    ''' swflFolderSelect to True again, and that causes no event.
    ''' </summary>
    Private Sub swflFolderSelect_CheckedChanged(sender As Object, e As EventArgs) Handles swflFolderSelect.CheckedChanged
        If swflFolderSelect.Checked Then
            swfcbShowDialogPath.Checked = False
        Else
            swfcbShowDialogPath.Checked = True
        End If
        ' Confirmation and automatic folder creation only apply when a fixed folder is selected.
        swfcbShowConfirm.Enabled = swflFolderSelect.Checked
        swfcbCreateFolder.Enabled = swflFolderSelect.Checked
    End Sub

    Private Sub swfcbShowDialogPath_CheckedChanged(sender As Object, e As EventArgs) Handles swfcbShowDialogPath.CheckedChanged
        If swfcbShowDialogPath.Checked Then
            swflFolderSelect.Checked = False

        Else
            swflFolderSelect.Checked = True

        End If
        swfcbShowConfirm.Enabled = swflFolderSelect.Checked
        swfcbCreateFolder.Enabled = swflFolderSelect.Checked
    End Sub

    Private Sub swfcbShowConfirm_CheckedChanged(sender As Object, e As EventArgs) Handles swfcbShowConfirm.CheckedChanged

    End Sub

    ''' <summary>
    ''' Edits the model list in a dialog, creating an empty list first so the dialog always gets a
    ''' list. The list is replaced only on OK.
    ''' </summary>
    Private Sub swfbModel_Click(sender As Object, e As EventArgs) Handles swfbModel.Click
        Dim [of] As New swfModel
        If rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocModel Is Nothing Then rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocModel = New List(Of String)
        [of].loadData(ePDMGStandard, rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocModel)

        If [of].ShowDialog = DialogResult.OK Then
            rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocModel = [of].SaveAllNode
        End If
    End Sub

    Private Sub swfModifyAcces_CheckedChanged(sender As Object, e As EventArgs) Handles swfModifyAcces.CheckedChanged
        ' From version 9 onward the server supplies the rights level, so the spinner stays locked
        ' whatever the check box says.
        If Val(VersionVdoc) >= 9 Then
            swfnuLevelRights.Enabled = False
        Else
            swfnuLevelRights.Enabled = swfModifyAcces.Checked
        End If
    End Sub

    Private Sub swfpShowPassword_MouseHover(sender As Object, e As EventArgs) Handles swfpShowPassword.MouseHover
        ' Clears the mask so the password is readable while the pointer is over the icon;
        ' MouseLeave restores the asterisk.
        swftxtPassword.PasswordChar = ""
    End Sub

    Private Sub swfpShowPassword_MouseLeave(sender As Object, e As EventArgs) Handles swfpShowPassword.MouseLeave
        swftxtPassword.PasswordChar = "*"
    End Sub

    ''' <summary>
    ''' Toggles between an editing state and a validated state. A Nothing event argument marks a
    ''' programmatic call, and in that case validation failures and connection errors are swallowed
    ''' without a message box.
    ''' </summary>
    Private Sub swfbCheckConnection_Click(sender As Object, e As EventArgs) Handles swfbCheckConnection.Click

        If UserPanelInfoConnect.Expand Then
            If swftxtURI.Text = "" Or swftxtUser.Text = "" Then
                If Not e Is Nothing Then
                    MessageBox.Show(ePDMGStandard.mcmyCAD.Traduction2("msg230", "", "", "", "", "", ""), "PDM Gateway", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                Exit Sub
            End If
            ' A target document space must already be chosen before the connection counts as
            ' validated.
            If swftxtFolderPreVdoc.Text = "" Then
                If Not e Is Nothing Then
                    MessageBox.Show(ePDMGStandard.mcmyCAD.Traduction2("msg240", "", "", "", "", "", ""), "PDM Gateway", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                Exit Sub

            End If

            Try
                Dim oVdoc As ClVdoc = New ClVdoc(swftxtURI.Text, swftxtUser.Text, swftxtPassword.Text, ePDMGStandard, 0)
                InitModel(oVdoc)

                ' The info panel collapses and the button shows the validated text and icon only
                ' if both the connection and InitModel completed.
                UserPanelInfoConnect.Expand = False
                UserPanelInfoConnect.AllControlLocalize(False)
                swfbCheckConnection.Text = ePDMGStandard.mcmyCAD.Traduction2("ucTaskExportDocOptions.swfbCheckConnection.ok.Text", "", "", "", "", "", "")
                swfbCheckConnection.Image = My.Resources.Valid
            Catch ex As Exception
                If Not e Is Nothing Then
                    MessageBox.Show(ex.Message, "PDM Gateway", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End Try
        Else
            swfbCheckConnection.Text = ePDMGStandard.mcmyCAD.Traduction2("ucTaskExportDocOptions.swfbCheckConnection.Text", "", "", "", "", "", "")
            swfbCheckConnection.Image = Nothing
            UserPanelInfoConnect.Expand = True
            UserPanelInfoConnect.AllControlLocalize(False)
        End If

    End Sub

    ''' <summary>
    ''' Index 1 is the second action added in LoadData. It forces a selected folder, turns off
    ''' notifications, rights, confirmation, folder creation and the path dialog, and disables the
    ''' variable and class panels. Any other index re-enables those controls but does not restore
    ''' the check boxes that were cleared.
    ''' </summary>
    Private Sub swfTypeAction_SelectedIndexChanged(sender As Object, e As EventArgs) Handles swfTypeAction.SelectedIndexChanged
        Select Case swfTypeAction.SelectedIndex
            Case 1
                swflFolderSelect.Checked = True

                upNotif.Visible = False
                UserPanelFieldSystem.Visible = False


                swfcbShowDialogPath.Enabled = False
                swfcbShowDialogPath.Checked = False

                swfbModel.Enabled = False
                swfcbShowConfirm.Checked = False
                swfcbShowConfirm.Enabled = False
                swfcbCreateFolder.Checked = False
                swfcbCreateFolder.Enabled = False

                swfcbActiveNotification.Checked = False
                swfModifyAcces.Checked = False

                ucListvar.Enabled = False
                ucClass.EnabledPanel = False
                ' The right-hand side is the comparison rbWindows.Checked = False. Deletion is
                ' therefore enabled only when the Vdoc target is active.
                ucOption.EnabledDelete(rbWindows.Checked) = rbWindows.Checked = False
            Case Else
                upNotif.Visible = True
                UserPanelFieldSystem.Visible = True

                swfcbShowConfirm.Enabled = True
                swfcbCreateFolder.Enabled = True
                swfcbShowDialogPath.Enabled = True

                swfbModel.Enabled = True
                ucListvar.Enabled = True
                ucClass.EnabledPanel = True

                ucOption.EnabledDelete(rbWindows.Checked) = True
        End Select
    End Sub

    Private Sub swfpbOptions1_Click(sender As Object, e As EventArgs) Handles swfpbOptions1.Click, swfpbOptions.Click
        ' The help topic is taken from the Tag of whichever of the two picture boxes was clicked.
        Call ePDMGStandard.mcmyCAD.ShowHelp(sender.tag, "", Nothing)
    End Sub

    ''' <summary>
    ''' Paired with swfcbWinSync_CheckedChanged to keep the two modes exclusive; unchecking one does
    ''' nothing by itself.
    ''' </summary>
    Private Sub swfcbWinExport_CheckedChanged(sender As Object, e As EventArgs) Handles swfcbWinExport.CheckedChanged
        If swfcbWinExport.Checked Then
            swfpWinExport.Expand = True
            swfpWinSync.Expand = False
            swfcbWinSync.Checked = False
            If ucOption IsNot Nothing Then
                ucOption.SyncMode = False
                ucListvar.SyncMode = False
                swfpWinSync.AllControlLocalize(False)
            End If
        End If
    End Sub

    Private Sub swfcbWinSync_CheckedChanged(sender As Object, e As EventArgs) Handles swfcbWinSync.CheckedChanged
        If swfcbWinSync.Checked Then
            swfpWinExport.Expand = False
            swfpWinSync.Expand = True
            swfcbWinExport.Checked = False
            If ucOption IsNot Nothing Then
                ucOption.SyncMode = True
                ucListvar.SyncMode = True
                ' When raised as a real event, a file-name pattern still at its default "|I#Name|"
                ' is replaced by a counter-based pattern for sync mode. The explicit call from
                ' RunWorkerCompleted passes Nothing and never does this.
                If sender IsNot Nothing AndAlso ucListvar.ucfArticleFileNameOne.TextValue = "|I#Name|" Then
                    ucListvar.ucfArticleFileNameOne.TextValue = "ExportGateway-Task-|Counter#|"
                End If

                swfpWinSync.AllControlLocalize(False)
            End If
        End If
    End Sub

    Private Sub swfpWinSync_Paint(sender As Object, e As PaintEventArgs) Handles swfpWinSync.Paint

    End Sub

    Private Sub swftxtURI_TextChanged(sender As Object, e As EventArgs) Handles swftxtURI.TextChanged

    End Sub

    Private Sub swftxtUser_TextChanged(sender As Object, e As EventArgs) Handles swftxtUser.TextChanged

    End Sub

    Private Sub bSettingsExe_Click(sender As Object, e As EventArgs) Handles bSettingsExe.Click
        ' The Using block disposes the dialog on every path. The configuration is changed only
        ' when the dialog returns OK.
        Using oFStartExeOptions As New swffStartExeOptions
        ePDMGStandard.mcmyCAD.TraductionsForm(oFStartExeOptions, oFStartExeOptions, Nothing)
        oFStartExeOptions.ePDMGStandard = ePDMGStandard
        oFStartExeOptions.swftxtPathexe.Text = rtcmTaskConfigMng.Configuration.MigrationStartExePath
        oFStartExeOptions.swftxtPathArg.Text = rtcmTaskConfigMng.Configuration.MigrationStartExeArg
        oFStartExeOptions.swfbExitCode.Text = rtcmTaskConfigMng.Configuration.MigrationStartExeReturnCodeSucess
        Select Case rtcmTaskConfigMng.Configuration.MigrationStartExeType
            Case TaskConfigData.enmStartExe.ForEachGeneratedFile
                oFStartExeOptions.swfrEachFile.Checked = True
                oFStartExeOptions.swfrbOne.Checked = False
            Case TaskConfigData.enmStartExe.OneAtEnd
                oFStartExeOptions.swfrEachFile.Checked = False
                oFStartExeOptions.swfrbOne.Checked = True
        End Select


        If oFStartExeOptions.ShowDialog(Me) = DialogResult.OK Then
            rtcmTaskConfigMng.Configuration.MigrationStartExePath = oFStartExeOptions.swftxtPathexe.Text
            rtcmTaskConfigMng.Configuration.MigrationStartExeArg = oFStartExeOptions.swftxtPathArg.Text
            ' Val turns non-numeric text into 0, so "abc" is saved as exit code 0.
            rtcmTaskConfigMng.Configuration.MigrationStartExeReturnCodeSucess = Val(oFStartExeOptions.swfbExitCode.Text)
            ' If neither radio button is checked, the stored start-exe type is left unchanged.
            Select Case True
                Case oFStartExeOptions.swfrEachFile.Checked
                    rtcmTaskConfigMng.Configuration.MigrationStartExeType = TaskConfigData.enmStartExe.ForEachGeneratedFile
                Case oFStartExeOptions.swfrbOne.Checked
                    rtcmTaskConfigMng.Configuration.MigrationStartExeType = TaskConfigData.enmStartExe.OneAtEnd

            End Select
        End If
        End Using

    End Sub

    Private Sub cbxStartExe_CheckedChanged(sender As Object, e As EventArgs) Handles cbxStartExe.CheckedChanged
        ' Once loading is complete, ticking the option opens its settings dialog right away;
        ' unticking it does nothing more.
        If blload Then
            If cbxStartExe.Checked Then
                bSettingsExe_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    Private Sub swfcbNotifAllAuto_CheckedChanged(sender As Object, e As EventArgs) Handles swfcbNotifAllAuto.CheckedChanged, swfcbActiveNotification.CheckedChanged
        ' The template combo is enabled when either notification option is on.
        If swfcbNotifAllAuto.Checked Or swfcbActiveNotification.Checked Then
            swfcbModel.Enabled = True
        Else
            swfcbModel.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Filled by InitModel in the same order as swfcbModel.Items and read by StoreData by combo
    ''' index; it stays Nothing until a server of version 9 or above has been queried.
    ''' </summary>
    Dim listMessage As List(Of ClVdoc.notificationTemplate)

    Private Sub swfcbCheckinFile_CheckedChanged(sender As Object, e As EventArgs) Handles swfcbCheckinFile.CheckedChanged
        ' Also set directly in DoWork, because loading a value equal to the current one raises no
        ' event.
        nupDaytoArchive.Enabled = swfcbCheckinFile.Checked
    End Sub

    ''' <summary>
    ''' Launches the workplace address that InitModel reads from a server of version 9 or above. The
    ''' button is only made visible in that case.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles swfbTechCenter.Click
        Dim oProcess As New Process()
        oProcess.StartInfo.FileName = URLVDOC
        oProcess.Start()
    End Sub
End Class
