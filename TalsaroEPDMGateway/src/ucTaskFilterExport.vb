''' <summary>
''' Lets the user edit, for one vault task, the list of export conditions kept in the task
''' configuration; the conditions show as rows in lvItems and are mirrored entry for entry in
''' ExportedVariables. LoadData disables the control and starts a background worker whose handler
''' fills the variable-name and article-type choices from the vault, loads the stored conditions or
''' seeds four defaults, and uses the licence type and configuration to decide whether the control
''' stays enabled. The add, modify, remove, paste and move handlers change a row and its list entry
''' together, so row index i and list index i describe the same condition. StoreData later copies
''' ExportedVariables and the header option into the configuration, serializes it and writes the
''' text to the task properties. It flags the command as cancelled when the properties object is
''' missing, serialization fails or an error is logged.
''' </summary>
Public Class ucTaskFilterExport
    ' Variables
    Private rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData)

    ''' <summary>
    ''' Vault used to enumerate variables in DoWork and passed to GetTypeVariable whenever a
    ''' condition entry is built.
    ''' </summary>
    Private _riedmVault As Global.EPDM.Interop.epdm.IEdmVault11
    Private _ValidatedFont As Font
    Private _DefautFont As Font

    ''' <summary>
    ''' Condition entries kept in the same order as the rows of lvItems; after DoWork it is either
    ''' the configuration's own list or a separate new list when the configuration held none.
    ''' </summary>
    Public ExportedVariables As List(Of TaskConfigData.ExportData)
    Dim ePDMGStandard As ePDMGatewayStandard2014.Standard
#Region "Constructeur"
    ''' <summary>
    ''' 17/07/2020 - Ajout des traductions
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le Concepteur Windows Form
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    ''' <summary>
    ''' The configuration manager is taken ByRef but only its reference is kept, so later
    ''' reassigning the caller's variable is not seen here.
    ''' </summary>
    Public Sub New(ByVal v_riedmVault As Global.EPDM.Interop.epdm.IEdmVault11, _
                   ByRef r_rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), _
                   ByVal _ePDMGStandard As ePDMGatewayStandard2014.Standard)
        '// Cet appel est requis par la conception.
        InitializeComponent()

        '// Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        _riedmVault = v_riedmVault
        rtcmTaskConfigMng = r_rtcmTaskConfigMng
        ePDMGStandard = _ePDMGStandard
    End Sub
#End Region

#Region "Interface"

    ''' <summary>
    ''' Chargement des données à afficher à l'utilisateur
    ''' </summary>
    ''' <param name="r_edmCmd"></param>
    ''' <remarks>17/07/2020 - Ajout des traductions</remarks>
    Public Sub LoadData(ByVal r_edmCmd As Global.EPDM.Interop.epdm.EdmCmd)
        Try
            ' Disabling first keeps the user out of the editors until DoWork decides the final
            ' state, and it raises ucTaskFilterExport_EnabledChanged, which clears the filter box;
            ' calling LoadData while the worker is still busy makes RunWorkerAsync throw, which is
            ' logged below.
            Me.Enabled = False
            LoadDataBackground()
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in LoadData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Sauvegarde des données en cours
    ''' </summary>
    ''' <param name="r_edmCmd"></param>
    ''' <remarks>17/07/2020 - Ajout des traductions</remarks>
    Public Sub StoreData(ByVal r_edmCmd As Global.EPDM.Interop.epdm.EdmCmd)

        Dim iedtp As Global.EPDM.Interop.epdm.IEdmTaskProperties
        Dim stResult As String = ""
        Try
            ' While the load is still running nothing is saved and mbCancel is left unchanged; the
            ' worker has WorkerSupportsCancellation set, so CancelAsync does not throw.
            If BackgroundWorker1.IsBusy Then BackgroundWorker1.CancelAsync() : Exit Sub


            iedtp = r_edmCmd.mpoExtra

            If Not iedtp Is Nothing AndAlso Not rtcmTaskConfigMng Is Nothing Then
                Try
                    rtcmTaskConfigMng.Configuration.blNoUsedFilterBOMHeader = swfcbNoUsedHeader.Checked
                    ' A new list is assigned before copying because ExportedVariables may be the
                    ' very list held in ListExportConditions, and clearing that list in place
                    ' would empty both. If ExportedVariables is Nothing, AddRange throws, the
                    ' inner Catch logs it and the command is flagged as cancelled at the end.
                    rtcmTaskConfigMng.Configuration.ListExportConditions = New List(Of TaskConfigData.ExportData)
                    rtcmTaskConfigMng.Configuration.ListExportConditions.AddRange(ExportedVariables)

                    iedtp = r_edmCmd.mpoExtra
                    If Not iedtp Is Nothing AndAlso Not rtcmTaskConfigMng Is Nothing Then
                        ' SaveConfigurationToConfigString fills stResult; on failure control falls
                        ' through to the cancel flag, while success with an empty string writes
                        ' nothing yet still returns before the flag.
                        If rtcmTaskConfigMng.SaveConfigurationToConfigString(stResult) Then
                            If Not stResult = "" Then
                                ' The same serialized text is stored under two keys: one built
                                ' from the task name, so a task named Export gives "Set-Export",
                                ' and one fixed key.
                                iedtp.SetValEx("Set-" + iedtp.TaskName, stResult)
                                iedtp.SetValEx("ePDMGateway-Settings", stResult)
                            End If
                            Exit Sub
                        End If
                    End If
                Catch ex As Exception
                    ePDMGStandard.myCAD_WriteInLog("Error in StoreData", False)
                    ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
                End Try
            End If

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in StoreData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
        ' Reached when mpoExtra or the manager is Nothing, when serialization fails, or after any
        ' logged exception; only the busy check and the successful save return before this.
        r_edmCmd.mbCancel = True
    End Sub
#End Region
#Region "Private function"
    ''' <summary>
    ''' Retourne un controle enfant (de 1er niveau!) d'un tableau de controle
    ''' </summary>
    ''' <param name="stName"></param>
    ''' <param name="oControls"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetControlByName(ByRef stName As String, ByRef oControls As List(Of Control)) As Control
        ' Linear scan of a flat list such as GetControls builds, returning the first control whose
        ' Name matches; nested children are not searched, and Nothing comes back when no name
        ' matches.
        For Each oControl As Control In oControls
            If oControl.Name = stName Then Return oControl
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Renvoi le texte d'un controle enfant (de 1er niveau!) d'un tableau de controle 
    ''' </summary>
    ''' <param name="stName"></param>
    ''' <param name="oControls"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetControlTextByName(ByRef stName As String, ByRef oControls As List(Of Control)) As String
        ' Same first-match scan as GetControlByName but returns the Text, with an empty string for
        ' no match, so a missing control and a blank one look alike.
        For Each oControl As Control In oControls
            If oControl.Name = stName Then Return oControl.Text
        Next
        Return ""
    End Function

#End Region

    Private Sub cbxUseExportFilter_CheckedChanged(sender As Object, e As EventArgs) Handles cbxUseExportFilter.CheckedChanged
        ' Writes into the configuration on every change, including changes made by code: DoWork
        ' restoring the box and ucTaskFilterExport_EnabledChanged clearing it both pass through
        ' here.
        rtcmTaskConfigMng.Configuration.UseExportFilter = cbxUseExportFilter.Checked
        swfpFilter.Enabled = cbxUseExportFilter.Checked
    End Sub

    Public Function GetControls(ByVal oParents() As Control) As List(Of Control)
        ' Collects only the direct children of each parent, in parent order then child order, into
        ' the list the two name lookups scan; an empty array gives an empty list.
        Dim oControls As New List(Of Control)
        For Each oParent As Control In oParents
            For Each oControl As Control In oParent.Controls
                oControls.Add(oControl)
            Next
        Next
        Return oControls
    End Function


    ''' <summary>
    ''' 15/07/2020 - Modification des variables mise à zéro
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub swfbModify_Click(sender As Object, e As EventArgs) Handles swfbModify.Click
        Try
            ' Select gives lvItems the focus; the edit only proceeds with exactly one selected
            ' row, which receives the editor contents.
            lvItems.Select()
            If lvItems.SelectedItems.Count = 1 Then
                Dim lvItemModifie As ListViewItem = lvItems.SelectedItems(0)
                Dim lvItemIndex As Integer = lvItems.SelectedItems(0).Index
                lvItemModifie.SubItems(0).Text = txtFileType.Text
                ' Column 1 holds the condition as name, "|=|", value; TYPE_EXPORT and ARTICLE_OUI
                ' give "TYPE_EXPORT|=|ARTICLE_OUI", the form tsmiModify_Click splits apart again.
                lvItemModifie.SubItems(1).Text = swftbPropertyName.Text & "|=|" & swftbPropertyValue.Text
                lvItemModifie.SubItems(2).Text = swftbPropertyType.Text
                Dim VarType As Integer = 0
                Dim itemTypeNameVar As String = ePDMGStandard.mcPdm.GetTypeVariable(_riedmVault, swftbPropertyType.Text, VarType)
                'Ajout du SubItems pour la valeur par défaut lors d'une condition Articles
                Dim ListOneItemVariable As New TaskConfigData.ExportData(txtFileType.Text, lvItemModifie.SubItems(1).Text, swftbPropertyType.Text, VarType, itemTypeNameVar, "")
                ' Replacing at the row's own index keeps ExportedVariables aligned with lvItems;
                ' it relies on both holding the conditions in the same order.
                ExportedVariables.RemoveAt(lvItemIndex)
                ExportedVariables.Insert(lvItemIndex, ListOneItemVariable)
                swfbModify.Enabled = False
                ' Clearing the editors and disabling swfbModify means another edit needs
                ' tsmiModify_Click to load a row first.
                txtFileType.Text = ""
                swftbPropertyValue.Text = ""
                swftbPropertyName.Text = ""
                swftbPropertyType.SelectedIndex = -1
                swfbModify.Enabled = False
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in swfbModify_Click", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

    End Sub

    ''' <summary>
    ''' 15/07/2020 - Modification des variables mise à zéro
    ''' </summary>
    ''' <param name="v_lvItems"></param>
    ''' <param name="ListofVariables"></param>
    ''' <remarks></remarks>
    Private Sub AddVar(ByVal v_lvItems As ListView, _
                       ByRef ListofVariables As List(Of TaskConfigData.ExportData))
        Dim oItems(2) As String
        Try
            ' Name and type are required; the value may be blank, which yields a condition such as
            ' "TYPE_EXPORT|=|".
            If swftbPropertyName.Text <> "" AndAlso swftbPropertyType.Text <> "" Then
                    oItems(0) = txtFileType.Text
                    oItems(1) = swftbPropertyName.Text & "|=|" & swftbPropertyValue.Text
                    oItems(2) = swftbPropertyType.Text
                    Dim newitm As New ListViewItem(oItems)
                    ' The row is appended to the ListView and the entry to the end of
                    ' ListofVariables, so both grow at the same index.
                    v_lvItems.Items.Add(newitm)
                Dim VarType As Integer = 0
                Dim itemTypeNameVar As String = ePDMGStandard.mcPdm.GetTypeVariable(_riedmVault, oItems(2), VarType)
                ' The move methods later find this entry by comparing its FileType, ERPField and
                ' EPDMVar with the row's three columns.
                ListofVariables.Add(New TaskConfigData.ExportData(oItems(0), oItems(1), oItems(2), VarType, itemTypeNameVar, ""))
            End If

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in AddVar", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub


    Private Sub btnAddItemVar_Click(sender As Object, e As EventArgs) Handles btnAddItemVar.Click
        'Si Varible propre à l'article
        AddVar(Me.lvItems, ExportedVariables)
    End Sub

    Private Sub RemovevarsFromList(ByVal v_lvListe As ListView, _
                                   ByRef r_tgVariables As List(Of TaskConfigData.ExportData))
        Try

            Dim indexitem As Integer = -1
            Dim itemToRemove As ListViewItem

            ' Walks the selection from last to first so each removal leaves the indices still to
            ' be visited unchanged: with rows 1 and 3 selected, 3 goes first, then 1, whereas
            ' ascending order would shift row 3 to index 2 once row 1 is gone.
            For varCount As Integer = v_lvListe.SelectedItems.Count - 1 To 0 Step -1
                indexitem = -1
                indexitem = v_lvListe.SelectedItems(varCount).Index
                itemToRemove = v_lvListe.SelectedItems(varCount)
                ' A row still in the ListView has an index of 0 or more, so the entry at that
                ' index is removed together with the row.
                If indexitem <> -1 Then
                    r_tgVariables.RemoveAt(indexitem)
                End If
                v_lvListe.Items.Remove(v_lvListe.SelectedItems(varCount))
                v_lvListe.Refresh()
            Next
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in RemovevarsFromList", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)

        End Try
    End Sub

    Private Sub tsmiRemove_Click(sender As Object, e As EventArgs) Handles tsmiRemove.Click
        RemovevarsFromList(lvItems, ExportedVariables)
    End Sub

    Private Sub CopierToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopierToolStripMenuItem.Click
        'récupérer les éléments sélectionnés de l' ListView 
        Dim Items(lvItems.SelectedItems.Count - 1) As ListViewItem
        ' With no selection the array bound is -1, giving an empty array that still goes to the
        ' clipboard.
        Try
            'créer un format de données personnalisé 
            Dim format = DataFormats.GetFormat("System.Windows.Forms.ListViewItem[]")
            'copier la collection dans l' objet DataObject 
            For indexSelection As Integer = 0 To lvItems.SelectedItems.Count - 1 Step 1
                ' Rows are placed in the array as they are; the array is handed to the clipboard
                ' directly, and the paste handler looks for it under the format name
                ' System.Windows.Forms.ListViewItem[].
                Items(indexSelection) = lvItems.SelectedItems(indexSelection)
            Next
            'stocker l' ensemble de données dans un fichier DataObject 
            Dim data As New DataObject(format.Name, Items)
            '/ * la définition du presse - papiers. * /
            Clipboard.SetDataObject(Items)
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in CopierToolStripMenuItem_Click", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub CollerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CollerToolStripMenuItem.Click
        Try
            'Récupérer les données du presse- papiers
            Dim ObjectAColler = Clipboard.GetDataObject()
            'récupérer les données du presse- papiers 
            Dim itemsList() As ListViewItem = Nothing
            ' Only data under the ListViewItem array format is accepted; anything else on the
            ' clipboard leaves itemsList Nothing and the paste does nothing.
            If ObjectAColler.GetDataPresent("System.Windows.Forms.ListViewItem[]") Then
                Dim format = DataFormats.GetFormat("System.Windows.Forms.ListViewItem[]")
                itemsList = DirectCast(ObjectAColler.GetData(format.Name), _
                                       ListViewItem())
            End If
            'Copier les données dans la liste 
            If Not itemsList Is Nothing Then
                For Each itemToCopy As ListViewItem In itemsList
                    If Not itemToCopy Is Nothing Then
                        Dim VarType As Integer
                        ' Each pasted row becomes a new entry built from its three columns, with
                        ' the type name looked up again in the current vault.
                        Dim itemTypeNameVar As String = ePDMGStandard.mcPdm.GetTypeVariable(_riedmVault, itemToCopy.SubItems(2).Text, VarType)
                        Dim ListOneItemVariable As New TaskConfigData.ExportData(itemToCopy.SubItems(0).Text, itemToCopy.SubItems(1).Text, itemToCopy.SubItems(2).Text, VarType, itemTypeNameVar, "")
                        ExportedVariables.Add(ListOneItemVariable)
                        ' Clone is needed because the pasted item may still be a row owned by
                        ' lvItems, and a ListViewItem cannot be added to a ListView while it
                        ' belongs to one; entry and row are both appended, so the pair keeps the
                        ' same index.
                        lvItems.Items.Add(itemToCopy.Clone)
                        lvItems.Refresh()
                    End If
                Next
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in CollerToolStripMenuItem_Click", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub tsmiModify_Click(sender As Object, e As EventArgs) Handles tsmiModify.Click
        Try
            If lvItems.SelectedItems.Count = 1 Then
                Dim lvItemModifie As ListViewItem = lvItems.SelectedItems(0)
                txtFileType.Text = lvItemModifie.SubItems(0).Text
                ' The text is split on every bar: "TYPE_EXPORT|=|ARTICLE_OUI" gives TYPE_EXPORT,
                ' =, ARTICLE_OUI, so part 0 is the name and part 2 the value; with fewer than
                ' three parts the value is blank, and a value containing a bar is cut at that bar.
                Dim itemConditions As String() = lvItemModifie.SubItems(1).Text.Split("|")

                swftbPropertyName.Text = itemConditions(0)
                If itemConditions.Length > 2 Then
                    swftbPropertyValue.Text = itemConditions(2)
                Else
                    swftbPropertyValue.Text = ""
                End If
                swftbPropertyType.Text = lvItemModifie.SubItems(2).Text
                ' Enabling swfbModify lets its handler write the edited fields back into this row
                ' and its entry.
                swfbModify.Enabled = True
            End If

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in tsmiModify_Click", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try


    End Sub

    Private Sub swfcbFirstLevelBom_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub gbxBomFilterInfo_Enter_1(sender As Object, e As EventArgs)

    End Sub
    ''' <summary>
    ''' Gestion de touches clavier copy Coller Delete de la ListView - Ajout 07/05/2020
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lvItems_KeyDown(sender As Object, e As KeyEventArgs) Handles lvItems.KeyDown
        Try

            ' Delete, Ctrl+C and Ctrl+V reuse the handlers, which ignore their sender and
            ' arguments, so Nothing is passed to them.
            Select Case e.KeyCode
                Case Keys.Delete
                    RemovevarsFromList(lvItems, ExportedVariables)
                Case Keys.C
                    If e.Control Then
                        CopierToolStripMenuItem_Click(Nothing, Nothing)
                    End If
                Case Keys.V
                    If e.Control Then
                        CollerToolStripMenuItem_Click(Nothing, Nothing)
                    End If
                Case Keys.A
                    If e.Control Then
                        ' Ctrl+A marks every row as selected, so Delete or Ctrl+C then acts on the
                        ' whole list.
                        For Each iLvItem As ListViewItem In lvItems.Items
                            iLvItem.Selected = True
                        Next
                    End If
            End Select
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in lvItems_KeyDown", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

    End Sub

    Private Sub UserPanel1_EnabledChanged(sender As Object, e As EventArgs) Handles swfpFilterExport.EnabledChanged
        Try
            ' The title image behind the filter checkbox follows the enabled state of
            ' swfpFilterExport; DoWork calls this handler directly so the image matches even when
            ' no change event has fired.
            If swfpFilterExport.Enabled Then
                cbxUseExportFilter.BackgroundImage = My.Resources.TitleBlack
            Else
                cbxUseExportFilter.BackgroundImage = My.Resources.TitleEnable
            End If
        Catch Ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in UserPanel1_EnabledChanged", False)
            ePDMGStandard.myCAD_WriteErrInLog(Ex, Err)
        End Try
    End Sub

    Private Sub ucTaskFilterExport_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        ' Unchecking raises cbxUseExportFilter_CheckedChanged, which stores False in
        ' UseExportFilter, so when the box was checked, each DoWork branch that disables the
        ' control, and LoadData's own disabling, also turn the export filter off in the
        ' configuration.
        If Me.Enabled = False Then
            cbxUseExportFilter.Checked = False
        End If
    End Sub

    Private Sub swfpFilterExport_Paint(sender As Object, e As PaintEventArgs) Handles swfpFilterExport.Paint

    End Sub

    Private Sub swfpbOptions_Click(sender As Object, e As EventArgs) Handles swfpbOptions.Click
        ' The help key is the Tag of the clicked control, read late-bound through sender.
        ePDMGStandard.mcmyCAD.ShowHelp(sender.tag, "", Nothing)
    End Sub

    Private Sub UserPanel3_Paint(sender As Object, e As PaintEventArgs) Handles UserPanel3.Paint

    End Sub

    Private Sub btnUpItem_Click(sender As Object, e As EventArgs) Handles btnUpItem.Click
        MoveItemToUp(lvItems, ExportedVariables)
    End Sub

    Private Sub BtnDownItem_Click(sender As Object, e As EventArgs) Handles BtnDownItem.Click
        MoveItemToDown(lvItems, ExportedVariables)
    End Sub

    Private Sub MoveItemToUp(ByVal v_lvListe As ListView, _
                             ByVal v_tgVariables As List(Of TaskConfigData.ExportData))
        Dim indexitem As Integer
        Dim indexVar As Integer
        Dim indexInsertion As Integer
        Dim itemTounMove As ListViewItem
        Dim UneVariable As TaskConfigData.ExportData
        Try
            indexVar = -1
            indexitem = -1
            ' With no selection SelectedItems(0) throws and the empty Catch swallows it, so the
            ' click does nothing.
            itemTounMove = v_lvListe.SelectedItems(0)
            If itemTounMove Is Nothing Then
                Exit Sub
            End If
            Dim VariableCount As Integer = v_tgVariables.Count - 1
            'Recherche de l’index de la variable à monter :
            For varCount As Integer = 0 To VariableCount Step 1
                'Va chercher l'index de la variable à monter
                UneVariable = Nothing
                UneVariable = v_tgVariables(varCount)
                ' The first entry whose three fields equal the row's columns is taken; every entry
                ' skipped before it raises indexitem and sets indexInsertion to its own index, so
                ' indexInsertion ends one below the match.
                If UneVariable.FileType = itemTounMove.SubItems(0).Text AndAlso _
                   UneVariable.ERPField = itemTounMove.SubItems(1).Text AndAlso _
                   UneVariable.EPDMVar = itemTounMove.SubItems(2).Text Then
                    indexVar = varCount
                    Exit For
                ElseIf indexitem = -1 Then
                    indexitem = 0
                Else
                    indexitem = indexitem + 1
                End If
                indexInsertion = varCount
            Next
            'La variable est la première de la liste : Pas de déplacement possible
            If indexitem = -1 Then Exit Sub

            'Déplacement de la variable dont la property est sélectionnée
            'Remplacer l'item d'index indexVar, par l'item d'index indexInsertion
            UneVariable = v_tgVariables(indexVar)
            'Réoordonner la liste des varaiables dans la tache
            v_tgVariables.RemoveAt(indexVar)
            ' For a match at index 2, indexInsertion is 1, so the entry leaves index 2 and returns
            ' at 1; a match at 0 leaves indexitem at -1 and the move is refused, and no match
            ' leaves indexVar at -1, whose read throws into the empty Catch before anything
            ' changes.
            v_tgVariables.Insert(indexInsertion, UneVariable)
            'Réorganiser la listview
            indexVar = itemTounMove.Index
            v_lvListe.Items.Remove(itemTounMove)
            ' The row index is read before Remove because removal detaches the row; the row then
            ' goes back one place higher, mirroring the entry.
            v_lvListe.Items.Insert(indexVar - 1, itemTounMove)
            Me.Refresh()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MoveItemToDown(ByVal v_lvListe As ListView, _
                               ByVal v_tgVariables As List(Of TaskConfigData.ExportData))
        Dim indexVar As Integer
        Dim indexitem As Integer
        Dim UneVariable As TaskConfigData.ExportData
        Dim itemTounMove As ListViewItem
        Dim varTrouvee As Boolean = False
        Try
            indexVar = -1
            indexitem = -1

            itemTounMove = v_lvListe.SelectedItems(0)
            If itemTounMove Is Nothing Then
                Exit Sub
            End If
            Dim VariableCount As Integer = v_tgVariables.Count - 1
            'Recherche de l’index de la variable à descendre :
            For varCount As Integer = 0 To VariableCount Step 1
                'Va chercher l'index de la variable à descendre
                UneVariable = Nothing
                UneVariable = v_tgVariables(varCount)
                Dim varDejaTrouvee As Boolean = varTrouvee
                ' varDejaTrouvee tells whether the match came on an earlier pass, so the loop runs
                ' one pass past the match and indexitem ends at indexVar + 1; when the match is
                ' the last entry, indexitem stays equal to indexVar.
                If UneVariable.FileType = itemTounMove.SubItems(0).Text AndAlso _
                   UneVariable.ERPField = itemTounMove.SubItems(1).Text AndAlso _
                   UneVariable.EPDMVar = itemTounMove.SubItems(2).Text Then
                    indexVar = varCount
                    varTrouvee = True
                End If
                indexitem = varCount
                'Une fois la variable trouvée, on commence à chercher l'indexitem
                If varDejaTrouvee Then Exit For
            Next

            'On ne déplace pas vers le bas le dernier élément de la liste.
            If itemTounMove.Index >= (v_lvListe.Items.Count - 1) Then Exit Sub

            'Déplacement de la variable dont la property est sélectionnée
            'Remplacer l'item d'index indexVar, par l'item d'index indexitem
            UneVariable = v_tgVariables(indexVar)
            'Réoordonner la list des varaiables dans la tache

            v_tgVariables.RemoveAt(indexVar)
            ' With four entries and a match at 1, indexitem is 2; after RemoveAt(1) three entries
            ' remain and Insert(2) puts the entry after the one that was at index 2, one place
            ' lower, while no match leaves indexVar at -1 and the read before RemoveAt throws into
            ' the empty Catch.
            v_tgVariables.Insert(indexitem, UneVariable)

            'Réorganiser la listview
            indexVar = itemTounMove.Index
            v_lvListe.Items.Remove(itemTounMove)
            ' Index is saved before Remove, which detaches the row, and the row goes back one
            ' place lower.
            v_lvListe.Items.Insert(indexVar + 1, itemTounMove)
            Me.Refresh()
        Catch ex As Exception
        End Try
    End Sub


#Region "Méthodes Background"
    ''' <summary>
    ''' Cancellation support lets StoreData call CancelAsync without an exception; IsBusy, which
    ''' StoreData tests, stays True until the worker completes.
    ''' </summary>
    Private WithEvents BackgroundWorker1 As New System.ComponentModel.BackgroundWorker With {.WorkerSupportsCancellation = True}

    ''' <summary>
    ''' Chargement des variables via un background
    ''' </summary>
    ''' <remarks>17/07/2020 - Ajout des traductions</remarks>
    Private Sub LoadDataBackground()
        ' Throws if the worker is still busy from an earlier LoadData; the exception reaches
        ' LoadData's Catch.
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Chargement des variables via un background
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' The controls below belong to the UI thread, so the body runs there.
        If Me.InvokeRequired Then Me.Invoke(New System.ComponentModel.DoWorkEventHandler(AddressOf BackgroundWorker1_DoWork), sender, e) : Exit Sub
        ' The worker thread waits in Invoke until this UI-thread pass ends, so IsBusy covers the
        ' whole load and RunWorkerCompleted follows it.
        Try

            ' Declaration des variables
            Dim oVariableMgr As Global.EPDM.Interop.epdm.IEdmVariableMgr5
            Dim oEdmPos As Global.EPDM.Interop.epdm.IEdmPos5
            Dim oVar As Global.EPDM.Interop.epdm.IEdmVariable5

            ePDMGStandard.mcmyCAD.TraductionsForm(Me, Me, ToolTip1)
            ' Récupération des variables
            oVariableMgr = _riedmVault
            ' The vault object is used through its variable-manager interface; positions are
            ' walked until IsNull, adding every vault variable name to the name choices.
            oEdmPos = oVariableMgr.GetFirstVariablePosition()
            While Not oEdmPos.IsNull
                oVar = oVariableMgr.GetNextVariable(oEdmPos)
                swftbPropertyName.Items.Add(oVar.Name)
            End While

            ' type des articles
            swftbPropertyType.Items.Clear()
            ' The four article types in this order; the default branch below picks them by
            ' SelectedIndex 0 to 3.
            swftbPropertyType.Items.Add("ARTICLE_OUI")
            swftbPropertyType.Items.Add("ARTICLE_NON")
            swftbPropertyType.Items.Add("ARTICLE_FANTOME")
            swftbPropertyType.Items.Add("ARTICLE_UNITAIRE")


            swfcbNoUsedHeader.Checked = rtcmTaskConfigMng.Configuration.blNoUsedFilterBOMHeader

            ' On ramene les condition depuis la variable
            lvItems.Items.Clear()
            If Not rtcmTaskConfigMng.Configuration.ListExportConditions Is Nothing AndAlso _
                   rtcmTaskConfigMng.Configuration.ListExportConditions.Count <> 0 Then
                ' ExportedVariables becomes the configuration's own list, not a copy, so edits
                ' change that list directly until StoreData assigns a fresh one.
                ExportedVariables = rtcmTaskConfigMng.Configuration.ListExportConditions
                For Each UneVariable As TaskConfigData.ExportData In rtcmTaskConfigMng.Configuration.ListExportConditions
                    ' Each row shows FileType, ERPField and EPDMVar in columns 0 to 2, the order
                    ' the move methods compare against.
                    Dim oItems(2) As String
                    oItems(0) = UneVariable.FileType
                    oItems(1) = UneVariable.ERPField
                    oItems(2) = UneVariable.EPDMVar
                    Dim newitm As New ListViewItem(oItems)
                    lvItems.Items.Add(newitm)
                Next
            Else
                ' Here the two lists are separate instances, and the default conditions added
                ' below land only in ExportedVariables until StoreData copies them.
                ExportedVariables = New List(Of TaskConfigData.ExportData)
                rtcmTaskConfigMng.Configuration.ListExportConditions = New List(Of TaskConfigData.ExportData)

                ' Or evaluates both sides, which does not fail on Nothing because VB string
                ' equality treats Nothing like an empty string; either way the name falls back to
                ' TYPE_EXPORT.
                If rtcmTaskConfigMng.Configuration.NomExportConditionVar Is Nothing Or rtcmTaskConfigMng.Configuration.NomExportConditionVar = "" Then
                    rtcmTaskConfigMng.Configuration.NomExportConditionVar = "TYPE_EXPORT"
                End If
                txtFileType.Text = "*.*"
                swftbPropertyName.Text = rtcmTaskConfigMng.Configuration.NomExportConditionVar
                swftbPropertyValue.Text = "ARTICLE_OUI"
                ' Setting SelectedIndex makes the combo's Text the matching type, which AddVar
                ' reads; this call adds "*.*", "TYPE_EXPORT|=|ARTICLE_OUI" and ARTICLE_OUI, and
                ' the next three calls do the same for the other types.
                swftbPropertyType.SelectedIndex = 0
                AddVar(lvItems, ExportedVariables)

                swftbPropertyValue.Text = "ARTICLE_NON"
                swftbPropertyType.SelectedIndex = 1
                AddVar(lvItems, ExportedVariables)

                swftbPropertyValue.Text = "ARTICLE_FANTOME"
                swftbPropertyType.SelectedIndex = 2
                AddVar(lvItems, ExportedVariables)

                swftbPropertyValue.Text = "ARTICLE_UNITAIRE"
                swftbPropertyType.SelectedIndex = 3
                AddVar(lvItems, ExportedVariables)

                ' Value and type are cleared afterwards, while the file type and name stay filled
                ' for the next addition.
                swftbPropertyValue.Text = ""
                swftbPropertyType.SelectedIndex = -1
            End If

            ' Brings the filter panel and title image in line with the checkbox as it stands
            ' before the licence check.
            swfpFilter.Enabled = cbxUseExportFilter.Checked
            UserPanel1_EnabledChanged(Nothing, Nothing)
            ' Only the EG and OF licences can leave the control enabled, and then only for a
            ' nomenclature type other than Nammed and a tool other than Migration; that branch
            ' also restores the box from the saved UseExportFilter, passing through
            ' cbxUseExportFilter_CheckedChanged when the box changes.
            Select Case ePDMGStandard.mcmyCAD.TypeLicence
                Case ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.ePDMGatewayEG _
                   , ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.ePDMGatewayOF
                    If rtcmTaskConfigMng.Configuration.NomenclatureType = TaskConfigData.eNomenclatureType.Nammed Then
                        Me.Enabled = False
                    Else
                        cbxUseExportFilter.Checked = rtcmTaskConfigMng.Configuration.UseExportFilter
                        Me.Enabled = True
                    End If
                    ' Migration is tested after the nomenclature branch, so it disables the
                    ' control even when the line above enabled it.
                    If rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Migration Then Me.Enabled = False

                Case ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.ePDMGatewayIlligalServer
                    ' An illegal-server licence clears the filter box explicitly before disabling
                    ' the control.
                    cbxUseExportFilter.Checked = False
                    Me.Enabled = False

                Case Else
                    Me.Enabled = False
            End Select


        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in BackgroundWorker1", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' Repaints once the UI-thread load has finished.
        Me.Refresh()
    End Sub
#End Region

End Class
