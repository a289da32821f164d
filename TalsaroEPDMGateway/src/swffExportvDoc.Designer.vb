<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class swffExportvDoc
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(swffExportvDoc))
        Me.swfbCancel = New System.Windows.Forms.Button()
        Me.swfbApply = New System.Windows.Forms.Button()
        Me.swfImage = New System.Windows.Forms.ImageList(Me.components)
        Me.swftvInfo = New System.Windows.Forms.TreeView()
        Me.swfcmsMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.swftsmNewFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.swftsmNewModel = New System.Windows.Forms.ToolStripMenuItem()
        Me.swftsmRights = New System.Windows.Forms.ToolStripMenuItem()
        Me.swftsmRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.swftsmDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.swftsTools = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.swfsbCreateNewFolder = New System.Windows.Forms.ToolStripButton()
        Me.swfsbCreateNewModel = New System.Windows.Forms.ToolStripButton()
        Me.swfsbRights = New System.Windows.Forms.ToolStripButton()
        Me.swflSearch = New System.Windows.Forms.ToolStripLabel()
        Me.swftxtSearch = New System.Windows.Forms.ToolStripTextBox()
        Me.swfCancelSearch = New System.Windows.Forms.ToolStripButton()
        Me.swfsbExpandAll = New System.Windows.Forms.ToolStripButton()
        Me.swfbExplorer = New System.Windows.Forms.ToolStripButton()
        Me.lInfo = New System.Windows.Forms.Label()
        Me.swfpProgress = New System.Windows.Forms.ProgressBar()
        Me.swfcmsMenu.SuspendLayout()
        Me.swftsTools.SuspendLayout()
        Me.SuspendLayout()
        '
        'swfbCancel
        '
        Me.swfbCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbCancel.Location = New System.Drawing.Point(382, 411)
        Me.swfbCancel.Name = "swfbCancel"
        Me.swfbCancel.Size = New System.Drawing.Size(102, 26)
        Me.swfbCancel.TabIndex = 59
        Me.swfbCancel.Text = "Annuler"
        Me.swfbCancel.UseVisualStyleBackColor = True
        '
        'swfbApply
        '
        Me.swfbApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbApply.Location = New System.Drawing.Point(274, 411)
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
        Me.swfImage.Images.SetKeyName(4, "AddFolderModel.png")
        Me.swfImage.Images.SetKeyName(5, "AddFolder.png")
        Me.swfImage.Images.SetKeyName(6, "FolderRight.png")
        '
        'swftvInfo
        '
        Me.swftvInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.swftvInfo.ContextMenuStrip = Me.swfcmsMenu
        Me.swftvInfo.FullRowSelect = True
        Me.swftvInfo.HideSelection = False
        Me.swftvInfo.ImageIndex = 0
        Me.swftvInfo.ImageList = Me.swfImage
        Me.swftvInfo.Location = New System.Drawing.Point(12, 30)
        Me.swftvInfo.Name = "swftvInfo"
        Me.swftvInfo.SelectedImageIndex = 0
        Me.swftvInfo.Size = New System.Drawing.Size(472, 377)
        Me.swftvInfo.TabIndex = 60
        '
        'swfcmsMenu
        '
        Me.swfcmsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.swftsmNewFolder, Me.swftsmNewModel, Me.swftsmRights, Me.swftsmRename, Me.swftsmDelete})
        Me.swfcmsMenu.Name = "swfcmsMenu"
        Me.swfcmsMenu.Size = New System.Drawing.Size(234, 134)
        '
        'swftsmNewFolder
        '
        Me.swftsmNewFolder.Image = CType(resources.GetObject("swftsmNewFolder.Image"), System.Drawing.Image)
        Me.swftsmNewFolder.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.swftsmNewFolder.Name = "swftsmNewFolder"
        Me.swftsmNewFolder.Size = New System.Drawing.Size(233, 26)
        Me.swftsmNewFolder.Text = "Créer un nouveau dossier"
        '
        'swftsmNewModel
        '
        Me.swftsmNewModel.Image = CType(resources.GetObject("swftsmNewModel.Image"), System.Drawing.Image)
        Me.swftsmNewModel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.swftsmNewModel.Name = "swftsmNewModel"
        Me.swftsmNewModel.Size = New System.Drawing.Size(233, 26)
        Me.swftsmNewModel.Text = "Ajouter un modèle de dossier"
        '
        'swftsmRights
        '
        Me.swftsmRights.Enabled = False
        Me.swftsmRights.Image = CType(resources.GetObject("swftsmRights.Image"), System.Drawing.Image)
        Me.swftsmRights.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.swftsmRights.Name = "swftsmRights"
        Me.swftsmRights.Size = New System.Drawing.Size(233, 26)
        Me.swftsmRights.Text = "Gérer les droits d'accés"
        '
        'swftsmRename
        '
        Me.swftsmRename.Image = CType(resources.GetObject("swftsmRename.Image"), System.Drawing.Image)
        Me.swftsmRename.Name = "swftsmRename"
        Me.swftsmRename.Size = New System.Drawing.Size(233, 26)
        Me.swftsmRename.Text = "Renommer"
        '
        'swftsmDelete
        '
        Me.swftsmDelete.Image = CType(resources.GetObject("swftsmDelete.Image"), System.Drawing.Image)
        Me.swftsmDelete.Name = "swftsmDelete"
        Me.swftsmDelete.Size = New System.Drawing.Size(233, 26)
        Me.swftsmDelete.Text = "Supprimer"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(145, 13)
        Me.Label1.TabIndex = 65
        Me.Label1.Text = "Sélection du dossier d'export:"
        '
        'swftsTools
        '
        Me.swftsTools.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.swftsTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.swfsbCreateNewFolder, Me.swfsbCreateNewModel, Me.swfsbRights, Me.swflSearch, Me.swftxtSearch, Me.swfCancelSearch, Me.swfsbExpandAll, Me.swfbExplorer})
        Me.swftsTools.Location = New System.Drawing.Point(0, 0)
        Me.swftsTools.Name = "swftsTools"
        Me.swftsTools.Size = New System.Drawing.Size(504, 27)
        Me.swftsTools.TabIndex = 66
        Me.swftsTools.Text = "ToolStrip1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'swfsbCreateNewFolder
        '
        Me.swfsbCreateNewFolder.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.swfsbCreateNewFolder.Enabled = False
        Me.swfsbCreateNewFolder.Image = CType(resources.GetObject("swfsbCreateNewFolder.Image"), System.Drawing.Image)
        Me.swfsbCreateNewFolder.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.swfsbCreateNewFolder.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.swfsbCreateNewFolder.Name = "swfsbCreateNewFolder"
        Me.swfsbCreateNewFolder.Size = New System.Drawing.Size(24, 24)
        Me.swfsbCreateNewFolder.Text = "Créer un nouveau dossier"
        '
        'swfsbCreateNewModel
        '
        Me.swfsbCreateNewModel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.swfsbCreateNewModel.Enabled = False
        Me.swfsbCreateNewModel.Image = CType(resources.GetObject("swfsbCreateNewModel.Image"), System.Drawing.Image)
        Me.swfsbCreateNewModel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.swfsbCreateNewModel.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.swfsbCreateNewModel.Name = "swfsbCreateNewModel"
        Me.swfsbCreateNewModel.Size = New System.Drawing.Size(24, 24)
        Me.swfsbCreateNewModel.Text = "Créer un nouveau dossier a partir d'un modele"
        '
        'swfsbRights
        '
        Me.swfsbRights.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.swfsbRights.Enabled = False
        Me.swfsbRights.Image = CType(resources.GetObject("swfsbRights.Image"), System.Drawing.Image)
        Me.swfsbRights.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.swfsbRights.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.swfsbRights.Name = "swfsbRights"
        Me.swfsbRights.Size = New System.Drawing.Size(24, 24)
        Me.swfsbRights.Text = "Gérer les droits"
        '
        'swflSearch
        '
        Me.swflSearch.Image = CType(resources.GetObject("swflSearch.Image"), System.Drawing.Image)
        Me.swflSearch.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.swflSearch.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.swflSearch.Name = "swflSearch"
        Me.swflSearch.Size = New System.Drawing.Size(16, 24)
        '
        'swftxtSearch
        '
        Me.swftxtSearch.BackColor = System.Drawing.SystemColors.Window
        Me.swftxtSearch.Name = "swftxtSearch"
        Me.swftxtSearch.Size = New System.Drawing.Size(300, 27)
        '
        'swfCancelSearch
        '
        Me.swfCancelSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.swfCancelSearch.Enabled = False
        Me.swfCancelSearch.Image = CType(resources.GetObject("swfCancelSearch.Image"), System.Drawing.Image)
        Me.swfCancelSearch.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.swfCancelSearch.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.swfCancelSearch.Name = "swfCancelSearch"
        Me.swfCancelSearch.Size = New System.Drawing.Size(23, 24)
        '
        'swfsbExpandAll
        '
        Me.swfsbExpandAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.swfsbExpandAll.Image = CType(resources.GetObject("swfsbExpandAll.Image"), System.Drawing.Image)
        Me.swfsbExpandAll.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.swfsbExpandAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.swfsbExpandAll.Name = "swfsbExpandAll"
        Me.swfsbExpandAll.Size = New System.Drawing.Size(24, 24)
        Me.swfsbExpandAll.Text = "swfsbExpandAll"
        '
        'swfbExplorer
        '
        Me.swfbExplorer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.swfbExplorer.Image = CType(resources.GetObject("swfbExplorer.Image"), System.Drawing.Image)
        Me.swfbExplorer.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.swfbExplorer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.swfbExplorer.Name = "swfbExplorer"
        Me.swfbExplorer.Size = New System.Drawing.Size(23, 24)
        Me.swfbExplorer.Text = "ToolStripButton1"
        '
        'lInfo
        '
        Me.lInfo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lInfo.Location = New System.Drawing.Point(0, 438)
        Me.lInfo.Name = "lInfo"
        Me.lInfo.Size = New System.Drawing.Size(504, 13)
        Me.lInfo.TabIndex = 70
        '
        'swfpProgress
        '
        Me.swfpProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpProgress.Location = New System.Drawing.Point(15, 415)
        Me.swfpProgress.Name = "swfpProgress"
        Me.swfpProgress.Size = New System.Drawing.Size(256, 18)
        Me.swfpProgress.TabIndex = 69
        Me.swfpProgress.Visible = False
        '
        'swffExportvDoc
        '
        Me.AcceptButton = Me.swfbApply
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(504, 451)
        Me.Controls.Add(Me.lInfo)
        Me.Controls.Add(Me.swfpProgress)
        Me.Controls.Add(Me.swftsTools)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.swftvInfo)
        Me.Controls.Add(Me.swfbCancel)
        Me.Controls.Add(Me.swfbApply)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(413, 446)
        Me.Name = "swffExportvDoc"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Selection du dossier d'export"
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents swfcmsMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents swftsmNewFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents swftsmRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents swftsmDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents swftsTools As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents swflSearch As System.Windows.Forms.ToolStripLabel
    Friend WithEvents swftxtSearch As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents swfsbCreateNewFolder As System.Windows.Forms.ToolStripButton
    Friend WithEvents swfsbCreateNewModel As System.Windows.Forms.ToolStripButton
    Friend WithEvents swftsmRights As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents swftsmNewModel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents swfsbRights As System.Windows.Forms.ToolStripButton
    Friend WithEvents swfCancelSearch As System.Windows.Forms.ToolStripButton
    Friend WithEvents swfsbExpandAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents lInfo As System.Windows.Forms.Label
    Friend WithEvents swfpProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents swfbExplorer As System.Windows.Forms.ToolStripButton

End Class
