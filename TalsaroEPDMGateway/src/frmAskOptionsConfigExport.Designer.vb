<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAskOptionsConfigExport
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
        Me.swfbOK = New System.Windows.Forms.Button()
        Me.UserPanel3 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swftbLstConfigs = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rbAllConfig = New System.Windows.Forms.RadioButton()
        Me.cbEpdmVar = New System.Windows.Forms.ComboBox()
        Me.rbFiltredConfig = New System.Windows.Forms.RadioButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtFiltreValue = New System.Windows.Forms.TextBox()
        Me.rbNammedConfig = New System.Windows.Forms.RadioButton()
        Me.tbxExportedConfig = New System.Windows.Forms.TextBox()
        Me.swfbCancel = New System.Windows.Forms.Button()
        Me.UserPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'swfbOK
        '
        Me.swfbOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbOK.Location = New System.Drawing.Point(576, 234)
        Me.swfbOK.Name = "swfbOK"
        Me.swfbOK.Size = New System.Drawing.Size(100, 26)
        Me.swfbOK.TabIndex = 99
        Me.swfbOK.Text = "OK"
        Me.swfbOK.UseVisualStyleBackColor = True
        '
        'UserPanel3
        '
        Me.UserPanel3.AlwaysRefresh = True
        Me.UserPanel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserPanel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanel3.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel3.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UserPanel3.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.UserPanel3.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel3.BorderWidht = 1
        Me.UserPanel3.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.isStandard
        Me.UserPanel3.Controls.Add(Me.swftbLstConfigs)
        Me.UserPanel3.Controls.Add(Me.Label1)
        Me.UserPanel3.Controls.Add(Me.rbAllConfig)
        Me.UserPanel3.Controls.Add(Me.cbEpdmVar)
        Me.UserPanel3.Controls.Add(Me.rbFiltredConfig)
        Me.UserPanel3.Controls.Add(Me.Label9)
        Me.UserPanel3.Controls.Add(Me.Label8)
        Me.UserPanel3.Controls.Add(Me.Label6)
        Me.UserPanel3.Controls.Add(Me.Label7)
        Me.UserPanel3.Controls.Add(Me.txtFiltreValue)
        Me.UserPanel3.Controls.Add(Me.rbNammedConfig)
        Me.UserPanel3.Controls.Add(Me.tbxExportedConfig)
        Me.UserPanel3.Expand = True
        Me.UserPanel3.ExpandHight = 200
        Me.UserPanel3.ForeColor = System.Drawing.Color.Black
        Me.UserPanel3.Location = New System.Drawing.Point(3, 3)
        Me.UserPanel3.Name = "UserPanel3"
        Me.UserPanel3.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.isFlat
        Me.UserPanel3.ShowHighlight = False
        Me.UserPanel3.Size = New System.Drawing.Size(779, 225)
        Me.UserPanel3.StepLine = 15
        Me.UserPanel3.TabIndex = 98
        Me.UserPanel3.Text = "Information de configuration"
        Me.UserPanel3.Title = "Information de configuration"
        Me.UserPanel3.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.UserPanel3.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swftbLstConfigs
        '
        Me.swftbLstConfigs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftbLstConfigs.Location = New System.Drawing.Point(16, 188)
        Me.swftbLstConfigs.Name = "swftbLstConfigs"
        Me.swftbLstConfigs.ReadOnly = True
        Me.swftbLstConfigs.Size = New System.Drawing.Size(657, 20)
        Me.swftbLstConfigs.TabIndex = 119
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 169)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(322, 13)
        Me.Label1.TabIndex = 101
        Me.Label1.Text = "Liste des configurations disponibles dans les fichiers de 1er niveau:"
        '
        'rbAllConfig
        '
        Me.rbAllConfig.AutoSize = True
        Me.rbAllConfig.Location = New System.Drawing.Point(16, 113)
        Me.rbAllConfig.Name = "rbAllConfig"
        Me.rbAllConfig.Size = New System.Drawing.Size(143, 17)
        Me.rbAllConfig.TabIndex = 9
        Me.rbAllConfig.TabStop = True
        Me.rbAllConfig.Text = "Toutes les configurations"
        Me.rbAllConfig.UseVisualStyleBackColor = True
        '
        'cbEpdmVar
        '
        Me.cbEpdmVar.Enabled = False
        Me.cbEpdmVar.FormattingEnabled = True
        Me.cbEpdmVar.Location = New System.Drawing.Point(223, 84)
        Me.cbEpdmVar.Name = "cbEpdmVar"
        Me.cbEpdmVar.Size = New System.Drawing.Size(161, 21)
        Me.cbEpdmVar.TabIndex = 7
        '
        'rbFiltredConfig
        '
        Me.rbFiltredConfig.AutoSize = True
        Me.rbFiltredConfig.Location = New System.Drawing.Point(16, 85)
        Me.rbFiltredConfig.Name = "rbFiltredConfig"
        Me.rbFiltredConfig.Size = New System.Drawing.Size(115, 17)
        Me.rbFiltredConfig.TabIndex = 6
        Me.rbFiltredConfig.TabStop = True
        Me.rbFiltredConfig.Text = "Configuration filtrée"
        Me.rbFiltredConfig.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.Location = New System.Drawing.Point(3, 63)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(611, 13)
        Me.Label9.TabIndex = 118
        Me.Label9.Text = "( Vous pouvez indiquer plusieurs nom de configuration avec ; comme séparateur, la " & _
            "première touvée sera exportée )"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label8
        '
        Me.Label8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.Location = New System.Drawing.Point(3, 135)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(611, 13)
        Me.Label8.TabIndex = 118
        Me.Label8.Text = "( Vous pouvez utiliser le caractère joker * dans le nom de la configuration nomm" & _
            "ée et la valeur de la configuration filtrée )"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(398, 89)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(13, 13)
        Me.Label6.TabIndex = 94
        Me.Label6.Text = "="
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(157, 87)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 13)
        Me.Label7.TabIndex = 93
        Me.Label7.Text = "Variable"
        '
        'txtFiltreValue
        '
        Me.txtFiltreValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFiltreValue.Enabled = False
        Me.txtFiltreValue.Location = New System.Drawing.Point(425, 85)
        Me.txtFiltreValue.Name = "txtFiltreValue"
        Me.txtFiltreValue.Size = New System.Drawing.Size(248, 20)
        Me.txtFiltreValue.TabIndex = 8
        '
        'rbNammedConfig
        '
        Me.rbNammedConfig.AutoSize = True
        Me.rbNammedConfig.Checked = True
        Me.rbNammedConfig.Location = New System.Drawing.Point(16, 39)
        Me.rbNammedConfig.Name = "rbNammedConfig"
        Me.rbNammedConfig.Size = New System.Drawing.Size(130, 17)
        Me.rbNammedConfig.TabIndex = 4
        Me.rbNammedConfig.TabStop = True
        Me.rbNammedConfig.Text = "Configuration nommée"
        Me.rbNammedConfig.UseVisualStyleBackColor = True
        '
        'tbxExportedConfig
        '
        Me.tbxExportedConfig.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbxExportedConfig.Location = New System.Drawing.Point(160, 39)
        Me.tbxExportedConfig.Name = "tbxExportedConfig"
        Me.tbxExportedConfig.Size = New System.Drawing.Size(513, 20)
        Me.tbxExportedConfig.TabIndex = 5
        '
        'swfbCancel
        '
        Me.swfbCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbCancel.Location = New System.Drawing.Point(682, 234)
        Me.swfbCancel.Name = "swfbCancel"
        Me.swfbCancel.Size = New System.Drawing.Size(100, 26)
        Me.swfbCancel.TabIndex = 100
        Me.swfbCancel.Text = "Annuler"
        Me.swfbCancel.UseVisualStyleBackColor = True
        '
        'frmAskOptionsConfigExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(794, 269)
        Me.Controls.Add(Me.swfbCancel)
        Me.Controls.Add(Me.swfbOK)
        Me.Controls.Add(Me.UserPanel3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(760, 308)
        Me.Name = "frmAskOptionsConfigExport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PDM Gateway"
        Me.UserPanel3.ResumeLayout(False)
        Me.UserPanel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UserPanel3 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents rbAllConfig As System.Windows.Forms.RadioButton
    Friend WithEvents cbEpdmVar As System.Windows.Forms.ComboBox
    Friend WithEvents rbFiltredConfig As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtFiltreValue As System.Windows.Forms.TextBox
    Friend WithEvents rbNammedConfig As System.Windows.Forms.RadioButton
    Friend WithEvents tbxExportedConfig As System.Windows.Forms.TextBox
    Friend WithEvents swfbOK As System.Windows.Forms.Button
    Friend WithEvents swftbLstConfigs As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents swfbCancel As System.Windows.Forms.Button

End Class
