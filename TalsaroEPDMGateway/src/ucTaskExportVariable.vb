' Hosts the export-variable settings page of a task: it loads the task configuration's variable
' lists into an exported-variable manager and a cut-list manager, lets the user switch lists with
' a type selector, and writes the edited lists back into the task. LoadData runs first, filling
' the identifier fields and the type list, then starts a background worker whose work is sent back
' to the UI thread to initialise the managers, apply the licence check and show the first list.
' StoreData later copies each manager's list into the configuration, looks up each variable's
' vault ID and type, and saves the serialized configuration as task values.
Imports EPDM.Interop.epdm
Imports ePDMGatewayStandard2014

Partial Public Class ucTaskExportVariable
    ''' <summary>
    ''' Configuration shared by every step: DoWork reads its variable lists into the managers and
    ''' StoreData replaces those lists and serializes them.
    ''' </summary>
    Dim rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData)
    Dim _riedmVault As IEdmVault11
    Dim _DefautFont As Drawing.Font
    Dim ePDMGStandard As ePDMGatewayStandard2014.Standard
    ''' <summary>
    ''' Command saved by LoadData; its vault feeds the identifier fields.
    ''' </summary>
    Dim _edmCmd As EdmCmd
    ''' <summary>
    ''' Set only in DoWork, from the licence branch; it changes both the items of the type list and
    ''' the meaning of each selected index.
    ''' </summary>
    Dim blMigration As Boolean = False

    ''' <summary>
    ''' Leaves the vault, configuration and standard object unset, while the loading and saving
    ''' methods dereference them, so only the three-argument constructor prepares the control for
    ''' LoadData.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
        'Ajoutez une initialisation quelconque après l'appel InitializeComponent()
    End Sub
    ''' <summary>
    ''' The configuration manager is passed ByRef but stored in a field, so later edits go to the
    ''' same object the caller holds.
    ''' </summary>
    Public Sub New(ByVal v_riedmVault As IEdmVault11, ByRef r_rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), _
                   ByVal _ePDMGStandard As ePDMGatewayStandard2014.Standard)
        MyBase.New()
        InitializeComponent()
        Me._riedmVault = v_riedmVault
        rtcmTaskConfigMng = r_rtcmTaskConfigMng
        ePDMGStandard = _ePDMGStandard
    End Sub
    Public Sub AddClasseArticle(ByVal cd As TaskConfigData.ClasseData)
        ' FindStringExact matches the whole item and ignores case, so only a name already listed
        ' is not added. For example, "Part" is still added when "Parts" is listed.
        If UcExportedVarMgr.swfcbFilterClassArticle.FindStringExact(cd.Name) = -1 Then
            UcExportedVarMgr.swfcbFilterClassArticle.Items.Add(cd.Name)
        End If
    End Sub
    ''' <summary>
    ''' Same rule as AddClasseArticle, applied to the folder class filter.
    ''' </summary>
    Public Sub AddClasseFolder(ByVal cd As TaskConfigData.ClasseData)
        If UcExportedVarMgr.swfcbFilterClassFolder.FindStringExact(cd.Name) = -1 Then
            UcExportedVarMgr.swfcbFilterClassFolder.Items.Add(cd.Name)
        End If
    End Sub
    Private Function ApplyClasseToField(ByVal cd As TaskConfigData.ExportData, ByVal stClassArticle As String) As Boolean
        cd.ClassArticle = stClassArticle
        Return True
    End Function
#Region " Initialisation "

    ''' <summary>
    ''' Cancellation is enabled so StoreData can call CancelAsync while loading is still running.
    ''' </summary>
    Dim WithEvents BackgroundWorker1 As New System.ComponentModel.BackgroundWorker With {.WorkerSupportsCancellation = True}
    Private Sub LoadDataBackground()
        BackgroundWorker1.RunWorkerAsync()
    End Sub
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            ' The worker thread cannot touch the controls, so the handler calls itself again on
            ' the UI thread through Invoke and the worker thread returns once that call ends; all
            ' the loading therefore runs on the UI thread.
            If Me.InvokeRequired Then
                Me.Invoke(New Action(Of Object, System.ComponentModel.DoWorkEventArgs)(AddressOf BackgroundWorker1_DoWork), sender, e)
                Exit Sub
            End If
            ePDMGStandard.mcmyCAD.TraductionsForm(Me, Me, Me.ToolTip1)
            ' Hands the manager the configuration's article, BOM header, PDF, BOM component and
            ' folder lists, so it edits those lists before StoreData gathers them back.
            Me.UcExportedVarMgr.Initialize(Me._riedmVault, Me.ePDMGStandard, Me.rtcmTaskConfigMng, Me.rtcmTaskConfigMng.Configuration.ArticleVariables, _
                                           Me.rtcmTaskConfigMng.Configuration.HeaderBomVariables, Me.rtcmTaskConfigMng.Configuration.PDFVariables, _
                                           Me.rtcmTaskConfigMng.Configuration.ComponentBomVariables, Me.rtcmTaskConfigMng.Configuration.FolderVariables, Nothing)
            If rtcmTaskConfigMng.Configuration.UseClassArticle Then
                Me.UcExportedVarMgr.TypeArticle = ucExportedVarMgr.enmTypeClass.Classe
            End If
            If rtcmTaskConfigMng.Configuration.UseClassFolder Then
                Me.UcExportedVarMgr.TypeFolder = ucExportedVarMgr.enmTypeClass.Classe
            End If

            Me.UcExportedVarCutListMgr.Initialize(_riedmVault, Me.rtcmTaskConfigMng.Configuration.CutListBomVariables, ucExportedVarCutListMgr.enmType.Standard)
            ' Fills the article variable combo with the non-folder pseudo-entries and all vault
            ' variables before any list is selected.
            AddVarToList(False)
            Me.UcExportedVarCutListMgr.cbEpdmArticleVar.Items.Add("RefCount")
            Me.UcExportedVarCutListMgr.cbEpdmArticleVar.Items.Add("|I#filename|")
            '------------------------------------------------------------
            ' verification licence
            '------------------------------------------------------------

            Select Case (Me.ePDMGStandard.mcmyCAD.TypeLicence)
                ' Enterprise, EnterpriseCP and Trial licences enable the page unless the
                ' nomenclature type is Nammed; any other licence keeps it disabled, as LoadData
                ' left it.
                Case ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.Enterprise, ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.EnterpriseCP, ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.Trial
                    If Me.rtcmTaskConfigMng.Configuration.NomenclatureType = TaskConfigData.eNomenclatureType.Nammed Then
                        Me.Enabled = False
                    Else
                        Me.Enabled = True
                    End If
                    ' Only these licences can switch on migration mode.
                    If Me.rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Migration Then
                        blMigration = True
                    End If
                Case Else
                    Me.Enabled = False

            End Select
            ' LoadData built the type list before blMigration was known.
            If blMigration Then loadListExport(True)
            ' When the index is already 0, setting it raises no SelectedIndexChanged, so the
            ' handler is called directly to make sure the first list is shown.
            Me.swfcbTypeVar.SelectedIndex = 0
            swfcbTypeVar_SelectedIndexChanged(Nothing, Nothing)

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in BackgroundWorker1", False)
            Me.ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the type selector from translated labels. Three items are always added; migration
    ''' adds one more (four in all), while other modes add a different fourth item and, when blXML
    ''' is True, a fifth. The handler maps indices to lists, so items must keep this order.
    ''' </summary>
    Public Sub loadListExport(ByVal blXML As Boolean)

        Me.swfcbTypeVar.Items.Clear()
        Me.swfcbTypeVar.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg001", "", "", "", "", "", ""))
        Me.swfcbTypeVar.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg002", "", "", "", "", "", ""))
        Me.swfcbTypeVar.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg003", "", "", "", "", "", ""))
        If blMigration Then
            Me.swfcbTypeVar.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg004", "", "", "", "", "", ""))
        Else
            Me.swfcbTypeVar.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg005", "", "", "", "", "", ""))

            If blXML Then
                Me.swfcbTypeVar.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskExportVariable.msg006", "", "", "", "", "", ""))

            End If
        End If
    End Sub
    ''' <summary>
    ''' Repaints the page once the loading finishes, since its controls were changed while it was
    ''' disabled.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Disables the page first so nothing can be edited until DoWork has run the licence check and
    ''' set Enabled again.
    ''' </summary>
    Public Sub LoadData(ByVal r_edmCmd As EdmCmd)
        Try
            Me.Enabled = False
            Me._edmCmd = r_edmCmd
            ucfArticleIdentifiant.loadData(_edmCmd.mpoVault, ePDMGStandard, False)
            ucfArticleConfigIdent.loadData(_edmCmd.mpoVault, ePDMGStandard, False)

            Me.ucfArticleIdentifiant.TextValue = rtcmTaskConfigMng.Configuration.ArticleIdentifier
            Me.ucfArticleConfigIdent.TextValue = rtcmTaskConfigMng.Configuration.ArticleConfigIdent
            ' Built before blMigration is known, so it always uses the non-migration items at this
            ' point.
            loadListExport(True)

            LoadDataBackground()
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in LoadData", False)
            Me.ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the vault-variable combo of the exported-variable manager. The typed text is saved
    ''' and put back after Clear, so the user's current entry survives the rebuild. With blFolder
    ''' False the list starts with RefCount, a translated |H#...| entry and |I#Level|, then all
    ''' vault variable names; folder lists get only the vault names.
    ''' </summary>
    Private Sub AddVarToList(ByVal blFolder As Boolean)

        Try
            Dim stcurVar As String = Me.UcExportedVarMgr.cbEpdmArticleVar.Text
            ' Treats the vault as its variable manager through a COM interface cast.
            Dim vMgr5 As IEdmVariableMgr5 = _riedmVault
            Dim pos5 As IEdmPos5
            Dim vari As IEdmVariable5
            pos5 = vMgr5.GetFirstVariablePosition
            Me.UcExportedVarMgr.cbEpdmArticleVar.Items.Clear()
            If Not blFolder Then
                Me.UcExportedVarMgr.cbEpdmArticleVar.Items.Add("RefCount")
                Me.UcExportedVarMgr.cbEpdmArticleVar.Items.Add("|H#" & ePDMGStandard.mcmyCAD.Traduction("ucTaskExportVariable.msg018", "", "", "", "", "") & "|")
                Me.UcExportedVarMgr.cbEpdmArticleVar.Items.Add("|I#Level|")
            End If
            ' GetNextVariable returns the variable at pos5 and moves pos5 on, so the loop stops
            ' once the position becomes null.
            While Not pos5.IsNull
                vari = vMgr5.GetNextVariable(pos5)
                Me.UcExportedVarMgr.cbEpdmArticleVar.Items.Add(vari.Name)
            End While
            Me.UcExportedVarMgr.cbEpdmArticleVar.Text = stcurVar
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in AddVarToList", False)
            Me.ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub
#End Region
#Region " Enregistrement des parametres "

    ''' <summary>
    ''' Gathers the edited lists back into the configuration and writes it to the task. It sets
    ''' mbCancel to -1 when there are no task properties or configuration manager, when serializing
    ''' fails, or when an exception occurs; only a successful serialization leaves by the early
    ''' exit.
    ''' </summary>
    Public Sub StoreData(ByVal r_edmCmd As EdmCmd)
        Dim oTaskProperties As IEdmTaskProperties

        Dim Configuration As String = ""

        Try
            ' While loading is still running, the managers may not yet hold the configuration's
            ' lists, so it asks the worker to stop and returns without saving and without setting
            ' mbCancel.
            If BackgroundWorker1.IsBusy Then
                BackgroundWorker1.CancelAsync()
                Exit Sub
            End If
            oTaskProperties = r_edmCmd.mpoExtra

            If Not oTaskProperties Is Nothing AndAlso Not rtcmTaskConfigMng Is Nothing Then
                Me.rtcmTaskConfigMng.Configuration.ArticleIdentifier = Me.ucfArticleIdentifiant.TextValue
                Me.rtcmTaskConfigMng.Configuration.ArticleConfigIdent = Me.ucfArticleConfigIdent.TextValue

                ' Each list is replaced by a new one rather than cleared, then filled from the
                ' manager after UpdateVar has refreshed each entry; a manager list that is Nothing
                ' leaves an empty list in the configuration.
                rtcmTaskConfigMng.Configuration.ArticleVariables = New List(Of TaskConfigData.ExportData)()
                If Not UcExportedVarMgr.lstVariablesArticle Is Nothing Then
                    UcExportedVarMgr.lstVariablesArticle.ForEach(AddressOf UpdateVar)
                    rtcmTaskConfigMng.Configuration.ArticleVariables.AddRange(UcExportedVarMgr.lstVariablesArticle)
                End If

                rtcmTaskConfigMng.Configuration.HeaderBomVariables = New List(Of TaskConfigData.ExportData)()
                If Not UcExportedVarMgr.lstVariablesBOMHeader Is Nothing Then
                    UcExportedVarMgr.lstVariablesBOMHeader.ForEach(AddressOf UpdateVar)
                    rtcmTaskConfigMng.Configuration.HeaderBomVariables.AddRange(UcExportedVarMgr.lstVariablesBOMHeader)
                End If

                rtcmTaskConfigMng.Configuration.ComponentBomVariables = New List(Of TaskConfigData.ExportData)()
                If Not UcExportedVarMgr.lstVariablesBOMComponant Is Nothing Then
                    UcExportedVarMgr.lstVariablesBOMComponant.ForEach(AddressOf UpdateVar)
                    rtcmTaskConfigMng.Configuration.ComponentBomVariables.AddRange(UcExportedVarMgr.lstVariablesBOMComponant)
                End If


                rtcmTaskConfigMng.Configuration.PDFVariables = New List(Of TaskConfigData.ExportData)()
                If Not UcExportedVarMgr.lstVariablesPDF Is Nothing Then
                    UcExportedVarMgr.lstVariablesPDF.ForEach(AddressOf UpdateVar)
                    rtcmTaskConfigMng.Configuration.PDFVariables.AddRange(UcExportedVarMgr.lstVariablesPDF)
                End If
                rtcmTaskConfigMng.Configuration.CutListBomVariables = New List(Of TaskConfigData.ExportData)()
                If UcExportedVarCutListMgr.ExportedVariables Is Nothing = False Then
                    UcExportedVarCutListMgr.ExportedVariables.ForEach(AddressOf UpdateVar)
                    rtcmTaskConfigMng.Configuration.CutListBomVariables.AddRange(UcExportedVarCutListMgr.ExportedVariables)
                End If

                rtcmTaskConfigMng.Configuration.FolderVariables = New List(Of TaskConfigData.ExportData)()
                If Not UcExportedVarMgr.lstVariablesFolder Is Nothing Then
                    UcExportedVarMgr.lstVariablesFolder.ForEach(AddressOf UpdateVar)
                    rtcmTaskConfigMng.Configuration.FolderVariables.AddRange(UcExportedVarMgr.lstVariablesFolder)
                End If
                ' An empty serialized string is not written but still counts as success, so the
                ' command is not cancelled.
                If rtcmTaskConfigMng.SaveConfigurationToConfigString(Configuration) Then
                    If Configuration <> "" Then
                        ' The same string is stored under a key built from the task name and under
                        ' a fixed key.
                        oTaskProperties.SetValEx("Set-" & oTaskProperties.TaskName, Configuration)
                        oTaskProperties.SetValEx("ePDMGateway-Settings", Configuration)
                    End If

                    Exit Sub

                End If


            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in StoreData", False)
            Me.ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
        r_edmCmd.mbCancel = -1
    End Sub

    ''' <summary>
    ''' Looks up the vault ID and type of the entry's variable name and stores them on the entry. An
    ''' exception skips both assignments, leaving the old values, and the ForEach goes on; it always
    ''' returns True.
    ''' </summary>
    Private Function UpdateVar(ByVal oVar As TaskConfigData.ExportData) As Boolean
        Dim iVarID As Integer
        Dim Type As String
        Try
            Type = Me.ePDMGStandard.mcPdm.GetTypeVariable(Me._riedmVault, oVar.EPDMVar, iVarID)
            oVar.EPDMVarID = iVarID
            oVar.ePDMVarType = Type
        Catch ex As Exception

        End Try

        Return True
    End Function
#End Region

    Private Sub ucArticleIdentConfiguration_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub


    ''' <summary>
    ''' The selected index, not the item text, picks what is shown. In migration mode index 3 opens
    ''' the folder list; otherwise index 3 shows the cut-list manager instead, 4 the PDF list and 5
    ''' the folder list. The vault-variable combo is rebuilt each time, without pseudo-entries for
    ''' folders.
    ''' </summary>
    Private Sub swfcbTypeVar_SelectedIndexChanged(sender As Object, e As EventArgs) Handles swfcbTypeVar.SelectedIndexChanged
        Try
            Dim blFolder As Boolean = False
            If blMigration Then
                Select Case Me.swfcbTypeVar.SelectedIndex
                    Case 0
                        Me.UcExportedVarMgr.Visible = True
                        Me.UcExportedVarCutListMgr.Visible = False
                        Me.UcExportedVarMgr.ShowVarInList(ucExportedVarMgr.enmTypeVar.Article)
                    Case 1
                        Me.UcExportedVarMgr.Visible = True
                        Me.UcExportedVarCutListMgr.Visible = False
                        Me.UcExportedVarMgr.ShowVarInList(ucExportedVarMgr.enmTypeVar.BOMHeader)
                    Case 2
                        Me.UcExportedVarMgr.Visible = True
                        Me.UcExportedVarCutListMgr.Visible = False
                        Me.UcExportedVarMgr.ShowVarInList(ucExportedVarMgr.enmTypeVar.BOMComponant)
                    Case 3

                        Me.UcExportedVarMgr.Visible = True
                        Me.UcExportedVarCutListMgr.Visible = False
                        Me.UcExportedVarMgr.ShowVarInList(ucExportedVarMgr.enmTypeVar.Folder)
                        blFolder = True
                End Select
                AddVarToList(blFolder)

            Else
                Select Case Me.swfcbTypeVar.SelectedIndex
                    Case 0
                        Me.UcExportedVarMgr.Visible = True
                        Me.UcExportedVarCutListMgr.Visible = False
                        Me.UcExportedVarMgr.ShowVarInList(ucExportedVarMgr.enmTypeVar.Article)
                    Case 1
                        Me.UcExportedVarMgr.Visible = True
                        Me.UcExportedVarCutListMgr.Visible = False
                        Me.UcExportedVarMgr.ShowVarInList(ucExportedVarMgr.enmTypeVar.BOMHeader)
                    Case 2
                        Me.UcExportedVarMgr.Visible = True
                        Me.UcExportedVarCutListMgr.Visible = False
                        Me.UcExportedVarMgr.ShowVarInList(ucExportedVarMgr.enmTypeVar.BOMComponant)
                    Case 3

                        Me.UcExportedVarMgr.Visible = False
                        Me.UcExportedVarCutListMgr.Visible = True
                    Case 4
                        Me.UcExportedVarMgr.Visible = True
                        Me.UcExportedVarCutListMgr.Visible = False
                        Me.UcExportedVarMgr.ShowVarInList(ucExportedVarMgr.enmTypeVar.PDF)
                    Case 5
                        Me.UcExportedVarMgr.Visible = True
                        Me.UcExportedVarCutListMgr.Visible = False
                        Me.UcExportedVarMgr.ShowVarInList(ucExportedVarMgr.enmTypeVar.Folder)
                        blFolder = True
                End Select
                AddVarToList(blFolder)
            End If

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in swfcbTypeVar_SelectedIndexChanged", False)
            Me.ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

    End Sub

    Private Sub ucfArticleIdentifiant_Load(sender As Object, e As EventArgs) Handles ucfArticleIdentifiant.Load

    End Sub

    Private Sub UcExportedVarMgr_Load(sender As Object, e As EventArgs) Handles UcExportedVarMgr.Load

    End Sub

    ''' <summary>
    ''' Both option buttons share this handler; the help topic comes from the Tag of whichever
    ''' button was clicked, read late-bound.
    ''' </summary>
    Private Sub swfpbOptions_Click(sender As Object, e As EventArgs) Handles swfpbOptions.Click, swfpbOption1.Click
        ePDMGStandard.mcmyCAD.ShowHelp(sender.tag, "", Nothing)
    End Sub


End Class
