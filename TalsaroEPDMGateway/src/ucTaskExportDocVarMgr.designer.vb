<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucTaskExportDocVarMgr
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        Catch ex As Exception
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucTaskExportDocVarMgr))
        Me.CmsListViewMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiModify = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopierToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.VarMgrUserPanel = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.BtnDownItem = New System.Windows.Forms.Button()
        Me.btnUpItem = New System.Windows.Forms.Button()
        Me.UserPanel2 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtERPField = New System.Windows.Forms.TextBox()
        Me.cbEpdmArticleVar = New System.Windows.Forms.ComboBox()
        Me.swflComment = New System.Windows.Forms.Label()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.btnAddItemVar = New System.Windows.Forms.Button()
        Me.lvItems = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.tlClass = New System.Windows.Forms.TableLayoutPanel()
        Me.swfcbFilterClassArticle = New System.Windows.Forms.ComboBox()
        Me.swflFilterClasseArt = New System.Windows.Forms.Label()
        Me.swfrbAllVar = New System.Windows.Forms.RadioButton()
        Me.upAllVar = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfrbMappVar = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmsListViewMenu.SuspendLayout()
        Me.VarMgrUserPanel.SuspendLayout()
        Me.UserPanel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tlClass.SuspendLayout()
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
        'VarMgrUserPanel
        '
        Me.VarMgrUserPanel.AlwaysRefresh = True
        Me.VarMgrUserPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.VarMgrUserPanel.BackColorTitle = System.Drawing.Color.Empty
        Me.VarMgrUserPanel.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.VarMgrUserPanel.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.VarMgrUserPanel.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.VarMgrUserPanel.BorderWidht = 1
        Me.VarMgrUserPanel.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Flat
        Me.VarMgrUserPanel.Controls.Add(Me.BtnDownItem)
        Me.VarMgrUserPanel.Controls.Add(Me.btnUpItem)
        Me.VarMgrUserPanel.Controls.Add(Me.UserPanel2)
        Me.VarMgrUserPanel.Controls.Add(Me.lvItems)
        Me.VarMgrUserPanel.Controls.Add(Me.tlClass)
        Me.VarMgrUserPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.VarMgrUserPanel.Expand = True
        Me.VarMgrUserPanel.ExpandHight = 297
        Me.VarMgrUserPanel.ForeColor = System.Drawing.Color.Black
        Me.VarMgrUserPanel.Location = New System.Drawing.Point(0, 0)
        Me.VarMgrUserPanel.Name = "VarMgrUserPanel"
        Me.VarMgrUserPanel.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.BorderAndHeadRectPicture
        Me.VarMgrUserPanel.ShowHighlight = False
        Me.VarMgrUserPanel.Size = New System.Drawing.Size(555, 287)
        Me.VarMgrUserPanel.StepLine = 5
        Me.VarMgrUserPanel.TabIndex = 94
        Me.VarMgrUserPanel.Title = ""
        Me.VarMgrUserPanel.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.VarMgrUserPanel.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'BtnDownItem
        '
        Me.BtnDownItem.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnDownItem.Font = New System.Drawing.Font("Wingdings", 14.25!)
        Me.BtnDownItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.BtnDownItem.Location = New System.Drawing.Point(521, 108)
        Me.BtnDownItem.Name = "BtnDownItem"
        Me.BtnDownItem.Size = New System.Drawing.Size(31, 45)
        Me.BtnDownItem.TabIndex = 77
        Me.BtnDownItem.Text = "ê"
        Me.BtnDownItem.UseVisualStyleBackColor = True
        '
        'btnUpItem
        '
        Me.btnUpItem.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpItem.Font = New System.Drawing.Font("Wingdings", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnUpItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.btnUpItem.Location = New System.Drawing.Point(521, 53)
        Me.btnUpItem.Name = "btnUpItem"
        Me.btnUpItem.Size = New System.Drawing.Size(31, 45)
        Me.btnUpItem.TabIndex = 76
        Me.btnUpItem.Text = "é"
        Me.btnUpItem.UseVisualStyleBackColor = True
        '
        'UserPanel2
        '
        Me.UserPanel2.AlwaysRefresh = True
        Me.UserPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserPanel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanel2.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel2.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UserPanel2.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.UserPanel2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel2.BorderWidht = 1
        Me.UserPanel2.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Flat
        Me.UserPanel2.Controls.Add(Me.TableLayoutPanel1)
        Me.UserPanel2.Controls.Add(Me.swflComment)
        Me.UserPanel2.Controls.Add(Me.btnApply)
        Me.UserPanel2.Controls.Add(Me.btnAddItemVar)
        Me.UserPanel2.Expand = True
        Me.UserPanel2.ExpandHight = 200
        Me.UserPanel2.ForeColor = System.Drawing.Color.Black
        Me.UserPanel2.Location = New System.Drawing.Point(23, 185)
        Me.UserPanel2.Name = "UserPanel2"
        Me.UserPanel2.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.FullyRounded
        Me.UserPanel2.ShowHighlight = False
        Me.UserPanel2.Size = New System.Drawing.Size(529, 102)
        Me.UserPanel2.StepLine = 15
        Me.UserPanel2.TabIndex = 0
        Me.UserPanel2.Text = "Ajout/Modification de variable"
        Me.UserPanel2.Title = "Ajout/Modification de variable"
        Me.UserPanel2.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.UserPanel2.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label22, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label44, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtERPField, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cbEpdmArticleVar, 1, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(21, 31)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(381, 51)
        Me.TableLayoutPanel1.TabIndex = 84
        '
        'Label22
        '
        Me.Label22.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(3, 6)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(131, 13)
        Me.Label22.TabIndex = 32
        Me.Label22.Text = "Champ PDM Collaboration"
        '
        'Label44
        '
        Me.Label44.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(3, 31)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(106, 13)
        Me.Label44.TabIndex = 34
        Me.Label44.Text = "Propriété SolidWorks"
        '
        'txtERPField
        '
        Me.txtERPField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtERPField.Location = New System.Drawing.Point(140, 3)
        Me.txtERPField.Name = "txtERPField"
        Me.txtERPField.Size = New System.Drawing.Size(238, 20)
        Me.txtERPField.TabIndex = 79
        '
        'cbEpdmArticleVar
        '
        Me.cbEpdmArticleVar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbEpdmArticleVar.FormattingEnabled = True
        Me.cbEpdmArticleVar.Location = New System.Drawing.Point(140, 28)
        Me.cbEpdmArticleVar.Name = "cbEpdmArticleVar"
        Me.cbEpdmArticleVar.Size = New System.Drawing.Size(238, 21)
        Me.cbEpdmArticleVar.TabIndex = 80
        '
        'swflComment
        '
        Me.swflComment.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swflComment.BackColor = System.Drawing.Color.Transparent
        Me.swflComment.Location = New System.Drawing.Point(27, 84)
        Me.swflComment.Name = "swflComment"
        Me.swflComment.Size = New System.Drawing.Size(498, 15)
        Me.swflComment.TabIndex = 83
        Me.swflComment.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnApply
        '
        Me.btnApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApply.Enabled = False
        Me.btnApply.Location = New System.Drawing.Point(408, 28)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(118, 26)
        Me.btnApply.TabIndex = 82
        Me.btnApply.Text = "Modifier"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'btnAddItemVar
        '
        Me.btnAddItemVar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddItemVar.Location = New System.Drawing.Point(408, 58)
        Me.btnAddItemVar.Name = "btnAddItemVar"
        Me.btnAddItemVar.Size = New System.Drawing.Size(117, 26)
        Me.btnAddItemVar.TabIndex = 81
        Me.btnAddItemVar.Text = "Ajouter"
        Me.btnAddItemVar.UseVisualStyleBackColor = True
        '
        'lvItems
        '
        Me.lvItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvItems.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvItems.ContextMenuStrip = Me.CmsListViewMenu
        Me.lvItems.FullRowSelect = True
        Me.lvItems.HideSelection = False
        Me.lvItems.Location = New System.Drawing.Point(25, 31)
        Me.lvItems.Name = "lvItems"
        Me.lvItems.Size = New System.Drawing.Size(490, 148)
        Me.lvItems.TabIndex = 9
        Me.lvItems.UseCompatibleStateImageBehavior = False
        Me.lvItems.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Champ PDM Collaboration"
        Me.ColumnHeader2.Width = 160
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Propriété SolidWorks"
        Me.ColumnHeader3.Width = 134
        '
        'tlClass
        '
        Me.tlClass.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlClass.BackColor = System.Drawing.Color.Transparent
        Me.tlClass.ColumnCount = 2
        Me.tlClass.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlClass.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlClass.Controls.Add(Me.swfcbFilterClassArticle, 1, 0)
        Me.tlClass.Controls.Add(Me.swflFilterClasseArt, 0, 0)
        Me.tlClass.Location = New System.Drawing.Point(315, 3)
        Me.tlClass.Name = "tlClass"
        Me.tlClass.RowCount = 1
        Me.tlClass.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlClass.Size = New System.Drawing.Size(200, 25)
        Me.tlClass.TabIndex = 94
        '
        'swfcbFilterClassArticle
        '
        Me.swfcbFilterClassArticle.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfcbFilterClassArticle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbFilterClassArticle.FormattingEnabled = True
        Me.swfcbFilterClassArticle.Location = New System.Drawing.Point(47, 3)
        Me.swfcbFilterClassArticle.Name = "swfcbFilterClassArticle"
        Me.swfcbFilterClassArticle.Size = New System.Drawing.Size(150, 21)
        Me.swfcbFilterClassArticle.TabIndex = 75
        '
        'swflFilterClasseArt
        '
        Me.swflFilterClasseArt.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.swflFilterClasseArt.AutoSize = True
        Me.swflFilterClasseArt.Location = New System.Drawing.Point(3, 6)
        Me.swflFilterClasseArt.Name = "swflFilterClasseArt"
        Me.swflFilterClasseArt.Size = New System.Drawing.Size(38, 13)
        Me.swflFilterClasseArt.TabIndex = 93
        Me.swflFilterClasseArt.Text = "Classe"
        '
        'swfrbAllVar
        '
        Me.swfrbAllVar.AutoSize = True
        Me.swfrbAllVar.BackColor = System.Drawing.Color.Transparent
        Me.swfrbAllVar.Font = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        Me.swfrbAllVar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfrbAllVar.Location = New System.Drawing.Point(30, 292)
        Me.swfrbAllVar.Name = "swfrbAllVar"
        Me.swfrbAllVar.Size = New System.Drawing.Size(288, 23)
        Me.swfrbAllVar.TabIndex = 95
        Me.swfrbAllVar.Text = "Toutes les variables de la carte"
        Me.swfrbAllVar.UseVisualStyleBackColor = False
        '
        'upAllVar
        '
        Me.upAllVar.AlwaysRefresh = True
        Me.upAllVar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upAllVar.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.upAllVar.BackColorTitle = System.Drawing.Color.Empty
        Me.upAllVar.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.upAllVar.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.upAllVar.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.upAllVar.BorderWidht = 1
        Me.upAllVar.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Flat
        Me.upAllVar.Expand = True
        Me.upAllVar.ExpandHight = 200
        Me.upAllVar.ForeColor = System.Drawing.Color.Black
        Me.upAllVar.Location = New System.Drawing.Point(0, 290)
        Me.upAllVar.Name = "upAllVar"
        Me.upAllVar.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.BorderAndHeadRectPicture
        Me.upAllVar.ShowHighlight = False
        Me.upAllVar.Size = New System.Drawing.Size(555, 30)
        Me.upAllVar.StepLine = 5
        Me.upAllVar.TabIndex = 84
        Me.upAllVar.Title = ""
        Me.upAllVar.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.upAllVar.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swfrbMappVar
        '
        Me.swfrbMappVar.AutoSize = True
        Me.swfrbMappVar.BackColor = System.Drawing.Color.Transparent
        Me.swfrbMappVar.Checked = True
        Me.swfrbMappVar.Font = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        Me.swfrbMappVar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfrbMappVar.Location = New System.Drawing.Point(30, 2)
        Me.swfrbMappVar.Name = "swfrbMappVar"
        Me.swfrbMappVar.Size = New System.Drawing.Size(201, 23)
        Me.swfrbMappVar.TabIndex = 96
        Me.swfrbMappVar.TabStop = True
        Me.swfrbMappVar.Text = "Mapping de variables"
        Me.swfrbMappVar.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(27, 87)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(394, 24)
        Me.Label1.TabIndex = 83
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ucTaskExportDocVarMgr
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.Controls.Add(Me.swfrbAllVar)
        Me.Controls.Add(Me.swfrbMappVar)
        Me.Controls.Add(Me.VarMgrUserPanel)
        Me.Controls.Add(Me.upAllVar)
        Me.Name = "ucTaskExportDocVarMgr"
        Me.Size = New System.Drawing.Size(555, 321)
        Me.Tag = "Auto"
        Me.CmsListViewMenu.ResumeLayout(False)
        Me.VarMgrUserPanel.ResumeLayout(False)
        Me.UserPanel2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.tlClass.ResumeLayout(False)
        Me.tlClass.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvItems As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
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
    Friend WithEvents VarMgrUserPanel As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents UserPanel2 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swflComment As System.Windows.Forms.Label
    Friend WithEvents swfrbAllVar As System.Windows.Forms.RadioButton
    Friend WithEvents upAllVar As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents swfrbMappVar As System.Windows.Forms.RadioButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tlClass As System.Windows.Forms.TableLayoutPanel
End Class
