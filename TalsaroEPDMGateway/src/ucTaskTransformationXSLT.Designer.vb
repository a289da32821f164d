<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTaskTransformationXSLT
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucTaskTransformationXSLT))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmsListViewMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiModif = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.swfpXslt = New System.Windows.Forms.Panel()
        Me.cbxUseXSLT = New System.Windows.Forms.CheckBox()
        Me.UserPanel1 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfpgxsl = New System.Windows.Forms.Panel()
        Me.UserPanel2 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swflInfo = New System.Windows.Forms.Label()
        Me.swfbSelectXSL = New System.Windows.Forms.Button()
        Me.swftbNewFile = New System.Windows.Forms.TextBox()
        Me.swfcbNewFile = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.swftxtPathXslt = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.swfcbTypeExport = New System.Windows.Forms.ComboBox()
        Me.btnAddXslt = New System.Windows.Forms.Button()
        Me.swfcbClassFolder = New System.Windows.Forms.ComboBox()
        Me.swfcbClassArt = New System.Windows.Forms.ComboBox()
        Me.lvItemsXslt = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.Title1 = New SYVERIO.Controls.RdWpfTitle.UserControlTitle()
        Me.swfpbOptions = New System.Windows.Forms.PictureBox()
        Me.CmsListViewMenu.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.swfpXslt.SuspendLayout()
        Me.UserPanel1.SuspendLayout()
        Me.swfpgxsl.SuspendLayout()
        Me.UserPanel2.SuspendLayout()
        CType(Me.swfpbOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CmsListViewMenu
        '
        Me.CmsListViewMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiRemove, Me.tsmiModif})
        Me.CmsListViewMenu.Name = "CmsListViewMenu"
        Me.CmsListViewMenu.Size = New System.Drawing.Size(130, 48)
        '
        'tsmiRemove
        '
        Me.tsmiRemove.Image = CType(resources.GetObject("tsmiRemove.Image"), System.Drawing.Image)
        Me.tsmiRemove.Name = "tsmiRemove"
        Me.tsmiRemove.Size = New System.Drawing.Size(129, 22)
        Me.tsmiRemove.Text = "Supprimer"
        '
        'tsmiModif
        '
        Me.tsmiModif.Image = CType(resources.GetObject("tsmiModif.Image"), System.Drawing.Image)
        Me.tsmiModif.Name = "tsmiModif"
        Me.tsmiModif.Size = New System.Drawing.Size(129, 22)
        Me.tsmiModif.Text = "Modifier"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.swfpXslt)
        Me.Panel1.Location = New System.Drawing.Point(9, 63)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(595, 537)
        Me.Panel1.TabIndex = 100
        '
        'swfpXslt
        '
        Me.swfpXslt.Controls.Add(Me.cbxUseXSLT)
        Me.swfpXslt.Controls.Add(Me.UserPanel1)
        Me.swfpXslt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.swfpXslt.Location = New System.Drawing.Point(0, 0)
        Me.swfpXslt.Name = "swfpXslt"
        Me.swfpXslt.Size = New System.Drawing.Size(595, 537)
        Me.swfpXslt.TabIndex = 101
        '
        'cbxUseXSLT
        '
        Me.cbxUseXSLT.AutoSize = True
        Me.cbxUseXSLT.BackgroundImage = CType(resources.GetObject("cbxUseXSLT.BackgroundImage"), System.Drawing.Image)
        Me.cbxUseXSLT.Font = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cbxUseXSLT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.cbxUseXSLT.Location = New System.Drawing.Point(4, 0)
        Me.cbxUseXSLT.Name = "cbxUseXSLT"
        Me.cbxUseXSLT.Padding = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.cbxUseXSLT.Size = New System.Drawing.Size(340, 25)
        Me.cbxUseXSLT.TabIndex = 97
        Me.cbxUseXSLT.Text = "Appliquer un XSLT de transformation"
        Me.cbxUseXSLT.UseVisualStyleBackColor = True
        '
        'UserPanel1
        '
        Me.UserPanel1.AlwaysRefresh = True
        Me.UserPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.UserPanel1.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel1.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UserPanel1.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.UserPanel1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel1.BorderWidht = 1
        Me.UserPanel1.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.inOfStandard
        Me.UserPanel1.Controls.Add(Me.swfpbOptions)
        Me.UserPanel1.Controls.Add(Me.swfpgxsl)
        Me.UserPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UserPanel1.Expand = True
        Me.UserPanel1.ExpandHight = 200
        Me.UserPanel1.ForeColor = System.Drawing.Color.Black
        Me.UserPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UserPanel1.Name = "UserPanel1"
        Me.UserPanel1.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.MkTR
        Me.UserPanel1.ShowHighlight = False
        Me.UserPanel1.Size = New System.Drawing.Size(595, 537)
        Me.UserPanel1.StepLine = 15
        Me.UserPanel1.TabIndex = 94
        Me.UserPanel1.Text = "Title"
        Me.UserPanel1.Title = "Title"
        Me.UserPanel1.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.UserPanel1.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swfpgxsl
        '
        Me.swfpgxsl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpgxsl.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.swfpgxsl.Controls.Add(Me.UserPanel2)
        Me.swfpgxsl.Controls.Add(Me.lvItemsXslt)
        Me.swfpgxsl.Location = New System.Drawing.Point(4, 32)
        Me.swfpgxsl.Name = "swfpgxsl"
        Me.swfpgxsl.Size = New System.Drawing.Size(588, 502)
        Me.swfpgxsl.TabIndex = 98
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
        Me.UserPanel2.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.inOfStandard
        Me.UserPanel2.Controls.Add(Me.swflInfo)
        Me.UserPanel2.Controls.Add(Me.swfbSelectXSL)
        Me.UserPanel2.Controls.Add(Me.swftbNewFile)
        Me.UserPanel2.Controls.Add(Me.swfcbNewFile)
        Me.UserPanel2.Controls.Add(Me.Label3)
        Me.UserPanel2.Controls.Add(Me.Label1)
        Me.UserPanel2.Controls.Add(Me.swftxtPathXslt)
        Me.UserPanel2.Controls.Add(Me.Label2)
        Me.UserPanel2.Controls.Add(Me.swfcbTypeExport)
        Me.UserPanel2.Controls.Add(Me.btnAddXslt)
        Me.UserPanel2.Controls.Add(Me.swfcbClassFolder)
        Me.UserPanel2.Controls.Add(Me.swfcbClassArt)
        Me.UserPanel2.Expand = True
        Me.UserPanel2.ExpandHight = 200
        Me.UserPanel2.ForeColor = System.Drawing.Color.Black
        Me.UserPanel2.Location = New System.Drawing.Point(8, 308)
        Me.UserPanel2.Name = "UserPanel2"
        Me.UserPanel2.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.SimpletR
        Me.UserPanel2.ShowHighlight = False
        Me.UserPanel2.Size = New System.Drawing.Size(571, 184)
        Me.UserPanel2.StepLine = 15
        Me.UserPanel2.TabIndex = 1
        Me.UserPanel2.Text = "Ajouter un XSLT de transformation"
        Me.UserPanel2.Title = "Ajouter un XSLT de transformation"
        Me.UserPanel2.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel2.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swflInfo
        '
        Me.swflInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swflInfo.Location = New System.Drawing.Point(12, 127)
        Me.swflInfo.Name = "swflInfo"
        Me.swflInfo.Size = New System.Drawing.Size(556, 23)
        Me.swflInfo.TabIndex = 107
        Me.swflInfo.Text = "Vous pouvez utiliser |I#name| pour nommer le nouveau fichier avec le nom du fichie" & _
            "r d'export"
        Me.swflInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'swfbSelectXSL
        '
        Me.swfbSelectXSL.Location = New System.Drawing.Point(519, 65)
        Me.swfbSelectXSL.Name = "swfbSelectXSL"
        Me.swfbSelectXSL.Size = New System.Drawing.Size(33, 26)
        Me.swfbSelectXSL.TabIndex = 106
        Me.swfbSelectXSL.Text = "..."
        Me.swfbSelectXSL.UseVisualStyleBackColor = True
        '
        'swftbNewFile
        '
        Me.swftbNewFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftbNewFile.Enabled = False
        Me.swftbNewFile.Location = New System.Drawing.Point(182, 101)
        Me.swftbNewFile.Name = "swftbNewFile"
        Me.swftbNewFile.Size = New System.Drawing.Size(370, 20)
        Me.swftbNewFile.TabIndex = 105
        '
        'swfcbNewFile
        '
        Me.swfcbNewFile.AutoSize = True
        Me.swfcbNewFile.Location = New System.Drawing.Point(12, 103)
        Me.swfcbNewFile.Name = "swfcbNewFile"
        Me.swfcbNewFile.Size = New System.Drawing.Size(164, 17)
        Me.swfcbNewFile.TabIndex = 104
        Me.swfcbNewFile.Text = "Creation d'un nouveau fichier"
        Me.swfcbNewFile.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(324, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.TabIndex = 103
        Me.Label3.Text = "Classe :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 68
        Me.Label1.Text = "Type d'export:"
        '
        'swftxtPathXslt
        '
        Me.swftxtPathXslt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtPathXslt.Location = New System.Drawing.Point(182, 68)
        Me.swftxtPathXslt.Name = "swftxtPathXslt"
        Me.swftxtPathXslt.Size = New System.Drawing.Size(331, 20)
        Me.swftxtPathXslt.TabIndex = 69
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(150, 13)
        Me.Label2.TabIndex = 68
        Me.Label2.Text = "Emplacement du fichier XSLT:"
        '
        'swfcbTypeExport
        '
        Me.swfcbTypeExport.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbTypeExport.FormattingEnabled = True
        Me.swfcbTypeExport.Items.AddRange(New Object() {"Article", "Article (Fichier global)", "Nomenclature"})
        Me.swfcbTypeExport.Location = New System.Drawing.Point(103, 35)
        Me.swfcbTypeExport.Name = "swfcbTypeExport"
        Me.swfcbTypeExport.Size = New System.Drawing.Size(156, 21)
        Me.swfcbTypeExport.TabIndex = 30
        '
        'btnAddXslt
        '
        Me.btnAddXslt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddXslt.Location = New System.Drawing.Point(439, 153)
        Me.btnAddXslt.Name = "btnAddXslt"
        Me.btnAddXslt.Size = New System.Drawing.Size(113, 26)
        Me.btnAddXslt.TabIndex = 92
        Me.btnAddXslt.Text = "Ajouter"
        Me.btnAddXslt.UseVisualStyleBackColor = True
        '
        'swfcbClassFolder
        '
        Me.swfcbClassFolder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbClassFolder.FormattingEnabled = True
        Me.swfcbClassFolder.Location = New System.Drawing.Point(388, 35)
        Me.swfcbClassFolder.Name = "swfcbClassFolder"
        Me.swfcbClassFolder.Size = New System.Drawing.Size(164, 21)
        Me.swfcbClassFolder.TabIndex = 30
        '
        'swfcbClassArt
        '
        Me.swfcbClassArt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbClassArt.FormattingEnabled = True
        Me.swfcbClassArt.Location = New System.Drawing.Point(401, 35)
        Me.swfcbClassArt.Name = "swfcbClassArt"
        Me.swfcbClassArt.Size = New System.Drawing.Size(137, 21)
        Me.swfcbClassArt.TabIndex = 30
        '
        'lvItemsXslt
        '
        Me.lvItemsXslt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvItemsXslt.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.lvItemsXslt.ContextMenuStrip = Me.CmsListViewMenu
        Me.lvItemsXslt.FullRowSelect = True
        Me.lvItemsXslt.Location = New System.Drawing.Point(8, 5)
        Me.lvItemsXslt.Name = "lvItemsXslt"
        Me.lvItemsXslt.Size = New System.Drawing.Size(571, 297)
        Me.lvItemsXslt.TabIndex = 0
        Me.lvItemsXslt.UseCompatibleStateImageBehavior = False
        Me.lvItemsXslt.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Type de XML"
        Me.ColumnHeader1.Width = 100
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Classe d'article"
        Me.ColumnHeader2.Width = 160
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Emplacement du XSLT"
        Me.ColumnHeader3.Width = 198
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Nouveau Fichier"
        Me.ColumnHeader4.Width = 107
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        '
        'ElementHost1
        '
        Me.ElementHost1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ElementHost1.Location = New System.Drawing.Point(0, 0)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(616, 61)
        Me.ElementHost1.TabIndex = 130
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.Title1
        '
        'swfpbOptions
        '
        Me.swfpbOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpbOptions.BackColor = System.Drawing.Color.Transparent
        Me.swfpbOptions.Image = CType(resources.GetObject("swfpbOptions.Image"), System.Drawing.Image)
        Me.swfpbOptions.Location = New System.Drawing.Point(570, 2)
        Me.swfpbOptions.Name = "swfpbOptions"
        Me.swfpbOptions.Size = New System.Drawing.Size(20, 20)
        Me.swfpbOptions.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.swfpbOptions.TabIndex = 143
        Me.swfpbOptions.TabStop = False
        Me.swfpbOptions.Tag = "XSL"
        '
        'ucTaskTransformationXSLT
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.ElementHost1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ucTaskTransformationXSLT"
        Me.Size = New System.Drawing.Size(616, 600)
        Me.CmsListViewMenu.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.swfpXslt.ResumeLayout(False)
        Me.swfpXslt.PerformLayout()
        Me.UserPanel1.ResumeLayout(False)
        Me.UserPanel1.PerformLayout()
        Me.swfpgxsl.ResumeLayout(False)
        Me.UserPanel2.ResumeLayout(False)
        Me.UserPanel2.PerformLayout()
        CType(Me.swfpbOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CmsListViewMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UcExportedVarMgrArticle As ucExportedVarMgr
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lvItemsXslt As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnAddXslt As System.Windows.Forms.Button
    Friend WithEvents swfcbClassArt As System.Windows.Forms.ComboBox
    Friend WithEvents cbxUseXSLT As System.Windows.Forms.CheckBox
    Friend WithEvents swftxtPathXslt As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents swfcbTypeExport As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ucfXMLImportFileName As ucSelectFieldName
    Friend WithEvents swfpXslt As System.Windows.Forms.Panel
    Friend WithEvents tsmiModif As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UserPanel1 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfpgxsl As System.Windows.Forms.Panel
    Friend WithEvents UserPanel2 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfcbClassFolder As System.Windows.Forms.ComboBox
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents swftbNewFile As System.Windows.Forms.TextBox
    Friend WithEvents swfcbNewFile As System.Windows.Forms.CheckBox
    Friend WithEvents swfbSelectXSL As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend Title1 As SYVERIO.Controls.RdWpfTitle.UserControlTitle
    Friend WithEvents swflInfo As System.Windows.Forms.Label
    Friend WithEvents swfpbOptions As System.Windows.Forms.PictureBox

End Class
