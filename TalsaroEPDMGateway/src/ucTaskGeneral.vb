Imports System.Text
Imports ePDMGatewayStandard2014
Imports ePDMGatewayStandard2014.myPDMPanel
Imports ePDMGatewayStandard2014.clmyCAD
Imports System.Data.Odbc

Partial Public Class ucTaskGeneral
    Private _rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData)

    Public Property rtcmTaskConfigMng() As TaskConfigurationManagement(Of TaskConfigData)
        Get
            Return _rtcmTaskConfigMng
        End Get
        Set(ByVal value As TaskConfigurationManagement(Of TaskConfigData))
            _rtcmTaskConfigMng = value
        End Set
    End Property

    Dim rtcmGeneralConfigMng As OptionsConfigManagement(Of EPDMGateway_GeneralOptions)
    Dim _rdmDictionaryManagementList As ePDMGatewayStandard2014.Talsaro.EPDMCore.Library.DictionaryManagement
    Dim _riedmVault As Global.EPDM.Interop.epdm.IEdmVault11
    Dim ePDMGStandard As ePDMGatewayStandard2014.Standard
    Dim redmCmd As Global.EPDM.Interop.epdm.EdmCmd
    Dim riedmTaskProperties As Global.EPDM.Interop.epdm.IEdmTaskProperties
    Dim stTaskName As String
    Dim stVersion As String
    Dim blload As Boolean
    Private _noSettings As Boolean

    Public Property noSettings() As Boolean
        Get
            Return _noSettings
        End Get
        Set(ByVal value As Boolean)
            _noSettings = value
        End Set
    End Property

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub
    Public Sub New(ByVal v_riedmVault As Global.EPDM.Interop.epdm.IEdmVault11, ByRef r_rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), ByVal _ePDMGStandard As ePDMGatewayStandard2014.Standard, ByVal _rtcmGeneralConfigMng As OptionsConfigManagement(Of EPDMGateway_GeneralOptions), ByVal _redmCmd As Global.EPDM.Interop.epdm.EdmCmd)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

        _riedmVault = v_riedmVault
        rtcmTaskConfigMng = r_rtcmTaskConfigMng
        rtcmGeneralConfigMng = _rtcmGeneralConfigMng
        ePDMGStandard = _ePDMGStandard
    End Sub

    Private WithEvents BackgroundWorker1 As New System.ComponentModel.BackgroundWorker With {.WorkerSupportsCancellation = True}

    Private Sub LoadDataBackground()
        BackgroundWorker1.RunWorkerAsync()
    End Sub
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        If Me.InvokeRequired Then
            Me.Invoke(New System.ComponentModel.DoWorkEventHandler(AddressOf BackgroundWorker1_DoWork), sender, e)
            Exit Sub
        End If
        Dim Traduction As Boolean = False
        Try
            ePDMGStandard.mcmyCAD.TraductionsForm(Me, Me, ToolTip1)
            ckbMenu.Checked = rtcmTaskConfigMng.Configuration.AddMenuEntry
            ckb3DReferencedOnDraw.Checked = rtcmTaskConfigMng.Configuration.Add3DreferencedOnDraw
            txtCmdMenu.Text = rtcmTaskConfigMng.Configuration.MenuCmd
            txtHelpStateBar.Text = rtcmTaskConfigMng.Configuration.MenuCmdHelpBar
            cbxAskUser.Checked = rtcmTaskConfigMng.Configuration.AskUser
            swfcbNotificationWindows.Checked = rtcmTaskConfigMng.Configuration.NotificationWindows
            swfcbNocheckArticle.Checked = rtcmTaskConfigMng.Configuration.NocheckArticle
            swfcbPlanification.Checked = rtcmTaskConfigMng.Configuration.Task_StartSchedulingList
            swfcbType.Items.Clear()
            swfcbType.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskGeneral.msg001", "", "", "", "", "", ""))
            swfcbType.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskGeneral.msg002", "", "", "", "", "", ""))
            swftxtSQLUser.Text = rtcmTaskConfigMng.Configuration.ExportSQLUser
            swftxtSQLPassword.Text = rtcmTaskConfigMng.Configuration.ExportSQLPassword


            Try
                Dim _rdmDictionaryListInfo As Dictionary(Of String, String)

                _rdmDictionaryListInfo = ePDMGStandard.mcPdm.GetAllListDocPublication(_riedmVault, _rdmDictionaryManagementList)

                swfbList.Items.Clear()
                For Each element As KeyValuePair(Of String, String) In _rdmDictionaryListInfo
                    swfbList.Items.Add(element.Key)
                Next
                swfbList.Text = rtcmTaskConfigMng.Configuration.Task_ListName


            Catch ex As Exception
                ePDMGStandard.myCAD_WriteInLog("Error in BackgroundWorker1_DoWork (list)", False)
                Call ePDMGStandard.myCAD_WriteErrInLog(ex, Err())
            End Try

            Select Case ePDMGStandard.mcmyCAD.TypeLicence
                Case e_TypeLicence.ePDMGateway_Isoflex
                    swfcbType.SelectedIndex = 0
                    swfcbType.Enabled = False
                    upIsoFlex.Visible = True
                    upIsoFlex.Expand = True
                    Traduction = True

                    Dim rdmDictionaryIsoflex As New ePDMGatewayStandard2014.Talsaro.EPDM.Library.DictionaryManagement(_riedmVault, "ePDMGateway-Isoflex", True)

                    swftxtCodeSoc.Text = rdmDictionaryIsoflex.GetValue("CodeSociete")
                    swftxtCodeCompl.Text = rdmDictionaryIsoflex.GetValue("CodeComplementaire")
                    swftxtCodeArt.Text = rdmDictionaryIsoflex.GetValue("CodeArticle")
                Case e_TypeLicence.ePDMGateway_CONF
                    swfcbType.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskGeneral.msg003", "", "", "", "", "", ""))
                    swfcbType.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskGeneral.msg003-1", "", "", "", "", "", ""))

                    swfcbType.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskGeneral.msg003-2", "", "", "", "", "", ""))
                    Traduction = True
                    upIsoFlex.Visible = False
                Case e_TypeLicence.ePDMGateway_SWRETAIL
                    swfcbType.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskGeneral.msg003-1", "", "", "", "", "", ""))
                    swfcbType.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskGeneral.msg003-2", "", "", "", "", "", ""))
                    Traduction = True
                    upIsoFlex.Visible = False
                Case e_TypeLicence.ePDMGateway_Isoflex_Doc
                    Traduction = True
                    swfcbType.Items.Clear()
                    swfcbType.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskGeneral.msg003-1", "", "", "", "", "", ""))
                    swfcbType.Items.Add(ePDMGStandard.mcmyCAD.Traduction2("ucTaskGeneral.msg003-2", "", "", "", "", "", ""))
                    swfcbType.SelectedIndex = 0
                Case e_TypeLicence.NoSelection
                    Traduction = True
                    Me.UserPanel2.Enabled = False

            End Select


            If rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.NoSelection Then
                swfcbType.SelectedIndex = 0
                swfcbType.Enabled = True
            Else
                Try
                    Select Case rtcmTaskConfigMng.Configuration.Task_ToolsUsed
                        Case TaskConfigData.ToolsName.Export
                            Me.Title1.mcHelpTitle = "OptionsExport"
                            swfcbType.SelectedIndex = rtcmTaskConfigMng.Configuration.Task_ToolsUsed
                            swfcbNocheckArticle.Visible = True
                            Exit Select
                        Case TaskConfigData.ToolsName.Import
                            Me.Title1.mcHelpTitle = "OptionsImport"
                            swfcbType.SelectedIndex = rtcmTaskConfigMng.Configuration.Task_ToolsUsed
                            swfcbNocheckArticle.Visible = False
                            Exit Select
                        Case TaskConfigData.ToolsName.ExportDocument
                            Me.Title1.mcHelpTitle = "OptionsDoc"
                            swfcbNocheckArticle.Visible = False
                            Select Case ePDMGStandard.mcmyCAD.TypeLicence
                                Case e_TypeLicence.ePDMGateway_Isoflex_Doc
                                    swfcbType.SelectedIndex = 0
                                Case e_TypeLicence.ePDMGateway_SWRETAIL
                                    swfcbType.SelectedIndex = 2
                                Case e_TypeLicence.ePDMGateway_CONF
                                    swfcbType.SelectedIndex = 3
                            End Select
                            Exit Select
                        Case TaskConfigData.ToolsName.List
                            Me.Title1.mcHelpTitle = "List"
                            swfcbNocheckArticle.Visible = False
                            Select Case ePDMGStandard.mcmyCAD.TypeLicence
                                Case e_TypeLicence.ePDMGateway_Isoflex_Doc
                                    swfcbType.SelectedIndex = 1
                                Case e_TypeLicence.ePDMGateway_SWRETAIL
                                    swfcbType.SelectedIndex = 3
                                Case e_TypeLicence.ePDMGateway_CONF
                                    swfcbType.SelectedIndex = 4
                            End Select

                            Exit Select
                        Case TaskConfigData.ToolsName.Migration
                            swfcbNocheckArticle.Visible = False

                            Select Case ePDMGStandard.mcmyCAD.TypeLicence
                                Case e_TypeLicence.ePDMGateway_CONF
                                    swfcbType.SelectedIndex = 2
                                Case e_TypeLicence.ePDMGateway_Isoflex_Doc
                                    swfcbType.SelectedIndex = 0
                            End Select

                    End Select

                    If rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Import Or rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.ExportDocument Or rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.List Then
                        cbxAskUser.Visible = False
                    End If
                    rtcmTaskConfigMng.Configuration.AddMenuEntry = ckbMenu.Checked
                    swfupContextMenu.Enabled = ckbMenu.Checked
                    swfcbType.Enabled = False
                Catch ex As Exception
                    swfcbType.SelectedIndex = 0
                    swfcbType.Enabled = True
                End Try
            End If
            Me.Enabled = Traduction

            If noSettings Then
                swfcbType.Enabled = True
            End If
            Me.Refresh()
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in BackgroundWorker1_DoWork", False)
            Call ePDMGStandard.myCAD_WriteErrInLog(ex, Err())
        End Try
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        blload = True
        Me.Title1.mcShowHelp = True
        If rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.List Then
            pListOptions.Visible = True
            swfcbPlanification.Visible = False
        Else
            If swfcbPlanification.Checked Then
                pListOptions.Visible = True
            Else
                pListOptions.Visible = False
            End If

        End If
        Me.Refresh()
    End Sub

    Public Sub LoadData(ByVal r_edmCmd As Global.EPDM.Interop.epdm.EdmCmd, ByVal _stTaskName As String, ByVal _stVersion As String)

        Try

            Me.Enabled = False
            stVersion = _stVersion
            ComboBoxLanguage.Items.Clear()
            ComboBoxLanguage.Items.Add(ePDMGStandard.mcmyCAD.Traduction("FR", "", "", "", "", ""))
            ComboBoxLanguage.Items.Add(ePDMGStandard.mcmyCAD.Traduction("EN", "", "", "", "", ""))
            ComboBoxLanguage.Items.Add(ePDMGStandard.mcmyCAD.Traduction("DE", "", "", "", "", ""))
            ComboBoxLanguage.SelectedIndex = rtcmGeneralConfigMng.Configuration.General_Language

            stTaskName = _stTaskName
            redmCmd = r_edmCmd
            If riedmTaskProperties Is Nothing Then
                riedmTaskProperties = r_edmCmd.mpoExtra
            End If
            LoadDataBackground()

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in LoadData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

    End Sub

    Public Sub StoreData(ByVal r_edmCmd As Global.EPDM.Interop.epdm.EdmCmd, ByRef rtcOptionG As OptionsConfigManagement(Of EPDMGateway_GeneralOptions))
        Dim edmTaskProp As Global.EPDM.Interop.epdm.IEdmTaskProperties
        Dim _myXmlConfBase As String = ""

        Try

            If BackgroundWorker1.IsBusy Then
                BackgroundWorker1.CancelAsync()
                Exit Sub
            End If
            rtcOptionG = rtcmGeneralConfigMng
            edmTaskProp = r_edmCmd.mpoExtra

            If edmTaskProp Is Nothing = False AndAlso rtcmTaskConfigMng Is Nothing = False Then

                Select Case ePDMGStandard.mcmyCAD.TypeLicence
                    Case e_TypeLicence.ePDMGateway_Isoflex_Doc
                        Select Case swfcbType.SelectedIndex
                            Case 0
                                rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.ExportDocument
                            Case 1
                                rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.List
                        End Select
                    Case e_TypeLicence.ePDMGateway_Isoflex
                        Select Case swfcbType.SelectedIndex
                            Case 0
                                rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Export
                            Case 1
                                rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Import
                        End Select
                    Case e_TypeLicence.ePDMGateway_SWRETAIL
                        Select Case swfcbType.SelectedIndex
                            Case 0
                                rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Export
                            Case 1
                                rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Import
                            Case 2
                                rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.ExportDocument
                            Case 3
                                rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.List
                        End Select
                    Case e_TypeLicence.ePDMGateway_CONF
                        Select Case swfcbType.SelectedIndex
                            Case 0
                                rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Export
                            Case 1
                                rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Import
                            Case 2
                                rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Migration
                            Case 3
                                rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.ExportDocument
                            Case 4
                                rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.List
                        End Select
                    Case e_TypeLicence.NoSelection
                        Me.Enabled = False
                End Select
                rtcmTaskConfigMng.Configuration.MenuCmd = txtCmdMenu.Text
                rtcmTaskConfigMng.Configuration.MenuCmdHelpBar = txtHelpStateBar.Text
                rtcmTaskConfigMng.Configuration.AskUser = cbxAskUser.Checked
                rtcmTaskConfigMng.Configuration.NotificationWindows = swfcbNotificationWindows.Checked
                rtcmTaskConfigMng.Configuration.NocheckArticle = swfcbNocheckArticle.Checked
                rtcmTaskConfigMng.Configuration.ImportSQLUser = swftxtSQLUser.Text
                rtcmTaskConfigMng.Configuration.ImportSQLPassword = swftxtSQLPassword.Text
                rtcmTaskConfigMng.Configuration.ExportSQLUser = swftxtSQLUser.Text
                rtcmTaskConfigMng.Configuration.ExportSQLPassword = swftxtSQLPassword.Text
                rtcmTaskConfigMng.Configuration.Task_ListName = swfbList.Text

                If rtcmTaskConfigMng.SaveConfigurationToConfigString(_myXmlConfBase) Then
                    If _myXmlConfBase <> "" Then
                        edmTaskProp.SetValEx("Set-" + edmTaskProp.TaskName, _myXmlConfBase)
                        edmTaskProp.SetValEx("ePDMGateway-Settings", _myXmlConfBase)
                    End If
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in StoreData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
        r_edmCmd.mbCancel = True
    End Sub

    Private Sub ckbMenu_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbMenu.CheckedChanged
        Try

            rtcmTaskConfigMng.Configuration.AddMenuEntry = ckbMenu.Checked
            swfupContextMenu.Enabled = ckbMenu.Checked
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in ckbMenu_CheckedChanged", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub swfbLoadData_Click(ByVal sender As Object, ByVal e As EventArgs) Handles swfbLoadData.Click
        Dim st As String
        Dim edmSetupPage() As Global.EPDM.Interop.epdm.EdmTaskSetupPage = Nothing

        Try
            OpenFileDialog1.Filter = ePDMGStandard.mcmyCAD.Traduction2("ucTaskGeneral.msg005", "", "", "", "", "", "")
            OpenFileDialog1.FilterIndex = 1
            OpenFileDialog1.FileName = ""
            If OpenFileDialog1.ShowDialog <> System.Windows.Forms.DialogResult.Cancel Then
                If (System.IO.File.Exists((OpenFileDialog1.FileName))) Then
                    st = System.IO.File.ReadAllText(OpenFileDialog1.FileName, System.Text.Encoding.UTF8)
                    If st = "" Then
                        MsgBox(ePDMGStandard.mcmyCAD.Traduction2("ucTaskGeneral.msg006", "", "", "", "", "", ""), MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                    If rtcmTaskConfigMng.LoadConfigurationFromConfigString(st) = False Then
                        MsgBox(ePDMGStandard.mcmyCAD.Traduction2("ucTaskGeneral.msg006", "", "", "", "", "", ""), MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If


                    riedmTaskProperties.GetSetupPages(edmSetupPage)
                    For Each Page As Global.EPDM.Interop.epdm.EdmTaskSetupPage In edmSetupPage
                        If (Page.mpoPageImpl.name = "ucTaskGeneral") Then
                            Me.LoadData(redmCmd, stTaskName, stVersion)
                        Else
                            If Page.mpoPageImpl.name = "ucTaskBOM" Then
                                Page.mpoPageImpl.LoadData(redmCmd, riedmTaskProperties)
                            Else
                                Page.mpoPageImpl.LoadData(redmCmd)
                            End If

                        End If
                    Next
                    Me.Refresh()
                    MsgBox(ePDMGStandard.mcmyCAD.Traduction2("ucTaskGeneral.msg007", "", "", "", "", "", ""), MsgBoxStyle.Information)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub swfbSaveData_Click(ByVal sender As Object, ByVal e As EventArgs) Handles swfbSaveData.Click
        Dim _myXmlConfBase As String = ""

        Dim edmSetupPage() As Global.EPDM.Interop.epdm.EdmTaskSetupPage = Nothing
        Try
            SaveFileDialog1.Filter = ePDMGStandard.mcmyCAD.Traduction2("ucTaskGeneral.msg005", "", "", "", "", "", "")
            SaveFileDialog1.FilterIndex = 1
            SaveFileDialog1.FileName = ""
            If SaveFileDialog1.ShowDialog <> System.Windows.Forms.DialogResult.Cancel Then

                riedmTaskProperties.GetSetupPages(edmSetupPage)
                For Each Page As Global.EPDM.Interop.epdm.EdmTaskSetupPage In edmSetupPage
                    If (Page.mpoPageImpl.name = "ucTaskGeneral") Then
                        Call Me.StoreData(redmCmd, rtcmGeneralConfigMng)
                    Else
                        Page.mpoPageImpl.StoreData(redmCmd)
                    End If

                Next
                Try
                    _myXmlConfBase = DirectCast(riedmTaskProperties.GetValEx("ePDMGateway-Settings"), String)
                    If _myXmlConfBase = "" Then
                        _myXmlConfBase = DirectCast(riedmTaskProperties.GetValEx(riedmTaskProperties.TaskName), String)
                    End If
                Catch
                End Try

                If _myXmlConfBase <> "" Then
                    If System.IO.File.Exists(SaveFileDialog1.FileName) Then
                        Try
                            System.IO.File.Delete(SaveFileDialog1.FileName)
                        Catch ex As Exception
                        End Try
                    End If
                    System.IO.File.AppendAllText(SaveFileDialog1.FileName, _myXmlConfBase, System.Text.Encoding.UTF8)

                End If

            End If
            Me.Refresh()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub ucTaskGeneral_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub swftxtSQLUser_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swftxtSQLUser.TextChanged
        rtcmTaskConfigMng.Configuration.ExportSQLUser = swftxtSQLUser.Text
    End Sub

    Private Sub swftxtSQLPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swftxtSQLPassword.TextChanged
        rtcmTaskConfigMng.Configuration.ExportSQLPassword = swftxtSQLPassword.Text
    End Sub

    Private Sub swfbShowLicence_Click(ByVal sender As Object, ByVal e As EventArgs) Handles swfbShowLicence.Click
        ePDMGStandard.mcmyCAD.RegistrationsPDM(stVersion, _riedmVault.Name, _riedmVault, enmShowRegistration.ShowEditorLicence, False)
    End Sub

    Private Sub txtCmdMenu_TextChanged(sender As Object, e As EventArgs) Handles txtCmdMenu.TextChanged

    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub swfcbType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles swfcbType.SelectedIndexChanged
        Dim _riedmTaskSetupPage As Global.EPDM.Interop.epdm.EdmTaskSetupPage()

        If blload AndAlso Me.Enabled AndAlso swfcbType.SelectedIndex <> 0 Then
            MessageBox.Show(ePDMGStandard.mcmyCAD.Traduction2("ucTaskGeneral.msg004", "", "", "", "", "", ""),
                            "PDM Gateway",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)

            Select Case ePDMGStandard.mcmyCAD.TypeLicence
                Case e_TypeLicence.ePDMGateway_Isoflex_Doc
                    txtCmdMenu.Text = "Lanralio TechCenter"
                    If swfcbType.SelectedIndex <> 1 Then
                        swfcbPlanification.Visible = True
                    Else
                        swfcbPlanification.Visible = False
                    End If
                Case e_TypeLicence.ePDMGateway_SWRETAIL
                    If swfcbType.SelectedIndex = 2 Then
                        txtCmdMenu.Text = "Lanralio TechCenter"
                    End If
                    If swfcbType.SelectedIndex <> 1 AndAlso swfcbType.SelectedIndex <> 3 Then
                        swfcbPlanification.Visible = True
                    Else
                        swfcbPlanification.Visible = False
                    End If
                Case e_TypeLicence.ePDMGateway_CONF
                    If swfcbType.SelectedIndex = 3 Then
                        txtCmdMenu.Text = "Lanralio TechCenter"
                    End If
                    If swfcbType.SelectedIndex <> 1 AndAlso swfcbType.SelectedIndex <> 4 Then
                        swfcbPlanification.Visible = True
                    Else
                        swfcbPlanification.Visible = False
                    End If
            End Select


            _riedmTaskSetupPage = Nothing
            riedmTaskProperties.GetSetupPages(_riedmTaskSetupPage)
            For Each Page In _riedmTaskSetupPage
                Try
                    If Page.mpoPageImpl.name <> "ucTaskGeneral" AndAlso Page.mpoPageImpl Is Nothing = False Then
                        Page.mpoPageImpl.Enabled = False
                    End If
                Catch ex As Exception

                End Try

            Next
        End If

    End Sub


    Private Sub ComboBoxLanguage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxLanguage.SelectedIndexChanged
        Select Case ComboBoxLanguage.SelectedIndex
            Case 0
                rtcmGeneralConfigMng.Configuration.General_Language = ComboBoxLanguage.SelectedIndex
            Case 1
                rtcmGeneralConfigMng.Configuration.General_Language = ComboBoxLanguage.SelectedIndex
            Case 2
                rtcmGeneralConfigMng.Configuration.General_Language = ComboBoxLanguage.SelectedIndex
            Case Else
        End Select
    End Sub

    Private Sub swfbTestConnection_Click(sender As Object, e As EventArgs) Handles swfbTestConnection.Click
        Try
            Dim DBServer As String = ""
            Dim DBName As String = ""
            ePDMGStandard.mcPdm.GetDbServerAndDbName(DBServer, DBName, _riedmVault)
            Dim connectionString As String = String.Format("Provider=sqloledb;Data Source={0};Initial Catalog={1};Persist Security Info=True;User ID={2};Password={3}", DBServer, DBName, swftxtSQLUser.Text, swftxtSQLPassword.Text)
            Using con As New OleDb.OleDbConnection(connectionString)
            ePDMGStandard.myCAD_WriteInLog("DataBase " + DBName, False)
            ePDMGStandard.myCAD_WriteInLog("DBServer " + DBServer, False)
            ePDMGStandard.myCAD_WriteInLog("Connection string " + String.Format("Provider=sqloledb;Data Source={0};Initial Catalog={1};Persist Security Info=True;User ID={2};Password=****", DBServer, DBName, swftxtSQLUser.Text), False)

            con.Open()

            MessageBox.Show(ePDMGStandard.mcmyCAD.Traduction2("ucTaskGeneral.msg009", "", "", "", "", "", "") + con.State.ToString, "PDM Gateway", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Using

        Catch ex As Exception
            MessageBox.Show(ePDMGStandard.mcmyCAD.Traduction2("ucTaskGeneral.msg009", "", "", "", "", "", "") + ex.Message, "PDM Gateway", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub swfcbPlanification_CheckedChanged(sender As Object, e As EventArgs) Handles swfcbPlanification.CheckedChanged
        If blload Then
            pListOptions.Visible = swfcbPlanification.Checked
            If swfcbPlanification.Checked Then
                MessageBox.Show(ePDMGStandard.mcmyCAD.Traduction2("myPDMtools.msg024", "", "", "", "", "", ""),
                            "PDM Gateway",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
            End If
            rtcmTaskConfigMng.Configuration.Task_StartSchedulingList = swfcbPlanification.Checked
        End If
    End Sub

    Private Sub swfbAddList_Click(sender As Object, e As EventArgs) Handles swfbAddList.Click

        Dim strinput As String = InputBox(ePDMGStandard.mcmyCAD.Traduction2("DocPublication.msg075", "", "", "", "", "", ""))

        If strinput <> "" Then
            For Each element In swfbList.Items
                If CType(element, String) = strinput Then
                    Exit Sub
                End If
            Next

            If _rdmDictionaryManagementList.SetValue(strinput, "") Then
                swfbList.Items.Add(strinput)
            End If
        End If


    End Sub

    Private Sub swfbClearList_Click(sender As Object, e As EventArgs) Handles swfbClearList.Click
        If swfbList.Text <> "" Then
            If MessageBox.Show(ePDMGStandard.mcmyCAD.Traduction2("DocPublication.msg076", "", "", "", "", "", "") + swfbList.Text, "PDM Gateway", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Yes Then
                _rdmDictionaryManagementList.RemoveKey(swfbList.Text)
                _rdmDictionaryManagementList.Refresh()

                Dim _rdmDictionaryListInfo As Dictionary(Of String, String) = _rdmDictionaryManagementList.GetAllPair()

                swfbList.Items.Clear()
                For Each element As KeyValuePair(Of String, String) In _rdmDictionaryListInfo
                    swfbList.Items.Add(element.Key)
                Next
            End If
        End If
    End Sub

    Private Sub swfcbShowList_Click(sender As Object, e As EventArgs) Handles swfcbShowList.Click

        Dim rswfShowList As New swfShowList
        rswfShowList.Vault = _riedmVault
        rswfShowList._rdmDictionaryManagement = _rdmDictionaryManagementList
        rswfShowList.myPDMstandard = ePDMGStandard
        rswfShowList.ListName = swfbList.Text
        rswfShowList.r_rtcmTaskGeneral = rtcmGeneralConfigMng
        rswfShowList.ShowDialog()
        rswfShowList.Dispose()


    End Sub

    Private Sub swbSettingList_Click(sender As Object, e As EventArgs) Handles swbSettingList.Click
        Dim swfshowListOption As New swfShowListOptions

        swfshowListOption.LoadData(_riedmVault, rtcmTaskConfigMng, rtcmGeneralConfigMng, ePDMGStandard)

        If swfshowListOption.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            swfshowListOption.StoreData(rtcmTaskConfigMng, rtcmGeneralConfigMng)
        End If

        swfshowListOption.Dispose()
        swfshowListOption = Nothing

    End Sub

    Private Sub swfbList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles swfbList.SelectedIndexChanged

    End Sub

    Private Sub ckb3DReferencedOnDraw_CheckedChanged(sender As Object, e As EventArgs) Handles ckb3DReferencedOnDraw.CheckedChanged
        Try
            rtcmTaskConfigMng.Configuration.Add3DreferencedOnDraw = ckb3DReferencedOnDraw.Checked
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in ckb3DReferencedOnDraw_CheckedChanged", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

End Class
