<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class swfModel
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(swfModel))
        Me.swfbCancel = New System.Windows.Forms.Button()
        Me.swfbApply = New System.Windows.Forms.Button()
        Me.swfImage = New System.Windows.Forms.ImageList(Me.components)
        Me.swftvInfo = New System.Windows.Forms.TreeView()
        Me.swfcmsMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.swftsmNewModel = New System.Windows.Forms.ToolStripMenuItem()
        Me.swftsmRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.swftsmDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.swftsTools = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.swfsbCreateNewModel = New System.Windows.Forms.ToolStripButton()
        Me.swftbmDelete = New System.Windows.Forms.ToolStripButton()
        Me.swfcmsMenu.SuspendLayout()
        Me.swftsTools.SuspendLayout()
        Me.SuspendLayout()
        '
        'swfbCancel
        '
        Me.swfbCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.swfbCancel.Location = New System.Drawing.Point(326, 253)
        Me.swfbCancel.Name = "swfbCancel"
        Me.swfbCancel.Size = New System.Drawing.Size(102, 26)
        Me.swfbCancel.TabIndex = 59
        Me.swfbCancel.Text = "Annuler"
        Me.swfbCancel.UseVisualStyleBackColor = True
        '
        'swfbApply
        '
        Me.swfbApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbApply.Location = New System.Drawing.Point(218, 253)
        Me.swfbApply.Name = "swfbApply"
        Me.swfbApply.Size = New System.Drawing.Size(102, 26)
        Me.swfbApply.TabIndex = 58
        Me.swfbApply.Text = "Ok"
        Me.swfbApply.UseVisualStyleBackColor = True
        '
        'swfImage
        '
        Me.swfImage.ImageStream = CType(resources.GetObject("swfImage.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.swfImage.TransparentColor = System.Drawing.Color.Transparent
        Me.swfImage.Images.SetKeyName(0, "Server.png")
        Me.swfImage.Images.SetKeyName(1, "FolderModel.png")
        Me.swfImage.Images.SetKeyName(2, "Folder.png")
        Me.swfImage.Images.SetKeyName(3, "AddFolder.png")
        '
        'swftvInfo
        '
        Me.swftvInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftvInfo.ContextMenuStrip = Me.swfcmsMenu
        Me.swftvInfo.FullRowSelect = True
        Me.swftvInfo.HideSelection = False
        Me.swftvInfo.ImageIndex = 0
        Me.swftvInfo.ImageList = Me.swfImage
        Me.swftvInfo.Location = New System.Drawing.Point(12, 28)
        Me.swftvInfo.Name = "swftvInfo"
        Me.swftvInfo.SelectedImageIndex = 0
        Me.swftvInfo.Size = New System.Drawing.Size(416, 219)
        Me.swftvInfo.TabIndex = 60
        '
        'swfcmsMenu
        '
        Me.swfcmsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.swftsmNewModel, Me.swftsmRename, Me.swftsmDelete})
        Me.swfcmsMenu.Name = "swfcmsMenu"
        Me.swfcmsMenu.Size = New System.Drawing.Size(171, 70)
        '
        'swftsmNewModel
        '
        Me.swftsmNewModel.Image = CType(resources.GetObject("swftsmNewModel.Image"), System.Drawing.Image)
        Me.swftsmNewModel.Name = "swftsmNewModel"
        Me.swftsmNewModel.Size = New System.Drawing.Size(170, 22)
        Me.swftsmNewModel.Text = "Ajouter un dossier"
        '
        'swftsmRename
        '
        Me.swftsmRename.Image = CType(resources.GetObject("swftsmRename.Image"), System.Drawing.Image)
        Me.swftsmRename.Name = "swftsmRename"
        Me.swftsmRename.Size = New System.Drawing.Size(170, 22)
        Me.swftsmRename.Text = "Renommer"
        '
        'swftsmDelete
        '
        Me.swftsmDelete.Image = CType(resources.GetObject("swftsmDelete.Image"), System.Drawing.Image)
        Me.swftsmDelete.Name = "swftsmDelete"
        Me.swftsmDelete.Size = New System.Drawing.Size(170, 22)
        Me.swftsmDelete.Text = "Supprimer"
        '
        'swftsTools
        '
        Me.swftsTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.swfsbCreateNewModel, Me.swftbmDelete})
        Me.swftsTools.Location = New System.Drawing.Point(0, 0)
        Me.swftsTools.Name = "swftsTools"
        Me.swftsTools.Size = New System.Drawing.Size(448, 27)
        Me.swftsTools.TabIndex = 66
        Me.swftsTools.Text = "ToolStrip1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'swfsbCreateNewModel
        '
        Me.swfsbCreateNewModel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.swfsbCreateNewModel.Image = CType(resources.GetObject("swfsbCreateNewModel.Image"), System.Drawing.Image)
        Me.swfsbCreateNewModel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.swfsbCreateNewModel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.swfsbCreateNewModel.Name = "swfsbCreateNewModel"
        Me.swfsbCreateNewModel.Size = New System.Drawing.Size(24, 24)
        Me.swfsbCreateNewModel.Text = "Créer un nouveau dossier a partir d'un modele"
        '
        'swftbmDelete
        '
        Me.swftbmDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.swftbmDelete.Image = CType(resources.GetObject("swftbmDelete.Image"), System.Drawing.Image)
        Me.swftbmDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.swftbmDelete.Name = "swftbmDelete"
        Me.swftbmDelete.Size = New System.Drawing.Size(23, 24)
        '
        'swfModel
        '
        Me.AcceptButton = Me.swfbApply
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.swfbCancel
        Me.ClientSize = New System.Drawing.Size(448, 291)
        Me.Controls.Add(Me.swftsTools)
        Me.Controls.Add(Me.swftvInfo)
        Me.Controls.Add(Me.swfbCancel)
        Me.Controls.Add(Me.swfbApply)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(313, 246)
        Me.Name = "swfModel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Modèle de dossier"
        Me.swfcmsMenu.ResumeLayout(False)
        Me.swftsTools.ResumeLayout(False)
        Me.swftsTools.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents swfbCancel As System.Windows.Forms.Button
    Friend WithEvents swfbApply As System.Windows.Forms.Button
    Friend WithEvents swfImage As System.Windows.Forms.ImageList
    Friend WithEvents swftvInfo As System.Windows.Forms.TreeView
    Friend WithEvents swfcmsMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents swftsmRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents swftsmDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents swftsTools As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents swfsbCreateNewModel As System.Windows.Forms.ToolStripButton
    Friend WithEvents swftsmNewModel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents swftbmDelete As System.Windows.Forms.ToolStripButton
End Class
