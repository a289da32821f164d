Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucExportedVarCutListMgr
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucExportedVarCutListMgr))
        Me.CmsListViewMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiModify = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopierToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.VarCutListMgUserPanel1 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.BtnDownItem = New System.Windows.Forms.Button()
        Me.btnUpItem = New System.Windows.Forms.Button()
        Me.VarCutListUserPanel2 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.txtERPField = New System.Windows.Forms.TextBox()
        Me.cbEpdmArticleVar = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.btnAddItemVar = New System.Windows.Forms.Button()
        Me.lvItemsCutList = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CmsListViewMenu.SuspendLayout()
        Me.VarCutListMgUserPanel1.SuspendLayout()
        Me.VarCutListUserPanel2.SuspendLayout()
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
        'VarCutListMgUserPanel1
        '
        Me.VarCutListMgUserPanel1.AlwaysRefresh = True
        Me.VarCutListMgUserPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.VarCutListMgUserPanel1.BackColorTitle = System.Drawing.Color.Empty
        Me.VarCutListMgUserPanel1.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.VarCutListMgUserPanel1.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.VarCutListMgUserPanel1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.VarCutListMgUserPanel1.BorderWidht = 1
        Me.VarCutListMgUserPanel1.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Custom
        Me.VarCutListMgUserPanel1.Controls.Add(Me.BtnDownItem)
        Me.VarCutListMgUserPanel1.Controls.Add(Me.btnUpItem)
        Me.VarCutListMgUserPanel1.Controls.Add(Me.VarCutListUserPanel2)
        Me.VarCutListMgUserPanel1.Controls.Add(Me.lvItemsCutList)
        Me.VarCutListMgUserPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VarCutListMgUserPanel1.Expand = True
        Me.VarCutListMgUserPanel1.ExpandHight = 200
        Me.VarCutListMgUserPanel1.ForeColor = System.Drawing.Color.Black
        Me.VarCutListMgUserPanel1.Location = New System.Drawing.Point(0, 0)
        Me.VarCutListMgUserPanel1.Name = "VarCutListMgUserPanel1"
        Me.VarCutListMgUserPanel1.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.Title_Boder
        Me.VarCutListMgUserPanel1.ShowHighlight = False
        Me.VarCutListMgUserPanel1.Size = New System.Drawing.Size(540, 507)
        Me.VarCutListMgUserPanel1.StepLine = 15
        Me.VarCutListMgUserPanel1.TabIndex = 0
        Me.VarCutListMgUserPanel1.Text = "Liste des variables"
        Me.VarCutListMgUserPanel1.Title = "Liste des variables"
        Me.VarCutListMgUserPanel1.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.VarCutListMgUserPanel1.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'BtnDownItem
        '
        Me.BtnDownItem.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnDownItem.Font = New System.Drawing.Font("Wingdings", 14.25!)
        Me.BtnDownItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.BtnDownItem.Location = New System.Drawing.Point(501, 158)
        Me.BtnDownItem.Name = "BtnDownItem"
        Me.BtnDownItem.Size = New System.Drawing.Size(31, 45)
        Me.BtnDownItem.TabIndex = 76
        Me.BtnDownItem.Text = "ê"
        Me.BtnDownItem.UseVisualStyleBackColor = True
        '
        'btnUpItem
        '
        Me.btnUpItem.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpItem.Font = New System.Drawing.Font("Wingdings", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnUpItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.btnUpItem.Location = New System.Drawing.Point(501, 98)
        Me.btnUpItem.Name = "btnUpItem"
        Me.btnUpItem.Size = New System.Drawing.Size(31, 45)
        Me.btnUpItem.TabIndex = 75
        Me.btnUpItem.Text = "é"
        Me.btnUpItem.UseVisualStyleBackColor = True
        '
        'VarCutListUserPanel2
        '
        Me.VarCutListUserPanel2.AlwaysRefresh = True
        Me.VarCutListUserPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VarCutListUserPanel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.VarCutListUserPanel2.BackColorTitle = System.Drawing.Color.Empty
        Me.VarCutListUserPanel2.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.VarCutListUserPanel2.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.VarCutListUserPanel2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.VarCutListUserPanel2.BorderWidht = 1
        Me.VarCutListUserPanel2.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Custom
        Me.VarCutListUserPanel2.Controls.Add(Me.txtERPField)
        Me.VarCutListUserPanel2.Controls.Add(Me.cbEpdmArticleVar)
        Me.VarCutListUserPanel2.Controls.Add(Me.Label22)
        Me.VarCutListUserPanel2.Controls.Add(Me.Label33)
        Me.VarCutListUserPanel2.Controls.Add(Me.btnApply)
        Me.VarCutListUserPanel2.Controls.Add(Me.btnAddItemVar)
        Me.VarCutListUserPanel2.Expand = True
        Me.VarCutListUserPanel2.ExpandHight = 200
        Me.VarCutListUserPanel2.ForeColor = System.Drawing.Color.Black
        Me.VarCutListUserPanel2.Location = New System.Drawing.Point(9, 369)
        Me.VarCutListUserPanel2.Name = "VarCutListUserPanel2"
        Me.VarCutListUserPanel2.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.Title_Boder_Background
        Me.VarCutListUserPanel2.ShowHighlight = False
        Me.VarCutListUserPanel2.Size = New System.Drawing.Size(523, 135)
        Me.VarCutListUserPanel2.StepLine = 15
        Me.VarCutListUserPanel2.TabIndex = 0
        Me.VarCutListUserPanel2.Text = "Ajout/Modification de variable"
        Me.VarCutListUserPanel2.Title = "Ajout/Modification de variable"
        Me.VarCutListUserPanel2.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.VarCutListUserPanel2.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'txtERPField
        '
        Me.txtERPField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtERPField.Location = New System.Drawing.Point(118, 33)
        Me.txtERPField.Name = "txtERPField"
        Me.txtERPField.Size = New System.Drawing.Size(368, 20)
        Me.txtERPField.TabIndex = 77
        '
        'cbEpdmArticleVar
        '
        Me.cbEpdmArticleVar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbEpdmArticleVar.FormattingEnabled = True
        Me.cbEpdmArticleVar.Location = New System.Drawing.Point(118, 67)
        Me.cbEpdmArticleVar.Name = "cbEpdmArticleVar"
        Me.cbEpdmArticleVar.Size = New System.Drawing.Size(368, 21)
        Me.cbEpdmArticleVar.TabIndex = 79
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(30, 36)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(65, 13)
        Me.Label22.TabIndex = 32
        Me.Label22.Text = "Champ ERP"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(30, 70)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(75, 13)
        Me.Label33.TabIndex = 34
        Me.Label33.Text = "Propriétés SW"
        '
        'btnApply
        '
        Me.btnApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApply.Enabled = False
        Me.btnApply.Location = New System.Drawing.Point(240, 106)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(118, 26)
        Me.btnApply.TabIndex = 81
        Me.btnApply.Text = "Modifier"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'btnAddItemVar
        '
        Me.btnAddItemVar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddItemVar.Location = New System.Drawing.Point(364, 106)
        Me.btnAddItemVar.Name = "btnAddItemVar"
        Me.btnAddItemVar.Size = New System.Drawing.Size(117, 26)
        Me.btnAddItemVar.TabIndex = 80
        Me.btnAddItemVar.Text = "Ajouter"
        Me.btnAddItemVar.UseVisualStyleBackColor = True
        '
        'lvItemsCutList
        '
        Me.lvItemsCutList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvItemsCutList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader2})
        Me.lvItemsCutList.ContextMenuStrip = Me.CmsListViewMenu
        Me.lvItemsCutList.FullRowSelect = True
        Me.lvItemsCutList.HideSelection = False
        Me.lvItemsCutList.Location = New System.Drawing.Point(15, 61)
        Me.lvItemsCutList.Name = "lvItemsCutList"
        Me.lvItemsCutList.Size = New System.Drawing.Size(480, 302)
        Me.lvItemsCutList.TabIndex = 6
        Me.lvItemsCutList.UseCompatibleStateImageBehavior = False
        Me.lvItemsCutList.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Champ ERP"
        Me.ColumnHeader3.Width = 186
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Propriété SW"
        Me.ColumnHeader2.Width = 160
        '
        'ucExportedVarCutListMgr
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.VarCutListMgUserPanel1)
        Me.Name = "ucExportedVarCutListMgr"
        Me.Size = New System.Drawing.Size(540, 507)
        Me.CmsListViewMenu.ResumeLayout(False)
        Me.VarCutListMgUserPanel1.ResumeLayout(False)
        Me.VarCutListUserPanel2.ResumeLayout(False)
        Me.VarCutListUserPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvItemsCutList As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtERPField As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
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
    Friend WithEvents VarCutListMgUserPanel1 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents VarCutListUserPanel2 As ePDMGatewayStandard2014.myPDMPanel.UserPanel

End Class
