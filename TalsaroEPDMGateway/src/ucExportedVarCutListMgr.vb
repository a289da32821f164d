' Lets the user maintain a list of mappings between an ERP field name and an EPDM variable. The
' mappings are shown as two-cell rows in lvItemsCutList and held in ExportedVariables. Initialize
' stores the vault and the list, and the mode set through TypeArticle decides which class new
' entries carry: "*" in Standard mode, or the current stClassArticle. Adding, editing, removing,
' reordering and pasting change the view and the list together. Most of them find the list entry
' for a row by its ERP field and EPDM variable texts. Most list operations run inside Try blocks
' with empty Catch parts, so a failure ends the operation without any message.
Imports System.Windows.Forms
Imports System.Drawing
Imports EPDM.Interop.epdm
Imports System.Collections.Generic

''' <summary>
''' Contrôle permettant la gestion des variables EPDM associées à un champ ERP.
''' </summary>
''' <remarks></remarks>
Public Class ucExportedVarCutListMgr

    ''' <summary>
    ''' List edited by every operation here; when Initialize receives a non-empty list, this is the
    ''' caller's own instance, so additions, removals and moves show up in it.
    ''' </summary>
    Public ExportedVariables As List(Of TaskConfigData.ExportData)
    ''' <summary>
    ''' Class written into new entries and used to filter rows; the Standard mode sets it to "*".
    ''' </summary>
    Dim stClassArticle As String

    Private _riedmVault As IEdmVault11
    Private _ValidatedFont As Font
    Private _DefautFont As Font

    ''' <summary>
    ''' Current mode; in Classe mode, removal and reordering also require an entry's ClassArticle to
    ''' equal stClassArticle.
    ''' </summary>
    Dim enType As enmType
    Public Enum enmType
        Standard
        Classe
    End Enum

    ''' <summary>
    ''' Has no Handles clause here; resets the class filter, rebuilds the rows from the entries
    ''' whose class equals the reset value, then gives the list focus.
    ''' </summary>
    Private Sub swfcbFilterClass_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        stClassArticle = ""
        Dim ltArticleInList As List(Of TaskConfigData.ExportData)
        ltArticleInList = ExportedVariables.FindAll(Function(m1) m1.ClassArticle = stClassArticle)

        lvItemsCutList.Items.Clear()
        ltArticleInList.ForEach(AddressOf addArticleInList)

        lvItemsCutList.Select()

    End Sub

    ' affichage de la liste de variable dans le bon contexte, soit pour un article en standard : classe * , soit pour une classe : classe de l'article
    Private Sub addArticleInList(ByVal stInfo As TaskConfigData.ExportData)

        ' Rows built here hold two cells, as do rows from Initialize, AddVar and paste:
        ' ERPField, EPDMVar.
        Dim lvi As ListViewItem = lvItemsCutList.Items.Add(stInfo.ERPField)
        lvi.SubItems.Add(stInfo.EPDMVar)

    End Sub


#Region "Gestion de la liste des variables"

    ''' <summary>
    ''' Setting the mode refills the view with the entries of that mode's class, but leaves the view
    ''' untouched while ExportedVariables is Nothing.
    ''' </summary>
    Public Property TypeArticle() As enmType
        Get
            Return enType
        End Get
        Set(ByVal _enType As enmType)
            enType = _enType

            Dim ltArticleInList As List(Of TaskConfigData.ExportData)
            If enType = enmType.Standard Then
                stClassArticle = "*"
                If ExportedVariables IsNot Nothing Then
                    ltArticleInList = ExportedVariables.FindAll(Function(m1) m1.ClassArticle = stClassArticle)
                    lvItemsCutList.Items.Clear()
                    ltArticleInList.ForEach(AddressOf addArticleInList)
                End If
            Else
                If ExportedVariables IsNot Nothing Then
                    ltArticleInList = ExportedVariables.FindAll(Function(m1) m1.ClassArticle = stClassArticle)
                    lvItemsCutList.Items.Clear()
                    ltArticleInList.ForEach(AddressOf addArticleInList)
                End If
            End If

        End Set

    End Property

    ''' <summary>
    ''' The list must be assigned before TypeArticle is set, because the setter reads
    ''' ExportedVariables to fill the view.
    ''' </summary>
    Public Sub Initialize(ByVal v_riedmVault As IEdmVault11, ByRef _lstVariables As List(Of TaskConfigData.ExportData), ByVal intType As enmType)
        _riedmVault = v_riedmVault
        ExportedVariables = _lstVariables
        TypeArticle = intType

        ' This loop replaces the rows just filled by the setter with one row for every entry,
        ' whatever its class.
        If ExportedVariables IsNot Nothing AndAlso ExportedVariables.Count <> 0 Then
            lvItemsCutList.Items.Clear()
            For Each tConfig As TaskConfigData.ExportData In ExportedVariables
                'mise à jour de la liste dans la form
                Dim it As ListViewItem
                it = New ListViewItem(New String() {tConfig.ERPField, tConfig.EPDMVar})
                lvItemsCutList.Items.Add(it)
            Next
        Else
            ' Nothing or an empty list is replaced by a new list held only by this control.
            ExportedVariables = New List(Of TaskConfigData.ExportData)
        End If

    End Sub
    ''' <summary>
    ''' Adds a row and a matching entry only when both editors hold text; the entry gets the current
    ''' stClassArticle, so the mode in force at add time decides its class. Duplicates are not
    ''' checked.
    ''' </summary>
    Private Sub AddVar(ByVal v_lvItems As ListView, ByRef ListofVariables As List(Of TaskConfigData.ExportData))
        Dim _itemListView As ListViewItem
        Dim arrItems(1) As String
        Try
            If txtERPField.Text <> "" AndAlso cbEpdmArticleVar.Text <> "" Then
                arrItems(0) = txtERPField.Text
                arrItems(1) = cbEpdmArticleVar.Text
                _itemListView = New ListViewItem(arrItems)

                'MAJ de la liste de la Form
                v_lvItems.Items.Add(_itemListView)

                'mise à jour de la liste des variables exportées
                ListofVariables.Add(New TaskConfigData.ExportData("", arrItems(0), arrItems(1), 0, "Char", stClassArticle))

            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnAddItemVar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddItemVar.Click
        AddVar(lvItemsCutList, ExportedVariables)
    End Sub

    ''' <summary>
    ''' Puts the selected rows on the clipboard as a ListViewItem array, the format that PasteVar
    ''' and the context menu test for.
    ''' </summary>
    Private Sub CopyVar()
        Dim it(lvItemsCutList.SelectedItems.Count - 1) As ListViewItem
        Dim oFormat As DataFormats.Format
        Try
            oFormat = DataFormats.GetFormat("System.Windows.Forms.ListViewItem[]")

            For i As Integer = 0 To lvItemsCutList.SelectedItems.Count - 1
                it(i) = lvItemsCutList.SelectedItems(i)
            Next
            Dim obj As DataObject = New DataObject(oFormat.Name, it)
            Clipboard.SetDataObject(it)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Each pasted row becomes a new entry with the current class and a cloned row at the end of
    ''' the view; pasting the same rows twice adds them twice.
    ''' </summary>
    Private Sub PasteVar()
        Try
            Dim data As IDataObject = Clipboard.GetDataObject()
            Dim ItemArray As ListViewItem() = Nothing

            If data.GetDataPresent("System.Windows.Forms.ListViewItem[]") Then
                Dim format As DataFormats.Format = DataFormats.GetFormat("System.Windows.Forms.ListViewItem[]")
                ItemArray = data.GetData(format.Name)
            End If


            If ItemArray IsNot Nothing Then

                For Each PastedItem As ListViewItem In ItemArray
                    If PastedItem IsNot Nothing Then
                        Dim VarToAdd As New TaskConfigData.ExportData("", PastedItem.SubItems(0).Text, PastedItem.SubItems(1).Text, 0, "Char", stClassArticle)
                        ExportedVariables.Add(VarToAdd)
                        lvItemsCutList.Items.Add(PastedItem.Clone)
                        lvItemsCutList.Refresh()
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Removes each selected row and its list entry together.
    ''' </summary>
    Private Sub RemovevarsFromList(ByVal lsvListView As ListView, ByRef r_tgVariables As List(Of TaskConfigData.ExportData))
        Try
            ' Walking the selection from last to first keeps the remaining selected rows valid
            ' while earlier ones are removed.
            For index As Integer = lsvListView.SelectedItems.Count - 1 To 0 Step -1
                Dim itmIndex As Integer = -1

                ' In Standard mode the row index is used directly as the list index, so the view
                ' rows must be in the same order as ExportedVariables.
                itmIndex = lsvListView.SelectedItems(index).Index

                Dim lvi As ListViewItem = lsvListView.SelectedItems(index)
                If Me.enType = enmType.Classe Then
                    ' In Classe mode the entry is found instead by lvi.Text, sub-item 1 and the
                    ' current class, which fits the two-cell rows of the view.
                    itmIndex = r_tgVariables.FindIndex(Function(m1) m1.ERPField = lvi.Text AndAlso m1.EPDMVar = lvi.SubItems(1).Text AndAlso m1.ClassArticle = stClassArticle)
                End If
                ' When no entry matches, the list is left alone but the row is still removed from
                ' the view.
                If itmIndex <> -1 Then
                    r_tgVariables.RemoveAt(itmIndex)
                End If
                lsvListView.Items.Remove(lsvListView.SelectedItems(index))
                lsvListView.Refresh()

            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected entry before the previous entry of the same mode. Example in Classe mode
    ''' with class X: list [A(X), B(Y), C(X)], select C; A sets intBefore to 0, B is skipped and C
    ''' is the source at 2. The result is [C, A, B]. With no selection, SelectedItems(0) throws and
    ''' the catch ends the call.
    ''' </summary>
    Private Sub MoveItemToUp(ByVal v_lvListe As ListView, ByVal v_tgVariables As List(Of TaskConfigData.ExportData))
        Try
            Dim intRowIndexSource As Integer = -1
            Dim intRowIndexDestination As Integer = -1
            Dim intBefore As Integer

            Dim itm As ListViewItem = v_lvListe.SelectedItems(0)

            If itm Is Nothing Then Exit Sub

            Dim tgVariable As TaskConfigData.ExportData
            For intRow As Integer = 0 To v_tgVariables.Count - 1
                tgVariable = Nothing
                tgVariable = v_tgVariables(intRow)
                ' Only entries shown in the current mode count as neighbours; Standard mode counts
                ' all of them.
                If (tgVariable.ClassArticle = stClassArticle Or enType = enmType.Standard) Then
                    If tgVariable.ERPField = itm.SubItems.Item(0).Text AndAlso tgVariable.EPDMVar = itm.SubItems.Item(1).Text Then
                        intRowIndexSource = intRow
                        Exit For
                    Else
                        If intRowIndexDestination = -1 Then
                            intRowIndexDestination = 0
                        Else
                            intRowIndexDestination += 1
                        End If
                        intBefore = intRow
                    End If
                End If

            Next
            ' Still -1 means no shown entry comes before the selected one, so it is already first
            ' and nothing moves.
            If intRowIndexDestination = -1 Then Exit Sub

            tgVariable = v_tgVariables.Item(intRowIndexSource)
            v_tgVariables.RemoveAt(intRowIndexSource)
            ' intBefore is always below the source index, so removing the source does not shift
            ' the insert position.
            v_tgVariables.Insert(intBefore, tgVariable)

            intRowIndexSource = itm.Index

            v_lvListe.Items.Remove(itm)
            ' The view row moves up by exactly one place, matching the move in the list.
            v_lvListe.Items.Insert(intRowIndexSource - 1, itm)
            Me.Refresh()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected entry after the next entry of the same mode. Example in Classe mode with
    ''' class X: list [A(X), B(Y), C(X)], select A; the source is 0, B is skipped, and C sets the
    ''' destination to 2. Removing A gives [B, C], and inserting at 2 gives [B, C, A].
    ''' </summary>
    Private Sub MoveItemToDown(ByVal v_lvListe As ListView, ByVal v_tgVariables As List(Of TaskConfigData.ExportData))
        Try

            Dim intRowIndexSource As Integer = -1
            Dim intRowIndexDestination As Integer = -1
            Dim tgVariable As TaskConfigData.ExportData
            Dim itm As ListViewItem
            Dim bolUpdateFound As Boolean = False
            Dim bolBreak As Boolean = False

            intRowIndexDestination = -1
            intRowIndexSource = -1

            itm = v_lvListe.SelectedItems(0)

            If itm Is Nothing Then Exit Sub

            For intRow As Integer = 0 To v_tgVariables.Count - 1
                tgVariable = Nothing
                tgVariable = v_tgVariables(intRow)
                ' bolBreak holds the found flag from before this row, so the loop runs on to the
                ' first shown entry after the source, records it as destination, then stops.
                bolBreak = bolUpdateFound
                If (tgVariable.ClassArticle = stClassArticle Or enType = enmType.Standard) Then
                    If tgVariable.ERPField = itm.SubItems.Item(0).Text AndAlso tgVariable.EPDMVar = itm.SubItems.Item(1).Text Then
                        intRowIndexSource = intRow
                        bolUpdateFound = True
                    End If
                    intRowIndexDestination = intRow

                    If bolBreak Then
                        Exit For
                    End If
                End If
            Next

            ' The last row cannot go down; this also covers a source that is the last shown entry.
            If itm.Index >= v_lvListe.Items.Count - 1 Then Exit Sub

            tgVariable = v_tgVariables.Item(intRowIndexSource)
            v_tgVariables.RemoveAt(intRowIndexSource)
            ' The destination was counted before removal, so inserting there after removal places
            ' the entry just after its former neighbour.
            v_tgVariables.Insert(intRowIndexDestination, tgVariable)

            intRowIndexSource = itm.Index

            v_lvListe.Items.Remove(itm)
            v_lvListe.Items.Insert(intRowIndexSource + 1, itm)
            Me.Refresh()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnUpItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpItem.Click
        MoveItemToUp(lvItemsCutList, ExportedVariables)
    End Sub

    Private Sub BtnDownItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDownItem.Click
        MoveItemToDown(lvItemsCutList, ExportedVariables)
    End Sub

    Private Sub tsmiRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiRemove.Click
        RemovevarsFromList(lvItemsCutList, ExportedVariables)
        Me.Refresh()
    End Sub

    Private Sub CopierToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopierToolStripMenuItem.Click
        CopyVar()
        Me.Refresh()
    End Sub


    Private Sub CollerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CollerToolStripMenuItem.Click
        PasteVar()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Loads the single selected row into the editors and enables Apply; btnApply writes the change
    ''' back.
    ''' </summary>
    Private Sub tsmiModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiModify.Click
        ' récupération du mapping
        If lvItemsCutList.SelectedItems.Count = 1 Then

            Dim lvitem As ListViewItem
            lvitem = lvItemsCutList.SelectedItems(0)
            txtERPField.Text = lvitem.SubItems.Item(0).Text
            cbEpdmArticleVar.Text = lvitem.SubItems.Item(1).Text

            btnApply.Enabled = True
        End If
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Copy, Modify and Remove are enabled whenever at least one row is selected. Paste depends
    ''' only on the clipboard content.
    ''' </summary>
    Private Sub CmsListViewMenu_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CmsListViewMenu.Opening

        If lvItemsCutList.SelectedItems.Count = 0 Then
            CopierToolStripMenuItem.Enabled = False
            tsmiModify.Enabled = False
            tsmiRemove.Enabled = False

        ElseIf lvItemsCutList.SelectedItems.Count = 1 Then
            CopierToolStripMenuItem.Enabled = True
            tsmiModify.Enabled = True
            tsmiRemove.Enabled = True
        ElseIf lvItemsCutList.SelectedItems.Count > 1 Then
            CopierToolStripMenuItem.Enabled = True
            tsmiModify.Enabled = True
            tsmiRemove.Enabled = True

        End If

        If Clipboard.GetDataObject().GetDataPresent("System.Windows.Forms.ListViewItem[]") Then
            CollerToolStripMenuItem.Enabled = True
        Else
            CollerToolStripMenuItem.Enabled = False
        End If


    End Sub

    ''' <summary>
    ''' Select gives the list focus, and the existing selection is kept so the edited row can still
    ''' be read.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Try
            Dim itSelected As ListViewItem
            lvItemsCutList.Select()
            If lvItemsCutList.SelectedItems.Count = 1 Then
                itSelected = lvItemsCutList.SelectedItems(0)
                Dim tgVariables As TaskConfigData.ExportData

                ' Takes the first entry whose texts match the row, whatever its class, so
                ' duplicate mappings always resolve to the earliest one.
                tgVariables = ExportedVariables.Find(Function(m1) (m1.ERPField = itSelected.SubItems(0).Text AndAlso m1.EPDMVar = itSelected.SubItems(1).Text))

                tgVariables.FileType = ""
                tgVariables.ERPField = txtERPField.Text
                tgVariables.EPDMVar = cbEpdmArticleVar.Text

                itSelected.SubItems(0).Text = txtERPField.Text
                itSelected.SubItems(1).Text = cbEpdmArticleVar.Text

                btnApply.Enabled = False
                txtERPField.Text = ""
                cbEpdmArticleVar.Text = ""
            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region

    Private Sub ucExportedVarMgr_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Delete removes the selected rows, Ctrl+C copies and Ctrl+V pastes, with the same methods as
    ''' the context menu.
    ''' </summary>
    Private Sub lvItems_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvItemsCutList.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                RemovevarsFromList(lvItemsCutList, ExportedVariables)
            Case Keys.C
                If e.Control Then CopyVar()
            Case Keys.V
                If e.Control Then PasteVar()
            ' Ctrl+A selects every row, including rows of the current mode only, since the view
            ' holds no others.
            Case Keys.A
                If e.Control Then
                    For Each lvi As ListViewItem In lvItemsCutList.Items
                        lvi.Selected = True
                    Next
                End If
        End Select
    End Sub

    Private Sub lvItems_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvItemsCutList.SelectedIndexChanged

    End Sub

    Private Sub UserPanel1_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles VarCutListMgUserPanel1.Paint

    End Sub

End Class
