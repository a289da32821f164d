<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTaskExportVariable
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        End Try

    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucTaskExportVariable))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.swfcbTypeVar = New System.Windows.Forms.ComboBox()
        Me.UserPanel1 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ucfArticleConfigIdent = New Talsaro.EPDM.Gateway.ucSelectFieldName()
        Me.ucfArticleIdentifiant = New Talsaro.EPDM.Gateway.ucSelectFieldName()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.UcExportedVarMgr = New Talsaro.EPDM.Gateway.ucExportedVarMgr()
        Me.UcExportedVarCutListMgr = New Talsaro.EPDM.Gateway.ucExportedVarCutListMgr()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.Title1 = New SYVERIO.Controls.RdWpfTitle.UserControlTitle()
        Me.swfpbOptions = New System.Windows.Forms.PictureBox()
        Me.swfpbOption1 = New System.Windows.Forms.PictureBox()
        Me.UserPanel1.SuspendLayout()
        CType(Me.swfpbOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.swfpbOption1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'swfcbTypeVar
        '
        Me.swfcbTypeVar.BackColor = System.Drawing.SystemColors.Window
        Me.swfcbTypeVar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbTypeVar.FormattingEnabled = True
        Me.swfcbTypeVar.Location = New System.Drawing.Point(67, 221)
        Me.swfcbTypeVar.Name = "swfcbTypeVar"
        Me.swfcbTypeVar.Size = New System.Drawing.Size(166, 21)
        Me.swfcbTypeVar.TabIndex = 72
        '
        'UserPanel1
        '
        Me.UserPanel1.AlwaysRefresh = True
        Me.UserPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanel1.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel1.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UserPanel1.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.UserPanel1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel1.BorderWidht = 1
        Me.UserPanel1.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Color
        Me.UserPanel1.Controls.Add(Me.swfpbOptions)
        Me.UserPanel1.Controls.Add(Me.Label2)
        Me.UserPanel1.Controls.Add(Me.Label1)
        Me.UserPanel1.Controls.Add(Me.ucfArticleConfigIdent)
        Me.UserPanel1.Controls.Add(Me.ucfArticleIdentifiant)
        Me.UserPanel1.Expand = True
        Me.UserPanel1.ExpandHight = 200
        Me.UserPanel1.ForeColor = System.Drawing.Color.Black
        Me.UserPanel1.Location = New System.Drawing.Point(9, 67)
        Me.UserPanel1.Name = "UserPanel1"
        Me.UserPanel1.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.Line
        Me.UserPanel1.ShowHighlight = False
        Me.UserPanel1.Size = New System.Drawing.Size(595, 117)
        Me.UserPanel1.StepLine = 15
        Me.UserPanel1.TabIndex = 78
        Me.UserPanel1.Text = "Identifiant d'article et de configuration"
        Me.UserPanel1.Title = "Identifiant d'article et de configuration"
        Me.UserPanel1.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel1.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 81)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(132, 13)
        Me.Label2.TabIndex = 78
        Me.Label2.Text = "Identifiant de configuration"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 13)
        Me.Label1.TabIndex = 78
        Me.Label1.Text = "Identifiant d'article"
        '
        'ucfArticleConfigIdent
        '
        Me.ucfArticleConfigIdent.Location = New System.Drawing.Point(156, 74)
        Me.ucfArticleConfigIdent.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.ucfArticleConfigIdent.MinimumSize = New System.Drawing.Size(0, 28)
        Me.ucfArticleConfigIdent.Name = "ucfArticleConfigIdent"
        Me.ucfArticleConfigIdent.ShowAddNewFileExtension = False
        Me.ucfArticleConfigIdent.Size = New System.Drawing.Size(424, 28)
        Me.ucfArticleConfigIdent.TabIndex = 71
        Me.ucfArticleConfigIdent.TextValue = ""
        '
        'ucfArticleIdentifiant
        '
        Me.ucfArticleIdentifiant.Location = New System.Drawing.Point(156, 39)
        Me.ucfArticleIdentifiant.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.ucfArticleIdentifiant.MinimumSize = New System.Drawing.Size(0, 28)
        Me.ucfArticleIdentifiant.Name = "ucfArticleIdentifiant"
        Me.ucfArticleIdentifiant.ShowAddNewFileExtension = False
        Me.ucfArticleIdentifiant.Size = New System.Drawing.Size(424, 28)
        Me.ucfArticleIdentifiant.TabIndex = 70
        Me.ucfArticleIdentifiant.TextValue = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(24, 224)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 123
        Me.Label3.Text = "Type :"
        '
        'UcExportedVarMgr
        '
        Me.UcExportedVarMgr.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcExportedVarMgr.Location = New System.Drawing.Point(8, 188)
        Me.UcExportedVarMgr.Name = "UcExportedVarMgr"
        Me.UcExportedVarMgr.Size = New System.Drawing.Size(596, 432)
        Me.UcExportedVarMgr.TabIndex = 76
        Me.UcExportedVarMgr.TypeArticle = Talsaro.EPDM.Gateway.ucExportedVarMgr.enmTypeClass.Standard
        Me.UcExportedVarMgr.TypeFolder = Talsaro.EPDM.Gateway.ucExportedVarMgr.enmTypeClass.Standard
        '
        'UcExportedVarCutListMgr
        '
        Me.UcExportedVarCutListMgr.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcExportedVarCutListMgr.Location = New System.Drawing.Point(8, 189)
        Me.UcExportedVarCutListMgr.Name = "UcExportedVarCutListMgr"
        Me.UcExportedVarCutListMgr.Size = New System.Drawing.Size(596, 431)
        Me.UcExportedVarCutListMgr.TabIndex = 77
        Me.UcExportedVarCutListMgr.TypeArticle = Talsaro.EPDM.Gateway.ucExportedVarCutListMgr.enmType.Standard
        '
        'ElementHost1
        '
        Me.ElementHost1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ElementHost1.Location = New System.Drawing.Point(0, 0)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(616, 61)
        Me.ElementHost1.TabIndex = 135
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.Title1
        '
        'swfpbOptions
        '
        Me.swfpbOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpbOptions.BackColor = System.Drawing.Color.Transparent
        Me.swfpbOptions.Image = CType(resources.GetObject("swfpbOptions.Image"), System.Drawing.Image)
        Me.swfpbOptions.Location = New System.Drawing.Point(570, 3)
        Me.swfpbOptions.Name = "swfpbOptions"
        Me.swfpbOptions.Size = New System.Drawing.Size(20, 20)
        Me.swfpbOptions.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.swfpbOptions.TabIndex = 138
        Me.swfpbOptions.TabStop = False
        Me.swfpbOptions.Tag = "Variables1"
        '
        'swfpbOption1
        '
        Me.swfpbOption1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpbOption1.BackColor = System.Drawing.Color.Transparent
        Me.swfpbOption1.Image = CType(resources.GetObject("swfpbOption1.Image"), System.Drawing.Image)
        Me.swfpbOption1.Location = New System.Drawing.Point(579, 190)
        Me.swfpbOption1.Name = "swfpbOption1"
        Me.swfpbOption1.Size = New System.Drawing.Size(20, 20)
        Me.swfpbOption1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.swfpbOption1.TabIndex = 139
        Me.swfpbOption1.TabStop = False
        Me.swfpbOption1.Tag = "Variables2"
        '
        'ucTaskExportVariable
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.swfpbOption1)
        Me.Controls.Add(Me.ElementHost1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.UserPanel1)
        Me.Controls.Add(Me.swfcbTypeVar)
        Me.Controls.Add(Me.UcExportedVarMgr)
        Me.Controls.Add(Me.UcExportedVarCutListMgr)
        Me.Name = "ucTaskExportVariable"
        Me.Size = New System.Drawing.Size(616, 623)
        Me.UserPanel1.ResumeLayout(False)
        Me.UserPanel1.PerformLayout()
        CType(Me.swfpbOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.swfpbOption1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ucfArticleIdentifiant As Talsaro.EPDM.Gateway.ucSelectFieldName
    Friend WithEvents ucfArticleConfigIdent As Talsaro.EPDM.Gateway.ucSelectFieldName
    Friend WithEvents UcExportedVarMgr As Talsaro.EPDM.Gateway.ucExportedVarMgr
    Friend WithEvents UcExportedVarCutListMgr As Talsaro.EPDM.Gateway.ucExportedVarCutListMgr
    Friend WithEvents swfcbTypeVar As System.Windows.Forms.ComboBox
    Friend WithEvents UserPanel1 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend Title1 As SYVERIO.Controls.RdWpfTitle.UserControlTitle
    Friend WithEvents swfpbOptions As System.Windows.Forms.PictureBox
    Friend WithEvents swfpbOption1 As System.Windows.Forms.PictureBox

End Class
