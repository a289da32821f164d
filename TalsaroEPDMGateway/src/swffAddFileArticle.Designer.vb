<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class swffAddFileArticle
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(swffAddFileArticle))
        Me.swftvListDoc = New System.Windows.Forms.TreeView()
        Me.swfcmsCheck = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.swftsmAllCheched = New System.Windows.Forms.ToolStripMenuItem()
        Me.swftsmAllUnCheched = New System.Windows.Forms.ToolStripMenuItem()
        Me.swfilIcons16x16 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.swfbCancel = New System.Windows.Forms.Button()
        Me.swfbApply = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.swftsbAllCheched = New System.Windows.Forms.ToolStripButton()
        Me.swftsbAllUnCheched = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.swfcbCheckChild = New System.Windows.Forms.CheckBox()
        Me.swfcmsCheck.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'swftvListDoc
        '
        Me.swftvListDoc.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftvListDoc.CheckBoxes = True
        Me.swftvListDoc.ContextMenuStrip = Me.swfcmsCheck
        Me.swftvListDoc.ImageIndex = 0
        Me.swftvListDoc.ImageList = Me.swfilIcons16x16
        Me.swftvListDoc.Location = New System.Drawing.Point(12, 67)
        Me.swftvListDoc.Name = "swftvListDoc"
        Me.swftvListDoc.SelectedImageIndex = 0
        Me.swftvListDoc.Size = New System.Drawing.Size(443, 373)
        Me.swftvListDoc.TabIndex = 0
        '
        'swfcmsCheck
        '
        Me.swfcmsCheck.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.swftsmAllCheched, Me.swftsmAllUnCheched})
        Me.swfcmsCheck.Name = "swfcmsCheck"
        Me.swfcmsCheck.Size = New System.Drawing.Size(210, 48)
        '
        'swftsmAllCheched
        '
        Me.swftsmAllCheched.Image = CType(resources.GetObject("swftsmAllCheched.Image"), System.Drawing.Image)
        Me.swftsmAllCheched.Name = "swftsmAllCheched"
        Me.swftsmAllCheched.Size = New System.Drawing.Size(209, 22)
        Me.swftsmAllCheched.Text = "Cocher tous les enfants"
        '
        'swftsmAllUnCheched
        '
        Me.swftsmAllUnCheched.Image = CType(resources.GetObject("swftsmAllUnCheched.Image"), System.Drawing.Image)
        Me.swftsmAllUnCheched.Name = "swftsmAllUnCheched"
        Me.swftsmAllUnCheched.Size = New System.Drawing.Size(209, 22)
        Me.swftsmAllUnCheched.Text = "Décocher tous les enfants"
        '
        'swfilIcons16x16
        '
        Me.swfilIcons16x16.ImageStream = CType(resources.GetObject("swfilIcons16x16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.swfilIcons16x16.TransparentColor = System.Drawing.Color.Transparent
        Me.swfilIcons16x16.Images.SetKeyName(0, "Part.ico")
        Me.swfilIcons16x16.Images.SetKeyName(1, "")
        Me.swfilIcons16x16.Images.SetKeyName(2, "")
        Me.swfilIcons16x16.Images.SetKeyName(3, "")
        Me.swfilIcons16x16.Images.SetKeyName(4, "Assembly.ico")
        Me.swfilIcons16x16.Images.SetKeyName(5, "")
        Me.swfilIcons16x16.Images.SetKeyName(6, "")
        Me.swfilIcons16x16.Images.SetKeyName(7, "")
        Me.swfilIcons16x16.Images.SetKeyName(8, "Drawing.ico")
        Me.swfilIcons16x16.Images.SetKeyName(9, "")
        Me.swfilIcons16x16.Images.SetKeyName(10, "")
        Me.swfilIcons16x16.Images.SetKeyName(11, "")
        Me.swfilIcons16x16.Images.SetKeyName(12, "")
        Me.swfilIcons16x16.Images.SetKeyName(13, "Property.ico")
        Me.swfilIcons16x16.Images.SetKeyName(14, "Icone Folder empty.gif")
        Me.swfilIcons16x16.Images.SetKeyName(15, "Pun_1.ico")
        Me.swfilIcons16x16.Images.SetKeyName(16, "Pun_2.ico")
        Me.swfilIcons16x16.Images.SetKeyName(17, "ToolboxPart.gif")
        Me.swfilIcons16x16.Images.SetKeyName(18, "autre.gif")
        Me.swfilIcons16x16.Images.SetKeyName(19, "bat.gif")
        Me.swfilIcons16x16.Images.SetKeyName(20, "DLL.gif")
        Me.swfilIcons16x16.Images.SetKeyName(21, "EASM.gif")
        Me.swfilIcons16x16.Images.SetKeyName(22, "EDRW.gif")
        Me.swfilIcons16x16.Images.SetKeyName(23, "ERP.gif")
        Me.swfilIcons16x16.Images.SetKeyName(24, "ie7.gif")
        Me.swfilIcons16x16.Images.SetKeyName(25, "image.gif")
        Me.swfilIcons16x16.Images.SetKeyName(26, "Ini.gif")
        Me.swfilIcons16x16.Images.SetKeyName(27, "mdb.gif")
        Me.swfilIcons16x16.Images.SetKeyName(28, "mp3.gif")
        Me.swfilIcons16x16.Images.SetKeyName(29, "pdf.gif")
        Me.swfilIcons16x16.Images.SetKeyName(30, "pps.gif")
        Me.swfilIcons16x16.Images.SetKeyName(31, "STL.gif")
        Me.swfilIcons16x16.Images.SetKeyName(32, "swstd.gif")
        Me.swfilIcons16x16.Images.SetKeyName(33, "txt.gif")
        Me.swfilIcons16x16.Images.SetKeyName(34, "word.gif")
        Me.swfilIcons16x16.Images.SetKeyName(35, "xls.gif")
        Me.swfilIcons16x16.Images.SetKeyName(36, "Zip.gif")
        Me.swfilIcons16x16.Images.SetKeyName(37, "reg.gif")
        Me.swfilIcons16x16.Images.SetKeyName(38, "sldreg.gif")
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "Part.ico")
        Me.ImageList.Images.SetKeyName(1, "Assembly.ico")
        Me.ImageList.Images.SetKeyName(2, "Drawing.ico")
        '
        'swfbCancel
        '
        Me.swfbCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.swfbCancel.Location = New System.Drawing.Point(353, 451)
        Me.swfbCancel.Name = "swfbCancel"
        Me.swfbCancel.Size = New System.Drawing.Size(102, 26)
        Me.swfbCancel.TabIndex = 57
        Me.swfbCancel.Text = "Annuler"
        Me.swfbCancel.UseVisualStyleBackColor = True
        '
        'swfbApply
        '
        Me.swfbApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbApply.Location = New System.Drawing.Point(245, 451)
        Me.swfbApply.Name = "swfbApply"
        Me.swfbApply.Size = New System.Drawing.Size(102, 26)
        Me.swfbApply.TabIndex = 56
        Me.swfbApply.Text = "Ok"
        Me.swfbApply.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 13)
        Me.Label1.TabIndex = 58
        Me.Label1.Text = "Liste des articles a exporter : "
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.swftsbAllCheched, Me.swftsbAllUnCheched, Me.ToolStripSeparator1})
        Me.ToolStrip1.Location = New System.Drawing.Point(12, 39)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(64, 25)
        Me.ToolStrip1.TabIndex = 59
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'swftsbAllCheched
        '
        Me.swftsbAllCheched.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.swftsbAllCheched.Image = CType(resources.GetObject("swftsbAllCheched.Image"), System.Drawing.Image)
        Me.swftsbAllCheched.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.swftsbAllCheched.Name = "swftsbAllCheched"
        Me.swftsbAllCheched.Size = New System.Drawing.Size(23, 22)
        Me.swftsbAllCheched.Text = "Tous cocher"
        '
        'swftsbAllUnCheched
        '
        Me.swftsbAllUnCheched.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.swftsbAllUnCheched.Image = CType(resources.GetObject("swftsbAllUnCheched.Image"), System.Drawing.Image)
        Me.swftsbAllUnCheched.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.swftsbAllUnCheched.Name = "swftsbAllUnCheched"
        Me.swftsbAllUnCheched.Size = New System.Drawing.Size(23, 22)
        Me.swftsbAllUnCheched.Text = "Tous decocher"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'swfcbCheckChild
        '
        Me.swfcbCheckChild.AutoSize = True
        Me.swfcbCheckChild.Location = New System.Drawing.Point(12, 451)
        Me.swfcbCheckChild.Name = "swfcbCheckChild"
        Me.swfcbCheckChild.Size = New System.Drawing.Size(201, 17)
        Me.swfcbCheckChild.TabIndex = 60
        Me.swfcbCheckChild.Text = "Ne pas cocher les enfants par défaut"
        Me.swfcbCheckChild.UseVisualStyleBackColor = True
        '
        'swffAddFileArticle
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(467, 488)
        Me.Controls.Add(Me.swfcbCheckChild)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.swfbCancel)
        Me.Controls.Add(Me.swfbApply)
        Me.Controls.Add(Me.swftvListDoc)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "swffAddFileArticle"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ePDM Gateway - Liste des articles a exporter"
        Me.swfcmsCheck.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents swftvListDoc As System.Windows.Forms.TreeView
    Friend WithEvents swfbCancel As System.Windows.Forms.Button
    Friend WithEvents swfbApply As System.Windows.Forms.Button
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents swfcmsCheck As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents swftsmAllCheched As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents swftsmAllUnCheched As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents swftsbAllCheched As System.Windows.Forms.ToolStripButton
    Friend WithEvents swftsbAllUnCheched As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents swfilIcons16x16 As System.Windows.Forms.ImageList
    Friend WithEvents swfcbCheckChild As System.Windows.Forms.CheckBox

End Class
