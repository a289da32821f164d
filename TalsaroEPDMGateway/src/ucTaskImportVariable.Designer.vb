<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTaskImportVariable
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucTaskImportVariable))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.swfgbVariable = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfpbOptions = New System.Windows.Forms.PictureBox()
        Me.UserPanel3 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfrbReplaceAPI = New System.Windows.Forms.CheckBox()
        Me.swfrbSQL = New System.Windows.Forms.RadioButton()
        Me.swfrbAPI = New System.Windows.Forms.RadioButton()
        Me.UserPanel1 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfrbConfigResultSeach = New System.Windows.Forms.RadioButton()
        Me.swfcbThisConfiguration = New System.Windows.Forms.RadioButton()
        Me.swfcbAllConfiguration = New System.Windows.Forms.RadioButton()
        Me.swfgbReponse = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swflvMapping = New System.Windows.Forms.ListView()
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.CmsListViewMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.UserPanel2 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swftxtVarErp = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.swfbAddMapping = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.swfcbEPDMVar = New System.Windows.Forms.ComboBox()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.Title1 = New SYVERIO.Controls.RdWpfTitle.UserControlTitle()
        Me.swfgbVariable.SuspendLayout
        CType(Me.swfpbOptions,System.ComponentModel.ISupportInitialize).BeginInit
        Me.UserPanel3.SuspendLayout
        Me.UserPanel1.SuspendLayout
        Me.swfgbReponse.SuspendLayout
        Me.CmsListViewMenu.SuspendLayout
        Me.UserPanel2.SuspendLayout
        Me.SuspendLayout
        '
        'swfgbVariable
        '
        Me.swfgbVariable.AlwaysRefresh = true
        Me.swfgbVariable.BackColor = System.Drawing.Color.FromArgb(CType(CType(252,Byte),Integer), CType(CType(252,Byte),Integer), CType(CType(252,Byte),Integer))
        Me.swfgbVariable.BackColorTitle = System.Drawing.Color.Empty
        Me.swfgbVariable.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.swfgbVariable.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220,Byte),Integer), CType(CType(220,Byte),Integer), CType(CType(220,Byte),Integer))
        Me.swfgbVariable.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100,Byte),Integer), CType(CType(95,Byte),Integer), CType(CType(90,Byte),Integer))
        Me.swfgbVariable.BorderWidht = 1
        Me.swfgbVariable.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Blue
        Me.swfgbVariable.Controls.Add(Me.swfpbOptions)
        Me.swfgbVariable.Controls.Add(Me.UserPanel3)
        Me.swfgbVariable.Controls.Add(Me.UserPanel1)
        Me.swfgbVariable.Controls.Add(Me.swfgbReponse)
        Me.swfgbVariable.Expand = true
        Me.swfgbVariable.ExpandHight = 200
        Me.swfgbVariable.ForeColor = System.Drawing.Color.Black
        Me.swfgbVariable.Location = New System.Drawing.Point(9, 67)
        Me.swfgbVariable.Name = "swfgbVariable"
        Me.swfgbVariable.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.XPstyle
        Me.swfgbVariable.ShowHighlight = false
        Me.swfgbVariable.Size = New System.Drawing.Size(595, 530)
        Me.swfgbVariable.StepLine = 15
        Me.swfgbVariable.TabIndex = 123
        Me.swfgbVariable.Text = "Mise à jours des variables ePDM"
        Me.swfgbVariable.Title = "Mise à jours des variables ePDM"
        Me.swfgbVariable.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100,Byte),Integer), CType(CType(95,Byte),Integer), CType(CType(90,Byte),Integer))
        Me.swfgbVariable.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11!, System.Drawing.FontStyle.Bold)
        '
        'swfpbOptions
        '
        Me.swfpbOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.swfpbOptions.BackColor = System.Drawing.Color.Transparent
        Me.swfpbOptions.Image = CType(resources.GetObject("swfpbOptions.Image"),System.Drawing.Image)
        Me.swfpbOptions.Location = New System.Drawing.Point(571, 2)
        Me.swfpbOptions.Name = "swfpbOptions"
        Me.swfpbOptions.Size = New System.Drawing.Size(20, 20)
        Me.swfpbOptions.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.swfpbOptions.TabIndex = 150
        Me.swfpbOptions.TabStop = false
        Me.swfpbOptions.Tag = "ImportVariable"
        '
        'UserPanel3
        '
        Me.UserPanel3.AlwaysRefresh = true
        Me.UserPanel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.UserPanel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(252,Byte),Integer), CType(CType(252,Byte),Integer), CType(CType(252,Byte),Integer))
        Me.UserPanel3.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel3.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.UserPanel3.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220,Byte),Integer), CType(CType(220,Byte),Integer), CType(CType(220,Byte),Integer))
        Me.UserPanel3.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100,Byte),Integer), CType(CType(95,Byte),Integer), CType(CType(90,Byte),Integer))
        Me.UserPanel3.BorderWidht = 1
        Me.UserPanel3.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Blue
        Me.UserPanel3.Controls.Add(Me.swfrbReplaceAPI)
        Me.UserPanel3.Controls.Add(Me.swfrbSQL)
        Me.UserPanel3.Controls.Add(Me.swfrbAPI)
        Me.UserPanel3.Expand = true
        Me.UserPanel3.ExpandHight = 200
        Me.UserPanel3.ForeColor = System.Drawing.Color.Black
        Me.UserPanel3.Location = New System.Drawing.Point(3, 140)
        Me.UserPanel3.Name = "UserPanel3"
        Me.UserPanel3.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.ColorStyleMod1
        Me.UserPanel3.ShowHighlight = false
        Me.UserPanel3.Size = New System.Drawing.Size(587, 102)
        Me.UserPanel3.StepLine = 15
        Me.UserPanel3.TabIndex = 0
        Me.UserPanel3.Text = "Type de modification"
        Me.UserPanel3.Title = "Type de modification"
        Me.UserPanel3.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60,Byte),Integer), CType(CType(120,Byte),Integer), CType(CType(160,Byte),Integer))
        Me.UserPanel3.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11!, System.Drawing.FontStyle.Bold)
        '
        'swfrbReplaceAPI
        '
        Me.swfrbReplaceAPI.AutoSize = true
        Me.swfrbReplaceAPI.Location = New System.Drawing.Point(69, 54)
        Me.swfrbReplaceAPI.Name = "swfrbReplaceAPI"
        Me.swfrbReplaceAPI.Size = New System.Drawing.Size(125, 17)
        Me.swfrbReplaceAPI.TabIndex = 130
        Me.swfrbReplaceAPI.Text = "Remplacer la version"
        Me.swfrbReplaceAPI.UseVisualStyleBackColor = true
        '
        'swfrbSQL
        '
        Me.swfrbSQL.AutoSize = true
        Me.swfrbSQL.Location = New System.Drawing.Point(36, 77)
        Me.swfrbSQL.Name = "swfrbSQL"
        Me.swfrbSQL.Size = New System.Drawing.Size(240, 17)
        Me.swfrbSQL.TabIndex = 114
        Me.swfrbSQL.TabStop = true
        Me.swfrbSQL.Text = "Modification sans prise de version (base SQL)"
        Me.swfrbSQL.UseVisualStyleBackColor = true
        '
        'swfrbAPI
        '
        Me.swfrbAPI.AutoSize = true
        Me.swfrbAPI.Location = New System.Drawing.Point(36, 29)
        Me.swfrbAPI.Name = "swfrbAPI"
        Me.swfrbAPI.Size = New System.Drawing.Size(186, 17)
        Me.swfrbAPI.TabIndex = 113
        Me.swfrbAPI.TabStop = true
        Me.swfrbAPI.Text = "Modification avec prise de version"
        Me.swfrbAPI.UseVisualStyleBackColor = true
        '
        'UserPanel1
        '
        Me.UserPanel1.AlwaysRefresh = true
        Me.UserPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.UserPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252,Byte),Integer), CType(CType(252,Byte),Integer), CType(CType(252,Byte),Integer))
        Me.UserPanel1.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel1.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.UserPanel1.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220,Byte),Integer), CType(CType(220,Byte),Integer), CType(CType(220,Byte),Integer))
        Me.UserPanel1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100,Byte),Integer), CType(CType(95,Byte),Integer), CType(CType(90,Byte),Integer))
        Me.UserPanel1.BorderWidht = 1
        Me.UserPanel1.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Blue
        Me.UserPanel1.Controls.Add(Me.swfrbConfigResultSeach)
        Me.UserPanel1.Controls.Add(Me.swfcbThisConfiguration)
        Me.UserPanel1.Controls.Add(Me.swfcbAllConfiguration)
        Me.UserPanel1.Expand = true
        Me.UserPanel1.ExpandHight = 200
        Me.UserPanel1.ForeColor = System.Drawing.Color.Black
        Me.UserPanel1.Location = New System.Drawing.Point(6, 30)
        Me.UserPanel1.Name = "UserPanel1"
        Me.UserPanel1.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.ColorStyleMod1
        Me.UserPanel1.ShowHighlight = false
        Me.UserPanel1.Size = New System.Drawing.Size(584, 104)
        Me.UserPanel1.StepLine = 15
        Me.UserPanel1.TabIndex = 115
        Me.UserPanel1.Text = "Configuration à modifier"
        Me.UserPanel1.Title = "Configuration à modifier"
        Me.UserPanel1.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60,Byte),Integer), CType(CType(120,Byte),Integer), CType(CType(160,Byte),Integer))
        Me.UserPanel1.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11!, System.Drawing.FontStyle.Bold)
        '
        'swfrbConfigResultSeach
        '
        Me.swfrbConfigResultSeach.AutoSize = true
        Me.swfrbConfigResultSeach.Location = New System.Drawing.Point(33, 75)
        Me.swfrbConfigResultSeach.Name = "swfrbConfigResultSeach"
        Me.swfrbConfigResultSeach.Size = New System.Drawing.Size(424, 17)
        Me.swfrbConfigResultSeach.TabIndex = 115
        Me.swfrbConfigResultSeach.TabStop = true
        Me.swfrbConfigResultSeach.Text = "Configuration défini en fonction du résultat de la recherche (Valeur d'un attribu"& _ 
    "t PDM)"
        Me.swfrbConfigResultSeach.UseVisualStyleBackColor = true
        '
        'swfcbThisConfiguration
        '
        Me.swfcbThisConfiguration.AutoSize = true
        Me.swfcbThisConfiguration.Location = New System.Drawing.Point(33, 52)
        Me.swfcbThisConfiguration.Name = "swfcbThisConfiguration"
        Me.swfcbThisConfiguration.Size = New System.Drawing.Size(222, 17)
        Me.swfcbThisConfiguration.TabIndex = 114
        Me.swfcbThisConfiguration.TabStop = true
        Me.swfcbThisConfiguration.Text = "Configuration défini dans le fichier d'import"
        Me.swfcbThisConfiguration.UseVisualStyleBackColor = true
        '
        'swfcbAllConfiguration
        '
        Me.swfcbAllConfiguration.AutoSize = true
        Me.swfcbAllConfiguration.Location = New System.Drawing.Point(33, 29)
        Me.swfcbAllConfiguration.Name = "swfcbAllConfiguration"
        Me.swfcbAllConfiguration.Size = New System.Drawing.Size(143, 17)
        Me.swfcbAllConfiguration.TabIndex = 114
        Me.swfcbAllConfiguration.TabStop = true
        Me.swfcbAllConfiguration.Text = "Toutes les configurations"
        Me.swfcbAllConfiguration.UseVisualStyleBackColor = true
        '
        'swfgbReponse
        '
        Me.swfgbReponse.AlwaysRefresh = true
        Me.swfgbReponse.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.swfgbReponse.BackColor = System.Drawing.Color.FromArgb(CType(CType(252,Byte),Integer), CType(CType(252,Byte),Integer), CType(CType(252,Byte),Integer))
        Me.swfgbReponse.BackColorTitle = System.Drawing.Color.Empty
        Me.swfgbReponse.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.swfgbReponse.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220,Byte),Integer), CType(CType(220,Byte),Integer), CType(CType(220,Byte),Integer))
        Me.swfgbReponse.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100,Byte),Integer), CType(CType(95,Byte),Integer), CType(CType(90,Byte),Integer))
        Me.swfgbReponse.BorderWidht = 1
        Me.swfgbReponse.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Blue
        Me.swfgbReponse.Controls.Add(Me.swflvMapping)
        Me.swfgbReponse.Controls.Add(Me.UserPanel2)
        Me.swfgbReponse.Expand = true
        Me.swfgbReponse.ExpandHight = 200
        Me.swfgbReponse.ForeColor = System.Drawing.Color.Black
        Me.swfgbReponse.Location = New System.Drawing.Point(3, 248)
        Me.swfgbReponse.Name = "swfgbReponse"
        Me.swfgbReponse.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.ColorStyleMod1
        Me.swfgbReponse.ShowHighlight = false
        Me.swfgbReponse.Size = New System.Drawing.Size(587, 279)
        Me.swfgbReponse.StepLine = 15
        Me.swfgbReponse.TabIndex = 124
        Me.swfgbReponse.Text = "Correspondance de variable"
        Me.swfgbReponse.Title = "Correspondance de variable"
        Me.swfgbReponse.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60,Byte),Integer), CType(CType(120,Byte),Integer), CType(CType(160,Byte),Integer))
        Me.swfgbReponse.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11!, System.Drawing.FontStyle.Bold)
        '
        'swflvMapping
        '
        Me.swflvMapping.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.swflvMapping.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.ColumnHeader4})
        Me.swflvMapping.ContextMenuStrip = Me.CmsListViewMenu
        Me.swflvMapping.FullRowSelect = true
        Me.swflvMapping.HideSelection = false
        Me.swflvMapping.Location = New System.Drawing.Point(36, 34)
        Me.swflvMapping.Name = "swflvMapping"
        Me.swflvMapping.Size = New System.Drawing.Size(546, 156)
        Me.swflvMapping.SmallImageList = Me.ImageList
        Me.swflvMapping.TabIndex = 111
        Me.swflvMapping.UseCompatibleStateImageBehavior = false
        Me.swflvMapping.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Variable ERP"
        Me.ColumnHeader5.Width = 193
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Variable EPDM"
        Me.ColumnHeader4.Width = 279
        '
        'CmsListViewMenu
        '
        Me.CmsListViewMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiRemove})
        Me.CmsListViewMenu.Name = "CmsListViewMenu"
        Me.CmsListViewMenu.Size = New System.Drawing.Size(130, 26)
        '
        'tsmiRemove
        '
        Me.tsmiRemove.Image = CType(resources.GetObject("tsmiRemove.Image"),System.Drawing.Image)
        Me.tsmiRemove.Name = "tsmiRemove"
        Me.tsmiRemove.Size = New System.Drawing.Size(129, 22)
        Me.tsmiRemove.Text = "Supprimer"
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "Var.png")
        '
        'UserPanel2
        '
        Me.UserPanel2.AlwaysRefresh = true
        Me.UserPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.UserPanel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252,Byte),Integer), CType(CType(252,Byte),Integer), CType(CType(252,Byte),Integer))
        Me.UserPanel2.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel2.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.UserPanel2.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220,Byte),Integer), CType(CType(220,Byte),Integer), CType(CType(220,Byte),Integer))
        Me.UserPanel2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100,Byte),Integer), CType(CType(95,Byte),Integer), CType(CType(90,Byte),Integer))
        Me.UserPanel2.BorderWidht = 1
        Me.UserPanel2.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Blue
        Me.UserPanel2.Controls.Add(Me.swftxtVarErp)
        Me.UserPanel2.Controls.Add(Me.Label5)
        Me.UserPanel2.Controls.Add(Me.swfbAddMapping)
        Me.UserPanel2.Controls.Add(Me.Label4)
        Me.UserPanel2.Controls.Add(Me.swfcbEPDMVar)
        Me.UserPanel2.Expand = true
        Me.UserPanel2.ExpandHight = 200
        Me.UserPanel2.ForeColor = System.Drawing.Color.Black
        Me.UserPanel2.Location = New System.Drawing.Point(36, 196)
        Me.UserPanel2.Name = "UserPanel2"
        Me.UserPanel2.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.Classic
        Me.UserPanel2.ShowHighlight = false
        Me.UserPanel2.Size = New System.Drawing.Size(546, 80)
        Me.UserPanel2.StepLine = 15
        Me.UserPanel2.TabIndex = 0
        Me.UserPanel2.Text = "Ajouter une Correspondance"
        Me.UserPanel2.Title = "Ajouter une Correspondance"
        Me.UserPanel2.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60,Byte),Integer), CType(CType(120,Byte),Integer), CType(CType(160,Byte),Integer))
        Me.UserPanel2.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11!)
        '
        'swftxtVarErp
        '
        Me.swftxtVarErp.Location = New System.Drawing.Point(33, 49)
        Me.swftxtVarErp.Name = "swftxtVarErp"
        Me.swftxtVarErp.Size = New System.Drawing.Size(197, 20)
        Me.swftxtVarErp.TabIndex = 109
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Location = New System.Drawing.Point(30, 30)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 13)
        Me.Label5.TabIndex = 104
        Me.Label5.Text = "Variable ERP :"
        '
        'swfbAddMapping
        '
        Me.swfbAddMapping.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.swfbAddMapping.Location = New System.Drawing.Point(441, 46)
        Me.swfbAddMapping.Name = "swfbAddMapping"
        Me.swfbAddMapping.Size = New System.Drawing.Size(92, 26)
        Me.swfbAddMapping.TabIndex = 93
        Me.swfbAddMapping.Text = "Ajouter"
        Me.swfbAddMapping.UseVisualStyleBackColor = true
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(268, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 13)
        Me.Label4.TabIndex = 96
        Me.Label4.Text = "Variable EPDM:"
        '
        'swfcbEPDMVar
        '
        Me.swfcbEPDMVar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbEPDMVar.FormattingEnabled = true
        Me.swfcbEPDMVar.Items.AddRange(New Object() {"Article", "Nomenclature"})
        Me.swfcbEPDMVar.Location = New System.Drawing.Point(265, 50)
        Me.swfcbEPDMVar.Name = "swfcbEPDMVar"
        Me.swfcbEPDMVar.Size = New System.Drawing.Size(170, 21)
        Me.swfcbEPDMVar.TabIndex = 110
        '
        'ElementHost1
        '
        Me.ElementHost1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ElementHost1.Location = New System.Drawing.Point(0, 0)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(616, 61)
        Me.ElementHost1.TabIndex = 112
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.Title1
        '
        'ucTaskImportVariable
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.swfgbVariable)
        Me.Controls.Add(Me.ElementHost1)
        Me.Name = "ucTaskImportVariable"
        Me.Size = New System.Drawing.Size(616, 600)
        Me.swfgbVariable.ResumeLayout(false)
        Me.swfgbVariable.PerformLayout
        CType(Me.swfpbOptions,System.ComponentModel.ISupportInitialize).EndInit
        Me.UserPanel3.ResumeLayout(false)
        Me.UserPanel3.PerformLayout
        Me.UserPanel1.ResumeLayout(false)
        Me.UserPanel1.PerformLayout
        Me.swfgbReponse.ResumeLayout(false)
        Me.CmsListViewMenu.ResumeLayout(false)
        Me.UserPanel2.ResumeLayout(false)
        Me.UserPanel2.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents swfgbVariable As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents UserPanel3 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfrbSQL As System.Windows.Forms.RadioButton
    Friend WithEvents swfrbAPI As System.Windows.Forms.RadioButton
    Friend WithEvents UserPanel2 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swftxtVarErp As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents swfbAddMapping As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents swfcbEPDMVar As System.Windows.Forms.ComboBox
    Friend WithEvents swflvMapping As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents swfgbReponse As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents UserPanel1 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfcbThisConfiguration As System.Windows.Forms.RadioButton
    Friend WithEvents swfcbAllConfiguration As System.Windows.Forms.RadioButton
    Friend WithEvents CmsListViewMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend Title1 As SYVERIO.Controls.RdWpfTitle.UserControlTitle
    Friend WithEvents swfpbOptions As System.Windows.Forms.PictureBox
    Friend WithEvents swfrbConfigResultSeach As System.Windows.Forms.RadioButton
    Friend WithEvents swfrbReplaceAPI As System.Windows.Forms.CheckBox
End Class
