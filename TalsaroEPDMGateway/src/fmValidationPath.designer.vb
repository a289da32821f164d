<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmValidationPath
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fmValidationPath))
        Me.swfilStatus = New System.Windows.Forms.ImageList(Me.components)
        Me.swfbCancel = New System.Windows.Forms.Button()
        Me.swfbApply = New System.Windows.Forms.Button()
        Me.swflInfo = New System.Windows.Forms.Label()
        Me.swflvInfo = New System.Windows.Forms.ListView()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.swflPublicationOk = New System.Windows.Forms.Label()
        Me.swflPublicationError = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'swfilStatus
        '
        Me.swfilStatus.ImageStream = CType(resources.GetObject("swfilStatus.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.swfilStatus.TransparentColor = System.Drawing.Color.Transparent
        Me.swfilStatus.Images.SetKeyName(0, "accept_green.png")
        Me.swfilStatus.Images.SetKeyName(1, "stop_round.png")
        '
        'swfbCancel
        '
        Me.swfbCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.swfbCancel.Location = New System.Drawing.Point(496, 363)
        Me.swfbCancel.Name = "swfbCancel"
        Me.swfbCancel.Size = New System.Drawing.Size(142, 26)
        Me.swfbCancel.TabIndex = 62
        Me.swfbCancel.Text = "Annuler la publication"
        Me.swfbCancel.UseVisualStyleBackColor = True
        '
        'swfbApply
        '
        Me.swfbApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbApply.Location = New System.Drawing.Point(388, 363)
        Me.swfbApply.Name = "swfbApply"
        Me.swfbApply.Size = New System.Drawing.Size(101, 26)
        Me.swfbApply.TabIndex = 61
        Me.swfbApply.Text = "Ok"
        Me.swfbApply.UseVisualStyleBackColor = True
        '
        'swflInfo
        '
        Me.swflInfo.AutoSize = True
        Me.swflInfo.Location = New System.Drawing.Point(16, 8)
        Me.swflInfo.Name = "swflInfo"
        Me.swflInfo.Size = New System.Drawing.Size(247, 13)
        Me.swflInfo.TabIndex = 64
        Me.swflInfo.Text = "Récapitulatif de l'emplacement d'export des fichiers"
        '
        'swflvInfo
        '
        Me.swflvInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swflvInfo.FullRowSelect = True
        Me.swflvInfo.Location = New System.Drawing.Point(12, 27)
        Me.swflvInfo.Name = "swflvInfo"
        Me.swflvInfo.Size = New System.Drawing.Size(626, 319)
        Me.swflvInfo.SmallImageList = Me.swfilStatus
        Me.swflvInfo.TabIndex = 65
        Me.swflvInfo.UseCompatibleStateImageBehavior = False
        Me.swflvInfo.View = System.Windows.Forms.View.Details
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(20, 352)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 66
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(20, 373)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 66
        Me.PictureBox2.TabStop = False
        '
        'swflPublicationOk
        '
        Me.swflPublicationOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.swflPublicationOk.AutoSize = True
        Me.swflPublicationOk.Location = New System.Drawing.Point(42, 354)
        Me.swflPublicationOk.Name = "swflPublicationOk"
        Me.swflPublicationOk.Size = New System.Drawing.Size(239, 13)
        Me.swflPublicationOk.TabIndex = 67
        Me.swflPublicationOk.Text = "Le fichier sera publié dans l'espace documentaire"
        '
        'swflPublicationError
        '
        Me.swflPublicationError.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.swflPublicationError.AutoSize = True
        Me.swflPublicationError.Location = New System.Drawing.Point(42, 374)
        Me.swflPublicationError.Name = "swflPublicationError"
        Me.swflPublicationError.Size = New System.Drawing.Size(274, 13)
        Me.swflPublicationError.TabIndex = 67
        Me.swflPublicationError.Text = "Le fichier ne sera pas publié dans l'espace documentaire"
        '
        'fmValidationPath
        '
        Me.AcceptButton = Me.swfbApply
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.swfbCancel
        Me.ClientSize = New System.Drawing.Size(650, 401)
        Me.Controls.Add(Me.swflPublicationError)
        Me.Controls.Add(Me.swflPublicationOk)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.swflvInfo)
        Me.Controls.Add(Me.swflInfo)
        Me.Controls.Add(Me.swfbCancel)
        Me.Controls.Add(Me.swfbApply)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(655, 346)
        Me.Name = "fmValidationPath"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Emplacement d'export"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents swfbCancel As System.Windows.Forms.Button
    Friend WithEvents swfbApply As System.Windows.Forms.Button
    Friend WithEvents swfilStatus As System.Windows.Forms.ImageList
    Friend WithEvents swflInfo As System.Windows.Forms.Label
    Friend WithEvents swflvInfo As System.Windows.Forms.ListView
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents swflPublicationOk As System.Windows.Forms.Label
    Friend WithEvents swflPublicationError As System.Windows.Forms.Label
End Class
