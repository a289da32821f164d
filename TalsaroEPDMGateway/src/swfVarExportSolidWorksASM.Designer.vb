<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class swfVarExportSolidWorksASM
    Inherits System.Windows.Forms.Form

    'Form surcharge la méthode Dispose pour nettoyer la liste des composants.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(swfVarExportSolidWorksASM))
        Me.swfbCancel = New System.Windows.Forms.Button()
        Me.swfbOK = New System.Windows.Forms.Button()
        Me.swfupExportSWOptions = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfrbExportBomSW_DRW = New System.Windows.Forms.RadioButton()
        Me.swfrbExportBomSW_ASM = New System.Windows.Forms.RadioButton()
        Me.UcExportedVarMgr1 = New Talsaro.EPDM.Gateway.ucExportedVarMgr()
        Me.swfupExportSWOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'swfbCancel
        '
        Me.swfbCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.swfbCancel.Location = New System.Drawing.Point(534, 515)
        Me.swfbCancel.Name = "swfbCancel"
        Me.swfbCancel.Size = New System.Drawing.Size(94, 26)
        Me.swfbCancel.TabIndex = 131
        Me.swfbCancel.Text = "Annuler"
        Me.swfbCancel.UseVisualStyleBackColor = True
        '
        'swfbOK
        '
        Me.swfbOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.swfbOK.Location = New System.Drawing.Point(434, 515)
        Me.swfbOK.Name = "swfbOK"
        Me.swfbOK.Size = New System.Drawing.Size(94, 26)
        Me.swfbOK.TabIndex = 132
        Me.swfbOK.Text = "Ok"
        Me.swfbOK.UseVisualStyleBackColor = True
        '
        'swfupExportSWOptions
        '
        Me.swfupExportSWOptions.AlwaysRefresh = False
        Me.swfupExportSWOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfupExportSWOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.swfupExportSWOptions.BackColorTitle = System.Drawing.Color.Empty
        Me.swfupExportSWOptions.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.swfupExportSWOptions.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.swfupExportSWOptions.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfupExportSWOptions.BorderWidht = 1
        Me.swfupExportSWOptions.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Plain
        Me.swfupExportSWOptions.Controls.Add(Me.swfrbExportBomSW_DRW)
        Me.swfupExportSWOptions.Controls.Add(Me.swfrbExportBomSW_ASM)
        Me.swfupExportSWOptions.Expand = True
        Me.swfupExportSWOptions.ExpandHight = 200
        Me.swfupExportSWOptions.ForeColor = System.Drawing.Color.Black
        Me.swfupExportSWOptions.Location = New System.Drawing.Point(12, 417)
        Me.swfupExportSWOptions.Name = "swfupExportSWOptions"
        Me.swfupExportSWOptions.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.FlatClassic
        Me.swfupExportSWOptions.ShowHighlight = False
        Me.swfupExportSWOptions.Size = New System.Drawing.Size(616, 92)
        Me.swfupExportSWOptions.StepLine = 15
        Me.swfupExportSWOptions.TabIndex = 134
        Me.swfupExportSWOptions.Text = "Options"
        Me.swfupExportSWOptions.Title = "Options"
        Me.swfupExportSWOptions.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.swfupExportSWOptions.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swfrbExportBomSW_DRW
        '
        Me.swfrbExportBomSW_DRW.AutoSize = True
        Me.swfrbExportBomSW_DRW.Location = New System.Drawing.Point(15, 58)
        Me.swfrbExportBomSW_DRW.Name = "swfrbExportBomSW_DRW"
        Me.swfrbExportBomSW_DRW.Size = New System.Drawing.Size(337, 17)
        Me.swfrbExportBomSW_DRW.TabIndex = 1
        Me.swfrbExportBomSW_DRW.TabStop = True
        Me.swfrbExportBomSW_DRW.Text = "Export des variables de la mise en plan contenant la nomenclature"
        Me.swfrbExportBomSW_DRW.UseVisualStyleBackColor = True
        '
        'swfrbExportBomSW_ASM
        '
        Me.swfrbExportBomSW_ASM.AutoSize = True
        Me.swfrbExportBomSW_ASM.Location = New System.Drawing.Point(15, 35)
        Me.swfrbExportBomSW_ASM.Name = "swfrbExportBomSW_ASM"
        Me.swfrbExportBomSW_ASM.Size = New System.Drawing.Size(231, 17)
        Me.swfrbExportBomSW_ASM.TabIndex = 0
        Me.swfrbExportBomSW_ASM.TabStop = True
        Me.swfrbExportBomSW_ASM.Text = "Export des variables de l'assemblage parent"
        Me.swfrbExportBomSW_ASM.UseVisualStyleBackColor = True
        '
        'UcExportedVarMgr1
        '
        Me.UcExportedVarMgr1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcExportedVarMgr1.Location = New System.Drawing.Point(13, 14)
        Me.UcExportedVarMgr1.Name = "UcExportedVarMgr1"
        Me.UcExportedVarMgr1.Size = New System.Drawing.Size(615, 397)
        Me.UcExportedVarMgr1.TabIndex = 133
        Me.UcExportedVarMgr1.TypeArticle = Talsaro.EPDM.Gateway.ucExportedVarMgr.enmTypeClass.Standard
        Me.UcExportedVarMgr1.TypeFolder = Talsaro.EPDM.Gateway.ucExportedVarMgr.enmTypeClass.Standard
        '
        'swfVarExportSolidWorksASM
        '
        Me.AcceptButton = Me.swfbOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.swfbCancel
        Me.ClientSize = New System.Drawing.Size(640, 548)
        Me.Controls.Add(Me.swfupExportSWOptions)
        Me.Controls.Add(Me.UcExportedVarMgr1)
        Me.Controls.Add(Me.swfbCancel)
        Me.Controls.Add(Me.swfbOK)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(514, 587)
        Me.Name = "swfVarExportSolidWorksASM"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Liste"
        Me.swfupExportSWOptions.ResumeLayout(False)
        Me.swfupExportSWOptions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents swfbCancel As System.Windows.Forms.Button
    Friend WithEvents swfbOK As System.Windows.Forms.Button
    Friend WithEvents UcExportedVarMgr1 As Talsaro.EPDM.Gateway.ucExportedVarMgr
    Friend WithEvents swfupExportSWOptions As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfrbExportBomSW_DRW As System.Windows.Forms.RadioButton
    Friend WithEvents swfrbExportBomSW_ASM As System.Windows.Forms.RadioButton
End Class
