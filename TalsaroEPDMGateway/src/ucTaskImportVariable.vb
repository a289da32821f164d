''' <summary>
''' A user control that edits the import-task part of a shared `TaskConfigurationManagement` object:
''' a list mapping ERP fields to vault variable names, the configuration scope, and API or SQL
''' modification mode. `LoadData` disables the control and starts a background worker, whose
''' `DoWork` re-invokes itself on the UI thread to translate the form, fill the vault-variable combo
''' and copy the stored settings into the controls. The licence type and nomenclature type then
''' decide whether the control is enabled. Radio and checkbox handlers write each choice into the
''' configuration as soon as it changes, but the mapping list is copied back only in `StoreData`.
''' `StoreData` serializes the configuration into two task property values, and sets `mbCancel` on
''' the command when the task properties or configuration are missing, serialization fails or an
''' exception occurs.
''' </summary>
Public Class ucTaskImportVariable

#Region "Declaration"
    Private rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData)
    Private _riedmVault As Global.EPDM.Interop.epdm.IEdmVault11
    Private _ValidatedFont As Font
    Private _DefautFont As Font
    Private ePDMGStandard As ePDMGatewayStandard2014.Standard
    Private _edmCmd As Global.EPDM.Interop.epdm.EdmCmd
#End Region

#Region "Creation"
    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub New(ByVal v_riedmVault As Global.EPDM.Interop.epdm.IEdmVault11, ByRef r_rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), ByVal _ePDMGStandard As ePDMGatewayStandard2014.Standard)
        InitializeComponent()
        _riedmVault = v_riedmVault
        rtcmTaskConfigMng = r_rtcmTaskConfigMng
        ePDMGStandard = _ePDMGStandard

        ' In PDM import mode two panels are disabled for the life of the control, because this
        ' check runs only once here.
        If r_rtcmTaskConfigMng.Configuration.TaskImport_TypeMode = TaskConfigData.eTypeModeImport.PDM Then
            UserPanel1.Enabled = False
            UserPanel3.Enabled = False
        End If
    End Sub
#End Region

#Region "DEVELOPPEMENT"
    ''' <summary>
    ''' Cancellation is enabled so that `StoreData` can call `CancelAsync` when the user saves while
    ''' loading is still in progress.
    ''' </summary>
    Private WithEvents BackgroundWorker1 As New System.ComponentModel.BackgroundWorker With {.WorkerSupportsCancellation = True}
    Private Sub LoadDataBackground()

        BackgroundWorker1.RunWorkerAsync()

    End Sub
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            ' Controls can only be changed on the thread that owns them.
            If Me.InvokeRequired Then
                ' `Invoke` blocks the worker thread until the re-entrant call finishes on the UI
                ' thread, so the whole body below runs on the UI thread.
                Me.Invoke(New MethodInvoker(Sub() BackgroundWorker1_DoWork(sender, e)))
                Exit Sub
            End If
            ePDMGStandard.mcmyCAD.TraductionsForm(Me, Me, ToolTip1)

            AddVarToList()

            ' Each `Checked` assignment raises the shared `CheckedChanged` handler, which writes
            ' the option back, so the three controls and the stored value end up agreeing. For
            ' `All`, clearing `This` matches no case, and then checking `All` writes `All`.
            Select Case rtcmTaskConfigMng.Configuration.TaskImport_OptionsConfiguration
                Case TaskConfigData.eTypeOptionsConfiguration.This
                    swfcbThisConfiguration.Checked = True
                    swfcbAllConfiguration.Checked = False
                    swfrbConfigResultSeach.Checked = False
                Case TaskConfigData.eTypeOptionsConfiguration.All
                    swfcbThisConfiguration.Checked = False
                    swfcbAllConfiguration.Checked = True
                    swfrbConfigResultSeach.Checked = False
                Case TaskConfigData.eTypeOptionsConfiguration.ResultSearch
                    swfcbThisConfiguration.Checked = False
                    swfcbAllConfiguration.Checked = False
                    swfrbConfigResultSeach.Checked = True
            End Select


            ' This assignment also fires `swfrbReplaceAPI_CheckedChanged`, which stores the same
            ' value back.
            swfrbReplaceAPI.Checked = rtcmTaskConfigMng.Configuration.TaskImport_CheckInReplace
            ' A stored value that is neither `API` nor `SQL` leaves both radio buttons as they
            ' were.
            Select Case rtcmTaskConfigMng.Configuration.TaskImport_TypeModification
                Case TaskConfigData.eTypeModificationImport.API
                    swfrbAPI.Checked = True
                    swfrbSQL.Checked = False
                Case TaskConfigData.eTypeModificationImport.SQL
                    swfrbAPI.Checked = False
                    swfrbSQL.Checked = True
            End Select
            swfrbReplaceAPI.Enabled = swfrbAPI.Checked
            ' Each stored entry becomes a row with the ERP field as its text, the vault variable
            ' as sub-item 1 and image index 0. `StoreData` reads those same columns back.
            For Each Var As TaskConfigData.ExportData In rtcmTaskConfigMng.Configuration.TaskImport_ListVariables
                swflvMapping.Items.Add(Var.ERPField, 0).SubItems.Add(Var.EPDMVar)
            Next

            ' `LoadData` disabled the control, so it becomes usable again only with one of the
            ' three `TOPSOLID` licences and a nomenclature type other than `Nammed`.
            Select Case ePDMGStandard.mcmyCAD.TypeLicence
                Case ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.TOPSOLID_Standard, ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.TOPSOLID_Design, ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.TOPSOLID_Settings

                    If rtcmTaskConfigMng.Configuration.NomenclatureType = TaskConfigData.eNomenclatureType.Nammed Then
                        Me.Enabled = False
                    Else
                        Me.Enabled = True
                    End If
                Case Else
                    Me.Enabled = False
            End Select


        Catch ex As Exception
            ' The exception is logged and not rethrown, so a failure before this point leaves the
            ' control disabled.
            ePDMGStandard.myCAD_WriteInLog("Error in BackgroundWorker1", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub
    Private Sub AddVarToList()
        Try
            Dim lrEdmVariable As Global.EPDM.Interop.epdm.IEdmVariable5
            Dim lrEdmVariableMgr As Global.EPDM.Interop.epdm.IEdmVariableMgr5
            Dim lrEdmPos As Global.EPDM.Interop.epdm.IEdmPos5

            ' The vault object is used through its variable-manager interface, so the combo lists
            ' every variable defined in the vault.
            lrEdmVariableMgr = _riedmVault
            lrEdmPos = lrEdmVariableMgr.GetFirstVariablePosition
            ' Clearing first means a repeated load does not duplicate the combo entries.
            swfcbEPDMVar.Items.Clear()
            ' `GetNextVariable` advances `lrEdmPos`, and the loop ends once the position reports
            ' `IsNull`.
            Do Until lrEdmPos.IsNull
                lrEdmVariable = lrEdmVariableMgr.GetNextVariable(lrEdmPos)
                swfcbEPDMVar.Items.Add(lrEdmVariable.Name)
            Loop
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in AddVarToList", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

    End Sub
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Me.Refresh()
    End Sub

    Public Sub LoadData(ByVal r_edmCmd As Global.EPDM.Interop.epdm.EdmCmd)
        Try

            ' The control stays disabled until `DoWork` has filled it and checked the licence.
            Me.Enabled = False
            _edmCmd = r_edmCmd
            LoadDataBackground()
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in LoadData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Public Sub StoreData(ByVal r_edmCmd As Global.EPDM.Interop.epdm.EdmCmd)
        Try
            Dim strTmp As String = ""
            ' While loading is still running, `StoreData` only requests cancellation and returns
            ' without saving and without setting `mbCancel`.
            If BackgroundWorker1.IsBusy = True Then
                BackgroundWorker1.CancelAsync()
                Exit Sub
            End If

            Dim lrEdmTaskProperties As Global.EPDM.Interop.epdm.IEdmTaskProperties
            ' `mpoExtra` carries the task properties. If it is `Nothing`, nothing is saved and the
            ' command is cancelled at the end.
            lrEdmTaskProperties = r_edmCmd.mpoExtra

            If Not lrEdmTaskProperties Is Nothing AndAlso Not rtcmTaskConfigMng Is Nothing Then


                Dim ListExportData As New List(Of TaskConfigData.ExportData)
                Dim ExportData As TaskConfigData.ExportData
                If swflvMapping.Items.Count <> 0 Then
                    For Each lsiItem As ListViewItem In swflvMapping.Items
                        Dim TypeData As Integer
                        Dim TypeVariable As String
                        ' `GetTypeVariable` looks up the vault variable named in sub-item 1 and
                        ' returns its type code through the `ByRef` `TypeData` argument.
                        TypeVariable = ePDMGStandard.mcPdm.GetTypeVariable(_riedmVault, lsiItem.SubItems(1).Text, TypeData)
                        ExportData = New TaskConfigData.ExportData("*.*", lsiItem.Text, lsiItem.SubItems(1).Text, TypeData, TypeVariable, "")
                        ListExportData.Add(ExportData)
                    Next
                End If
                ' The stored list is replaced as a whole, so an empty `ListView` stores an empty
                ' list.
                rtcmTaskConfigMng.Configuration.TaskImport_ListVariables = ListExportData

                ' The same serialized string is written under a task-specific key and a fixed key.
                ' A task named `Import` gives the key `Set-Import`.
                If rtcmTaskConfigMng.SaveConfigurationToConfigString(strTmp) Then
                    If strTmp <> "" Then
                        lrEdmTaskProperties.SetValEx("Set-" & lrEdmTaskProperties.TaskName, strTmp)
                        lrEdmTaskProperties.SetValEx("ePDMGateway-Settings", strTmp)
                    End If
                    ' A successful save leaves here, even when the string is empty and nothing was
                    ' written, so `mbCancel` stays unset.
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in StoreData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
        ' Reached after an exception, missing task properties or configuration, or a failed
        ' serialization.
        r_edmCmd.mbCancel = True
    End Sub
#End Region

    Private Sub ucArticleIdentConfiguration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub ucfArticleIdentifiant_Load(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler, so it fires on unchecking as well as checking.
    ''' `Select Case True` stores whichever button is currently checked.
    ''' </summary>
    Private Sub swfrbAPI_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles swfrbAPI.CheckedChanged, swfrbSQL.CheckedChanged
        Select Case True
            Case swfrbAPI.Checked
                rtcmTaskConfigMng.Configuration.TaskImport_TypeModification = TaskConfigData.eTypeModificationImport.API
            Case swfrbSQL.Checked
                rtcmTaskConfigMng.Configuration.TaskImport_TypeModification = TaskConfigData.eTypeModificationImport.SQL
        End Select
        swfrbReplaceAPI.Enabled = swfrbAPI.Checked
    End Sub

    ''' <summary>
    ''' The same first-checked-wins pattern applies to the three scope controls. If none is checked,
    ''' the stored option is left unchanged.
    ''' </summary>
    Private Sub swfcbThisConfiguration_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles swfrbConfigResultSeach.CheckedChanged, swfcbThisConfiguration.CheckedChanged, swfcbAllConfiguration.CheckedChanged
        Select Case True
            Case swfcbThisConfiguration.Checked
                rtcmTaskConfigMng.Configuration.TaskImport_OptionsConfiguration = TaskConfigData.eTypeOptionsConfiguration.This
            Case swfcbAllConfiguration.Checked
                rtcmTaskConfigMng.Configuration.TaskImport_OptionsConfiguration = TaskConfigData.eTypeOptionsConfiguration.All
            Case swfrbConfigResultSeach.Checked
                rtcmTaskConfigMng.Configuration.TaskImport_OptionsConfiguration = TaskConfigData.eTypeOptionsConfiguration.ResultSearch
        End Select
    End Sub

    Private Sub swfbAddMapping_Click(sender As System.Object, e As System.EventArgs) Handles swfbAddMapping.Click
        Try
            ' Both an ERP field name and a vault variable are required before a row is added.
            If swftxtVarErp.Text = "" Or swfcbEPDMVar.Text = "" Then
                MessageBox.Show(ePDMGStandard.mcmyCAD.Traduction2("msg005", "", "", "", "", "", ""), "PDM Gateway", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' The new row uses the same column layout that `StoreData` reads: text for the ERP
            ' field and sub-item 1 for the vault variable.
            swflvMapping.Items.Add(swftxtVarErp.Text, 0).SubItems.Add(swfcbEPDMVar.Text)
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in swfbAddMapping_Click", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub tsmiRemove_Click(sender As System.Object, e As System.EventArgs) Handles tsmiRemove.Click
        ' Removing items shrinks `SelectedItems`, so the loop runs backwards to keep each index
        ' valid. With three rows selected it removes index 2, then 1, then 0.
        For i As Integer = swflvMapping.SelectedItems.Count - 1 To 0 Step -1
            swflvMapping.Items.Remove(swflvMapping.SelectedItems(i))
            swflvMapping.Refresh()
        Next
    End Sub

    Private Sub swflvMapping_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles swflvMapping.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                ' The Delete key removes the selected rows, the same way as the context-menu
                ' Remove item.
                For i As Integer = swflvMapping.SelectedItems.Count - 1 To 0 Step -1
                    swflvMapping.Items.Remove(swflvMapping.SelectedItems(i))
                    swflvMapping.Refresh()
                Next
            Case Keys.A
                ' Ctrl+A selects every row. A alone does nothing.
                If e.Control = True Then
                    For Each lvi As ListViewItem In swflvMapping.Items
                        lvi.Selected = True
                    Next
                End If

        End Select
    End Sub

    Private Sub swflvMapping_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles swflvMapping.SelectedIndexChanged

    End Sub

    Private Sub swfpbOptions_Click(sender As System.Object, e As System.EventArgs) Handles swfpbOptions.Click
        ' The help topic is taken from the `Tag` of the clicked control through late binding.
        ePDMGStandard.mcmyCAD.ShowHelp(sender.tag, "", Nothing)
    End Sub

    Private Sub swfrbReplaceAPI_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles swfrbReplaceAPI.CheckedChanged
        ' Only enabled in API mode, per the rule kept in `swfrbAPI_CheckedChanged`. The value goes
        ' straight into the configuration.
        rtcmTaskConfigMng.Configuration.TaskImport_CheckInReplace = swfrbReplaceAPI.Checked
    End Sub
End Class
