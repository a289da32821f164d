<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCConcatButton
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCConcatButton))
        Me.swfpDefineName = New System.Windows.Forms.Panel()
        Me.ContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SupprimerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopierToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopierTousLesChampsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupprimerTousLesChampsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.swfpPanelSize = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.swfttInfo = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.EnLargeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenu.SuspendLayout()
        Me.swfpPanelSize.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'swfpDefineName
        '
        Me.swfpDefineName.AllowDrop = True
        Me.swfpDefineName.AutoSize = True
        Me.swfpDefineName.BackColor = System.Drawing.Color.White
        Me.swfpDefineName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.swfpDefineName.ContextMenuStrip = Me.ContextMenu
        Me.swfpDefineName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.swfpDefineName.Location = New System.Drawing.Point(1, 1)
        Me.swfpDefineName.Margin = New System.Windows.Forms.Padding(1)
        Me.swfpDefineName.Name = "swfpDefineName"
        Me.swfpDefineName.Size = New System.Drawing.Size(431, 23)
        Me.swfpDefineName.TabIndex = 4
        '
        'ContextMenu
        '
        Me.ContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SupprimerToolStripMenuItem, Me.CopierToolStripMenuItem, Me.CollerToolStripMenuItem, Me.EnLargeToolStripMenuItem, Me.ToolStripSeparator1, Me.CopierTousLesChampsToolStripMenuItem, Me.SupprimerTousLesChampsToolStripMenuItem})
        Me.ContextMenu.Name = "ContextMenu"
        Me.ContextMenu.Size = New System.Drawing.Size(247, 164)
        '
        'SupprimerToolStripMenuItem
        '
        Me.SupprimerToolStripMenuItem.Image = CType(resources.GetObject("SupprimerToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SupprimerToolStripMenuItem.Name = "SupprimerToolStripMenuItem"
        Me.SupprimerToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.SupprimerToolStripMenuItem.Text = "Supprimer"
        '
        'CopierToolStripMenuItem
        '
        Me.CopierToolStripMenuItem.Image = CType(resources.GetObject("CopierToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CopierToolStripMenuItem.Name = "CopierToolStripMenuItem"
        Me.CopierToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.CopierToolStripMenuItem.Text = "Copier"
        '
        'CollerToolStripMenuItem
        '
        Me.CollerToolStripMenuItem.Image = CType(resources.GetObject("CollerToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CollerToolStripMenuItem.Name = "CollerToolStripMenuItem"
        Me.CollerToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.CollerToolStripMenuItem.Text = "Coller"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(243, 6)
        '
        'CopierTousLesChampsToolStripMenuItem
        '
        Me.CopierTousLesChampsToolStripMenuItem.Name = "CopierTousLesChampsToolStripMenuItem"
        Me.CopierTousLesChampsToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.CopierTousLesChampsToolStripMenuItem.Text = "Copier tout"
        '
        'SupprimerTousLesChampsToolStripMenuItem
        '
        Me.SupprimerTousLesChampsToolStripMenuItem.Name = "SupprimerTousLesChampsToolStripMenuItem"
        Me.SupprimerTousLesChampsToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.SupprimerTousLesChampsToolStripMenuItem.Text = "Supprimer tout"
        '
        'swfpPanelSize
        '
        Me.swfpPanelSize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpPanelSize.AutoScroll = True
        Me.swfpPanelSize.Controls.Add(Me.swfpDefineName)
        Me.swfpPanelSize.Location = New System.Drawing.Point(0, 0)
        Me.swfpPanelSize.Margin = New System.Windows.Forms.Padding(0)
        Me.swfpPanelSize.Name = "swfpPanelSize"
        Me.swfpPanelSize.Size = New System.Drawing.Size(437, 41)
        Me.swfpPanelSize.TabIndex = 5
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(434, 1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(2, 23)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(0, 1)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(2, 23)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 6
        Me.PictureBox2.TabStop = False
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "Property Folder.png")
        Me.ImageList.Images.SetKeyName(1, "Property.png")
        Me.ImageList.Images.SetKeyName(2, "PDM.png")
        Me.ImageList.Images.SetKeyName(3, "Counter.png")
        Me.ImageList.Images.SetKeyName(4, "PropertySon.png")
        '
        'EnLargeToolStripMenuItem
        '
        Me.EnLargeToolStripMenuItem.Image = CType(resources.GetObject("EnLargeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EnLargeToolStripMenuItem.Name = "EnLargeToolStripMenuItem"
        Me.EnLargeToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.EnLargeToolStripMenuItem.Text = "Ouvrir dans une nouvelle fenêtre"
        '
        'UCConcatButton
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.swfpPanelSize)
        Me.Name = "UCConcatButton"
        Me.Size = New System.Drawing.Size(437, 100)
        Me.ContextMenu.ResumeLayout(False)
        Me.swfpPanelSize.ResumeLayout(False)
        Me.swfpPanelSize.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents swfpDefineName As System.Windows.Forms.Panel
    Friend WithEvents swfpPanelSize As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents swfttInfo As System.Windows.Forms.ToolTip
    Friend WithEvents ContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopierToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CollerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopierTousLesChampsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SupprimerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SupprimerTousLesChampsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents EnLargeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
