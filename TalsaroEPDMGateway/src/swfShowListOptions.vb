''' <summary>
''' Options of the publication lists: the context menu command that opens the list viewer (its
''' name, whether it is added, whether files can be removed there) and the viewer's columns, kept
''' in the general options, and the task's rule for adding a file already on the list. The
''' columns are edited on copies, so Cancel leaves the options unchanged.
''' </summary>
Public Class swfShowListOptions

    ''' <summary>
    ''' Holds the copies of the columns being edited. Each row's Tag points at the same copy, so
    ''' editing the fields changes the copy that StoreData hands over.
    ''' </summary>
    Private _lstColumns As New List(Of ColunmInfo)
    Private _myPDMstandard As ePDMGatewayStandard2014.Standard
    ''' <summary>
    ''' While True, the change handlers for the title and width fields skip writing back into the
    ''' column. This lets the code fill those fields itself.
    ''' </summary>
    Private _blLoading As Boolean = False

    Public Sub LoadData(ByVal v_riedmVault As Global.EPDM.Interop.epdm.IEdmVault11, ByVal rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData),
                        ByVal rtcmGeneralConfigMng As OptionsConfigManagement(Of EPDMGateway_GeneralOptions), ByVal myPDMstandard As ePDMGatewayStandard2014.Standard)
        Try
            ' Set before any control is filled, so the title and width handlers ignore the changes
            ' made while loading.
            _blLoading = True
            _myPDMstandard = myPDMstandard
            _myPDMstandard.mcmyCAD.TraductionsForm(Me, Me, Nothing)

            Dim oMenu As ListMenu = rtcmGeneralConfigMng.Configuration.TaskList_ContextMenu
            ' With no stored menu, the three menu controls keep whatever values they already show.
            If oMenu IsNot Nothing Then
                swfcbContextMenu.Checked = oMenu.CheckMenu
                swftxtNameMenu.Text = oMenu.NameContextMenu
                swfcbAllowDelete.Checked = oMenu.AllowDelete
            End If
            swfcbCheckVersion.Checked = rtcmTaskConfigMng.Configuration.Task_ListFileUsedVersionCheckDoublon

            _lstColumns.Clear()
            swflvColumns.Items.Clear()
            For Each oColumn As ColunmInfo In rtcmGeneralConfigMng.Configuration.GetTask_ListCustomizeColunm()
                ' Each field is copied one by one, so the configuration's own column objects stay
                ' untouched until StoreData.
                Dim oCopy As New ColunmInfo With {.Name = oColumn.Name, .Value = oColumn.Value, .Tag = oColumn.Tag, .Size = oColumn.Size}
                _lstColumns.Add(oCopy)
                ' The first cell is the translated label looked up from "swfShowList." plus the
                ' Tag. The next two cells are the title and the width.
                Dim lvItem As New ListViewItem(_myPDMstandard.mcmyCAD.Traduction2("swfShowList." & oCopy.Tag))
                lvItem.SubItems.Add(oCopy.Name)
                lvItem.SubItems.Add(CStr(oCopy.Size))
                lvItem.Tag = oCopy
                swflvColumns.Items.Add(lvItem)
            Next
            If swflvColumns.Items.Count <> 0 Then swflvColumns.Items(0).Selected = True
            ' Called directly so the fields show the first column even if no selection event has
            ' been raised yet. With no columns it returns at once.
            swflvColumns_SelectedIndexChanged(Nothing, Nothing)
            ' Called explicitly because CheckedChanged only fires when the loaded value differs
            ' from the current one.
            EnableMenuName()
        Catch ex As Exception
            _myPDMstandard.myCAD_WriteInLog("Error in swfShowListOptions.LoadData", False)
            _myPDMstandard.myCAD_WriteErrInLog(ex, Err)
        Finally
            ' Reset even after an error, so the user's later edits are still written to the
            ' columns.
            _blLoading = False
        End Try
    End Sub

    Public Sub StoreData(ByRef rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), ByRef rtcmGeneralConfigMng As OptionsConfigManagement(Of EPDMGateway_GeneralOptions))
        Try
            ' A new ListMenu replaces the stored one. The name and delete flag are kept even when
            ' the menu is unchecked.
            rtcmGeneralConfigMng.Configuration.TaskList_ContextMenu = New ListMenu With {.CheckMenu = swfcbContextMenu.Checked,
                                                                                          .NameContextMenu = swftxtNameMenu.Text,
                                                                                          .AllowDelete = swfcbAllowDelete.Checked}
            ' The configuration receives the _lstColumns object itself, not a copy of it.
            rtcmGeneralConfigMng.Configuration.Task_ListCustomizeColunm = _lstColumns
            rtcmTaskConfigMng.Configuration.Task_ListFileUsedVersionCheckDoublon = swfcbCheckVersion.Checked
        Catch ex As Exception
            _myPDMstandard.myCAD_WriteInLog("Error in swfShowListOptions.StoreData", False)
            _myPDMstandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub EnableMenuName()
        ' The name and the delete option can only be edited while the context menu is added.
        swftxtNameMenu.Enabled = swfcbContextMenu.Checked
        swfcbAllowDelete.Enabled = swfcbContextMenu.Checked
    End Sub

    Private Sub swfcbContextMenu_CheckedChanged(sender As Object, e As EventArgs) Handles swfcbContextMenu.CheckedChanged
        EnableMenuName()
    End Sub

    ''' <summary>
    ''' The selected column's title and width go to the two fields below the list.
    ''' </summary>
    Private Sub swflvColumns_SelectedIndexChanged(sender As Object, e As EventArgs) Handles swflvColumns.SelectedIndexChanged
        If swflvColumns.SelectedItems.Count = 0 Then Exit Sub
        Dim oColumn As ColunmInfo = CType(swflvColumns.SelectedItems(0).Tag, ColunmInfo)
        ' The old flag is saved and restored because LoadData calls this while the flag is already
        ' True. Without the guard, setting the title would fire the title handler, which would
        ' copy the previous width into this column before the width below is set.
        Dim blLoading As Boolean = _blLoading
        _blLoading = True
        swftxtTitle.Text = oColumn.Name
        ' The width is clamped to 0 and the field's Maximum. With a Maximum of 1000, a stored 1500
        ' shows as 1000, and -5 shows as 0.
        swfnudWidth.Value = Math.Min(Math.Max(oColumn.Size, 0), CInt(swfnudWidth.Maximum))
        _blLoading = blLoading
    End Sub

    Private Sub swftxtTitle_TextChanged(sender As Object, e As EventArgs) Handles swftxtTitle.TextChanged, swfnudWidth.ValueChanged
        ' One handler serves both fields. Any change writes both the title and the width into the
        ' selected column.
        If _blLoading OrElse swflvColumns.SelectedItems.Count = 0 Then Exit Sub
        Dim lvItem As ListViewItem = swflvColumns.SelectedItems(0)
        Dim oColumn As ColunmInfo = CType(lvItem.Tag, ColunmInfo)
        oColumn.Name = swftxtTitle.Text
        oColumn.Size = CInt(swfnudWidth.Value)
        ' Sub-items 1 and 2 are the title and width cells added in LoadData.
        lvItem.SubItems(1).Text = oColumn.Name
        lvItem.SubItems(2).Text = CStr(oColumn.Size)
    End Sub

End Class
