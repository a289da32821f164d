<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class swfSettingsExportSW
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(swfSettingsExportSW))
        Me.swfupTaskBOMOptions = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.swftbNamedTableBOM = New System.Windows.Forms.TextBox()
        Me.swfrbFirstTableBOM = New System.Windows.Forms.RadioButton()
        Me.swfrbAllTableBOM = New System.Windows.Forms.RadioButton()
        Me.swfrbNamedTableBOM = New System.Windows.Forms.RadioButton()
        Me.UserPanel1 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfrb3DHeader = New System.Windows.Forms.RadioButton()
        Me.swfrb3DAll = New System.Windows.Forms.RadioButton()
        Me.Button_Cancel = New System.Windows.Forms.Button()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.swfupTaskBOMOptions.SuspendLayout()
        Me.UserPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'swfupTaskBOMOptions
        '
        Me.swfupTaskBOMOptions.AlwaysRefresh = True
        Me.swfupTaskBOMOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfupTaskBOMOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.swfupTaskBOMOptions.BackColorTitle = System.Drawing.Color.Empty
        Me.swfupTaskBOMOptions.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.swfupTaskBOMOptions.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.swfupTaskBOMOptions.BorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(130, Byte), Integer))
        Me.swfupTaskBOMOptions.BorderWidht = 1
        Me.swfupTaskBOMOptions.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Flat
        Me.swfupTaskBOMOptions.Controls.Add(Me.UserPanel1)
        Me.swfupTaskBOMOptions.Controls.Add(Me.Label11)
        Me.swfupTaskBOMOptions.Controls.Add(Me.swftbNamedTableBOM)
        Me.swfupTaskBOMOptions.Controls.Add(Me.swfrbFirstTableBOM)
        Me.swfupTaskBOMOptions.Controls.Add(Me.swfrbAllTableBOM)
        Me.swfupTaskBOMOptions.Controls.Add(Me.swfrbNamedTableBOM)
        Me.swfupTaskBOMOptions.Expand = True
        Me.swfupTaskBOMOptions.ExpandHight = 200
        Me.swfupTaskBOMOptions.Location = New System.Drawing.Point(6, 11)
        Me.swfupTaskBOMOptions.Name = "swfupTaskBOMOptions"
        Me.swfupTaskBOMOptions.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.TitleOnly
        Me.swfupTaskBOMOptions.ShowHighlight = False
        Me.swfupTaskBOMOptions.Size = New System.Drawing.Size(615, 226)
        Me.swfupTaskBOMOptions.StepLine = 15
        Me.swfupTaskBOMOptions.TabIndex = 128
        Me.swfupTaskBOMOptions.Text = "Options"
        Me.swfupTaskBOMOptions.Title = "Options"
        Me.swfupTaskBOMOptions.TitleColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.swfupTaskBOMOptions.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!)
        '
        'Label11
        '
        Me.Label11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.Location = New System.Drawing.Point(9, 111)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(592, 30)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "( Vous pouvez renseigner plusieurs noms de tables avec comme séparateur ; et util" & _
    "iser le caractère joker * )"
        '
        'swftbNamedTableBOM
        '
        Me.swftbNamedTableBOM.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftbNamedTableBOM.Location = New System.Drawing.Point(230, 59)
        Me.swftbNamedTableBOM.Name = "swftbNamedTableBOM"
        Me.swftbNamedTableBOM.Size = New System.Drawing.Size(371, 20)
        Me.swftbNamedTableBOM.TabIndex = 3
        '
        'swfrbFirstTableBOM
        '
        Me.swfrbFirstTableBOM.AutoSize = True
        Me.swfrbFirstTableBOM.Location = New System.Drawing.Point(23, 36)
        Me.swfrbFirstTableBOM.Name = "swfrbFirstTableBOM"
        Me.swfrbFirstTableBOM.Size = New System.Drawing.Size(144, 17)
        Me.swfrbFirstTableBOM.TabIndex = 0
        Me.swfrbFirstTableBOM.Text = "Exporter la première table"
        Me.swfrbFirstTableBOM.UseVisualStyleBackColor = True
        '
        'swfrbAllTableBOM
        '
        Me.swfrbAllTableBOM.AutoSize = True
        Me.swfrbAllTableBOM.Location = New System.Drawing.Point(23, 82)
        Me.swfrbAllTableBOM.Name = "swfrbAllTableBOM"
        Me.swfrbAllTableBOM.Size = New System.Drawing.Size(143, 17)
        Me.swfrbAllTableBOM.TabIndex = 2
        Me.swfrbAllTableBOM.Text = "Exporter toutes les tables"
        Me.swfrbAllTableBOM.UseVisualStyleBackColor = True
        '
        'swfrbNamedTableBOM
        '
        Me.swfrbNamedTableBOM.AutoSize = True
        Me.swfrbNamedTableBOM.Location = New System.Drawing.Point(23, 59)
        Me.swfrbNamedTableBOM.Name = "swfrbNamedTableBOM"
        Me.swfrbNamedTableBOM.Size = New System.Drawing.Size(187, 17)
        Me.swfrbNamedTableBOM.TabIndex = 1
        Me.swfrbNamedTableBOM.Text = "Exporter la/les table(s) nommée(s):"
        Me.swfrbNamedTableBOM.UseVisualStyleBackColor = True
        '
        'UserPanel1
        '
        Me.UserPanel1.AlwaysRefresh = True
        Me.UserPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanel1.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel1.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.UserPanel1.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.UserPanel1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(130, Byte), Integer))
        Me.UserPanel1.BorderWidht = 1
        Me.UserPanel1.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Flat
        Me.UserPanel1.Controls.Add(Me.swfrb3DHeader)
        Me.UserPanel1.Controls.Add(Me.swfrb3DAll)
        Me.UserPanel1.Expand = True
        Me.UserPanel1.ExpandHight = 200
        Me.UserPanel1.Location = New System.Drawing.Point(6, 144)
        Me.UserPanel1.Name = "UserPanel1"
        Me.UserPanel1.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.TitleAndBacground
        Me.UserPanel1.ShowHighlight = False
        Me.UserPanel1.Size = New System.Drawing.Size(606, 75)
        Me.UserPanel1.StepLine = 15
        Me.UserPanel1.TabIndex = 129
        Me.UserPanel1.Text = "Options"
        Me.UserPanel1.Title = "Options"
        Me.UserPanel1.TitleColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.UserPanel1.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swfrb3DHeader
        '
        Me.swfrb3DHeader.AutoSize = True
        Me.swfrb3DHeader.Location = New System.Drawing.Point(40, 27)
        Me.swfrb3DHeader.Name = "swfrb3DHeader"
        Me.swfrb3DHeader.Size = New System.Drawing.Size(221, 17)
        Me.swfrb3DHeader.TabIndex = 0
        Me.swfrb3DHeader.Text = "Exporter uniquement l'assemblage de tête"
        Me.swfrb3DHeader.UseVisualStyleBackColor = True
        '
        'swfrb3DAll
        '
        Me.swfrb3DAll.AutoSize = True
        Me.swfrb3DAll.Location = New System.Drawing.Point(40, 53)
        Me.swfrb3DAll.Name = "swfrb3DAll"
        Me.swfrb3DAll.Size = New System.Drawing.Size(252, 17)
        Me.swfrb3DAll.TabIndex = 1
        Me.swfrb3DAll.Text = "Exporter tous les assemblages qui change d'état"
        Me.swfrb3DAll.UseVisualStyleBackColor = True
        '
        'Button_Cancel
        '
        Me.Button_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Cancel.Location = New System.Drawing.Point(533, 246)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Size = New System.Drawing.Size(88, 26)
        Me.Button_Cancel.TabIndex = 6
        Me.Button_Cancel.Text = "Annuler"
        Me.Button_Cancel.UseVisualStyleBackColor = True
        '
        'Button_OK
        '
        Me.Button_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button_OK.Location = New System.Drawing.Point(439, 246)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(88, 26)
        Me.Button_OK.TabIndex = 5
        Me.Button_OK.Text = "OK"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'swfSettingsExportSW
        '
        Me.AcceptButton = Me.Button_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.Button_Cancel
        Me.ClientSize = New System.Drawing.Size(627, 281)
        Me.Controls.Add(Me.swfupTaskBOMOptions)
        Me.Controls.Add(Me.Button_Cancel)
        Me.Controls.Add(Me.Button_OK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "swfSettingsExportSW"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options d'export"
        Me.swfupTaskBOMOptions.ResumeLayout(False)
        Me.swfupTaskBOMOptions.PerformLayout()
        Me.UserPanel1.ResumeLayout(False)
        Me.UserPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Button_Cancel As System.Windows.Forms.Button
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents swfupTaskBOMOptions As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents swftbNamedTableBOM As System.Windows.Forms.TextBox
    Friend WithEvents swfrbFirstTableBOM As System.Windows.Forms.RadioButton
    Friend WithEvents swfrbAllTableBOM As System.Windows.Forms.RadioButton
    Friend WithEvents swfrbNamedTableBOM As System.Windows.Forms.RadioButton
    Friend WithEvents UserPanel1 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfrb3DHeader As System.Windows.Forms.RadioButton
    Friend WithEvents swfrb3DAll As System.Windows.Forms.RadioButton
End Class
