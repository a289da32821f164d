' Edits the import-task settings of a vault task, held in a configuration object shared through
' the constructor. LoadData disables the control and starts a background worker. Its DoWork passes
' all its work to the UI thread through Invoke: it fills the combo boxes with translated entries
' and copies each setting into its control. RunWorkerCompleted then enables the control for some
' licence types only. Most event handlers write each edit straight back into the shared
' configuration. StoreData copies three remaining values and saves the configuration into the task
' properties; the type-mode combo also enables or disables panels on the two sibling controls.
Imports EPDM.Interop.epdm
Imports ePDMGatewayStandard2014

Public Class ucTaskImportOptions

    ''' <summary>
    ''' Shared configuration manager; handlers below change its Configuration in place, so edits are
    ''' visible to anything else holding the same manager before StoreData runs.
    ''' </summary>
    Private rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData)
    Private _riedmVault As IEdmVault11
    Private _ValidatedFont As Font
    Private _DefautFont As Font

    Dim oFormPropValue As swffModifyProp

    Private ePDMGStandard As ePDMGatewayStandard2014.Standard
    Private _edmCmd As EdmCmd
    ''' <summary>
    ''' Sibling controls whose panels swfcbTypeMode_SelectedIndexChanged enables or disables; they
    ''' may be Nothing.
    ''' </summary>
    Private oucTaskImportAvanced As ucTaskImportAvanced
    Private oucTaskImportVariable As ucTaskImportVariable

    ''' <summary>
    ''' Initialise les contrôles de la boîte de dialogue
    ''' </summary>
    ''' <param name="v_riedmVault"></param>
    ''' <param name="r_rtcmTaskConfigMng"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal v_riedmVault As IEdmVault11, ByRef r_rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), _
    ByVal _ePDMGStandard As ePDMGatewayStandard2014.Standard, _
    ByVal _oucTaskImportAvanced As ucTaskImportAvanced, _
    ByVal _oucTaskImportVariable As ucTaskImportVariable)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        _riedmVault = v_riedmVault
        rtcmTaskConfigMng = r_rtcmTaskConfigMng
        ePDMGStandard = _ePDMGStandard
        oucTaskImportAvanced = _oucTaskImportAvanced
        oucTaskImportVariable = _oucTaskImportVariable
    End Sub


    ''' <summary>
    ''' Cancellation is enabled so StoreData can call CancelAsync while a load is still running.
    ''' </summary>
    Private WithEvents BackgroundWorker1 As New System.ComponentModel.BackgroundWorker With {.WorkerSupportsCancellation = True}

    Private Sub LoadDataBackground()
        Me.BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            ' Controls may only be touched on the UI thread, so the whole load runs inside Invoke
            ' and the worker thread just waits for it; an exception in the delegate comes back
            ' through Invoke to the Catch below, and the remaining steps are skipped.
            Me.Invoke(New MethodInvoker(Sub()

            ePDMGStandard.mcmyCAD.TraductionsForm(Me, Me, Me.ToolTip1)

            ' Cleared first so a second LoadData does not add the encoding entries twice.
            Me.swfcbEncodageCSV.Items.Clear()
            Me.swfcbEncodageCSV.Items.Add(Me.ePDMGStandard.mcmyCAD.Traduction2("ucTaskImportOptions.msg001", "", "", "", "", "", ""))
            Me.swfcbEncodageCSV.Items.Add(Me.ePDMGStandard.mcmyCAD.Traduction2("ucTaskImportOptions.msg002", "", "", "", "", "", ""))
            Me.swfcbEncodageCSV.Items.Add(Me.ePDMGStandard.mcmyCAD.Traduction2("ucTaskImportOptions.msg003", "", "", "", "", "", ""))
            Me.swfcbEncodageCSV.SelectedIndex = -1

            Me.swfcbTypeMode.Items.Clear()
            Me.swfcbTypeMode.Items.Add(Me.ePDMGStandard.mcmyCAD.Traduction2("ucTaskImportOptions.swfcbTypeMode.0", "", "", "", "", "", ""))
            Me.swfcbTypeMode.Items.Add(Me.ePDMGStandard.mcmyCAD.Traduction2("ucTaskImportOptions.swfcbTypeMode.1", "", "", "", "", "", ""))

            Me.swfcbNoMoveError.Checked = Me.rtcmTaskConfigMng.Configuration.TaskImport_NoMoveErrorFile

            ' The stored value is used as a list index, so the enum order must match the
            ' msg001–msg003 entry order; -1 falls back to 0, which the SelectedIndexChanged
            ' handler then writes back into the configuration.
            Me.swfcbEncodageCSV.SelectedIndex = Me.rtcmTaskConfigMng.Configuration.TaskImport_FormatCSVEncodage
            If Me.swfcbEncodageCSV.SelectedIndex = -1 Then Me.swfcbEncodageCSV.SelectedIndex = 0

            ' Setting SelectedIndex to the value it already has raises no event, so the handler is
            ' called directly to apply the panel layout in every case; for mode 1 it checks rbXML,
            ' whose handler stores XML before the two lines below read the mode back.
            Me.swfcbTypeMode.SelectedIndex = Me.rtcmTaskConfigMng.Configuration.TaskImport_TypeMode
            If Me.swfcbTypeMode.SelectedIndex = -1 Then Me.swfcbTypeMode.SelectedIndex = 0
            Me.swfcbTypeMode_SelectedIndexChanged(Nothing, Nothing)

            'RadioButtons choix format de fichier
            Me.rbXML.Checked = Me.rtcmTaskConfigMng.Configuration.TaskImport_ImportMode = TaskConfigData.eExportMode.XML
            ' Each radio button is set from the stored mode; a mode that is neither XML nor CSV
            ' leaves both unchecked.
            Me.rbCSV.Checked = Me.rtcmTaskConfigMng.Configuration.TaskImport_ImportMode = TaskConfigData.eExportMode.CSV

            'Rechercher des articles avec BOD
            Me.swfcbIdentifiantArt.Items.Add(Me.ePDMGStandard.mcmyCAD.Traduction2("ucTaskImportOptions.msg004", "", "", "", "", "", ""))
            Me.swfcbIdentifiantArt.Items.Add(Me.ePDMGStandard.mcmyCAD.Traduction2("ucTaskImportOptions.msg005", "", "", "", "", "", ""))
            Me.swfcbIdentifiantArt.Items.Add(Me.ePDMGStandard.mcmyCAD.Traduction2("ucTaskImportOptions.msg005-1", "", "", "", "", "", ""))
            Me.swfcbIdentifiantArt.Items.Add(Me.ePDMGStandard.mcmyCAD.Traduction2("ucTaskImportOptions.msg005-2", "", "", "", "", "", ""))
            ' Setting the index raises swfcbIdentifiantArt_SelectedIndexChanged_1, which also
            ' toggles the case-sensitive box; index 2, the msg005-1 entry, is the only one that
            ' shows the variable combo and its label.
            Me.swfcbIdentifiantArt.SelectedIndex = Me.rtcmTaskConfigMng.Configuration.TaskImport_TypeSearch

            Select Case Me.swfcbIdentifiantArt.SelectedIndex
                Case 2
                    Me.swfcbIDEPDMVar.Visible = True
                    Me.Label2.Visible = True
                Case Else
                    Me.swfcbIDEPDMVar.Visible = False
                    Me.Label2.Visible = False
            End Select

            Me.swfcbCaseSensitiv.Checked = Me.rtcmTaskConfigMng.Configuration.TaskImport_SearchCaseSensitive
            Me.swfcbPathSearch.Checked = Me.rtcmTaskConfigMng.Configuration.TaskImport_SearchInSpecificPath
            Me.swfcbReponseApplyXsltArt.Checked = Me.rtcmTaskConfigMng.Configuration.TaskImport_ApplyXSLT

            ' The folder is stored by its vault ID as a string; if it cannot be resolved, the
            ' error is swallowed and the path box is left as it was.
            If Me.rtcmTaskConfigMng.Configuration.TaskImport_SearchSpecificPathID <> "" Then
                Try
                    Dim oFolder = DirectCast(Me._riedmVault.GetObject(EdmObjectType.EdmObject_Folder, Me.rtcmTaskConfigMng.Configuration.TaskImport_SearchSpecificPathID), IEdmFolder5)
                    Me.swftxtPathSearch.Text = oFolder.LocalPath
                Catch ex As Exception
                End Try
            End If
            Me.swfcbIDEPDMVar.Text = Me.rtcmTaskConfigMng.Configuration.TaskImport_SearchAttribut
            Me.tbxExchangePath.Text = Me.rtcmTaskConfigMng.Configuration.TaskImport_ImportDirectory

            If Me.rtcmTaskConfigMng.Configuration.TaskImport_PathXSLT <> "" Then
                ' A path whose root has more than one character (such as "C:\") is shown as is;
                ' otherwise it is treated as relative to the vault root. Example: root "C:\Vault"
                ' and stored "\Templates\a.xslt" (root "\", length 1) display as
                ' "C:\Vault\Templates\a.xslt".
                If IO.Path.GetPathRoot(Me.rtcmTaskConfigMng.Configuration.TaskImport_PathXSLT).Length > 1 Then
                    Me.swftxtXSLTImportArticle.Text = Me.rtcmTaskConfigMng.Configuration.TaskImport_PathXSLT
                Else
                    Me.swftxtXSLTImportArticle.Text = Me._riedmVault.RootFolderPath & Me.rtcmTaskConfigMng.Configuration.TaskImport_PathXSLT
                End If
            End If

            'Caractères de séparateur
            Me.swfcbSeparateur.Items.Add(";")
            Me.swfcbSeparateur.Items.Add(",")
            Me.swfcbSeparateur.Items.Add(vbTab)
            ' An empty or Nothing separator falls back to ";"; any other stored value is added as
            ' an extra entry and selected, and setting Text raises TextChanged, which writes it
            ' back.
            If Me.rtcmTaskConfigMng.Configuration.TaskImport_stSeparateurCSV Is Nothing _
            Or Me.rtcmTaskConfigMng.Configuration.TaskImport_stSeparateurCSV = "" Then
                Me.swfcbSeparateur.Text = ";"
            Else
                Me.swfcbSeparateur.Items.Add(Me.rtcmTaskConfigMng.Configuration.TaskImport_stSeparateurCSV)
                Me.swfcbSeparateur.Text = Me.rtcmTaskConfigMng.Configuration.TaskImport_stSeparateurCSV
            End If

            ' Runs last, so that the variable name set above on swfcbIDEPDMVar is already in place
            ' when the list is filled.
            AddVarToList()
                                        End Sub))

        Catch ex As Exception : ePDMGStandard.myCAD_WriteInLog("Error in BackgroundWorker1", False) : ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub AddVarToList()
        Try
            Dim vVariable As IEdmVariable5
            Dim oVariableMgr As IEdmVariableMgr5
            Dim poPosVar As IEdmPos5

            ' The typed variable name is saved before the list is filled and restored afterwards.
            Dim sOldValue As String = swfcbIDEPDMVar.Text
            oVariableMgr = DirectCast(_riedmVault, IEdmVariableMgr5)
            poPosVar = oVariableMgr.GetFirstVariablePosition
            ' The vault's variables are walked with a position cursor; GetNextVariable advances
            ' the cursor until it is null. The list is not cleared, so each load appends the names
            ' again.
            While Not poPosVar.IsNull
                vVariable = oVariableMgr.GetNextVariable(poPosVar)
                swfcbIDEPDMVar.Items.Add(vVariable.Name)
            End While
            swfcbIDEPDMVar.Text = sOldValue

        Catch ex As Exception : ePDMGStandard.myCAD_WriteInLog("Error in AddVarToList", False) : ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork, even when DoWork caught an error; for any licence type
    ''' other than the three listed, the control stays disabled as LoadData left it.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

        'Gestion des licences
        Select Case ePDMGStandard.mcmyCAD.TypeLicence
            Case clmyCAD.e_TypeLicence.TL_Licence_NFR, clmyCAD.e_TypeLicence.TL_Dealer, clmyCAD.e_TypeLicence.TL_Licence
                Me.Enabled = True
            Case Else : Me.Enabled = False
        End Select
        Me.Refresh()
    End Sub

    Public Sub LoadData(ByVal r_edmCmd As EdmCmd)
        Try
            Me._edmCmd = r_edmCmd
            ' Disabled until the licence check in RunWorkerCompleted.
            Me.Enabled = False

            LoadDataBackground()
        Catch ex As Exception : ePDMGStandard.myCAD_WriteInLog("Error in LoadData", False) : ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Public Sub StoreData(ByVal r_edmCmd As EdmCmd)
        Dim sError As String = ""
        Try
            ' While a load is still running, nothing is saved and mbCancel is left unchanged.
            If Me.BackgroundWorker1.IsBusy Then
                Me.BackgroundWorker1.CancelAsync()
                Exit Sub
            End If

            Me.rtcmTaskConfigMng.Configuration.TaskImport_NoMoveErrorFile = Me.swfcbNoMoveError.Checked
            Me.rtcmTaskConfigMng.Configuration.TaskImport_ImportDirectory = Me.tbxExchangePath.Text

            Me.rtcmTaskConfigMng.Configuration.TaskImport_ApplyXSLT = Me.swfcbReponseApplyXsltArt.Checked
            ' The task properties come from the command's extra object; this cast happens before
            ' the save is tried.
            Dim objTP As IEdmTaskProperties = DirectCast(r_edmCmd.mpoExtra, IEdmTaskProperties)

            ' A True result with a non-empty string writes that string under two keys, one built
            ' from the task name; a True result with an empty string writes nothing. Both cases
            ' return without cancelling.
            If Me.rtcmTaskConfigMng.SaveConfigurationToConfigString(sError) Then
                If sError <> "" Then
                    objTP.SetValEx("Set-" + objTP.TaskName, sError)
                    objTP.SetValEx("ePDMGateway-Settings", sError)
                End If
                Exit Sub
            End If
        Catch ex As Exception : ePDMGStandard.myCAD_WriteInLog("Error in StoreData", False) : ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
        ' Reached only when the save returns False or an exception was caught, and the command is
        ' then cancelled.
        r_edmCmd.mbCancel = True
    End Sub

    ''' <summary>
    ''' Handles both buttons, so a switch raises it twice; each call stores whichever button is
    ''' checked, and with neither checked the mode is left unchanged.
    ''' </summary>
    Private Sub rbXML_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbXML.CheckedChanged, rbCSV.CheckedChanged
        If rbXML.Checked Then
            Me.rtcmTaskConfigMng.Configuration.TaskImport_ImportMode = TaskConfigData.eExportMode.XML
        ElseIf rbCSV.Checked Then
            Me.rtcmTaskConfigMng.Configuration.TaskImport_ImportMode = TaskConfigData.eExportMode.CSV
        End If
    End Sub

    Private Sub swfcbSeparateur_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles swfcbSeparateur.TextChanged
        Me.rtcmTaskConfigMng.Configuration.TaskImport_stSeparateurCSV = Me.swfcbSeparateur.Text
    End Sub

    Private Sub swfcbEncodageCSV_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbEncodageCSV.SelectedIndexChanged
        Me.rtcmTaskConfigMng.Configuration.TaskImport_FormatCSVEncodage = CType(Me.swfcbEncodageCSV.SelectedIndex, TaskConfigData.eFormatEncodage)
    End Sub

    Private Sub btnPrtModel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrtModel.Click
        ' Only the first selected file is used; the path is stored with the vault root removed, so
        ' a file under "C:\Vault" is saved as "\Templates\a.xslt" and rebuilt on load.
        Dim oStrLst As IEdmStrLst5 = Me._riedmVault.BrowseForFile(Me.Handle.ToInt32, 8, "", "", "", "", Me.ePDMGStandard.mcmyCAD.Traduction2("ucTaskImportOptions.msg006", "", "", "", "", "", ""))
        If oStrLst Is Nothing = False Then
            Dim objPosr As IEdmPos5
            Dim XsltFile As String = ""
            objPosr = oStrLst.GetHeadPosition
            While Not objPosr.IsNull
                XsltFile = oStrLst.GetNext(objPosr)
                Exit While
            End While
            Me.swftxtXSLTImportArticle.Text = XsltFile
            rtcmTaskConfigMng.Configuration.TaskImport_PathXSLT = Replace(XsltFile, Me._riedmVault.RootFolderPath, "")
        End If
    End Sub

    ''' <summary>
    ''' Only enables the path box; the checkbox value reaches the configuration in StoreData.
    ''' </summary>
    Private Sub swfcbReponseApplyXsltArt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbReponseApplyXsltArt.CheckedChanged
        Me.swftxtXSLTImportArticle.Enabled = Me.swfcbReponseApplyXsltArt.Checked
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only when called; the combo's event goes to the _1
    ''' variant, which also toggles the case-sensitive box.
    ''' </summary>
    Private Sub swfcbIdentifiantArt_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.rtcmTaskConfigMng.Configuration.TaskImport_TypeSearch = Me.swfcbIdentifiantArt.SelectedIndex

        Select Case Me.swfcbIdentifiantArt.SelectedIndex
            Case 2
                Me.swfcbIDEPDMVar.Visible = True
                Me.Label2.Visible = True
            Case Else
                Me.swfcbIDEPDMVar.Visible = False
                Me.Label2.Visible = False
        End Select
    End Sub

    Private Sub swfcbCaseSensitiv_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbCaseSensitiv.CheckedChanged
        Me.rtcmTaskConfigMng.Configuration.TaskImport_SearchCaseSensitive = Me.swfcbCaseSensitiv.Checked
    End Sub

    Private Sub swfcbPathSearch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbPathSearch.CheckedChanged
        Me.rtcmTaskConfigMng.Configuration.TaskImport_SearchInSpecificPath = Me.swfcbPathSearch.Checked
    End Sub

    Private Sub swfbPathSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfbPathSearch.Click
        ' The folder ID is kept as a string and resolved back to a local path on the next load.
        Dim oFolder As IEdmFolder5 = Me._riedmVault.BrowseForFolder2(Me.Handle.ToInt32, Me.ePDMGStandard.mcmyCAD.Traduction2("msg073", "", "", "", "", "", ""), Nothing, 0)
        If Not oFolder Is Nothing Then
            Me.swftxtPathSearch.Text = oFolder.LocalPath
            Me.rtcmTaskConfigMng.Configuration.TaskImport_SearchSpecificPathID = CStr(oFolder.ID)
        End If
    End Sub

    Private Sub swfcbIDEPDMVar_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbIDEPDMVar.TextChanged
        Me.rtcmTaskConfigMng.Configuration.TaskImport_SearchAttribut = Me.swfcbIDEPDMVar.Text
    End Sub

    ''' <summary>
    ''' Index 2 searches by vault variable, so the variable combo is shown and case sensitivity is
    ''' disabled; any other index hides the combo and enables it again.
    ''' </summary>
    Private Sub swfcbIdentifiantArt_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbIdentifiantArt.SelectedIndexChanged
        Me.rtcmTaskConfigMng.Configuration.TaskImport_TypeSearch = Me.swfcbIdentifiantArt.SelectedIndex

        Select Case Me.swfcbIdentifiantArt.SelectedIndex
            Case 2
                Me.swfcbIDEPDMVar.Visible = True
                Me.Label2.Visible = True
                Me.swfcbCaseSensitiv.Enabled = False
            Case Else
                Me.swfcbIDEPDMVar.Visible = False
                Me.Label2.Visible = False
                Me.swfcbCaseSensitiv.Enabled = True
        End Select
    End Sub

    Private Sub swfcbIDEPDMVar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbIDEPDMVar.SelectedIndexChanged

    End Sub

    Private Sub ucTaskImportOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub swfpbOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfpbOptions.Click, _
        swfpbOptions1.Click
        ' The help topic is taken from the Tag of whichever of the two buttons was clicked, read
        ' late-bound.
        Me.ePDMGStandard.mcmyCAD.ShowHelp(CStr(sender.tag), "", Nothing)
    End Sub

    ''' <summary>
    ''' The index is stored even when it is -1, which leaves the layout as it was. Mode 0 enables
    ''' the format panel and siblings at height 212; mode 1 forces XML, shrinks the panel to 87,
    ''' disables the siblings and checks both of their configuration boxes.
    ''' </summary>
    Private Sub swfcbTypeMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbTypeMode.SelectedIndexChanged
        Me.rtcmTaskConfigMng.Configuration.TaskImport_TypeMode = Me.swfcbTypeMode.SelectedIndex

        Select Case Me.swfcbTypeMode.SelectedIndex
            Case 0
                Me.UserPanel1.Enabled = True
                Me.UserPanel2.Height = 212
                If Me.oucTaskImportAvanced Is Nothing = False Then
                    Me.oucTaskImportAvanced.Enabled = True
                    Me.oucTaskImportVariable.UserPanel1.Enabled = True
                    Me.oucTaskImportVariable.UserPanel3.Enabled = True
                End If
            Case 1
                Me.UserPanel1.Enabled = False
                Me.rbXML.Checked = True
                Me.rbCSV.Checked = False
                Me.UserPanel2.Height = 87
                If Me.oucTaskImportAvanced Is Nothing = False Then
                    Me.oucTaskImportAvanced.Enabled = False
                    Me.oucTaskImportVariable.UserPanel1.Enabled = False
                    Me.oucTaskImportVariable.UserPanel3.Enabled = False
                    Me.oucTaskImportVariable.swfcbAllConfiguration.Checked = True
                    Me.oucTaskImportVariable.swfcbThisConfiguration.Checked = True
                End If
        End Select

        Me.UserPanel2.AllControlLocalize(False)
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub
End Class
