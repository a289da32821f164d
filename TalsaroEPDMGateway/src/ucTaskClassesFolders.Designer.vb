<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTaskClassesFolders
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
    'Elle peut être modifiée en utilisant le Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucTaskClassesFolders))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lvItemsClass = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CmsListViewMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ModifierToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.swflabelEqual001 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.swftxtName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnAddItemVar = New System.Windows.Forms.Button()
        Me.swftxtEPDMValue = New System.Windows.Forms.TextBox()
        Me.swfcbEPDMVar = New System.Windows.Forms.ComboBox()
        Me.UserPanel1 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfpClassFolder = New System.Windows.Forms.Panel()
        Me.UserPanel2 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swflComment = New System.Windows.Forms.Label()
        Me.swfbPath = New System.Windows.Forms.Button()
        Me.swfbModify = New System.Windows.Forms.Button()
        Me.swfgbClass = New System.Windows.Forms.Panel()
        Me.cbxUseExportFilter = New System.Windows.Forms.CheckBox()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.Title1 = New SYVERIO.Controls.RdWpfTitle.UserControlTitle()
        Me.swfpbOptions = New System.Windows.Forms.PictureBox()
        Me.CmsListViewMenu.SuspendLayout()
        Me.UserPanel1.SuspendLayout()
        Me.swfpClassFolder.SuspendLayout()
        Me.UserPanel2.SuspendLayout()
        Me.swfgbClass.SuspendLayout()
        CType(Me.swfpbOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lvItemsClass
        '
        Me.lvItemsClass.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvItemsClass.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvItemsClass.ContextMenuStrip = Me.CmsListViewMenu
        Me.lvItemsClass.FullRowSelect = True
        Me.lvItemsClass.Location = New System.Drawing.Point(5, 9)
        Me.lvItemsClass.Name = "lvItemsClass"
        Me.lvItemsClass.Size = New System.Drawing.Size(574, 323)
        Me.lvItemsClass.TabIndex = 69
        Me.lvItemsClass.UseCompatibleStateImageBehavior = False
        Me.lvItemsClass.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Nom de la classe"
        Me.ColumnHeader1.Width = 160
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Nom de la variable EPDM"
        Me.ColumnHeader2.Width = 160
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Valeur de la variable EPDM"
        Me.ColumnHeader3.Width = 160
        '
        'CmsListViewMenu
        '
        Me.CmsListViewMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ModifierToolStripMenuItem1, Me.tsmiRemove})
        Me.CmsListViewMenu.Name = "CmsListViewMenu"
        Me.CmsListViewMenu.Size = New System.Drawing.Size(130, 48)
        '
        'ModifierToolStripMenuItem1
        '
        Me.ModifierToolStripMenuItem1.Image = CType(resources.GetObject("ModifierToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ModifierToolStripMenuItem1.Name = "ModifierToolStripMenuItem1"
        Me.ModifierToolStripMenuItem1.Size = New System.Drawing.Size(129, 22)
        Me.ModifierToolStripMenuItem1.Text = "Modifier"
        '
        'tsmiRemove
        '
        Me.tsmiRemove.Image = CType(resources.GetObject("tsmiRemove.Image"), System.Drawing.Image)
        Me.tsmiRemove.Name = "tsmiRemove"
        Me.tsmiRemove.Size = New System.Drawing.Size(129, 22)
        Me.tsmiRemove.Text = "Supprimer"
        '
        'swflabelEqual001
        '
        Me.swflabelEqual001.AutoSize = True
        Me.swflabelEqual001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.swflabelEqual001.Location = New System.Drawing.Point(305, 64)
        Me.swflabelEqual001.Name = "swflabelEqual001"
        Me.swflabelEqual001.Size = New System.Drawing.Size(13, 13)
        Me.swflabelEqual001.TabIndex = 104
        Me.swflabelEqual001.Text = "="
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(25, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 103
        Me.Label3.Text = "Condition : "
        '
        'swftxtName
        '
        Me.swftxtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtName.Location = New System.Drawing.Point(126, 31)
        Me.swftxtName.Name = "swftxtName"
        Me.swftxtName.Size = New System.Drawing.Size(447, 20)
        Me.swftxtName.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 13)
        Me.Label1.TabIndex = 68
        Me.Label1.Text = "Nom de la classe:"
        '
        'btnAddItemVar
        '
        Me.btnAddItemVar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddItemVar.Location = New System.Drawing.Point(447, 107)
        Me.btnAddItemVar.Name = "btnAddItemVar"
        Me.btnAddItemVar.Size = New System.Drawing.Size(117, 26)
        Me.btnAddItemVar.TabIndex = 15
        Me.btnAddItemVar.Text = "Ajouter"
        Me.btnAddItemVar.UseVisualStyleBackColor = True
        '
        'swftxtEPDMValue
        '
        Me.swftxtEPDMValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtEPDMValue.Location = New System.Drawing.Point(324, 61)
        Me.swftxtEPDMValue.Name = "swftxtEPDMValue"
        Me.swftxtEPDMValue.Size = New System.Drawing.Size(210, 20)
        Me.swftxtEPDMValue.TabIndex = 12
        '
        'swfcbEPDMVar
        '
        Me.swfcbEPDMVar.FormattingEnabled = True
        Me.swfcbEPDMVar.Location = New System.Drawing.Point(126, 61)
        Me.swfcbEPDMVar.Name = "swfcbEPDMVar"
        Me.swfcbEPDMVar.Size = New System.Drawing.Size(170, 21)
        Me.swfcbEPDMVar.TabIndex = 11
        '
        'UserPanel1
        '
        Me.UserPanel1.AlwaysRefresh = True
        Me.UserPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanel1.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel1.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UserPanel1.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.UserPanel1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel1.BorderWidht = 1
        Me.UserPanel1.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.GradientVertic
        Me.UserPanel1.Controls.Add(Me.swfpbOptions)
        Me.UserPanel1.Controls.Add(Me.swfpClassFolder)
        Me.UserPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UserPanel1.Expand = True
        Me.UserPanel1.ExpandHight = 200
        Me.UserPanel1.ForeColor = System.Drawing.Color.Black
        Me.UserPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UserPanel1.Name = "UserPanel1"
        Me.UserPanel1.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.gbBorder
        Me.UserPanel1.ShowHighlight = False
        Me.UserPanel1.Size = New System.Drawing.Size(595, 519)
        Me.UserPanel1.StepLine = 15
        Me.UserPanel1.TabIndex = 94
        Me.UserPanel1.Text = "Title"
        Me.UserPanel1.Title = "Title"
        Me.UserPanel1.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.UserPanel1.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swfpClassFolder
        '
        Me.swfpClassFolder.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpClassFolder.BackColor = System.Drawing.Color.Transparent
        Me.swfpClassFolder.Controls.Add(Me.UserPanel2)
        Me.swfpClassFolder.Controls.Add(Me.lvItemsClass)
        Me.swfpClassFolder.Location = New System.Drawing.Point(4, 34)
        Me.swfpClassFolder.Name = "swfpClassFolder"
        Me.swfpClassFolder.Size = New System.Drawing.Size(587, 479)
        Me.swfpClassFolder.TabIndex = 2
        '
        'UserPanel2
        '
        Me.UserPanel2.AlwaysRefresh = True
        Me.UserPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserPanel2.BackColor = System.Drawing.Color.Transparent
        Me.UserPanel2.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel2.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UserPanel2.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.UserPanel2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel2.BorderWidht = 1
        Me.UserPanel2.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.GradientVertic
        Me.UserPanel2.Controls.Add(Me.swflComment)
        Me.UserPanel2.Controls.Add(Me.swfbPath)
        Me.UserPanel2.Controls.Add(Me.swflabelEqual001)
        Me.UserPanel2.Controls.Add(Me.swfbModify)
        Me.UserPanel2.Controls.Add(Me.btnAddItemVar)
        Me.UserPanel2.Controls.Add(Me.Label3)
        Me.UserPanel2.Controls.Add(Me.swfcbEPDMVar)
        Me.UserPanel2.Controls.Add(Me.swftxtName)
        Me.UserPanel2.Controls.Add(Me.swftxtEPDMValue)
        Me.UserPanel2.Controls.Add(Me.Label1)
        Me.UserPanel2.Expand = True
        Me.UserPanel2.ExpandHight = 200
        Me.UserPanel2.ForeColor = System.Drawing.Color.Black
        Me.UserPanel2.Location = New System.Drawing.Point(3, 338)
        Me.UserPanel2.Name = "UserPanel2"
        Me.UserPanel2.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.gbBorderTitle
        Me.UserPanel2.ShowHighlight = False
        Me.UserPanel2.Size = New System.Drawing.Size(576, 138)
        Me.UserPanel2.StepLine = 15
        Me.UserPanel2.TabIndex = 1
        Me.UserPanel2.Text = "Ajouter une Classe"
        Me.UserPanel2.Title = "Ajouter une Classe"
        Me.UserPanel2.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.UserPanel2.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'swflComment
        '
        Me.swflComment.AutoSize = True
        Me.swflComment.Location = New System.Drawing.Point(123, 85)
        Me.swflComment.Name = "swflComment"
        Me.swflComment.Size = New System.Drawing.Size(0, 13)
        Me.swflComment.TabIndex = 106
        '
        'swfbPath
        '
        Me.swfbPath.Enabled = False
        Me.swfbPath.Location = New System.Drawing.Point(540, 59)
        Me.swfbPath.Name = "swfbPath"
        Me.swfbPath.Size = New System.Drawing.Size(33, 23)
        Me.swfbPath.TabIndex = 13
        Me.swfbPath.Text = "..."
        Me.swfbPath.UseVisualStyleBackColor = True
        '
        'swfbModify
        '
        Me.swfbModify.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbModify.Enabled = False
        Me.swfbModify.Location = New System.Drawing.Point(324, 107)
        Me.swfbModify.Name = "swfbModify"
        Me.swfbModify.Size = New System.Drawing.Size(117, 26)
        Me.swfbModify.TabIndex = 14
        Me.swfbModify.Text = "Modifier"
        Me.swfbModify.UseVisualStyleBackColor = True
        '
        'swfgbClass
        '
        Me.swfgbClass.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfgbClass.Controls.Add(Me.cbxUseExportFilter)
        Me.swfgbClass.Controls.Add(Me.UserPanel1)
        Me.swfgbClass.Location = New System.Drawing.Point(9, 67)
        Me.swfgbClass.Name = "swfgbClass"
        Me.swfgbClass.Size = New System.Drawing.Size(595, 519)
        Me.swfgbClass.TabIndex = 123
        '
        'cbxUseExportFilter
        '
        Me.cbxUseExportFilter.AutoSize = True
        Me.cbxUseExportFilter.BackColor = System.Drawing.Color.Transparent
        Me.cbxUseExportFilter.BackgroundImage = CType(resources.GetObject("cbxUseExportFilter.BackgroundImage"), System.Drawing.Image)
        Me.cbxUseExportFilter.Font = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cbxUseExportFilter.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.cbxUseExportFilter.Location = New System.Drawing.Point(5, 0)
        Me.cbxUseExportFilter.Name = "cbxUseExportFilter"
        Me.cbxUseExportFilter.Padding = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.cbxUseExportFilter.Size = New System.Drawing.Size(288, 25)
        Me.cbxUseExportFilter.TabIndex = 68
        Me.cbxUseExportFilter.TabStop = False
        Me.cbxUseExportFilter.Text = "Activer les classes de dossiers"
        Me.cbxUseExportFilter.UseVisualStyleBackColor = False
        '
        'ElementHost1
        '
        Me.ElementHost1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ElementHost1.Location = New System.Drawing.Point(0, 0)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(616, 61)
        Me.ElementHost1.TabIndex = 137
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.Title1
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
        Me.swfpbOptions.TabIndex = 138
        Me.swfpbOptions.TabStop = False
        Me.swfpbOptions.Tag = "Type"
        '
        'ucTaskClassesFolders
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.ElementHost1)
        Me.Controls.Add(Me.swfgbClass)
        Me.Name = "ucTaskClassesFolders"
        Me.Size = New System.Drawing.Size(616, 600)
        Me.CmsListViewMenu.ResumeLayout(False)
        Me.UserPanel1.ResumeLayout(False)
        Me.UserPanel1.PerformLayout()
        Me.swfpClassFolder.ResumeLayout(False)
        Me.UserPanel2.ResumeLayout(False)
        Me.UserPanel2.PerformLayout()
        Me.swfgbClass.ResumeLayout(False)
        Me.swfgbClass.PerformLayout()
        CType(Me.swfpbOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CmsListViewMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UcExportedVarMgrArticle As Talsaro.EPDM.Gateway.ucExportedVarMgr
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lvItemsClass As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents swflabelEqual001 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents swftxtName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnAddItemVar As System.Windows.Forms.Button
    Friend WithEvents swftxtEPDMValue As System.Windows.Forms.TextBox
    Friend WithEvents swfcbEPDMVar As System.Windows.Forms.ComboBox
    Friend WithEvents cbxUseExportFilter As System.Windows.Forms.CheckBox
    Friend WithEvents UserPanel1 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfpClassFolder As System.Windows.Forms.Panel
    Friend WithEvents UserPanel2 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfgbClass As System.Windows.Forms.Panel
    Friend WithEvents ModifierToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents swfbModify As System.Windows.Forms.Button
    Friend WithEvents swfbPath As System.Windows.Forms.Button
    Friend WithEvents swflComment As System.Windows.Forms.Label
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend Title1 As SYVERIO.Controls.RdWpfTitle.UserControlTitle
    Friend WithEvents swfpbOptions As System.Windows.Forms.PictureBox

End Class
