<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ufAddVarAndname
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ufAddVarAndname))
        Me.Button_Cancel = New System.Windows.Forms.Button()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.swfupTaskBOMOptions = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.swftName = New System.Windows.Forms.TextBox()
        Me.swfnuSize = New System.Windows.Forms.NumericUpDown()
        Me.ucfVarInfo = New Talsaro.EPDM.Gateway.ucSelectFieldName()
        Me.swfupTaskBOMOptions.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.swfnuSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button_Cancel
        '
        Me.Button_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Cancel.Location = New System.Drawing.Point(407, 151)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Size = New System.Drawing.Size(102, 26)
        Me.Button_Cancel.TabIndex = 4
        Me.Button_Cancel.Text = "Annuler"
        Me.Button_Cancel.UseVisualStyleBackColor = True
        '
        'Button_OK
        '
        Me.Button_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_OK.Location = New System.Drawing.Point(299, 151)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(102, 26)
        Me.Button_OK.TabIndex = 3
        Me.Button_OK.Text = "OK"
        Me.Button_OK.UseVisualStyleBackColor = True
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
        Me.swfupTaskBOMOptions.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Custom
        Me.swfupTaskBOMOptions.Controls.Add(Me.TableLayoutPanel1)
        Me.swfupTaskBOMOptions.Expand = True
        Me.swfupTaskBOMOptions.ExpandHight = 200
        Me.swfupTaskBOMOptions.Location = New System.Drawing.Point(12, 12)
        Me.swfupTaskBOMOptions.Name = "swfupTaskBOMOptions"
        Me.swfupTaskBOMOptions.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.BorderGradient
        Me.swfupTaskBOMOptions.ShowHighlight = False
        Me.swfupTaskBOMOptions.Size = New System.Drawing.Size(497, 125)
        Me.swfupTaskBOMOptions.StepLine = 15
        Me.swfupTaskBOMOptions.TabIndex = 129
        Me.swfupTaskBOMOptions.Text = "Options"
        Me.swfupTaskBOMOptions.Title = "Options"
        Me.swfupTaskBOMOptions.TitleColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.swfupTaskBOMOptions.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!)
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ucfVarInfo, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.swftName, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.swfnuSize, 1, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 32)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(491, 90)
        Me.TableLayoutPanel1.TabIndex = 144
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 126
        Me.Label3.Text = "Largeur:"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 124
        Me.Label2.Text = "Identifiant :"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 123
        Me.Label1.Text = "Identifiant :"
        '
        'swftName
        '
        Me.swftName.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftName.Location = New System.Drawing.Point(68, 5)
        Me.swftName.Name = "swftName"
        Me.swftName.Size = New System.Drawing.Size(420, 20)
        Me.swftName.TabIndex = 125
        '
        'swfnuSize
        '
        Me.swfnuSize.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.swfnuSize.Location = New System.Drawing.Point(68, 65)
        Me.swfnuSize.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.swfnuSize.Name = "swfnuSize"
        Me.swfnuSize.Size = New System.Drawing.Size(120, 20)
        Me.swfnuSize.TabIndex = 127
        '
        'ucfVarInfo
        '
        Me.ucfVarInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfVarInfo.Location = New System.Drawing.Point(68, 33)
        Me.ucfVarInfo.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.ucfVarInfo.MinimumSize = New System.Drawing.Size(0, 28)
        Me.ucfVarInfo.Name = "ucfVarInfo"
        Me.ucfVarInfo.ShowAddNewFileExtension = False
        Me.ucfVarInfo.Size = New System.Drawing.Size(420, 28)
        Me.ucfVarInfo.TabIndex = 2
        Me.ucfVarInfo.Tag = ""
        Me.ucfVarInfo.TextValue = ""
        '
        'ufAddVarAndname
        '
        Me.AcceptButton = Me.Button_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Button_Cancel
        Me.ClientSize = New System.Drawing.Size(521, 184)
        Me.Controls.Add(Me.Button_Cancel)
        Me.Controls.Add(Me.Button_OK)
        Me.Controls.Add(Me.swfupTaskBOMOptions)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(1000, 223)
        Me.MinimumSize = New System.Drawing.Size(400, 215)
        Me.Name = "ufAddVarAndname"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Variable"
        Me.swfupTaskBOMOptions.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.swfnuSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ucfVarInfo As Talsaro.EPDM.Gateway.ucSelectFieldName
    Friend WithEvents Button_Cancel As System.Windows.Forms.Button
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents swfupTaskBOMOptions As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents swftName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents swfnuSize As System.Windows.Forms.NumericUpDown
End Class
