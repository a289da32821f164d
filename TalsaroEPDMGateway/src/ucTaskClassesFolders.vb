' Lets the user keep a list of class folders, each a display name tied to a vault variable and a
' value, and pushes that list to two linked task controls. LoadData starts a background worker
' whose DoWork re-enters on the UI thread at once. DoWork seeds the shared list through
' Initialize, fills the ListView and the variable picker, then enables the control according to
' the licence and task settings. Add, modify and remove handlers keep the ListView rows and
' ExportedVariables in the same order, and each change rebuilds the class-folder combos of
' ucExport and ucListArticle. StoreData copies the list into the configuration and writes the
' serialised settings to the task properties.
Imports EPDM.Interop.epdm
Imports System.Windows.Forms
Imports ePDMGatewayStandard2014
Public Class ucTaskClassesFolders

    ''' <summary>
    ''' Holds the task configuration; DoWork reads from it, and StoreData and the checkbox handler
    ''' write back to it.
    ''' </summary>
    Private rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData)
    Private _riedmVault As IEdmVault11
    Private _ValidatedFont As Drawing.Font
    Private _DefautFont As Drawing.Font
    ''' <summary>
    ''' The single in-place value editor opened by a double-click; it is closed and disposed before
    ''' a new one opens and when this control is entered.
    ''' </summary>
    Private oFormPropValue As swffModifyProp
    ''' <summary>
    ''' Row i of lvItemsClass describes item i of this list, with the seeded "*" entry at index 0;
    ''' RemovevarsFromList removes by row index and depends on that alignment. After Initialize it
    ''' is the same list object as the configuration's ListClasseFolder, until StoreData replaces
    ''' the latter.
    ''' </summary>
    Public ExportedVariables As List(Of TaskConfigData.ClasseData)
    Private ptMouse As Drawing.Point
    ''' <summary>
    ''' Optional linked controls set by LoadData; when present, every list change rebuilds their
    ''' class-folder combos.
    ''' </summary>
    Public ucListArticle As ucTaskExportVariable
    Private ucExport As ucTaskTransformationXSLT
    Private ePDMGStandard As ePDMGatewayStandard2014.Standard
    ''' <summary>
    ''' Adds the entry typed in the edit fields to both the ListView and ListofVariables and returns
    ''' True. It returns False when the variable or value field is empty, when a row already has the
    ''' same variable and value, or when an exception is logged; the name field isn't checked, so
    ''' two rows may share a name.
    ''' </summary>
    Private Function AddVar(ByVal v_lvItems As System.Windows.Forms.ListView, ByRef ListofVariables As List(Of TaskConfigData.ClasseData)) As Boolean
        Dim objVar As ListViewItem
        Try
            Dim newValue(2) As String
            Dim varValueType As Integer
            If swftxtEPDMValue.Text <> "" AndAlso swfcbEPDMVar.Text <> "" Then
                For Each itemVar As ListViewItem In v_lvItems.Items
                    ' The match ignores case: an existing row with variable "Project" and value
                    ' "abc" blocks adding "PROJECT" / "ABC", and the message names that existing
                    ' row.
                    If itemVar.SubItems.Item(1).Text.ToLower = swfcbEPDMVar.Text.ToLower AndAlso itemVar.SubItems.Item(2).Text.ToLower = swftxtEPDMValue.Text.ToLower Then
                        MessageBox.Show(ePDMGStandard.mcmyCAD.Traduction("msg006",) & itemVar.Text, "PDM Gateway", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        AddVar = False
                        Exit Function
                    End If
                Next

                newValue(0) = swftxtName.Text
                newValue(1) = swfcbEPDMVar.Text
                newValue(2) = swftxtEPDMValue.Text

                ' The row and the list entry are appended together so both end up at the same
                ' index.
                objVar = New ListViewItem(newValue)
                v_lvItems.Items.Add(objVar)

                ' The returned type string is what gets stored in the entry; varValueType is
                ' passed to the call but not read afterwards.
                Dim typevariable As String = ePDMGStandard.mcPdm.GetTypeVariable(_riedmVault, newValue(1), varValueType)
                ListofVariables.Add(New TaskConfigData.ClasseData(newValue(0), newValue(1), typevariable, newValue(2)))
                AddVar = True
            Else
                AddVar = False
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in AddVar")
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)

        End Try
    End Function

    Private Sub btnAddItemVar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddItemVar.Click
        Try
            ' After a successful add, both linked combos are rebuilt from the whole list rather
            ' than appended to, so they mirror ExportedVariables in order.
            If AddVar(Me.lvItemsClass, ExportedVariables) Then
                If ucExport IsNot Nothing Then
                    ucExport.swfcbClassFolder.Items.Clear()
                    ExportedVariables.ForEach(AddressOf ucExport.AddClasseFolder)
                    ' Selecting index 0 assumes the rebuild produced at least one item; if it did
                    ' not, the exception is caught and logged below.
                    ucExport.swfcbClassFolder.SelectedIndex = 0
                    ucExport.swfcbClassFolder.Refresh()
                End If

                If ucListArticle IsNot Nothing Then
                    ucListArticle.UcExportedVarMgr.swfcbFilterClassFolder.Items.Clear()
                    ExportedVariables.ForEach(AddressOf ucListArticle.AddClasseFolder)
                    ucListArticle.UcExportedVarMgr.SelectFirstClass()
                End If
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in btnAddItemVar_Click")
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)

        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected rows and the entries at the same indices in r_tgVariables, then
    ''' rebuilds the linked combos. Going from the last selected item down keeps the remaining
    ''' SelectedItems positions valid after each removal: with rows 2 and 5 selected, row 5 goes
    ''' first and row 2 is still SelectedItems(0).
    ''' </summary>
    Private Sub RemovevarsFromList(ByVal v_lvListe As Windows.Forms.ListView, ByRef r_tgVariables As List(Of TaskConfigData.ClasseData))
        Dim iVarIdx As Integer
        Try
            For i As Integer = v_lvListe.SelectedItems.Count - 1 To 0 Step -1
                iVarIdx = -1
                iVarIdx = v_lvListe.SelectedItems.Item(i).Index
                ' Index 0 is the "*" entry seeded by Initialize and cannot be deleted. Because the
                ' loop runs from the highest selected index down, higher selected rows are already
                ' removed when this is reached.
                If iVarIdx = 0 Then
                    MessageBox.Show(ePDMGStandard.mcmyCAD.Traduction2("ucTaskClassesFolders.msg001",), "PDM Gateway", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit For
                ElseIf iVarIdx <> -1 Then
                    ' Removing by row index gives the right entry only while the list and the
                    ' ListView rows stay aligned.
                    r_tgVariables.RemoveAt(iVarIdx)
                End If
                v_lvListe.Items.Remove(v_lvListe.SelectedItems.Item(i))
                v_lvListe.Refresh()
            Next
            ' The combos are rebuilt even when the loop stopped at the "*" row, so rows removed
            ' before that point are reflected.
            If ucExport IsNot Nothing Then
                ucExport.swfcbClassFolder.Items.Clear()
                ExportedVariables.ForEach(AddressOf ucExport.AddClasseFolder)
                ucExport.swfcbClassFolder.SelectedIndex = 0
                ucExport.swfcbClassFolder.Refresh()
            End If

            If ucListArticle IsNot Nothing Then
                ucListArticle.UcExportedVarMgr.swfcbFilterClassFolder.Items.Clear()
                ExportedVariables.ForEach(AddressOf ucListArticle.AddClasseFolder)
                ucListArticle.UcExportedVarMgr.SelectFirstClass()
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in RemovevarsFromList")
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)

        End Try
    End Sub

    Private Sub tsmiRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiRemove.Click
        RemovevarsFromList(Me.lvItemsClass, ExportedVariables)
    End Sub

    ''' <summary>
    ''' Finds the column under the cursor, accounting for columns the user has reordered. It then
    ''' opens a small value editor over that cell when the cell's subitem carries a Tag.
    ''' </summary>
    Private Sub lvItems_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvItemsClass.DoubleClick
        Dim toSubItem As Windows.Forms.ListViewItem
        Dim lvSubItem As Windows.Forms.ListViewItem.ListViewSubItem
        Dim idxSubItem As Integer
        Dim Rect As Rectangle
        Dim ptLocation As Point
        Try
            If lvItemsClass.SelectedItems.Count = 0 Then Exit Sub
            toSubItem = lvItemsClass.SelectedItems.Item(0)

            Dim pos As Integer = lvItemsClass.PointToClient(Windows.Forms.Cursor.Position).X

            Dim start As Integer = 0
            Dim [end] As Integer = 0
            lvSubItem = Nothing
            ' Walks the columns in display order, summing their widths, and picks the column whose
            ' span strictly contains the cursor X. Example: displayed widths 100, 150 and 200 with
            ' X = 180 give spans 0–100 and 100–250, so the second displayed column is chosen. An X
            ' exactly on a border or past the last column matches none, leaving lvSubItem Nothing
            ' and no editor shown.
            For i_lvDisplayOrderIdx As Integer = 0 To lvItemsClass.Columns.Count - 1
                For j_lvOriginalIdx As Integer = 0 To lvItemsClass.Columns.Count - 1
                    If lvItemsClass.Columns(j_lvOriginalIdx).DisplayIndex = i_lvDisplayOrderIdx Then
                        [end] += lvItemsClass.Columns(j_lvOriginalIdx).Width
                        If start < pos AndAlso pos < [end] Then
                            idxSubItem = j_lvOriginalIdx
                            lvSubItem = toSubItem.SubItems.Item(j_lvOriginalIdx)
                            Rect = lvSubItem.Bounds
                            Exit For
                        End If
                        start = [end]
                        ' Only one column can have this display index, so the inner search stops
                        ' once it is found.
                        Exit For
                    End If
                Next
                If lvSubItem IsNot Nothing Then Exit For
            Next

            ' itemLeft is the total width of the columns shown left of the chosen one; in the
            ' example above it is 100.
            Dim itemLeft As Integer = 0
            For i_lvOriginalIdx As Integer = 0 To lvItemsClass.Columns.Count - 1
                If lvItemsClass.Columns.Item(i_lvOriginalIdx).DisplayIndex < lvItemsClass.Columns.Item(idxSubItem).DisplayIndex Then
                    itemLeft += lvItemsClass.Columns.Item(i_lvOriginalIdx).Width
                End If
            Next

            ' Any editor already open is closed first, so at most one exists at a time.
            If oFormPropValue IsNot Nothing Then
                oFormPropValue.Close()
                oFormPropValue.Dispose()
                oFormPropValue = Nothing
            End If

            If lvSubItem IsNot Nothing Then
                ' Subitems without a Tag get no editor.
                If lvSubItem.Tag IsNot Nothing Then
                    oFormPropValue = New swffModifyProp
                    oFormPropValue.stValProp = lvSubItem.Text
                    oFormPropValue.swftxtValue.Text = lvSubItem.Text

                    oFormPropValue.lsvItem = lvSubItem
                    oFormPropValue.dbWidth = Rect.Width
                    Dim locationParent As System.Drawing.Point = Me.Location
                    ptLocation = New Point(locationParent.X + itemLeft + Me.swfgbClass.Location.X + 7, locationParent.Y + Me.swfgbClass.Location.Y + 57 + Rect.Y)

                    ' Manual start position is what makes the Left and Top set next take effect;
                    ' Left comes from the cell bounds and Top from ptLocation.Y.
                    oFormPropValue.StartPosition = FormStartPosition.Manual
                    oFormPropValue.Left = Rect.X + Me.Left + 18
                    oFormPropValue.Top = ptLocation.Y

                    oFormPropValue.swfcbValue.Visible = False
                    oFormPropValue.swftxtValue.Visible = True

                    oFormPropValue.Visible = True
                    oFormPropValue.TopMost = True
                End If
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in lvItems_DoubleClick")
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)

        End Try
    End Sub

    ''' <summary>
    ''' Delete removes the selected rows under the same rules as the context menu. Ctrl+A selects
    ''' every row, including the "*" row, where removal then stops.
    ''' </summary>
    Private Sub lvItemsClass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvItemsClass.KeyDown
        Try
            If e.KeyCode = Windows.Forms.Keys.Delete Then
                RemovevarsFromList(Me.lvItemsClass, ExportedVariables)
            ElseIf e.KeyCode = Windows.Forms.Keys.A AndAlso e.Control Then
                For Each objItem As ListViewItem In Me.lvItemsClass.Items
                    objItem.Selected = True
                Next
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in lvItemsClass_KeyDown")
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)

        End Try
    End Sub

    Private Sub lvItemsClass_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvItemsClass.MouseMove
        ptMouse = e.Location
    End Sub

    ''' <summary>
    ''' Disabling the control unchecks the filter box; if it was checked,
    ''' cbxUseExportFilter_CheckedChanged runs, stores UseClassFolder = False and puts the linked
    ''' controls back into standard mode.
    ''' </summary>
    Private Sub ucTaskClassesArticle_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        If Not Me.Enabled Then
            Me.cbxUseExportFilter.Checked = Me.Enabled
        End If
    End Sub

    ''' <summary>
    ''' Closes a visible value editor when focus returns to this control; a failure here only drops
    ''' the reference.
    ''' </summary>
    Private Sub ucClassesDefinition_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        Try
            If oFormPropValue IsNot Nothing Then
                If oFormPropValue.Visible = True Then
                    oFormPropValue.Close()
                    oFormPropValue.Dispose()
                    oFormPropValue = Nothing
                End If
            End If
        Catch ex As Exception
            oFormPropValue = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Only stores the vault, the configuration manager and the shared helper; the list and the
    ''' linked controls are set up later through LoadData, DoWork and Initialize.
    ''' </summary>
    Public Sub New(ByVal v_riedmVault As Global.EPDM.Interop.epdm.IEdmVault11, ByRef r_rtcmTaskConfigMng As Talsaro.EPDM.Gateway.TaskConfigurationManagement(Of TaskConfigData), _ePDMGStandard As ePDMGatewayStandard2014.Standard)
        InitializeComponent()
        _riedmVault = v_riedmVault
        rtcmTaskConfigMng = r_rtcmTaskConfigMng
        ePDMGStandard = _ePDMGStandard
    End Sub

    ''' <summary>
    ''' Cancellation is allowed so that StoreData can call CancelAsync while a load is running.
    ''' </summary>
    Private WithEvents BackgroundWorker1 As New System.ComponentModel.BackgroundWorker With {.WorkerSupportsCancellation = True}

    Private Sub LoadDataBackground()
        Me.BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim _EdmVariable As IEdmVariable5
        Dim iIEdmVariableMgr5 As IEdmVariableMgr5
        Dim lPos As IEdmPos5

        Dim itemVar As ListViewItem
        Dim newValue(2) As String
        Dim objCls As TaskConfigData.ClasseData
        ' The body updates controls, so it runs on the thread that owns them.
        If Me.InvokeRequired Then
            ' Invoke blocks the worker thread until the UI-thread call finishes, so
            ' RunWorkerCompleted only follows a complete load.
            Me.Invoke(New Action(Of Object, System.ComponentModel.DoWorkEventArgs)(AddressOf BackgroundWorker1_DoWork), sender, e)
            Exit Sub
        End If
        Try
            ' Rows are cleared before the refill so the rows added below line up with
            ' ListClasseFolder from index 0.
            Me.lvItemsClass.Items.Clear()
            ' ListClasseFolder is passed ByRef, so when it is Nothing, the new list seeded with
            ' "*" is written back into the configuration and also becomes ExportedVariables.
            Initialize(_riedmVault, rtcmTaskConfigMng, rtcmTaskConfigMng.Configuration.ListClasseFolder)

            If rtcmTaskConfigMng.Configuration.ListClasseFolder IsNot Nothing AndAlso rtcmTaskConfigMng.Configuration.ListClasseFolder.Count <> 0 Then
                ' One row is added per stored entry in list order, which gives the row-to-index
                ' alignment that removal relies on.
                For Each objCls In rtcmTaskConfigMng.Configuration.ListClasseFolder
                    newValue(0) = objCls.Name
                    newValue(1) = objCls.EPDMVar
                    newValue(2) = objCls.Value
                    itemVar = New ListViewItem(newValue)
                    Me.lvItemsClass.Items.Add(itemVar)
                Next
            Else
                'si d'une phase de config avec une version antérieur d'export article
                rtcmTaskConfigMng.Configuration.ListClasseFolder = New List(Of TaskConfigData.ClasseData)
            End If

            ' The vault object also serves as the variable manager; its variables are enumerated
            ' by position until the position is null.
            iIEdmVariableMgr5 = _riedmVault
            lPos = iIEdmVariableMgr5.GetFirstVariablePosition()

            ' Two pseudo-variables are offered ahead of the vault's own variables;
            ' swfcbEPDMVar_TextChanged treats them specially.
            Me.swfcbEPDMVar.Items.Add("|I#absolutedirectory|")
            Me.swfcbEPDMVar.Items.Add("|I#Name|")
            While lPos.IsNull = False
                _EdmVariable = iIEdmVariableMgr5.GetNextVariable(lPos)
                Me.swfcbEPDMVar.Items.Add(_EdmVariable.Name)
            End While

            ' Viewer licences turn the feature off, ePDMGate and Full enable it unless the
            ' nomenclature type is Nammed, and any other licence disables it.
            Select Case ePDMGStandard.mcmyCAD.TypeLicence
                Case clmyCAD.e_TypeLicence.Viewer
                    Me.cbxUseExportFilter.Checked = False
                    Me.Enabled = False
                    'si active alors on affiche cadre tableau ou sans clssification des articles
                Case clmyCAD.e_TypeLicence.ePDMGate, clmyCAD.e_TypeLicence.Full
                    If rtcmTaskConfigMng.Configuration.NomenclatureType = TaskConfigData.eNomenclatureType.Nammed Then 'on affiche pas l'ongle en détail
                        Me.Enabled = False
                    Else
                        Me.Enabled = True

                        Me.cbxUseExportFilter.Checked = rtcmTaskConfigMng.Configuration.UseClassFolder
                        Me.swfpClassFolder.Enabled = Me.cbxUseExportFilter.Checked
                    End If

                    ' Called directly so the checkbox image matches UserPanel1's current enabled
                    ' state even when no EnabledChanged event was raised.
                    Me.UserPanel1_EnabledChanged(Nothing, Nothing)
                    'les autres tache WinCV, WinPlant et ArticleCard doivent pas avoir de classful article et sauf pour la migration
                    If rtcmTaskConfigMng.Configuration.Task_ToolsUsed <> TaskConfigData.ToolsName.Migration Then
                        Exit Sub
                    End If

                    Me.Enabled = True
                    Me.cbxUseExportFilter.Checked = rtcmTaskConfigMng.Configuration.UseClassFolder
                    Me.swfpClassFolder.Enabled = Me.cbxUseExportFilter.Checked
                    'sinon pas licence active on inactive cette fonctionalité
                Case Else
                    Me.Enabled = False
            End Select
        Catch ex As Exception
            Me.ePDMGStandard.myCAD_WriteInLog("Error in LoadData")
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)

        End Try
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Entry point from the host: applies translations, disables the control while loading,
    ''' remembers the linked controls and starts the background load. Passing Nothing for a linked
    ''' control keeps any one set earlier.
    ''' </summary>
    Public Sub LoadData(ByVal r_edmCmd As EdmCmd, Optional ByVal _ucListFolder As ucTaskExportVariable = Nothing, Optional ByVal _ucExport As ucTaskTransformationXSLT = Nothing)
        Try
            ePDMGStandard.mcmyCAD.TraductionsForm(Me, Me, Me.ToolTip1)
            ' If the control was enabled, this raises EnabledChanged, which unchecks the filter
            ' box; DoWork later sets Enabled and the checkbox again.
            Me.Enabled = False

            If _ucListFolder IsNot Nothing Then ucListArticle = _ucListFolder
            If _ucExport IsNot Nothing Then ucExport = _ucExport

            LoadDataBackground()
        Catch ex As Exception
            Me.ePDMGStandard.myCAD_WriteInLog("Error in LoadData")
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)

        End Try
    End Sub

    ''' <summary>
    ''' Binds the vault and configuration and makes sure the class-folder list exists and is
    ''' non-empty. A Nothing list is replaced by a new one holding the "*" entry, an empty list gets
    ''' that entry added, and a non-empty list is used as it is. ExportedVariables then refers to
    ''' the same list object as the caller's argument.
    ''' </summary>
    Public Sub Initialize(ByVal v_riedmVault As IEdmVault11, ByRef r_rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), ByRef r_ExportedVariables As List(Of TaskConfigData.ClasseData))
        Try
            _riedmVault = v_riedmVault

            rtcmTaskConfigMng = r_rtcmTaskConfigMng

            If r_ExportedVariables Is Nothing Then
                Dim objVar As New TaskConfigData.ClasseData("*", "*", 0, "*")
                r_ExportedVariables = New List(Of TaskConfigData.ClasseData)
                r_ExportedVariables.Add(objVar)
            ElseIf r_ExportedVariables.Count = 0 Then
                Dim objVar As New TaskConfigData.ClasseData("*", "*", 0, "*")
                r_ExportedVariables.Add(objVar)
            End If
            ExportedVariables = r_ExportedVariables
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in Initialize")
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)

        End Try
    End Sub

    ''' <summary>
    ''' Writes the current list into the configuration, serialises it and stores the text on the
    ''' task properties under the task-specific key and under the shared settings key. It returns
    ''' without cancelling once saving succeeds, even if the text is empty. A missing task
    ''' properties object or manager, a failed save or an exception all reach the end, where
    ''' mbCancel is set to -1.
    ''' </summary>
    Public Sub StoreData(ByVal r_edmCmd As EdmCmd)
        Dim ppoData As String = ""
        Dim iTaskProperties As IEdmTaskProperties
        Dim bIsSaved As Boolean

        Try
            ' While the load is still running, nothing is stored and mbCancel is left as it is;
            ' CancelAsync only requests cancellation.
            If Me.BackgroundWorker1.IsBusy Then
                Me.BackgroundWorker1.CancelAsync()
                Exit Sub
            End If

            ' A fresh list receives the entries, so the configuration no longer shares its list
            ' object with ExportedVariables. Later adds, removes and clears on ExportedVariables
            ' don't reach it until the next StoreData.
            rtcmTaskConfigMng.Configuration.ListClasseFolder = New List(Of TaskConfigData.ClasseData)
            rtcmTaskConfigMng.Configuration.ListClasseFolder.AddRange(Me.ExportedVariables)

            iTaskProperties = r_edmCmd.mpoExtra

            If iTaskProperties IsNot Nothing AndAlso rtcmTaskConfigMng IsNot Nothing Then
                bIsSaved = Me.rtcmTaskConfigMng.SaveConfigurationToConfigString(ppoData)
                If bIsSaved Then
                    If ppoData <> "" Then
                        iTaskProperties.SetValEx("Set-" & iTaskProperties.TaskName, ppoData)
                        iTaskProperties.SetValEx("ePDMGateway-Settings", ppoData)
                    End If
                    Exit Sub

                End If
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in StoreData")
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)

        End Try
        r_edmCmd.mbCancel = -1
    End Sub

    ''' <summary>
    ''' Stores the checkbox state in UseClassFolder and switches the linked controls between
    ''' class-folder mode and standard mode.
    ''' </summary>
    Private Sub cbxUseExportFilter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxUseExportFilter.CheckedChanged
        Try

            rtcmTaskConfigMng.Configuration.UseClassFolder = cbxUseExportFilter.Checked
            swfpClassFolder.Enabled = cbxUseExportFilter.Checked
            If cbxUseExportFilter.Checked = True Then
                swfpClassFolder.Enabled = True
                If ucExport IsNot Nothing Then
                    ucExport.Enabled = True
                    ucExport.swfcbClassFolder.Items.Clear()
                    ' In class mode the ucExport combo starts with the translated msg002 entry,
                    ' followed by the class folders, so index 0 selects that first entry.
                    ucExport.swfcbClassFolder.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskClassesFolders.msg002",))
                    ExportedVariables.ForEach(AddressOf ucExport.AddClasseFolder)
                    ucExport.swfcbClassFolder.SelectedIndex = 0
                    ucExport.swfcbClassFolder.Refresh()
                End If

                If ucListArticle IsNot Nothing Then
                    ucListArticle.UcExportedVarMgr.swfcbFilterClassFolder.Items.Clear()
                    ExportedVariables.ForEach(AddressOf ucListArticle.AddClasseFolder)
                    ucListArticle.UcExportedVarMgr.TypeFolder = ucExportedVarMgr.enmTypeClass.Classe

                End If
            Else
                ' In standard mode the ucExport combo holds only the msg002 entry and is disabled,
                ' and ucListArticle switches TypeFolder to Standard.
                swfpClassFolder.Enabled = False
                If ucExport IsNot Nothing Then

                    If ucExport IsNot Nothing Then
                        ucExport.swfcbClassFolder.Items.Clear()
                        ucExport.swfcbClassFolder.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskClassesFolders.msg002",))
                    End If
                    ucExport.swfcbClassFolder.Text = ePDMGStandard.mcmyCAD.Traduction2("ucTaskClassesFolders.msg002",)
                    ucExport.swfcbClassFolder.Enabled = False
                End If

                If ucListArticle IsNot Nothing Then
                    ucListArticle.UcExportedVarMgr.TypeFolder = ucExportedVarMgr.enmTypeClass.Standard

                End If
            End If
            ' When ucListArticle's type selector is on its first entry, its variable list is
            ' redrawn for folders so it reflects the new mode.
            If ucListArticle IsNot Nothing AndAlso ucListArticle.swfcbTypeVar.SelectedIndex = 0 Then ucListArticle.UcExportedVarMgr.ShowVarInList(ucExportedVarMgr.enmTypeVar.Folder)
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in cbxUseExportFilter_CheckedChanged")
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)

        End Try
    End Sub

    ''' <summary>
    ''' The checkbox background image follows UserPanel1's enabled state.
    ''' </summary>
    Private Sub UserPanel1_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UserPanel1.EnabledChanged
        If Me.UserPanel1.Enabled Then
            Me.cbxUseExportFilter.BackgroundImage = My.Resources.TitleBlack
        Else
            Me.cbxUseExportFilter.BackgroundImage = My.Resources.TitleEnable
        End If
    End Sub

    Private Sub ucTaskClassesArticle_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Copies the single selected row into the edit fields and enables swfbModify; with zero or
    ''' several rows selected, only a refresh happens.
    ''' </summary>
    Private Sub ModifierToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifierToolStripMenuItem1.Click
        Dim itemSelected As ListViewItem
        If lvItemsClass.SelectedItems.Count = 1 Then
            itemSelected = lvItemsClass.SelectedItems.Item(0)
            Me.swftxtName.Text = itemSelected.SubItems.Item(0).Text
            Me.swfcbEPDMVar.Text = itemSelected.SubItems.Item(1).Text
            Me.swftxtEPDMValue.Text = itemSelected.SubItems.Item(2).Text
            Me.swfbModify.Enabled = True
        End If
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Writes the edit fields back into the selected row, clears them, then rebuilds
    ''' ExportedVariables from every ListView row in order. Clear and Add work on the list in place,
    ''' so a list object shared with it, such as the configuration list before StoreData, changes
    ''' too.
    ''' </summary>
    Private Sub swfbModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfbModify.Click
        Dim itemVar As ListViewItem
        Dim varValueType As Integer

        If lvItemsClass.SelectedItems.Count = 1 Then
            itemVar = lvItemsClass.SelectedItems.Item(0)

            itemVar.SubItems(0).Text = swftxtName.Text
            itemVar.SubItems(1).Text = swfcbEPDMVar.Text
            itemVar.SubItems(2).Text = swftxtEPDMValue.Text

            swfbModify.Enabled = False

            swftxtName.Text = ""
            swfcbEPDMVar.Text = ""
            swftxtEPDMValue.Text = ""

            Me.ExportedVariables.Clear()

            For Each itemVar In lvItemsClass.Items
                ' Here the value of varValueType after the call, not the returned string, is
                ' stored as the entry's type.
                ePDMGStandard.mcPdm.GetTypeVariable(_riedmVault, itemVar.SubItems.Item(1).Text, varValueType)
                ExportedVariables.Add(New TaskConfigData.ClasseData(itemVar.SubItems.Item(0).Text, itemVar.SubItems.Item(1).Text, varValueType, itemVar.SubItems.Item(2).Text))
            Next

            If ucExport IsNot Nothing Then
                ucExport.swfcbClassFolder.Items.Clear()
                ExportedVariables.ForEach(AddressOf ucExport.AddClasseFolder)
                ucExport.swfcbClassFolder.SelectedIndex = 0
                ucExport.swfcbClassFolder.Refresh()
            End If

            If ucListArticle IsNot Nothing Then
                ucListArticle.UcExportedVarMgr.swfcbFilterClassFolder.Items.Clear()
                ExportedVariables.ForEach(AddressOf ucListArticle.AddClasseFolder)
                ucListArticle.UcExportedVarMgr.SelectFirstClass()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each pseudo-variable gets its own hint text, and only |I#absolutedirectory| enables the
    ''' folder browse button.
    ''' </summary>
    Private Sub swfcbEPDMVar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbEPDMVar.TextChanged
        Select Case Me.swfcbEPDMVar.Text
            Case "|I#absolutedirectory|"
                swfbPath.Enabled = True
                swflComment.Text = ePDMGStandard.mcmyCAD.Traduction2("ucTaskClassesFolders.msg003")
            Case "|I#Name|"
                swfbPath.Enabled = False
                swflComment.Text = ePDMGStandard.mcmyCAD.Traduction2("ucTaskClassesFolders.msg004")
            Case Else
                swfbPath.Enabled = False
                swflComment.Text = ePDMGStandard.mcmyCAD.Traduction2("ucTaskClassesFolders.msg005")
        End Select
    End Sub

    ''' <summary>
    ''' Only while the vault session is logged in, lets the user pick a vault folder and stores its
    ''' path relative to the vault root. Example: root C:\Vault and local path C:\Vault\Projects\A
    ''' give \Projects\A. Replace removes the root text wherever it occurs, matching case exactly,
    ''' and a Nothing result leaves the value unchanged.
    ''' </summary>
    Private Sub swfbPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfbPath.Click
        If _riedmVault.IsLoggedIn = True Then
            Dim _EdmFolder As IEdmFolder6 = _riedmVault.BrowseForFolder(0, ePDMGStandard.mcmyCAD.Traduction2("ucTaskClassesFolders.msg006",))
            If _EdmFolder IsNot Nothing Then
                swftxtEPDMValue.Text = Replace(_EdmFolder.LocalPath, _riedmVault.RootFolderPath, "")
            End If
        End If
    End Sub

End Class
