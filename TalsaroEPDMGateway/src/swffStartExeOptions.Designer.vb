<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class swffStartExeOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(swffStartExeOptions))
        Me.swfpExe = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.swfrbOne = New System.Windows.Forms.RadioButton()
        Me.swfrEachFile = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.swfbExitCode = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.swftxtPathArg = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.swfbSelectXSL = New System.Windows.Forms.Button()
        Me.swftxtPathexe = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.swfbCancel = New System.Windows.Forms.Button()
        Me.swfbOK = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.swfpExe.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'swfpExe
        '
        Me.swfpExe.AlwaysRefresh = True
        Me.swfpExe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpExe.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.swfpExe.BackColorTitle = System.Drawing.Color.Empty
        Me.swfpExe.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.swfpExe.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.swfpExe.BorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(130, Byte), Integer))
        Me.swfpExe.BorderWidht = 1
        Me.swfpExe.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Transparent
        Me.swfpExe.Controls.Add(Me.Label8)
        Me.swfpExe.Controls.Add(Me.Label7)
        Me.swfpExe.Controls.Add(Me.Label3)
        Me.swfpExe.Controls.Add(Me.Label2)
        Me.swfpExe.Controls.Add(Me.Label1)
        Me.swfpExe.Controls.Add(Me.swfrbOne)
        Me.swfpExe.Controls.Add(Me.swfrEachFile)
        Me.swfpExe.Controls.Add(Me.TableLayoutPanel1)
        Me.swfpExe.Expand = True
        Me.swfpExe.ExpandHight = 200
        Me.swfpExe.ForeColor = System.Drawing.Color.Black
        Me.swfpExe.Location = New System.Drawing.Point(12, 12)
        Me.swfpExe.Name = "swfpExe"
        Me.swfpExe.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.Title1
        Me.swfpExe.ShowHighlight = False
        Me.swfpExe.Size = New System.Drawing.Size(719, 262)
        Me.swfpExe.StepLine = 15
        Me.swfpExe.TabIndex = 130
        Me.swfpExe.Title = ""
        Me.swfpExe.TitleColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.swfpExe.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!)
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(19, 129)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(470, 13)
        Me.Label7.TabIndex = 113
        Me.Label7.Text = "Le code de sortie permet de mettre la tache en echec si le code ne correspond pas" & _
            " à celui indiqué"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(51, 186)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(202, 13)
        Me.Label3.TabIndex = 112
        Me.Label3.Text = "$File : Chemin complet du fichier de sortie"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(51, 166)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(226, 13)
        Me.Label2.TabIndex = 111
        Me.Label2.Text = "$Folder : Dossier de génération PDM Gateway"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 148)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(183, 13)
        Me.Label1.TabIndex = 110
        Me.Label1.Text = "Syntaxe à utiliser dans les arguments:"
        '
        'swfrbOne
        '
        Me.swfrbOne.AutoSize = True
        Me.swfrbOne.Location = New System.Drawing.Point(22, 228)
        Me.swfrbOne.Name = "swfrbOne"
        Me.swfrbOne.Size = New System.Drawing.Size(328, 17)
        Me.swfrbOne.TabIndex = 109
        Me.swfrbOne.Text = "Lancer l'application à la fin de la génération des fichiers de sortie"
        Me.swfrbOne.UseVisualStyleBackColor = True
        '
        'swfrEachFile
        '
        Me.swfrEachFile.AutoSize = True
        Me.swfrEachFile.Checked = True
        Me.swfrEachFile.Location = New System.Drawing.Point(22, 205)
        Me.swfrEachFile.Name = "swfrEachFile"
        Me.swfrEachFile.Size = New System.Drawing.Size(246, 17)
        Me.swfrEachFile.TabIndex = 109
        Me.swfrEachFile.TabStop = True
        Me.swfrEachFile.Text = "Lancer l'application pour chaque fichier généré"
        Me.swfrEachFile.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.swfbExitCode, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.swftxtPathArg, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(16, 33)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(685, 91)
        Me.TableLayoutPanel1.TabIndex = 108
        '
        'swfbExitCode
        '
        Me.swfbExitCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbExitCode.Location = New System.Drawing.Point(84, 65)
        Me.swfbExitCode.Name = "swfbExitCode"
        Me.swfbExitCode.Size = New System.Drawing.Size(598, 20)
        Me.swfbExitCode.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(3, 69)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Code de sortie"
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(3, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Emplacement"
        '
        'swftxtPathArg
        '
        Me.swftxtPathArg.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtPathArg.Location = New System.Drawing.Point(84, 35)
        Me.swftxtPathArg.Name = "swftxtPathArg"
        Me.swftxtPathArg.Size = New System.Drawing.Size(598, 20)
        Me.swftxtPathArg.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(3, 38)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Argument"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.swfbSelectXSL)
        Me.Panel1.Controls.Add(Me.swftxtPathexe)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(81, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(604, 30)
        Me.Panel1.TabIndex = 2
        '
        'swfbSelectXSL
        '
        Me.swfbSelectXSL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbSelectXSL.Location = New System.Drawing.Point(568, 2)
        Me.swfbSelectXSL.Name = "swfbSelectXSL"
        Me.swfbSelectXSL.Size = New System.Drawing.Size(33, 26)
        Me.swfbSelectXSL.TabIndex = 107
        Me.swfbSelectXSL.Text = "..."
        Me.swfbSelectXSL.UseVisualStyleBackColor = True
        '
        'swftxtPathexe
        '
        Me.swftxtPathexe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtPathexe.Location = New System.Drawing.Point(3, 5)
        Me.swftxtPathexe.Name = "swftxtPathexe"
        Me.swftxtPathexe.Size = New System.Drawing.Size(559, 20)
        Me.swftxtPathexe.TabIndex = 1
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog"
        '
        'swfbCancel
        '
        Me.swfbCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.swfbCancel.Location = New System.Drawing.Point(631, 280)
        Me.swfbCancel.Name = "swfbCancel"
        Me.swfbCancel.Size = New System.Drawing.Size(100, 26)
        Me.swfbCancel.TabIndex = 132
        Me.swfbCancel.Text = "Annuler"
        Me.swfbCancel.UseVisualStyleBackColor = True
        '
        'swfbOK
        '
        Me.swfbOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbOK.Location = New System.Drawing.Point(525, 280)
        Me.swfbOK.Name = "swfbOK"
        Me.swfbOK.Size = New System.Drawing.Size(100, 26)
        Me.swfbOK.TabIndex = 131
        Me.swfbOK.Text = "OK"
        Me.swfbOK.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(400, 166)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(243, 13)
        Me.Label8.TabIndex = 114
        Me.Label8.Text = "$AddinsFolder : Dossier de l'addins PDM Gateway"
        '
        'swffStartExeOptions
        '
        Me.AcceptButton = Me.swfbOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.swfbCancel
        Me.ClientSize = New System.Drawing.Size(743, 318)
        Me.Controls.Add(Me.swfbCancel)
        Me.Controls.Add(Me.swfbOK)
        Me.Controls.Add(Me.swfpExe)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(349, 39)
        Me.Name = "swffStartExeOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Form1"
        Me.swfpExe.ResumeLayout(False)
        Me.swfpExe.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents swfpExe As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfbSelectXSL As System.Windows.Forms.Button
    Friend WithEvents swftxtPathArg As System.Windows.Forms.TextBox
    Friend WithEvents swftxtPathexe As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents swfrbOne As System.Windows.Forms.RadioButton
    Friend WithEvents swfrEachFile As System.Windows.Forms.RadioButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents swfbCancel As System.Windows.Forms.Button
    Friend WithEvents swfbOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents swfbExitCode As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
