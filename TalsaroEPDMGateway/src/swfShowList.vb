Imports ePDMGatewayStandard2014.Talsaro.Library

''' <summary>
''' Viewer of the publication lists kept in the vault dictionary "PDM_Gateway_List": one list at a
''' time, one row per listed file with the columns chosen in the general options
''' (swfShowListOptions). Selected files can be removed from the list. Opened from the context
''' menu command and from the general setup page.
''' </summary>
Public Class swfShowList

    Public Vault As Global.EPDM.Interop.epdm.IEdmVault11
    ''' <summary>
    ''' Dictionary of the lists; Nothing lets the list calls open it.
    ''' </summary>
    Public _rdmDictionaryManagement As ePDMGatewayStandard2014.Talsaro.EPDMCore.Library.DictionaryManagement
    Public myPDMstandard As ePDMGatewayStandard2014.Standard
    ''' <summary>
    ''' The list shown first; an empty or unknown name shows the first list.
    ''' </summary>
    Public ListName As String = ""
    Public r_rtcmTaskGeneral As OptionsConfigManagement(Of EPDMGateway_GeneralOptions)
    ''' <summary>
    ''' True when removing files depends on the general option TaskList_ContextMenu.AllowDelete
    ''' (the context menu command); False always allows it (the task setup).
    ''' </summary>
    Public AllowDeletebyOption As Boolean = False

    Private Sub swfShowList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            myPDMstandard.mcmyCAD.TraductionsForm(Me, Me, Nothing)

            Dim blAllowDelete As Boolean = True
            If AllowDeletebyOption Then
                blAllowDelete = r_rtcmTaskGeneral IsNot Nothing AndAlso r_rtcmTaskGeneral.Configuration.TaskList_ContextMenu IsNot Nothing _
                    AndAlso r_rtcmTaskGeneral.Configuration.TaskList_ContextMenu.AllowDelete
            End If
            swfbDelete.Enabled = blAllowDelete
            swftsmDelete.Enabled = blAllowDelete

            Dim dicLists As Dictionary(Of String, String) = myPDMstandard.mcPdm.GetAllListDocPublication(Vault, _rdmDictionaryManagement)
            swfcbList.Items.Clear()
            If dicLists IsNot Nothing Then
                For Each element As KeyValuePair(Of String, String) In dicLists
                    swfcbList.Items.Add(element.Key)
                Next
            End If

            If ListName <> "" AndAlso swfcbList.Items.Contains(ListName) Then
                swfcbList.SelectedItem = ListName
            ElseIf swfcbList.Items.Count <> 0 Then
                swfcbList.SelectedIndex = 0
            Else
                FillList()
            End If
        Catch ex As Exception
            myPDMstandard.myCAD_WriteInLog("Error in swfShowList_Load", False)
            myPDMstandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' The columns of the general options, or their defaults when the page has none.
    ''' </summary>
    Private Function GetColumns() As List(Of ColunmInfo)
        If r_rtcmTaskGeneral IsNot Nothing Then Return r_rtcmTaskGeneral.Configuration.GetTask_ListCustomizeColunm()
        Return New EPDMGateway_GeneralOptions().GetTask_ListCustomizeColunm()
    End Function

    ''' <summary>
    ''' Shows the files of the selected list. Columns of width 0 are hidden; a column without a
    ''' title of its own takes the translated default for its tag.
    ''' </summary>
    Private Sub FillList()
        Try
            swflvFiles.BeginUpdate()
            swflvFiles.Items.Clear()
            swflvFiles.Columns.Clear()

            For Each oColumn As ColunmInfo In GetColumns()
                If oColumn.Size > 0 Then
                    Dim stTitle As String = oColumn.Name
                    If String.IsNullOrEmpty(stTitle) Then stTitle = myPDMstandard.mcmyCAD.Traduction2("swfShowList." & oColumn.Tag)
                    swflvFiles.Columns.Add(stTitle, oColumn.Size).Tag = oColumn.Tag
                End If
            Next

            Dim lstFiles As New List(Of TaskListFilesAndFolders.FileList)
            If swfcbList.Text <> "" Then
                Dim lfaoList As ListFilesAndFolders_SaveLoadOptions(Of TaskListFilesAndFolders) = myPDMstandard.mcPdm.LoadListDocPublication(Vault, swfcbList.Text, _rdmDictionaryManagement)
                If lfaoList IsNot Nothing AndAlso lfaoList.Configuration.DocPublication_ListFile IsNot Nothing Then
                    lstFiles = lfaoList.Configuration.DocPublication_ListFile
                End If
            End If

            For Each oFile As TaskListFilesAndFolders.FileList In lstFiles
                Dim lvItem As ListViewItem = Nothing
                For Each oHeader As ColumnHeader In swflvFiles.Columns
                    Dim stValue As String = GetColumnValue(oFile, CStr(oHeader.Tag))
                    If lvItem Is Nothing Then
                        lvItem = New ListViewItem(stValue)
                    Else
                        lvItem.SubItems.Add(stValue)
                    End If
                Next
                If lvItem Is Nothing Then lvItem = New ListViewItem(oFile.name)
                lvItem.Tag = oFile
                swflvFiles.Items.Add(lvItem)
            Next

            swflCount.Text = myPDMstandard.mcmyCAD.Traduction2("swfShowList.msg001", CStr(lstFiles.Count))
        Catch ex As Exception
            myPDMstandard.myCAD_WriteInLog("Error in swfShowList.FillList", False)
            myPDMstandard.myCAD_WriteErrInLog(ex, Err)
        Finally
            swflvFiles.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' The text of one column for a listed file. The date is that of the listed version, read
    ''' from the vault; it stays empty when the file or version cannot be read.
    ''' </summary>
    Private Function GetColumnValue(oFile As TaskListFilesAndFolders.FileList, stTag As String) As String
        Select Case stTag
            Case "IDColunmName"
                Return oFile.name
            Case "IDColunmPath"
                Return oFile.localPath
            Case "IDColunmUser"
                Return oFile.userName
            Case "IDColunmAddVersion"
                Return CStr(oFile.version)
            Case "IDColunmAddDate"
                Try
                    Dim oVersions As Global.EPDM.Interop.epdm.IEdmEnumeratorVersion5 = Vault.GetObject(Global.EPDM.Interop.epdm.EdmObjectType.EdmObject_File, CInt(oFile.EpdmFileID))
                    Return oVersions.GetVersion(oFile.version).FileDate.ToString()
                Catch ex As Exception
                    Return ""
                End Try
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Removes the selected files from the list after confirmation, then shows the list again.
    ''' </summary>
    Private Sub DeleteSelectedFiles()
        Try
            If Not swfbDelete.Enabled OrElse swflvFiles.SelectedItems.Count = 0 OrElse swfcbList.Text = "" Then Exit Sub
            If MessageBox.Show(myPDMstandard.mcmyCAD.Traduction2("swfShowList.msg002", CStr(swflvFiles.SelectedItems.Count), swfcbList.Text), "PDM Gateway",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then Exit Sub

            Dim lstDelete As New List(Of TaskListFilesAndFolders.FileList)
            For Each lvItem As ListViewItem In swflvFiles.SelectedItems
                lstDelete.Add(CType(lvItem.Tag, TaskListFilesAndFolders.FileList))
            Next
            myPDMstandard.mcPdm.DeleteFileToListDocPublication(Vault, swfcbList.Text, lstDelete, _rdmDictionaryManagement)
            FillList()
        Catch ex As Exception
            myPDMstandard.myCAD_WriteInLog("Error in swfShowList.DeleteSelectedFiles", False)
            myPDMstandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub swfcbList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles swfcbList.SelectedIndexChanged
        FillList()
    End Sub

    Private Sub swftsmRefresh_Click(sender As Object, e As EventArgs) Handles swftsmRefresh.Click
        FillList()
    End Sub

    Private Sub swfbDelete_Click(sender As Object, e As EventArgs) Handles swfbDelete.Click, swftsmDelete.Click
        DeleteSelectedFiles()
    End Sub

    Private Sub swflvFiles_KeyDown(sender As Object, e As KeyEventArgs) Handles swflvFiles.KeyDown
        If e.KeyCode = Keys.Delete Then
            DeleteSelectedFiles()
        ElseIf e.KeyCode = Keys.A AndAlso e.Control Then
            For Each lvItem As ListViewItem In swflvFiles.Items
                lvItem.Selected = True
            Next
        End If
    End Sub

    Private Sub swfbClose_Click(sender As Object, e As EventArgs) Handles swfbClose.Click
        Me.Close()
    End Sub

End Class
