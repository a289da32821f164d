''' <summary>
''' A WinForms user control that edits the list of article classes for a vault task, where each
''' class is a name plus a vault variable and the value to match. Rows in lvItemsClass and entries
''' in ExportedVariables are added, removed and rebuilt together so that list index and row index
''' stay aligned. LoadData starts a BackgroundWorker whose DoWork marshals onto the UI thread, runs
''' Initialize, fills the grid and the variable combo, and enables the control according to the
''' licence and task settings. After every edit the class combos of the optional sibling controls
''' ucExport and ucListArticle are cleared and refilled from ExportedVariables. StoreData copies the
''' list into the configuration and writes it to the task properties.
''' </summary>
Public Class ucTaskClassesArticle

    ''' <summary>
    ''' Configuration manager shared with the caller; its Configuration holds ListClasseArticle,
    ''' UseClassArticle and the task type read during loading and written by StoreData.
    ''' </summary>
    Private rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData)
    Private _riedmVault As Global.EPDM.Interop.epdm.IEdmVault11

    Private _ValidatedFont As System.Drawing.Font, _DefautFont As System.Drawing.Font

#Region "Code Article"
    ''' <summary>
    ''' In-place value editor opened by a double click; at most one exists, and it is closed and
    ''' disposed before a new one is made or when focus enters this control.
    ''' </summary>
    Private oFormPropValue As swffModifyProp

    ''' <summary>
    ''' Working list of classes, kept in the same order as the rows of lvItemsClass; Initialize sets
    ''' it to the list it receives, so edits here also change that list.
    ''' </summary>
    Public ExportedVariables As List(Of TaskConfigData.ClasseData)

    ''' <summary>
    ''' Last cursor position over the list, in list client coordinates, updated on every mouse move.
    ''' </summary>
    Private ptMouse As System.Drawing.Point
    ''' <summary>
    ''' Optional sibling controls whose class combos are refilled here; they are set only through
    ''' LoadData and are checked for Nothing before each use.
    ''' </summary>
    Private ucExport As ucTaskTransformationXSLT
    Public ucListArticle As ucTaskExportVariable
    ''' <summary>
    ''' Helper for translations, logging, licence type and vault variable lookup, used by nearly
    ''' every method here.
    ''' </summary>
    Private ePDMGStandard As ePDMGatewayStandard2014.Standard

    Private Function AddVar(ByVal v_lvItems As System.Windows.Forms.ListView, ByRef ListofVariables _
                            As List(Of TaskConfigData.ClasseData)) As Boolean
        ' Appends one class from the three edit fields to both the ListView and the list,
        ' returning True only when a row was added; empty fields give False with no message, and
        ' an exception is logged and leaves the default False.
        Try
            ' Share empty value are not stored
            If (swftxtEPDMValue.Text <> "" AndAlso swfcbEPDMVar.Text <> "") Then

                ' Vérifiy if the variable is already in the list
                For Each item As System.Windows.Forms.ListViewItem In v_lvItems.Items
                    ' Duplicate test ignores the class name and compares variable and value
                    ' case-insensitively, so "Description"/"Steel" clashes with an existing
                    ' "description"/"STEEL" row.
                    If item.SubItems(1).Text.ToLower = swfcbEPDMVar.Text.ToLower AndAlso item.SubItems(2).Text.ToLower = swftxtEPDMValue.Text.ToLower Then
                        MessageBox.Show(ePDMGStandard.mcmyCAD.Traduction("msg006", "", "", "", "", "") + item.Text, _
                                        "PDM Gateway", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return (False)
                    End If
                Next

                ' Add a New Variable in the list
                Dim sTabLine(2) As String
                ' The array's index 0, 1 and 2 map to the Name, Variable and Value columns, in the
                ' order ModifierToolStripMenuItem1 and swfbModify read them back.
                Dim lvItem As System.Windows.Forms.ListViewItem, itmpdmVarType As Integer

                sTabLine(0) = swftxtName.Text
                sTabLine(1) = swfcbEPDMVar.Text
                sTabLine(2) = swftxtEPDMValue.Text

                lvItem = New System.Windows.Forms.ListViewItem(sTabLine)
                v_lvItems.Items.Add(lvItem)

                'Add a new variable
                ePDMGStandard.mcPdm.GetTypeVariable(_riedmVault, sTabLine(1), itmpdmVarType)
                ' The variable's vault type is resolved here and stored with the class; the row
                ' goes to the end of both collections, which keeps the indices used by
                ' RemovevarsFromList in step.
                ListofVariables.Add(New TaskConfigData.ClasseData(sTabLine(0), sTabLine(1), itmpdmVarType, sTabLine(2)))
                Return (True)
            Else
                Return (False)
            End If

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in AddVar", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Function

    Private Sub btnAddItemVar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddItemVar.Click
        Try
            ' Siblings are refreshed only after a successful add; SelectedIndex = 0 needs at least
            ' one entry, which the seeded first class supplies.
            If AddVar(Me.lvItemsClass, ExportedVariables) Then

                If Not ucExport Is Nothing Then
                    ucExport.swfcbClassArt.Items.Clear()
                    ExportedVariables.ForEach(AddressOf ucExport.AddClasseArticle)
                    ucExport.swfcbClassArt.SelectedIndex = 0
                    ucExport.swfcbClassArt.Refresh()
                End If

                If Not ucListArticle Is Nothing Then
                    ucListArticle.UcExportedVarMgr.swfcbFilterClassArticle.Items.Clear()
                    ExportedVariables.ForEach(AddressOf ucListArticle.AddClasseArticle)
                    ucListArticle.UcExportedVarMgr.SelectFirstClass()
                End If
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in btnAddItemVar_Click", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected rows from the ListView and the same indices from r_tgVariables, then
    ''' refills the sibling combos.
    ''' </summary>
    Private Sub RemovevarsFromList(ByVal v_lvListe As ListView, ByRef r_tgVariables As List(Of TaskConfigData.ClasseData))

        Try
            ' sure that the first variable isn't supressed
            For cptVarToSuppress As Integer = v_lvListe.SelectedItems.Count - 1 To 0 Step -1
                Dim iVarToSuppress As Integer = -1
                iVarToSuppress = v_lvListe.SelectedItems(cptVarToSuppress).Index
                ' Row 0 is never deleted: the loop warns and stops, so rows already removed stay
                ' removed and the first class is kept.
                If iVarToSuppress = 0 Then
                    MessageBox.Show("", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit For
                End If
                If iVarToSuppress <> -1 Then
                    r_tgVariables.RemoveAt(iVarToSuppress)
                End If
                v_lvListe.Items.Remove(v_lvListe.SelectedItems(cptVarToSuppress))
                v_lvListe.Refresh()
            Next

            If Not ucExport Is Nothing Then
                ucExport.swfcbClassArt.Items.Clear()
                ExportedVariables.ForEach(AddressOf ucExport.AddClasseArticle)
                ucExport.swfcbClassArt.SelectedIndex = 0
                ucExport.swfcbClassArt.Refresh()
            End If

            If Not ucListArticle Is Nothing Then
                ucListArticle.UcExportedVarMgr.swfcbFilterClassArticle.Items.Clear()
                ExportedVariables.ForEach(AddressOf ucListArticle.AddClasseArticle)
                ucListArticle.UcExportedVarMgr.SelectFirstClass()
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in RemovevarsFromList", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub tsmiRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiRemove.Click
        RemovevarsFromList(lvItemsClass, ExportedVariables)
    End Sub

    ''' <summary>
    ''' Finds which column was double-clicked, then opens swffModifyProp over that cell so its value
    ''' can be edited in place.
    ''' </summary>
    Private Sub lvItems_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvItemsClass.DoubleClick

        Try
            If lvItemsClass.SelectedItems.Count = 0 Then Exit Sub
            Dim item As ListViewItem = lvItemsClass.SelectedItems(0)
            Dim x As Integer = lvItemsClass.PointToClient(Windows.Forms.Cursor.Position).X
            Dim subItem As ListViewItem.ListViewSubItem = Nothing
            Dim x0 As Integer = 0, x1 As Integer = 0, i As Integer = 0
            Dim iColIndex As Integer = 0
            Dim ItemRect As Rectangle
            ' Columns are visited in display order, not collection order, adding widths into x1
            ' until the cursor x falls inside [x0, x1]; with display widths 100, 150 and 120 and x
            ' = 180, the second displayed column is hit.
            For dpIndex As Integer = 0 To Me.lvItemsClass.Columns.Count - 1
                For dpIndex2 As Integer = 0 To Me.lvItemsClass.Columns.Count - 1
                    If lvItemsClass.Columns(dpIndex2).DisplayIndex = dpIndex Then
                        x1 = x1 + lvItemsClass.Columns(dpIndex2).Width
                        If x0 < x AndAlso x < x1 Then
                            iColIndex = dpIndex2
                            subItem = item.SubItems(dpIndex2)
                            ItemRect = subItem.Bounds
                            ' If no column contains x, subItem stays Nothing and iColIndex stays
                            ' 0, so no editor is opened below.
                            GoTo _exit
                        End If
                        x0 = x1
                        Exit For
                    End If
                Next
            Next
_exit:
            Dim dblSpace As Double

            ' dblSpace becomes the total width of the columns shown left of the hit column, 100 in
            ' the example above.
            For dop As Integer = 0 To Me.lvItemsClass.Columns.Count - 1
                If Me.lvItemsClass.Columns(dop).DisplayIndex < Me.lvItemsClass.Columns(iColIndex).DisplayIndex Then
                    dblSpace = dblSpace + Me.lvItemsClass.Columns(dop).Width
                End If
            Next

            ' Any earlier editor is closed first so that only one floats at a time.
            If Not oFormPropValue Is Nothing Then
                oFormPropValue.Close()
                oFormPropValue.Dispose()
                oFormPropValue = Nothing
            End If

            ' Add control if sub items has been assigned a value (allow hidden file to be edit by double clicking)
            If Not subItem Is Nothing AndAlso Not subItem.Tag Is Nothing Then
                oFormPropValue = New swffModifyProp()
                oFormPropValue.stValProp = subItem.Text
                oFormPropValue.swftxtValue.Text = subItem.Text

                oFormPropValue.lsvItem = subItem
                oFormPropValue.dbWidth = ItemRect.Width
                ' The editor's top is the control's Y plus the group box offset, a fixed 57 pixels
                ' and the cell's Y inside the list; its left is the cell X plus the control's Left
                ' and 18.
                Dim ptPosition As New Drawing.Point(Me.Location.X + dblSpace + swfgbClass.Location.X + 7, _
                     Me.Location.Y + (swfgbClass.Location.Y) _
                    + 57 _
                    + subItem.Bounds.Y)

                oFormPropValue.StartPosition = FormStartPosition.Manual
                oFormPropValue.Left = subItem.Bounds.X + Me.Left + 18
                oFormPropValue.Top = ptPosition.Y
                oFormPropValue.swfcbValue.Visible = False
                oFormPropValue.swftxtValue.Visible = True

                oFormPropValue.Visible = True
                oFormPropValue.TopMost = True

            End If

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in lvItems_DoubleClick", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

    End Sub

    ''' <summary>
    ''' Delete runs the same removal as the context menu, and Ctrl+A selects every row.
    ''' </summary>
    Private Sub lvItemsClass_KeyDown(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvItemsClass.KeyDown
        Try
            If e.KeyCode = Keys.Delete Then
                RemovevarsFromList(lvItemsClass, ExportedVariables)
            ElseIf e.KeyCode = Keys.A AndAlso e.Control = True Then
                For Each item As ListViewItem In lvItemsClass.Items
                    item.Selected = True
                Next
            End If

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in lvItemsClass_KeyDown", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

    End Sub

    Private Sub lvItemsClass_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvItemsClass.MouseMove
        ptMouse = e.Location
    End Sub

#End Region

    ''' <summary>
    ''' Disabling the control unchecks the filter box, which through its CheckedChanged handler also
    ''' turns off class filtering in the configuration and in the sibling controls.
    ''' </summary>
    Private Sub ucTaskClassesArticle_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged
        If Not Me.Enabled Then
            Me.cbxUseExportFilter.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Focus coming back to this control closes an open in-place editor; if closing throws, the
    ''' reference is simply dropped.
    ''' </summary>
    Private Sub ucClassesDefinition_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        Try

            If Not oFormPropValue Is Nothing AndAlso oFormPropValue.Visible = True Then
                oFormPropValue.Close()
                oFormPropValue.Dispose()
                oFormPropValue = Nothing
            End If
        Catch ex As Exception
            oFormPropValue = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Keeps the vault, configuration manager and helper; nothing is loaded until LoadData is
    ''' called.
    ''' </summary>
    Sub New(ByVal v_riedmVault As Global.EPDM.Interop.epdm.IEdmVault11, _
       ByRef r_rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), _
        ByVal _ePDMGStandard As ePDMGatewayStandard2014.Standard)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _riedmVault = v_riedmVault
        rtcmTaskConfigMng = r_rtcmTaskConfigMng
        ePDMGStandard = _ePDMGStandard

    End Sub

#Region "Use Background Thread"

    ''' <summary>
    ''' Cancellation is enabled so that StoreData can call CancelAsync while a load is still
    ''' running.
    ''' </summary>
    Private WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker = New System.ComponentModel.BackgroundWorker() With {.WorkerSupportsCancellation = True}

#Region "Background user method"
    ''' <summary>
    ''' Throws if a load is already running, because RunWorkerAsync rejects a busy worker; the
    ''' exception is caught and logged by LoadData.
    ''' </summary>
    Private Sub LoadDataBackground()
        BackgroundWorker1.RunWorkerAsync()
    End Sub

#End Region

#Region "Background work"


    ' Back ground thread
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            ' All the work touches controls, so the worker thread reruns this handler on the UI
            ' thread with Invoke and waits for it; on that second call InvokeRequired is False and
            ' the body runs.
            If Me.InvokeRequired Then
                Me.Invoke(New System.ComponentModel.DoWorkEventHandler(AddressOf BackgroundWorker1_DoWork), sender, e)
                Exit Sub
            End If
            'load exported senses in grid
            Me.lvItemsClass.Items.Clear()
            ' Passing the configuration list ByRef lets Initialize replace a Nothing list with a
            ' seeded one that the configuration then holds.
            Initialize(_riedmVault, rtcmTaskConfigMng, rtcmTaskConfigMng.Configuration.ListClasseArticle)
            Dim rVariable As Global.EPDM.Interop.epdm.IEdmVariable5, rVariableMgr As Global.EPDM.Interop.epdm.IEdmVariableMgr5

            If Not rtcmTaskConfigMng.Configuration.ListClasseArticle Is Nothing AndAlso rtcmTaskConfigMng.Configuration.ListClasseArticle.Count <> 0 Then
                For Each Variable As TaskConfigData.ClasseData In rtcmTaskConfigMng.Configuration.ListClasseArticle
                    Dim sTabLine(2) As String
                    Dim lvItem As ListViewItem

                    sTabLine(0) = Variable.Name
                    sTabLine(1) = Variable.EPDMVar
                    sTabLine(2) = Variable.Value
                    lvItem = New ListViewItem(sTabLine)
                    lvItemsClass.Items.Add(lvItem)
                Next
            Else
                ' Only reached when Initialize left no entries; an empty list is stored so later
                ' code can add to it.
                rtcmTaskConfigMng.Configuration.ListClasseArticle = New List(Of TaskConfigData.ClasseData)
            End If

            'Define a New Variable manager
            rVariableMgr = _riedmVault

            'Enumerate and store variables
            Dim rVariablePos As Global.EPDM.Interop.epdm.IEdmPos5

            ' Vault variables are read with the position/next pattern, stopping when the position
            ' is null.
            rVariablePos = rVariableMgr.GetFirstVariablePosition

            swfcbEPDMVar.Items.Clear()
            ' Three built-in tokens come before the vault variables; swfcbEPDMVar_TextChanged keys
            ' its help text on these exact strings.
            swfcbEPDMVar.Items.Add("|I#absolutedirectory|")
            swfcbEPDMVar.Items.Add("|I#NameWithExtension|")
            swfcbEPDMVar.Items.Add("|I#Name|")

            Do While Not rVariablePos.IsNull
                rVariable = rVariableMgr.GetNextVariable(rVariablePos)
                swfcbEPDMVar.Items.Add(rVariable.Name)
            Loop

            ' Licence decides editability: Standard always disables and unchecks the filter, Full
            ' and Advanced disable only for the Nammed nomenclature, any other licence disables.
            Select Case ePDMGStandard.mcmyCAD.TypeLicence

                Case ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.Standard
                    Me.cbxUseExportFilter.Checked = False
                    Me.Enabled = False

                Case ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.Full, ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.Advanced
                    If rtcmTaskConfigMng.Configuration.NomenclatureType = TaskConfigData.eNomenclatureType.Nammed Then
                        Me.Enabled = False
                    Else
                        Me.Enabled = True
                        Me.cbxUseExportFilter.Checked = rtcmTaskConfigMng.Configuration.UseClassArticle
                        swfpClassArticle.Enabled = cbxUseExportFilter.Checked
                    End If
                    ' Called directly to set the checkbox image from UserPanel1's current state,
                    ' since changes made here may not raise that event.
                    UserPanel1_EnabledChanged(Nothing, Nothing)

                    ' A Migration task overrides the nomenclature rule and always leaves the
                    ' control enabled with the saved filter state.
                    If rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Migration Then
                        Me.Enabled = True
                        Me.cbxUseExportFilter.Checked = rtcmTaskConfigMng.Configuration.UseClassArticle
                        swfpClassArticle.Enabled = cbxUseExportFilter.Checked
                    End If

                Case Else
                    Me.Enabled = False
            End Select

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in LoadData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ' Back ground thread
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Me.Refresh()
    End Sub
#End Region

#End Region

    ''' <summary>
    ''' Disables the control until the background load decides its final state, and replaces the
    ''' sibling references only when new ones are passed, so earlier ones are kept.
    ''' </summary>
    Public Sub LoadData(ByVal r_edmCmd As Global.EPDM.Interop.epdm.EdmCmd, Optional ByVal _ucListArticle As ucTaskExportVariable = Nothing, _
                        Optional ByVal _ucExport As ucTaskTransformationXSLT = Nothing)
        Try
            Me.Enabled = False
            If Not _ucListArticle Is Nothing Then ucListArticle = _ucListArticle
            If Not _ucExport Is Nothing Then ucExport = _ucExport

            LoadDataBackground()

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in LoadData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Translates the form, then makes sure the class list has a first entry before
    ''' ExportedVariables takes that same list.
    ''' </summary>
    Public Sub Initialize(ByVal v_riedmVault As Global.EPDM.Interop.epdm.IEdmVault11, _
       ByRef r_rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), _
       ByRef r_ExportedVariables As List(Of TaskConfigData.ClasseData))
        Try
            ePDMGStandard.mcmyCAD.TraductionsForm(Me, Me, ToolTip1)
            Dim SearchValue As String = "*"
            _riedmVault = v_riedmVault
            rtcmTaskConfigMng = r_rtcmTaskConfigMng
            ' The placeholder class is named "*", or "DOCUMENT" for a Migration task; its variable
            ' and value are "*" and its type 0.
            If rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Migration Then SearchValue = "DOCUMENT"
            'test s'il existe des données Article

            Dim rEmptyVariable As TaskConfigData.ClasseData
            ' A Nothing list is replaced by a new one; because the parameter is ByRef, the
            ' caller's variable or property receives it.
            If r_ExportedVariables Is Nothing Then

                rEmptyVariable = New TaskConfigData.ClasseData( _
                               SearchValue, "*", 0, "*")

                r_ExportedVariables = New List(Of TaskConfigData.ClasseData)

                r_ExportedVariables.Add(rEmptyVariable)

            ElseIf r_ExportedVariables.Count = 0 Then
                'test s'il existe des données

                rEmptyVariable = New TaskConfigData.ClasseData( _
                               SearchValue, "*", 0, "*")

                'Add to base variable
                r_ExportedVariables.Add(rEmptyVariable)

            ElseIf r_ExportedVariables.Count = 0 AndAlso Not rtcmTaskConfigMng.Configuration.UseClassArticle Then
                r_ExportedVariables.Item(0).Name = SearchValue
            End If
            ExportedVariables = r_ExportedVariables

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in Initialize", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the class list into the task properties; any path that does not save sets mbCancel on
    ''' the command, except when a load is running.
    ''' </summary>
    Public Sub StoreData(ByVal r_edmCmd As Global.EPDM.Interop.epdm.EdmCmd)

        Dim r_sConfigurationString As String = ""
        Try

            ' how to check that the the control is busy?
            If BackgroundWorker1.IsBusy Then
                BackgroundWorker1.CancelAsync() ' This can give some indication to the users
                Exit Sub
            End If

            ' A new list copied from ExportedVariables is stored, so the configuration no longer
            ' shares the list this control keeps editing.
            rtcmTaskConfigMng.Configuration.ListClasseArticle = New List(Of TaskConfigData.ClasseData)
            rtcmTaskConfigMng.Configuration.ListClasseArticle.AddRange(Me.ExportedVariables)

            Dim TaskObj As Global.EPDM.Interop.epdm.IEdmTaskProperties = CType(r_edmCmd.mpoExtra, Global.EPDM.Interop.epdm.IEdmTaskProperties)

            ' Saving needs the task properties from mpoExtra and a successful serialisation; if
            ' either fails, control falls through to set mbCancel.
            If Not TaskObj Is Nothing AndAlso Not rtcmTaskConfigMng Is Nothing AndAlso rtcmTaskConfigMng.SaveConfigurationToConfigString(r_sConfigurationString) Then
                'Store the Configuration (content of the Xml or registry depending on the parameter of rtcmTaskConfigMng (property Save in : xml file, registry DB))
                'Save also, the last item (ex: Conversion / DWG2PDF)
                If r_sConfigurationString <> "" Then
                    ' The same string is written under "Set-" plus the task name and under
                    ' "ePDMGateway-Settings"; an empty string writes nothing but still counts as
                    ' saved.
                    TaskObj.SetValEx("Set-" & TaskObj.TaskName, r_sConfigurationString)
                    'Save also the Last View- Just for a small test -
                    TaskObj.SetValEx("ePDMGateway-Settings", r_sConfigurationString)
                End If
                Exit Sub
            End If

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in StoreData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

        r_edmCmd.mbCancel = True

    End Sub

    ''' <summary>
    ''' Stores the filter choice in the configuration and switches both sibling controls between
    ''' class filtering and standard mode.
    ''' </summary>
    Private Sub cbxUseExportFilter_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxUseExportFilter.CheckedChanged
        Try
            rtcmTaskConfigMng.Configuration.UseClassArticle = cbxUseExportFilter.Checked
            swfpClassArticle.Enabled = cbxUseExportFilter.Checked

            If cbxUseExportFilter.Checked Then
                swfpClassArticle.Enabled = True
                If Not ucExport Is Nothing Then

                    ucExport.Enabled = True
                    ucExport.swfcbClassArt.Enabled = True
                    ucExport.swfcbClassArt.Items.Clear()
                    ' With filtering on, the translated msg002 entry is put first, then every
                    ' class, and that first entry is selected.
                    ucExport.swfcbClassArt.Items.Add(ePDMGStandard.mcmyCAD.Traduction("ucTaskClassesArticle.msg002", "", "", "", "", ""))

                    ExportedVariables.ForEach(AddressOf ucExport.AddClasseArticle)

                    ucExport.swfcbClassArt.SelectedIndex = 0
                    ucExport.swfcbClassArt.Refresh()

                End If
                If Not ucListArticle Is Nothing Then
                    ucListArticle.UcExportedVarMgr.swfcbFilterClassArticle.Items.Clear()
                    ExportedVariables.ForEach(AddressOf ucListArticle.AddClasseArticle)
                    ucListArticle.UcExportedVarMgr.TypeArticle = ucExportedVarMgr.enmTypeClass.Classe
                End If
            Else

                ' With filtering off, the export combo holds and shows only the msg002 entry and
                ' is disabled.
                swfpClassArticle.Enabled = False
                If Not ucExport Is Nothing Then
                    If Not ucExport Is Nothing Then

                        ucExport.swfcbClassArt.Items.Clear()
                        ucExport.swfcbClassArt.Items.Add(ePDMGStandard.mcmyCAD.Traduction("ucTaskClassesArticle.msg002", "", "", "", "", ""))

                    End If

                    ucExport.swfcbClassArt.Text = ePDMGStandard.mcmyCAD.Traduction("ucTaskClassesArticle.msg002", "", "", "", "", "")
                    ucExport.swfcbClassArt.Enabled = False
                End If

                If Not ucListArticle Is Nothing Then
                    ucListArticle.UcExportedVarMgr.TypeArticle = ucExportedVarMgr.enmTypeClass.Standard
                End If
            End If

            ' When the sibling's type combo is on its first entry, the article variables are
            ' redrawn so the new mode is visible at once.
            If Not ucListArticle Is Nothing AndAlso ucListArticle.swfcbTypeVar.SelectedIndex = 0 Then ucListArticle.UcExportedVarMgr.ShowVarInList(ucExportedVarMgr.enmTypeVar.Article)


        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in cbxUseExportFilter_CheckedChanged", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Swaps the checkbox's background image to follow UserPanel1's enabled state.
    ''' </summary>
    Private Sub UserPanel1_EnabledChanged(ByVal sender As Object, ByVal e As EventArgs) Handles UserPanel1.EnabledChanged
        If UserPanel1.Enabled = True Then
            cbxUseExportFilter.BackgroundImage = My.Resources.TitleBlack

        Else
            cbxUseExportFilter.BackgroundImage = My.Resources.TitleEnable

        End If
    End Sub

    Private Sub ucTaskClassesArticle_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Copies the single selected row into the edit fields and enables Modify; with zero or several
    ''' rows selected nothing is copied.
    ''' </summary>
    Private Sub ModifierToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifierToolStripMenuItem1.Click

        If Me.lvItemsClass.SelectedItems.Count = 1 Then
            Dim vItem As System.Windows.Forms.ListViewItem
            vItem = Me.lvItemsClass.SelectedItems(0)
            swftxtName.Text = vItem.SubItems(0).Text
            swfcbEPDMVar.Text = vItem.SubItems(1).Text
            swftxtEPDMValue.Text = vItem.SubItems(2).Text

            swfbModify.Enabled = True
        End If
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Writes the edit fields back into the selected row, clears the fields and rebuilds
    ''' ExportedVariables from all rows.
    ''' </summary>
    Private Sub swfbModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfbModify.Click
        If Me.lvItemsClass.SelectedItems.Count = 1 Then
            Dim vItem As System.Windows.Forms.ListViewItem
            vItem = Me.lvItemsClass.SelectedItems(0)
            vItem.SubItems(0).Text = swftxtName.Text
            vItem.SubItems(1).Text = swfcbEPDMVar.Text
            vItem.SubItems(2).Text = swftxtEPDMValue.Text

            swfbModify.Enabled = False

            swftxtName.Text = ""
            swfcbEPDMVar.Text = ""
            swftxtEPDMValue.Text = ""

            ' The list is rebuilt from the rows in display order, so indices stay aligned with the
            ' ListView and every variable type is looked up again.
            ExportedVariables.Clear()
            For Each Item As ListViewItem In lvItemsClass.Items
                Dim itmpdmVarType As Integer
                ePDMGStandard.mcPdm.GetTypeVariable(_riedmVault, Item.SubItems(1).Text, itmpdmVarType)

                ExportedVariables.Add(New TaskConfigData.ClasseData( _
                                      Item.SubItems(0).Text, _
                                      Item.SubItems(1).Text, _
                                       itmpdmVarType, _
                                       Item.SubItems(2).Text))

            Next

            If Not ucExport Is Nothing Then
                ucExport.swfcbClassArt.Items.Clear()
                ExportedVariables.ForEach(AddressOf ucExport.AddClasseArticle)

                ucExport.swfcbClassArt.SelectedIndex = 0
                ucExport.swfcbClassArt.Refresh()
            End If

            If Not ucListArticle Is Nothing Then
                ucListArticle.UcExportedVarMgr.swfcbFilterClassArticle.Items.Clear()
                ExportedVariables.ForEach(AddressOf ucListArticle.AddClasseArticle)
                ucListArticle.UcExportedVarMgr.SelectFirstClass()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Only the absolute-directory token enables the folder browse button; each built-in token
    ''' shows its own help text, and any vault variable shows msg006.
    ''' </summary>
    Private Sub swfcbEPDMVar_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles swfcbEPDMVar.TextChanged

        Select Case swfcbEPDMVar.Text
            Case "|I#absolutedirectory|"
                swfbPath.Enabled = True
                swflComment.Text = ePDMGStandard.mcmyCAD.Traduction("ucTaskClassesArticle.msg003", "", "", "", "", "")
            Case "|I#Name|"
                swfbPath.Enabled = False
                swflComment.Text = ePDMGStandard.mcmyCAD.Traduction("ucTaskClassesArticle.msg004", "", "", "", "", "")
            Case "|I#NameWithExtension|"
                swfbPath.Enabled = False
                swflComment.Text = ePDMGStandard.mcmyCAD.Traduction("ucTaskClassesArticle.msg005", "", "", "", "", "")
            Case Else
                swfbPath.Enabled = False
                swflComment.Text = ePDMGStandard.mcmyCAD.Traduction("ucTaskClassesArticle.msg006", "", "", "", "", "")
        End Select
    End Sub

    ''' <summary>
    ''' Works only while logged in to the vault; cancelling the browse dialog leaves the value
    ''' unchanged.
    ''' </summary>
    Private Sub swfbPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfbPath.Click
        'Sélection du répertoire
        If _riedmVault.IsLoggedIn Then

            Dim fnewFolder As Global.EPDM.Interop.epdm.IEdmFolder6 = _
            _riedmVault.BrowseForFolder(0, ePDMGStandard.mcmyCAD.Traduction("ucTaskClassesArticle.msg007", "", "", "", "", ""))
            If Not fnewFolder Is Nothing Then
                ' Removes the vault root from the chosen local path to keep a vault-relative path,
                ' so root "C:\Vault" and folder "C:\Vault\Parts\Steel" give "\Parts\Steel".
                swftxtEPDMValue.Text = Replace(fnewFolder.LocalPath, _riedmVault.RootFolderPath, "")

            End If
        End If
    End Sub

    Private Sub swfpbOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfpbOptions.Click
        ' The help topic is taken from the clicked control's Tag, read late-bound through sender.
        ePDMGStandard.mcmyCAD.ShowHelp(sender.tag, "", Nothing)
    End Sub


End Class
