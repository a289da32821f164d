<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class swffModifyProp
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
        Me.swftxtValue = New System.Windows.Forms.TextBox()
        Me.swfcbValue = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'swftxtValue
        '
        Me.swftxtValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.swftxtValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.swftxtValue.Location = New System.Drawing.Point(0, 0)
        Me.swftxtValue.Name = "swftxtValue"
        Me.swftxtValue.Size = New System.Drawing.Size(160, 20)
        Me.swftxtValue.TabIndex = 0
        '
        'swfcbValue
        '
        Me.swfcbValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.swfcbValue.FormattingEnabled = True
        Me.swfcbValue.Location = New System.Drawing.Point(0, 0)
        Me.swfcbValue.Name = "swfcbValue"
        Me.swfcbValue.Size = New System.Drawing.Size(160, 21)
        Me.swfcbValue.TabIndex = 1
        Me.swfcbValue.Visible = False
        '
        'swffModifyProp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(160, 20)
        Me.ControlBox = False
        Me.Controls.Add(Me.swftxtValue)
        Me.Controls.Add(Me.swfcbValue)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(20, 20)
        Me.Name = "swffModifyProp"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents swftxtValue As System.Windows.Forms.TextBox
    Friend WithEvents swfcbValue As System.Windows.Forms.ComboBox
End Class
