<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTaskFilterExport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucTaskFilterExport))
        Me.CmsListViewMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiModify = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopierToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.swfpFilterExport = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfpbOptions = New System.Windows.Forms.PictureBox()
        Me.swfpFilter = New System.Windows.Forms.Panel()
        Me.BtnDownItem = New System.Windows.Forms.Button()
        Me.btnUpItem = New System.Windows.Forms.Button()
        Me.swfcbNoUsedHeader = New System.Windows.Forms.CheckBox()
        Me.UserPanel3 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.UserPanel2 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfbModify = New System.Windows.Forms.Button()
        Me.swftbPropertyType = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnAddItemVar = New System.Windows.Forms.Button()
        Me.swftbPropertyValue = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.swflabelEqual001 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.swftbPropertyName = New System.Windows.Forms.ComboBox()
        Me.txtFileType = New System.Windows.Forms.TextBox()
        Me.lvItems = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cbxUseExportFilter = New System.Windows.Forms.CheckBox()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.Title1 = New SYVERIO.Controls.RdWpfTitle.UserControlTitle()
        Me.CmsListViewMenu.SuspendLayout()
        Me.swfpFilterExport.SuspendLayout()
        CType(Me.swfpbOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.swfpFilter.SuspendLayout()
        Me.UserPanel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.UserPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmsListViewMenu
        '
        Me.CmsListViewMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiModify, Me.tsmiRemove, Me.CopierToolStripMenuItem, Me.CollerToolStripMenuItem})
        Me.CmsListViewMenu.Name = "CmsListViewMenu"
        Me.CmsListViewMenu.Size = New System.Drawing.Size(130, 92)
        '
        'tsmiModify
        '
        Me.tsmiModify.Image = CType(resources.GetObject("tsmiModify.Image"), System.Drawing.Image)
        Me.tsmiModify.Name = "tsmiModify"
        Me.tsmiModify.Size = New System.Drawing.Size(129, 22)
        Me.tsmiModify.Text = "Modifier"
        '
        'tsmiRemove
        '
        Me.tsmiRemove.Image = CType(resources.GetObject("tsmiRemove.Image"), System.Drawing.Image)
        Me.tsmiRemove.Name = "tsmiRemove"
        Me.tsmiRemove.Size = New System.Drawing.Size(129, 22)
        Me.tsmiRemove.Text = "Supprimer"
        '
        'CopierToolStripMenuItem
        '
        Me.CopierToolStripMenuItem.Image = CType(resources.GetObject("CopierToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CopierToolStripMenuItem.Name = "CopierToolStripMenuItem"
        Me.CopierToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.CopierToolStripMenuItem.Text = "Copier"
        '
        'CollerToolStripMenuItem
        '
        Me.CollerToolStripMenuItem.Image = CType(resources.GetObject("CollerToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CollerToolStripMenuItem.Name = "CollerToolStripMenuItem"
        Me.CollerToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.CollerToolStripMenuItem.Text = "Coller"
        '
        'swfpFilterExport
        '
        Me.swfpFilterExport.AlwaysRefresh = True
        Me.swfpFilterExport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.swfpFilterExport.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.swfpFilterExport.BackColorTitle = System.Drawing.Color.Empty
        Me.swfpFilterExport.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.swfpFilterExport.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.swfpFilterExport.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfpFilterExport.BorderWidht = 1
        Me.swfpFilterExport.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.AllCollors
        Me.swfpFilterExport.Controls.Add(Me.swfpbOptions)
        Me.swfpFilterExport.Controls.Add(Me.swfpFilter)
        Me.swfpFilterExport.Expand = True
        Me.swfpFilterExport.ExpandHight = 200
        Me.swfpFilterExport.ForeColor = System.Drawing.Color.Black
        Me.swfpFilterExport.Location = New System.Drawing.Point(9, 67)
        Me.swfpFilterExport.Name = "swfpFilterExport"
        Me.swfpFilterExport.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.Flat
        Me.swfpFilterExport.ShowHighlight = False
        Me.swfpFilterExport.Size = New System.Drawing.Size(595, 565)
        Me.swfpFilterExport.StepLine = 15
        Me.swfpFilterExport.TabIndex = 96
        Me.swfpFilterExport.Text = "Title"
        Me.swfpFilterExport.Title = "Title"
        Me.swfpFilterExport.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.swfpFilterExport.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swfpbOptions
        '
        Me.swfpbOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpbOptions.BackColor = System.Drawing.Color.Transparent
        Me.swfpbOptions.Image = CType(resources.GetObject("swfpbOptions.Image"), System.Drawing.Image)
        Me.swfpbOptions.Location = New System.Drawing.Point(569, 3)
        Me.swfpbOptions.Name = "swfpbOptions"
        Me.swfpbOptions.Size = New System.Drawing.Size(20, 20)
        Me.swfpbOptions.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.swfpbOptions.TabIndex = 139
        Me.swfpbOptions.TabStop = False
        Me.swfpbOptions.Tag = "Filter"
        '
        'swfpFilter
        '
        Me.swfpFilter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpFilter.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.swfpFilter.Controls.Add(Me.BtnDownItem)
        Me.swfpFilter.Controls.Add(Me.btnUpItem)
        Me.swfpFilter.Controls.Add(Me.swfcbNoUsedHeader)
        Me.swfpFilter.Controls.Add(Me.UserPanel3)
        Me.swfpFilter.Controls.Add(Me.UserPanel2)
        Me.swfpFilter.Controls.Add(Me.lvItems)
        Me.swfpFilter.Location = New System.Drawing.Point(3, 30)
        Me.swfpFilter.Name = "swfpFilter"
        Me.swfpFilter.Size = New System.Drawing.Size(589, 532)
        Me.swfpFilter.TabIndex = 2
        '
        'BtnDownItem
        '
        Me.BtnDownItem.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.BtnDownItem.Font = New System.Drawing.Font("Wingdings", 14.25!)
        Me.BtnDownItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.BtnDownItem.Location = New System.Drawing.Point(555, 83)
        Me.BtnDownItem.Name = "BtnDownItem"
        Me.BtnDownItem.Size = New System.Drawing.Size(31, 45)
        Me.BtnDownItem.TabIndex = 94
        Me.BtnDownItem.Tag = "No translation"
        Me.BtnDownItem.Text = "ê"
        Me.BtnDownItem.UseVisualStyleBackColor = True
        '
        'btnUpItem
        '
        Me.btnUpItem.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnUpItem.Font = New System.Drawing.Font("Wingdings", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnUpItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.btnUpItem.Location = New System.Drawing.Point(555, 23)
        Me.btnUpItem.Name = "btnUpItem"
        Me.btnUpItem.Size = New System.Drawing.Size(31, 45)
        Me.btnUpItem.TabIndex = 93
        Me.btnUpItem.Tag = "No translation"
        Me.btnUpItem.Text = "é"
        Me.btnUpItem.UseVisualStyleBackColor = True
        '
        'swfcbNoUsedHeader
        '
        Me.swfcbNoUsedHeader.AutoSize = True
        Me.swfcbNoUsedHeader.Location = New System.Drawing.Point(6, 149)
        Me.swfcbNoUsedHeader.Name = "swfcbNoUsedHeader"
        Me.swfcbNoUsedHeader.Size = New System.Drawing.Size(335, 17)
        Me.swfcbNoUsedHeader.TabIndex = 92
        Me.swfcbNoUsedHeader.Text = "Ne pas prendre en compte les filtres pour les assemblages de tête"
        Me.swfcbNoUsedHeader.UseVisualStyleBackColor = True
        '
        'UserPanel3
        '
        Me.UserPanel3.AlwaysRefresh = True
        Me.UserPanel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserPanel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanel3.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel3.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UserPanel3.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.UserPanel3.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel3.BorderWidht = 1
        Me.UserPanel3.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.AllCollors
        Me.UserPanel3.Controls.Add(Me.Panel1)
        Me.UserPanel3.Expand = True
        Me.UserPanel3.ExpandHight = 200
        Me.UserPanel3.ForeColor = System.Drawing.Color.Black
        Me.UserPanel3.Location = New System.Drawing.Point(6, 293)
        Me.UserPanel3.Name = "UserPanel3"
        Me.UserPanel3.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.None
        Me.UserPanel3.ShowHighlight = False
        Me.UserPanel3.Size = New System.Drawing.Size(571, 236)
        Me.UserPanel3.StepLine = 15
        Me.UserPanel3.TabIndex = 1
        Me.UserPanel3.Text = "Information"
        Me.UserPanel3.Title = "Information"
        Me.UserPanel3.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.UserPanel3.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(26, 29)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(536, 200)
        Me.Panel1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(462, 427)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Filtre export"
        '
        'UserPanel2
        '
        Me.UserPanel2.AlwaysRefresh = True
        Me.UserPanel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanel2.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel2.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UserPanel2.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.UserPanel2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel2.BorderWidht = 1
        Me.UserPanel2.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.AllCollors
        Me.UserPanel2.Controls.Add(Me.swfbModify)
        Me.UserPanel2.Controls.Add(Me.swftbPropertyType)
        Me.UserPanel2.Controls.Add(Me.Label1)
        Me.UserPanel2.Controls.Add(Me.btnAddItemVar)
        Me.UserPanel2.Controls.Add(Me.swftbPropertyValue)
        Me.UserPanel2.Controls.Add(Me.Label3)
        Me.UserPanel2.Controls.Add(Me.swflabelEqual001)
        Me.UserPanel2.Controls.Add(Me.Label4)
        Me.UserPanel2.Controls.Add(Me.swftbPropertyName)
        Me.UserPanel2.Controls.Add(Me.txtFileType)
        Me.UserPanel2.Expand = True
        Me.UserPanel2.ExpandHight = 200
        Me.UserPanel2.ForeColor = System.Drawing.Color.Black
        Me.UserPanel2.Location = New System.Drawing.Point(6, 169)
        Me.UserPanel2.Name = "UserPanel2"
        Me.UserPanel2.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.None
        Me.UserPanel2.ShowHighlight = False
        Me.UserPanel2.Size = New System.Drawing.Size(571, 118)
        Me.UserPanel2.StepLine = 15
        Me.UserPanel2.TabIndex = 1
        Me.UserPanel2.Text = "Ajouter un filtre"
        Me.UserPanel2.Title = "Ajouter un filtre"
        Me.UserPanel2.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.UserPanel2.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'swfbModify
        '
        Me.swfbModify.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbModify.Enabled = False
        Me.swfbModify.Location = New System.Drawing.Point(445, 82)
        Me.swfbModify.Name = "swfbModify"
        Me.swfbModify.Size = New System.Drawing.Size(117, 26)
        Me.swfbModify.TabIndex = 97
        Me.swfbModify.Text = "Modifier"
        Me.swfbModify.UseVisualStyleBackColor = True
        '
        'swftbPropertyType
        '
        Me.swftbPropertyType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swftbPropertyType.FormattingEnabled = True
        Me.swftbPropertyType.Location = New System.Drawing.Point(122, 86)
        Me.swftbPropertyType.Name = "swftbPropertyType"
        Me.swftbPropertyType.Size = New System.Drawing.Size(315, 21)
        Me.swftbPropertyType.TabIndex = 95
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(31, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 13)
        Me.Label1.TabIndex = 68
        Me.Label1.Text = "Type de fichier :"
        '
        'btnAddItemVar
        '
        Me.btnAddItemVar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddItemVar.Location = New System.Drawing.Point(445, 50)
        Me.btnAddItemVar.Name = "btnAddItemVar"
        Me.btnAddItemVar.Size = New System.Drawing.Size(117, 26)
        Me.btnAddItemVar.TabIndex = 96
        Me.btnAddItemVar.Text = "Ajouter"
        Me.btnAddItemVar.UseVisualStyleBackColor = True
        '
        'swftbPropertyValue
        '
        Me.swftbPropertyValue.Location = New System.Drawing.Point(311, 59)
        Me.swftbPropertyValue.Name = "swftbPropertyValue"
        Me.swftbPropertyValue.Size = New System.Drawing.Size(126, 20)
        Me.swftbPropertyValue.TabIndex = 94
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(31, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Condition : "
        '
        'swflabelEqual001
        '
        Me.swflabelEqual001.AutoSize = True
        Me.swflabelEqual001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.swflabelEqual001.Location = New System.Drawing.Point(292, 63)
        Me.swflabelEqual001.Name = "swflabelEqual001"
        Me.swflabelEqual001.Size = New System.Drawing.Size(13, 13)
        Me.swflabelEqual001.TabIndex = 102
        Me.swflabelEqual001.Text = "="
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(31, 89)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 13)
        Me.Label4.TabIndex = 34
        Me.Label4.Text = "Type d'article :"
        '
        'swftbPropertyName
        '
        Me.swftbPropertyName.FormattingEnabled = True
        Me.swftbPropertyName.Location = New System.Drawing.Point(122, 58)
        Me.swftbPropertyName.Name = "swftbPropertyName"
        Me.swftbPropertyName.Size = New System.Drawing.Size(164, 21)
        Me.swftbPropertyName.TabIndex = 93
        '
        'txtFileType
        '
        Me.txtFileType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileType.Location = New System.Drawing.Point(122, 33)
        Me.txtFileType.Name = "txtFileType"
        Me.txtFileType.Size = New System.Drawing.Size(315, 20)
        Me.txtFileType.TabIndex = 92
        '
        'lvItems
        '
        Me.lvItems.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvItems.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvItems.ContextMenuStrip = Me.CmsListViewMenu
        Me.lvItems.FullRowSelect = True
        Me.lvItems.HideSelection = False
        Me.lvItems.Location = New System.Drawing.Point(6, 7)
        Me.lvItems.Name = "lvItems"
        Me.lvItems.Size = New System.Drawing.Size(544, 136)
        Me.lvItems.TabIndex = 91
        Me.lvItems.TabStop = False
        Me.lvItems.UseCompatibleStateImageBehavior = False
        Me.lvItems.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Type de fichier"
        Me.ColumnHeader1.Width = 87
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Condition"
        Me.ColumnHeader2.Width = 275
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Type"
        Me.ColumnHeader3.Width = 101
        '
        'cbxUseExportFilter
        '
        Me.cbxUseExportFilter.AutoSize = True
        Me.cbxUseExportFilter.BackgroundImage = CType(resources.GetObject("cbxUseExportFilter.BackgroundImage"), System.Drawing.Image)
        Me.cbxUseExportFilter.Font = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cbxUseExportFilter.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.cbxUseExportFilter.Location = New System.Drawing.Point(13, 67)
        Me.cbxUseExportFilter.Name = "cbxUseExportFilter"
        Me.cbxUseExportFilter.Padding = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.cbxUseExportFilter.Size = New System.Drawing.Size(250, 25)
        Me.cbxUseExportFilter.TabIndex = 90
        Me.cbxUseExportFilter.Text = "Activer les filtres d'export"
        Me.cbxUseExportFilter.UseVisualStyleBackColor = True
        '
        'ElementHost1
        '
        Me.ElementHost1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ElementHost1.Location = New System.Drawing.Point(0, 0)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(616, 61)
        Me.ElementHost1.TabIndex = 134
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.Title1
        '
        'ucTaskFilterExport
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.ElementHost1)
        Me.Controls.Add(Me.cbxUseExportFilter)
        Me.Controls.Add(Me.swfpFilterExport)
        Me.Name = "ucTaskFilterExport"
        Me.Size = New System.Drawing.Size(616, 635)
        Me.CmsListViewMenu.ResumeLayout(False)
        Me.swfpFilterExport.ResumeLayout(False)
        Me.swfpFilterExport.PerformLayout()
        CType(Me.swfpbOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.swfpFilter.ResumeLayout(False)
        Me.swfpFilter.PerformLayout()
        Me.UserPanel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.UserPanel2.ResumeLayout(False)
        Me.UserPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbxUseExportFilter As System.Windows.Forms.CheckBox
    Friend WithEvents txtFileType As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnAddItemVar As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lvItems As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents swftbPropertyType As System.Windows.Forms.ComboBox
    Friend WithEvents swftbPropertyValue As System.Windows.Forms.TextBox
    Friend WithEvents swflabelEqual001 As System.Windows.Forms.Label
    Friend WithEvents swftbPropertyName As System.Windows.Forms.ComboBox
    Friend WithEvents swfbModify As System.Windows.Forms.Button
    Friend WithEvents CmsListViewMenu As ContextMenuStrip
    Friend WithEvents tsmiModify As ToolStripMenuItem
    Friend WithEvents tsmiRemove As ToolStripMenuItem
    Friend WithEvents CopierToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CollerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents swfpFilterExport As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfpFilter As System.Windows.Forms.Panel
    Friend WithEvents UserPanel3 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents UserPanel2 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfcbNoUsedHeader As CheckBox
    Friend WithEvents ElementHost1 As Integration.ElementHost
    Friend Title1 As SYVERIO.Controls.RdWpfTitle.UserControlTitle
    Friend WithEvents swfpbOptions As PictureBox
    Friend WithEvents BtnDownItem As Button
    Friend WithEvents btnUpItem As Button
End Class
