<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucExportedVarMgr
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        Catch ex As Exception

        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucExportedVarMgr))
        Me.swfcbFilterClassArticle = New System.Windows.Forms.ComboBox()
        Me.swflFilterClasseArt = New System.Windows.Forms.Label()
        Me.lvItems = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.CmsListViewMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiModify = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopierToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtFileType = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtERPField = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cbEpdmArticleVar = New System.Windows.Forms.ComboBox()
        Me.BtnDownItem = New System.Windows.Forms.Button()
        Me.btnUpItem = New System.Windows.Forms.Button()
        Me.btnAddItemVar = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnApply = New System.Windows.Forms.Button()
        Me.VarMgrUserPanel1 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.UserPanel2 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfbAddField = New System.Windows.Forms.Button()
        Me.swflComment = New System.Windows.Forms.Label()
        Me.swfcbFilterClassFolder = New System.Windows.Forms.ComboBox()
        Me.CmsListViewMenu.SuspendLayout()
        Me.VarMgrUserPanel1.SuspendLayout
        Me.UserPanel2.SuspendLayout
        Me.SuspendLayout
        '
        'swfcbFilterClassArticle
        '
        Me.swfcbFilterClassArticle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.swfcbFilterClassArticle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbFilterClassArticle.FormattingEnabled = true
        Me.swfcbFilterClassArticle.Location = New System.Drawing.Point(334, 34)
        Me.swfcbFilterClassArticle.Name = "swfcbFilterClassArticle"
        Me.swfcbFilterClassArticle.Size = New System.Drawing.Size(161, 21)
        Me.swfcbFilterClassArticle.TabIndex = 75
        '
        'swflFilterClasseArt
        '
        Me.swflFilterClasseArt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.swflFilterClasseArt.AutoSize = true
        Me.swflFilterClasseArt.Location = New System.Drawing.Point(278, 37)
        Me.swflFilterClasseArt.Name = "swflFilterClasseArt"
        Me.swflFilterClasseArt.Size = New System.Drawing.Size(38, 13)
        Me.swflFilterClasseArt.TabIndex = 93
        Me.swflFilterClasseArt.Text = "Classe"
        '
        'lvItems
        '
        Me.lvItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lvItems.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvItems.ContextMenuStrip = Me.CmsListViewMenu
        Me.lvItems.FullRowSelect = true
        Me.lvItems.HideSelection = false
        Me.lvItems.Location = New System.Drawing.Point(15, 61)
        Me.lvItems.Name = "lvItems"
        Me.lvItems.Size = New System.Drawing.Size(480, 280)
        Me.lvItems.TabIndex = 9
        Me.lvItems.UseCompatibleStateImageBehavior = false
        Me.lvItems.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Type de fichier"
        Me.ColumnHeader1.Width = 105
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Champ ERP"
        Me.ColumnHeader2.Width = 160
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Variable EPDM"
        Me.ColumnHeader3.Width = 134
        '
        'CmsListViewMenu
        '
        Me.CmsListViewMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiModify, Me.tsmiRemove, Me.CopierToolStripMenuItem, Me.CollerToolStripMenuItem})
        Me.CmsListViewMenu.Name = "CmsListViewMenu"
        Me.CmsListViewMenu.Size = New System.Drawing.Size(130, 92)
        '
        'tsmiModify
        '
        Me.tsmiModify.Image = CType(resources.GetObject("tsmiModify.Image"),System.Drawing.Image)
        Me.tsmiModify.Name = "tsmiModify"
        Me.tsmiModify.Size = New System.Drawing.Size(129, 22)
        Me.tsmiModify.Text = "Modifier"
        '
        'tsmiRemove
        '
        Me.tsmiRemove.Image = CType(resources.GetObject("tsmiRemove.Image"),System.Drawing.Image)
        Me.tsmiRemove.Name = "tsmiRemove"
        Me.tsmiRemove.Size = New System.Drawing.Size(129, 22)
        Me.tsmiRemove.Text = "Supprimer"
        '
        'CopierToolStripMenuItem
        '
        Me.CopierToolStripMenuItem.Image = CType(resources.GetObject("CopierToolStripMenuItem.Image"),System.Drawing.Image)
        Me.CopierToolStripMenuItem.Name = "CopierToolStripMenuItem"
        Me.CopierToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.CopierToolStripMenuItem.Text = "Copier"
        '
        'CollerToolStripMenuItem
        '
        Me.CollerToolStripMenuItem.Image = CType(resources.GetObject("CollerToolStripMenuItem.Image"),System.Drawing.Image)
        Me.CollerToolStripMenuItem.Name = "CollerToolStripMenuItem"
        Me.CollerToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.CollerToolStripMenuItem.Text = "Coller"
        '
        'txtFileType
        '
        Me.txtFileType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtFileType.Location = New System.Drawing.Point(168, 29)
        Me.txtFileType.Name = "txtFileType"
        Me.txtFileType.Size = New System.Drawing.Size(321, 20)
        Me.txtFileType.TabIndex = 78
        '
        'Label11
        '
        Me.Label11.AutoSize = true
        Me.Label11.Location = New System.Drawing.Point(23, 32)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 13)
        Me.Label11.TabIndex = 68
        Me.Label11.Text = "Type de fichier"
        '
        'txtERPField
        '
        Me.txtERPField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtERPField.Location = New System.Drawing.Point(168, 55)
        Me.txtERPField.Name = "txtERPField"
        Me.txtERPField.Size = New System.Drawing.Size(321, 20)
        Me.txtERPField.TabIndex = 79
        '
        'Label44
        '
        Me.Label44.AutoSize = true
        Me.Label44.Location = New System.Drawing.Point(23, 84)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(79, 13)
        Me.Label44.TabIndex = 34
        Me.Label44.Text = "Variable EPDM"
        '
        'Label22
        '
        Me.Label22.AutoSize = true
        Me.Label22.Location = New System.Drawing.Point(23, 58)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(65, 13)
        Me.Label22.TabIndex = 32
        Me.Label22.Text = "Champ ERP"
        '
        'cbEpdmArticleVar
        '
        Me.cbEpdmArticleVar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cbEpdmArticleVar.FormattingEnabled = true
        Me.cbEpdmArticleVar.Location = New System.Drawing.Point(168, 81)
        Me.cbEpdmArticleVar.Name = "cbEpdmArticleVar"
        Me.cbEpdmArticleVar.Size = New System.Drawing.Size(282, 21)
        Me.cbEpdmArticleVar.TabIndex = 80
        '
        'BtnDownItem
        '
        Me.BtnDownItem.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.BtnDownItem.Font = New System.Drawing.Font("Wingdings", 14.25!)
        Me.BtnDownItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100,Byte),Integer), CType(CType(95,Byte),Integer), CType(CType(90,Byte),Integer))
        Me.BtnDownItem.Location = New System.Drawing.Point(501, 191)
        Me.BtnDownItem.Name = "BtnDownItem"
        Me.BtnDownItem.Size = New System.Drawing.Size(31, 45)
        Me.BtnDownItem.TabIndex = 77
        Me.BtnDownItem.Text = "ê"
        Me.BtnDownItem.UseVisualStyleBackColor = true
        '
        'btnUpItem
        '
        Me.btnUpItem.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnUpItem.Font = New System.Drawing.Font("Wingdings", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2,Byte))
        Me.btnUpItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100,Byte),Integer), CType(CType(95,Byte),Integer), CType(CType(90,Byte),Integer))
        Me.btnUpItem.Location = New System.Drawing.Point(501, 131)
        Me.btnUpItem.Name = "btnUpItem"
        Me.btnUpItem.Size = New System.Drawing.Size(31, 45)
        Me.btnUpItem.TabIndex = 76
        Me.btnUpItem.Text = "é"
        Me.btnUpItem.UseVisualStyleBackColor = true
        '
        'btnAddItemVar
        '
        Me.btnAddItemVar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnAddItemVar.Location = New System.Drawing.Point(369, 126)
        Me.btnAddItemVar.Name = "btnAddItemVar"
        Me.btnAddItemVar.Size = New System.Drawing.Size(117, 26)
        Me.btnAddItemVar.TabIndex = 81
        Me.btnAddItemVar.Text = "Ajouter"
        Me.btnAddItemVar.UseVisualStyleBackColor = true
        '
        'btnApply
        '
        Me.btnApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnApply.Enabled = false
        Me.btnApply.Location = New System.Drawing.Point(245, 126)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(118, 26)
        Me.btnApply.TabIndex = 82
        Me.btnApply.Text = "Modifier"
        Me.btnApply.UseVisualStyleBackColor = true
        '
        'VarMgrUserPanel1
        '
        Me.VarMgrUserPanel1.AlwaysRefresh = true
        Me.VarMgrUserPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252,Byte),Integer), CType(CType(252,Byte),Integer), CType(CType(252,Byte),Integer))
        Me.VarMgrUserPanel1.BackColorTitle = System.Drawing.Color.Empty
        Me.VarMgrUserPanel1.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.VarMgrUserPanel1.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220,Byte),Integer), CType(CType(220,Byte),Integer), CType(CType(220,Byte),Integer))
        Me.VarMgrUserPanel1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100,Byte),Integer), CType(CType(95,Byte),Integer), CType(CType(90,Byte),Integer))
        Me.VarMgrUserPanel1.BorderWidht = 1
        Me.VarMgrUserPanel1.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Flat
        Me.VarMgrUserPanel1.Controls.Add(Me.BtnDownItem)
        Me.VarMgrUserPanel1.Controls.Add(Me.swflFilterClasseArt)
        Me.VarMgrUserPanel1.Controls.Add(Me.btnUpItem)
        Me.VarMgrUserPanel1.Controls.Add(Me.UserPanel2)
        Me.VarMgrUserPanel1.Controls.Add(Me.swfcbFilterClassArticle)
        Me.VarMgrUserPanel1.Controls.Add(Me.lvItems)
        Me.VarMgrUserPanel1.Controls.Add(Me.swfcbFilterClassFolder)
        Me.VarMgrUserPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VarMgrUserPanel1.Expand = true
        Me.VarMgrUserPanel1.ExpandHight = 200
        Me.VarMgrUserPanel1.ForeColor = System.Drawing.Color.Black
        Me.VarMgrUserPanel1.Location = New System.Drawing.Point(0, 0)
        Me.VarMgrUserPanel1.Name = "VarMgrUserPanel1"
        Me.VarMgrUserPanel1.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.RoundFrame
        Me.VarMgrUserPanel1.ShowHighlight = false
        Me.VarMgrUserPanel1.Size = New System.Drawing.Size(540, 507)
        Me.VarMgrUserPanel1.StepLine = 15
        Me.VarMgrUserPanel1.TabIndex = 94
        Me.VarMgrUserPanel1.Text = "Liste des variables"
        Me.VarMgrUserPanel1.Title = "Liste des variables"
        Me.VarMgrUserPanel1.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100,Byte),Integer), CType(CType(95,Byte),Integer), CType(CType(90,Byte),Integer))
        Me.VarMgrUserPanel1.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11!, System.Drawing.FontStyle.Bold)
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
        Me.UserPanel2.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Flat
        Me.UserPanel2.Controls.Add(Me.swfbAddField)
        Me.UserPanel2.Controls.Add(Me.swflComment)
        Me.UserPanel2.Controls.Add(Me.txtFileType)
        Me.UserPanel2.Controls.Add(Me.btnApply)
        Me.UserPanel2.Controls.Add(Me.Label11)
        Me.UserPanel2.Controls.Add(Me.btnAddItemVar)
        Me.UserPanel2.Controls.Add(Me.cbEpdmArticleVar)
        Me.UserPanel2.Controls.Add(Me.txtERPField)
        Me.UserPanel2.Controls.Add(Me.Label22)
        Me.UserPanel2.Controls.Add(Me.Label44)
        Me.UserPanel2.Expand = true
        Me.UserPanel2.ExpandHight = 200
        Me.UserPanel2.ForeColor = System.Drawing.Color.Black
        Me.UserPanel2.Location = New System.Drawing.Point(9, 347)
        Me.UserPanel2.Name = "UserPanel2"
        Me.UserPanel2.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.BoxFrame
        Me.UserPanel2.ShowHighlight = false
        Me.UserPanel2.Size = New System.Drawing.Size(529, 157)
        Me.UserPanel2.StepLine = 15
        Me.UserPanel2.TabIndex = 0
        Me.UserPanel2.Text = "Ajout/Modification de variable"
        Me.UserPanel2.Title = "Ajout/Modification de variable"
        Me.UserPanel2.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60,Byte),Integer), CType(CType(120,Byte),Integer), CType(CType(160,Byte),Integer))
        Me.UserPanel2.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11!)
        '
        'swfbAddField
        '
        Me.swfbAddField.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.swfbAddField.Image = CType(resources.GetObject("swfbAddField.Image"),System.Drawing.Image)
        Me.swfbAddField.Location = New System.Drawing.Point(456, 77)
        Me.swfbAddField.Name = "swfbAddField"
        Me.swfbAddField.Size = New System.Drawing.Size(33, 26)
        Me.swfbAddField.TabIndex = 84
        Me.swfbAddField.UseVisualStyleBackColor = true
        '
        'swflComment
        '
        Me.swflComment.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.swflComment.Location = New System.Drawing.Point(26, 107)
        Me.swflComment.Name = "swflComment"
        Me.swflComment.Size = New System.Drawing.Size(497, 13)
        Me.swflComment.TabIndex = 83
        Me.swflComment.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'swfcbFilterClassFolder
        '
        Me.swfcbFilterClassFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.swfcbFilterClassFolder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbFilterClassFolder.FormattingEnabled = true
        Me.swfcbFilterClassFolder.Location = New System.Drawing.Point(334, 34)
        Me.swfcbFilterClassFolder.Name = "swfcbFilterClassFolder"
        Me.swfcbFilterClassFolder.Size = New System.Drawing.Size(161, 21)
        Me.swfcbFilterClassFolder.TabIndex = 75
        '
        'ucExportedVarMgr
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.VarMgrUserPanel1)
        Me.Name = "ucExportedVarMgr"
        Me.Size = New System.Drawing.Size(540, 507)
        Me.CmsListViewMenu.ResumeLayout(false)
        Me.VarMgrUserPanel1.ResumeLayout(false)
        Me.VarMgrUserPanel1.PerformLayout
        Me.UserPanel2.ResumeLayout(false)
        Me.UserPanel2.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents lvItems As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtFileType As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtERPField As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents cbEpdmArticleVar As System.Windows.Forms.ComboBox
    Friend WithEvents BtnDownItem As System.Windows.Forms.Button
    Friend WithEvents btnUpItem As System.Windows.Forms.Button
    Friend WithEvents btnAddItemVar As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CmsListViewMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopierToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CollerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents swfcbFilterClassArticle As System.Windows.Forms.ComboBox
    Friend WithEvents swflFilterClasseArt As System.Windows.Forms.Label
    Friend WithEvents VarMgrUserPanel1 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents UserPanel2 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfcbFilterClassFolder As System.Windows.Forms.ComboBox
    Friend WithEvents swflComment As System.Windows.Forms.Label
    Friend WithEvents swfbAddField As System.Windows.Forms.Button

End Class
