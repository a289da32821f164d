' Edits the list of article classes for a document-export task: each class pairs a name with a PDM
' variable (or one of three built-in file tokens) and a value, shown as a row of lvItemsClass and
' mirrored by index in ExportedVariables. LoadData starts a BackgroundWorker whose DoWork marshals
' itself back onto the UI thread. That work calls Initialize to guarantee a default "*" row, fills
' the rows and the variable combo from the vault, and sets enablement by licence. Adding,
' modifying or removing rows keeps ExportedVariables in step and rebuilds the class filter combo
' of the linked ucTaskExportDocVariable. StoreData copies the list into the task configuration and
' writes it as a string to the task properties, cancelling the command when that fails.
Option Explicit On

Imports EPDM.Interop.epdm

Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports ePDMGatewayStandard2014


Public Class ucTaskExportDocClassesArticle
    ''' <summary>
    ''' Task configuration shared with the caller; its Configuration holds
    ''' TaskExportDoc_ListClasseArticle and TaskExportDoc_UseClassArticle, which this control reads
    ''' on load and writes on store and on checkbox changes.
    ''' </summary>
    Private rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData)
    Private _riedmVault As IEdmVault11
#Region "Properies"
    Private _ValidatedFont As Font
    Private _DefautFont As Font

    ''' <summary>
    ''' Floating editor opened by a double-click on a cell. At most one exists: it is closed and
    ''' disposed before a new one opens, and also when focus enters this control.
    ''' </summary>
    Private oFormPropValue As swffModifyProp
    ''' <summary>
    ''' Class rows in the same order as the lvItemsClass rows, so a row's Index is also its position
    ''' here. After Initialize it is the same list object as the configuration's
    ''' TaskExportDoc_ListClasseArticle.
    ''' </summary>
    Public ExportedVariables As List(Of TaskConfigData.ClasseData)
    Private ptMouse As Point

    ''' <summary>
    ''' Linked control whose filter combo is rebuilt from ExportedVariables after each change.
    ''' LoadData sets it; it may stay Nothing, and then those refreshes are skipped.
    ''' </summary>
    Public ucListArticle As ucTaskExportDocVariable

    Private blIsCollaboration As Boolean
    Private ePDMGStandard As ePDMGatewayStandard2014.Standard
#End Region
    ''' <summary>
    ''' Switches the help topic and the translation keys between the two modes; setting it reruns
    ''' ChangeTrad so the labels follow at once.
    ''' </summary>
    Public Property IsCollaboration() As Boolean
        Get
            IsCollaboration = blIsCollaboration
        End Get
        Set(ByVal value As Boolean)
            blIsCollaboration = value
            If blIsCollaboration = True Then
                Title1.mcHelpTitle = "MoovappsTechCenter3"
                ' The Tag is the help topic that swfpbOptions_Click passes to ShowHelp.
                swfpbOptions.Tag = "MoovappsTechCenter3"
            Else
                Title1.mcHelpTitle = "Windows"
                swfpbOptions.Tag = "Windows"
            End If
            ChangeTrad()
        End Set
    End Property
#Region "Change Trad"
    ''' <summary>
    ''' Picks the translation key set for the current mode; only the checkbox, Label1, the first
    ''' column header and UserPanel2 differ between modes.
    ''' </summary>
    Private Sub ChangeTrad()
        If blIsCollaboration = True Then
            cbxUseExportFilter.Text = ePDMGStandard.mcmyCAD.Traduction("cbxUseExportFilter.Type")
            Label1.Text = ePDMGStandard.mcmyCAD.Traduction("ucTaskExportDocClassesArticle.Label1-1.Text")
            lvItemsClass.Columns(0).Text = ePDMGStandard.mcmyCAD.Traduction("ucTaskExportDocClassesArticle.lvItemsClass.01.Text")
            UserPanel2.Text = ePDMGStandard.mcmyCAD.Traduction("ucTaskExportDocClassesArticle.UserPanel2-1.Text")
        Else
            cbxUseExportFilter.Text = ePDMGStandard.mcmyCAD.Traduction("ucTaskExportDocClassesArticle.cbxUseExportFilter.Text")
            Label1.Text = ePDMGStandard.mcmyCAD.Traduction("ucTaskExportDocClassesArticle.Label1.Text")
            lvItemsClass.Columns(0).Text = ePDMGStandard.mcmyCAD.Traduction("ucTaskExportDocClassesArticle.lvItemsClass.1.Text")
            UserPanel2.Text = ePDMGStandard.mcmyCAD.Traduction("ucTaskExportDocClassesArticle.UserPanel2.Text")
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Write-only switch for the editing panel and its checkbox. Changing UserPanel1.Enabled raises
    ''' its EnabledChanged, which swaps the checkbox background image.
    ''' </summary>
    Public WriteOnly Property EnabledPanel() As Boolean
        Set(ByVal value As Boolean)
            UserPanel1.Enabled = value
            cbxUseExportFilter.Enabled = value
        End Set
    End Property

#Region "Clic Sur Liste"
    ''' <summary>
    ''' Adds the edit fields as a new row plus a matching ClasseData and returns True only when both
    ''' were added. The variable and the value must both be filled, while the name may be empty. A
    ''' row whose variable and value match an existing row, ignoring case, is refused with a message
    ''' naming that row. On an exception the error is logged and the function falls through to its
    ''' default False.
    ''' </summary>
    Private Function AddVar(ByVal v_lvItems As ListView, ByRef ListofVariables As List(Of TaskConfigData.ClasseData)) As Boolean
        Try

            If swftxtEPDMValue.Text <> "" AndAlso swfcbEPDMVar.Text <> "" Then

                For Each lvExistingItem As ListViewItem In v_lvItems.Items
                    If lvExistingItem.SubItems(1).Text.ToLower = swfcbEPDMVar.Text.ToLower Then
                        If lvExistingItem.SubItems(2).Text.ToLower = swftxtEPDMValue.Text.ToLower Then
                            MessageBox.Show(ePDMGStandard.mcmyCAD.Traduction("msg006") & lvExistingItem.Text, "PDM Gateway", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                            Return False
                        End If
                    End If
                Next

                Dim szItem(2) As String
                szItem(0) = swftxtName.Text

#Region "PDMOrSW"
                szItem(1) = swfcbEPDMVar.Text
                szItem(2) = swftxtEPDMValue.Text
#End Region

                Dim lvItem As New ListViewItem(szItem)
                v_lvItems.Items.Add(lvItem)
                Dim iType As Integer

                ' The variable's type is looked up in the vault and stored with the class
                ' alongside its name and value.
                ePDMGStandard.mcPdm.GetTypeVariable(_riedmVault, szItem(1), iType)
                ListofVariables.Add(New TaskConfigData.ClasseData(szItem(0), szItem(1), iType, szItem(2)))
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in AddVar")
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Function

    ''' <summary>
    ''' Only a successful add refreshes the linked control: its filter combo is emptied, refilled
    ''' from every class in order, and then the first class is selected.
    ''' </summary>
    Private Sub btnAddItemVar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddItemVar.Click
        Try
            If AddVar(lvItemsClass, ExportedVariables) Then
                If ucListArticle IsNot Nothing Then
                    ucListArticle.UcExportedVarMgr.swfcbFilterClassArticle.Items.Clear()
                    ExportedVariables.ForEach(AddressOf ucListArticle.AddClasseArticle)
                    ucListArticle.UcExportedVarMgr.SelectFirstClass()
                End If
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in btnAddItemVar_Click")
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected rows from both the ListView and the parallel list, then rebuilds the
    ''' linked filter combo.
    ''' </summary>
    Private Sub RemovevarsFromList(ByVal v_lvListe As ListView, ByRef r_tgVariables As List(Of TaskConfigData.ClasseData))
        Dim iIndex As Integer = -1

        Try

            ' Walks the selection from the highest index down, so each RemoveAt leaves the indexes
            ' of rows still to be removed unchanged. With rows 2 and 4 selected, row 4 goes first,
            ' then row 2.
            For iVar As Integer = v_lvListe.SelectedItems.Count - 1 To 0 Step -1
                iIndex = -1
                iIndex = v_lvListe.SelectedItems.Item(iVar).Index
                ' The first row can't be deleted. Because index 0 comes last in this downward
                ' walk, every other selected row is already gone when the message appears and the
                ' loop stops.
                If iIndex = 0 Then
                    ' Not delete first row
                    Call MessageBox.Show(ePDMGStandard.mcmyCAD.Traduction("ucTaskClassesArticle.msg001"), "PDM Gateway", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                    Exit For
                Else
                    If iIndex <> -1 Then
                        ' remove variable from list
                        r_tgVariables.RemoveAt(iIndex)
                    End If
                End If
                Call v_lvListe.Items.Remove(v_lvListe.SelectedItems.Item(iVar))
                v_lvListe.Refresh()
            Next

            ' Runs even after the first-row stop, so the linked combo reflects whatever was
            ' removed.
            If ucListArticle IsNot Nothing Then
                ucListArticle.UcExportedVarMgr.swfcbFilterClassArticle.Items.Clear()
                ExportedVariables.ForEach(AddressOf ucListArticle.AddClasseArticle)
                ucListArticle.UcExportedVarMgr.SelectFirstClass()
            End If

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in RemovevarsFromList")
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub tsmiRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiRemove.Click
        RemovevarsFromList(lvItemsClass, ExportedVariables)
    End Sub

    ''' <summary>
    ''' Opens a floating editor over the double-clicked cell of the first selected row, after
    ''' finding which column lies under the cursor.
    ''' </summary>
    Private Sub lvItems_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvItemsClass.DoubleClick
        Try

            Dim lvItem As ListViewItem
            Dim iSelected As Integer
            Dim i As Integer = Nothing
            If lvItemsClass.SelectedItems.Count = 0 Then Exit Sub
            lvItem = lvItemsClass.SelectedItems(0) 'Double-click.
            Dim iSelSubItem As New ListViewItem.ListViewSubItem
            Dim r_rectSelSubItem As Rectangle

            ' Find the column under the cursor, following the columns' display order
            Dim stDebut As Integer = lvItemsClass.PointToClient(Cursor.Position).X
            Dim stFin As Integer = 0
            Dim stColumnStart As Integer = 0

            ' For display position j, the inner loop finds the column shown there and tests
            ' stDebut against its span (stColumnStart, stFin), both ends excluded. With three
            ' 160-pixel columns and stDebut = 200, the first span (0, 160) misses and the second
            ' (160, 320) hits. If nothing hits, iSelSubItem stays an empty subitem without a Tag
            ' and no editor opens.
            For j As Integer = 0 To lvItemsClass.Columns.Count - 1
                For i = 0 To lvItemsClass.Columns.Count - 1
                    If lvItemsClass.Columns(i).DisplayIndex = j Then
                        stFin += lvItemsClass.Columns(i).Width
                        If stDebut > stColumnStart And stDebut < stFin Then
                            iSelected = i
                            iSelSubItem = lvItem.SubItems(i)
                            r_rectSelSubItem = iSelSubItem.Bounds
                            GoTo ColumnFound
                        Else
                            stColumnStart = stFin
                            Exit For
                        End If

                    End If
                Next i
            Next j
ColumnFound:

            ' Width of the columns displayed before the selected one
            Dim iScroll As Integer = 0
            ' With columns of width 100 and 150 shown before the selected one, the two passes give
            ' iScroll = 250; each inner loop stops at the column whose DisplayIndex is j.
            For j As Integer = 0 To lvItemsClass.Columns(iSelected).DisplayIndex - 1
                For i = 0 To lvItemsClass.Columns.Count - 1
                    If lvItemsClass.Columns(i).DisplayIndex = j Then
                        iScroll += lvItemsClass.Columns(i).Width
                        Exit For
                    End If
                Next i
            Next j

            ' Only one editor may exist at a time, so any earlier one is closed and disposed
            ' before deciding whether to open a new one.
            If oFormPropValue IsNot Nothing Then
                oFormPropValue.Close()
                oFormPropValue.Dispose()
                oFormPropValue = Nothing
            End If

            ' The editor opens only for a subitem that carries a Tag; the subitem itself is handed
            ' over as lsvItem together with its current text.
            If iSelSubItem IsNot Nothing AndAlso
                iSelSubItem.Tag IsNot Nothing Then

                ' Associate subitem with lsvItem
                oFormPropValue = New swffModifyProp()
                oFormPropValue.stValProp = iSelSubItem.Text
                oFormPropValue.swftxtValue.Text = iSelSubItem.Text
                oFormPropValue.lsvItem = iSelSubItem
                ' Set SubItem Rect X and Width
                oFormPropValue.dbWidth = r_rectSelSubItem.Width
                Dim ptLeftTopEditForm As Point = New Point(Me.Location.X + iScroll + swfgbClass.Location.X + 7, Me.Location.Y + swfgbClass.Location.Y + 57 + r_rectSelSubItem.Y)
                oFormPropValue.StartPosition = FormStartPosition.Manual
                ' Left is the cell's X inside the list plus this control's Left and a fixed 18
                ' pixels. Top is this control's Y plus the group box Y, a fixed 57 pixels and the
                ' cell's Y.
                oFormPropValue.Left = r_rectSelSubItem.X + Me.Left + 18
                oFormPropValue.Top = ptLeftTopEditForm.Y
                oFormPropValue.swfcbValue.Visible = False
                oFormPropValue.swftxtValue.Visible = True
                oFormPropValue.Visible = True
                oFormPropValue.TopMost = True
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in lvItems_DoubleClick")
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Delete removes the selected rows under the same first-row rule; Ctrl+A selects every row.
    ''' </summary>
    Private Sub lvItemsClass_KeyDown(sender As Object, e As KeyEventArgs) Handles lvItemsClass.KeyDown
        Try
            If (e.KeyCode = Keys.Delete) Then
                RemovevarsFromList(lvItemsClass, ExportedVariables)
            ElseIf e.KeyCode = Keys.A AndAlso e.Control = True Then
                For Each lvItem As ListViewItem In lvItemsClass.Items
                    lvItem.Selected = True
                Next
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in lvItemsClass_KeyDown")
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub lvItemsClass_MouseMove(sender As Object, e As MouseEventArgs) Handles lvItemsClass.MouseMove
        ptMouse = e.Location
    End Sub

    ''' <summary>
    ''' Unchecking here raises cbxUseExportFilter_CheckedChanged, which writes False into
    ''' TaskExportDoc_UseClassArticle. LoadData disables the control first, so when the control was
    ''' enabled and the box checked, this happens before DoWork reads that setting.
    ''' </summary>
    Private Sub ucTaskClassesArticle_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        If Me.Enabled = False Then
            cbxUseExportFilter.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Closes a visible floating editor when focus returns to this control; an error while closing
    ''' just drops the reference.
    ''' </summary>
    Private Sub ucClassesDefinition_Enter(sender As Object, e As System.EventArgs) Handles MyBase.Enter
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
#End Region

#Region "Initialisation de la liste"
    ''' <summary>
    ''' Stores the vault, the configuration manager and the standard helper used by every later
    ''' call; LoadData must still run to fill the list.
    ''' </summary>
    Public Sub New(ByVal v_riedmVault As IEdmVault11, ByRef r_rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), ByVal _ePDMGStandard As ePDMGatewayStandard2014.Standard)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _riedmVault = v_riedmVault
        rtcmTaskConfigMng = r_rtcmTaskConfigMng
        ePDMGStandard = _ePDMGStandard
    End Sub


    ''' <summary>
    ''' Cancellation is enabled so that StoreData can call CancelAsync while a load is still
    ''' running.
    ''' </summary>
    Private WithEvents BackgroundWorker1 As New System.ComponentModel.BackgroundWorker With {.WorkerSupportsCancellation = True}
    Private Sub LoadDataBackground()
        BackgroundWorker1.RunWorkerAsync()
    End Sub
    ''' <summary>
    ''' Starts on the worker thread, where InvokeRequired is True, and re-invokes itself
    ''' synchronously on the UI thread. The worker thread waits for that call, so all the loading
    ''' below runs on the UI thread and RunWorkerCompleted fires only afterwards.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            ' Controls are updated on the thread that owns them.
            If Me.InvokeRequired Then
                Me.Invoke(New System.ComponentModel.DoWorkEventHandler(AddressOf BackgroundWorker1_DoWork), sender, e)
                Exit Sub
            End If
            lvItemsClass.Items.Clear()
            ' Passing the configuration list ByRef lets Initialize replace a missing list and
            ' ensure it holds at least the "*" row; ExportedVariables becomes that same list.
            Call Initialize(_riedmVault, rtcmTaskConfigMng, rtcmTaskConfigMng.Configuration.TaskExportDoc_ListClasseArticle)

            ' Each stored class becomes a row in stored order, keeping the rows and
            ' ExportedVariables aligned by index.
            If Not rtcmTaskConfigMng.Configuration.TaskExportDoc_ListClasseArticle Is Nothing AndAlso rtcmTaskConfigMng.Configuration.TaskExportDoc_ListClasseArticle.Count <> 0 Then
                For Each oClasseData As TaskConfigData.ClasseData In rtcmTaskConfigMng.Configuration.TaskExportDoc_ListClasseArticle
                    Dim strVars(2) As String
                    strVars(0) = oClasseData.Name
                    strVars(1) = oClasseData.EPDMVar
                    strVars(2) = oClasseData.Value

                    Dim lvItem As New ListViewItem(strVars)
                    lvItemsClass.Items.Add(lvItem)
                Next
            Else
                rtcmTaskConfigMng.Configuration.TaskExportDoc_ListClasseArticle = New List(Of TaskConfigData.ClasseData)
            End If

            ' The vault object is cast to its variable manager so that all variable names can be
            ' enumerated; the three built-in tokens are listed first.
            Dim oWarnVariableMgr As IEdmVariableMgr5 = CType(_riedmVault, IEdmVariableMgr5)
            Dim oWarnVariable5 As IEdmVariable5
            Dim posVariableEdm As IEdmPos5 = oWarnVariableMgr.GetFirstVariablePosition()

            swfcbEPDMVar.Items.Add("|I#absolutedirectory|")
            swfcbEPDMVar.Items.Add("|I#NameWithExtension|")
            swfcbEPDMVar.Items.Add("|I#Name|")
            ' GetNextVariable advances posVariableEdm, and the loop ends once the position reports
            ' IsNull after the last variable.
            Do Until posVariableEdm.IsNull
                oWarnVariable5 = oWarnVariableMgr.GetNextVariable(posVariableEdm)
                swfcbEPDMVar.Items.Add(oWarnVariable5.Name)
            Loop

            If blIsCollaboration = True Then
                Title1.mcHelpTitle = "MoovappsTechCenter3"
                swfpbOptions.Tag = "MoovappsTechCenter3"
            Else
                Title1.mcHelpTitle = "Windows"
                swfpbOptions.Tag = "Windows"
            End If

            ' Licence level decides editing. None disables the control, read-only also unchecks
            ' the filter before disabling, and any other level enables the control and restores
            ' the checkbox and panel from the configuration.
            Select Case ePDMGStandard.mcmyCAD.TypeLicence
                Case clmyCAD.e_TypeLicence.LicenceNone
                    Me.Enabled = False
                Case clmyCAD.e_TypeLicence.LicenceReadOnly
                    cbxUseExportFilter.Checked = False
                    Me.Enabled = False
                Case Else
                    Me.Enabled = True
                    cbxUseExportFilter.Checked = rtcmTaskConfigMng.Configuration.TaskExportDoc_UseClassArticle
                    swfpClassArticle.Enabled = cbxUseExportFilter.Checked
                    ' Called directly because the image only changes in that handler, which fires
                    ' only when UserPanel1.Enabled actually changes.
                    Call UserPanel1_EnabledChanged(Nothing, Nothing)
            End Select

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in LoadData")
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

    End Sub

    ''' <summary>
    ''' Runs after DoWork finishes; for the ExportDataSheet action the panel and checkbox are
    ''' disabled whatever the licence allowed.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocAction = enuVdocAction.ExportDataSheet Then
            EnabledPanel = False
        End If
        Refresh()
    End Sub

    ''' <summary>
    ''' Entry point for showing the task settings. It disables the control until loading decides its
    ''' state and keeps the previously linked ucListArticle when none is passed; r_edmCmd is not
    ''' read here.
    ''' </summary>
    Public Sub LoadData(ByVal r_edmCmd As EdmCmd, Optional _ucListArticle As ucTaskExportDocVariable = Nothing)
        Try
            Me.Enabled = False
            If _ucListArticle IsNot Nothing Then
                ucListArticle = _ucListArticle
            End If


            LoadDataBackground()

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in LoadData")
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Translates the form's texts, stores the vault and manager, and makes sure
    ''' r_ExportedVariables is a non-empty list. A Nothing or empty list gets a single ClasseData
    ''' with "*" as name, variable and value and a type of 0. The resulting list becomes
    ''' ExportedVariables, shared rather than copied.
    ''' </summary>
    Public Sub Initialize(ByVal v_riedmVault As IEdmVault11, ByRef r_rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), ByRef r_ExportedVariables As List(Of TaskConfigData.ClasseData))
        Dim strValue As String
        Try


            ePDMGStandard.mcmyCAD.TraductionsForm(Me, Me, ToolTip1)


            strValue = "*"

            _riedmVault = v_riedmVault
            rtcmTaskConfigMng = r_rtcmTaskConfigMng

            strValue = "*"
            If r_ExportedVariables Is Nothing Then
                Dim tg As New TaskConfigData.ClasseData(strValue, "*", 0, "*")
                r_ExportedVariables = New List(Of TaskConfigData.ClasseData)
                r_ExportedVariables.Add(tg)

            Else
                If r_ExportedVariables.Count = 0 Then
                    Dim tg As New TaskConfigData.ClasseData(strValue, "*", 0, "*")
                    r_ExportedVariables.Add(tg)
                Else
                    If (r_ExportedVariables.Count = 0 AndAlso rtcmTaskConfigMng.Configuration.TaskExportDoc_UseClassArticle = False) Then
                        r_ExportedVariables(0).Name = strValue
                    End If
                End If
            End If
            ExportedVariables = r_ExportedVariables

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in Initialize")
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the classes into the task. The configuration list is replaced by a new list holding
    ''' the same ClasseData objects, serialized to one string, and written under "Set-" plus the
    ''' task name and under "ePDMGateway-Settings". Any path that doesn't reach the inner Exit Sub
    ''' sets mbCancel: missing task properties, a failed serialization or an exception.
    ''' </summary>
    Public Sub StoreData(ByVal r_edmCmd As EdmCmd)
        Dim edmValuesTaskConfig As String = ""
        Dim edmTaskProperties As IEdmTaskProperties
        Try
            ' While a load is running nothing is saved and mbCancel stays unset; CancelAsync only
            ' raises CancellationPending.
            If BackgroundWorker1.IsBusy = True Then
                BackgroundWorker1.CancelAsync()
                Exit Sub
            End If
            rtcmTaskConfigMng.Configuration.TaskExportDoc_ListClasseArticle = New List(Of TaskConfigData.ClasseData)
            rtcmTaskConfigMng.Configuration.TaskExportDoc_ListClasseArticle.AddRange(ExportedVariables)
            edmTaskProperties = CType(r_edmCmd.mpoExtra, IEdmTaskProperties)
            If Not edmTaskProperties Is Nothing AndAlso Not rtcmTaskConfigMng Is Nothing AndAlso rtcmTaskConfigMng.SaveConfigurationToConfigString(edmValuesTaskConfig) Then
                ' An empty string is not written, yet the save still counts as done and mbCancel
                ' stays False.
                If edmValuesTaskConfig <> "" Then
                    edmTaskProperties.SetValEx("Set-" & edmTaskProperties.TaskName, edmValuesTaskConfig)
                    edmTaskProperties.SetValEx("ePDMGateway-Settings", edmValuesTaskConfig)
                End If
                Exit Sub
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in StoreData")
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

        r_edmCmd.mbCancel = True
    End Sub

#End Region

    ''' <summary>
    ''' Stores the checkbox state in the configuration and enables the class panel to match. When
    ''' checked, the linked control's filter combo is refilled from ExportedVariables and switched
    ''' to class mode; when unchecked, it is switched to standard mode. In both cases the linked
    ''' control then redraws its variable list.
    ''' </summary>
    Private Sub cbxUseExportFilter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxUseExportFilter.CheckedChanged
        Try
            rtcmTaskConfigMng.Configuration.TaskExportDoc_UseClassArticle = cbxUseExportFilter.Checked
            swfpClassArticle.Enabled = cbxUseExportFilter.Checked
            If cbxUseExportFilter.Checked Then
                swfpClassArticle.Enabled = True
                If ucListArticle IsNot Nothing Then
                    ucListArticle.UcExportedVarMgr.swfcbFilterClassArticle.Items.Clear()
                    ExportedVariables.ForEach(AddressOf ucListArticle.AddClasseArticle)
                    ucListArticle.UcExportedVarMgr.TypeArticle = ucTaskExportDocVarMgr.enmTypeClass.Classe
                End If
            Else
                swfpClassArticle.Enabled = False
                If ucListArticle IsNot Nothing Then
                    ucListArticle.UcExportedVarMgr.TypeArticle = ucTaskExportDocVarMgr.enmTypeClass.Standard
                End If
            End If
            If ucListArticle IsNot Nothing Then
                ucListArticle.UcExportedVarMgr.ShowVarInList()
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in cbxUseExportFilter_CheckedChanged")
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' The checkbox background image follows UserPanel1's enabled state.
    ''' </summary>
    Private Sub UserPanel1_EnabledChanged(sender As Object, e As EventArgs) Handles UserPanel1.EnabledChanged


        If UserPanel1.Enabled = True Then
            cbxUseExportFilter.BackgroundImage = My.Resources.TitleBlack
        Else
            cbxUseExportFilter.BackgroundImage = My.Resources.TitleEnable
        End If
    End Sub
    Private Sub ucTaskClassesArticle_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Copies the single selected row into the edit fields and enables the Modify button; with zero
    ''' or several rows selected nothing is loaded.
    ''' </summary>
    Private Sub ModifierToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ModifierToolStripMenuItem1.Click
        If lvItemsClass.SelectedItems.Count = 1 Then
            Dim lvItem As ListViewItem = lvItemsClass.SelectedItems(0)
            swftxtName.Text = lvItem.SubItems(0).Text
            swfcbEPDMVar.Text = lvItem.SubItems(1).Text
            swftxtEPDMValue.Text = lvItem.SubItems(2).Text
            swfbModify.Enabled = True
        End If
        Refresh()
    End Sub

    ''' <summary>
    ''' Writes the edit fields back to the selected row and clears the fields. It then rebuilds
    ''' ExportedVariables from every row with fresh types from the vault, so the list and the rows
    ''' stay aligned. Unlike AddVar, it makes no duplicate or empty-field check.
    ''' </summary>
    Private Sub swfbModify_Click(sender As Object, e As EventArgs) Handles swfbModify.Click
        If lvItemsClass.SelectedItems.Count = 1 Then
            Dim lvItem As ListViewItem = lvItemsClass.SelectedItems(0)
            lvItem.SubItems(0).Text = swftxtName.Text

            lvItem.SubItems(1).Text = swfcbEPDMVar.Text
            lvItem.SubItems(2).Text = swftxtEPDMValue.Text
            swfbModify.Enabled = False
            swftxtName.Text = ""
            swfcbEPDMVar.Text = ""
            swftxtEPDMValue.Text = ""
            ' Clear empties the shared list object in place, so the configuration's list changes
            ' with it until StoreData replaces it.
            ExportedVariables.Clear()
            For Each lvItem In lvItemsClass.Items
                Dim iType As Integer
                ePDMGStandard.mcPdm.GetTypeVariable(_riedmVault, lvItem.SubItems(1).Text, iType)
                ExportedVariables.Add(New TaskConfigData.ClasseData(lvItem.SubItems(0).Text, lvItem.SubItems(1).Text, iType, lvItem.SubItems(2).Text))
            Next


            If ucListArticle IsNot Nothing Then
                ucListArticle.UcExportedVarMgr.swfcbFilterClassArticle.Items.Clear()
                ExportedVariables.ForEach(AddressOf ucListArticle.AddClasseArticle)
                ucListArticle.UcExportedVarMgr.SelectFirstClass()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Shows a hint for the chosen variable and allows the folder browser only for the absolute
    ''' directory token. For "*" the hint changes but the browse button keeps its current state.
    ''' </summary>
    Private Sub swfcbEPDMVar_TextChanged(sender As Object, e As EventArgs) Handles swfcbEPDMVar.TextChanged
        Select Case swfcbEPDMVar.Text
            Case "|I#absolutedirectory|"
                swfbPath.Enabled = True
                swflComment.Text = ePDMGStandard.mcmyCAD.Traduction("ucTaskClassesArticle.msg003")

            Case "|I#Name|"
                swfbPath.Enabled = False
                swflComment.Text = ePDMGStandard.mcmyCAD.Traduction("ucTaskClassesArticle.msg004")
            Case "|I#NameWithExtension|"
                swfbPath.Enabled = False
                swflComment.Text = ePDMGStandard.mcmyCAD.Traduction("ucTaskClassesArticle.msg005")
            Case "*"
                swflComment.Text = ePDMGStandard.mcmyCAD.Traduction("ucTaskClassesArticle.msg008")
            Case Else
                swfbPath.Enabled = False
                swflComment.Text = ePDMGStandard.mcmyCAD.Traduction("ucTaskClassesArticle.msg006")
        End Select
    End Sub

    ''' <summary>
    ''' Fills the value with the chosen folder relative to the vault root: Replace strips the root
    ''' path, so root C:\Vault and folder C:\Vault\Projects\A give \Projects\A. Nothing happens when
    ''' the user is not logged in or no folder is chosen.
    ''' </summary>
    Private Sub swfbPath_Click(sender As Object, e As EventArgs) Handles swfbPath.Click
        If _riedmVault.IsLoggedIn Then
            Dim oSelectedFolder As IEdmFolder6 = CType(_riedmVault.BrowseForFolder(0, ePDMGStandard.mcmyCAD.Traduction("ucTaskClassesArticle.msg007")), IEdmFolder6)
            If Not oSelectedFolder Is Nothing Then
                swftxtEPDMValue.Text = Replace(oSelectedFolder.LocalPath, _riedmVault.RootFolderPath, "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' The sender's Tag, set according to the collaboration mode, selects the help topic; it is
    ''' read late-bound.
    ''' </summary>
    Private Sub swfpbOptions_Click(sender As Object, e As EventArgs) Handles swfpbOptions.Click
        ePDMGStandard.mcmyCAD.ShowHelp(sender.tag)
    End Sub
End Class
