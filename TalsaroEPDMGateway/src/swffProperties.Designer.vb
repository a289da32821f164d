<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class swffProperties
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(swffProperties))
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.Button_Cancel = New System.Windows.Forms.Button()
        Me.UserPanel2 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfrbCounter = New System.Windows.Forms.RadioButton()
        Me.swfbOptionsVarPDMFather = New System.Windows.Forms.Button()
        Me.swfcbFather = New System.Windows.Forms.ComboBox()
        Me.swfrbFather = New System.Windows.Forms.RadioButton()
        Me.swfbOptionsVarPDMFolder = New System.Windows.Forms.Button()
        Me.swfcbePDMVarFolder = New System.Windows.Forms.ComboBox()
        Me.swfrbePDMVarFolder = New System.Windows.Forms.RadioButton()
        Me.swfbOptionsVarSys = New System.Windows.Forms.Button()
        Me.swfbOptionsVarPDM = New System.Windows.Forms.Button()
        Me.swfcbSysVar = New System.Windows.Forms.ComboBox()
        Me.swfcbePDMVar = New System.Windows.Forms.ComboBox()
        Me.swftbFixe = New System.Windows.Forms.TextBox()
        Me.swfrbSysVar = New System.Windows.Forms.RadioButton()
        Me.swfrbePDMVar = New System.Windows.Forms.RadioButton()
        Me.swfrbFixe = New System.Windows.Forms.RadioButton()
        Me.UserPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button_OK
        '
        Me.Button_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_OK.Location = New System.Drawing.Point(256, 323)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(102, 26)
        Me.Button_OK.TabIndex = 0
        Me.Button_OK.Text = "OK"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'Button_Cancel
        '
        Me.Button_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Cancel.Location = New System.Drawing.Point(364, 323)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Size = New System.Drawing.Size(102, 26)
        Me.Button_Cancel.TabIndex = 1
        Me.Button_Cancel.Text = "Annuler"
        Me.Button_Cancel.UseVisualStyleBackColor = True
        '
        'UserPanel2
        '
        Me.UserPanel2.AlwaysRefresh = True
        Me.UserPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserPanel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanel2.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel2.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.UserPanel2.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.UserPanel2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(130, Byte), Integer))
        Me.UserPanel2.BorderWidht = 1
        Me.UserPanel2.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.User
        Me.UserPanel2.Controls.Add(Me.swfrbCounter)
        Me.UserPanel2.Controls.Add(Me.swfbOptionsVarPDMFather)
        Me.UserPanel2.Controls.Add(Me.swfcbFather)
        Me.UserPanel2.Controls.Add(Me.swfrbFather)
        Me.UserPanel2.Controls.Add(Me.swfbOptionsVarPDMFolder)
        Me.UserPanel2.Controls.Add(Me.swfcbePDMVarFolder)
        Me.UserPanel2.Controls.Add(Me.swfrbePDMVarFolder)
        Me.UserPanel2.Controls.Add(Me.swfbOptionsVarSys)
        Me.UserPanel2.Controls.Add(Me.swfbOptionsVarPDM)
        Me.UserPanel2.Controls.Add(Me.swfcbSysVar)
        Me.UserPanel2.Controls.Add(Me.swfcbePDMVar)
        Me.UserPanel2.Controls.Add(Me.swftbFixe)
        Me.UserPanel2.Controls.Add(Me.swfrbSysVar)
        Me.UserPanel2.Controls.Add(Me.swfrbePDMVar)
        Me.UserPanel2.Controls.Add(Me.swfrbFixe)
        Me.UserPanel2.Expand = True
        Me.UserPanel2.ExpandHight = 200
        Me.UserPanel2.ForeColor = System.Drawing.Color.Black
        Me.UserPanel2.Location = New System.Drawing.Point(12, 8)
        Me.UserPanel2.Name = "UserPanel2"
        Me.UserPanel2.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.FullColor
        Me.UserPanel2.ShowHighlight = False
        Me.UserPanel2.Size = New System.Drawing.Size(454, 309)
        Me.UserPanel2.StepLine = 15
        Me.UserPanel2.TabIndex = 31
        Me.UserPanel2.Text = "Type de champ"
        Me.UserPanel2.Title = "Type de champ"
        Me.UserPanel2.TitleColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.UserPanel2.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!)
        '
        'swfrbCounter
        '
        Me.swfrbCounter.AutoSize = True
        Me.swfrbCounter.Location = New System.Drawing.Point(13, 278)
        Me.swfrbCounter.Name = "swfrbCounter"
        Me.swfrbCounter.Size = New System.Drawing.Size(155, 17)
        Me.swfrbCounter.TabIndex = 19
        Me.swfrbCounter.Text = "Compteur interne à la tache"
        Me.swfrbCounter.UseVisualStyleBackColor = True
        '
        'swfbOptionsVarPDMFather
        '
        Me.swfbOptionsVarPDMFather.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbOptionsVarPDMFather.Enabled = False
        Me.swfbOptionsVarPDMFather.Image = CType(resources.GetObject("swfbOptionsVarPDMFather.Image"), System.Drawing.Image)
        Me.swfbOptionsVarPDMFather.Location = New System.Drawing.Point(411, 192)
        Me.swfbOptionsVarPDMFather.Name = "swfbOptionsVarPDMFather"
        Me.swfbOptionsVarPDMFather.Size = New System.Drawing.Size(36, 24)
        Me.swfbOptionsVarPDMFather.TabIndex = 17
        Me.swfbOptionsVarPDMFather.UseVisualStyleBackColor = True
        '
        'swfcbFather
        '
        Me.swfcbFather.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfcbFather.Enabled = False
        Me.swfcbFather.FormattingEnabled = True
        Me.swfcbFather.Location = New System.Drawing.Point(29, 193)
        Me.swfcbFather.Name = "swfcbFather"
        Me.swfcbFather.Size = New System.Drawing.Size(376, 21)
        Me.swfcbFather.TabIndex = 16
        '
        'swfrbFather
        '
        Me.swfrbFather.AutoSize = True
        Me.swfrbFather.Location = New System.Drawing.Point(13, 174)
        Me.swfrbFather.Name = "swfrbFather"
        Me.swfrbFather.Size = New System.Drawing.Size(227, 17)
        Me.swfrbFather.TabIndex = 15
        Me.swfrbFather.Text = "Variable ePDM du premier parent du fichier"
        Me.swfrbFather.UseVisualStyleBackColor = True
        '
        'swfbOptionsVarPDMFolder
        '
        Me.swfbOptionsVarPDMFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbOptionsVarPDMFolder.Enabled = False
        Me.swfbOptionsVarPDMFolder.Image = CType(resources.GetObject("swfbOptionsVarPDMFolder.Image"), System.Drawing.Image)
        Me.swfbOptionsVarPDMFolder.Location = New System.Drawing.Point(411, 145)
        Me.swfbOptionsVarPDMFolder.Name = "swfbOptionsVarPDMFolder"
        Me.swfbOptionsVarPDMFolder.Size = New System.Drawing.Size(36, 24)
        Me.swfbOptionsVarPDMFolder.TabIndex = 14
        Me.swfbOptionsVarPDMFolder.UseVisualStyleBackColor = True
        '
        'swfcbePDMVarFolder
        '
        Me.swfcbePDMVarFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfcbePDMVarFolder.Enabled = False
        Me.swfcbePDMVarFolder.FormattingEnabled = True
        Me.swfcbePDMVarFolder.Location = New System.Drawing.Point(29, 146)
        Me.swfcbePDMVarFolder.Name = "swfcbePDMVarFolder"
        Me.swfcbePDMVarFolder.Size = New System.Drawing.Size(376, 21)
        Me.swfcbePDMVarFolder.TabIndex = 13
        '
        'swfrbePDMVarFolder
        '
        Me.swfrbePDMVarFolder.AutoSize = True
        Me.swfrbePDMVarFolder.Location = New System.Drawing.Point(13, 127)
        Me.swfrbePDMVarFolder.Name = "swfrbePDMVarFolder"
        Me.swfrbePDMVarFolder.Size = New System.Drawing.Size(180, 17)
        Me.swfrbePDMVarFolder.TabIndex = 12
        Me.swfrbePDMVarFolder.Text = "Variable ePDM du dossier parent"
        Me.swfrbePDMVarFolder.UseVisualStyleBackColor = True
        '
        'swfbOptionsVarSys
        '
        Me.swfbOptionsVarSys.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbOptionsVarSys.Enabled = False
        Me.swfbOptionsVarSys.Image = CType(resources.GetObject("swfbOptionsVarSys.Image"), System.Drawing.Image)
        Me.swfbOptionsVarSys.Location = New System.Drawing.Point(411, 242)
        Me.swfbOptionsVarSys.Name = "swfbOptionsVarSys"
        Me.swfbOptionsVarSys.Size = New System.Drawing.Size(36, 24)
        Me.swfbOptionsVarSys.TabIndex = 11
        Me.swfbOptionsVarSys.UseVisualStyleBackColor = True
        '
        'swfbOptionsVarPDM
        '
        Me.swfbOptionsVarPDM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbOptionsVarPDM.Enabled = False
        Me.swfbOptionsVarPDM.Image = CType(resources.GetObject("swfbOptionsVarPDM.Image"), System.Drawing.Image)
        Me.swfbOptionsVarPDM.Location = New System.Drawing.Point(411, 100)
        Me.swfbOptionsVarPDM.Name = "swfbOptionsVarPDM"
        Me.swfbOptionsVarPDM.Size = New System.Drawing.Size(36, 24)
        Me.swfbOptionsVarPDM.TabIndex = 10
        Me.swfbOptionsVarPDM.UseVisualStyleBackColor = True
        '
        'swfcbSysVar
        '
        Me.swfcbSysVar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfcbSysVar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbSysVar.Enabled = False
        Me.swfcbSysVar.FormattingEnabled = True
        Me.swfcbSysVar.Location = New System.Drawing.Point(29, 244)
        Me.swfcbSysVar.Name = "swfcbSysVar"
        Me.swfcbSysVar.Size = New System.Drawing.Size(376, 21)
        Me.swfcbSysVar.TabIndex = 9
        '
        'swfcbePDMVar
        '
        Me.swfcbePDMVar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfcbePDMVar.Enabled = False
        Me.swfcbePDMVar.FormattingEnabled = True
        Me.swfcbePDMVar.Location = New System.Drawing.Point(29, 101)
        Me.swfcbePDMVar.Name = "swfcbePDMVar"
        Me.swfcbePDMVar.Size = New System.Drawing.Size(376, 21)
        Me.swfcbePDMVar.TabIndex = 8
        '
        'swftbFixe
        '
        Me.swftbFixe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftbFixe.Enabled = False
        Me.swftbFixe.Location = New System.Drawing.Point(29, 57)
        Me.swftbFixe.Name = "swftbFixe"
        Me.swftbFixe.Size = New System.Drawing.Size(418, 20)
        Me.swftbFixe.TabIndex = 7
        '
        'swfrbSysVar
        '
        Me.swfrbSysVar.AutoSize = True
        Me.swfrbSysVar.Location = New System.Drawing.Point(13, 225)
        Me.swfrbSysVar.Name = "swfrbSysVar"
        Me.swfrbSysVar.Size = New System.Drawing.Size(104, 17)
        Me.swfrbSysVar.TabIndex = 6
        Me.swfrbSysVar.Text = "Variable système"
        Me.swfrbSysVar.UseVisualStyleBackColor = True
        '
        'swfrbePDMVar
        '
        Me.swfrbePDMVar.AutoSize = True
        Me.swfrbePDMVar.Location = New System.Drawing.Point(13, 82)
        Me.swfrbePDMVar.Name = "swfrbePDMVar"
        Me.swfrbePDMVar.Size = New System.Drawing.Size(142, 17)
        Me.swfrbePDMVar.TabIndex = 4
        Me.swfrbePDMVar.Text = "Variable ePDM du fichier"
        Me.swfrbePDMVar.UseVisualStyleBackColor = True
        '
        'swfrbFixe
        '
        Me.swfrbFixe.AutoSize = True
        Me.swfrbFixe.Checked = True
        Me.swfrbFixe.Location = New System.Drawing.Point(13, 38)
        Me.swfrbFixe.Name = "swfrbFixe"
        Me.swfrbFixe.Size = New System.Drawing.Size(74, 17)
        Me.swfrbFixe.TabIndex = 3
        Me.swfrbFixe.TabStop = True
        Me.swfrbFixe.Text = "Valeur fixe"
        Me.swfrbFixe.UseVisualStyleBackColor = True
        '
        'swffProperties
        '
        Me.AcceptButton = Me.Button_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.Button_Cancel
        Me.ClientSize = New System.Drawing.Size(478, 358)
        Me.Controls.Add(Me.UserPanel2)
        Me.Controls.Add(Me.Button_Cancel)
        Me.Controls.Add(Me.Button_OK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "swffProperties"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "swffProperties"
        Me.UserPanel2.ResumeLayout(False)
        Me.UserPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents Button_Cancel As System.Windows.Forms.Button
    Friend WithEvents UserPanel2 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfcbSysVar As System.Windows.Forms.ComboBox
    Friend WithEvents swfcbePDMVar As System.Windows.Forms.ComboBox
    Friend WithEvents swftbFixe As System.Windows.Forms.TextBox
    Friend WithEvents swfrbSysVar As System.Windows.Forms.RadioButton
    Friend WithEvents swfrbePDMVar As System.Windows.Forms.RadioButton
    Friend WithEvents swfrbFixe As System.Windows.Forms.RadioButton
    Friend WithEvents swfbOptionsVarSys As System.Windows.Forms.Button
    Friend WithEvents swfbOptionsVarPDM As System.Windows.Forms.Button
    Friend WithEvents swfbOptionsVarPDMFolder As System.Windows.Forms.Button
    Friend WithEvents swfcbePDMVarFolder As System.Windows.Forms.ComboBox
    Friend WithEvents swfrbePDMVarFolder As System.Windows.Forms.RadioButton
    Friend WithEvents swfbOptionsVarPDMFather As System.Windows.Forms.Button
    Friend WithEvents swfcbFather As System.Windows.Forms.ComboBox
    Friend WithEvents swfrbFather As System.Windows.Forms.RadioButton
    Friend WithEvents swfrbCounter As System.Windows.Forms.RadioButton
End Class
