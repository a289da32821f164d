' Edits a list of export mappings, each pairing an ERP field name with a vault variable and shown
' as a two-column row in lvItems. Initialize hands the control the caller's List(Of ExportData),
' and adds, pastes, removes, moves and edits change that same list object along with the rows, so
' the caller sees the changes without copying anything back. In Classe mode the combo box picks a
' class, and only entries whose ClassArticle equals stClassArticle are shown and edited. In
' Standard mode that class is "*". Copy and paste go through the clipboard as ListViewItem arrays,
' and VarOptions_Change is raised after Initialize and whenever a mapping radio button changes.
Imports EPDM.Interop.epdm
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Partial Public Class ucTaskExportDocVarMgr
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The host subscribes to this to react after the data is set up or after the panel layout
    ''' switches between mapped and all-variable modes.
    ''' </summary>
    Public Event VarOptions_Change()

    ''' <summary>
    ''' Holds the same List object the caller passed to Initialize. Entries of every class live
    ''' here, and the list view shows only the subset for the current class.
    ''' </summary>
    Public lstVariablesArticle As List(Of TaskConfigData.ExportData)
    ''' <summary>
    ''' The class currently shown and the class given to new or pasted entries. It is "*" in
    ''' Standard mode and the combo box text in Classe mode.
    ''' </summary>
    Dim stClassArticle As String
    Dim rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData)
    ''' <summary>
    ''' Vault handle passed to GetTypeVariable when the type of an added or pasted variable is
    ''' looked up.
    ''' </summary>
    Dim _riedmVault As IEdmVault11
    Dim _epdmStandard As ePDMGatewayStandard2014.Standard

    ''' <summary>
    ''' Standard means no class filter, with entries keyed by "*". Classe means entries are grouped
    ''' by the class picked in swfcbFilterClassArticle.
    ''' </summary>
    Public Enum enmTypeClass
        Standard = 0
        Classe = 1
    End Enum

    Dim enTypeArticle As enmTypeClass

    Public Property TypeArticle As enmTypeClass
        Get
            Return enTypeArticle
        End Get
        Set(value As enmTypeClass)
            enTypeArticle = value
            ' Switching to Classe also selects a class at once, so the rows show that class's
            ' entries instead of the previous set.
            If enTypeArticle = enmTypeClass.Standard Then
                Me.swfcbFilterClassArticle.Visible = False
            Else
                Me.swfcbFilterClassArticle.Visible = True
                SelectFirstClass()
            End If

        End Set
    End Property

    'Add All Variables in ListVariableArticle to List View
    Public Sub ShowVarInList()

        ' Rebuilds the rows from lstVariablesArticle for the current mode. Call it after the list
        ' has been changed outside this control.
        ShowListArticle(lstVariablesArticle)

        If enTypeArticle = enmTypeClass.Classe Then
            Me.swfcbFilterClassArticle.Visible = True
        Else
            Me.swfcbFilterClassArticle.Visible = False
        End If

    End Sub

    Public Sub Initialize(ByVal v_riedmVault As IEdmVault11, _
                          ByVal epdmStandard As ePDMGatewayStandard2014.Standard, _
                          ByRef r_rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), _
                          ByRef _lstVariablesArticle As List(Of TaskConfigData.ExportData))


        _riedmVault = v_riedmVault
        _epdmStandard = epdmStandard

        rtcmTaskConfigMng = r_rtcmTaskConfigMng

        ' Only the reference is kept, so every later edit made here lands in the caller's list.
        lstVariablesArticle = _lstVariablesArticle

        ShowListArticle(lstVariablesArticle)

        If enTypeArticle = enmTypeClass.Classe Then
            Me.swfcbFilterClassArticle.Visible = True
        Else
            Me.swfcbFilterClassArticle.Visible = False
        End If

        RaiseEvent VarOptions_Change()

    End Sub

    Private Sub ShowListArticle(ByRef ExportedVariables As List(Of TaskConfigData.ExportData))


        Me.lvItems.Items.Clear()

        ' In Standard mode only entries whose ClassArticle is "*" are shown.
        If enTypeArticle = enmTypeClass.Standard Then

            swflFilterClasseArt.Visible = False
            swfcbFilterClassArticle.Visible = False

            stClassArticle = "*"

            If ExportedVariables IsNot Nothing Then
                Dim VariablesFound = ExportedVariables.FindAll(Function(m1) m1.ClassArticle = stClassArticle)
                Me.lvItems.Items.Clear()
                VariablesFound.ForEach(AddressOf addArticleInList)
            End If
        Else

            swflFilterClasseArt.Visible = True
            swfcbFilterClassArticle.Visible = True

            ' Setting SelectedIndex fires swfcbFilterClass_SelectedIndexChanged when the index
            ' actually changes, and that handler repopulates the rows itself. The filter below
            ' repeats the rebuild using the combo text. With an empty combo, stClassArticle keeps
            ' its previous value.
            If swfcbFilterClassArticle.Items.Count >= 1 Then
                swfcbFilterClassArticle.SelectedIndex = 0
                swfcbFilterClassArticle.Refresh()
                stClassArticle = swfcbFilterClassArticle.Text
            End If

            If ExportedVariables IsNot Nothing Then
                Dim VariablesFound = ExportedVariables.FindAll(Function(m1) m1.ClassArticle = stClassArticle)
                Me.lvItems.Items.Clear()
                VariablesFound.ForEach(AddressOf addArticleInList)

            End If

            If swfcbFilterClassArticle.Items.Count >= 1 Then
                swfcbFilterClassArticle.SelectedIndex = 0
                swfcbFilterClassArticle.Refresh()
                stClassArticle = swfcbFilterClassArticle.Text
            End If

        End If

    End Sub

    Public Sub SelectFirstClass()

        Try
            ' Index 1 is the second combo entry. With fewer than two entries the assignment
            ' throws, and the catch leaves the view as it was. Setting the index also runs the
            ' SelectedIndexChanged handler, so the filter below repeats the same rebuild.
            Me.swfcbFilterClassArticle.SelectedIndex = 1

            stClassArticle = Me.swfcbFilterClassArticle.Text

            ' refresh variables differents for article
            Dim VariablesFound = lstVariablesArticle.FindAll(Function(m1) m1.ClassArticle = stClassArticle)
            Me.lvItems.Items.Clear()
            VariablesFound.ForEach(AddressOf addArticleInList)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub AddVar(ByVal v_lvItems As System.Windows.Forms.ListView, _
                       ByRef ListofVariables As List(Of TaskConfigData.ExportData))

        Dim liRes As ListViewItem
        Dim tbsValues(1) As String
        Dim modRet As Integer

        Try
            ' Both editors must hold text; otherwise the click does nothing.
            If txtERPField.Text <> "" AndAlso cbEpdmArticleVar.Text <> "" Then

                tbsValues(0) = Me.txtERPField.Text
                tbsValues(1) = Me.cbEpdmArticleVar.Text

                liRes = New System.Windows.Forms.ListViewItem(tbsValues)
                v_lvItems.Items.Add(liRes)

                ' The variable's type text comes back as the return value and a numeric code comes
                ' back through modRet. Both are stored in the new entry, which gets FileType "*"
                ' and the current class.
                Dim strTypeVar As String = _epdmStandard.mcPdm.GetTypeVariable(_riedmVault, tbsValues(1), modRet)
                ListofVariables.Add(New TaskConfigData.ExportData("*", tbsValues(0), tbsValues(1), modRet, strTypeVar, stClassArticle))

            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub btnAddItemVar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddItemVar.Click

        ' add variables to list
        AddVar(lvItems, lstVariablesArticle)


    End Sub

    Private Sub CopyVar()

        ' With nothing selected, the upper bound is -1, so the array is empty and an empty array
        ' still goes to the clipboard.
        Dim lvSelectedItems(Me.lvItems.SelectedItems.Count - 1) As ListViewItem

        Try
            Dim iInd As Integer

            Dim lvFormat As DataFormats.Format = DataFormats.GetFormat("System.Windows.Forms.ListViewItem[]")

            ' Create DataObject
            For iInd = 0 To lvItems.SelectedItems.Count - 1
                lvSelectedItems(iInd) = Me.lvItems.SelectedItems(iInd)
            Next
            Dim lvDataObject As New DataObject(lvFormat.Name, lvSelectedItems)

            ' The array holds the same ListViewItem objects that are in the view. PasteVar and the
            ' context menu look for it under the format name
            ' "System.Windows.Forms.ListViewItem[]".
            Clipboard.SetDataObject(lvSelectedItems)
        Catch ex As Exception
        End Try

    End Sub


    Private Sub PasteVar(ByVal ExportedVariables As List(Of TaskConfigData.ExportData))

        Try
            Dim idata As IDataObject = Clipboard.GetDataObject()

            Dim tbvItems As ListViewItem() = Nothing

            If idata.GetDataPresent("System.Windows.Forms.ListViewItem[]") Then
                Dim lvFormat As DataFormats.Format
                ' The data is en item. 
                lvFormat = DataFormats.GetFormat("System.Windows.Forms.ListViewItem[]")
                tbvItems = DirectCast(idata.GetData(lvFormat.Name), ListViewItem())
            End If

            If tbvItems IsNot Nothing Then
                For Each liTemp As ListViewItem In tbvItems
                    ' Each item is cloned because a ListViewItem can belong to only one ListView.
                    ' Adding the clone leaves the copied rows where they are.
                    Dim liClone As ListViewItem = DirectCast(liTemp.Clone(), ListViewItem)
                    If liTemp IsNot Nothing Then

                        Dim pType As Integer
                        ' The type is looked up again from the vault by variable name rather than
                        ' carried over from the copied row.
                        Dim strTypeVar As String = _epdmStandard.mcPdm.GetTypeVariable(_riedmVault, liClone.SubItems(1).Text, pType)

                        ' The new entry takes the class shown now, not the class it was copied
                        ' from. Copying rows under one class, switching the combo to another class
                        ' and pasting creates entries for the second class.
                        Dim newVar As New TaskConfigData.ExportData(
                               "*", liClone.SubItems(0).Text, liClone.SubItems(1).Text, pType, strTypeVar, stClassArticle)
                        ExportedVariables.Add(newVar)

                        lvItems.Items.Add(liClone)
                        lvItems.Refresh()

                    End If
                Next
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub RemovevarsFromList(ByVal lsvListView As System.Windows.Forms.ListView, _
                             ByRef r_tgVariables As List(Of TaskConfigData.ExportData))

        Dim lviSelected As ListViewItem

        ' Walks the selection from last to first because removing a row from Items also drops it
        ' from SelectedItems, which would shift the positions still to be visited.
        For idx As Integer = lsvListView.SelectedItems.Count - 1 To 0 Step -1
            Dim index As Integer = -1
            index = lsvListView.SelectedItems(idx).Index
            lviSelected = lsvListView.SelectedItems(idx)
            If enTypeArticle = enmTypeClass.Classe Then
                ' In Classe mode the match must also have the current class, since the same field
                ' and variable pair can exist under several classes. Only the first match is
                ' removed, so duplicate pairs lose one entry per selected row.
                index = r_tgVariables.FindIndex( _
                    Function(m1 As TaskConfigData.ExportData) (m1.ERPField = lviSelected.SubItems(0).Text _
                                AndAlso m1.EPDMVar = lviSelected.SubItems(1).Text) _
                                    AndAlso m1.ClassArticle = stClassArticle)

            Else
                ' In Standard mode the first entry with the same pair is removed, whatever its
                ' class.
                index = r_tgVariables.FindIndex(Function(m1 As TaskConfigData.ExportData) (m1.ERPField = lviSelected.SubItems(0).Text _
                            AndAlso m1.EPDMVar = lviSelected.SubItems(1).Text))

            End If
            ' A row with no matching entry is still removed from the view.
            If index <> -1 Then
                r_tgVariables.RemoveAt(index)
            End If
            lsvListView.Items.Remove(lsvListView.SelectedItems(idx))
            lsvListView.Refresh()
        Next
    End Sub

    ''' <summary>
    ''' Moves the first selected row up one place in the view. Its list entry is moved to the
    ''' position of the nearest earlier entry of the same class, and entries of other classes are
    ''' skipped when finding that neighbour.
    ''' </summary>
    Private Sub MoveItemToUp(ByVal v_lvListe As ListView, ByVal v_tgVariables As List(Of TaskConfigData.ExportData))

        Dim iIndSrc As Integer
        Dim iIndTrg As Integer
        Dim testIndex As Integer
        Dim diOldVar As TaskConfigData.ExportData
        Dim slExportDocumentVar As ListViewItem
        Dim stClass As String = stClassArticle
        Dim eTypeArticle As enmTypeClass = enTypeArticle


        'search index of item
        iIndTrg = -1
        iIndSrc = -1

        If v_lvListe.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        slExportDocumentVar = v_lvListe.SelectedItems(0)

        For index As Integer = 0 To v_tgVariables.Count - 1

            diOldVar = Nothing
            diOldVar = v_tgVariables(index)


            ' In Standard mode every entry counts as a neighbour, whatever its class.
            If diOldVar.ClassArticle = stClass Or eTypeArticle = enmTypeClass.Standard Then

                ' The first entry matching both column texts is taken as the selected one.
                If diOldVar.ERPField = slExportDocumentVar.SubItems(0).Text AndAlso diOldVar.EPDMVar = slExportDocumentVar.SubItems(1).Text Then

                    iIndSrc = index
                    Exit For
                Else

                    ' iIndTrg only records that a qualifying entry comes before the selection.
                    ' testIndex keeps that entry's position in the full list, and that position is
                    ' the insert point.
                    If iIndTrg = -1 Then
                        iIndTrg = 0
                    Else
                        iIndTrg += 1
                    End If

                    testIndex = index

                End If
            End If

        Next

        ' If the selection is the first qualifying entry, or no entry matches it, nothing moves.
        If iIndTrg <> -1 AndAlso iIndSrc <> -1 Then
            'move item in report
            diOldVar = v_tgVariables(iIndSrc)
            v_tgVariables.RemoveAt(iIndSrc)
            ' testIndex is below iIndSrc, so removing first does not shift it. Example: with
            ' [A(c1), B(c2), C(c1)], class c1 and C selected, testIndex is 0 and iIndSrc is 2. The
            ' list becomes [C, A, B], and the row moves from view index 1 to 0.
            v_tgVariables.Insert(testIndex, diOldVar)

            'move item in list

            iIndSrc = slExportDocumentVar.Index

            v_lvListe.Items.Remove(slExportDocumentVar)
            v_lvListe.Items.Insert(iIndSrc - 1, slExportDocumentVar)

            Me.Refresh()

        End If

    End Sub

    ''' <summary>
    ''' Moves the first selected row down one place in the view. Its list entry is placed just after
    ''' the next entry of the same class, or the next entry of any class in Standard mode.
    ''' </summary>
    Private Sub MoveItemToDown(ByVal v_lvListe As ListView, ByVal v_tgVariables As List(Of TaskConfigData.ExportData))

        Dim iIndSrc As Integer
        Dim iIndTrg As Integer
        Dim boTest As Boolean = False
        Dim boTestFirst As Boolean = False
        Dim diOldVar As TaskConfigData.ExportData
        Dim slExportDocumentVar As ListViewItem
        Dim stClass As String = stClassArticle
        Dim eTypeArticle As enmTypeClass = enTypeArticle

        'search index of item
        iIndSrc = -1
        iIndTrg = -1

        If v_lvListe.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        slExportDocumentVar = v_lvListe.SelectedItems(0)

        For index As Integer = 0 To v_tgVariables.Count - 1

            diOldVar = Nothing
            diOldVar = v_tgVariables(index)

            ' boTestFirst lags one iteration behind boTest. The loop therefore stops on the first
            ' qualifying entry after the selected one, with iIndTrg holding that entry's index.
            boTestFirst = boTest

            If diOldVar.ClassArticle = stClass Or eTypeArticle = enmTypeClass.Standard Then

                If diOldVar.ERPField = slExportDocumentVar.SubItems(0).Text AndAlso diOldVar.EPDMVar = slExportDocumentVar.SubItems(1).Text Then
                    iIndSrc = index
                    boTest = True
                End If

                iIndTrg = index

                If boTestFirst Then
                    Exit For
                End If

            End If

        Next

        ' The move happens only when the row is not last in the view. Example: with [A(c1), B(c2),
        ' C(c1)], class c1 and A selected, iIndSrc is 0 and iIndTrg is 2. Removing A shifts C to
        ' index 1, so inserting at 2 gives [B, C, A], with A now after C.
        If slExportDocumentVar.Index < v_lvListe.Items.Count - 1 Then

            'move item in report
            diOldVar = v_tgVariables(iIndSrc)

            v_tgVariables.RemoveAt(iIndSrc)
            v_tgVariables.Insert(iIndTrg, diOldVar)

            'move item in list
            iIndSrc = slExportDocumentVar.Index

            v_lvListe.Items.Remove(slExportDocumentVar)
            v_lvListe.Items.Insert(iIndSrc + 1, slExportDocumentVar)

            Me.Refresh()

        End If

    End Sub

    Private Sub btnUpItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpItem.Click

        ' Up item in list
        MoveItemToUp(lvItems, lstVariablesArticle)
        Me.Refresh()

    End Sub

    Private Sub BtnDownItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnDownItem.Click


        ' Down item in list
        MoveItemToDown(lvItems, lstVariablesArticle)
        Me.Refresh()

    End Sub



    Private Sub tsmiRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiRemove.Click

        ' remove variable
        RemovevarsFromList(lvItems, lstVariablesArticle)
        Me.Refresh()

    End Sub

    Private Sub CopierToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopierToolStripMenuItem.Click

        CopyVar()
        Me.Refresh()

    End Sub

    Private Sub CollerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CollerToolStripMenuItem.Click

        PasteVar(lstVariablesArticle)
        Me.Refresh()

    End Sub

    Private Sub tsmiModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiModify.Click

        ' present properties for modify
        If lvItems.SelectedItems.Count = 1 Then

            ' Only a single selection loads the editors. btnApply then writes the edited values
            ' back to this row.
            Dim slExportDocumentVar As ListViewItem = lvItems.SelectedItems(0)

            txtERPField.Text = slExportDocumentVar.SubItems(0).Text
            cbEpdmArticleVar.Text = slExportDocumentVar.SubItems(1).Text

            btnApply.Enabled = True

        End If

        Me.Refresh()

    End Sub

    Private Sub CmsListViewMenu_Closed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs) Handles CmsListViewMenu.Closed

        Me.Refresh()

    End Sub

    Private Sub CmsListViewMenu_Opening(ByVal sender As System.Object, ByVal e As CancelEventArgs) Handles CmsListViewMenu.Opening

        ' Copy, Modify and Remove are enabled for one or more selected rows.
        If Me.lvItems.SelectedItems.Count = 0 Then
            CopierToolStripMenuItem.Enabled = False
            tsmiModify.Enabled = False
            tsmiRemove.Enabled = False
        ElseIf Me.lvItems.SelectedItems.Count = 1 Then
            CopierToolStripMenuItem.Enabled = True
            tsmiModify.Enabled = True
            tsmiRemove.Enabled = True
        ElseIf Me.lvItems.SelectedItems.Count > 1 Then
            CopierToolStripMenuItem.Enabled = True
            tsmiModify.Enabled = True
            tsmiRemove.Enabled = True
        End If

        ' Paste depends only on whether the clipboard holds the item-array format that CopyVar
        ' writes.
        If Clipboard.GetDataObject().GetDataPresent("System.Windows.Forms.ListViewItem[]") Then
            CollerToolStripMenuItem.Enabled = True
        Else
            CollerToolStripMenuItem.Enabled = False
        End If

    End Sub

    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnApply.Click

        ' Apply Modif in variables Add/Modify
        Try
            ' Moves focus to the list view.
            lvItems.Select()

            ' apply modify if one item is selected
            If lvItems.SelectedItems.Count = 1 Then


                Dim slExportDocumentVar = lvItems.SelectedItems(0)


                ' change value in Dictonary
                Dim diExportDocumentVar As TaskConfigData.ExportData = lstVariablesArticle.Find(Function(m1) m1.ClassArticle = stClassArticle _
                                            AndAlso m1.ERPField = slExportDocumentVar.SubItems(0).Text _
                                            AndAlso m1.EPDMVar = slExportDocumentVar.SubItems(1).Text)

                ' The entry was found using the row's old texts and the current class, so that
                ' lookup must run before the row text changes below. If nothing matches, Find
                ' returns Nothing, the assignment throws, and the catch skips the rest, leaving
                ' the row unchanged.
                diExportDocumentVar.FileType = "*"
                diExportDocumentVar.ERPField = txtERPField.Text
                diExportDocumentVar.EPDMVar = cbEpdmArticleVar.Text


                ' change value in list
                slExportDocumentVar.SubItems(0).Text = txtERPField.Text
                slExportDocumentVar.SubItems(1).Text = cbEpdmArticleVar.Text

                ' Apply stays disabled until tsmiModify loads a row again.
                btnApply.Enabled = False
                txtERPField.Text = ""
                cbEpdmArticleVar.Text = ""

            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Performs the same write-back as btnApply_Click, but on the given list, without resetting
    ''' FileType and without a catch. A missing selection or match therefore raises to the caller.
    ''' </summary>
    Private Sub ApplyModifyVar(ByVal ExportedVariables As List(Of TaskConfigData.ExportData))


        ' remove and add in list
        Dim slExportDocumentVar = lvItems.SelectedItems(0)

        ' change value in Dictonary
        Dim diExportDocumentVar As TaskConfigData.ExportData = ExportedVariables.Find(Function(m1) m1.ClassArticle = stClassArticle _
                                    AndAlso m1.ERPField = slExportDocumentVar.SubItems(0).Text _
                                    AndAlso m1.EPDMVar = slExportDocumentVar.SubItems(1).Text)

        diExportDocumentVar.ERPField = txtERPField.Text
        diExportDocumentVar.EPDMVar = cbEpdmArticleVar.Text

        ' change value in list
        slExportDocumentVar.SubItems(0).Text = txtERPField.Text
        slExportDocumentVar.SubItems(1).Text = cbEpdmArticleVar.Text

        btnApply.Enabled = False
        txtERPField.Text = ""
        cbEpdmArticleVar.Text = ""

    End Sub

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub


    Private Sub swfcbFilterClass_SelectedIndexChanged(sender As Object, e As EventArgs) Handles swfcbFilterClassArticle.SelectedIndexChanged

        ' Refresh filter class 
        stClassArticle = swfcbFilterClassArticle.Text

        ' refresh variables differents for article
        Dim VariablesFound = lstVariablesArticle.FindAll(Function(m1) m1.ClassArticle = stClassArticle)
        Me.lvItems.Items.Clear()
        VariablesFound.ForEach(AddressOf addArticleInList)

        If stClassArticle <> "general" Then
        Else
        End If

        ' Moves focus to the list view.
        lvItems.Select()


    End Sub

    Private Sub addArticleInList(ByVal stInfo As TaskConfigData.ExportData)

        If stInfo IsNot Nothing Then
            ' The first column holds ERPField and the sub item holds EPDMVar. Entries that are
            ' Nothing are skipped.
            Dim lvItem As ListViewItem = lvItems.Items.Add(stInfo.ERPField)
            lvItem.SubItems.Add(stInfo.EPDMVar)
        End If

    End Sub


    Private Sub lvItems_KeyDown(sender As Object, e As KeyEventArgs) Handles lvItems.KeyDown
        ' Offers the same actions as the context menu: Delete removes the selected rows, while
        ' Ctrl+C, Ctrl+V and Ctrl+A copy, paste and select all.
        Select Case e.KeyCode
            Case Keys.Delete
                RemovevarsFromList(lvItems, lstVariablesArticle)
            Case Keys.C
                If e.Control Then
                    CopyVar()
                End If
            Case Keys.V
                If e.Control Then
                    PasteVar(lstVariablesArticle)
                End If
            Case Keys.A
                If e.Control Then
                    ' Select All items
                    For Each listItem As System.Windows.Forms.ListViewItem In lvItems.Items
                        listItem.Selected = True
                    Next
                End If
        End Select
    End Sub

    Private Sub swfcbFilterClass_VisibleChanged(sender As Object, e As EventArgs) Handles swfcbFilterClassArticle.VisibleChanged

        ' The label follows the combo's visibility, so code that changes only the combo's Visible
        ' also shows or hides its label.
        If swfcbFilterClassArticle.Visible = False Then
            swflFilterClasseArt.Visible = False
        Else
            swflFilterClasseArt.Visible = True
        End If
    End Sub

    Private Sub cbEpdmArticleVar_TextChanged(sender As Object, e As EventArgs) Handles cbEpdmArticleVar.TextChanged

        ' Shows a translated hint for the token found in the chosen variable text. The checks run
        ' in order and the first match wins, so "RefCount" is tested before the "|D#" and "|S#"
        ' prefixes. For example, text containing "|D#" and no earlier token gets msg012, and text
        ' with no known token clears the hint.
        If cbEpdmArticleVar.Text.Contains("|I#pdmweid|") Then
            swflComment.Text = _epdmStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg007", "", "", "", "", "", "") ' Identifiant worflow
        ElseIf cbEpdmArticleVar.Text.Contains("|I#Version|") Then
            swflComment.Text = _epdmStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg008", "", "", "", "", "", "") 'Version. La version est le nb positif
        ElseIf cbEpdmArticleVar.Text.Contains("|I#State|") Then
            swflComment.Text = _epdmStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg009", "", "", "", "", "", "")
        ElseIf cbEpdmArticleVar.Text.Contains("|I#RevisionState|") Then
            swflComment.Text = _epdmStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg010", "", "", "", "", "", "")
        ElseIf cbEpdmArticleVar.Text.Contains("RefCount") Then
            swflComment.Text = _epdmStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg011", "", "", "", "", "", "")
        ElseIf cbEpdmArticleVar.Text.Contains("|D#") Then
            swflComment.Text = _epdmStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg012", "", "", "", "", "", "")
        ElseIf cbEpdmArticleVar.Text.Contains("|S#") Then
            swflComment.Text = _epdmStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg013", "", "", "", "", "", "")
        ElseIf cbEpdmArticleVar.Text.Contains("|String#") Then
            swflComment.Text = _epdmStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg014", "", "", "", "", "", "")
        ElseIf cbEpdmArticleVar.Text.Contains("|I#Name|") Then
            swflComment.Text = _epdmStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg015", "", "", "", "", "", "")
        ElseIf cbEpdmArticleVar.Text.Contains("|I#NameWithExtension|") Then
            swflComment.Text = _epdmStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg016", "", "", "", "", "", "")
        ElseIf cbEpdmArticleVar.Text.Contains("|String#") Then
            swflComment.Text = _epdmStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg014", "", "", "", "", "", "")
        Else
            swflComment.Text = ""
        End If

    End Sub

    Private Sub UserPanel1_Paint(sender As Object, e As PaintEventArgs) Handles VarMgrUserPanel.Paint

    End Sub

    Private Sub cbEpdmArticleVar_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbEpdmArticleVar.SelectedIndexChanged

    End Sub

    Private Sub swfrbMappVar_CheckedChanged(sender As Object, e As EventArgs) Handles swfrbMappVar.CheckedChanged, swfrbAllVar.CheckedChanged

        ' Handles both radio buttons. Mapping mode expands the panel and shows the class table,
        ' and the other mode collapses both.
        If swfrbMappVar.Checked = True Then
            Me.VarMgrUserPanel.Expand = True
            Me.tlClass.Visible = True
        Else
            Me.VarMgrUserPanel.Expand = False
            Me.tlClass.Visible = False
        End If
        Me.swflComment.Text = ""
        VarMgrUserPanel.AllControlLocalize(False)
        ' After the panel changes size, swfrbAllVar is moved to 2 pixels below the top of upAllVar
        ' so it stays aligned with that panel.
        swfrbAllVar.Location = New Point(swfrbAllVar.Location.X, Me.upAllVar.Location.Y + 2)

        RaiseEvent VarOptions_Change()

    End Sub

    Private Sub UserPanel2_Paint(sender As Object, e As PaintEventArgs) Handles UserPanel2.Paint

    End Sub
End Class
