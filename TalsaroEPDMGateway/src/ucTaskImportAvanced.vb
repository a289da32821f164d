' Holds the advanced settings of an import task in an EPDM vault. It reads values from the shared
' TaskConfigurationManagement instance into its controls, and each edit writes straight back into
' that same Configuration object. LoadData must run first: it disables the control and starts
' BackgroundWorker1, whose DoWork hands all of the filling work to the UI thread through
' Me.Invoke. RunWorkerCompleted then sets Enabled from the licence type and the nomenclature type.
' The workflow and state combos show names while the configuration stores IDs. StoreData
' serializes the whole configuration into the task's properties.
Imports System.ComponentModel
Public Class ucTaskImportAvanced
    ''' <summary>
    ''' Shared with the caller, so the event handlers below change the caller's configuration in
    ''' place and StoreData serializes exactly those values.
    ''' </summary>
    Private rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData)
    Private _riedmVault As Global.EPDM.Interop.epdm.IEdmVault11
    Private oFormPropValue As swffModifyProp
    Private ePDMGStandard As ePDMGatewayStandard2014.Standard
    Private _edmCmd As Global.EPDM.Interop.epdm.EdmCmd
    ''' <summary>
    ''' Cancellation support is what lets StoreData call CancelAsync while loading is still in
    ''' progress.
    ''' </summary>
    Private WithEvents BackgroundWorker1 As New BackgroundWorker With {.WorkerSupportsCancellation = True}
    Public Sub New(ByVal v_riedmVault As Global.EPDM.Interop.epdm.IEdmVault11, ByRef r_rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), ByVal _ePDMGStandard As ePDMGatewayStandard2014.Standard)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        _riedmVault = v_riedmVault
        rtcmTaskConfigMng = r_rtcmTaskConfigMng
        ePDMGStandard = _ePDMGStandard

    ' In PDM import mode the control starts disabled, but LoadData and RunWorkerCompleted both set
    ' Enabled again later, so this value only lasts until loading finishes.
    If r_rtcmTaskConfigMng.Configuration.TaskImport_TypeMode = TaskConfigData.eTypeModeImport.PDM Then
        Me.Enabled = False
    End If
    End Sub
#Region "Background Routine/Thread"
    Private Sub LoadDataBackground()
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Me.Invoke runs the whole body on the UI thread, because it touches controls that may only be
    ''' used from the thread that created them. The worker thread only blocks until that body
    ''' returns.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Me.Invoke(New MethodInvoker(Sub()
        Try
            Dim blLegacyTemplate As Boolean = False
            ' Passes this control and ToolTip1 to mcmyCAD.TraductionsForm before any values are
            ' filled in.
            ePDMGStandard.mcmyCAD.TraductionsForm(Me, Me, ToolTip1)

            'GetEics
            Dim swfcbxWorkFlows_Items = FillWorkFlows()
            swfcbxWorkFlows.Items.AddRange(swfcbxWorkFlows_Items)

            ' The configuration holds a workflow ID, so it is passed with blReturnID False to get
            ' the matching name for display. An unknown ID yields "", which skips the state list
            ' below.
            swfcbxWorkFlows.Text = getInfoFlowByText(False, rtcmTaskConfigMng.Configuration.TaskImport_WorkFlows)
            If swfcbxWorkFlows.Text <> String.Empty Then
                swfcbxStates.Items.AddRange(FillWorkFlowState(swfcbxWorkFlows.Text))
                ' The stored state ID is turned back into a state name, searched only inside the
                ' workflow whose name was just shown.
                swfcbxStates.Text = getInfoStateByText(swfcbxWorkFlows.Text, False, rtcmTaskConfigMng.Configuration.TaskImport_WorkFlowsStates)
            End If

            swftxtTransitionComment.Text = rtcmTaskConfigMng.Configuration.TaskImport_WorkFlowsTransitionComment
            swfcbCreateArticle.Checked = rtcmTaskConfigMng.Configuration.TaskImport_CreateArticle
            ' TaskImport_PathNewArticleID holds a vault folder ID, which is resolved to that
            ' folder's local path only for display. If the lookup fails, the error is logged and
            ' the path box stays empty while the rest of loading continues.
            If Not rtcmTaskConfigMng.Configuration.TaskImport_PathNewArticleID Is Nothing AndAlso rtcmTaskConfigMng.Configuration.TaskImport_PathNewArticleID <> "" Then
                Try
                    Dim iMyVaultFolder As Global.EPDM.Interop.epdm.IEdmFolder5 = _riedmVault.GetObject(Global.EPDM.Interop.epdm.EdmObjectType.EdmObject_Folder, rtcmTaskConfigMng.Configuration.TaskImport_PathNewArticleID)
                    swftxtPathImport.Text = iMyVaultFolder.LocalPath
                Catch ex As Exception
                    ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
                End Try
            End If

            swfrbTargetFolder.Checked = rtcmTaskConfigMng.Configuration.TaskImport_TargetFolder
            swfrbTargetFolderInXml.Checked = rtcmTaskConfigMng.Configuration.TaskImport_TargetFolderInXml

            ' Converts the single-path part template setting into a template row. The first column
            ' is the extension with its dot (".ext"), and the name column is the same extension
            ' without the dot, from Substring(1). A path with no extension gives an empty string
            ' there, and Substring(1) then throws into the outer Catch, which skips every later
            ' step.
            If Not rtcmTaskConfigMng.Configuration.TaskImport_PathModelPart Is Nothing AndAlso rtcmTaskConfigMng.Configuration.TaskImport_PathModelPart <> String.Empty Then

                Dim lviListViewItem As ListViewItem = swflvTemplates.Items.Add(IO.Path.GetExtension(rtcmTaskConfigMng.Configuration.TaskImport_PathModelPart))
                lviListViewItem.SubItems.Add(_riedmVault.RootFolderPath & rtcmTaskConfigMng.Configuration.TaskImport_PathModelPart)
                lviListViewItem.SubItems.Add(IO.Path.GetExtension(rtcmTaskConfigMng.Configuration.TaskImport_PathModelPart).Substring(1))
                ' Clearing the field keeps the row from being added again on the next load,
                ' because from now on the template lives in TaskImport_lstTemplates.
                rtcmTaskConfigMng.Configuration.TaskImport_PathModelPart = String.Empty
                blLegacyTemplate = True

            End If

            ' Same conversion as above for the assembly template path.
            If Not rtcmTaskConfigMng.Configuration.TaskImport_PathModelASM Is Nothing AndAlso rtcmTaskConfigMng.Configuration.TaskImport_PathModelASM <> String.Empty Then

                Dim lviListViewItem As ListViewItem = swflvTemplates.Items.Add(IO.Path.GetExtension(rtcmTaskConfigMng.Configuration.TaskImport_PathModelASM))
                lviListViewItem.SubItems.Add(_riedmVault.RootFolderPath & rtcmTaskConfigMng.Configuration.TaskImport_PathModelASM)
                lviListViewItem.SubItems.Add(IO.Path.GetExtension(rtcmTaskConfigMng.Configuration.TaskImport_PathModelASM).Substring(1))
                rtcmTaskConfigMng.Configuration.TaskImport_PathModelASM = String.Empty
                blLegacyTemplate = True

            End If

            ' Stored template paths are relative to the vault root, so RootFolderPath is put back
            ' in front of them for the ListView. SaveTemplates strips it off again.
            If Not rtcmTaskConfigMng.Configuration.TaskImport_lstTemplates Is Nothing Then
                For Each clmoTemplate As TaskConfigData.clTemplates In rtcmTaskConfigMng.Configuration.TaskImport_lstTemplates
                    Dim lviListViewItem As ListViewItem = swflvTemplates.Items.Add(clmoTemplate._sExt)
                    lviListViewItem.SubItems.Add(_riedmVault.RootFolderPath & clmoTemplate._sPath)
                    lviListViewItem.SubItems.Add(clmoTemplate._sName)
                Next
            End If
            ' SaveTemplates rebuilds the list from every ListView row, including the rows just
            ' added from the list itself. The converted entries are therefore added without losing
            ' the existing ones.
            If blLegacyTemplate Then
                SaveTemplates()
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in BackgroundWorker1", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
        End Sub))

    End Sub

    ''' <summary>
    ''' The Enabled value chosen here replaces the ones set by the constructor and LoadData. The
    ''' control is enabled only for the three listed licence types, and only when NomenclatureType
    ''' is not Nammed.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Select Case ePDMGStandard.mcmyCAD.TypeLicence
            Case ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.ePDMGatewayParapheur, ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.ePDMGatewayPDMandParapheur, ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.ePDMGatewayPDM
                If rtcmTaskConfigMng.Configuration.NomenclatureType = TaskConfigData.eNomenclatureType.Nammed Then
                    Me.Enabled = False
                Else
                    Me.Enabled = True
                End If
            Case Else
                Me.Enabled = False
        End Select

        Me.Refresh()
    End Sub
#End Region

    ''' <summary>
    ''' The command is kept in _edmCmd, then the control stays disabled until RunWorkerCompleted
    ''' decides its state.
    ''' </summary>
    Public Sub LoadData(ByVal r_edmCmd As Global.EPDM.Interop.epdm.EdmCmd)
        Try

            _edmCmd = r_edmCmd

            Me.Enabled = False
            LoadDataBackground()

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in LoadData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' If serialization succeeds, the method exits before the last line, so the command is not
    ''' cancelled even when the string is empty and nothing is written. A failed serialization or an
    ''' exception falls through to set mbCancel.
    ''' </summary>
    Public Sub StoreData(ByVal r_edmCmd As Global.EPDM.Interop.epdm.EdmCmd)
        Dim swVarRtcm As String = ""

        Try

            ' While loading is still running, the worker is asked to stop and the method returns
            ' without saving and without cancelling the command.
            If BackgroundWorker1.IsBusy = True Then
                BackgroundWorker1.CancelAsync()
                Exit Sub
            Else
                Dim iTaskDef As Global.EPDM.Interop.epdm.IEdmTaskProperties = r_edmCmd.mpoExtra

                If rtcmTaskConfigMng.SaveConfigurationToConfigString(swVarRtcm) = True Then
                    If Not swVarRtcm = "" Then
                        ' The same serialized string is written under two keys: one built from the
                        ' task name, for example "Set-Import" for a task named Import, and a fixed
                        ' one.
                        iTaskDef.SetValEx(String.Concat("Set-", iTaskDef.TaskName), swVarRtcm)
                        iTaskDef.SetValEx("ePDMGateway-Settings", swVarRtcm)
                    End If
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in StoreData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

        r_edmCmd.mbCancel = True
    End Sub


    ''' <summary>
    ''' Like the other Changed handlers, this writes into the shared configuration right away, so no
    ''' separate collect step is needed before StoreData.
    ''' </summary>
    Private Sub swftxtTransitionComment_TextChanged(sender As Object, e As EventArgs) Handles swftxtTransitionComment.TextChanged
        rtcmTaskConfigMng.Configuration.TaskImport_WorkFlowsTransitionComment = swftxtTransitionComment.Text
    End Sub

    Private Sub swfcbCreateArticle_CheckedChanged(sender As Object, e As EventArgs) Handles swfcbCreateArticle.CheckedChanged
        rtcmTaskConfigMng.Configuration.TaskImport_CreateArticle = swfcbCreateArticle.Checked
    End Sub

    Private Sub btnImportFolder_Click(sender As Object, e As EventArgs) Handles btnImportFolder.Click
        ' BrowseForFolder2 returns Nothing when the dialog is dismissed, and the stored folder is
        ' then left unchanged.
        Dim iMyVaultFolder As Global.EPDM.Interop.epdm.IEdmFolder5 = _riedmVault.BrowseForFolder2(Me.Handle.ToInt32, ePDMGStandard.mcmyCAD.Traduction2("ucTaskImportAvanced.msg001", "", "", "", "", "", ""), Nothing, 0)

        If Not iMyVaultFolder Is Nothing Then
            swftxtPathImport.Text = iMyVaultFolder.LocalPath
            ' The folder ID is stored rather than the path. Loading resolves it back through
            ' GetObject.
            rtcmTaskConfigMng.Configuration.TaskImport_PathNewArticleID = iMyVaultFolder.ID
        End If
    End Sub

#Region "WorkFlow"
    ''' <summary>
    ''' The state list is rebuilt for the newly chosen workflow, and the workflow is stored by ID.
    ''' </summary>
    Private Sub swfcbxWorkFlows_SelectedIndexChanged(sender As Object, e As EventArgs) Handles swfcbxWorkFlows.SelectedIndexChanged
        swfcbxStates.Items.Clear()
        swfcbxStates.Items.AddRange(FillWorkFlowState(swfcbxWorkFlows.Text))
        rtcmTaskConfigMng.Configuration.TaskImport_WorkFlows = getInfoFlowByText(True, swfcbxWorkFlows.Text)
    End Sub

    Private Sub swfcbxStates_SelectedIndexChanged(sender As Object, e As EventArgs) Handles swfcbxStates.SelectedIndexChanged
        rtcmTaskConfigMng.Configuration.TaskImport_WorkFlowsStates = getInfoStateByText(swfcbxWorkFlows.Text, True, swfcbxStates.Text)
    End Sub

    ''' <summary>
    ''' Walks every workflow. With blReturnID True, it matches stName against the name and returns
    ''' the ID. Otherwise, it compares stName with the ID through VB's loose comparison and returns
    ''' the name. The first match wins, and both no match and any exception give "".
    ''' </summary>
    Private Function getInfoFlowByText(ByVal blReturnID As Boolean, ByVal stName As String) As Object
        Dim oPos As Global.EPDM.Interop.epdm.IEdmPos5 = Nothing
        Dim oWf As Global.EPDM.Interop.epdm.IEdmWorkflow6
        Dim oWfMgr As Global.EPDM.Interop.epdm.IEdmWorkflowMgr6
        Try
            oWfMgr = _riedmVault
            ' Iterate workflows position
            oPos = oWfMgr.GetFirstWorkflowPosition
            ' GetNextWorkflow advances oPos, so the loop ends once the position becomes null after
            ' the last workflow.
            While (oPos.IsNull = False)
                oWf = oWfMgr.GetNextWorkflow(oPos)

                If blReturnID = True Then
                    If stName = oWf.Name Then
                        Return oWf.ID
                    End If
                ElseIf stName = oWf.ID Then
                    Return oWf.Name
                End If

            End While
            Return ""

        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as getInfoFlowByText, but over the states of each workflow whose name equals
    ''' sWorkFlowName. With blReturnID True it returns a state ID for a state name, otherwise a
    ''' state name for a state ID. Returns "" when nothing matches or on error.
    ''' </summary>
    Private Function getInfoStateByText(ByVal sWorkFlowName As String, ByVal blReturnID As Boolean, ByVal stName As String) As Object
        Dim oWfPos As Global.EPDM.Interop.epdm.IEdmPos5 = Nothing
        Dim oStatePos As Global.EPDM.Interop.epdm.IEdmPos5 = Nothing
        Dim oState As Global.EPDM.Interop.epdm.IEdmState5
        Dim oWf As Global.EPDM.Interop.epdm.IEdmWorkflow6
        Dim oWfMgr As Global.EPDM.Interop.epdm.IEdmWorkflowMgr6

        Try

            oWfMgr = _riedmVault

            ' Iterate workflows position
            oWfPos = oWfMgr.GetFirstWorkflowPosition
            While (oWfPos.IsNull = False)
                oWf = oWfMgr.GetNextWorkflow(oWfPos)
                If sWorkFlowName = oWf.Name Then
                    ' Iterate states position
                    oStatePos = oWf.GetFirstStatePosition
                    While (oStatePos.IsNull = False)
                        oState = oWf.GetNextState(oStatePos)
                        If blReturnID = True Then
                            If stName = oState.Name Then
                                Return oState.ID
                            End If
                        ElseIf stName = oState.ID Then
                            Return oState.Name
                        End If
                    End While
                End If
            End While
            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' With no workflows the result is an empty array. On
    ''' error the method returns Nothing.
    ''' </summary>
    Public Function FillWorkFlows() As String()
        Dim iPos As Global.EPDM.Interop.epdm.IEdmPos5 = Nothing
        Dim i As Integer
        Dim stArWfNames() As String

        Try
            Dim iWfMgr As Global.EPDM.Interop.epdm.IEdmWorkflowMgr6 = _riedmVault
            i = 1

            ' Iterate workflows
            iPos = iWfMgr.GetFirstWorkflowPosition
            stArWfNames = New String() {}
            While (iPos.IsNull = False)
                ' The array grows by one slot per workflow. i counts from 1, so slot i - 1
                ' receives the current name; for example, three workflows give indexes 0, 1 and 2.
                ReDim Preserve stArWfNames(i - 1)
                stArWfNames(i - 1) = iWfMgr.GetNextWorkflow(iPos).Name
                i += 1
            End While
            Return stArWfNames
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Collects the state names of the workflow named sWorkFlowName into a growing array. An
    ''' unknown name gives an empty array, and an exception gives Nothing.
    ''' </summary>
    Public Function FillWorkFlowState(ByVal sWorkFlowName As String) As String()
        Dim iWfPos As Global.EPDM.Interop.epdm.IEdmPos5 = Nothing
        Dim iStatePos As Global.EPDM.Interop.epdm.IEdmPos5 = Nothing
        Dim stArStateNames() As String
        Dim i As Integer

        Try
            Dim iWfMgr As Global.EPDM.Interop.epdm.IEdmWorkflowMgr6 = _riedmVault
            i = 1

            ' Iterate workflows
            iWfPos = iWfMgr.GetFirstWorkflowPosition
            stArStateNames = New String() {}
            While (iWfPos.IsNull = False)
                Dim iWf As Global.EPDM.Interop.epdm.IEdmWorkflow6 = iWfMgr.GetNextWorkflow(iWfPos)
                If sWorkFlowName = iWf.Name Then
                    ' Iterate states position
                    iStatePos = iWf.GetFirstStatePosition
                    While (iStatePos.IsNull = False)
                        ' i is not reset between workflows, so if several workflows share the
                        ' name, their states are appended one after another in one array.
                        ReDim Preserve stArStateNames(i - 1)
                        stArStateNames(i - 1) = iWf.GetNextState(iStatePos).Name
                        i += 1
                    End While
                End If
            End While
            Return stArStateNames
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
#End Region

#Region "Add/Delete Models + menu contextuel"

    Private Sub swftsAddModel_Click(sender As Object, e As EventArgs) Handles swftsAddModel.Click
        AddTemplate(Nothing)
    End Sub

    Private Sub swftsDeleteModel_Click(sender As Object, e As EventArgs) Handles swftsDeleteModel.Click
        Try
            If swflvTemplates.SelectedItems.Count <> 0 Then
                ' Removal goes from the last selected item down. Removing an item shrinks
                ' SelectedItems, and a forward loop would skip entries.
                For i As Integer = swflvTemplates.SelectedItems.Count - 1 To 0 Step -1
                    swflvTemplates.SelectedItems(i).Remove()
                Next i
            End If

            swftsDeleteModel.Enabled = False
            ' Called after removal so TaskImport_lstTemplates matches the remaining rows.
            SaveTemplates()
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' With LVitemSelected set to Nothing, a new row is added. With an existing row, that row's
    ''' extension, path and name are replaced.
    ''' </summary>
    Private Sub AddTemplate(ByVal LVitemSelected As ListViewItem)
        Dim iEdmStrLst5 As Global.EPDM.Interop.epdm.EdmStrLst5 = Nothing
        Dim iEdmPos5 As Global.EPDM.Interop.epdm.IEdmPos5 = Nothing
        Try

            iEdmStrLst5 = _riedmVault.BrowseForFile(Me.Handle.ToInt32, 8, ePDMGStandard.mcmyCAD.Traduction2("msg118-1", "", "", "", "", "", ""), "", "", _riedmVault.RootFolderPath, ePDMGStandard.mcmyCAD.Traduction2("msg118-3", "", "", "", "", "", ""))

            If Not iEdmStrLst5 Is Nothing Then
                iEdmPos5 = iEdmStrLst5.GetHeadPosition
                If Not iEdmPos5.IsNull Then
                    Dim sFilePath As String = iEdmStrLst5.GetNext(iEdmPos5)

                    ' Only files under the vault root are accepted, because SaveTemplates stores
                    ' paths relative to RootFolderPath. A file elsewhere gets a warning and
                    ' nothing is changed.
                    If sFilePath.Contains(_riedmVault.RootFolderPath & "\") = False Then
                        MessageBox.Show(ePDMGStandard.mcmyCAD.Traduction2("ucTaskImportAvanced.msg004", "", "", "", "", "", ""), "PDM Gateway", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If

                    ' The name dialog opens only when the vault reports the file as not locked.
                    ' Otherwise a warning is shown.
                    If _riedmVault.GetFileFromPath(sFilePath, Nothing).IsLocked = False Then
                        Dim oForm As New frmTemplateName(sFilePath, swflvTemplates, LVitemSelected, ePDMGStandard)
                        ePDMGStandard.mcmyCAD.TraductionsForm(oForm, oForm, Nothing)

                        If Not LVitemSelected Is Nothing Then
                            ' When editing, the dialog starts with the row's current template name
                            ' from column 2.
                            oForm.swftbNameTemplate.Text = LVitemSelected.SubItems(2).Text
                        End If

                        If oForm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                            If Not LVitemSelected Is Nothing Then
                                LVitemSelected.Text = IO.Path.GetExtension(sFilePath)
                                LVitemSelected.SubItems(1).Text = sFilePath
                                LVitemSelected.SubItems(2).Text = oForm.swftbNameTemplate.Text
                            Else
                                Dim lviListViewItem As ListViewItem = swflvTemplates.Items.Add(IO.Path.GetExtension(sFilePath))
                                lviListViewItem.SubItems.Add(sFilePath)
                                lviListViewItem.SubItems.Add(oForm.swftbNameTemplate.Text)
                            End If
                        End If

                        ' Runs whether or not the dialog returned OK. If it was cancelled, the
                        ' list is simply rewritten with the same rows.
                        SaveTemplates()

                    Else
                        MessageBox.Show(ePDMGStandard.mcmyCAD.Traduction2("ucTaskImportAvanced.msg005", "", "", "", "", "", ""), "PDM Gateway", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If

                End If

            End If

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in 'AddTemplate'", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds TaskImport_lstTemplates from scratch in ListView order, creating the list if it is
    ''' missing. Each row's column 1 path has RootFolderPath removed wherever it appears. For
    ''' example, root "C:\V" and path "C:\V\T\a.ext" store "\T\a.ext", which loading turns back into
    ''' the full path.
    ''' </summary>
    Private Sub SaveTemplates()
        Try

            If rtcmTaskConfigMng.Configuration.TaskImport_lstTemplates Is Nothing Then
                rtcmTaskConfigMng.Configuration.TaskImport_lstTemplates = New List(Of TaskConfigData.clTemplates)
            End If
            rtcmTaskConfigMng.Configuration.TaskImport_lstTemplates.Clear()

            For Each oItem As ListViewItem In swflvTemplates.Items
                rtcmTaskConfigMng.Configuration.TaskImport_lstTemplates.Add(New TaskConfigData.clTemplates(oItem.Text, oItem.SubItems(1).Text.Replace(_riedmVault.RootFolderPath, ""), oItem.SubItems(2).Text))
            Next

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in 'SaveTemplate'", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub swflvTemplates_DoubleClick(sender As Object, e As EventArgs) Handles swflvTemplates.DoubleClick
        ' Double-clicking opens AddTemplate in edit mode for the first selected row.
        If swflvTemplates.SelectedItems.Count <> 0 AndAlso Not swflvTemplates.SelectedItems(0) Is Nothing Then
            AddTemplate(swflvTemplates.SelectedItems(0))
        End If
    End Sub


    Private Sub swflvTemplates_KeyDown(sender As Object, e As KeyEventArgs) Handles swflvTemplates.KeyDown
        Try
            ' The Delete key repeats the context-menu delete: removal in reverse order, then a
            ' resync of the configuration.
            If e.KeyCode = Keys.Delete Then
                If swflvTemplates.SelectedItems.Count <> 0 Then
                    For i As Integer = swflvTemplates.SelectedItems.Count - 1 To 0 Step -1
                        swflvTemplates.SelectedItems(i).Remove()
                    Next i
                End If

                swftsDeleteModel.Enabled = False
                SaveTemplates()
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' The delete menu entry is enabled only while at least one row is selected.
    ''' </summary>
    Private Sub swflvTemplates_SelectedIndexChanged(sender As Object, e As EventArgs) Handles swflvTemplates.SelectedIndexChanged
        If swflvTemplates.SelectedItems.Count <> 0 Then
            swftsDeleteModel.Enabled = True
        Else
            swftsDeleteModel.Enabled = False
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Both radio states are copied here, because only this button's CheckedChanged event is
    ''' handled.
    ''' </summary>
    Private Sub swfrbTargetFolder_CheckedChanged(sender As Object, e As EventArgs) Handles swfrbTargetFolder.CheckedChanged
        rtcmTaskConfigMng.Configuration.TaskImport_TargetFolder = swfrbTargetFolder.Checked
        rtcmTaskConfigMng.Configuration.TaskImport_TargetFolderInXml = swfrbTargetFolderInXml.Checked
    End Sub

    Private Sub swfpbOptions1_Click(sender As Object, e As EventArgs) Handles swfpbOptions1.Click
        ' The sender's Tag is read late-bound and passed to ShowHelp, so the button's Tag selects
        ' the help content.
        ePDMGStandard.mcmyCAD.ShowHelp(sender.tag, "", Nothing)
    End Sub

    Private Sub ucTaskImportAvanced_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
