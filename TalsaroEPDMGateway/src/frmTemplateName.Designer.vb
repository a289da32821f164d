<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTemplateName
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
        Me.swfbCancel = New System.Windows.Forms.Button()
        Me.swfbOK = New System.Windows.Forms.Button()
        Me.swftbNameTemplate = New System.Windows.Forms.TextBox()
        Me.swflNameOfTemplate = New System.Windows.Forms.Label()
        Me.upFile = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.upFile.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'swfbCancel
        '
        Me.swfbCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.swfbCancel.Location = New System.Drawing.Point(412, 104)
        Me.swfbCancel.Name = "swfbCancel"
        Me.swfbCancel.Size = New System.Drawing.Size(100, 26)
        Me.swfbCancel.TabIndex = 6
        Me.swfbCancel.Text = "Annuler"
        Me.swfbCancel.UseVisualStyleBackColor = True
        '
        'swfbOK
        '
        Me.swfbOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbOK.Location = New System.Drawing.Point(306, 104)
        Me.swfbOK.Name = "swfbOK"
        Me.swfbOK.Size = New System.Drawing.Size(100, 26)
        Me.swfbOK.TabIndex = 5
        Me.swfbOK.Text = "OK"
        Me.swfbOK.UseVisualStyleBackColor = True
        '
        'swftbNameTemplate
        '
        Me.swftbNameTemplate.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftbNameTemplate.Location = New System.Drawing.Point(96, 8)
        Me.swftbNameTemplate.Name = "swftbNameTemplate"
        Me.swftbNameTemplate.Size = New System.Drawing.Size(392, 20)
        Me.swftbNameTemplate.TabIndex = 7
        '
        'swflNameOfTemplate
        '
        Me.swflNameOfTemplate.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.swflNameOfTemplate.AutoSize = True
        Me.swflNameOfTemplate.Location = New System.Drawing.Point(3, 11)
        Me.swflNameOfTemplate.Name = "swflNameOfTemplate"
        Me.swflNameOfTemplate.Size = New System.Drawing.Size(87, 13)
        Me.swflNameOfTemplate.TabIndex = 9
        Me.swflNameOfTemplate.Text = "Nom du modèle :"
        '
        'upFile
        '
        Me.upFile.AlwaysRefresh = True
        Me.upFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.upFile.BackColorTitle = System.Drawing.Color.Empty
        Me.upFile.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.upFile.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.upFile.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.upFile.BorderWidht = 1
        Me.upFile.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.None
        Me.upFile.Controls.Add(Me.TableLayoutPanel1)
        Me.upFile.Expand = True
        Me.upFile.ExpandHight = 200
        Me.upFile.ForeColor = System.Drawing.Color.Black
        Me.upFile.Location = New System.Drawing.Point(12, 9)
        Me.upFile.Name = "upFile"
        Me.upFile.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.Simple
        Me.upFile.ShowHighlight = False
        Me.upFile.Size = New System.Drawing.Size(500, 87)
        Me.upFile.StepLine = 15
        Me.upFile.TabIndex = 129
        Me.upFile.Text = "Fichier "
        Me.upFile.Title = "Fichier "
        Me.upFile.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.upFile.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.swflNameOfTemplate, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.swftbNameTemplate, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 36)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(491, 36)
        Me.TableLayoutPanel1.TabIndex = 10
        '
        'frmTemplateName
        '
        Me.AcceptButton = Me.swfbOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.swfbCancel
        Me.ClientSize = New System.Drawing.Size(524, 142)
        Me.Controls.Add(Me.swfbCancel)
        Me.Controls.Add(Me.swfbOK)
        Me.Controls.Add(Me.upFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTemplateName"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PDM Gateway"
        Me.TopMost = True
        Me.upFile.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents swfbCancel As System.Windows.Forms.Button
    Friend WithEvents swfbOK As System.Windows.Forms.Button
    Friend WithEvents swftbNameTemplate As System.Windows.Forms.TextBox
    Friend WithEvents swflNameOfTemplate As System.Windows.Forms.Label
    Friend WithEvents upFile As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
