<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSelectFieldName
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucSelectFieldName))
        Me.swfbAddField = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.UcConcatValue = New Talsaro.EPDM.Gateway.UCConcatButton()
        Me.SuspendLayout()
        '
        'swfbAddField
        '
        Me.swfbAddField.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbAddField.Image = CType(resources.GetObject("swfbAddField.Image"), System.Drawing.Image)
        Me.swfbAddField.Location = New System.Drawing.Point(483, -1)
        Me.swfbAddField.Name = "swfbAddField"
        Me.swfbAddField.Size = New System.Drawing.Size(33, 26)
        Me.swfbAddField.TabIndex = 3
        Me.swfbAddField.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Location = New System.Drawing.Point(454, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(21, 23)
        Me.Panel1.TabIndex = 6
        '
        'Panel2
        '
        Me.Panel2.Location = New System.Drawing.Point(1, 24)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(13, 23)
        Me.Panel2.TabIndex = 7
        '
        'UcConcatValue
        '
        Me.UcConcatValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcConcatValue.AutoScroll = True
        Me.UcConcatValue.Location = New System.Drawing.Point(1, -1)
        Me.UcConcatValue.Name = "UcConcatValue"
        Me.UcConcatValue.Size = New System.Drawing.Size(475, 51)
        Me.UcConcatValue.TabIndex = 4
        Me.UcConcatValue.Tag = "No translation"
        '
        'ucSelectFieldName
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.swfbAddField)
        Me.Controls.Add(Me.UcConcatValue)
        Me.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.MinimumSize = New System.Drawing.Size(0, 28)
        Me.Name = "ucSelectFieldName"
        Me.Size = New System.Drawing.Size(519, 30)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents swfbAddField As System.Windows.Forms.Button
    Public WithEvents UcConcatValue As Talsaro.EPDM.Gateway.UCConcatButton
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
End Class
