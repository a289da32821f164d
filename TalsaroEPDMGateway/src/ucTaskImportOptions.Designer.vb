<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTaskImportOptions
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucTaskImportOptions))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmsListViewMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.swftxtXSLTImportArticle = New System.Windows.Forms.TextBox()
        Me.swfgbReponse = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.btnPrtModel = New System.Windows.Forms.Button()
        Me.swfcbReponseApplyXsltArt = New System.Windows.Forms.CheckBox()
        Me.UserPanel2 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfpbOptions1 = New System.Windows.Forms.PictureBox()
        Me.swfcbNoMoveError = New System.Windows.Forms.CheckBox()
        Me.tbxExchangePath = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.UserPanel3 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfbPathSearch = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.swftxtPathSearch = New System.Windows.Forms.TextBox()
        Me.swfcbIdentifiantArt = New System.Windows.Forms.ComboBox()
        Me.swfcbPathSearch = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.swfcbCaseSensitiv = New System.Windows.Forms.CheckBox()
        Me.swfcbIDEPDMVar = New System.Windows.Forms.ComboBox()
        Me.UserPanel1 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfpbOptions = New System.Windows.Forms.PictureBox()
        Me.swfpCSVFormat = New System.Windows.Forms.Panel()
        Me.swfcbEncodageCSV = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.swfcbSeparateur = New System.Windows.Forms.ComboBox()
        Me.swflSeparateur = New System.Windows.Forms.Label()
        Me.rbXML = New System.Windows.Forms.RadioButton()
        Me.rbCSV = New System.Windows.Forms.RadioButton()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.Title1 = New SYVERIO.Controls.RdWpfTitle.UserControlTitle()
        Me.upTypeAction = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfcbTypeMode = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.CmsListViewMenu.SuspendLayout()
        Me.swfgbReponse.SuspendLayout()
        Me.UserPanel2.SuspendLayout()
        CType(Me.swfpbOptions1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UserPanel3.SuspendLayout()
        Me.UserPanel1.SuspendLayout()
        CType(Me.swfpbOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.swfpCSVFormat.SuspendLayout()
        Me.upTypeAction.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmsListViewMenu
        '
        Me.CmsListViewMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiRemove})
        Me.CmsListViewMenu.Name = "CmsListViewMenu"
        Me.CmsListViewMenu.Size = New System.Drawing.Size(130, 26)
        '
        'tsmiRemove
        '
        Me.tsmiRemove.Image = CType(resources.GetObject("tsmiRemove.Image"), System.Drawing.Image)
        Me.tsmiRemove.Name = "tsmiRemove"
        Me.tsmiRemove.Size = New System.Drawing.Size(129, 22)
        Me.tsmiRemove.Text = "Supprimer"
        '
        'swftxtXSLTImportArticle
        '
        Me.swftxtXSLTImportArticle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtXSLTImportArticle.Location = New System.Drawing.Point(20, 44)
        Me.swftxtXSLTImportArticle.Name = "swftxtXSLTImportArticle"
        Me.swftxtXSLTImportArticle.ReadOnly = True
        Me.swftxtXSLTImportArticle.Size = New System.Drawing.Size(524, 20)
        Me.swftxtXSLTImportArticle.TabIndex = 105
        '
        'swfgbReponse
        '
        Me.swfgbReponse.AlwaysRefresh = True
        Me.swfgbReponse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfgbReponse.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.swfgbReponse.BackColorTitle = System.Drawing.Color.Empty
        Me.swfgbReponse.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.swfgbReponse.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.swfgbReponse.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfgbReponse.BorderWidht = 1
        Me.swfgbReponse.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Impossible
        Me.swfgbReponse.Controls.Add(Me.btnPrtModel)
        Me.swfgbReponse.Controls.Add(Me.swftxtXSLTImportArticle)
        Me.swfgbReponse.Controls.Add(Me.swfcbReponseApplyXsltArt)
        Me.swfgbReponse.Expand = True
        Me.swfgbReponse.ExpandHight = 200
        Me.swfgbReponse.ForeColor = System.Drawing.Color.Black
        Me.swfgbReponse.Location = New System.Drawing.Point(6, 365)
        Me.swfgbReponse.Name = "swfgbReponse"
        Me.swfgbReponse.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.Lottus
        Me.swfgbReponse.ShowHighlight = False
        Me.swfgbReponse.Size = New System.Drawing.Size(595, 85)
        Me.swfgbReponse.StepLine = 5
        Me.swfgbReponse.TabIndex = 0
        Me.swfgbReponse.Title = ""
        Me.swfgbReponse.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.swfgbReponse.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'btnPrtModel
        '
        Me.btnPrtModel.Location = New System.Drawing.Point(550, 40)
        Me.btnPrtModel.Name = "btnPrtModel"
        Me.btnPrtModel.Size = New System.Drawing.Size(32, 26)
        Me.btnPrtModel.TabIndex = 106
        Me.btnPrtModel.Text = "..."
        Me.btnPrtModel.UseVisualStyleBackColor = True
        '
        'swfcbReponseApplyXsltArt
        '
        Me.swfcbReponseApplyXsltArt.AutoSize = True
        Me.swfcbReponseApplyXsltArt.BackColor = System.Drawing.Color.Transparent
        Me.swfcbReponseApplyXsltArt.BackgroundImage = CType(resources.GetObject("swfcbReponseApplyXsltArt.BackgroundImage"), System.Drawing.Image)
        Me.swfcbReponseApplyXsltArt.Font = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        Me.swfcbReponseApplyXsltArt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfcbReponseApplyXsltArt.Location = New System.Drawing.Point(29, 0)
        Me.swfcbReponseApplyXsltArt.Name = "swfcbReponseApplyXsltArt"
        Me.swfcbReponseApplyXsltArt.Padding = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.swfcbReponseApplyXsltArt.Size = New System.Drawing.Size(239, 25)
        Me.swfcbReponseApplyXsltArt.TabIndex = 130
        Me.swfcbReponseApplyXsltArt.Text = "Appliquer un fichier XSLT"
        Me.swfcbReponseApplyXsltArt.UseVisualStyleBackColor = False
        '
        'UserPanel2
        '
        Me.UserPanel2.AlwaysRefresh = True
        Me.UserPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserPanel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanel2.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel2.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UserPanel2.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.UserPanel2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel2.BorderWidht = 1
        Me.UserPanel2.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Impossible
        Me.UserPanel2.Controls.Add(Me.TableLayoutPanel4)
        Me.UserPanel2.Controls.Add(Me.swfpbOptions1)
        Me.UserPanel2.Controls.Add(Me.swfcbNoMoveError)
        Me.UserPanel2.Controls.Add(Me.UserPanel3)
        Me.UserPanel2.Expand = True
        Me.UserPanel2.ExpandHight = 200
        Me.UserPanel2.ForeColor = System.Drawing.Color.Black
        Me.UserPanel2.Location = New System.Drawing.Point(6, 147)
        Me.UserPanel2.Name = "UserPanel2"
        Me.UserPanel2.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.Lottus
        Me.UserPanel2.ShowHighlight = False
        Me.UserPanel2.Size = New System.Drawing.Size(593, 212)
        Me.UserPanel2.StepLine = 5
        Me.UserPanel2.TabIndex = 129
        Me.UserPanel2.Text = "Nom et emplacement des fichiers"
        Me.UserPanel2.Title = "Nom et emplacement des fichiers"
        Me.UserPanel2.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel2.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swfpbOptions1
        '
        Me.swfpbOptions1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpbOptions1.BackColor = System.Drawing.Color.Transparent
        Me.swfpbOptions1.Image = CType(resources.GetObject("swfpbOptions1.Image"), System.Drawing.Image)
        Me.swfpbOptions1.Location = New System.Drawing.Point(570, 2)
        Me.swfpbOptions1.Name = "swfpbOptions1"
        Me.swfpbOptions1.Size = New System.Drawing.Size(20, 20)
        Me.swfpbOptions1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.swfpbOptions1.TabIndex = 149
        Me.swfpbOptions1.TabStop = False
        Me.swfpbOptions1.Tag = "ImportOptions2"
        '
        'swfcbNoMoveError
        '
        Me.swfcbNoMoveError.AutoSize = True
        Me.swfcbNoMoveError.Location = New System.Drawing.Point(9, 64)
        Me.swfcbNoMoveError.Name = "swfcbNoMoveError"
        Me.swfcbNoMoveError.Size = New System.Drawing.Size(360, 17)
        Me.swfcbNoMoveError.TabIndex = 129
        Me.swfcbNoMoveError.Text = "Ne pas deplacer le fichier dans le repertoire ""Archives"" en cas d'echec"
        Me.swfcbNoMoveError.UseVisualStyleBackColor = True
        '
        'tbxExchangePath
        '
        Me.tbxExchangePath.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbxExchangePath.Location = New System.Drawing.Point(136, 5)
        Me.tbxExchangePath.Name = "tbxExchangePath"
        Me.tbxExchangePath.Size = New System.Drawing.Size(447, 20)
        Me.tbxExchangePath.TabIndex = 107
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(127, 13)
        Me.Label4.TabIndex = 64
        Me.Label4.Text = "Emplacement des fichiers"
        '
        'UserPanel3
        '
        Me.UserPanel3.AlwaysRefresh = True
        Me.UserPanel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserPanel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanel3.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel3.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UserPanel3.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.UserPanel3.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel3.BorderWidht = 1
        Me.UserPanel3.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Impossible
        Me.UserPanel3.Controls.Add(Me.TableLayoutPanel3)
        Me.UserPanel3.Controls.Add(Me.swfcbCaseSensitiv)
        Me.UserPanel3.Controls.Add(Me.TableLayoutPanel1)
        Me.UserPanel3.Expand = True
        Me.UserPanel3.ExpandHight = 200
        Me.UserPanel3.ForeColor = System.Drawing.Color.Black
        Me.UserPanel3.Location = New System.Drawing.Point(4, 87)
        Me.UserPanel3.Name = "UserPanel3"
        Me.UserPanel3.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.SansBordure
        Me.UserPanel3.ShowHighlight = False
        Me.UserPanel3.Size = New System.Drawing.Size(586, 122)
        Me.UserPanel3.StepLine = 15
        Me.UserPanel3.TabIndex = 107
        Me.UserPanel3.Text = "Options de recherche"
        Me.UserPanel3.Title = "Options de recherche"
        Me.UserPanel3.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.UserPanel3.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'swfbPathSearch
        '
        Me.swfbPathSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbPathSearch.Location = New System.Drawing.Point(362, 3)
        Me.swfbPathSearch.Name = "swfbPathSearch"
        Me.swfbPathSearch.Size = New System.Drawing.Size(32, 26)
        Me.swfbPathSearch.TabIndex = 130
        Me.swfbPathSearch.Text = "..."
        Me.swfbPathSearch.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 13)
        Me.Label1.TabIndex = 123
        Me.Label1.Text = "Identifiant d'article:"
        '
        'swftxtPathSearch
        '
        Me.swftxtPathSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtPathSearch.Location = New System.Drawing.Point(2, 6)
        Me.swftxtPathSearch.Name = "swftxtPathSearch"
        Me.swftxtPathSearch.ReadOnly = True
        Me.swftxtPathSearch.Size = New System.Drawing.Size(354, 20)
        Me.swftxtPathSearch.TabIndex = 129
        '
        'swfcbIdentifiantArt
        '
        Me.swfcbIdentifiantArt.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfcbIdentifiantArt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbIdentifiantArt.FormattingEnabled = True
        Me.swfcbIdentifiantArt.Location = New System.Drawing.Point(104, 4)
        Me.swfcbIdentifiantArt.Name = "swfcbIdentifiantArt"
        Me.swfcbIdentifiantArt.Size = New System.Drawing.Size(180, 21)
        Me.swfcbIdentifiantArt.TabIndex = 124
        '
        'swfcbPathSearch
        '
        Me.swfcbPathSearch.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.swfcbPathSearch.AutoSize = True
        Me.swfcbPathSearch.Location = New System.Drawing.Point(3, 8)
        Me.swfcbPathSearch.Name = "swfcbPathSearch"
        Me.swfcbPathSearch.Size = New System.Drawing.Size(153, 17)
        Me.swfcbPathSearch.TabIndex = 127
        Me.swfcbPathSearch.Text = "Emplacement de recheche"
        Me.swfcbPathSearch.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(290, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 13)
        Me.Label2.TabIndex = 125
        Me.Label2.Text = "Variable ePDM:"
        '
        'swfcbCaseSensitiv
        '
        Me.swfcbCaseSensitiv.AutoSize = True
        Me.swfcbCaseSensitiv.Location = New System.Drawing.Point(25, 65)
        Me.swfcbCaseSensitiv.Name = "swfcbCaseSensitiv"
        Me.swfcbCaseSensitiv.Size = New System.Drawing.Size(117, 17)
        Me.swfcbCaseSensitiv.TabIndex = 128
        Me.swfcbCaseSensitiv.Text = "Respecter la casse"
        Me.swfcbCaseSensitiv.UseVisualStyleBackColor = True
        '
        'swfcbIDEPDMVar
        '
        Me.swfcbIDEPDMVar.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfcbIDEPDMVar.FormattingEnabled = True
        Me.swfcbIDEPDMVar.Location = New System.Drawing.Point(377, 4)
        Me.swfcbIDEPDMVar.Name = "swfcbIDEPDMVar"
        Me.swfcbIDEPDMVar.Size = New System.Drawing.Size(181, 21)
        Me.swfcbIDEPDMVar.TabIndex = 126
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
        Me.UserPanel1.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Impossible
        Me.UserPanel1.Controls.Add(Me.swfpbOptions)
        Me.UserPanel1.Controls.Add(Me.swfpCSVFormat)
        Me.UserPanel1.Controls.Add(Me.rbXML)
        Me.UserPanel1.Controls.Add(Me.rbCSV)
        Me.UserPanel1.Expand = True
        Me.UserPanel1.ExpandHight = 200
        Me.UserPanel1.ForeColor = System.Drawing.Color.Black
        Me.UserPanel1.Location = New System.Drawing.Point(6, 36)
        Me.UserPanel1.Name = "UserPanel1"
        Me.UserPanel1.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.Lottus
        Me.UserPanel1.ShowHighlight = False
        Me.UserPanel1.Size = New System.Drawing.Size(593, 105)
        Me.UserPanel1.StepLine = 5
        Me.UserPanel1.TabIndex = 128
        Me.UserPanel1.Text = "Format d'export"
        Me.UserPanel1.Title = "Format d'export"
        Me.UserPanel1.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel1.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swfpbOptions
        '
        Me.swfpbOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpbOptions.BackColor = System.Drawing.Color.Transparent
        Me.swfpbOptions.Image = CType(resources.GetObject("swfpbOptions.Image"), System.Drawing.Image)
        Me.swfpbOptions.Location = New System.Drawing.Point(570, 2)
        Me.swfpbOptions.Name = "swfpbOptions"
        Me.swfpbOptions.Size = New System.Drawing.Size(20, 20)
        Me.swfpbOptions.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.swfpbOptions.TabIndex = 149
        Me.swfpbOptions.TabStop = False
        Me.swfpbOptions.Tag = "ImportOptions1"
        '
        'swfpCSVFormat
        '
        Me.swfpCSVFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpCSVFormat.BackColor = System.Drawing.Color.Transparent
        Me.swfpCSVFormat.Controls.Add(Me.TableLayoutPanel2)
        Me.swfpCSVFormat.Location = New System.Drawing.Point(116, 68)
        Me.swfpCSVFormat.Name = "swfpCSVFormat"
        Me.swfpCSVFormat.Size = New System.Drawing.Size(469, 30)
        Me.swfpCSVFormat.TabIndex = 7
        '
        'swfcbEncodageCSV
        '
        Me.swfcbEncodageCSV.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfcbEncodageCSV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbEncodageCSV.FormattingEnabled = True
        Me.swfcbEncodageCSV.Location = New System.Drawing.Point(301, 3)
        Me.swfcbEncodageCSV.Name = "swfcbEncodageCSV"
        Me.swfcbEncodageCSV.Size = New System.Drawing.Size(154, 21)
        Me.swfcbEncodageCSV.TabIndex = 104
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(233, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Encodage :"
        '
        'swfcbSeparateur
        '
        Me.swfcbSeparateur.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfcbSeparateur.FormattingEnabled = True
        Me.swfcbSeparateur.Location = New System.Drawing.Point(74, 3)
        Me.swfcbSeparateur.Name = "swfcbSeparateur"
        Me.swfcbSeparateur.Size = New System.Drawing.Size(153, 21)
        Me.swfcbSeparateur.TabIndex = 103
        '
        'swflSeparateur
        '
        Me.swflSeparateur.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.swflSeparateur.AutoSize = True
        Me.swflSeparateur.Location = New System.Drawing.Point(3, 7)
        Me.swflSeparateur.Name = "swflSeparateur"
        Me.swflSeparateur.Size = New System.Drawing.Size(65, 13)
        Me.swflSeparateur.TabIndex = 3
        Me.swflSeparateur.Text = "Séparateur :"
        '
        'rbXML
        '
        Me.rbXML.AutoSize = True
        Me.rbXML.Location = New System.Drawing.Point(9, 38)
        Me.rbXML.Name = "rbXML"
        Me.rbXML.Size = New System.Drawing.Size(82, 17)
        Me.rbXML.TabIndex = 100
        Me.rbXML.TabStop = True
        Me.rbXML.Text = "Format XML"
        Me.rbXML.UseVisualStyleBackColor = True
        '
        'rbCSV
        '
        Me.rbCSV.AutoSize = True
        Me.rbCSV.Location = New System.Drawing.Point(9, 72)
        Me.rbCSV.Name = "rbCSV"
        Me.rbCSV.Size = New System.Drawing.Size(81, 17)
        Me.rbCSV.TabIndex = 101
        Me.rbCSV.TabStop = True
        Me.rbCSV.Text = "Format CSV"
        Me.rbCSV.UseVisualStyleBackColor = True
        '
        'ElementHost1
        '
        Me.ElementHost1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ElementHost1.Location = New System.Drawing.Point(0, 0)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(616, 61)
        Me.ElementHost1.TabIndex = 113
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.Title1
        '
        'upTypeAction
        '
        Me.upTypeAction.AlwaysRefresh = True
        Me.upTypeAction.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upTypeAction.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.upTypeAction.BackColorTitle = System.Drawing.Color.Empty
        Me.upTypeAction.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.upTypeAction.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.upTypeAction.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.upTypeAction.BorderWidht = 1
        Me.upTypeAction.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Impossible
        Me.upTypeAction.Controls.Add(Me.swfcbTypeMode)
        Me.upTypeAction.Expand = True
        Me.upTypeAction.ExpandHight = 25
        Me.upTypeAction.ForeColor = System.Drawing.Color.Black
        Me.upTypeAction.Location = New System.Drawing.Point(6, 5)
        Me.upTypeAction.Name = "upTypeAction"
        Me.upTypeAction.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.Lottus
        Me.upTypeAction.ShowHighlight = False
        Me.upTypeAction.Size = New System.Drawing.Size(593, 25)
        Me.upTypeAction.StepLine = 5
        Me.upTypeAction.TabIndex = 131
        Me.upTypeAction.Text = "Type de traitement"
        Me.upTypeAction.Title = "Type de traitement"
        Me.upTypeAction.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.upTypeAction.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swfcbTypeMode
        '
        Me.swfcbTypeMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbTypeMode.FormattingEnabled = True
        Me.swfcbTypeMode.Location = New System.Drawing.Point(212, 2)
        Me.swfcbTypeMode.Name = "swfcbTypeMode"
        Me.swfcbTypeMode.Size = New System.Drawing.Size(213, 21)
        Me.swfcbTypeMode.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.upTypeAction)
        Me.Panel1.Controls.Add(Me.UserPanel1)
        Me.Panel1.Controls.Add(Me.UserPanel2)
        Me.Panel1.Controls.Add(Me.swfgbReponse)
        Me.Panel1.Location = New System.Drawing.Point(3, 67)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(610, 530)
        Me.Panel1.TabIndex = 132
        Me.Panel1.Tag = "Auto"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.swfcbIdentifiantArt, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.swfcbIDEPDMVar, 3, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(22, 29)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(561, 29)
        Me.TableLayoutPanel1.TabIndex = 131
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 4
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.swfcbEncodageCSV, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.swflSeparateur, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label5, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.swfcbSeparateur, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(8, 2)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(458, 27)
        Me.TableLayoutPanel2.TabIndex = 150
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.swfcbPathSearch, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Panel2, 1, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(22, 85)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(559, 33)
        Me.TableLayoutPanel3.TabIndex = 132
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.swfbPathSearch)
        Me.Panel2.Controls.Add(Me.swftxtPathSearch)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(159, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(400, 33)
        Me.Panel2.TabIndex = 128
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.Label4, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.tbxExchangePath, 1, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(4, 28)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(586, 30)
        Me.TableLayoutPanel4.TabIndex = 133
        '
        'ucTaskImportOptions
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ElementHost1)
        Me.Name = "ucTaskImportOptions"
        Me.Size = New System.Drawing.Size(616, 600)
        Me.CmsListViewMenu.ResumeLayout(False)
        Me.swfgbReponse.ResumeLayout(False)
        Me.swfgbReponse.PerformLayout()
        Me.UserPanel2.ResumeLayout(False)
        Me.UserPanel2.PerformLayout()
        CType(Me.swfpbOptions1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UserPanel3.ResumeLayout(False)
        Me.UserPanel3.PerformLayout()
        Me.UserPanel1.ResumeLayout(False)
        Me.UserPanel1.PerformLayout()
        CType(Me.swfpbOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.swfpCSVFormat.ResumeLayout(False)
        Me.upTypeAction.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CmsListViewMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UcExportedVarMgrArticle As Talsaro.EPDM.Gateway.ucExportedVarMgr
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents swftxtXSLTImportArticle As System.Windows.Forms.TextBox
    Friend WithEvents swfgbReponse As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents UserPanel2 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents tbxExchangePath As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents UserPanel1 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents rbXML As System.Windows.Forms.RadioButton
    Friend WithEvents rbCSV As System.Windows.Forms.RadioButton
    Friend WithEvents swfpCSVFormat As System.Windows.Forms.Panel
    Friend WithEvents swfcbEncodageCSV As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents swfcbSeparateur As System.Windows.Forms.ComboBox
    Friend WithEvents swflSeparateur As System.Windows.Forms.Label
    Private WithEvents btnPrtModel As System.Windows.Forms.Button
    Friend WithEvents swfcbReponseApplyXsltArt As System.Windows.Forms.CheckBox
    Friend WithEvents UserPanel3 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfbPathSearch As System.Windows.Forms.Button
    Friend WithEvents swftxtPathSearch As System.Windows.Forms.TextBox
    Friend WithEvents swfcbPathSearch As System.Windows.Forms.CheckBox
    Friend WithEvents swfcbCaseSensitiv As System.Windows.Forms.CheckBox
    Friend WithEvents swfcbIDEPDMVar As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents swfcbIdentifiantArt As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents swfcbNoMoveError As System.Windows.Forms.CheckBox
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend Title1 As SYVERIO.Controls.RdWpfTitle.UserControlTitle
    Friend WithEvents swfpbOptions1 As System.Windows.Forms.PictureBox
    Friend WithEvents swfpbOptions As System.Windows.Forms.PictureBox
    Friend WithEvents upTypeAction As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfcbTypeMode As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
End Class
