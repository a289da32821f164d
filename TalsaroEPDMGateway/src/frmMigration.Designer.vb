<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMigration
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMigration))
        Me.swfdtpDate = New System.Windows.Forms.DateTimePicker()
        Me.swfExportAll = New System.Windows.Forms.RadioButton()
        Me.swfExportRevisedVersion = New System.Windows.Forms.RadioButton()
        Me.swfExportLastVersion = New System.Windows.Forms.RadioButton()
        Me.swfcbFilterDate = New System.Windows.Forms.CheckBox()
        Me.swfupOptions = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfInfo = New System.Windows.Forms.Label()
        Me.upDate = New System.Windows.Forms.Panel()
        Me.swfbOK = New System.Windows.Forms.Button()
        Me.swfbCancel = New System.Windows.Forms.Button()
        Me.swfupOptions.SuspendLayout()
        Me.upDate.SuspendLayout()
        Me.SuspendLayout()
        '
        'swfdtpDate
        '
        Me.swfdtpDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfdtpDate.Enabled = False
        Me.swfdtpDate.Location = New System.Drawing.Point(284, 4)
        Me.swfdtpDate.Name = "swfdtpDate"
        Me.swfdtpDate.Size = New System.Drawing.Size(195, 20)
        Me.swfdtpDate.TabIndex = 0
        '
        'swfExportAll
        '
        Me.swfExportAll.AutoSize = True
        Me.swfExportAll.Location = New System.Drawing.Point(21, 39)
        Me.swfExportAll.Name = "swfExportAll"
        Me.swfExportAll.Size = New System.Drawing.Size(235, 17)
        Me.swfExportAll.TabIndex = 1
        Me.swfExportAll.TabStop = True
        Me.swfExportAll.Text = "Export de toutes les versions des documents"
        Me.swfExportAll.UseVisualStyleBackColor = True
        '
        'swfExportRevisedVersion
        '
        Me.swfExportRevisedVersion.AutoSize = True
        Me.swfExportRevisedVersion.Location = New System.Drawing.Point(21, 115)
        Me.swfExportRevisedVersion.Name = "swfExportRevisedVersion"
        Me.swfExportRevisedVersion.Size = New System.Drawing.Size(371, 17)
        Me.swfExportRevisedVersion.TabIndex = 1
        Me.swfExportRevisedVersion.TabStop = True
        Me.swfExportRevisedVersion.Text = "Exporter uniquement les versions des fichiers qui ont une version révisées"
        Me.swfExportRevisedVersion.UseVisualStyleBackColor = True
        '
        'swfExportLastVersion
        '
        Me.swfExportLastVersion.AutoSize = True
        Me.swfExportLastVersion.Location = New System.Drawing.Point(21, 91)
        Me.swfExportLastVersion.Name = "swfExportLastVersion"
        Me.swfExportLastVersion.Size = New System.Drawing.Size(239, 17)
        Me.swfExportLastVersion.TabIndex = 1
        Me.swfExportLastVersion.TabStop = True
        Me.swfExportLastVersion.Text = "Export de la dernière versions des documents"
        Me.swfExportLastVersion.UseVisualStyleBackColor = True
        '
        'swfcbFilterDate
        '
        Me.swfcbFilterDate.AutoSize = True
        Me.swfcbFilterDate.Location = New System.Drawing.Point(10, 5)
        Me.swfcbFilterDate.Name = "swfcbFilterDate"
        Me.swfcbFilterDate.Size = New System.Drawing.Size(225, 17)
        Me.swfcbFilterDate.TabIndex = 2
        Me.swfcbFilterDate.Text = "Uniquement les version à créer a partir du "
        Me.swfcbFilterDate.UseVisualStyleBackColor = True
        '
        'swfupOptions
        '
        Me.swfupOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfupOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.swfupOptions.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.swfupOptions.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(74, Byte), Integer))
        Me.swfupOptions.BorderColor = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.swfupOptions.BorderWidht = 1
        Me.swfupOptions.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.inLinearGradient
        Me.swfupOptions.Controls.Add(Me.swfInfo)
        Me.swfupOptions.Controls.Add(Me.upDate)
        Me.swfupOptions.Controls.Add(Me.swfExportAll)
        Me.swfupOptions.Controls.Add(Me.swfExportLastVersion)
        Me.swfupOptions.Controls.Add(Me.swfExportRevisedVersion)
        Me.swfupOptions.Expand = True
        Me.swfupOptions.ExpandHight = 200
        Me.swfupOptions.ForeColor = System.Drawing.Color.Black
        Me.swfupOptions.Location = New System.Drawing.Point(12, 12)
        Me.swfupOptions.Name = "swfupOptions"
        Me.swfupOptions.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.inFlatLine
        Me.swfupOptions.ShowHighlight = False
        Me.swfupOptions.Size = New System.Drawing.Size(524, 171)
        Me.swfupOptions.StepLine = 15
        Me.swfupOptions.TabIndex = 129
        Me.swfupOptions.Text = "Type de traitement"
        Me.swfupOptions.Title = "Type de traitement"
        Me.swfupOptions.TitleColor = System.Drawing.Color.White
        Me.swfupOptions.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        '
        'swfInfo
        '
        Me.swfInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfInfo.Location = New System.Drawing.Point(3, 146)
        Me.swfInfo.Name = "swfInfo"
        Me.swfInfo.Size = New System.Drawing.Size(517, 17)
        Me.swfInfo.TabIndex = 4
        Me.swfInfo.Text = "Le traitement s'appliquera sur les dossiers selectionnés"
        Me.swfInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'upDate
        '
        Me.upDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upDate.Controls.Add(Me.swfcbFilterDate)
        Me.upDate.Controls.Add(Me.swfdtpDate)
        Me.upDate.Location = New System.Drawing.Point(38, 58)
        Me.upDate.Name = "upDate"
        Me.upDate.Size = New System.Drawing.Size(482, 27)
        Me.upDate.TabIndex = 3
        '
        'swfbOK
        '
        Me.swfbOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.swfbOK.Location = New System.Drawing.Point(323, 189)
        Me.swfbOK.Name = "swfbOK"
        Me.swfbOK.Size = New System.Drawing.Size(94, 26)
        Me.swfbOK.TabIndex = 130
        Me.swfbOK.Text = "Ok"
        Me.swfbOK.UseVisualStyleBackColor = True
        '
        'swfbCancel
        '
        Me.swfbCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.swfbCancel.Location = New System.Drawing.Point(423, 189)
        Me.swfbCancel.Name = "swfbCancel"
        Me.swfbCancel.Size = New System.Drawing.Size(94, 26)
        Me.swfbCancel.TabIndex = 130
        Me.swfbCancel.Text = "Annuler"
        Me.swfbCancel.UseVisualStyleBackColor = True
        '
        'frmMigration
        '
        Me.AcceptButton = Me.swfbOK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.swfbCancel
        Me.ClientSize = New System.Drawing.Size(545, 223)
        Me.Controls.Add(Me.swfbCancel)
        Me.Controls.Add(Me.swfbOK)
        Me.Controls.Add(Me.swfupOptions)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(800, 263)
        Me.MinimumSize = New System.Drawing.Size(500, 262)
        Me.Name = "frmMigration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options de migration"
        Me.swfupOptions.ResumeLayout(False)
        Me.swfupOptions.PerformLayout()
        Me.upDate.ResumeLayout(False)
        Me.upDate.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents swfdtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents swfExportAll As System.Windows.Forms.RadioButton
    Friend WithEvents swfExportRevisedVersion As System.Windows.Forms.RadioButton
    Friend WithEvents swfExportLastVersion As System.Windows.Forms.RadioButton
    Friend WithEvents swfcbFilterDate As System.Windows.Forms.CheckBox
    Friend WithEvents swfupOptions As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfbOK As System.Windows.Forms.Button
    Friend WithEvents swfbCancel As System.Windows.Forms.Button
    Friend WithEvents upDate As System.Windows.Forms.Panel
    Friend WithEvents swfInfo As System.Windows.Forms.Label
End Class
