<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStatusMigration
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStatusMigration))
        Me.swflInfo = New System.Windows.Forms.Label()
        Me.swflInfoNumberRefAlready = New System.Windows.Forms.Label()
        Me.swflTitle = New System.Windows.Forms.Label()
        Me.swfpbIcon = New System.Windows.Forms.PictureBox()
        Me.swflNumberAll = New System.Windows.Forms.Label()
        CType(Me.swfpbIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'swflInfo
        '
        Me.swflInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swflInfo.Location = New System.Drawing.Point(1, 31)
        Me.swflInfo.Name = "swflInfo"
        Me.swflInfo.Size = New System.Drawing.Size(404, 88)
        Me.swflInfo.TabIndex = 0
        '
        'swflInfoNumberRefAlready
        '
        Me.swflInfoNumberRefAlready.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swflInfoNumberRefAlready.Location = New System.Drawing.Point(1, 194)
        Me.swflInfoNumberRefAlready.Name = "swflInfoNumberRefAlready"
        Me.swflInfoNumberRefAlready.Size = New System.Drawing.Size(401, 18)
        Me.swflInfoNumberRefAlready.TabIndex = 0
        '
        'swflTitle
        '
        Me.swflTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swflTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(117, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.swflTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.swflTitle.ForeColor = System.Drawing.Color.White
        Me.swflTitle.Location = New System.Drawing.Point(0, 0)
        Me.swflTitle.Name = "swflTitle"
        Me.swflTitle.Size = New System.Drawing.Size(405, 28)
        Me.swflTitle.TabIndex = 2
        Me.swflTitle.Text = "PDM Gateway"
        Me.swflTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'swfpbIcon
        '
        Me.swfpbIcon.BackColor = System.Drawing.Color.FromArgb(CType(CType(117, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(231, Byte), Integer))
        Me.swfpbIcon.Image = CType(resources.GetObject("swfpbIcon.Image"), System.Drawing.Image)
        Me.swfpbIcon.Location = New System.Drawing.Point(4, 1)
        Me.swfpbIcon.Name = "swfpbIcon"
        Me.swfpbIcon.Size = New System.Drawing.Size(27, 27)
        Me.swfpbIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.swfpbIcon.TabIndex = 10
        Me.swfpbIcon.TabStop = False
        '
        'swflNumberAll
        '
        Me.swflNumberAll.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swflNumberAll.Location = New System.Drawing.Point(4, 119)
        Me.swflNumberAll.Name = "swflNumberAll"
        Me.swflNumberAll.Size = New System.Drawing.Size(401, 69)
        Me.swflNumberAll.TabIndex = 0
        '
        'frmStatusMigration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(404, 215)
        Me.Controls.Add(Me.swfpbIcon)
        Me.Controls.Add(Me.swflTitle)
        Me.Controls.Add(Me.swflNumberAll)
        Me.Controls.Add(Me.swflInfoNumberRefAlready)
        Me.Controls.Add(Me.swflInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Form1"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "PDM Gateway"
        CType(Me.swfpbIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents swflInfo As System.Windows.Forms.Label
    Friend WithEvents swflInfoNumberRefAlready As System.Windows.Forms.Label
    Friend WithEvents swflTitle As System.Windows.Forms.Label
    Friend WithEvents swfpbIcon As System.Windows.Forms.PictureBox
    Friend WithEvents swflNumberAll As System.Windows.Forms.Label

End Class
