<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTaskImport
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If Not (BackgroundWorker1 Is Nothing) AndAlso BackgroundWorker1.IsBusy Then
                BackgroundWorker1.CancelAsync()
                BackgroundWorker1 = Nothing
            End If
        Catch ex As Exception

        End Try

        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucTaskImport))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CmsListViewMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.swdnupWait = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.swftxtCheckFolder = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.swfcbUseMappingVariable = New System.Windows.Forms.CheckBox()
        Me.swfcbReponseApplyXsltBOM = New System.Windows.Forms.CheckBox()
        Me.swfcbReponseApplyXsltArt = New System.Windows.Forms.CheckBox()
        Me.swftxtXSLTImportBOM = New System.Windows.Forms.TextBox()
        Me.swfApplyAllConfig = New System.Windows.Forms.CheckBox()
        Me.swfrbSQL = New System.Windows.Forms.RadioButton()
        Me.swfrbAPI = New System.Windows.Forms.RadioButton()
        Me.swftxtVarErp = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.swfcbEPDMVar = New System.Windows.Forms.ComboBox()
        Me.swfbAddMapping = New System.Windows.Forms.Button()
        Me.swflvMapping = New System.Windows.Forms.ListView()
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.swftxtXSLTImportArticle = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.swfpReponseFile = New System.Windows.Forms.Panel()
        Me.swfcbReponseFile = New System.Windows.Forms.CheckBox()
        Me.swfgbReponse = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.swfcbIdentifiantArt = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.swfcbIDEPDMVar = New System.Windows.Forms.ComboBox()
        Me.swfpbOptions = New System.Windows.Forms.PictureBox()
        Me.ucfXMLImportFileNameBOM = New Talsaro.EPDM.Gateway.ucSelectFieldName()
        Me.ucfXMLImportFileNameArticle = New Talsaro.EPDM.Gateway.ucSelectFieldName()
        Me.swfgbVariable = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.UserPanel3 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.UserPanel2 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.Title1 = New SYVERIO.Controls.RdWpfTitle.UserControlTitle()
        Me.swfrbReplaceAPI = New System.Windows.Forms.CheckBox()
        Me.CmsListViewMenu.SuspendLayout
        Me.Panel1.SuspendLayout
        Me.swfpReponseFile.SuspendLayout
        Me.swfgbReponse.SuspendLayout
        Me.TableLayoutPanel1.SuspendLayout
        CType(Me.swfpbOptions,System.ComponentModel.ISupportInitialize).BeginInit
        Me.swfgbVariable.SuspendLayout
        Me.UserPanel3.SuspendLayout
        Me.UserPanel2.SuspendLayout
        Me.SuspendLayout
        '
        'CmsListViewMenu
        '
        Me.CmsListViewMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiRemove})
        Me.CmsListViewMenu.Name = "CmsListViewMenu"
        Me.CmsListViewMenu.Size = New System.Drawing.Size(130, 26)
        '
        'tsmiRemove
        '
        Me.tsmiRemove.Image = CType(resources.GetObject("tsmiRemove.Image"),System.Drawing.Image)
        Me.tsmiRemove.Name = "tsmiRemove"
        Me.tsmiRemove.Size = New System.Drawing.Size(129, 22)
        Me.tsmiRemove.Text = "Supprimer"
        '
        'swdnupWait
        '
        Me.swdnupWait.Location = New System.Drawing.Point(100, 37)
        Me.swdnupWait.Name = "swdnupWait"
        Me.swdnupWait.Size = New System.Drawing.Size(63, 20)
        Me.swdnupWait.TabIndex = 100
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(9, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(160, 13)
        Me.Label3.TabIndex = 111
        Me.Label3.Text = "Nom de fichier XML des Articles:"
        '
        'Label9
        '
        Me.Label9.AutoSize = true
        Me.Label9.Location = New System.Drawing.Point(9, 133)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(150, 13)
        Me.Label9.TabIndex = 111
        Me.Label9.Text = "Nom de fichier XML des BOM:"
        '
        'swftxtCheckFolder
        '
        Me.swftxtCheckFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.swftxtCheckFolder.Location = New System.Drawing.Point(206, 70)
        Me.swftxtCheckFolder.Name = "swftxtCheckFolder"
        Me.swftxtCheckFolder.Size = New System.Drawing.Size(378, 20)
        Me.swftxtCheckFolder.TabIndex = 101
        '
        'Label8
        '
        Me.Label8.AutoSize = true
        Me.Label8.Location = New System.Drawing.Point(9, 73)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(176, 13)
        Me.Label8.TabIndex = 107
        Me.Label8.Text = "Emplacement du fichier de réponse:"
        '
        'swfcbUseMappingVariable
        '
        Me.swfcbUseMappingVariable.AutoSize = true
        Me.swfcbUseMappingVariable.BackColor = System.Drawing.Color.Transparent
        Me.swfcbUseMappingVariable.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Underline)
        Me.swfcbUseMappingVariable.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80,Byte),Integer), CType(CType(76,Byte),Integer), CType(CType(74,Byte),Integer))
        Me.swfcbUseMappingVariable.Location = New System.Drawing.Point(41, 251)
        Me.swfcbUseMappingVariable.Name = "swfcbUseMappingVariable"
        Me.swfcbUseMappingVariable.Size = New System.Drawing.Size(230, 24)
        Me.swfcbUseMappingVariable.TabIndex = 108
        Me.swfcbUseMappingVariable.Text = "Correspondance de variable:"
        Me.swfcbUseMappingVariable.UseVisualStyleBackColor = false
        '
        'swfcbReponseApplyXsltBOM
        '
        Me.swfcbReponseApplyXsltBOM.AutoSize = true
        Me.swfcbReponseApplyXsltBOM.Location = New System.Drawing.Point(12, 192)
        Me.swfcbReponseApplyXsltBOM.Name = "swfcbReponseApplyXsltBOM"
        Me.swfcbReponseApplyXsltBOM.Size = New System.Drawing.Size(242, 17)
        Me.swfcbReponseApplyXsltBOM.TabIndex = 106
        Me.swfcbReponseApplyXsltBOM.Text = "Appliquer un fichier XSLT pour le fichier BOM:"
        Me.swfcbReponseApplyXsltBOM.UseVisualStyleBackColor = true
        '
        'swfcbReponseApplyXsltArt
        '
        Me.swfcbReponseApplyXsltArt.AutoSize = true
        Me.swfcbReponseApplyXsltArt.Location = New System.Drawing.Point(12, 164)
        Me.swfcbReponseApplyXsltArt.Name = "swfcbReponseApplyXsltArt"
        Me.swfcbReponseApplyXsltArt.Size = New System.Drawing.Size(247, 17)
        Me.swfcbReponseApplyXsltArt.TabIndex = 104
        Me.swfcbReponseApplyXsltArt.Text = "Appliquer un fichier XSLT pour le fichier Article:"
        Me.swfcbReponseApplyXsltArt.UseVisualStyleBackColor = true
        '
        'swftxtXSLTImportBOM
        '
        Me.swftxtXSLTImportBOM.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.swftxtXSLTImportBOM.Location = New System.Drawing.Point(273, 190)
        Me.swftxtXSLTImportBOM.Name = "swftxtXSLTImportBOM"
        Me.swftxtXSLTImportBOM.Size = New System.Drawing.Size(309, 20)
        Me.swftxtXSLTImportBOM.TabIndex = 107
        '
        'swfApplyAllConfig
        '
        Me.swfApplyAllConfig.AutoSize = true
        Me.swfApplyAllConfig.Location = New System.Drawing.Point(25, 199)
        Me.swfApplyAllConfig.Name = "swfApplyAllConfig"
        Me.swfApplyAllConfig.Size = New System.Drawing.Size(196, 17)
        Me.swfApplyAllConfig.TabIndex = 112
        Me.swfApplyAllConfig.Text = "Appliquer à toutes les configurations"
        Me.swfApplyAllConfig.UseVisualStyleBackColor = true
        '
        'swfrbSQL
        '
        Me.swfrbSQL.AutoSize = true
        Me.swfrbSQL.Location = New System.Drawing.Point(50, 73)
        Me.swfrbSQL.Name = "swfrbSQL"
        Me.swfrbSQL.Size = New System.Drawing.Size(240, 17)
        Me.swfrbSQL.TabIndex = 114
        Me.swfrbSQL.TabStop = true
        Me.swfrbSQL.Text = "Modification sans prise de version (base SQL)"
        Me.swfrbSQL.UseVisualStyleBackColor = true
        '
        'swfrbAPI
        '
        Me.swfrbAPI.AutoSize = true
        Me.swfrbAPI.Location = New System.Drawing.Point(50, 28)
        Me.swfrbAPI.Name = "swfrbAPI"
        Me.swfrbAPI.Size = New System.Drawing.Size(186, 17)
        Me.swfrbAPI.TabIndex = 113
        Me.swfrbAPI.TabStop = true
        Me.swfrbAPI.Text = "Modification avec prise de version"
        Me.swfrbAPI.UseVisualStyleBackColor = true
        '
        'swftxtVarErp
        '
        Me.swftxtVarErp.Location = New System.Drawing.Point(33, 49)
        Me.swftxtVarErp.Name = "swftxtVarErp"
        Me.swftxtVarErp.Size = New System.Drawing.Size(197, 20)
        Me.swftxtVarErp.TabIndex = 109
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Location = New System.Drawing.Point(30, 30)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 13)
        Me.Label5.TabIndex = 104
        Me.Label5.Text = "Variable ERP :"
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(30, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 13)
        Me.Label4.TabIndex = 96
        Me.Label4.Text = "Variable EPDM:"
        '
        'swfcbEPDMVar
        '
        Me.swfcbEPDMVar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbEPDMVar.FormattingEnabled = true
        Me.swfcbEPDMVar.Items.AddRange(New Object() {"Article", "Nomenclature"})
        Me.swfcbEPDMVar.Location = New System.Drawing.Point(27, 96)
        Me.swfcbEPDMVar.Name = "swfcbEPDMVar"
        Me.swfcbEPDMVar.Size = New System.Drawing.Size(203, 21)
        Me.swfcbEPDMVar.TabIndex = 110
        '
        'swfbAddMapping
        '
        Me.swfbAddMapping.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.swfbAddMapping.Location = New System.Drawing.Point(138, 127)
        Me.swfbAddMapping.Name = "swfbAddMapping"
        Me.swfbAddMapping.Size = New System.Drawing.Size(92, 26)
        Me.swfbAddMapping.TabIndex = 93
        Me.swfbAddMapping.Text = "Ajouter"
        Me.swfbAddMapping.UseVisualStyleBackColor = true
        '
        'swflvMapping
        '
        Me.swflvMapping.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.swflvMapping.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.ColumnHeader4})
        Me.swflvMapping.ContextMenuStrip = Me.CmsListViewMenu
        Me.swflvMapping.FullRowSelect = true
        Me.swflvMapping.HideSelection = false
        Me.swflvMapping.Location = New System.Drawing.Point(25, 33)
        Me.swflvMapping.Name = "swflvMapping"
        Me.swflvMapping.Size = New System.Drawing.Size(299, 160)
        Me.swflvMapping.SmallImageList = Me.ImageList
        Me.swflvMapping.TabIndex = 111
        Me.swflvMapping.UseCompatibleStateImageBehavior = false
        Me.swflvMapping.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Variable ERP"
        Me.ColumnHeader5.Width = 136
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Variable EPDM"
        Me.ColumnHeader4.Width = 150
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "Var.png")
        '
        'swftxtXSLTImportArticle
        '
        Me.swftxtXSLTImportArticle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.swftxtXSLTImportArticle.Location = New System.Drawing.Point(273, 161)
        Me.swftxtXSLTImportArticle.Name = "swftxtXSLTImportArticle"
        Me.swftxtXSLTImportArticle.Size = New System.Drawing.Size(309, 20)
        Me.swftxtXSLTImportArticle.TabIndex = 105
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Location = New System.Drawing.Point(166, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 13)
        Me.Label6.TabIndex = 68
        Me.Label6.Text = "secondes"
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.Location = New System.Drawing.Point(9, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(83, 13)
        Me.Label7.TabIndex = 68
        Me.Label7.Text = "Délais d'attente:"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.swfpReponseFile)
        Me.Panel1.Location = New System.Drawing.Point(9, 67)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(595, 575)
        Me.Panel1.TabIndex = 100
        '
        'swfpReponseFile
        '
        Me.swfpReponseFile.Controls.Add(Me.swfcbReponseFile)
        Me.swfpReponseFile.Controls.Add(Me.swfgbReponse)
        Me.swfpReponseFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.swfpReponseFile.Location = New System.Drawing.Point(0, 0)
        Me.swfpReponseFile.Name = "swfpReponseFile"
        Me.swfpReponseFile.Size = New System.Drawing.Size(595, 575)
        Me.swfpReponseFile.TabIndex = 100
        '
        'swfcbReponseFile
        '
        Me.swfcbReponseFile.AutoSize = true
        Me.swfcbReponseFile.BackgroundImage = CType(resources.GetObject("swfcbReponseFile.BackgroundImage"),System.Drawing.Image)
        Me.swfcbReponseFile.Font = New System.Drawing.Font("MS Reference Sans Serif", 11!, System.Drawing.FontStyle.Bold)
        Me.swfcbReponseFile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100,Byte),Integer), CType(CType(95,Byte),Integer), CType(CType(90,Byte),Integer))
        Me.swfcbReponseFile.Location = New System.Drawing.Point(5, 0)
        Me.swfcbReponseFile.Name = "swfcbReponseFile"
        Me.swfcbReponseFile.Padding = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.swfcbReponseFile.Size = New System.Drawing.Size(287, 25)
        Me.swfcbReponseFile.TabIndex = 99
        Me.swfcbReponseFile.Text = "Attendre un fichier de réponse"
        Me.swfcbReponseFile.UseVisualStyleBackColor = true
        '
        'swfgbReponse
        '
        Me.swfgbReponse.AlwaysRefresh = true
        Me.swfgbReponse.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.swfgbReponse.BackColor = System.Drawing.Color.FromArgb(CType(CType(252,Byte),Integer), CType(CType(252,Byte),Integer), CType(CType(252,Byte),Integer))
        Me.swfgbReponse.BackColorTitle = System.Drawing.Color.Empty
        Me.swfgbReponse.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.swfgbReponse.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220,Byte),Integer), CType(CType(220,Byte),Integer), CType(CType(220,Byte),Integer))
        Me.swfgbReponse.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100,Byte),Integer), CType(CType(95,Byte),Integer), CType(CType(90,Byte),Integer))
        Me.swfgbReponse.BorderWidht = 1
        Me.swfgbReponse.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Office
        Me.swfgbReponse.Controls.Add(Me.TableLayoutPanel1)
        Me.swfgbReponse.Controls.Add(Me.swfpbOptions)
        Me.swfgbReponse.Controls.Add(Me.ucfXMLImportFileNameBOM)
        Me.swfgbReponse.Controls.Add(Me.ucfXMLImportFileNameArticle)
        Me.swfgbReponse.Controls.Add(Me.swfcbUseMappingVariable)
        Me.swfgbReponse.Controls.Add(Me.Label7)
        Me.swfgbReponse.Controls.Add(Me.Label6)
        Me.swfgbReponse.Controls.Add(Me.swdnupWait)
        Me.swfgbReponse.Controls.Add(Me.swftxtXSLTImportArticle)
        Me.swfgbReponse.Controls.Add(Me.Label3)
        Me.swfgbReponse.Controls.Add(Me.swftxtXSLTImportBOM)
        Me.swfgbReponse.Controls.Add(Me.Label9)
        Me.swfgbReponse.Controls.Add(Me.swfcbReponseApplyXsltArt)
        Me.swfgbReponse.Controls.Add(Me.swftxtCheckFolder)
        Me.swfgbReponse.Controls.Add(Me.swfcbReponseApplyXsltBOM)
        Me.swfgbReponse.Controls.Add(Me.Label8)
        Me.swfgbReponse.Controls.Add(Me.swfgbVariable)
        Me.swfgbReponse.Expand = true
        Me.swfgbReponse.ExpandHight = 200
        Me.swfgbReponse.ForeColor = System.Drawing.Color.Black
        Me.swfgbReponse.Location = New System.Drawing.Point(0, 0)
        Me.swfgbReponse.Name = "swfgbReponse"
        Me.swfgbReponse.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.Lettres
        Me.swfgbReponse.ShowHighlight = false
        Me.swfgbReponse.Size = New System.Drawing.Size(595, 572)
        Me.swfgbReponse.StepLine = 15
        Me.swfgbReponse.TabIndex = 0
        Me.swfgbReponse.Text = "Title"
        Me.swfgbReponse.Title = "Title"
        Me.swfgbReponse.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60,Byte),Integer), CType(CType(120,Byte),Integer), CType(CType(160,Byte),Integer))
        Me.swfgbReponse.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11!, System.Drawing.FontStyle.Bold)
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.swfcbIdentifiantArt, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.swfcbIDEPDMVar, 3, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(7, 216)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(585, 29)
        Me.TableLayoutPanel1.TabIndex = 143
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 123
        Me.Label1.Text = "Identifiant :"
        '
        'swfcbIdentifiantArt
        '
        Me.swfcbIdentifiantArt.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.swfcbIdentifiantArt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbIdentifiantArt.FormattingEnabled = true
        Me.swfcbIdentifiantArt.Location = New System.Drawing.Point(68, 4)
        Me.swfcbIdentifiantArt.Name = "swfcbIdentifiantArt"
        Me.swfcbIdentifiantArt.Size = New System.Drawing.Size(213, 21)
        Me.swfcbIdentifiantArt.TabIndex = 124
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(287, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 125
        Me.Label2.Text = "Variable PDM:"
        '
        'swfcbIDEPDMVar
        '
        Me.swfcbIDEPDMVar.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.swfcbIDEPDMVar.FormattingEnabled = true
        Me.swfcbIDEPDMVar.Location = New System.Drawing.Point(368, 4)
        Me.swfcbIDEPDMVar.Name = "swfcbIDEPDMVar"
        Me.swfcbIDEPDMVar.Size = New System.Drawing.Size(214, 21)
        Me.swfcbIDEPDMVar.TabIndex = 126
        '
        'swfpbOptions
        '
        Me.swfpbOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.swfpbOptions.BackColor = System.Drawing.Color.Transparent
        Me.swfpbOptions.Image = CType(resources.GetObject("swfpbOptions.Image"),System.Drawing.Image)
        Me.swfpbOptions.Location = New System.Drawing.Point(570, 2)
        Me.swfpbOptions.Name = "swfpbOptions"
        Me.swfpbOptions.Size = New System.Drawing.Size(20, 20)
        Me.swfpbOptions.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.swfpbOptions.TabIndex = 142
        Me.swfpbOptions.TabStop = false
        Me.swfpbOptions.Tag = "ExportImport"
        '
        'ucfXMLImportFileNameBOM
        '
        Me.ucfXMLImportFileNameBOM.Location = New System.Drawing.Point(206, 127)
        Me.ucfXMLImportFileNameBOM.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.ucfXMLImportFileNameBOM.MinimumSize = New System.Drawing.Size(0, 28)
        Me.ucfXMLImportFileNameBOM.Name = "ucfXMLImportFileNameBOM"
        Me.ucfXMLImportFileNameBOM.ShowAddNewFileExtension = false
        Me.ucfXMLImportFileNameBOM.Size = New System.Drawing.Size(379, 28)
        Me.ucfXMLImportFileNameBOM.TabIndex = 103
        Me.ucfXMLImportFileNameBOM.TextValue = ""
        '
        'ucfXMLImportFileNameArticle
        '
        Me.ucfXMLImportFileNameArticle.Location = New System.Drawing.Point(206, 96)
        Me.ucfXMLImportFileNameArticle.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.ucfXMLImportFileNameArticle.MinimumSize = New System.Drawing.Size(0, 28)
        Me.ucfXMLImportFileNameArticle.Name = "ucfXMLImportFileNameArticle"
        Me.ucfXMLImportFileNameArticle.ShowAddNewFileExtension = false
        Me.ucfXMLImportFileNameArticle.Size = New System.Drawing.Size(379, 28)
        Me.ucfXMLImportFileNameArticle.TabIndex = 102
        Me.ucfXMLImportFileNameArticle.TextValue = ""
        '
        'swfgbVariable
        '
        Me.swfgbVariable.AlwaysRefresh = true
        Me.swfgbVariable.BackColor = System.Drawing.Color.FromArgb(CType(CType(252,Byte),Integer), CType(CType(252,Byte),Integer), CType(CType(252,Byte),Integer))
        Me.swfgbVariable.BackColorTitle = System.Drawing.Color.Empty
        Me.swfgbVariable.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.swfgbVariable.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220,Byte),Integer), CType(CType(220,Byte),Integer), CType(CType(220,Byte),Integer))
        Me.swfgbVariable.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100,Byte),Integer), CType(CType(95,Byte),Integer), CType(CType(90,Byte),Integer))
        Me.swfgbVariable.BorderWidht = 1
        Me.swfgbVariable.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Office
        Me.swfgbVariable.Controls.Add(Me.swfApplyAllConfig)
        Me.swfgbVariable.Controls.Add(Me.UserPanel3)
        Me.swfgbVariable.Controls.Add(Me.UserPanel2)
        Me.swfgbVariable.Controls.Add(Me.swflvMapping)
        Me.swfgbVariable.Expand = true
        Me.swfgbVariable.ExpandHight = 200
        Me.swfgbVariable.ForeColor = System.Drawing.Color.Black
        Me.swfgbVariable.Location = New System.Drawing.Point(7, 248)
        Me.swfgbVariable.Name = "swfgbVariable"
        Me.swfgbVariable.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.LettresBas
        Me.swfgbVariable.ShowHighlight = false
        Me.swfgbVariable.Size = New System.Drawing.Size(583, 321)
        Me.swfgbVariable.StepLine = 15
        Me.swfgbVariable.TabIndex = 0
        Me.swfgbVariable.Title = ""
        Me.swfgbVariable.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60,Byte),Integer), CType(CType(120,Byte),Integer), CType(CType(160,Byte),Integer))
        Me.swfgbVariable.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11!, System.Drawing.FontStyle.Bold)
        '
        'UserPanel3
        '
        Me.UserPanel3.AlwaysRefresh = true
        Me.UserPanel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.UserPanel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(252,Byte),Integer), CType(CType(252,Byte),Integer), CType(CType(252,Byte),Integer))
        Me.UserPanel3.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel3.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.UserPanel3.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220,Byte),Integer), CType(CType(220,Byte),Integer), CType(CType(220,Byte),Integer))
        Me.UserPanel3.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100,Byte),Integer), CType(CType(95,Byte),Integer), CType(CType(90,Byte),Integer))
        Me.UserPanel3.BorderWidht = 1
        Me.UserPanel3.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Office
        Me.UserPanel3.Controls.Add(Me.swfrbReplaceAPI)
        Me.UserPanel3.Controls.Add(Me.swfrbSQL)
        Me.UserPanel3.Controls.Add(Me.swfrbAPI)
        Me.UserPanel3.Expand = true
        Me.UserPanel3.ExpandHight = 200
        Me.UserPanel3.ForeColor = System.Drawing.Color.Black
        Me.UserPanel3.Location = New System.Drawing.Point(25, 224)
        Me.UserPanel3.Name = "UserPanel3"
        Me.UserPanel3.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.LettresDroite
        Me.UserPanel3.ShowHighlight = false
        Me.UserPanel3.Size = New System.Drawing.Size(553, 94)
        Me.UserPanel3.StepLine = 15
        Me.UserPanel3.TabIndex = 0
        Me.UserPanel3.Text = "Type de modification"
        Me.UserPanel3.Title = "Type de modification"
        Me.UserPanel3.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60,Byte),Integer), CType(CType(120,Byte),Integer), CType(CType(160,Byte),Integer))
        Me.UserPanel3.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11!)
        '
        'UserPanel2
        '
        Me.UserPanel2.AlwaysRefresh = true
        Me.UserPanel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252,Byte),Integer), CType(CType(252,Byte),Integer), CType(CType(252,Byte),Integer))
        Me.UserPanel2.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel2.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer))
        Me.UserPanel2.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220,Byte),Integer), CType(CType(220,Byte),Integer), CType(CType(220,Byte),Integer))
        Me.UserPanel2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100,Byte),Integer), CType(CType(95,Byte),Integer), CType(CType(90,Byte),Integer))
        Me.UserPanel2.BorderWidht = 1
        Me.UserPanel2.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Office
        Me.UserPanel2.Controls.Add(Me.swftxtVarErp)
        Me.UserPanel2.Controls.Add(Me.Label5)
        Me.UserPanel2.Controls.Add(Me.swfbAddMapping)
        Me.UserPanel2.Controls.Add(Me.Label4)
        Me.UserPanel2.Controls.Add(Me.swfcbEPDMVar)
        Me.UserPanel2.Expand = true
        Me.UserPanel2.ExpandHight = 200
        Me.UserPanel2.ForeColor = System.Drawing.Color.Black
        Me.UserPanel2.Location = New System.Drawing.Point(337, 34)
        Me.UserPanel2.Name = "UserPanel2"
        Me.UserPanel2.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.LettresDroite
        Me.UserPanel2.ShowHighlight = false
        Me.UserPanel2.Size = New System.Drawing.Size(241, 156)
        Me.UserPanel2.StepLine = 15
        Me.UserPanel2.TabIndex = 0
        Me.UserPanel2.Text = "Ajouter une Correspondance"
        Me.UserPanel2.Title = "Ajouter une Correspondance"
        Me.UserPanel2.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60,Byte),Integer), CType(CType(120,Byte),Integer), CType(CType(160,Byte),Integer))
        Me.UserPanel2.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11!)
        '
        'ElementHost1
        '
        Me.ElementHost1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ElementHost1.Location = New System.Drawing.Point(0, 0)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(616, 61)
        Me.ElementHost1.TabIndex = 131
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.Title1
        '
        'swfrbReplaceAPI
        '
        Me.swfrbReplaceAPI.AutoSize = true
        Me.swfrbReplaceAPI.Location = New System.Drawing.Point(71, 50)
        Me.swfrbReplaceAPI.Name = "swfrbReplaceAPI"
        Me.swfrbReplaceAPI.Size = New System.Drawing.Size(125, 17)
        Me.swfrbReplaceAPI.TabIndex = 131
        Me.swfrbReplaceAPI.Text = "Remplacer la version"
        Me.swfrbReplaceAPI.UseVisualStyleBackColor = true
        '
        'ucTaskImport
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.ElementHost1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ucTaskImport"
        Me.Size = New System.Drawing.Size(616, 645)
        Me.CmsListViewMenu.ResumeLayout(false)
        Me.Panel1.ResumeLayout(false)
        Me.swfpReponseFile.ResumeLayout(false)
        Me.swfpReponseFile.PerformLayout
        Me.swfgbReponse.ResumeLayout(false)
        Me.swfgbReponse.PerformLayout
        Me.TableLayoutPanel1.ResumeLayout(false)
        Me.TableLayoutPanel1.PerformLayout
        CType(Me.swfpbOptions,System.ComponentModel.ISupportInitialize).EndInit
        Me.swfgbVariable.ResumeLayout(false)
        Me.swfgbVariable.PerformLayout
        Me.UserPanel3.ResumeLayout(false)
        Me.UserPanel3.PerformLayout
        Me.UserPanel2.ResumeLayout(false)
        Me.UserPanel2.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CmsListViewMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UcExportedVarMgrArticle As Talsaro.EPDM.Gateway.ucExportedVarMgr
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents swfcbReponseFile As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents swfcbReponseApplyXsltArt As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents swfcbEPDMVar As System.Windows.Forms.ComboBox
    Friend WithEvents swflvMapping As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents swfbAddMapping As System.Windows.Forms.Button
    Friend WithEvents swftxtVarErp As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents swftxtCheckFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents swfcbUseMappingVariable As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents swftxtXSLTImportArticle As System.Windows.Forms.TextBox
    Friend WithEvents swdnupWait As System.Windows.Forms.TextBox
    Friend WithEvents swfpReponseFile As System.Windows.Forms.Panel
    Friend WithEvents swfrbSQL As System.Windows.Forms.RadioButton
    Friend WithEvents swfrbAPI As System.Windows.Forms.RadioButton
    Friend WithEvents swfApplyAllConfig As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents swfcbReponseApplyXsltBOM As System.Windows.Forms.CheckBox
    Friend WithEvents swftxtXSLTImportBOM As System.Windows.Forms.TextBox
    Friend WithEvents swfgbReponse As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfgbVariable As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents UserPanel3 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents UserPanel2 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents ucfXMLImportFileNameBOM As Talsaro.EPDM.Gateway.ucSelectFieldName
    Friend WithEvents ucfXMLImportFileNameArticle As Talsaro.EPDM.Gateway.ucSelectFieldName
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend Title1 As SYVERIO.Controls.RdWpfTitle.UserControlTitle
    Friend WithEvents swfpbOptions As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents swfcbIdentifiantArt As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents swfcbIDEPDMVar As System.Windows.Forms.ComboBox
    Friend WithEvents swfrbReplaceAPI As System.Windows.Forms.CheckBox
End Class
