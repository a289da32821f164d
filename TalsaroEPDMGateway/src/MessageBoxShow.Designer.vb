<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MessageBoxShow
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MessageBoxShow))
        Me.swfbButton2 = New System.Windows.Forms.Button()
        Me.swfbButton3 = New System.Windows.Forms.Button()
        Me.swfilIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.swfpbIcon = New System.Windows.Forms.PictureBox()
        Me.swflMessage = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.swfpbIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'swfbButton2
        '
        Me.swfbButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbButton2.Location = New System.Drawing.Point(189, 8)
        Me.swfbButton2.Name = "swfbButton2"
        Me.swfbButton2.Size = New System.Drawing.Size(101, 26)
        Me.swfbButton2.TabIndex = 0
        Me.swfbButton2.Text = "Oui"
        '
        'swfbButton3
        '
        Me.swfbButton3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbButton3.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.swfbButton3.Location = New System.Drawing.Point(296, 8)
        Me.swfbButton3.Name = "swfbButton3"
        Me.swfbButton3.Size = New System.Drawing.Size(132, 26)
        Me.swfbButton3.TabIndex = 1
        Me.swfbButton3.Text = "Annuler la publication"
        '
        'swfilIcons
        '
        Me.swfilIcons.ImageStream = CType(resources.GetObject("swfilIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.swfilIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.swfilIcons.Images.SetKeyName(0, "Error.png")
        Me.swfilIcons.Images.SetKeyName(1, "Info.png")
        Me.swfilIcons.Images.SetKeyName(2, "Question.png")
        Me.swfilIcons.Images.SetKeyName(3, "Warning.png")
        '
        'swfpbIcon
        '
        Me.swfpbIcon.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.swfpbIcon.Image = CType(resources.GetObject("swfpbIcon.Image"), System.Drawing.Image)
        Me.swfpbIcon.Location = New System.Drawing.Point(23, 22)
        Me.swfpbIcon.Name = "swfpbIcon"
        Me.swfpbIcon.Size = New System.Drawing.Size(32, 32)
        Me.swfpbIcon.TabIndex = 1
        Me.swfpbIcon.TabStop = False
        '
        'swflMessage
        '
        Me.swflMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swflMessage.Location = New System.Drawing.Point(61, 9)
        Me.swflMessage.Name = "swflMessage"
        Me.swflMessage.Size = New System.Drawing.Size(367, 57)
        Me.swflMessage.TabIndex = 2
        Me.swflMessage.Text = "Message"
        Me.swflMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.swfbButton3)
        Me.Panel1.Controls.Add(Me.swfbButton2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 87)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(440, 44)
        Me.Panel1.TabIndex = 5
        '
        'MessageBoxShow
        '
        Me.AcceptButton = Me.swfbButton2
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CancelButton = Me.swfbButton3
        Me.ClientSize = New System.Drawing.Size(440, 131)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.swflMessage)
        Me.Controls.Add(Me.swfpbIcon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(600, 360)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(340, 170)
        Me.Name = "MessageBoxShow"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "MessageBox"
        CType(Me.swfpbIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents swfbButton2 As System.Windows.Forms.Button
    Friend WithEvents swfbButton3 As System.Windows.Forms.Button
    Friend WithEvents swfilIcons As System.Windows.Forms.ImageList
    Friend WithEvents swfpbIcon As System.Windows.Forms.PictureBox
    Friend WithEvents swflMessage As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
