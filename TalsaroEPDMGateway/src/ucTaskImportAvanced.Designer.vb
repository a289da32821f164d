<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTaskImportAvanced
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucTaskImportAvanced))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmsListViewMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.UserPanel1 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfpbOptions = New System.Windows.Forms.PictureBox()
        Me.swfcbxStates = New System.Windows.Forms.ComboBox()
        Me.swfcbxWorkFlows = New System.Windows.Forms.ComboBox()
        Me.swftxtTransitionComment = New System.Windows.Forms.TextBox()
        Me.label8 = New System.Windows.Forms.Label()
        Me.label9 = New System.Windows.Forms.Label()
        Me.label10 = New System.Windows.Forms.Label()
        Me.UserPanel2 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfpbOptions1 = New System.Windows.Forms.PictureBox()
        Me.swfrbTargetFolderInXml = New System.Windows.Forms.RadioButton()
        Me.swfrbTargetFolder = New System.Windows.Forms.RadioButton()
        Me.swfcbCreateArticle = New System.Windows.Forms.CheckBox()
        Me.btnImportFolder = New System.Windows.Forms.Button()
        Me.swftxtPathImport = New System.Windows.Forms.TextBox()
        Me.Label1 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swflvTemplates = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.swftsIco = New System.Windows.Forms.ToolStrip()
        Me.swftsAddModel = New System.Windows.Forms.ToolStripButton()
        Me.swftsDeleteModel = New System.Windows.Forms.ToolStripButton()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.Title1 = New SYVERIO.Controls.RdWpfTitle.UserControlTitle()
        Me.CmsListViewMenu.SuspendLayout()
        Me.UserPanel1.SuspendLayout()
        CType(Me.swfpbOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UserPanel2.SuspendLayout()
        CType(Me.swfpbOptions1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Label1.SuspendLayout()
        Me.swftsIco.SuspendLayout()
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
        'UserPanel1
        '
        Me.UserPanel1.AlwaysRefresh = True
        Me.UserPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanel1.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel1.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UserPanel1.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.UserPanel1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel1.BorderWidht = 1
        Me.UserPanel1.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.GradientVertical
        Me.UserPanel1.Controls.Add(Me.swfpbOptions)
        Me.UserPanel1.Controls.Add(Me.swfcbxStates)
        Me.UserPanel1.Controls.Add(Me.swfcbxWorkFlows)
        Me.UserPanel1.Controls.Add(Me.swftxtTransitionComment)
        Me.UserPanel1.Controls.Add(Me.label8)
        Me.UserPanel1.Controls.Add(Me.label9)
        Me.UserPanel1.Controls.Add(Me.label10)
        Me.UserPanel1.Expand = True
        Me.UserPanel1.ExpandHight = 200
        Me.UserPanel1.ForeColor = System.Drawing.Color.Black
        Me.UserPanel1.Location = New System.Drawing.Point(9, 67)
        Me.UserPanel1.Name = "UserPanel1"
        Me.UserPanel1.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.LineTitle
        Me.UserPanel1.ShowHighlight = False
        Me.UserPanel1.Size = New System.Drawing.Size(595, 193)
        Me.UserPanel1.StepLine = 15
        Me.UserPanel1.TabIndex = 128
        Me.UserPanel1.Text = "Destination des documents en mode Import Perimes"
        Me.UserPanel1.Title = "Destination des documents en mode Import Perimes"
        Me.UserPanel1.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel1.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swfpbOptions
        '
        Me.swfpbOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpbOptions.BackColor = System.Drawing.Color.Transparent
        Me.swfpbOptions.Image = CType(resources.GetObject("swfpbOptions.Image"), System.Drawing.Image)
        Me.swfpbOptions.Location = New System.Drawing.Point(569, 2)
        Me.swfpbOptions.Name = "swfpbOptions"
        Me.swfpbOptions.Size = New System.Drawing.Size(20, 20)
        Me.swfpbOptions.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.swfpbOptions.TabIndex = 148
        Me.swfpbOptions.TabStop = False
        Me.swfpbOptions.Tag = "ImportAdvanced1"
        '
        'swfcbxStates
        '
        Me.swfcbxStates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbxStates.FormattingEnabled = True
        Me.swfcbxStates.Location = New System.Drawing.Point(16, 99)
        Me.swfcbxStates.Name = "swfcbxStates"
        Me.swfcbxStates.Size = New System.Drawing.Size(346, 21)
        Me.swfcbxStates.TabIndex = 71
        '
        'swfcbxWorkFlows
        '
        Me.swfcbxWorkFlows.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbxWorkFlows.FormattingEnabled = True
        Me.swfcbxWorkFlows.Location = New System.Drawing.Point(16, 57)
        Me.swfcbxWorkFlows.Name = "swfcbxWorkFlows"
        Me.swfcbxWorkFlows.Size = New System.Drawing.Size(346, 21)
        Me.swfcbxWorkFlows.TabIndex = 70
        '
        'swftxtTransitionComment
        '
        Me.swftxtTransitionComment.Location = New System.Drawing.Point(16, 142)
        Me.swftxtTransitionComment.Multiline = True
        Me.swftxtTransitionComment.Name = "swftxtTransitionComment"
        Me.swftxtTransitionComment.Size = New System.Drawing.Size(555, 39)
        Me.swftxtTransitionComment.TabIndex = 69
        '
        'label8
        '
        Me.label8.AutoSize = True
        Me.label8.Location = New System.Drawing.Point(13, 125)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(128, 13)
        Me.label8.TabIndex = 68
        Me.label8.Text = "Commentaire de transition"
        '
        'label9
        '
        Me.label9.AutoSize = True
        Me.label9.Location = New System.Drawing.Point(13, 83)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(95, 13)
        Me.label9.TabIndex = 67
        Me.label9.Text = "Etat de destination"
        '
        'label10
        '
        Me.label10.AutoSize = True
        Me.label10.Location = New System.Drawing.Point(13, 41)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(72, 13)
        Me.label10.TabIndex = 66
        Me.label10.Text = "Flux de travail"
        '
        'UserPanel2
        '
        Me.UserPanel2.AlwaysRefresh = True
        Me.UserPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserPanel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanel2.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel2.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UserPanel2.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.UserPanel2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel2.BorderWidht = 1
        Me.UserPanel2.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.GradientVertical
        Me.UserPanel2.Controls.Add(Me.swfpbOptions1)
        Me.UserPanel2.Controls.Add(Me.swfrbTargetFolderInXml)
        Me.UserPanel2.Controls.Add(Me.swfrbTargetFolder)
        Me.UserPanel2.Controls.Add(Me.swfcbCreateArticle)
        Me.UserPanel2.Controls.Add(Me.btnImportFolder)
        Me.UserPanel2.Controls.Add(Me.swftxtPathImport)
        Me.UserPanel2.Controls.Add(Me.Label1)
        Me.UserPanel2.Expand = True
        Me.UserPanel2.ExpandHight = 200
        Me.UserPanel2.ForeColor = System.Drawing.Color.Black
        Me.UserPanel2.Location = New System.Drawing.Point(9, 266)
        Me.UserPanel2.Name = "UserPanel2"
        Me.UserPanel2.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.LineTitle
        Me.UserPanel2.ShowHighlight = False
        Me.UserPanel2.Size = New System.Drawing.Size(595, 331)
        Me.UserPanel2.StepLine = 15
        Me.UserPanel2.TabIndex = 128
        Me.UserPanel2.Title = ""
        Me.UserPanel2.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.UserPanel2.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swfpbOptions1
        '
        Me.swfpbOptions1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpbOptions1.BackColor = System.Drawing.Color.Transparent
        Me.swfpbOptions1.Image = CType(resources.GetObject("swfpbOptions1.Image"), System.Drawing.Image)
        Me.swfpbOptions1.Location = New System.Drawing.Point(572, 2)
        Me.swfpbOptions1.Name = "swfpbOptions1"
        Me.swfpbOptions1.Size = New System.Drawing.Size(20, 20)
        Me.swfpbOptions1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.swfpbOptions1.TabIndex = 148
        Me.swfpbOptions1.TabStop = False
        Me.swfpbOptions1.Tag = "ImportAdvanced2"
        '
        'swfrbTargetFolderInXml
        '
        Me.swfrbTargetFolderInXml.AutoSize = True
        Me.swfrbTargetFolderInXml.Location = New System.Drawing.Point(16, 87)
        Me.swfrbTargetFolderInXml.Name = "swfrbTargetFolderInXml"
        Me.swfrbTargetFolderInXml.Size = New System.Drawing.Size(224, 17)
        Me.swfrbTargetFolderInXml.TabIndex = 134
        Me.swfrbTargetFolderInXml.Text = "Emplacement défini dans le fichier d'import"
        Me.swfrbTargetFolderInXml.UseVisualStyleBackColor = True
        '
        'swfrbTargetFolder
        '
        Me.swfrbTargetFolder.AutoSize = True
        Me.swfrbTargetFolder.Location = New System.Drawing.Point(16, 36)
        Me.swfrbTargetFolder.Name = "swfrbTargetFolder"
        Me.swfrbTargetFolder.Size = New System.Drawing.Size(214, 17)
        Me.swfrbTargetFolder.TabIndex = 133
        Me.swfrbTargetFolder.Text = "Emplacement de destination des fichiers"
        Me.swfrbTargetFolder.UseVisualStyleBackColor = True
        '
        'swfcbCreateArticle
        '
        Me.swfcbCreateArticle.AutoSize = True
        Me.swfcbCreateArticle.BackgroundImage = CType(resources.GetObject("swfcbCreateArticle.BackgroundImage"), System.Drawing.Image)
        Me.swfcbCreateArticle.Font = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        Me.swfcbCreateArticle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfcbCreateArticle.Location = New System.Drawing.Point(29, 0)
        Me.swfcbCreateArticle.Name = "swfcbCreateArticle"
        Me.swfcbCreateArticle.Padding = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.swfcbCreateArticle.Size = New System.Drawing.Size(258, 25)
        Me.swfcbCreateArticle.TabIndex = 129
        Me.swfcbCreateArticle.Text = "Activer la création d’article"
        Me.swfcbCreateArticle.UseVisualStyleBackColor = False
        '
        'btnImportFolder
        '
        Me.btnImportFolder.Location = New System.Drawing.Point(540, 57)
        Me.btnImportFolder.Name = "btnImportFolder"
        Me.btnImportFolder.Size = New System.Drawing.Size(33, 26)
        Me.btnImportFolder.TabIndex = 26
        Me.btnImportFolder.Text = "..."
        Me.btnImportFolder.UseVisualStyleBackColor = True
        '
        'swftxtPathImport
        '
        Me.swftxtPathImport.Location = New System.Drawing.Point(40, 59)
        Me.swftxtPathImport.Name = "swftxtPathImport"
        Me.swftxtPathImport.ReadOnly = True
        Me.swftxtPathImport.Size = New System.Drawing.Size(494, 20)
        Me.swftxtPathImport.TabIndex = 25
        '
        'Label1
        '
        Me.Label1.AlwaysRefresh = True
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.Label1.BackColorTitle = System.Drawing.Color.Empty
        Me.Label1.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.Label1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.Label1.BorderWidht = 1
        Me.Label1.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.GradientVertical
        Me.Label1.Controls.Add(Me.swflvTemplates)
        Me.Label1.Controls.Add(Me.swftsIco)
        Me.Label1.Expand = True
        Me.Label1.ExpandHight = 200
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(3, 114)
        Me.Label1.Name = "Label1"
        Me.Label1.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.Title
        Me.Label1.ShowHighlight = False
        Me.Label1.Size = New System.Drawing.Size(589, 214)
        Me.Label1.StepLine = 15
        Me.Label1.TabIndex = 129
        Me.Label1.Text = "Définition des modèles:"
        Me.Label1.Title = "Définition des modèles:"
        Me.Label1.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.Label1.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swflvTemplates
        '
        Me.swflvTemplates.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swflvTemplates.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader1, Me.ColumnHeader3})
        Me.swflvTemplates.FullRowSelect = True
        Me.swflvTemplates.GridLines = True
        Me.swflvTemplates.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.swflvTemplates.HideSelection = False
        Me.swflvTemplates.Location = New System.Drawing.Point(27, 56)
        Me.swflvTemplates.MultiSelect = False
        Me.swflvTemplates.Name = "swflvTemplates"
        Me.swflvTemplates.Size = New System.Drawing.Size(559, 155)
        Me.swflvTemplates.TabIndex = 130
        Me.swflvTemplates.UseCompatibleStateImageBehavior = False
        Me.swflvTemplates.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Extension"
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Chemin du modèle"
        Me.ColumnHeader1.Width = 380
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Nom du modèle"
        Me.ColumnHeader3.Width = 120
        '
        'swftsIco
        '
        Me.swftsIco.Dock = System.Windows.Forms.DockStyle.None
        Me.swftsIco.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.swftsAddModel, Me.swftsDeleteModel})
        Me.swftsIco.Location = New System.Drawing.Point(27, 28)
        Me.swftsIco.Name = "swftsIco"
        Me.swftsIco.Size = New System.Drawing.Size(58, 25)
        Me.swftsIco.TabIndex = 131
        Me.swftsIco.Text = "ToolStrip1"
        '
        'swftsAddModel
        '
        Me.swftsAddModel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.swftsAddModel.Image = CType(resources.GetObject("swftsAddModel.Image"), System.Drawing.Image)
        Me.swftsAddModel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.swftsAddModel.Name = "swftsAddModel"
        Me.swftsAddModel.Size = New System.Drawing.Size(23, 22)
        Me.swftsAddModel.Text = "ToolStripButton1"
        Me.swftsAddModel.ToolTipText = "Ajouter un modèle"
        '
        'swftsDeleteModel
        '
        Me.swftsDeleteModel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.swftsDeleteModel.Enabled = False
        Me.swftsDeleteModel.Image = CType(resources.GetObject("swftsDeleteModel.Image"), System.Drawing.Image)
        Me.swftsDeleteModel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.swftsDeleteModel.Name = "swftsDeleteModel"
        Me.swftsDeleteModel.Size = New System.Drawing.Size(23, 22)
        Me.swftsDeleteModel.Text = "ToolStripButton1"
        Me.swftsDeleteModel.ToolTipText = "Supprimer modèle"
        '
        'ElementHost1
        '
        Me.ElementHost1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ElementHost1.Location = New System.Drawing.Point(0, 0)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(616, 61)
        Me.ElementHost1.TabIndex = 129
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.Title1
        '
        'ucTaskImportAvanced
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.ElementHost1)
        Me.Controls.Add(Me.UserPanel1)
        Me.Controls.Add(Me.UserPanel2)
        Me.Name = "ucTaskImportAvanced"
        Me.Size = New System.Drawing.Size(616, 600)
        Me.CmsListViewMenu.ResumeLayout(False)
        Me.UserPanel1.ResumeLayout(False)
        Me.UserPanel1.PerformLayout()
        CType(Me.swfpbOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UserPanel2.ResumeLayout(False)
        Me.UserPanel2.PerformLayout()
        CType(Me.swfpbOptions1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Label1.ResumeLayout(False)
        Me.Label1.PerformLayout()
        Me.swftsIco.ResumeLayout(False)
        Me.swftsIco.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CmsListViewMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UcExportedVarMgrArticle As Talsaro.EPDM.Gateway.ucExportedVarMgr
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents UserPanel1 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfcbxStates As System.Windows.Forms.ComboBox
    Friend WithEvents swfcbxWorkFlows As System.Windows.Forms.ComboBox
    Private WithEvents swftxtTransitionComment As System.Windows.Forms.TextBox
    Private WithEvents label8 As System.Windows.Forms.Label
    Private WithEvents label9 As System.Windows.Forms.Label
    Private WithEvents label10 As System.Windows.Forms.Label
    Friend WithEvents UserPanel2 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Private WithEvents btnImportFolder As System.Windows.Forms.Button
    Private WithEvents swftxtPathImport As System.Windows.Forms.TextBox
    Friend WithEvents swfcbCreateArticle As System.Windows.Forms.CheckBox
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend Title1 As SYVERIO.Controls.RdWpfTitle.UserControlTitle
    Friend WithEvents swftsIco As System.Windows.Forms.ToolStrip
    Friend WithEvents swftsAddModel As System.Windows.Forms.ToolStripButton
    Friend WithEvents swftsDeleteModel As System.Windows.Forms.ToolStripButton
    Friend WithEvents swflvTemplates As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents swfrbTargetFolderInXml As System.Windows.Forms.RadioButton
    Friend WithEvents swfrbTargetFolder As System.Windows.Forms.RadioButton
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfpbOptions As System.Windows.Forms.PictureBox
    Friend WithEvents swfpbOptions1 As System.Windows.Forms.PictureBox

End Class
