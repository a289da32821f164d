Imports ePDMGatewayStandard2014

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucTaskExportDocOptions
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucTaskExportDocOptions))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmsListViewMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.rbVdoc = New System.Windows.Forms.RadioButton()
        Me.rbWindows = New System.Windows.Forms.RadioButton()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.Title1 = New SYVERIO.Controls.RdWpfTitle.UserControlTitle()
        Me.upWindows = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.cbxStartExe = New System.Windows.Forms.CheckBox()
        Me.bSettingsExe = New System.Windows.Forms.Button()
        Me.swfpWinSync = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swflInfoWinSync = New System.Windows.Forms.Label()
        Me.swfcbWinSync = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.swflFolderSync = New System.Windows.Forms.Label()
        Me.swftxtFolderPreWinSync = New ucSelectFieldName()
        Me.swfpWinExport = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfcbWinExport = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.swftxtFolderPreWin = New ucSelectFieldName()
        Me.swfcbShowDialog = New System.Windows.Forms.CheckBox()
        Me.swfpbOptions1 = New System.Windows.Forms.PictureBox()
        Me.upVdoc = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfpbOptions = New System.Windows.Forms.PictureBox()
        Me.upAction = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfTypeAction = New System.Windows.Forms.ComboBox()
        Me.upNotif = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swtlpRight = New System.Windows.Forms.TableLayoutPanel()
        Me.swfcbActiveNotification = New System.Windows.Forms.CheckBox()
        Me.swfModifyAcces = New System.Windows.Forms.CheckBox()
        Me.swfnuLevelRights = New System.Windows.Forms.NumericUpDown()
        Me.swflLevelRights = New System.Windows.Forms.Label()
        Me.swfcbNotifAllAuto = New System.Windows.Forms.CheckBox()
        Me.lnotificationDefault = New System.Windows.Forms.Label()
        Me.swfcbModel = New System.Windows.Forms.ComboBox()
        Me.swfupPath = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfbModel = New System.Windows.Forms.Button()
        Me.swflModel = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.swflFolderSelect = New System.Windows.Forms.RadioButton()
        Me.UcPathDocSpace = New ucSelectFieldName()
        Me.swfcbShowConfirm = New System.Windows.Forms.CheckBox()
        Me.swfcbCreateFolder = New System.Windows.Forms.CheckBox()
        Me.swfcbShowDialogPath = New System.Windows.Forms.RadioButton()
        Me.UserPanelInfoConnect = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfbTechCenter = New System.Windows.Forms.Button()
        Me.swfbCheckConnection = New System.Windows.Forms.Button()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.swftxtURI = New System.Windows.Forms.TextBox()
        Me.swftxtUser = New System.Windows.Forms.TextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.swfpShowPassword = New System.Windows.Forms.PictureBox()
        Me.swftxtPassword = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.swfbSelectDoc = New System.Windows.Forms.Button()
        Me.swftxtFolderPreVdoc = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.swfupTimeOut = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.UserPanelFieldSystem = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.swfcbCheckinFile = New System.Windows.Forms.CheckBox()
        Me.UcSelectFieldType = New ucSelectFieldName()
        Me.UcSelectFieldDescription = New ucSelectFieldName()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.UcSelectFieldReference = New ucSelectFieldName()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.swflNumberDay = New System.Windows.Forms.Label()
        Me.nupDaytoArchive = New System.Windows.Forms.NumericUpDown()
        Me.CmsListViewMenu.SuspendLayout()
        Me.upWindows.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.swfpWinSync.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.swfpWinExport.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.swfpbOptions1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.upVdoc.SuspendLayout()
        CType(Me.swfpbOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.upAction.SuspendLayout()
        Me.upNotif.SuspendLayout()
        Me.swtlpRight.SuspendLayout()
        CType(Me.swfnuLevelRights, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.swfupPath.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.UserPanelInfoConnect.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.swfpShowPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.swfupTimeOut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UserPanelFieldSystem.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.nupDaytoArchive, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CmsListViewMenu
        '
        Me.CmsListViewMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiRemove})
        Me.CmsListViewMenu.Name = "CmsListViewMenu"
        Me.CmsListViewMenu.Size = New System.Drawing.Size(130, 26)
        '
        'tsmiRemove
        '
        Me.tsmiRemove.Image = CType(resources.GetObject("tsmiRemove.Image"), System.Drawing.Image)
        Me.tsmiRemove.Name = "tsmiRemove"
        Me.tsmiRemove.Size = New System.Drawing.Size(129, 22)
        Me.tsmiRemove.Text = "Supprimer"
        '
        'rbVdoc
        '
        Me.rbVdoc.AutoSize = True
        Me.rbVdoc.BackgroundImage = CType(resources.GetObject("rbVdoc.BackgroundImage"), System.Drawing.Image)
        Me.rbVdoc.Font = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        Me.rbVdoc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.rbVdoc.Location = New System.Drawing.Point(13, 91)
        Me.rbVdoc.Name = "rbVdoc"
        Me.rbVdoc.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.rbVdoc.Size = New System.Drawing.Size(243, 24)
        Me.rbVdoc.TabIndex = 100
        Me.rbVdoc.TabStop = True
        Me.rbVdoc.Text = "Export PDM Collaboration"
        Me.rbVdoc.UseVisualStyleBackColor = True
        '
        'rbWindows
        '
        Me.rbWindows.AutoSize = True
        Me.rbWindows.BackgroundImage = CType(resources.GetObject("rbWindows.BackgroundImage"), System.Drawing.Image)
        Me.rbWindows.Font = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        Me.rbWindows.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.rbWindows.Location = New System.Drawing.Point(13, 62)
        Me.rbWindows.Name = "rbWindows"
        Me.rbWindows.Padding = New System.Windows.Forms.Padding(1, 1, 1, 0)
        Me.rbWindows.Size = New System.Drawing.Size(164, 24)
        Me.rbWindows.TabIndex = 100
        Me.rbWindows.TabStop = True
        Me.rbWindows.Text = "Export Windows"
        Me.rbWindows.UseVisualStyleBackColor = True
        '
        'ElementHost1
        '
        Me.ElementHost1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ElementHost1.Location = New System.Drawing.Point(0, 0)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(639, 61)
        Me.ElementHost1.TabIndex = 129
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.Title1
        '
        'upWindows
        '
        Me.upWindows.AlwaysRefresh = True
        Me.upWindows.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upWindows.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.upWindows.BackColorTitle = System.Drawing.Color.Empty
        Me.upWindows.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.upWindows.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.upWindows.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.upWindows.BorderWidht = 1
        Me.upWindows.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Red
        Me.upWindows.Controls.Add(Me.TableLayoutPanel6)
        Me.upWindows.Controls.Add(Me.swfpWinSync)
        Me.upWindows.Controls.Add(Me.swfpWinExport)
        Me.upWindows.Controls.Add(Me.swfpbOptions1)
        Me.upWindows.Expand = False
        Me.upWindows.ExpandHight = 206
        Me.upWindows.ForeColor = System.Drawing.Color.Black
        Me.upWindows.Location = New System.Drawing.Point(9, 62)
        Me.upWindows.Name = "upWindows"
        Me.upWindows.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.eCollapsable
        Me.upWindows.ShowHighlight = False
        Me.upWindows.Size = New System.Drawing.Size(618, 206)
        Me.upWindows.StepLine = 5
        Me.upWindows.TabIndex = 128
        Me.upWindows.Tag = "AUTO"
        Me.upWindows.Title = ""
        Me.upWindows.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.upWindows.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel6.ColumnCount = 2
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.cbxStartExe, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.bSettingsExe, 1, 0)
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(9, 169)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(602, 26)
        Me.TableLayoutPanel6.TabIndex = 151
        '
        'cbxStartExe
        '
        Me.cbxStartExe.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbxStartExe.AutoSize = True
        Me.cbxStartExe.BackColor = System.Drawing.Color.Transparent
        Me.cbxStartExe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbxStartExe.ForeColor = System.Drawing.Color.Black
        Me.cbxStartExe.Location = New System.Drawing.Point(3, 4)
        Me.cbxStartExe.Name = "cbxStartExe"
        Me.cbxStartExe.Size = New System.Drawing.Size(218, 17)
        Me.cbxStartExe.TabIndex = 91
        Me.cbxStartExe.Text = "Lancer un executable aprés le traitement"
        Me.cbxStartExe.UseVisualStyleBackColor = False
        '
        'bSettingsExe
        '
        Me.bSettingsExe.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.bSettingsExe.Image = CType(resources.GetObject("bSettingsExe.Image"), System.Drawing.Image)
        Me.bSettingsExe.Location = New System.Drawing.Point(224, 1)
        Me.bSettingsExe.Margin = New System.Windows.Forms.Padding(0)
        Me.bSettingsExe.Name = "bSettingsExe"
        Me.bSettingsExe.Size = New System.Drawing.Size(32, 23)
        Me.bSettingsExe.TabIndex = 131
        Me.bSettingsExe.UseVisualStyleBackColor = True
        '
        'swfpWinSync
        '
        Me.swfpWinSync.AlwaysRefresh = True
        Me.swfpWinSync.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpWinSync.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.swfpWinSync.BackColorTitle = System.Drawing.Color.Empty
        Me.swfpWinSync.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.swfpWinSync.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.swfpWinSync.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfpWinSync.BorderWidht = 1
        Me.swfpWinSync.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Red
        Me.swfpWinSync.Controls.Add(Me.swflInfoWinSync)
        Me.swfpWinSync.Controls.Add(Me.swfcbWinSync)
        Me.swfpWinSync.Controls.Add(Me.TableLayoutPanel5)
        Me.swfpWinSync.Expand = False
        Me.swfpWinSync.ExpandHight = 108
        Me.swfpWinSync.ForeColor = System.Drawing.Color.Black
        Me.swfpWinSync.Location = New System.Drawing.Point(9, 118)
        Me.swfpWinSync.Name = "swfpWinSync"
        Me.swfpWinSync.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.eOnly_Title
        Me.swfpWinSync.ShowHighlight = False
        Me.swfpWinSync.Size = New System.Drawing.Size(604, 88)
        Me.swfpWinSync.StepLine = 2
        Me.swfpWinSync.TabIndex = 150
        Me.swfpWinSync.Title = ""
        Me.swfpWinSync.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.swfpWinSync.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'swflInfoWinSync
        '
        Me.swflInfoWinSync.Location = New System.Drawing.Point(22, 63)
        Me.swflInfoWinSync.Name = "swflInfoWinSync"
        Me.swflInfoWinSync.Size = New System.Drawing.Size(579, 31)
        Me.swflInfoWinSync.TabIndex = 150
        Me.swflInfoWinSync.Text = "Dossier racine qui contiendra les fichiers XML, l'arborescence des dossiers sera a" &
    "utomatiquement créé"
        '
        'swfcbWinSync
        '
        Me.swfcbWinSync.AutoSize = True
        Me.swfcbWinSync.BackColor = System.Drawing.Color.Transparent
        Me.swfcbWinSync.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.swfcbWinSync.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfcbWinSync.Location = New System.Drawing.Point(27, 3)
        Me.swfcbWinSync.Name = "swfcbWinSync"
        Me.swfcbWinSync.Size = New System.Drawing.Size(252, 22)
        Me.swfcbWinSync.TabIndex = 149
        Me.swfcbWinSync.Text = "Mode synchro Export\Import PDM"
        Me.swfcbWinSync.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.swflFolderSync, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.swftxtFolderPreWinSync, 1, 0)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(27, 29)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(577, 31)
        Me.TableLayoutPanel5.TabIndex = 148
        '
        'swflFolderSync
        '
        Me.swflFolderSync.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.swflFolderSync.AutoSize = True
        Me.swflFolderSync.Location = New System.Drawing.Point(3, 9)
        Me.swflFolderSync.Name = "swflFolderSync"
        Me.swflFolderSync.Size = New System.Drawing.Size(114, 13)
        Me.swflFolderSync.TabIndex = 101
        Me.swflFolderSync.Text = "Dossier preselectionné"
        '
        'swftxtFolderPreWinSync
        '
        Me.swftxtFolderPreWinSync.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtFolderPreWinSync.Location = New System.Drawing.Point(123, 3)
        Me.swftxtFolderPreWinSync.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.swftxtFolderPreWinSync.MinimumSize = New System.Drawing.Size(0, 28)
        Me.swftxtFolderPreWinSync.Name = "swftxtFolderPreWinSync"
        Me.swftxtFolderPreWinSync.ShowAddNewFileExtension = False
        Me.swftxtFolderPreWinSync.Size = New System.Drawing.Size(451, 28)
        Me.swftxtFolderPreWinSync.TabIndex = 134
        Me.swftxtFolderPreWinSync.TextValue = ""
        '
        'swfpWinExport
        '
        Me.swfpWinExport.AlwaysRefresh = True
        Me.swfpWinExport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpWinExport.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.swfpWinExport.BackColorTitle = System.Drawing.Color.Empty
        Me.swfpWinExport.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.swfpWinExport.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.swfpWinExport.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfpWinExport.BorderWidht = 1
        Me.swfpWinExport.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Red
        Me.swfpWinExport.Controls.Add(Me.swfcbWinExport)
        Me.swfpWinExport.Controls.Add(Me.TableLayoutPanel4)
        Me.swfpWinExport.Controls.Add(Me.swfcbShowDialog)
        Me.swfpWinExport.Expand = True
        Me.swfpWinExport.ExpandHight = 82
        Me.swfpWinExport.ForeColor = System.Drawing.Color.Black
        Me.swfpWinExport.Location = New System.Drawing.Point(9, 30)
        Me.swfpWinExport.Name = "swfpWinExport"
        Me.swfpWinExport.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.eOnly_Title
        Me.swfpWinExport.ShowHighlight = False
        Me.swfpWinExport.Size = New System.Drawing.Size(604, 82)
        Me.swfpWinExport.StepLine = 2
        Me.swfpWinExport.TabIndex = 149
        Me.swfpWinExport.Title = ""
        Me.swfpWinExport.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.swfpWinExport.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'swfcbWinExport
        '
        Me.swfcbWinExport.AutoSize = True
        Me.swfcbWinExport.BackColor = System.Drawing.Color.Transparent
        Me.swfcbWinExport.Checked = True
        Me.swfcbWinExport.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.swfcbWinExport.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfcbWinExport.Location = New System.Drawing.Point(28, 2)
        Me.swfcbWinExport.Name = "swfcbWinExport"
        Me.swfcbWinExport.Size = New System.Drawing.Size(111, 22)
        Me.swfcbWinExport.TabIndex = 150
        Me.swfcbWinExport.TabStop = True
        Me.swfcbWinExport.Text = "Mode Export"
        Me.swfcbWinExport.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.Label6, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.swftxtFolderPreWin, 1, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(27, 24)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(577, 31)
        Me.TableLayoutPanel4.TabIndex = 148
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(114, 13)
        Me.Label6.TabIndex = 101
        Me.Label6.Text = "Dossier preselectionné"
        '
        'swftxtFolderPreWin
        '
        Me.swftxtFolderPreWin.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtFolderPreWin.Location = New System.Drawing.Point(123, 3)
        Me.swftxtFolderPreWin.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.swftxtFolderPreWin.MinimumSize = New System.Drawing.Size(0, 28)
        Me.swftxtFolderPreWin.Name = "swftxtFolderPreWin"
        Me.swftxtFolderPreWin.ShowAddNewFileExtension = False
        Me.swftxtFolderPreWin.Size = New System.Drawing.Size(451, 28)
        Me.swftxtFolderPreWin.TabIndex = 134
        Me.swftxtFolderPreWin.TextValue = ""
        '
        'swfcbShowDialog
        '
        Me.swfcbShowDialog.AutoSize = True
        Me.swfcbShowDialog.Location = New System.Drawing.Point(27, 61)
        Me.swfcbShowDialog.Name = "swfcbShowDialog"
        Me.swfcbShowDialog.Size = New System.Drawing.Size(326, 17)
        Me.swfcbShowDialog.TabIndex = 135
        Me.swfcbShowDialog.Text = "Afficher une boite de dialgue pour définir l'emplacement d'export"
        Me.swfcbShowDialog.UseVisualStyleBackColor = True
        '
        'swfpbOptions1
        '
        Me.swfpbOptions1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpbOptions1.BackColor = System.Drawing.Color.Transparent
        Me.swfpbOptions1.Image = CType(resources.GetObject("swfpbOptions1.Image"), System.Drawing.Image)
        Me.swfpbOptions1.Location = New System.Drawing.Point(592, 3)
        Me.swfpbOptions1.Name = "swfpbOptions1"
        Me.swfpbOptions1.Size = New System.Drawing.Size(20, 20)
        Me.swfpbOptions1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.swfpbOptions1.TabIndex = 146
        Me.swfpbOptions1.TabStop = False
        Me.swfpbOptions1.Tag = "Windows"
        '
        'upVdoc
        '
        Me.upVdoc.AlwaysRefresh = True
        Me.upVdoc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upVdoc.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.upVdoc.BackColorTitle = System.Drawing.Color.Empty
        Me.upVdoc.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.upVdoc.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.upVdoc.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.upVdoc.BorderWidht = 1
        Me.upVdoc.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Red
        Me.upVdoc.Controls.Add(Me.swfpbOptions)
        Me.upVdoc.Controls.Add(Me.upAction)
        Me.upVdoc.Controls.Add(Me.upNotif)
        Me.upVdoc.Controls.Add(Me.swfupPath)
        Me.upVdoc.Controls.Add(Me.UserPanelInfoConnect)
        Me.upVdoc.Controls.Add(Me.UserPanelFieldSystem)
        Me.upVdoc.Expand = True
        Me.upVdoc.ExpandHight = 618
        Me.upVdoc.ForeColor = System.Drawing.Color.Black
        Me.upVdoc.Location = New System.Drawing.Point(9, 91)
        Me.upVdoc.Name = "upVdoc"
        Me.upVdoc.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.eCollapsable
        Me.upVdoc.ShowHighlight = False
        Me.upVdoc.Size = New System.Drawing.Size(618, 619)
        Me.upVdoc.StepLine = 5
        Me.upVdoc.TabIndex = 128
        Me.upVdoc.Tag = "Auto"
        Me.upVdoc.Title = ""
        Me.upVdoc.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.upVdoc.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swfpbOptions
        '
        Me.swfpbOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpbOptions.BackColor = System.Drawing.Color.Transparent
        Me.swfpbOptions.Image = CType(resources.GetObject("swfpbOptions.Image"), System.Drawing.Image)
        Me.swfpbOptions.Location = New System.Drawing.Point(592, 2)
        Me.swfpbOptions.Name = "swfpbOptions"
        Me.swfpbOptions.Size = New System.Drawing.Size(20, 20)
        Me.swfpbOptions.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.swfpbOptions.TabIndex = 145
        Me.swfpbOptions.TabStop = False
        Me.swfpbOptions.Tag = "MoovappsTechCenter1"
        '
        'upAction
        '
        Me.upAction.AlwaysRefresh = True
        Me.upAction.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upAction.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.upAction.BackColorTitle = System.Drawing.Color.Empty
        Me.upAction.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.upAction.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.upAction.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.upAction.BorderWidht = 1
        Me.upAction.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Red
        Me.upAction.Controls.Add(Me.swfTypeAction)
        Me.upAction.Expand = True
        Me.upAction.ExpandHight = 73
        Me.upAction.ForeColor = System.Drawing.Color.Black
        Me.upAction.Location = New System.Drawing.Point(4, 189)
        Me.upAction.Name = "upAction"
        Me.upAction.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.eOnly_Title
        Me.upAction.ShowHighlight = False
        Me.upAction.Size = New System.Drawing.Size(611, 27)
        Me.upAction.StepLine = 2
        Me.upAction.TabIndex = 5
        Me.upAction.Text = "Type d'action"
        Me.upAction.Title = "Type d'action"
        Me.upAction.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.upAction.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'swfTypeAction
        '
        Me.swfTypeAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfTypeAction.FormattingEnabled = True
        Me.swfTypeAction.Location = New System.Drawing.Point(140, 3)
        Me.swfTypeAction.Name = "swfTypeAction"
        Me.swfTypeAction.Size = New System.Drawing.Size(198, 21)
        Me.swfTypeAction.TabIndex = 0
        '
        'upNotif
        '
        Me.upNotif.AlwaysRefresh = True
        Me.upNotif.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upNotif.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.upNotif.BackColorTitle = System.Drawing.Color.Empty
        Me.upNotif.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.upNotif.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.upNotif.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.upNotif.BorderWidht = 1
        Me.upNotif.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Red
        Me.upNotif.Controls.Add(Me.swtlpRight)
        Me.upNotif.Expand = True
        Me.upNotif.ExpandHight = 73
        Me.upNotif.ForeColor = System.Drawing.Color.Black
        Me.upNotif.Location = New System.Drawing.Point(4, 374)
        Me.upNotif.Name = "upNotif"
        Me.upNotif.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.eOnly_Title
        Me.upNotif.ShowHighlight = False
        Me.upNotif.Size = New System.Drawing.Size(611, 109)
        Me.upNotif.StepLine = 2
        Me.upNotif.TabIndex = 3
        Me.upNotif.Text = "Droits/Notifications"
        Me.upNotif.Title = "Droits/Notifications"
        Me.upNotif.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.upNotif.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'swtlpRight
        '
        Me.swtlpRight.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swtlpRight.ColumnCount = 4
        Me.swtlpRight.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.swtlpRight.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.swtlpRight.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.swtlpRight.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.swtlpRight.Controls.Add(Me.swfcbActiveNotification, 0, 1)
        Me.swtlpRight.Controls.Add(Me.swfModifyAcces, 0, 0)
        Me.swtlpRight.Controls.Add(Me.swfnuLevelRights, 3, 0)
        Me.swtlpRight.Controls.Add(Me.swflLevelRights, 2, 0)
        Me.swtlpRight.Controls.Add(Me.swfcbNotifAllAuto, 0, 2)
        Me.swtlpRight.Controls.Add(Me.lnotificationDefault, 2, 1)
        Me.swtlpRight.Controls.Add(Me.swfcbModel, 3, 1)
        Me.swtlpRight.Location = New System.Drawing.Point(21, 27)
        Me.swtlpRight.Name = "swtlpRight"
        Me.swtlpRight.RowCount = 3
        Me.swtlpRight.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.swtlpRight.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.swtlpRight.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.swtlpRight.Size = New System.Drawing.Size(586, 75)
        Me.swtlpRight.TabIndex = 2
        '
        'swfcbActiveNotification
        '
        Me.swfcbActiveNotification.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.swfcbActiveNotification.AutoSize = True
        Me.swfcbActiveNotification.Location = New System.Drawing.Point(3, 29)
        Me.swfcbActiveNotification.Name = "swfcbActiveNotification"
        Me.swfcbActiveNotification.Size = New System.Drawing.Size(183, 17)
        Me.swfcbActiveNotification.TabIndex = 1
        Me.swfcbActiveNotification.Text = "Afficher la fênetre de notifications"
        Me.swfcbActiveNotification.UseVisualStyleBackColor = True
        '
        'swfModifyAcces
        '
        Me.swfModifyAcces.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.swfModifyAcces.AutoSize = True
        Me.swfModifyAcces.Location = New System.Drawing.Point(3, 4)
        Me.swfModifyAcces.Name = "swfModifyAcces"
        Me.swfModifyAcces.Size = New System.Drawing.Size(157, 17)
        Me.swfModifyAcces.TabIndex = 1
        Me.swfModifyAcces.Text = "Gérer les droits des dossiers"
        Me.swfModifyAcces.UseVisualStyleBackColor = True
        '
        'swfnuLevelRights
        '
        Me.swfnuLevelRights.Location = New System.Drawing.Point(434, 3)
        Me.swfnuLevelRights.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.swfnuLevelRights.Name = "swfnuLevelRights"
        Me.swfnuLevelRights.Size = New System.Drawing.Size(73, 20)
        Me.swfnuLevelRights.TabIndex = 2
        Me.swfnuLevelRights.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'swflLevelRights
        '
        Me.swflLevelRights.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.swflLevelRights.AutoSize = True
        Me.swflLevelRights.Location = New System.Drawing.Point(263, 6)
        Me.swflLevelRights.Name = "swflLevelRights"
        Me.swflLevelRights.Size = New System.Drawing.Size(143, 13)
        Me.swflLevelRights.TabIndex = 140
        Me.swflLevelRights.Text = "Niveau de dossier concerné:"
        '
        'swfcbNotifAllAuto
        '
        Me.swfcbNotifAllAuto.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.swfcbNotifAllAuto.AutoSize = True
        Me.swfcbNotifAllAuto.Location = New System.Drawing.Point(3, 54)
        Me.swfcbNotifAllAuto.Name = "swfcbNotifAllAuto"
        Me.swfcbNotifAllAuto.Size = New System.Drawing.Size(234, 17)
        Me.swfcbNotifAllAuto.TabIndex = 141
        Me.swfcbNotifAllAuto.Text = "Notifier automatiquement tous les utilisateurs"
        Me.swfcbNotifAllAuto.UseVisualStyleBackColor = True
        '
        'lnotificationDefault
        '
        Me.lnotificationDefault.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lnotificationDefault.AutoSize = True
        Me.lnotificationDefault.Location = New System.Drawing.Point(263, 31)
        Me.lnotificationDefault.Name = "lnotificationDefault"
        Me.lnotificationDefault.Size = New System.Drawing.Size(165, 13)
        Me.lnotificationDefault.TabIndex = 142
        Me.lnotificationDefault.Text = "Modéle de notification par défaut:"
        '
        'swfcbModel
        '
        Me.swfcbModel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfcbModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbModel.FormattingEnabled = True
        Me.swfcbModel.Location = New System.Drawing.Point(434, 28)
        Me.swfcbModel.Name = "swfcbModel"
        Me.swfcbModel.Size = New System.Drawing.Size(149, 21)
        Me.swfcbModel.TabIndex = 143
        '
        'swfupPath
        '
        Me.swfupPath.AlwaysRefresh = True
        Me.swfupPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfupPath.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.swfupPath.BackColorTitle = System.Drawing.Color.Empty
        Me.swfupPath.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.swfupPath.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.swfupPath.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfupPath.BorderWidht = 1
        Me.swfupPath.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Red
        Me.swfupPath.Controls.Add(Me.swfbModel)
        Me.swfupPath.Controls.Add(Me.swflModel)
        Me.swfupPath.Controls.Add(Me.TableLayoutPanel1)
        Me.swfupPath.Controls.Add(Me.swfcbShowConfirm)
        Me.swfupPath.Controls.Add(Me.swfcbCreateFolder)
        Me.swfupPath.Controls.Add(Me.swfcbShowDialogPath)
        Me.swfupPath.Expand = True
        Me.swfupPath.ExpandHight = 154
        Me.swfupPath.ForeColor = System.Drawing.Color.Black
        Me.swfupPath.Location = New System.Drawing.Point(4, 220)
        Me.swfupPath.Name = "swfupPath"
        Me.swfupPath.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.eOnly_Title
        Me.swfupPath.ShowHighlight = False
        Me.swfupPath.Size = New System.Drawing.Size(611, 151)
        Me.swfupPath.StepLine = 2
        Me.swfupPath.TabIndex = 2
        Me.swfupPath.Text = "Emplacement des fichiers dans l'espace documentaire"
        Me.swfupPath.Title = "Emplacement des fichiers dans l'espace documentaire"
        Me.swfupPath.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.swfupPath.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'swfbModel
        '
        Me.swfbModel.Location = New System.Drawing.Point(152, 23)
        Me.swfbModel.Name = "swfbModel"
        Me.swfbModel.Size = New System.Drawing.Size(106, 26)
        Me.swfbModel.TabIndex = 1
        Me.swfbModel.Text = "Gérer"
        Me.swfbModel.UseVisualStyleBackColor = True
        '
        'swflModel
        '
        Me.swflModel.AutoSize = True
        Me.swflModel.Location = New System.Drawing.Point(33, 30)
        Me.swflModel.Name = "swflModel"
        Me.swflModel.Size = New System.Drawing.Size(99, 13)
        Me.swflModel.TabIndex = 140
        Me.swflModel.Text = "Modèle de dossier: "
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.swflFolderSelect, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.UcPathDocSpace, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(21, 76)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(583, 29)
        Me.TableLayoutPanel1.TabIndex = 139
        '
        'swflFolderSelect
        '
        Me.swflFolderSelect.AutoSize = True
        Me.swflFolderSelect.Location = New System.Drawing.Point(3, 3)
        Me.swflFolderSelect.Name = "swflFolderSelect"
        Me.swflFolderSelect.Size = New System.Drawing.Size(181, 17)
        Me.swflFolderSelect.TabIndex = 3
        Me.swflFolderSelect.Text = "Selection automatique du dossier"
        Me.swflFolderSelect.UseVisualStyleBackColor = True
        '
        'UcPathDocSpace
        '
        Me.UcPathDocSpace.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcPathDocSpace.Location = New System.Drawing.Point(190, 3)
        Me.UcPathDocSpace.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.UcPathDocSpace.MinimumSize = New System.Drawing.Size(0, 28)
        Me.UcPathDocSpace.Name = "UcPathDocSpace"
        Me.UcPathDocSpace.ShowAddNewFileExtension = False
        Me.UcPathDocSpace.Size = New System.Drawing.Size(390, 28)
        Me.UcPathDocSpace.TabIndex = 4
        Me.UcPathDocSpace.Tag = "No translation"
        Me.UcPathDocSpace.TextValue = ""
        '
        'swfcbShowConfirm
        '
        Me.swfcbShowConfirm.AutoSize = True
        Me.swfcbShowConfirm.Location = New System.Drawing.Point(52, 108)
        Me.swfcbShowConfirm.Name = "swfcbShowConfirm"
        Me.swfcbShowConfirm.Size = New System.Drawing.Size(242, 17)
        Me.swfcbShowConfirm.TabIndex = 5
        Me.swfcbShowConfirm.Text = "Afficher une boite de dialogue de confirmation"
        Me.swfcbShowConfirm.UseVisualStyleBackColor = True
        '
        'swfcbCreateFolder
        '
        Me.swfcbCreateFolder.AutoSize = True
        Me.swfcbCreateFolder.Location = New System.Drawing.Point(52, 131)
        Me.swfcbCreateFolder.Name = "swfcbCreateFolder"
        Me.swfcbCreateFolder.Size = New System.Drawing.Size(173, 17)
        Me.swfcbCreateFolder.TabIndex = 6
        Me.swfcbCreateFolder.Text = "Créer le dossier si il n'existe pas"
        Me.swfcbCreateFolder.UseVisualStyleBackColor = True
        '
        'swfcbShowDialogPath
        '
        Me.swfcbShowDialogPath.AutoSize = True
        Me.swfcbShowDialogPath.Checked = True
        Me.swfcbShowDialogPath.Location = New System.Drawing.Point(24, 55)
        Me.swfcbShowDialogPath.Name = "swfcbShowDialogPath"
        Me.swfcbShowDialogPath.Size = New System.Drawing.Size(325, 17)
        Me.swfcbShowDialogPath.TabIndex = 2
        Me.swfcbShowDialogPath.TabStop = True
        Me.swfcbShowDialogPath.Text = "Afficher une boite de dialgue pour définir l'emplacement d'export"
        Me.swfcbShowDialogPath.UseVisualStyleBackColor = True
        '
        'UserPanelInfoConnect
        '
        Me.UserPanelInfoConnect.AlwaysRefresh = True
        Me.UserPanelInfoConnect.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserPanelInfoConnect.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanelInfoConnect.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanelInfoConnect.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UserPanelInfoConnect.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.UserPanelInfoConnect.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanelInfoConnect.BorderWidht = 1
        Me.UserPanelInfoConnect.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Red
        Me.UserPanelInfoConnect.Controls.Add(Me.swfbTechCenter)
        Me.UserPanelInfoConnect.Controls.Add(Me.swfbCheckConnection)
        Me.UserPanelInfoConnect.Controls.Add(Me.TableLayoutPanel3)
        Me.UserPanelInfoConnect.Expand = True
        Me.UserPanelInfoConnect.ExpandHight = 160
        Me.UserPanelInfoConnect.ForeColor = System.Drawing.Color.Black
        Me.UserPanelInfoConnect.Location = New System.Drawing.Point(4, 26)
        Me.UserPanelInfoConnect.Name = "UserPanelInfoConnect"
        Me.UserPanelInfoConnect.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.eOnly_Title
        Me.UserPanelInfoConnect.ShowHighlight = False
        Me.UserPanelInfoConnect.Size = New System.Drawing.Size(611, 160)
        Me.UserPanelInfoConnect.StepLine = 2
        Me.UserPanelInfoConnect.TabIndex = 1
        Me.UserPanelInfoConnect.Text = "Information de connection"
        Me.UserPanelInfoConnect.Title = "Information de connection"
        Me.UserPanelInfoConnect.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.UserPanelInfoConnect.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'swfbTechCenter
        '
        Me.swfbTechCenter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbTechCenter.Image = CType(resources.GetObject("swfbTechCenter.Image"), System.Drawing.Image)
        Me.swfbTechCenter.Location = New System.Drawing.Point(310, 2)
        Me.swfbTechCenter.Name = "swfbTechCenter"
        Me.swfbTechCenter.Size = New System.Drawing.Size(140, 23)
        Me.swfbTechCenter.TabIndex = 8
        Me.swfbTechCenter.Text = " Options TechCenter"
        Me.swfbTechCenter.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.swfbTechCenter.UseVisualStyleBackColor = True
        Me.swfbTechCenter.Visible = False
        '
        'swfbCheckConnection
        '
        Me.swfbCheckConnection.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbCheckConnection.Image = Global.Talsaro.EPDM.Gateway.My.Resources.Resources.Valid
        Me.swfbCheckConnection.Location = New System.Drawing.Point(456, 2)
        Me.swfbCheckConnection.Name = "swfbCheckConnection"
        Me.swfbCheckConnection.Size = New System.Drawing.Size(153, 23)
        Me.swfbCheckConnection.TabIndex = 7
        Me.swfbCheckConnection.Text = "Vérifier la connexion"
        Me.swfbCheckConnection.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.swfbCheckConnection.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Label3, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label4, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label7, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.Label5, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label2, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.swftxtURI, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.swftxtUser, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Panel3, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Panel1, 1, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Panel2, 1, 4)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(21, 25)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 5
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(590, 135)
        Me.TableLayoutPanel3.TabIndex = 1
        Me.TableLayoutPanel3.TabStop = True
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Identifiant:"
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Mot de passe:"
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 113)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 13)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Délai d'expiration:"
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 83)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Espace documentaire"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Adresse du serveur:"
        '
        'swftxtURI
        '
        Me.swftxtURI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtURI.Location = New System.Drawing.Point(119, 3)
        Me.swftxtURI.Name = "swftxtURI"
        Me.swftxtURI.Size = New System.Drawing.Size(468, 20)
        Me.swftxtURI.TabIndex = 1
        '
        'swftxtUser
        '
        Me.swftxtUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtUser.Location = New System.Drawing.Point(119, 28)
        Me.swftxtUser.Name = "swftxtUser"
        Me.swftxtUser.Size = New System.Drawing.Size(468, 20)
        Me.swftxtUser.TabIndex = 2
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.swfpShowPassword)
        Me.Panel3.Controls.Add(Me.swftxtPassword)
        Me.Panel3.Location = New System.Drawing.Point(116, 50)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(474, 25)
        Me.Panel3.TabIndex = 3
        '
        'swfpShowPassword
        '
        Me.swfpShowPassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpShowPassword.Image = CType(resources.GetObject("swfpShowPassword.Image"), System.Drawing.Image)
        Me.swfpShowPassword.Location = New System.Drawing.Point(444, 2)
        Me.swfpShowPassword.Name = "swfpShowPassword"
        Me.swfpShowPassword.Size = New System.Drawing.Size(20, 20)
        Me.swfpShowPassword.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.swfpShowPassword.TabIndex = 19
        Me.swfpShowPassword.TabStop = False
        '
        'swftxtPassword
        '
        Me.swftxtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtPassword.Location = New System.Drawing.Point(3, 2)
        Me.swftxtPassword.Name = "swftxtPassword"
        Me.swftxtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.swftxtPassword.Size = New System.Drawing.Size(429, 20)
        Me.swftxtPassword.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.swfbSelectDoc)
        Me.Panel1.Controls.Add(Me.swftxtFolderPreVdoc)
        Me.Panel1.Location = New System.Drawing.Point(116, 75)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(474, 30)
        Me.Panel1.TabIndex = 5
        Me.Panel1.TabStop = True
        '
        'swfbSelectDoc
        '
        Me.swfbSelectDoc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbSelectDoc.Location = New System.Drawing.Point(438, 1)
        Me.swfbSelectDoc.Name = "swfbSelectDoc"
        Me.swfbSelectDoc.Size = New System.Drawing.Size(33, 26)
        Me.swfbSelectDoc.TabIndex = 7
        Me.swfbSelectDoc.Text = "..."
        Me.swfbSelectDoc.UseVisualStyleBackColor = True
        '
        'swftxtFolderPreVdoc
        '
        Me.swftxtFolderPreVdoc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtFolderPreVdoc.Location = New System.Drawing.Point(3, 5)
        Me.swftxtFolderPreVdoc.Name = "swftxtFolderPreVdoc"
        Me.swftxtFolderPreVdoc.Size = New System.Drawing.Size(429, 20)
        Me.swftxtFolderPreVdoc.TabIndex = 6
        Me.swftxtFolderPreVdoc.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.swfupTimeOut)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Location = New System.Drawing.Point(116, 105)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(474, 30)
        Me.Panel2.TabIndex = 8
        '
        'swfupTimeOut
        '
        Me.swfupTimeOut.Location = New System.Drawing.Point(3, 6)
        Me.swfupTimeOut.Name = "swfupTimeOut"
        Me.swfupTimeOut.Size = New System.Drawing.Size(86, 20)
        Me.swfupTimeOut.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(95, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "secondes"
        '
        'UserPanelFieldSystem
        '
        Me.UserPanelFieldSystem.AlwaysRefresh = True
        Me.UserPanelFieldSystem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserPanelFieldSystem.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanelFieldSystem.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanelFieldSystem.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UserPanelFieldSystem.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.UserPanelFieldSystem.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanelFieldSystem.BorderWidht = 1
        Me.UserPanelFieldSystem.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Red
        Me.UserPanelFieldSystem.Controls.Add(Me.TableLayoutPanel2)
        Me.UserPanelFieldSystem.Expand = True
        Me.UserPanelFieldSystem.ExpandHight = 135
        Me.UserPanelFieldSystem.ForeColor = System.Drawing.Color.Black
        Me.UserPanelFieldSystem.Location = New System.Drawing.Point(4, 489)
        Me.UserPanelFieldSystem.Name = "UserPanelFieldSystem"
        Me.UserPanelFieldSystem.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.eOnly_Title
        Me.UserPanelFieldSystem.ShowHighlight = False
        Me.UserPanelFieldSystem.Size = New System.Drawing.Size(611, 115)
        Me.UserPanelFieldSystem.StepLine = 2
        Me.UserPanelFieldSystem.TabIndex = 4
        Me.UserPanelFieldSystem.Text = "Champs systeme"
        Me.UserPanelFieldSystem.Title = "Champs systeme"
        Me.UserPanelFieldSystem.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.UserPanelFieldSystem.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.swfcbCheckinFile, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.UcSelectFieldType, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.UcSelectFieldDescription, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label16, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.UcSelectFieldReference, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label12, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel4, 1, 3)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(21, 28)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 4
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(586, 84)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'swfcbCheckinFile
        '
        Me.swfcbCheckinFile.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.swfcbCheckinFile.AutoSize = True
        Me.swfcbCheckinFile.Location = New System.Drawing.Point(3, 58)
        Me.swfcbCheckinFile.Name = "swfcbCheckinFile"
        Me.swfcbCheckinFile.Size = New System.Drawing.Size(107, 17)
        Me.swfcbCheckinFile.TabIndex = 136
        Me.swfcbCheckinFile.Text = "Archiver le fichier"
        Me.swfcbCheckinFile.UseVisualStyleBackColor = True
        '
        'UcSelectFieldType
        '
        Me.UcSelectFieldType.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcSelectFieldType.Location = New System.Drawing.Point(116, 28)
        Me.UcSelectFieldType.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.UcSelectFieldType.MinimumSize = New System.Drawing.Size(0, 28)
        Me.UcSelectFieldType.Name = "UcSelectFieldType"
        Me.UcSelectFieldType.ShowAddNewFileExtension = False
        Me.UcSelectFieldType.Size = New System.Drawing.Size(467, 28)
        Me.UcSelectFieldType.TabIndex = 2
        Me.UcSelectFieldType.Tag = "No translation"
        Me.UcSelectFieldType.TextValue = ""
        '
        'UcSelectFieldDescription
        '
        Me.UcSelectFieldDescription.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcSelectFieldDescription.Location = New System.Drawing.Point(116, 3)
        Me.UcSelectFieldDescription.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.UcSelectFieldDescription.MinimumSize = New System.Drawing.Size(0, 28)
        Me.UcSelectFieldDescription.Name = "UcSelectFieldDescription"
        Me.UcSelectFieldDescription.ShowAddNewFileExtension = False
        Me.UcSelectFieldDescription.Size = New System.Drawing.Size(467, 28)
        Me.UcSelectFieldDescription.TabIndex = 1
        Me.UcSelectFieldDescription.Tag = "No translation"
        Me.UcSelectFieldDescription.TextValue = ""
        '
        'Label16
        '
        Me.Label16.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(3, 31)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(87, 13)
        Me.Label16.TabIndex = 31
        Me.Label16.Text = "Type document :"
        '
        'UcSelectFieldReference
        '
        Me.UcSelectFieldReference.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.UcSelectFieldReference.Location = New System.Drawing.Point(130, 3)
        Me.UcSelectFieldReference.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.UcSelectFieldReference.MinimumSize = New System.Drawing.Size(0, 28)
        Me.UcSelectFieldReference.Name = "UcSelectFieldReference"
        Me.UcSelectFieldReference.ShowAddNewFileExtension = False
        Me.UcSelectFieldReference.Size = New System.Drawing.Size(439, 28)
        Me.UcSelectFieldReference.TabIndex = 135
        Me.UcSelectFieldReference.Tag = "No translation"
        Me.UcSelectFieldReference.TextValue = ""
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(66, 13)
        Me.Label12.TabIndex = 30
        Me.Label12.Text = "Description :"
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.Controls.Add(Me.swflNumberDay)
        Me.Panel4.Controls.Add(Me.nupDaytoArchive)
        Me.Panel4.Location = New System.Drawing.Point(116, 53)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(467, 28)
        Me.Panel4.TabIndex = 137
        '
        'swflNumberDay
        '
        Me.swflNumberDay.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.swflNumberDay.AutoSize = True
        Me.swflNumberDay.Location = New System.Drawing.Point(89, 6)
        Me.swflNumberDay.Name = "swflNumberDay"
        Me.swflNumberDay.Size = New System.Drawing.Size(123, 13)
        Me.swflNumberDay.TabIndex = 32
        Me.swflNumberDay.Text = "jours aprés la publication"
        '
        'nupDaytoArchive
        '
        Me.nupDaytoArchive.Location = New System.Drawing.Point(8, 3)
        Me.nupDaytoArchive.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nupDaytoArchive.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nupDaytoArchive.Name = "nupDaytoArchive"
        Me.nupDaytoArchive.Size = New System.Drawing.Size(73, 20)
        Me.nupDaytoArchive.TabIndex = 3
        Me.nupDaytoArchive.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'ucTaskExportDocOptions
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.Controls.Add(Me.rbWindows)
        Me.Controls.Add(Me.ElementHost1)
        Me.Controls.Add(Me.rbVdoc)
        Me.Controls.Add(Me.upVdoc)
        Me.Controls.Add(Me.upWindows)
        Me.Name = "ucTaskExportDocOptions"
        Me.Size = New System.Drawing.Size(639, 713)
        Me.Tag = "Auto"
        Me.CmsListViewMenu.ResumeLayout(False)
        Me.upWindows.ResumeLayout(False)
        Me.upWindows.PerformLayout()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.swfpWinSync.ResumeLayout(False)
        Me.swfpWinSync.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.swfpWinExport.ResumeLayout(False)
        Me.swfpWinExport.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        CType(Me.swfpbOptions1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.upVdoc.ResumeLayout(False)
        Me.upVdoc.PerformLayout()
        CType(Me.swfpbOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.upAction.ResumeLayout(False)
        Me.upNotif.ResumeLayout(False)
        Me.swtlpRight.ResumeLayout(False)
        Me.swtlpRight.PerformLayout()
        CType(Me.swfnuLevelRights, System.ComponentModel.ISupportInitialize).EndInit()
        Me.swfupPath.ResumeLayout(False)
        Me.swfupPath.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.UserPanelInfoConnect.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.swfpShowPassword, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.swfupTimeOut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UserPanelFieldSystem.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.nupDaytoArchive, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents CmsListViewMenu As ContextMenuStrip
    Friend WithEvents tsmiRemove As ToolStripMenuItem
    Friend WithEvents UcExportedVarMgrArticle As ucExportedVarMgr
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents upWindows As myPDMPanel.UserPanel
    Friend WithEvents rbWindows As RadioButton
    Friend WithEvents rbVdoc As RadioButton
    Friend WithEvents upVdoc As myPDMPanel.UserPanel
    Friend WithEvents Label2 As Label
    Friend WithEvents swftxtPassword As TextBox
    Friend WithEvents swftxtUser As TextBox
    Friend WithEvents swftxtURI As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents swfbSelectDoc As Button
    Friend WithEvents swftxtFolderPreVdoc As TextBox
    Friend WithEvents swfcbShowDialog As CheckBox
    Friend WithEvents swftxtFolderPreWin As ucSelectFieldName
    Friend WithEvents UserPanelInfoConnect As myPDMPanel.UserPanel
    Friend WithEvents UserPanelFieldSystem As myPDMPanel.UserPanel
    Friend WithEvents UcSelectFieldDescription As ucSelectFieldName
    Friend WithEvents UcSelectFieldType As ucSelectFieldName
    Friend WithEvents UcSelectFieldReference As ucSelectFieldName
    Friend WithEvents Label16 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents swfupTimeOut As NumericUpDown
    Friend WithEvents Label7 As Label
    Friend WithEvents swfupPath As myPDMPanel.UserPanel
    Friend WithEvents UcPathDocSpace As ucSelectFieldName
    Friend WithEvents swfcbCreateFolder As CheckBox
    Friend WithEvents swfcbShowDialogPath As RadioButton
    Friend WithEvents swflFolderSelect As RadioButton
    Friend WithEvents swfcbShowConfirm As CheckBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents upNotif As myPDMPanel.UserPanel
    Friend WithEvents swfModifyAcces As CheckBox
    Friend WithEvents swfcbActiveNotification As CheckBox
    Friend WithEvents swfbModel As Button
    Friend WithEvents swflModel As Label
    Friend WithEvents swtlpRight As TableLayoutPanel
    Friend WithEvents swflLevelRights As Label
    Friend WithEvents swfnuLevelRights As NumericUpDown
    Friend WithEvents Label5 As Label
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents swfbCheckConnection As Button
    Friend WithEvents Panel3 As Panel
    Friend WithEvents swfpShowPassword As PictureBox
    Friend WithEvents ElementHost1 As Integration.ElementHost
    Friend Title1 As SYVERIO.Controls.RdWpfTitle.UserControlTitle
    Friend WithEvents upAction As myPDMPanel.UserPanel
    Friend WithEvents swfTypeAction As ComboBox
    Friend WithEvents swfpbOptions1 As PictureBox
    Friend WithEvents swfpbOptions As PictureBox
    Friend WithEvents swfpWinSync As myPDMPanel.UserPanel
    Friend WithEvents swflInfoWinSync As Label
    Friend WithEvents swfcbWinSync As RadioButton
    Friend WithEvents TableLayoutPanel5 As TableLayoutPanel
    Friend WithEvents swflFolderSync As Label
    Friend WithEvents swftxtFolderPreWinSync As ucSelectFieldName
    Friend WithEvents swfpWinExport As myPDMPanel.UserPanel
    Friend WithEvents swfcbWinExport As RadioButton
    Friend WithEvents TableLayoutPanel4 As TableLayoutPanel
    Friend WithEvents swfcbNotifAllAuto As CheckBox
    Friend WithEvents TableLayoutPanel6 As TableLayoutPanel
    Friend WithEvents cbxStartExe As CheckBox
    Friend WithEvents bSettingsExe As Button
    Friend WithEvents lnotificationDefault As Label
    Friend WithEvents swfcbModel As ComboBox
    Friend WithEvents swfcbCheckinFile As CheckBox
    Friend WithEvents Panel4 As Panel
    Friend WithEvents swflNumberDay As Label
    Friend WithEvents nupDaytoArchive As NumericUpDown
    Friend WithEvents swfbTechCenter As Button
End Class
