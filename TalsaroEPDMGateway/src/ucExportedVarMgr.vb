' Edits six lists of export mappings, each entry pairing a file type, an ERP field name and a
' vault variable, and keeps one list view in step with whichever list is current. Initialize must
' run first: it takes the caller's lists plus the vault and helper objects that AddVar and
' PasteVar use to resolve variable types. ShowVarInList then picks the current category, and every
' add, modify, remove, move, copy and paste handler works on the list for that category. In class
' mode, the Article, BOM and Folder lists show only entries whose ClassArticle equals the class
' picked in a filter combo box, and new entries are tagged with that class. Each change is written
' to the backing list and to the matching row, so the list view mirrors the current filtered
' slice.
Imports System.Windows.Forms

Public Class ucExportedVarMgr
    ''' <summary>
    ''' Only when Article is the current category does setting this toggle the article class combo.
    ''' Switching to Classe also calls SelectFirstClass, which refilters the view. The BOM
    ''' categories read this mode too but are not refreshed here.
    ''' </summary>
    Public Property TypeArticle() As enmTypeClass
        Get
            Return enTypeArticle
        End Get
        Set(ByVal value As enmTypeClass)
            enTypeArticle = value
            If enTypeVar = enmTypeVar.Article Then
                If enTypeArticle = enmTypeClass.Standard Then
                    swfcbFilterClassArticle.Visible = False
                Else
                    swfcbFilterClassArticle.Visible = True
                    SelectFirstClass()
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only when Folder is the current category does setting this toggle the folder class combo,
    ''' and Classe also triggers SelectFirstClass to refilter.
    ''' </summary>
    Public Property TypeFolder() As enmTypeClass
        Get
            Return enTypeFolder
        End Get
        Set(ByVal value As enmTypeClass)
            enTypeFolder = value
            If enTypeVar = enmTypeVar.Folder Then
                If enTypeFolder = enmTypeClass.Standard Then
                    swfcbFilterClassFolder.Visible = False
                Else
                    swfcbFilterClassFolder.Visible = True
                    SelectFirstClass()
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' In Standard mode the lists use the class "*" as their filter key. In Classe mode the key is
    ''' the text picked in a class combo box.
    ''' </summary>
    Public Enum enmTypeClass As Integer
        Standard = 0
        Classe = 1
    End Enum

    ''' <summary>
    ''' Each value selects one of the six lists below. Handlers that receive any other value do
    ''' nothing.
    ''' </summary>
    Public Enum enmTypeVar As Integer
        Article = 0
        BOMHeader = 1
        BOMComponant = 2
        PDF = 3
        Folder = 4
        HeaderSW = 5
    End Enum
    ''' <summary>
    ''' These fields hold the caller's list objects, so entries added, edited or removed here are
    ''' seen by whoever passed the lists in, for as long as a field still refers to that same
    ''' object.
    ''' </summary>
    Public lstVariablesArticle As List(Of TaskConfigData.ExportData)
    Public lstVariablesBOMHeader As List(Of TaskConfigData.ExportData)
    Public lstVariablesBOMComponant As List(Of TaskConfigData.ExportData)
    Public lstVariablesPDF As List(Of TaskConfigData.ExportData)
    Public lstVariablesFolder As List(Of TaskConfigData.ExportData)
    Public lstVariablesHeaderSW As List(Of TaskConfigData.ExportData)

    ''' <summary>
    ''' This is the class key for the Article, BOM, PDF and HeaderSW lists. It filters what is
    ''' shown, tags new or pasted entries, and narrows lookups in apply, remove and move. It is "*"
    ''' in Standard mode and for HeaderSW.
    ''' </summary>
    Dim stClassArticle As String
    ''' <summary>
    ''' This is the matching class key for the Folder list, set to "*" in Standard mode or to the
    ''' folder combo's text in Classe mode.
    ''' </summary>
    Dim stClassFolder As String
    Dim rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData)
    Dim _riedmVault As Global.EPDM.Interop.epdm.IEdmVault11
    Private _ValidatedFont As Drawing.Font
    Private _DefautFont As Drawing.Font

    ''' <summary>
    ''' The list parameters are ByRef but are only read, so only the fields are set here. The
    ''' caller's variables are never reassigned, even when a list is replaced below.
    ''' </summary>
    Public Sub Initialize(ByVal v_riedmVault As Global.EPDM.Interop.epdm.IEdmVault11, _
    ByVal epdmStandard As ePDMGatewayStandard2014.Standard, ByRef r_rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), _
    ByRef _lstVariablesArticle As List(Of TaskConfigData.ExportData), _
    ByRef _lstVariablesBOMAsm As List(Of TaskConfigData.ExportData), _
    ByRef _lstVariablesPDF As List(Of TaskConfigData.ExportData), _
    ByRef _lstVariablesBOMComponant As List(Of TaskConfigData.ExportData), _
    ByRef _lstVariablesFolder As List(Of TaskConfigData.ExportData), _
    ByRef _lstVariablesHeaderSW As List(Of TaskConfigData.ExportData))

        _riedmVault = v_riedmVault
        _epdmStandard = epdmStandard
        rtcmTaskConfigMng = r_rtcmTaskConfigMng

        lstVariablesArticle = _lstVariablesArticle
        ' Blank classes are normalised to "*" only for the Article and both BOM lists, so that the
        ' Standard-mode filter on "*" shows those entries.
        AddClassIfIsNothing(lstVariablesArticle)
        lstVariablesBOMHeader = _lstVariablesBOMAsm
        AddClassIfIsNothing(lstVariablesBOMHeader)
        lstVariablesBOMComponant = _lstVariablesBOMComponant
        AddClassIfIsNothing(lstVariablesBOMComponant)

        lstVariablesPDF = _lstVariablesPDF
        lstVariablesFolder = _lstVariablesFolder
        lstVariablesHeaderSW = _lstVariablesHeaderSW
        ' Only Folder and HeaderSW get an empty list when none was passed in. The new list lives
        ' only in the field, so the caller's Nothing is left unchanged.
        If lstVariablesFolder Is Nothing Then
            lstVariablesFolder = New List(Of TaskConfigData.ExportData)
        End If

        If lstVariablesHeaderSW Is Nothing Then
            lstVariablesHeaderSW = New List(Of TaskConfigData.ExportData)
        End If
    End Sub

    ''' <summary>
    ''' The class is changed in place on each element, which reaches the caller's list because
    ''' ExportData is a reference type (it is compared with Is Nothing elsewhere).
    ''' </summary>
    Private Sub AddClassIfIsNothing(ByRef _lstVariablesArticle As List(Of TaskConfigData.ExportData))
        If _lstVariablesArticle IsNot Nothing Then
            For Each lstVariablesArt In _lstVariablesArticle
                ' Or evaluates both sides. VB's string = already treats Nothing as "", so the
                ' first test covers a Nothing class without throwing.
                If lstVariablesArt.ClassArticle = "" Or lstVariablesArt.ClassArticle Is Nothing Then
                    lstVariablesArt.ClassArticle = "*"
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' enTypeVar is stored first because every later handler reads it to choose its list. Article
    ''' and both BOM categories share the article class mode. PDF and HeaderSW are listed
    ''' unfiltered, and Folder uses the folder mode.
    ''' </summary>
    Public Sub ShowVarInList(ByVal enTypeVarSel As enmTypeVar)
        Select Case enTypeVarSel
            Case enmTypeVar.Article
                enTypeVar = enmTypeVar.Article
                ShowListArticle(lstVariablesArticle)
                ' This runs after ShowListArticle and settles the combos, hiding the folder combo
                ' in either mode.
                If enTypeArticle = enmTypeClass.Classe Then
                    swfcbFilterClassArticle.Visible = True
                    swfcbFilterClassFolder.Visible = False
                Else
                    swfcbFilterClassArticle.Visible = False
                    swfcbFilterClassFolder.Visible = False
                End If
                txtFileType.Enabled = True
            Case enmTypeVar.BOMHeader
                enTypeVar = enmTypeVar.BOMHeader
                ShowListArticle(lstVariablesBOMHeader)
                If enTypeArticle = enmTypeClass.Classe Then
                    swfcbFilterClassArticle.Visible = True
                    swfcbFilterClassFolder.Visible = False
                Else
                    swfcbFilterClassArticle.Visible = False
                    swfcbFilterClassFolder.Visible = False
                End If
                txtFileType.Enabled = True
            Case enmTypeVar.BOMComponant
                enTypeVar = enmTypeVar.BOMComponant
                ShowListArticle(lstVariablesBOMComponant)
                If enTypeArticle = enmTypeClass.Classe Then
                    swfcbFilterClassArticle.Visible = True
                    swfcbFilterClassFolder.Visible = False
                Else
                    swfcbFilterClassArticle.Visible = False
                    swfcbFilterClassFolder.Visible = False
                End If
                txtFileType.Enabled = True
            Case enmTypeVar.PDF
                enTypeVar = enmTypeVar.PDF
                ShowListVarBOM(lstVariablesPDF)
                swfcbFilterClassArticle.Visible = False
                swfcbFilterClassFolder.Visible = False
                ' The file type box is locked to "*" here, so any PDF entry added through AddVar
                ' is recorded with file type "*".
                txtFileType.Enabled = False
                txtFileType.Text = "*"
            Case enmTypeVar.Folder
                enTypeVar = enmTypeVar.Folder
                ' Folder entries also get file type "*" because the box is locked below before any
                ' add.
                txtFileType.Text = "*"
                ShowListFolder(lstVariablesFolder)
                If enTypeFolder = enmTypeClass.Classe Then
                    swfcbFilterClassArticle.Visible = False
                    swfcbFilterClassFolder.Visible = True
                Else
                    swfcbFilterClassArticle.Visible = False
                    swfcbFilterClassFolder.Visible = False
                End If
                txtFileType.Enabled = False
            Case enmTypeVar.HeaderSW
                enTypeVar = enmTypeVar.HeaderSW
                ' Setting the class to "*" tags every entry added or pasted under HeaderSW with
                ' "*". btnApply_Click depends on that tag when it looks up HeaderSW entries.
                stClassArticle = "*"
                ShowListVarBOM(lstVariablesHeaderSW)
                swfcbFilterClassArticle.Visible = False
                swfcbFilterClassFolder.Visible = False
                swflFilterClasseArt.Visible = False
                txtFileType.Enabled = False
                txtFileType.Text = "*"
            Case Else
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Every entry is shown regardless of class, with columns in the order FileType, ERPField,
    ''' EPDMVar. The lookups elsewhere read SubItems(0..2) in this same order.
    ''' </summary>
    Private Sub ShowListVarBOM(ByRef ExportedVariables As List(Of TaskConfigData.ExportData))

        lvItems.Items.Clear()
        If ExportedVariables IsNot Nothing AndAlso ExportedVariables.Count <> 0 Then
            For Each item As TaskConfigData.ExportData In ExportedVariables
                Dim lvwLstVarItem As Windows.Forms.ListViewItem
                lvwLstVarItem = New ListViewItem(New String() {item.FileType, item.ERPField, item.EPDMVar})
                lvItems.Items.Add(lvwLstVarItem)
            Next
        Else
            ' Both a Nothing list and an empty one are swapped for a fresh list. Callers pass a
            ' field ByRef, so the field itself now points at the new list, no longer the object
            ' given to Initialize.
            ExportedVariables = New List(Of TaskConfigData.ExportData)
        End If
    End Sub

    ''' <summary>
    ''' Standard mode shows only entries classed "*". Classe mode selects the first combo item and
    ''' shows entries of that class. For example, with combo items A and B, only entries whose
    ''' ClassArticle is "A" are listed.
    ''' </summary>
    Private Sub ShowListArticle(ByRef ExportedVariables As List(Of TaskConfigData.ExportData))

        lvItems.Items.Clear()

        If enTypeArticle = enmTypeClass.Standard Then
            swflFilterClasseArt.Visible = False
            swfcbFilterClassArticle.Visible = False
            stClassArticle = "*"
            If ExportedVariables IsNot Nothing Then
                ' An entry with any class other than exactly "*" stays hidden in Standard mode.
                Dim exportVarArticle As List(Of TaskConfigData.ExportData) = ExportedVariables.FindAll(Function(m1 As TaskConfigData.ExportData) m1.ClassArticle = stClassArticle)

                lvItems.Items.Clear()
                exportVarArticle.ForEach(AddressOf addArticleInList)
            End If
        Else
            swflFilterClasseArt.Visible = True
            swfcbFilterClassArticle.Visible = True
            ' Setting SelectedIndex can raise swfcbFilterClass_SelectedIndexChanged, which refills
            ' the view itself. If the combo is empty, stClassArticle keeps its previous value.
            If swfcbFilterClassArticle.Items.Count >= 1 Then
                swfcbFilterClassArticle.SelectedIndex = 0
                swfcbFilterClassArticle.Refresh()
                stClassArticle = swfcbFilterClassArticle.Text
            End If

            If ExportedVariables IsNot Nothing Then
                Dim exportVarArticle As List(Of TaskConfigData.ExportData) = ExportedVariables.FindAll(Function(m1 As TaskConfigData.ExportData) m1.ClassArticle = stClassArticle)

                ' The view is cleared again because the combo event above may already have filled
                ' it, and this prevents duplicate rows.
                lvItems.Items.Clear()
                exportVarArticle.ForEach(AddressOf addArticleInList)
            End If

            If swfcbFilterClassArticle.Items.Count >= 1 Then
                swfcbFilterClassArticle.SelectedIndex = 0
                swfcbFilterClassArticle.Refresh()
                stClassArticle = swfcbFilterClassArticle.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' This mirrors ShowListArticle for folders. The folder combo drives stClassFolder, which is
    ''' matched against each entry's ClassArticle, and the article combo is always hidden.
    ''' </summary>
    Private Sub ShowListFolder(ByRef ExportedVariables As List(Of TaskConfigData.ExportData))

        lvItems.Items.Clear()

        If enTypeFolder = enmTypeClass.Standard Then
            swflFilterClasseArt.Visible = False
            swfcbFilterClassArticle.Visible = False
            swfcbFilterClassFolder.Visible = False
            stClassFolder = "*"
            If ExportedVariables IsNot Nothing Then
                ' In Standard mode only folder entries classed "*" are shown.
                Dim exportVarArticle As List(Of TaskConfigData.ExportData) = ExportedVariables.FindAll(Function(m1 As TaskConfigData.ExportData) m1.ClassArticle = stClassFolder)

                lvItems.Items.Clear()
                exportVarArticle.ForEach(AddressOf addArticleInList)
            End If
        Else
            swflFilterClasseArt.Visible = True
            swfcbFilterClassFolder.Visible = True
            ' Choosing index 0 can fire swfcbFilterClassFolder_SelectedIndexChanged, which refills
            ' the view. The clear below prevents doubled rows.
            If swfcbFilterClassFolder.Items.Count >= 1 Then
                swfcbFilterClassFolder.SelectedIndex = 0
                swfcbFilterClassFolder.Refresh()
                stClassFolder = swfcbFilterClassFolder.Text
            End If

            If ExportedVariables IsNot Nothing Then
                Dim exportVarArticle As List(Of TaskConfigData.ExportData) = ExportedVariables.FindAll(Function(m1 As TaskConfigData.ExportData) m1.ClassArticle = stClassFolder)

                lvItems.Items.Clear()
                exportVarArticle.ForEach(AddressOf addArticleInList)
            End If

            If swfcbFilterClassFolder.Items.Count >= 1 Then
                swfcbFilterClassFolder.SelectedIndex = 0
                swfcbFilterClassFolder.Refresh()
                stClassFolder = swfcbFilterClassFolder.Text
            End If
        End If
    End Sub
    ''' <summary>
    ''' This selects index 1 in both combos, the second item of each. If a combo has fewer than two
    ''' items the assignment throws, the empty Catch swallows it, and nothing after that point runs.
    ''' </summary>
    Public Sub SelectFirstClass()
        Try
            swfcbFilterClassArticle.SelectedIndex = 1
            ' The folder combo's change handler refills the view with folder entries whatever the
            ' current category is. The explicit refill below therefore restores the rows of the
            ' current category.
            swfcbFilterClassFolder.SelectedIndex = 1

            stClassArticle = swfcbFilterClassArticle.Text
            stClassFolder = swfcbFilterClassFolder.Text

            ' Only Article and Folder are refilled here. A BOM category keeps whatever the combo
            ' events left in the view.
            If enTypeVar = enmTypeVar.Article Then
                Dim exportVarArticle As List(Of TaskConfigData.ExportData) = lstVariablesArticle.FindAll(Function(m1 As TaskConfigData.ExportData) m1.ClassArticle = stClassArticle)

                lvItems.Items.Clear()
                exportVarArticle.ForEach(AddressOf addArticleInList)
            ElseIf enTypeVar = enmTypeVar.Folder Then
                Dim exportVarArticle As List(Of TaskConfigData.ExportData) = lstVariablesFolder.FindAll(Function(m1 As TaskConfigData.ExportData) m1.ClassArticle = stClassFolder)
                lvItems.Items.Clear()
                exportVarArticle.ForEach(AddressOf addArticleInList)
            End If
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' The backing entry is built first and the row is added only after that succeeds, so the view
    ''' does not gain a row that has no entry. GetTypeVariable returns the variable name and fills
    ''' iType through its ByRef argument. The class tag comes from stClassFolder for Folder and from
    ''' stClassArticle for every other category.
    ''' </summary>
    Private Sub AddVar(ByVal v_lvItems As ListView, ByRef ListofVariables As List(Of TaskConfigData.ExportData), Optional ByVal otype As enmTypeVar = enmTypeVar.Article)
        Dim myexp(2) As String
        Dim iType As Integer
        Dim m_lvwRecord As System.Windows.Forms.ListViewItem
        Dim namevariable As String

        Try
            ' ERP field and vault variable are required. The file type may be empty.
            If txtERPField.Text = "" OrElse cbEpdmArticleVar.Text = "" Then
                Exit Sub
            End If

            myexp(0) = txtFileType.Text
            myexp(1) = txtERPField.Text
            myexp(2) = cbEpdmArticleVar.Text

            ' The row's columns follow myexp's order, matching the FileType, ERPField, EPDMVar
            ' layout read by every lookup.
            m_lvwRecord = New ListViewItem(myexp)



            'Save in configuration

            namevariable = _epdmStandard.mcPdm.GetTypeVariable(_riedmVault, myexp(2), iType)
            ' HeaderSW and PDF reach the Else branch, so they take stClassArticle. ShowVarInList
            ' sets that to "*" for HeaderSW.
            If otype = enmTypeVar.Folder Then
                ListofVariables.Add(New TaskConfigData.ExportData(myexp(0), myexp(1), myexp(2), iType, namevariable, stClassFolder))
            Else

                ListofVariables.Add(New TaskConfigData.ExportData(myexp(0), myexp(1), myexp(2), iType, namevariable, stClassArticle))
            End If
            v_lvItems.Items.Add(m_lvwRecord)


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only Folder passes its own category to AddVar, which is what makes it use the folder class.
    ''' Every other category is tagged with stClassArticle.
    ''' </summary>
    Private Sub btnAddItemVar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddItemVar.Click
        Select Case enTypeVar
            Case enmTypeVar.Article
                AddVar(lvItems, lstVariablesArticle)
            Case enmTypeVar.BOMHeader
                AddVar(lvItems, lstVariablesBOMHeader)
            Case enmTypeVar.BOMComponant
                AddVar(lvItems, lstVariablesBOMComponant)
            Case enmTypeVar.PDF
                AddVar(lvItems, lstVariablesPDF)
            Case enmTypeVar.Folder
                AddVar(lvItems, lstVariablesFolder, enmTypeVar.Folder)
            Case enmTypeVar.HeaderSW
                AddVar(lvItems, lstVariablesHeaderSW, enmTypeVar.HeaderSW)
            Case Else
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' The selected rows are copied into an array and placed on the clipboard. The array's type
    ''' name is the format string that PasteVar and CmsListViewMenu_Opening look for.
    ''' </summary>
    Private Sub CopyVar()
        ' An upper bound of Count - 1 gives a zero-length array when nothing is selected, so the
        ' clipboard then holds an empty array.
        Dim myv(lvItems.SelectedItems.Count - 1) As ListViewItem
        Dim fmt As DataFormats.Format

        Try
            fmt = DataFormats.GetFormat("System.Windows.Forms.ListViewItem[]")

            For i As Integer = 0 To lvItems.SelectedItems.Count - 1
                myv(i) = lvItems.SelectedItems(i)
            Next
            Dim dataObj As New DataObject(fmt.Name, myv)
            System.Windows.Forms.Clipboard.SetDataObject(myv)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Rows are read back from the clipboard, and each becomes a new backing entry and a new view
    ''' row. The list is passed ByVal but is a reference, so Add reaches the field's list.
    ''' </summary>
    Private Sub PasteVar(ByVal ExportedVariables As List(Of TaskConfigData.ExportData), Optional ByVal otype As enmTypeVar = enmTypeVar.Article)

        Try
            Dim myData As System.Windows.Forms.IDataObject = System.Windows.Forms.Clipboard.GetDataObject
            Dim myv() As ListViewItem = Nothing
            Dim fmt As DataFormats.Format
            If myData.GetDataPresent("System.Windows.Forms.ListViewItem[]") Then
                fmt = DataFormats.GetFormat("System.Windows.Forms.ListViewItem[]")
                ' If the clipboard lacks this format, myv stays Nothing and the method does
                ' nothing.
                myv = CType(myData.GetData(fmt.Name), ListViewItem())
            End If

            If Not myv Is Nothing Then
                For Each itwork As ListViewItem In myv
                    ' The item is cloned because a ListViewItem already owned by a ListView cannot
                    ' be added to another, and the copied rows may still sit in lvItems.
                    Dim myvWork As ListViewItem = CType(itwork.Clone, ListViewItem)
                    If itwork Is Nothing Then
                        Exit Sub
                    End If
                    If otype = enmTypeVar.PDF Then
                        ' Pasted PDF entries always get file type "*", the same value the locked
                        ' file type box gives added PDF entries.
                        myvWork.SubItems(0).Text = "*"
                    End If

                    Dim iType As Int32
                    Dim namevariable As String
                    ' The variable type is resolved again from the vault rather than taken from
                    ' the clipboard.
                    namevariable = _epdmStandard.mcPdm.GetTypeVariable(_riedmVault, myvWork.SubItems(2).Text, iType)

                    Dim newVariable As TaskConfigData.ExportData

                    ' The class tag comes from the current filter, not from the source row. Rows
                    ' copied under class A and pasted while class B is selected are therefore
                    ' stored as class B.
                    If otype = enmTypeVar.Folder Then
                        newVariable = New TaskConfigData.ExportData(myvWork.SubItems(0).Text, myvWork.SubItems(1).Text, myvWork.SubItems(2).Text, iType, namevariable, stClassFolder)
                    Else
                        newVariable = New TaskConfigData.ExportData(myvWork.SubItems(0).Text, myvWork.SubItems(1).Text, myvWork.SubItems(2).Text, iType, namevariable, stClassArticle)
                    End If
                    ExportedVariables.Add(newVariable)

                    lvItems.Items.Add(myvWork)
                    lvItems.Refresh()
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Selected rows are walked from last to first because removing a row shrinks SelectedItems,
    ''' and going downward keeps the remaining positions valid.
    ''' </summary>
    Private Sub RemovevarsFromList(ByVal lsvListView As System.Windows.Forms.ListView, ByRef r_tgVariables As List(Of TaskConfigData.ExportData), ByVal otype As enmTypeVar)
        For i As Int32 = lsvListView.SelectedItems.Count - 1 To 0 Step -1
            ' This view position is only a starting value; each branch below replaces it with the list index.
            Dim index As Int32 = -1
            index = lsvListView.SelectedItems(i).Index
            Dim litem As ListViewItem = lsvListView.SelectedItems(i)
            If otype = enmTypeVar.Folder Then
                ' Folder entries always hold stClassFolder, in both modes.
                index = r_tgVariables.FindIndex(Function(m1 As TaskConfigData.ExportData) m1.FileType = litem.Text AndAlso m1.ERPField = litem.SubItems(1).Text AndAlso m1.EPDMVar = litem.SubItems(2).Text AndAlso m1.ClassArticle = stClassFolder)
            Else
                ' The class term is added only for article-type lists in Classe mode. Other lists,
                ' and Standard mode, match on the three columns alone.
                If (otype = enmTypeVar.Article OrElse otype = enmTypeVar.BOMHeader OrElse otype = enmTypeVar.BOMComponant) AndAlso enTypeArticle = enmTypeClass.Classe Then
                    index = r_tgVariables.FindIndex(Function(m1 As TaskConfigData.ExportData) m1.FileType = litem.Text AndAlso m1.ERPField = litem.SubItems(1).Text AndAlso m1.EPDMVar = litem.SubItems(2).Text AndAlso m1.ClassArticle = stClassArticle)
                Else
                    ' FindIndex returns the first match, so when duplicate entries exist each
                    ' selected row removes exactly one of them.
                    index = r_tgVariables.FindIndex(Function(m1 As TaskConfigData.ExportData) m1.FileType = litem.Text AndAlso m1.ERPField = litem.SubItems(1).Text AndAlso m1.EPDMVar = litem.SubItems(2).Text)
                End If
            End If

            ' The row is removed from the view even when no backing entry matched.
            If index <> -1 Then
                r_tgVariables.RemoveAt(index)
            End If

            lsvListView.Items.Remove(lsvListView.SelectedItems(i))
            lsvListView.Refresh()
        Next
    End Sub

    ''' <summary>
    ''' This moves the first selected row up one place among entries of the current class. Entries
    ''' of other classes keep their list positions.
    ''' </summary>
    Private Sub MoveItemToUp(ByVal v_lvListe As Windows.Forms.ListView, ByVal v_tgVariables As List(Of TaskConfigData.ExportData), Optional ByVal otype As enmTypeVar = enmTypeVar.Article)
        Dim i As Int32
        Dim maxI As Int32 = -1
        Dim maxindice As Int32
        Try
            ' For every category except Folder, the class compared against is stClassArticle.
            Dim currentClass As String = stClassArticle
            If enTypeArticle = enmTypeClass.Classe Then

            End If

            If otype = enmTypeVar.Folder Then
                currentClass = stClassFolder
                If enTypeFolder = enmTypeClass.Classe Then
                End If
            End If


            maxI = -1
            i = -1
            ' With nothing selected the indexer throws, and the empty Catch turns the click into a
            ' no-op.
            Dim litem As ListViewItem = v_lvListe.SelectedItems(0)
            If litem Is Nothing Then
                Exit Sub
            End If

            Dim expVar As TaskConfigData.ExportData
            ' Only entries of the current class, which are the visible ones, are counted. i
            ' becomes the selected entry's list index, maxindice the index of the last same-class
            ' entry before it, and maxI stays -1 when there is none.
            For j As Int32 = 0 To v_tgVariables.Count - 1
                expVar = Nothing
                expVar = v_tgVariables.Item(j)
                If expVar.ClassArticle = currentClass Then
                    If expVar.FileType = litem.SubItems(0).Text AndAlso expVar.ERPField = litem.SubItems(1).Text AndAlso expVar.EPDMVar = litem.SubItems(2).Text Then
                        i = j
                        Exit For
                    Else
                        If maxI = -1 Then
                            maxI = 0
                        Else
                            maxI += 1
                        End If
                    End If

                    maxindice = j
                End If

            Next

            ' A maxI of -1 means the row is already first among its class, so nothing moves.
            If maxI = -1 Then
                Exit Sub
            End If

            ' maxindice is below i, so removing i does not shift it. For example, with list [A(x),
            ' B(y), C(x)] and C selected in class x, i is 2 and maxindice is 0, giving [C, A, B].
            expVar = v_tgVariables.Item(i)
            v_tgVariables.RemoveAt(i)
            v_tgVariables.Insert(maxindice, expVar)


            i = litem.Index
            v_lvListe.Items.Remove(litem)
            ' The view row moves up one place to match the list change, with the row index taken
            ' before removal.
            v_lvListe.Items.Insert(i - 1, litem)

            Me.Refresh()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' This moves the first selected row down past the next entry of the same class. Entries of
    ''' other classes keep their positions in the list.
    ''' </summary>
    Private Sub MoveItemToDown(ByVal v_lvListe As Windows.Forms.ListView, ByVal v_tgVariables As List(Of TaskConfigData.ExportData), Optional ByVal otype As enmTypeVar = enmTypeVar.Article)
        Dim i As Int32
        Dim maxI As Int32 = 0
        Dim expVar As TaskConfigData.ExportData
        Dim lsv As System.Windows.Forms.ListViewItem
        Dim find As Boolean = False
        Dim findVar As Boolean = False
        Dim currentClass As String = stClassArticle
        If enTypeArticle = enmTypeClass.Classe Then

        End If

        Try
            If otype = enmTypeVar.Folder Then
                currentClass = stClassFolder
                If enTypeFolder = enmTypeClass.Classe Then
                End If
            End If
            i = -1
            maxI = -1
            lsv = v_lvListe.SelectedItems(0)
            If lsv Is Nothing Then
                Exit Sub
            End If
            ' findVar lags find by one pass, so the loop stops at the first same-class entry after
            ' the selected one, leaving maxI at that entry's index.
            For k As Int32 = 0 To v_tgVariables.Count - 1
                expVar = Nothing
                expVar = v_tgVariables.Item(k)
                findVar = find
                If expVar.ClassArticle = currentClass Then
                    If expVar.FileType = lsv.SubItems(0).Text AndAlso expVar.ERPField = lsv.SubItems(1).Text AndAlso expVar.EPDMVar = lsv.SubItems(2).Text Then
                        i = k
                        find = True
                    End If
                    maxI = k
                    If findVar Then
                        Exit For
                    End If

                End If

            Next

            ' The last visible row cannot move down. That guard is based on the view position, not
            ' on the list scan.
            If lsv.Index < v_lvListe.Items.Count - 1 Then
                expVar = v_tgVariables.Item(i)
                v_tgVariables.RemoveAt(i)
                ' i is below maxI, so removing i shifts the successor down by one, and inserting
                ' at maxI lands just after it. For example, [A(x), B(y), C(x)] with A selected
                ' gives i 0 and maxI 2, producing [B, C, A].
                v_tgVariables.Insert(maxI, expVar)

                i = lsv.Index
                v_lvListe.Items.Remove(lsv)
                v_lvListe.Items.Insert(i + 1, lsv)
                Me.Refresh()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Folder passes its own category so the move compares against stClassFolder. All the others
    ''' use stClassArticle.
    ''' </summary>
    Private Sub btnUpItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpItem.Click
        Select Case enTypeVar
            Case enmTypeVar.Article
                MoveItemToUp(lvItems, lstVariablesArticle)

            Case enmTypeVar.BOMComponant
                MoveItemToUp(lvItems, lstVariablesBOMComponant)

            Case enmTypeVar.BOMHeader
                MoveItemToUp(lvItems, lstVariablesBOMHeader)

            Case enmTypeVar.PDF
                MoveItemToUp(lvItems, lstVariablesPDF)

            Case enmTypeVar.Folder
                MoveItemToUp(lvItems, lstVariablesFolder, enmTypeVar.Folder)

            Case enmTypeVar.HeaderSW
                MoveItemToUp(lvItems, lstVariablesHeaderSW, enmTypeVar.HeaderSW)
        End Select
        Me.Refresh()
    End Sub

    Private Sub BtnDownItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDownItem.Click
        Select Case enTypeVar
            Case enmTypeVar.Article
                MoveItemToDown(lvItems, lstVariablesArticle)

            Case enmTypeVar.BOMComponant
                MoveItemToDown(lvItems, lstVariablesBOMComponant)

            Case enmTypeVar.BOMHeader
                MoveItemToDown(lvItems, lstVariablesBOMHeader)

            Case enmTypeVar.PDF
                MoveItemToDown(lvItems, lstVariablesPDF)

            Case enmTypeVar.Folder
                MoveItemToDown(lvItems, lstVariablesFolder, enmTypeVar.Folder)

            Case enmTypeVar.HeaderSW
                MoveItemToDown(lvItems, lstVariablesHeaderSW, enmTypeVar.HeaderSW)

        End Select
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' This mirrors the Delete key in lvItems_KeyDown, removing the selected rows from the current
    ''' category's list.
    ''' </summary>
    Private Sub tsmiRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiRemove.Click
        Select Case enTypeVar
            Case enmTypeVar.Article
                RemovevarsFromList(lvItems, lstVariablesArticle, enmTypeVar.Article)
            Case enmTypeVar.BOMComponant
                RemovevarsFromList(lvItems, lstVariablesBOMComponant, enmTypeVar.BOMComponant)
            Case enmTypeVar.BOMHeader
                RemovevarsFromList(lvItems, lstVariablesBOMHeader, enmTypeVar.BOMHeader)
            Case enmTypeVar.PDF
                RemovevarsFromList(lvItems, lstVariablesPDF, enmTypeVar.PDF)
            Case enmTypeVar.Folder
                RemovevarsFromList(lvItems, lstVariablesFolder, enmTypeVar.Folder)
            Case enmTypeVar.HeaderSW
                RemovevarsFromList(lvItems, lstVariablesHeaderSW, enmTypeVar.HeaderSW)
            Case Else
                'No action
        End Select
        Me.Refresh()
    End Sub

    Private Sub CopierToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopierToolStripMenuItem.Click
        CopyVar()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' PDF is flagged so pasted PDF entries get file type "*". Folder is flagged so they take the
    ''' folder class.
    ''' </summary>
    Private Sub CollerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CollerToolStripMenuItem.Click

        Select Case enTypeVar
            Case enmTypeVar.Article
                PasteVar(lstVariablesArticle)
            Case enmTypeVar.BOMComponant
                PasteVar(lstVariablesBOMComponant)
            Case enmTypeVar.BOMHeader
                PasteVar(lstVariablesBOMHeader)
            Case enmTypeVar.PDF
                PasteVar(lstVariablesPDF, enmTypeVar.PDF)
            Case enmTypeVar.Folder
                PasteVar(lstVariablesFolder, enmTypeVar.Folder)
            Case enmTypeVar.HeaderSW
                PasteVar(lstVariablesHeaderSW, enmTypeVar.HeaderSW)
            Case Else
                'No action
        End Select
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The selected row is loaded into the edit fields without changing the row. btnApply_Click
    ''' later uses the row's unchanged texts as the key to find the entry.
    ''' </summary>
    Private Sub tsmiModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiModify.Click
        If lvItems.SelectedItems.Count = 1 Then
            Dim litem As ListViewItem
            litem = lvItems.SelectedItems(0)
            txtFileType.Text = litem.SubItems(0).Text
            txtERPField.Text = litem.SubItems(1).Text
            cbEpdmArticleVar.Text = litem.SubItems(2).Text
            btnApply.Enabled = True
        End If
        Me.Refresh()
    End Sub

    Private Sub CmsListViewMenu_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs) Handles CmsListViewMenu.Closed
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The menu is enabled only when it has something to act on. Paste depends on the clipboard
    ''' holding the array format that CopyVar writes.
    ''' </summary>
    Private Sub CmsListViewMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CmsListViewMenu.Opening
        If lvItems.SelectedItems.Count = 0 Then
            CopierToolStripMenuItem.Enabled = False
            tsmiModify.Enabled = False
            tsmiRemove.Enabled = False
        ElseIf lvItems.SelectedItems.Count = 1 Then

            CopierToolStripMenuItem.Enabled = True
            tsmiModify.Enabled = True
            tsmiRemove.Enabled = True
        ElseIf lvItems.SelectedItems.Count > 1 Then
            CopierToolStripMenuItem.Enabled = True
            tsmiModify.Enabled = True
            tsmiRemove.Enabled = True
        End If

        If System.Windows.Forms.Clipboard.GetDataObject.GetDataPresent("System.Windows.Forms.ListViewItem[]") Then
            CollerToolStripMenuItem.Enabled = True
        Else
            CollerToolStripMenuItem.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' This finds the backing entry using the row's old texts plus the category's class key, then
    ''' writes the edited values into that entry in place. Only after that are the row and the edit
    ''' fields updated.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Try
            ' Select gives the list view focus. The edit applies only when exactly one row is
            ' selected.
            lvItems.Select()
            If lvItems.SelectedItems.Count = 1 Then
                Dim litem As ListViewItem
                litem = lvItems.SelectedItems(0)
                Select Case enTypeVar
                    Case enmTypeVar.Article
                        Dim rExpVariable As TaskConfigData.ExportData
                        rExpVariable = lstVariablesArticle.Find(Function(m1 As TaskConfigData.ExportData) m1.ClassArticle = stClassArticle AndAlso m1.FileType = litem.SubItems(0).Text AndAlso m1.ERPField = litem.SubItems(1).Text AndAlso m1.EPDMVar = litem.SubItems(2).Text)
                        rExpVariable.FileType = txtFileType.Text
                        rExpVariable.ERPField = txtERPField.Text
                        rExpVariable.EPDMVar = cbEpdmArticleVar.Text
                    Case enmTypeVar.BOMComponant
                        Dim rExpVariable As TaskConfigData.ExportData
                        rExpVariable = lstVariablesBOMComponant.Find(Function(m1 As TaskConfigData.ExportData) m1.ClassArticle = stClassArticle AndAlso m1.FileType = litem.SubItems(0).Text AndAlso m1.ERPField = litem.SubItems(1).Text AndAlso m1.EPDMVar = litem.SubItems(2).Text)
                        rExpVariable.FileType = txtFileType.Text
                        rExpVariable.ERPField = txtERPField.Text
                        rExpVariable.EPDMVar = cbEpdmArticleVar.Text
                    Case enmTypeVar.BOMHeader
                        Dim rExpVariable As TaskConfigData.ExportData
                        rExpVariable = lstVariablesBOMHeader.Find(Function(m1 As TaskConfigData.ExportData) m1.ClassArticle = stClassArticle AndAlso m1.FileType = litem.SubItems(0).Text AndAlso m1.ERPField = litem.SubItems(1).Text AndAlso m1.EPDMVar = litem.SubItems(2).Text)
                        rExpVariable.FileType = txtFileType.Text
                        rExpVariable.ERPField = txtERPField.Text
                        rExpVariable.EPDMVar = cbEpdmArticleVar.Text
                    Case enmTypeVar.PDF
                        Dim rExpVariable As TaskConfigData.ExportData
                        ' PDF lookups ignore class and match on the three columns only.
                        rExpVariable = lstVariablesPDF.Find(Function(m1 As TaskConfigData.ExportData) m1.FileType = litem.SubItems(0).Text AndAlso m1.ERPField = litem.SubItems(1).Text AndAlso m1.EPDMVar = litem.SubItems(2).Text)
                        rExpVariable.FileType = txtFileType.Text
                        rExpVariable.ERPField = txtERPField.Text
                        rExpVariable.EPDMVar = cbEpdmArticleVar.Text
                    Case enmTypeVar.Folder
                        Dim rExpVariable As TaskConfigData.ExportData
                        rExpVariable = lstVariablesFolder.Find(Function(m1 As TaskConfigData.ExportData) m1.ClassArticle = stClassFolder AndAlso m1.FileType = litem.SubItems(0).Text AndAlso m1.ERPField = litem.SubItems(1).Text AndAlso m1.EPDMVar = litem.SubItems(2).Text)
                        rExpVariable.FileType = txtFileType.Text
                        rExpVariable.ERPField = txtERPField.Text
                        rExpVariable.EPDMVar = cbEpdmArticleVar.Text
                    Case enmTypeVar.HeaderSW
                        Dim rExpVariable As TaskConfigData.ExportData
                        ' HeaderSW entries are matched with class "*", the tag ShowVarInList
                        ' forces before any add or paste.
                        rExpVariable = lstVariablesHeaderSW.Find(Function(m1 As TaskConfigData.ExportData) m1.ClassArticle = "*" AndAlso m1.FileType = litem.SubItems(0).Text AndAlso m1.ERPField = litem.SubItems(1).Text AndAlso m1.EPDMVar = litem.SubItems(2).Text)
                        rExpVariable.FileType = txtFileType.Text
                        rExpVariable.ERPField = txtERPField.Text
                        rExpVariable.EPDMVar = cbEpdmArticleVar.Text
                    Case Else
                        Exit Sub
                End Select


                ' The row is rewritten last. If Find returned Nothing, the assignment above throws
                ' first, and the row and edit fields stay as they were.
                litem.SubItems(0).Text = txtFileType.Text
                litem.SubItems(1).Text = txtERPField.Text
                litem.SubItems(2).Text = cbEpdmArticleVar.Text
                btnApply.Enabled = False
                txtFileType.Text = ""
                txtERPField.Text = ""
                cbEpdmArticleVar.Text = ""
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' This performs the same lookup and write as btnApply_Click with the list passed in. Only
    ''' Article adds the class term. The enTypeVar parameter hides the field of the same name within
    ''' this method.
    ''' </summary>
    Private Sub ApplyModifyVar(ByVal ExportedVariables As List(Of TaskConfigData.ExportData), ByVal enTypeVar As enmTypeVar)

        Dim litem As ListViewItem
        litem = lvItems.SelectedItems(0)
        Dim rExpVariable As TaskConfigData.ExportData
        Select Case enTypeVar
            Case enmTypeVar.Article
                rExpVariable = ExportedVariables.Find(Function(m1 As TaskConfigData.ExportData) m1.ClassArticle = stClassArticle AndAlso m1.FileType = litem.SubItems(0).Text AndAlso m1.ERPField = litem.SubItems(1).Text AndAlso m1.EPDMVar = litem.SubItems(2).Text)
            Case Else
                rExpVariable = ExportedVariables.Find(Function(m1 As TaskConfigData.ExportData) m1.FileType = litem.SubItems(0).Text AndAlso m1.ERPField = litem.SubItems(1).Text AndAlso m1.EPDMVar = litem.SubItems(2).Text)
        End Select

        rExpVariable.FileType = txtFileType.Text
        rExpVariable.ERPField = txtERPField.Text
        rExpVariable.EPDMVar = cbEpdmArticleVar.Text


        litem.SubItems(0).Text = txtFileType.Text
        litem.SubItems(1).Text = txtERPField.Text
        litem.SubItems(2).Text = cbEpdmArticleVar.Text
        btnApply.Enabled = False
        txtFileType.Text = ""
        txtERPField.Text = ""
        cbEpdmArticleVar.Text = ""
    End Sub

    ''' <summary>
    ''' This is the category last passed to ShowVarInList, and every add, move, remove, paste and
    ''' apply handler switches on it. Its default is Article, value 0.
    ''' </summary>
    Private enTypeVar As enmTypeVar
    ''' <summary>
    ''' This defaults to Standard, value 0, until TypeArticle is set.
    ''' </summary>
    Private enTypeArticle As enmTypeClass
    Private enTypeFolder As enmTypeClass
    Private _epdmStandard As ePDMGatewayStandard2014.Standard


    ''' <summary>
    ''' The controls exist once InitializeComponent returns, but Initialize must still supply the
    ''' lists, vault and helper before any handler runs.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()



    End Sub

    ''' <summary>
    ''' This acts only for Article and the BOM categories, updating stClassArticle and reshowing the
    ''' entries of the new class. It also runs when ShowListArticle or SelectFirstClass change the
    ''' index from code.
    ''' </summary>
    Private Sub swfcbFilterClass_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles swfcbFilterClassArticle.SelectedIndexChanged
        Dim lstExportedVar As List(Of TaskConfigData.ExportData)
        Select Case enTypeVar
            Case enmTypeVar.Article
                lstExportedVar = lstVariablesArticle
            Case enmTypeVar.BOMHeader
                lstExportedVar = lstVariablesBOMHeader
            Case enmTypeVar.BOMComponant
                lstExportedVar = lstVariablesBOMComponant
            Case Else
                Exit Sub
        End Select

        stClassArticle = swfcbFilterClassArticle.Text
        Dim exportVarArticle As List(Of TaskConfigData.ExportData) = lstExportedVar.FindAll(Function(m1 As TaskConfigData.ExportData) m1.ClassArticle = stClassArticle)


        lvItems.Items.Clear()
        exportVarArticle.ForEach(AddressOf addArticleInList)

        lvItems.Select()
    End Sub

    ''' <summary>
    ''' Unlike the article combo handler, this one does not check the category, so any change of
    ''' folder combo index fills the view with folder entries.
    ''' </summary>
    Private Sub swfcbFilterClassFolder_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles swfcbFilterClassFolder.SelectedIndexChanged
        stClassFolder = swfcbFilterClassFolder.Text
        Dim exportVarArticle As List(Of TaskConfigData.ExportData) = lstVariablesFolder.FindAll(Function(m1 As TaskConfigData.ExportData) m1.ClassArticle = stClassFolder)

        lvItems.Items.Clear()
        exportVarArticle.ForEach(AddressOf addArticleInList)

        lvItems.Select()
    End Sub

    ''' <summary>
    ''' This is the ForEach callback that adds one row per entry. Its column order matches the
    ''' SubItems(0..2) reads used for lookups.
    ''' </summary>
    Private Sub addArticleInList(ByVal stInfo As TaskConfigData.ExportData)
        If stInfo Is Nothing Then Exit Sub

        Dim lvwItem As ListViewItem = lvItems.Items.Add(stInfo.FileType)
        lvwItem.SubItems.Add(stInfo.ERPField)
        lvwItem.SubItems.Add(stInfo.EPDMVar)
    End Sub

    ''' <summary>
    ''' These keys mirror the context menu: Delete removes the selected rows, Ctrl+C copies, Ctrl+V
    ''' pastes into the current category, and Ctrl+A selects every row.
    ''' </summary>
    Private Sub lvItems_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvItems.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                Select Case enTypeVar
                    Case enmTypeVar.Article
                        RemovevarsFromList(lvItems, lstVariablesArticle, enmTypeVar.Article)
                    Case enmTypeVar.BOMComponant
                        RemovevarsFromList(lvItems, lstVariablesBOMComponant, enmTypeVar.BOMComponant)
                    Case enmTypeVar.BOMHeader
                        RemovevarsFromList(lvItems, lstVariablesBOMHeader, enmTypeVar.BOMHeader)
                    Case enmTypeVar.PDF
                        RemovevarsFromList(lvItems, lstVariablesPDF, enmTypeVar.PDF)
                    Case enmTypeVar.Folder
                        RemovevarsFromList(lvItems, lstVariablesFolder, enmTypeVar.Folder)
                    Case enmTypeVar.HeaderSW
                        RemovevarsFromList(lvItems, lstVariablesHeaderSW, enmTypeVar.HeaderSW)
                    Case Else
                        'No action
                End Select

            Case Keys.C
                If e.Control Then
                    CopyVar()
                End If
            Case Keys.V
                If e.Control Then
                    Select Case enTypeVar
                        Case enmTypeVar.Article
                            PasteVar(lstVariablesArticle)
                        Case enmTypeVar.BOMComponant
                            PasteVar(lstVariablesBOMComponant)
                        Case enmTypeVar.BOMHeader
                            PasteVar(lstVariablesBOMHeader)
                        Case enmTypeVar.PDF
                            PasteVar(lstVariablesPDF, enmTypeVar.PDF)
                        Case enmTypeVar.Folder
                            PasteVar(lstVariablesFolder, enmTypeVar.Folder)
                        Case enmTypeVar.HeaderSW
                            PasteVar(lstVariablesHeaderSW, enmTypeVar.HeaderSW)
                        Case Else
                            'No action
                    End Select
                End If
            Case Keys.A
                If e.Control Then
                    For Each item As ListViewItem In lvItems.Items
                        item.Selected = True
                    Next
                End If
        End Select
    End Sub
    Private Sub lvItems_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvItems.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Both combos share this handler, so the class label is shown while either combo is visible
    ''' and hidden only when both are hidden.
    ''' </summary>
    Private Sub swfcbFilterClass_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles swfcbFilterClassArticle.VisibleChanged, swfcbFilterClassFolder.VisibleChanged
        If swfcbFilterClassArticle.Visible = False AndAlso swfcbFilterClassFolder.Visible = False Then
            swflFilterClasseArt.Visible = False
        Else
            swflFilterClasseArt.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The first marker found decides which translated hint is shown, so the order of the tests
    ''' matters. For example, text containing both "|D#" and "|S#" gets msg012. Text with none of
    ''' the markers clears the hint.
    ''' </summary>
    Private Sub cbEpdmArticleVar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbEpdmArticleVar.TextChanged
        If cbEpdmArticleVar.Text.Contains("|I#pdmweid|") Then
            swflComment.Text = _epdmStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg007", "", "", "", "", "", "")
            Return

        ElseIf cbEpdmArticleVar.Text.Contains("|I#Version|") Then
            swflComment.Text = _epdmStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg008", "", "", "", "", "", "")
            Return
        ElseIf cbEpdmArticleVar.Text.Contains("|I#State|") Then
            swflComment.Text = _epdmStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg009", "", "", "", "", "", "")
            Return
        ElseIf cbEpdmArticleVar.Text.Contains("|I#RevisionState|") Then
            swflComment.Text = _epdmStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg010", "", "", "", "", "", "")
            Return
        ElseIf cbEpdmArticleVar.Text.Contains("RefCount") Then
            swflComment.Text = _epdmStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg011", "", "", "", "", "", "")
            Return
        ElseIf cbEpdmArticleVar.Text.Contains("|D#") Then
            swflComment.Text = _epdmStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg012", "", "", "", "", "", "")
            Return
        ElseIf cbEpdmArticleVar.Text.Contains("|S#") Then
            swflComment.Text = _epdmStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg013", "", "", "", "", "", "")
            Return
        ElseIf cbEpdmArticleVar.Text.Contains("|String#") Then
            swflComment.Text = _epdmStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg014", "", "", "", "", "", "")
            Return
        ElseIf cbEpdmArticleVar.Text.Contains("|H#") Then
            swflComment.Text = _epdmStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg017", "", "", "", "", "", "")
            Return
        ElseIf cbEpdmArticleVar.Text.Contains("|I#Level|") Then
            swflComment.Text = _epdmStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg018", "", "", "", "", "", "")
            Return
        End If


        swflComment.Text = ""
    End Sub

    Private Sub UserPanel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles VarMgrUserPanel1.Paint

    End Sub

    ''' <summary>
    ''' This opens the add-variable dialog prefilled with the current text. On OK, a value that
    ''' contains "|" is used unchanged, while any other value is wrapped, so "Desc" becomes
    ''' "|String#Desc|" and then gets the "|String#" hint.
    ''' </summary>
    Private Sub swfbAddField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfbAddField.Click
        Dim _ufAddVar = New ufAddVar


        _ufAddVar.ucfVarInfo.loadData(_riedmVault, _epdmStandard, False)
        _ufAddVar.ucfVarInfo.TextValue = cbEpdmArticleVar.Text

        If _ufAddVar.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If _ufAddVar.ucfVarInfo.TextValue.Contains("|") Then
                cbEpdmArticleVar.Text = _ufAddVar.ucfVarInfo.TextValue
            Else
                cbEpdmArticleVar.Text = "|String#" + _ufAddVar.ucfVarInfo.TextValue + "|"
            End If
        End If
        ' A form shown with ShowDialog is not disposed on close, so it is disposed explicitly
        ' here.
        _ufAddVar.Dispose()

    End Sub
End Class
