<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class swffVarOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(swffVarOptions))
        Me.Button_Cancel = New System.Windows.Forms.Button()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.UserPanel2 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.NumericUpDown7 = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.NumericUpDown6 = New System.Windows.Forms.NumericUpDown()
        Me.swfrbOption5 = New System.Windows.Forms.RadioButton()
        Me.swfupSplit = New System.Windows.Forms.NumericUpDown()
        Me.swfrbSplit = New System.Windows.Forms.RadioButton()
        Me.swflSplitChar = New System.Windows.Forms.Label()
        Me.swflSplitIndex = New System.Windows.Forms.Label()
        Me.swftxtSplitChar = New System.Windows.Forms.TextBox()
        Me.swfrbOption0 = New System.Windows.Forms.RadioButton()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.NumericUpDown5 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown4 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown3 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.swfrbOption4 = New System.Windows.Forms.RadioButton()
        Me.swfrbOption3 = New System.Windows.Forms.RadioButton()
        Me.swfrbOption2 = New System.Windows.Forms.RadioButton()
        Me.swfrbOption1 = New System.Windows.Forms.RadioButton()
        Me.UserPanel2.SuspendLayout()
        CType(Me.NumericUpDown7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.swfupSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button_Cancel
        '
        Me.Button_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Cancel.Location = New System.Drawing.Point(376, 331)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Size = New System.Drawing.Size(102, 26)
        Me.Button_Cancel.TabIndex = 3
        Me.Button_Cancel.Text = "Annuler"
        Me.Button_Cancel.UseVisualStyleBackColor = True
        '
        'Button_OK
        '
        Me.Button_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_OK.Location = New System.Drawing.Point(268, 331)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(102, 26)
        Me.Button_OK.TabIndex = 2
        Me.Button_OK.Text = "OK"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'UserPanel2
        '
        Me.UserPanel2.AlwaysRefresh = False
        Me.UserPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserPanel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanel2.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel2.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.UserPanel2.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.UserPanel2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(130, Byte), Integer))
        Me.UserPanel2.BorderWidht = 1
        Me.UserPanel2.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Collapse_Normal
        Me.UserPanel2.Controls.Add(Me.Label8)
        Me.UserPanel2.Controls.Add(Me.NumericUpDown7)
        Me.UserPanel2.Controls.Add(Me.Label7)
        Me.UserPanel2.Controls.Add(Me.NumericUpDown6)
        Me.UserPanel2.Controls.Add(Me.swfrbOption5)
        Me.UserPanel2.Controls.Add(Me.swfupSplit)
        Me.UserPanel2.Controls.Add(Me.swfrbSplit)
        Me.UserPanel2.Controls.Add(Me.swflSplitChar)
        Me.UserPanel2.Controls.Add(Me.swflSplitIndex)
        Me.UserPanel2.Controls.Add(Me.swftxtSplitChar)
        Me.UserPanel2.Controls.Add(Me.swfrbOption0)
        Me.UserPanel2.Controls.Add(Me.Label10)
        Me.UserPanel2.Controls.Add(Me.NumericUpDown5)
        Me.UserPanel2.Controls.Add(Me.NumericUpDown4)
        Me.UserPanel2.Controls.Add(Me.NumericUpDown3)
        Me.UserPanel2.Controls.Add(Me.NumericUpDown2)
        Me.UserPanel2.Controls.Add(Me.NumericUpDown1)
        Me.UserPanel2.Controls.Add(Me.Label6)
        Me.UserPanel2.Controls.Add(Me.Label5)
        Me.UserPanel2.Controls.Add(Me.Label4)
        Me.UserPanel2.Controls.Add(Me.Label3)
        Me.UserPanel2.Controls.Add(Me.Label2)
        Me.UserPanel2.Controls.Add(Me.Label1)
        Me.UserPanel2.Controls.Add(Me.swfrbOption4)
        Me.UserPanel2.Controls.Add(Me.swfrbOption3)
        Me.UserPanel2.Controls.Add(Me.swfrbOption2)
        Me.UserPanel2.Controls.Add(Me.swfrbOption1)
        Me.UserPanel2.Expand = True
        Me.UserPanel2.ExpandHight = 200
        Me.UserPanel2.ForeColor = System.Drawing.Color.Black
        Me.UserPanel2.Location = New System.Drawing.Point(12, 12)
        Me.UserPanel2.Name = "UserPanel2"
        Me.UserPanel2.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.Line_Normal
        Me.UserPanel2.ShowHighlight = False
        Me.UserPanel2.Size = New System.Drawing.Size(466, 313)
        Me.UserPanel2.StepLine = 15
        Me.UserPanel2.TabIndex = 32
        Me.UserPanel2.Text = "Options de la variable"
        Me.UserPanel2.Title = "Options de la variable"
        Me.UserPanel2.TitleColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.UserPanel2.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!)
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(367, 226)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(50, 13)
        Me.Label8.TabIndex = 44
        Me.Label8.Text = "(Nombre)"
        '
        'NumericUpDown7
        '
        Me.NumericUpDown7.Enabled = False
        Me.NumericUpDown7.Location = New System.Drawing.Point(317, 196)
        Me.NumericUpDown7.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NumericUpDown7.Name = "NumericUpDown7"
        Me.NumericUpDown7.Size = New System.Drawing.Size(44, 20)
        Me.NumericUpDown7.TabIndex = 43
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(367, 199)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(50, 13)
        Me.Label7.TabIndex = 44
        Me.Label7.Text = "(Nombre)"
        '
        'NumericUpDown6
        '
        Me.NumericUpDown6.Enabled = False
        Me.NumericUpDown6.Location = New System.Drawing.Point(317, 222)
        Me.NumericUpDown6.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NumericUpDown6.Name = "NumericUpDown6"
        Me.NumericUpDown6.Size = New System.Drawing.Size(44, 20)
        Me.NumericUpDown6.TabIndex = 43
        '
        'swfrbOption5
        '
        Me.swfrbOption5.AutoSize = True
        Me.swfrbOption5.Location = New System.Drawing.Point(27, 197)
        Me.swfrbOption5.Name = "swfrbOption5"
        Me.swfrbOption5.Size = New System.Drawing.Size(134, 17)
        Me.swfrbOption5.TabIndex = 42
        Me.swfrbOption5.Text = "Extraire 'N' caractères :"
        Me.swfrbOption5.UseVisualStyleBackColor = True
        '
        'swfupSplit
        '
        Me.swfupSplit.Enabled = False
        Me.swfupSplit.Location = New System.Drawing.Point(364, 273)
        Me.swfupSplit.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.swfupSplit.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.swfupSplit.Name = "swfupSplit"
        Me.swfupSplit.Size = New System.Drawing.Size(44, 20)
        Me.swfupSplit.TabIndex = 38
        Me.swfupSplit.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'swfrbSplit
        '
        Me.swfrbSplit.AutoSize = True
        Me.swfrbSplit.Location = New System.Drawing.Point(27, 257)
        Me.swfrbSplit.Name = "swfrbSplit"
        Me.swfrbSplit.Size = New System.Drawing.Size(81, 17)
        Me.swfrbSplit.TabIndex = 37
        Me.swfrbSplit.TabStop = True
        Me.swfrbSplit.Text = "Découpage"
        Me.swfrbSplit.UseVisualStyleBackColor = True
        '
        'swflSplitChar
        '
        Me.swflSplitChar.AutoSize = True
        Me.swflSplitChar.Location = New System.Drawing.Point(132, 275)
        Me.swflSplitChar.Name = "swflSplitChar"
        Me.swflSplitChar.Size = New System.Drawing.Size(53, 13)
        Me.swflSplitChar.TabIndex = 39
        Me.swflSplitChar.Text = "Caractère"
        '
        'swflSplitIndex
        '
        Me.swflSplitIndex.AutoSize = True
        Me.swflSplitIndex.Location = New System.Drawing.Point(314, 275)
        Me.swflSplitIndex.Name = "swflSplitIndex"
        Me.swflSplitIndex.Size = New System.Drawing.Size(32, 13)
        Me.swflSplitIndex.TabIndex = 40
        Me.swflSplitIndex.Text = "index"
        '
        'swftxtSplitChar
        '
        Me.swftxtSplitChar.Enabled = False
        Me.swftxtSplitChar.Location = New System.Drawing.Point(214, 272)
        Me.swftxtSplitChar.Name = "swftxtSplitChar"
        Me.swftxtSplitChar.Size = New System.Drawing.Size(64, 20)
        Me.swftxtSplitChar.TabIndex = 41
        '
        'swfrbOption0
        '
        Me.swfrbOption0.AutoSize = True
        Me.swfrbOption0.Checked = True
        Me.swfrbOption0.Location = New System.Drawing.Point(27, 40)
        Me.swfrbOption0.Name = "swfrbOption0"
        Me.swfrbOption0.Size = New System.Drawing.Size(101, 17)
        Me.swfrbOption0.TabIndex = 27
        Me.swfrbOption0.TabStop = True
        Me.swfrbOption0.Text = "Valeur complète"
        Me.swfrbOption0.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(367, 172)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 13)
        Me.Label10.TabIndex = 26
        Me.Label10.Text = "(Nombre)"
        '
        'NumericUpDown5
        '
        Me.NumericUpDown5.Enabled = False
        Me.NumericUpDown5.Location = New System.Drawing.Point(317, 144)
        Me.NumericUpDown5.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NumericUpDown5.Name = "NumericUpDown5"
        Me.NumericUpDown5.Size = New System.Drawing.Size(44, 20)
        Me.NumericUpDown5.TabIndex = 25
        '
        'NumericUpDown4
        '
        Me.NumericUpDown4.Enabled = False
        Me.NumericUpDown4.Location = New System.Drawing.Point(317, 170)
        Me.NumericUpDown4.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NumericUpDown4.Name = "NumericUpDown4"
        Me.NumericUpDown4.Size = New System.Drawing.Size(44, 20)
        Me.NumericUpDown4.TabIndex = 24
        '
        'NumericUpDown3
        '
        Me.NumericUpDown3.Enabled = False
        Me.NumericUpDown3.Location = New System.Drawing.Point(317, 118)
        Me.NumericUpDown3.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NumericUpDown3.Name = "NumericUpDown3"
        Me.NumericUpDown3.Size = New System.Drawing.Size(44, 20)
        Me.NumericUpDown3.TabIndex = 23
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.Enabled = False
        Me.NumericUpDown2.Location = New System.Drawing.Point(317, 92)
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(44, 20)
        Me.NumericUpDown2.TabIndex = 22
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Enabled = False
        Me.NumericUpDown1.Location = New System.Drawing.Point(317, 66)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(44, 20)
        Me.NumericUpDown1.TabIndex = 21
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(39, 226)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(229, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "en partant de 'N' depuis le début de la chaîne :"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(39, 172)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(213, 13)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "en partant de 'N' depuis la fin de la chaîne :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(367, 146)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "(Nombre)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(367, 120)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "(Nombre)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(367, 94)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "(Nombre)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(367, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "(Nombre)"
        '
        'swfrbOption4
        '
        Me.swfrbOption4.AutoSize = True
        Me.swfrbOption4.Location = New System.Drawing.Point(27, 144)
        Me.swfrbOption4.Name = "swfrbOption4"
        Me.swfrbOption4.Size = New System.Drawing.Size(134, 17)
        Me.swfrbOption4.TabIndex = 6
        Me.swfrbOption4.Text = "Extraire 'N' caractères :"
        Me.swfrbOption4.UseVisualStyleBackColor = True
        '
        'swfrbOption3
        '
        Me.swfrbOption3.AutoSize = True
        Me.swfrbOption3.Location = New System.Drawing.Point(27, 118)
        Me.swfrbOption3.Name = "swfrbOption3"
        Me.swfrbOption3.Size = New System.Drawing.Size(190, 17)
        Me.swfrbOption3.TabIndex = 5
        Me.swfrbOption3.Text = "Extraire les 'N' derniers caractères :"
        Me.swfrbOption3.UseVisualStyleBackColor = True
        '
        'swfrbOption2
        '
        Me.swfrbOption2.AutoSize = True
        Me.swfrbOption2.Location = New System.Drawing.Point(27, 92)
        Me.swfrbOption2.Name = "swfrbOption2"
        Me.swfrbOption2.Size = New System.Drawing.Size(239, 17)
        Me.swfrbOption2.TabIndex = 4
        Me.swfrbOption2.Text = "Extraire toute la chaîne à partir du caractère :"
        Me.swfrbOption2.UseVisualStyleBackColor = True
        '
        'swfrbOption1
        '
        Me.swfrbOption1.AutoSize = True
        Me.swfrbOption1.Location = New System.Drawing.Point(27, 66)
        Me.swfrbOption1.Name = "swfrbOption1"
        Me.swfrbOption1.Size = New System.Drawing.Size(192, 17)
        Me.swfrbOption1.TabIndex = 3
        Me.swfrbOption1.Text = "Extraire les 'N' premiers caractères :"
        Me.swfrbOption1.UseVisualStyleBackColor = True
        '
        'swffVarOptions
        '
        Me.AcceptButton = Me.Button_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.Button_Cancel
        Me.ClientSize = New System.Drawing.Size(490, 365)
        Me.Controls.Add(Me.UserPanel2)
        Me.Controls.Add(Me.Button_Cancel)
        Me.Controls.Add(Me.Button_OK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "swffVarOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "swffVarOptions"
        Me.UserPanel2.ResumeLayout(False)
        Me.UserPanel2.PerformLayout()
        CType(Me.NumericUpDown7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.swfupSplit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button_Cancel As System.Windows.Forms.Button
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents UserPanel2 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfrbOption4 As System.Windows.Forms.RadioButton
    Friend WithEvents swfrbOption3 As System.Windows.Forms.RadioButton
    Friend WithEvents swfrbOption2 As System.Windows.Forms.RadioButton
    Friend WithEvents swfrbOption1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents swfrbOption0 As System.Windows.Forms.RadioButton
    Friend WithEvents swfupSplit As System.Windows.Forms.NumericUpDown
    Friend WithEvents swfrbSplit As System.Windows.Forms.RadioButton
    Friend WithEvents swflSplitChar As System.Windows.Forms.Label
    Friend WithEvents swflSplitIndex As System.Windows.Forms.Label
    Friend WithEvents swftxtSplitChar As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown7 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown6 As System.Windows.Forms.NumericUpDown
    Friend WithEvents swfrbOption5 As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
