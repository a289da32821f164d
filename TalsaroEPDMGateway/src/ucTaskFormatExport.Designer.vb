<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTaskFormatExport
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        Catch ex As Exception
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucTaskFormatExport))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.UserPanel1 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfpbOptions = New System.Windows.Forms.PictureBox()
        Me.swfpCSVFormat = New System.Windows.Forms.Panel()
        Me.swfcbEncodageCSV = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.swfcbSeparateur = New System.Windows.Forms.ComboBox()
        Me.swflSeparateur = New System.Windows.Forms.Label()
        Me.swfcbTypeCsv = New System.Windows.Forms.ComboBox()
        Me.rbXML = New System.Windows.Forms.RadioButton()
        Me.rbCSV = New System.Windows.Forms.RadioButton()
        Me.swfcbTypeXML = New System.Windows.Forms.ComboBox()
        Me.upNamePathFile = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.bSettingsExtension = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.cbxStartExe = New System.Windows.Forms.CheckBox()
        Me.bSettingsExe = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.swfpbOptions1 = New System.Windows.Forms.PictureBox()
        Me.upUserePDM = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swftxtePDMPassword = New System.Windows.Forms.TextBox()
        Me.swfePDMUser = New System.Windows.Forms.TextBox()
        Me.swfePDMPassword = New System.Windows.Forms.Label()
        Me.swflePDMUser = New System.Windows.Forms.Label()
        Me.swfupNbMax = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ucfBomFileName = New Talsaro.EPDM.Gateway.ucSelectFieldName()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ucfArticleFileName = New Talsaro.EPDM.Gateway.ucSelectFieldName()
        Me.swflNameFolder = New System.Windows.Forms.Label()
        Me.tbxExchangePath = New System.Windows.Forms.TextBox()
        Me.upOptionsMigration = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfcbExportInProgress = New System.Windows.Forms.CheckBox()
        Me.swfExportOnlyLastVersion = New System.Windows.Forms.CheckBox()
        Me.swfcbRevisedVersion = New System.Windows.Forms.CheckBox()
        Me.ucfFolderFileName = New Talsaro.EPDM.Gateway.ucSelectFieldName()
        Me.swflPathFile = New System.Windows.Forms.Label()
        Me.UserPanel3 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.cbxMultiFile = New System.Windows.Forms.CheckBox()
        Me.swfupVersionBOM = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfcbMultiplyQuantity = New System.Windows.Forms.CheckBox()
        Me.swfrbLastVersion = New System.Windows.Forms.RadioButton()
        Me.swfrbAsBuild = New System.Windows.Forms.RadioButton()
        Me.swfpbOptions2 = New System.Windows.Forms.PictureBox()
        Me.swfcbAddToExisting = New System.Windows.Forms.CheckBox()
        Me.cbxExportHeadLigne = New System.Windows.Forms.CheckBox()
        Me.swfgbBomLevel = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfrbMultiNiveau = New System.Windows.Forms.RadioButton()
        Me.swfrbMonoNiveau = New System.Windows.Forms.RadioButton()
        Me.swfrbPartOnly = New System.Windows.Forms.RadioButton()
        Me.swfpBrutClipper = New System.Windows.Forms.TableLayoutPanel()
        Me.swfcbAddBrutClipper = New System.Windows.Forms.CheckBox()
        Me.swfClipperPoids = New System.Windows.Forms.Label()
        Me.swfvVarPoidsClipper = New System.Windows.Forms.ComboBox()
        Me.swptlpClipperFab = New System.Windows.Forms.TableLayoutPanel()
        Me.swfcbEqual = New System.Windows.Forms.ComboBox()
        Me.swftxtFabriquerVariable = New System.Windows.Forms.ComboBox()
        Me.swftxtFabriquerValue = New System.Windows.Forms.TextBox()
        Me.lClipperFab = New System.Windows.Forms.CheckBox()
        Me.swflpRang = New System.Windows.Forms.TableLayoutPanel()
        Me.swftxtRangVariable = New System.Windows.Forms.ComboBox()
        Me.swfcbForceRang = New System.Windows.Forms.CheckBox()
        Me.ucExportLink = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.swfcbExportLink = New System.Windows.Forms.CheckBox()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.Title1 = New SYVERIO.Controls.RdWpfTitle.UserControlTitle()
        Me.UserPanel1.SuspendLayout()
        CType(Me.swfpbOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.swfpCSVFormat.SuspendLayout()
        Me.upNamePathFile.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.swfpbOptions1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.upUserePDM.SuspendLayout()
        CType(Me.swfupNbMax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.upOptionsMigration.SuspendLayout()
        Me.UserPanel3.SuspendLayout()
        Me.swfupVersionBOM.SuspendLayout()
        CType(Me.swfpbOptions2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.swfgbBomLevel.SuspendLayout()
        Me.swfpBrutClipper.SuspendLayout()
        Me.swptlpClipperFab.SuspendLayout()
        Me.swflpRang.SuspendLayout()
        Me.ucExportLink.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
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
        Me.UserPanel1.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Solid
        Me.UserPanel1.Controls.Add(Me.swfpbOptions)
        Me.UserPanel1.Controls.Add(Me.swfpCSVFormat)
        Me.UserPanel1.Controls.Add(Me.rbXML)
        Me.UserPanel1.Controls.Add(Me.rbCSV)
        Me.UserPanel1.Controls.Add(Me.swfcbTypeXML)
        Me.UserPanel1.Expand = True
        Me.UserPanel1.ExpandHight = 200
        Me.UserPanel1.ForeColor = System.Drawing.Color.Black
        Me.UserPanel1.Location = New System.Drawing.Point(9, 67)
        Me.UserPanel1.Name = "UserPanel1"
        Me.UserPanel1.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.None
        Me.UserPanel1.ShowHighlight = False
        Me.UserPanel1.Size = New System.Drawing.Size(595, 105)
        Me.UserPanel1.StepLine = 15
        Me.UserPanel1.TabIndex = 126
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
        Me.swfpbOptions.Location = New System.Drawing.Point(566, 3)
        Me.swfpbOptions.Name = "swfpbOptions"
        Me.swfpbOptions.Size = New System.Drawing.Size(20, 20)
        Me.swfpbOptions.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.swfpbOptions.TabIndex = 140
        Me.swfpbOptions.TabStop = False
        Me.swfpbOptions.Tag = "Format1"
        '
        'swfpCSVFormat
        '
        Me.swfpCSVFormat.BackColor = System.Drawing.Color.Transparent
        Me.swfpCSVFormat.Controls.Add(Me.swfcbEncodageCSV)
        Me.swfpCSVFormat.Controls.Add(Me.Label4)
        Me.swfpCSVFormat.Controls.Add(Me.swfcbSeparateur)
        Me.swfpCSVFormat.Controls.Add(Me.swflSeparateur)
        Me.swfpCSVFormat.Controls.Add(Me.swfcbTypeCsv)
        Me.swfpCSVFormat.Location = New System.Drawing.Point(93, 68)
        Me.swfpCSVFormat.Name = "swfpCSVFormat"
        Me.swfpCSVFormat.Size = New System.Drawing.Size(492, 30)
        Me.swfpCSVFormat.TabIndex = 7
        '
        'swfcbEncodageCSV
        '
        Me.swfcbEncodageCSV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbEncodageCSV.FormattingEnabled = True
        Me.swfcbEncodageCSV.Location = New System.Drawing.Point(381, 4)
        Me.swfcbEncodageCSV.Name = "swfcbEncodageCSV"
        Me.swfcbEncodageCSV.Size = New System.Drawing.Size(95, 21)
        Me.swfcbEncodageCSV.TabIndex = 104
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(313, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Encodage :"
        '
        'swfcbSeparateur
        '
        Me.swfcbSeparateur.FormattingEnabled = True
        Me.swfcbSeparateur.Location = New System.Drawing.Point(220, 4)
        Me.swfcbSeparateur.Name = "swfcbSeparateur"
        Me.swfcbSeparateur.Size = New System.Drawing.Size(81, 21)
        Me.swfcbSeparateur.TabIndex = 103
        '
        'swflSeparateur
        '
        Me.swflSeparateur.AutoSize = True
        Me.swflSeparateur.Location = New System.Drawing.Point(149, 8)
        Me.swflSeparateur.Name = "swflSeparateur"
        Me.swflSeparateur.Size = New System.Drawing.Size(65, 13)
        Me.swflSeparateur.TabIndex = 3
        Me.swflSeparateur.Text = "Séparateur :"
        '
        'swfcbTypeCsv
        '
        Me.swfcbTypeCsv.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbTypeCsv.FormattingEnabled = True
        Me.swfcbTypeCsv.Location = New System.Drawing.Point(17, 3)
        Me.swfcbTypeCsv.Name = "swfcbTypeCsv"
        Me.swfcbTypeCsv.Size = New System.Drawing.Size(122, 21)
        Me.swfcbTypeCsv.TabIndex = 102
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
        'swfcbTypeXML
        '
        Me.swfcbTypeXML.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbTypeXML.FormattingEnabled = True
        Me.swfcbTypeXML.Location = New System.Drawing.Point(110, 37)
        Me.swfcbTypeXML.Name = "swfcbTypeXML"
        Me.swfcbTypeXML.Size = New System.Drawing.Size(122, 21)
        Me.swfcbTypeXML.TabIndex = 2
        '
        'upNamePathFile
        '
        Me.upNamePathFile.AlwaysRefresh = True
        Me.upNamePathFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upNamePathFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.upNamePathFile.BackColorTitle = System.Drawing.Color.Empty
        Me.upNamePathFile.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.upNamePathFile.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.upNamePathFile.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.upNamePathFile.BorderWidht = 1
        Me.upNamePathFile.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Solid
        Me.upNamePathFile.Controls.Add(Me.bSettingsExtension)
        Me.upNamePathFile.Controls.Add(Me.TableLayoutPanel1)
        Me.upNamePathFile.Controls.Add(Me.Label7)
        Me.upNamePathFile.Controls.Add(Me.swfpbOptions1)
        Me.upNamePathFile.Controls.Add(Me.upUserePDM)
        Me.upNamePathFile.Controls.Add(Me.swfupNbMax)
        Me.upNamePathFile.Controls.Add(Me.Label3)
        Me.upNamePathFile.Controls.Add(Me.Label1)
        Me.upNamePathFile.Controls.Add(Me.ucfBomFileName)
        Me.upNamePathFile.Controls.Add(Me.Label2)
        Me.upNamePathFile.Controls.Add(Me.ucfArticleFileName)
        Me.upNamePathFile.Controls.Add(Me.swflNameFolder)
        Me.upNamePathFile.Controls.Add(Me.tbxExchangePath)
        Me.upNamePathFile.Controls.Add(Me.upOptionsMigration)
        Me.upNamePathFile.Controls.Add(Me.ucfFolderFileName)
        Me.upNamePathFile.Controls.Add(Me.swflPathFile)
        Me.upNamePathFile.Expand = True
        Me.upNamePathFile.ExpandHight = 210
        Me.upNamePathFile.ForeColor = System.Drawing.Color.Black
        Me.upNamePathFile.Location = New System.Drawing.Point(9, 175)
        Me.upNamePathFile.Name = "upNamePathFile"
        Me.upNamePathFile.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.None
        Me.upNamePathFile.ShowHighlight = False
        Me.upNamePathFile.Size = New System.Drawing.Size(595, 210)
        Me.upNamePathFile.StepLine = 15
        Me.upNamePathFile.TabIndex = 127
        Me.upNamePathFile.Text = "Nom et emplacement des fichiers d'export"
        Me.upNamePathFile.Title = "Nom et emplacement des fichiers d'export"
        Me.upNamePathFile.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.upNamePathFile.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'bSettingsExtension
        '
        Me.bSettingsExtension.Anchor = CType(System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.bSettingsExtension.Image = CType(resources.GetObject("bSettingsExtension.Image"), System.Drawing.Image)
        Me.bSettingsExtension.Location = New System.Drawing.Point(344, 133)
        Me.bSettingsExtension.Margin = New System.Windows.Forms.Padding(0)
        Me.bSettingsExtension.Name = "bSettingsExtension"
        Me.bSettingsExtension.Size = New System.Drawing.Size(32, 23)
        Me.bSettingsExtension.TabIndex = 142
        Me.bSettingsExtension.Tag = "Notranslation"
        Me.bSettingsExtension.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.cbxStartExe, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.bSettingsExe, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 181)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(580, 26)
        Me.TableLayoutPanel1.TabIndex = 141
        '
        'cbxStartExe
        '
        Me.cbxStartExe.Anchor = CType(System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.cbxStartExe.AutoSize = True
        Me.cbxStartExe.BackColor = System.Drawing.Color.Transparent
        Me.cbxStartExe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbxStartExe.ForeColor = System.Drawing.Color.Black
        Me.cbxStartExe.Location = New System.Drawing.Point(3, 4)
        Me.cbxStartExe.Name = "cbxStartExe"
        Me.cbxStartExe.Size = New System.Drawing.Size(218, 17)
        Me.cbxStartExe.TabIndex = 91
        Me.cbxStartExe.Text = "Lancer un executable aprés le traitement"
        Me.cbxStartExe.UseVisualStyleBackColor = False
        '
        'bSettingsExe
        '
        Me.bSettingsExe.Anchor = CType(System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.bSettingsExe.Image = CType(resources.GetObject("bSettingsExe.Image"), System.Drawing.Image)
        Me.bSettingsExe.Location = New System.Drawing.Point(224, 1)
        Me.bSettingsExe.Margin = New System.Windows.Forms.Padding(0)
        Me.bSettingsExe.Name = "bSettingsExe"
        Me.bSettingsExe.Size = New System.Drawing.Size(32, 23)
        Me.bSettingsExe.TabIndex = 131
        Me.bSettingsExe.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(3, 127)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(589, 60)
        Me.Label7.TabIndex = 130
        Me.Label7.Text = resources.GetString("Label7.Text")
        '
        'swfpbOptions1
        '
        Me.swfpbOptions1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpbOptions1.BackColor = System.Drawing.Color.Transparent
        Me.swfpbOptions1.Image = CType(resources.GetObject("swfpbOptions1.Image"), System.Drawing.Image)
        Me.swfpbOptions1.Location = New System.Drawing.Point(566, 3)
        Me.swfpbOptions1.Name = "swfpbOptions1"
        Me.swfpbOptions1.Size = New System.Drawing.Size(20, 20)
        Me.swfpbOptions1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.swfpbOptions1.TabIndex = 140
        Me.swfpbOptions1.TabStop = False
        Me.swfpbOptions1.Tag = "Format2"
        '
        'upUserePDM
        '
        Me.upUserePDM.AlwaysRefresh = True
        Me.upUserePDM.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upUserePDM.BackColor = System.Drawing.Color.Transparent
        Me.upUserePDM.BackColorTitle = System.Drawing.Color.Empty
        Me.upUserePDM.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.upUserePDM.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.upUserePDM.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.upUserePDM.BorderWidht = 1
        Me.upUserePDM.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Solid
        Me.upUserePDM.Controls.Add(Me.swftxtePDMPassword)
        Me.upUserePDM.Controls.Add(Me.swfePDMUser)
        Me.upUserePDM.Controls.Add(Me.swfePDMPassword)
        Me.upUserePDM.Controls.Add(Me.swflePDMUser)
        Me.upUserePDM.Expand = True
        Me.upUserePDM.ExpandHight = 200
        Me.upUserePDM.ForeColor = System.Drawing.Color.Black
        Me.upUserePDM.Location = New System.Drawing.Point(4, 332)
        Me.upUserePDM.Name = "upUserePDM"
        Me.upUserePDM.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.CoverColor
        Me.upUserePDM.ShowHighlight = False
        Me.upUserePDM.Size = New System.Drawing.Size(583, 56)
        Me.upUserePDM.StepLine = 15
        Me.upUserePDM.TabIndex = 133
        Me.upUserePDM.Text = "Informations de connexion ePDM"
        Me.upUserePDM.Title = "Informations de connexion ePDM"
        Me.upUserePDM.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.upUserePDM.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swftxtePDMPassword
        '
        Me.swftxtePDMPassword.Location = New System.Drawing.Point(410, 29)
        Me.swftxtePDMPassword.Name = "swftxtePDMPassword"
        Me.swftxtePDMPassword.Size = New System.Drawing.Size(139, 20)
        Me.swftxtePDMPassword.TabIndex = 78
        Me.swftxtePDMPassword.UseSystemPasswordChar = True
        '
        'swfePDMUser
        '
        Me.swfePDMUser.Location = New System.Drawing.Point(108, 29)
        Me.swfePDMUser.Name = "swfePDMUser"
        Me.swfePDMUser.Size = New System.Drawing.Size(139, 20)
        Me.swfePDMUser.TabIndex = 77
        Me.swfePDMUser.Text = "admin"
        '
        'swfePDMPassword
        '
        Me.swfePDMPassword.AutoSize = True
        Me.swfePDMPassword.BackColor = System.Drawing.Color.Transparent
        Me.swfePDMPassword.Location = New System.Drawing.Point(327, 32)
        Me.swfePDMPassword.Name = "swfePDMPassword"
        Me.swfePDMPassword.Size = New System.Drawing.Size(77, 13)
        Me.swfePDMPassword.TabIndex = 27
        Me.swfePDMPassword.Text = "Mot de passe :"
        '
        'swflePDMUser
        '
        Me.swflePDMUser.AutoSize = True
        Me.swflePDMUser.BackColor = System.Drawing.Color.Transparent
        Me.swflePDMUser.Location = New System.Drawing.Point(39, 32)
        Me.swflePDMUser.Name = "swflePDMUser"
        Me.swflePDMUser.Size = New System.Drawing.Size(59, 13)
        Me.swflePDMUser.TabIndex = 28
        Me.swflePDMUser.Text = "Utilisateur :"
        '
        'swfupNbMax
        '
        Me.swfupNbMax.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.swfupNbMax.Location = New System.Drawing.Point(158, 167)
        Me.swfupNbMax.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.swfupNbMax.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.swfupNbMax.Name = "swfupNbMax"
        Me.swfupNbMax.Size = New System.Drawing.Size(120, 20)
        Me.swfupNbMax.TabIndex = 108
        Me.swfupNbMax.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 169)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(136, 13)
        Me.Label3.TabIndex = 109
        Me.Label3.Text = "Nombre d'item dans le XML"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(121, 13)
        Me.Label1.TabIndex = 64
        Me.Label1.Text = "Nom des nomenclatures"
        '
        'ucfBomFileName
        '
        Me.ucfBomFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfBomFileName.Location = New System.Drawing.Point(158, 65)
        Me.ucfBomFileName.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.ucfBomFileName.MinimumSize = New System.Drawing.Size(0, 28)
        Me.ucfBomFileName.Name = "ucfBomFileName"
        Me.ucfBomFileName.ShowAddNewFileExtension = False
        Me.ucfBomFileName.Size = New System.Drawing.Size(434, 28)
        Me.ucfBomFileName.TabIndex = 106
        Me.ucfBomFileName.TextValue = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 64
        Me.Label2.Text = "Nom des articles"
        '
        'ucfArticleFileName
        '
        Me.ucfArticleFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfArticleFileName.Location = New System.Drawing.Point(158, 33)
        Me.ucfArticleFileName.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.ucfArticleFileName.MinimumSize = New System.Drawing.Size(0, 28)
        Me.ucfArticleFileName.Name = "ucfArticleFileName"
        Me.ucfArticleFileName.ShowAddNewFileExtension = False
        Me.ucfArticleFileName.Size = New System.Drawing.Size(434, 28)
        Me.ucfArticleFileName.TabIndex = 105
        Me.ucfArticleFileName.TextValue = ""
        '
        'swflNameFolder
        '
        Me.swflNameFolder.AutoSize = True
        Me.swflNameFolder.Location = New System.Drawing.Point(6, 104)
        Me.swflNameFolder.Name = "swflNameFolder"
        Me.swflNameFolder.Size = New System.Drawing.Size(90, 13)
        Me.swflNameFolder.TabIndex = 64
        Me.swflNameFolder.Text = "Nom des dossiers"
        Me.swflNameFolder.Visible = False
        '
        'tbxExchangePath
        '
        Me.tbxExchangePath.Location = New System.Drawing.Point(158, 101)
        Me.tbxExchangePath.Name = "tbxExchangePath"
        Me.tbxExchangePath.Size = New System.Drawing.Size(413, 20)
        Me.tbxExchangePath.TabIndex = 107
        '
        'upOptionsMigration
        '
        Me.upOptionsMigration.AlwaysRefresh = True
        Me.upOptionsMigration.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upOptionsMigration.BackColor = System.Drawing.Color.Transparent
        Me.upOptionsMigration.BackColorTitle = System.Drawing.Color.Empty
        Me.upOptionsMigration.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.upOptionsMigration.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.upOptionsMigration.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.upOptionsMigration.BorderWidht = 1
        Me.upOptionsMigration.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Solid
        Me.upOptionsMigration.Controls.Add(Me.swfcbExportInProgress)
        Me.upOptionsMigration.Controls.Add(Me.swfExportOnlyLastVersion)
        Me.upOptionsMigration.Controls.Add(Me.swfcbRevisedVersion)
        Me.upOptionsMigration.Expand = True
        Me.upOptionsMigration.ExpandHight = 200
        Me.upOptionsMigration.ForeColor = System.Drawing.Color.Black
        Me.upOptionsMigration.Location = New System.Drawing.Point(4, 224)
        Me.upOptionsMigration.Name = "upOptionsMigration"
        Me.upOptionsMigration.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.CoverColor
        Me.upOptionsMigration.ShowHighlight = False
        Me.upOptionsMigration.Size = New System.Drawing.Size(582, 102)
        Me.upOptionsMigration.StepLine = 15
        Me.upOptionsMigration.TabIndex = 132
        Me.upOptionsMigration.Text = "Options de migration"
        Me.upOptionsMigration.Title = "Options de migration"
        Me.upOptionsMigration.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.upOptionsMigration.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swfcbExportInProgress
        '
        Me.swfcbExportInProgress.AutoSize = True
        Me.swfcbExportInProgress.BackColor = System.Drawing.Color.Transparent
        Me.swfcbExportInProgress.Location = New System.Drawing.Point(34, 33)
        Me.swfcbExportInProgress.Name = "swfcbExportInProgress"
        Me.swfcbExportInProgress.Size = New System.Drawing.Size(270, 17)
        Me.swfcbExportInProgress.TabIndex = 131
        Me.swfcbExportInProgress.Text = "Export des XML dans le dossier de sortie en continu"
        Me.swfcbExportInProgress.UseVisualStyleBackColor = False
        '
        'swfExportOnlyLastVersion
        '
        Me.swfExportOnlyLastVersion.AutoSize = True
        Me.swfExportOnlyLastVersion.BackColor = System.Drawing.Color.Transparent
        Me.swfExportOnlyLastVersion.Location = New System.Drawing.Point(34, 79)
        Me.swfExportOnlyLastVersion.Name = "swfExportOnlyLastVersion"
        Me.swfExportOnlyLastVersion.Size = New System.Drawing.Size(268, 17)
        Me.swfExportOnlyLastVersion.TabIndex = 131
        Me.swfExportOnlyLastVersion.Text = "Exporter uniquement les articles en dernière version"
        Me.swfExportOnlyLastVersion.UseVisualStyleBackColor = False
        '
        'swfcbRevisedVersion
        '
        Me.swfcbRevisedVersion.AutoSize = True
        Me.swfcbRevisedVersion.BackColor = System.Drawing.Color.Transparent
        Me.swfcbRevisedVersion.Location = New System.Drawing.Point(34, 56)
        Me.swfcbRevisedVersion.Name = "swfcbRevisedVersion"
        Me.swfcbRevisedVersion.Size = New System.Drawing.Size(310, 17)
        Me.swfcbRevisedVersion.TabIndex = 131
        Me.swfcbRevisedVersion.Text = "Exporter uniquement les articles qui ont une version révisées"
        Me.swfcbRevisedVersion.UseVisualStyleBackColor = False
        '
        'ucfFolderFileName
        '
        Me.ucfFolderFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfFolderFileName.Location = New System.Drawing.Point(158, 98)
        Me.ucfFolderFileName.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.ucfFolderFileName.MinimumSize = New System.Drawing.Size(0, 28)
        Me.ucfFolderFileName.Name = "ucfFolderFileName"
        Me.ucfFolderFileName.ShowAddNewFileExtension = False
        Me.ucfFolderFileName.Size = New System.Drawing.Size(434, 28)
        Me.ucfFolderFileName.TabIndex = 106
        Me.ucfFolderFileName.TextValue = ""
        Me.ucfFolderFileName.Visible = False
        '
        'swflPathFile
        '
        Me.swflPathFile.AutoSize = True
        Me.swflPathFile.Location = New System.Drawing.Point(6, 104)
        Me.swflPathFile.Name = "swflPathFile"
        Me.swflPathFile.Size = New System.Drawing.Size(127, 13)
        Me.swflPathFile.TabIndex = 64
        Me.swflPathFile.Text = "Emplacement des fichiers"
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
        Me.UserPanel3.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Solid
        Me.UserPanel3.Controls.Add(Me.cbxMultiFile)
        Me.UserPanel3.Controls.Add(Me.swfupVersionBOM)
        Me.UserPanel3.Controls.Add(Me.swfpbOptions2)
        Me.UserPanel3.Controls.Add(Me.swfcbAddToExisting)
        Me.UserPanel3.Controls.Add(Me.cbxExportHeadLigne)
        Me.UserPanel3.Controls.Add(Me.swfgbBomLevel)
        Me.UserPanel3.Controls.Add(Me.swfpBrutClipper)
        Me.UserPanel3.Controls.Add(Me.swptlpClipperFab)
        Me.UserPanel3.Controls.Add(Me.swflpRang)
        Me.UserPanel3.Expand = True
        Me.UserPanel3.ExpandHight = 200
        Me.UserPanel3.ForeColor = System.Drawing.Color.Black
        Me.UserPanel3.Location = New System.Drawing.Point(9, 388)
        Me.UserPanel3.Name = "UserPanel3"
        Me.UserPanel3.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.None
        Me.UserPanel3.ShowHighlight = False
        Me.UserPanel3.Size = New System.Drawing.Size(595, 311)
        Me.UserPanel3.StepLine = 15
        Me.UserPanel3.TabIndex = 128
        Me.UserPanel3.Text = "Options des fichiers générés"
        Me.UserPanel3.Title = "Options des fichiers générés"
        Me.UserPanel3.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel3.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'cbxMultiFile
        '
        Me.cbxMultiFile.AutoSize = True
        Me.cbxMultiFile.Location = New System.Drawing.Point(26, 39)
        Me.cbxMultiFile.Name = "cbxMultiFile"
        Me.cbxMultiFile.Size = New System.Drawing.Size(281, 17)
        Me.cbxMultiFile.TabIndex = 108
        Me.cbxMultiFile.Text = "Fichier Multiple (un fichier par article ou Nomenclature)"
        Me.cbxMultiFile.UseVisualStyleBackColor = True
        '
        'swfupVersionBOM
        '
        Me.swfupVersionBOM.AlwaysRefresh = True
        Me.swfupVersionBOM.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.swfupVersionBOM.BackColorTitle = System.Drawing.Color.Empty
        Me.swfupVersionBOM.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.swfupVersionBOM.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.swfupVersionBOM.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfupVersionBOM.BorderWidht = 1
        Me.swfupVersionBOM.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Solid
        Me.swfupVersionBOM.Controls.Add(Me.swfcbMultiplyQuantity)
        Me.swfupVersionBOM.Controls.Add(Me.swfrbLastVersion)
        Me.swfupVersionBOM.Controls.Add(Me.swfrbAsBuild)
        Me.swfupVersionBOM.Expand = True
        Me.swfupVersionBOM.ExpandHight = 200
        Me.swfupVersionBOM.ForeColor = System.Drawing.Color.Black
        Me.swfupVersionBOM.Location = New System.Drawing.Point(8, 211)
        Me.swfupVersionBOM.Name = "swfupVersionBOM"
        Me.swfupVersionBOM.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.ClassicSolid
        Me.swfupVersionBOM.ShowHighlight = False
        Me.swfupVersionBOM.Size = New System.Drawing.Size(577, 95)
        Me.swfupVersionBOM.StepLine = 15
        Me.swfupVersionBOM.TabIndex = 114
        Me.swfupVersionBOM.Text = "Options de nomenclature"
        Me.swfupVersionBOM.Title = "Options de nomenclature"
        Me.swfupVersionBOM.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.swfupVersionBOM.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'swfcbMultiplyQuantity
        '
        Me.swfcbMultiplyQuantity.AutoSize = True
        Me.swfcbMultiplyQuantity.Location = New System.Drawing.Point(39, 74)
        Me.swfcbMultiplyQuantity.Name = "swfcbMultiplyQuantity"
        Me.swfcbMultiplyQuantity.Size = New System.Drawing.Size(287, 17)
        Me.swfcbMultiplyQuantity.TabIndex = 115
        Me.swfcbMultiplyQuantity.Text = "Ajouter les quantités des ensembles sur les composants"
        Me.swfcbMultiplyQuantity.UseVisualStyleBackColor = True
        '
        'swfrbLastVersion
        '
        Me.swfrbLastVersion.AutoSize = True
        Me.swfrbLastVersion.Location = New System.Drawing.Point(39, 29)
        Me.swfrbLastVersion.Name = "swfrbLastVersion"
        Me.swfrbLastVersion.Size = New System.Drawing.Size(184, 17)
        Me.swfrbLastVersion.TabIndex = 82
        Me.swfrbLastVersion.TabStop = True
        Me.swfrbLastVersion.Text = "Nomenclature en dernière version"
        Me.swfrbLastVersion.UseVisualStyleBackColor = True
        '
        'swfrbAsBuild
        '
        Me.swfrbAsBuild.AutoSize = True
        Me.swfrbAsBuild.Location = New System.Drawing.Point(39, 50)
        Me.swfrbAsBuild.Name = "swfrbAsBuild"
        Me.swfrbAsBuild.Size = New System.Drawing.Size(183, 17)
        Me.swfrbAsBuild.TabIndex = 83
        Me.swfrbAsBuild.TabStop = True
        Me.swfrbAsBuild.Text = "Nomenclature telle que construite"
        Me.swfrbAsBuild.UseVisualStyleBackColor = True
        '
        'swfpbOptions2
        '
        Me.swfpbOptions2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpbOptions2.BackColor = System.Drawing.Color.Transparent
        Me.swfpbOptions2.Image = CType(resources.GetObject("swfpbOptions2.Image"), System.Drawing.Image)
        Me.swfpbOptions2.Location = New System.Drawing.Point(566, 3)
        Me.swfpbOptions2.Name = "swfpbOptions2"
        Me.swfpbOptions2.Size = New System.Drawing.Size(20, 20)
        Me.swfpbOptions2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.swfpbOptions2.TabIndex = 140
        Me.swfpbOptions2.TabStop = False
        Me.swfpbOptions2.Tag = "Format3"
        '
        'swfcbAddToExisting
        '
        Me.swfcbAddToExisting.AutoSize = True
        Me.swfcbAddToExisting.Location = New System.Drawing.Point(26, 62)
        Me.swfcbAddToExisting.Name = "swfcbAddToExisting"
        Me.swfcbAddToExisting.Size = New System.Drawing.Size(144, 17)
        Me.swfcbAddToExisting.TabIndex = 109
        Me.swfcbAddToExisting.Text = "Génération incrémentale "
        Me.swfcbAddToExisting.UseVisualStyleBackColor = True
        '
        'cbxExportHeadLigne
        '
        Me.cbxExportHeadLigne.AutoSize = True
        Me.cbxExportHeadLigne.Location = New System.Drawing.Point(26, 85)
        Me.cbxExportHeadLigne.Name = "cbxExportHeadLigne"
        Me.cbxExportHeadLigne.Size = New System.Drawing.Size(155, 17)
        Me.cbxExportHeadLigne.TabIndex = 110
        Me.cbxExportHeadLigne.Text = "Exporter les lignes d'entête "
        Me.cbxExportHeadLigne.UseVisualStyleBackColor = True
        '
        'swfgbBomLevel
        '
        Me.swfgbBomLevel.AlwaysRefresh = True
        Me.swfgbBomLevel.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.swfgbBomLevel.BackColorTitle = System.Drawing.Color.Empty
        Me.swfgbBomLevel.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.swfgbBomLevel.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.swfgbBomLevel.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfgbBomLevel.BorderWidht = 1
        Me.swfgbBomLevel.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Solid
        Me.swfgbBomLevel.Controls.Add(Me.swfrbMultiNiveau)
        Me.swfgbBomLevel.Controls.Add(Me.swfrbMonoNiveau)
        Me.swfgbBomLevel.Controls.Add(Me.swfrbPartOnly)
        Me.swfgbBomLevel.Expand = True
        Me.swfgbBomLevel.ExpandHight = 200
        Me.swfgbBomLevel.ForeColor = System.Drawing.Color.Black
        Me.swfgbBomLevel.Location = New System.Drawing.Point(9, 108)
        Me.swfgbBomLevel.Name = "swfgbBomLevel"
        Me.swfgbBomLevel.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.ClassicSolid
        Me.swfgbBomLevel.ShowHighlight = False
        Me.swfgbBomLevel.Size = New System.Drawing.Size(577, 98)
        Me.swfgbBomLevel.StepLine = 15
        Me.swfgbBomLevel.TabIndex = 59
        Me.swfgbBomLevel.Text = "Niveau de nomenclature"
        Me.swfgbBomLevel.Title = "Niveau de nomenclature"
        Me.swfgbBomLevel.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.swfgbBomLevel.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'swfrbMultiNiveau
        '
        Me.swfrbMultiNiveau.AutoSize = True
        Me.swfrbMultiNiveau.Location = New System.Drawing.Point(39, 49)
        Me.swfrbMultiNiveau.Name = "swfrbMultiNiveau"
        Me.swfrbMultiNiveau.Size = New System.Drawing.Size(82, 17)
        Me.swfrbMultiNiveau.TabIndex = 112
        Me.swfrbMultiNiveau.TabStop = True
        Me.swfrbMultiNiveau.Text = "Multi-niveau"
        Me.swfrbMultiNiveau.UseVisualStyleBackColor = True
        '
        'swfrbMonoNiveau
        '
        Me.swfrbMonoNiveau.AutoSize = True
        Me.swfrbMonoNiveau.Location = New System.Drawing.Point(39, 26)
        Me.swfrbMonoNiveau.Name = "swfrbMonoNiveau"
        Me.swfrbMonoNiveau.Size = New System.Drawing.Size(204, 17)
        Me.swfrbMonoNiveau.TabIndex = 111
        Me.swfrbMonoNiveau.TabStop = True
        Me.swfrbMonoNiveau.Text = "Premier niveau (tous les niveau à plat)"
        Me.swfrbMonoNiveau.UseVisualStyleBackColor = True
        '
        'swfrbPartOnly
        '
        Me.swfrbPartOnly.AutoSize = True
        Me.swfrbPartOnly.Location = New System.Drawing.Point(39, 72)
        Me.swfrbPartOnly.Name = "swfrbPartOnly"
        Me.swfrbPartOnly.Size = New System.Drawing.Size(115, 17)
        Me.swfrbPartOnly.TabIndex = 113
        Me.swfrbPartOnly.TabStop = True
        Me.swfrbPartOnly.Text = "Pièces uniquement"
        Me.swfrbPartOnly.UseVisualStyleBackColor = True
        '
        'swfpBrutClipper
        '
        Me.swfpBrutClipper.ColumnCount = 3
        Me.swfpBrutClipper.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.swfpBrutClipper.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.swfpBrutClipper.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.swfpBrutClipper.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.swfpBrutClipper.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.swfpBrutClipper.Controls.Add(Me.swfcbAddBrutClipper, 0, 0)
        Me.swfpBrutClipper.Controls.Add(Me.swfClipperPoids, 1, 0)
        Me.swfpBrutClipper.Controls.Add(Me.swfvVarPoidsClipper, 2, 0)
        Me.swfpBrutClipper.Location = New System.Drawing.Point(26, 182)
        Me.swfpBrutClipper.Name = "swfpBrutClipper"
        Me.swfpBrutClipper.RowCount = 1
        Me.swfpBrutClipper.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.swfpBrutClipper.Size = New System.Drawing.Size(560, 29)
        Me.swfpBrutClipper.TabIndex = 114
        Me.swfpBrutClipper.Visible = False
        '
        'swfcbAddBrutClipper
        '
        Me.swfcbAddBrutClipper.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.swfcbAddBrutClipper.AutoSize = True
        Me.swfcbAddBrutClipper.Location = New System.Drawing.Point(3, 6)
        Me.swfcbAddBrutClipper.Name = "swfcbAddBrutClipper"
        Me.swfcbAddBrutClipper.Size = New System.Drawing.Size(86, 17)
        Me.swfcbAddBrutClipper.TabIndex = 115
        Me.swfcbAddBrutClipper.Text = "Ajout du brut"
        Me.swfcbAddBrutClipper.UseVisualStyleBackColor = True
        '
        'swfClipperPoids
        '
        Me.swfClipperPoids.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.swfClipperPoids.AutoSize = True
        Me.swfClipperPoids.Location = New System.Drawing.Point(95, 8)
        Me.swfClipperPoids.Name = "swfClipperPoids"
        Me.swfClipperPoids.Size = New System.Drawing.Size(74, 13)
        Me.swfClipperPoids.TabIndex = 117
        Me.swfClipperPoids.Text = "Variable Poids"
        '
        'swfvVarPoidsClipper
        '
        Me.swfvVarPoidsClipper.FormattingEnabled = True
        Me.swfvVarPoidsClipper.Location = New System.Drawing.Point(175, 3)
        Me.swfvVarPoidsClipper.Name = "swfvVarPoidsClipper"
        Me.swfvVarPoidsClipper.Size = New System.Drawing.Size(175, 21)
        Me.swfvVarPoidsClipper.TabIndex = 116
        '
        'swptlpClipperFab
        '
        Me.swptlpClipperFab.ColumnCount = 4
        Me.swptlpClipperFab.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.swptlpClipperFab.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.swptlpClipperFab.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 123.0!))
        Me.swptlpClipperFab.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.swptlpClipperFab.Controls.Add(Me.swfcbEqual, 2, 0)
        Me.swptlpClipperFab.Controls.Add(Me.swftxtFabriquerVariable, 1, 0)
        Me.swptlpClipperFab.Controls.Add(Me.swftxtFabriquerValue, 3, 0)
        Me.swptlpClipperFab.Controls.Add(Me.lClipperFab, 0, 0)
        Me.swptlpClipperFab.Location = New System.Drawing.Point(23, 58)
        Me.swptlpClipperFab.Name = "swptlpClipperFab"
        Me.swptlpClipperFab.RowCount = 1
        Me.swptlpClipperFab.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.swptlpClipperFab.Size = New System.Drawing.Size(563, 25)
        Me.swptlpClipperFab.TabIndex = 114
        '
        'swfcbEqual
        '
        Me.swfcbEqual.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfcbEqual.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbEqual.FormattingEnabled = True
        Me.swfcbEqual.Location = New System.Drawing.Point(282, 3)
        Me.swfcbEqual.Name = "swfcbEqual"
        Me.swfcbEqual.Size = New System.Drawing.Size(117, 21)
        Me.swfcbEqual.TabIndex = 0
        '
        'swftxtFabriquerVariable
        '
        Me.swftxtFabriquerVariable.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtFabriquerVariable.FormattingEnabled = True
        Me.swftxtFabriquerVariable.Location = New System.Drawing.Point(122, 3)
        Me.swftxtFabriquerVariable.Name = "swftxtFabriquerVariable"
        Me.swftxtFabriquerVariable.Size = New System.Drawing.Size(154, 21)
        Me.swftxtFabriquerVariable.TabIndex = 0
        '
        'swftxtFabriquerValue
        '
        Me.swftxtFabriquerValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtFabriquerValue.Location = New System.Drawing.Point(405, 3)
        Me.swftxtFabriquerValue.Name = "swftxtFabriquerValue"
        Me.swftxtFabriquerValue.Size = New System.Drawing.Size(155, 20)
        Me.swftxtFabriquerValue.TabIndex = 1
        '
        'lClipperFab
        '
        Me.lClipperFab.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lClipperFab.AutoSize = True
        Me.lClipperFab.Location = New System.Drawing.Point(3, 4)
        Me.lClipperFab.Name = "lClipperFab"
        Me.lClipperFab.Size = New System.Drawing.Size(113, 17)
        Me.lClipperFab.TabIndex = 115
        Me.lClipperFab.Text = "Pièce Fabriquer si "
        Me.lClipperFab.UseVisualStyleBackColor = True
        '
        'swflpRang
        '
        Me.swflpRang.ColumnCount = 2
        Me.swflpRang.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.swflpRang.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.swflpRang.Controls.Add(Me.swftxtRangVariable, 0, 0)
        Me.swflpRang.Controls.Add(Me.swfcbForceRang, 0, 0)
        Me.swflpRang.Location = New System.Drawing.Point(23, 83)
        Me.swflpRang.Name = "swflpRang"
        Me.swflpRang.RowCount = 1
        Me.swflpRang.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.swflpRang.Size = New System.Drawing.Size(563, 25)
        Me.swflpRang.TabIndex = 141
        '
        'swftxtRangVariable
        '
        Me.swftxtRangVariable.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtRangVariable.FormattingEnabled = True
        Me.swftxtRangVariable.Location = New System.Drawing.Point(157, 3)
        Me.swftxtRangVariable.Name = "swftxtRangVariable"
        Me.swftxtRangVariable.Size = New System.Drawing.Size(403, 21)
        Me.swftxtRangVariable.TabIndex = 116
        '
        'swfcbForceRang
        '
        Me.swfcbForceRang.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.swfcbForceRang.AutoSize = True
        Me.swfcbForceRang.Location = New System.Drawing.Point(3, 4)
        Me.swfcbForceRang.Name = "swfcbForceRang"
        Me.swfcbForceRang.Size = New System.Drawing.Size(148, 17)
        Me.swfcbForceRang.TabIndex = 115
        Me.swfcbForceRang.Text = "Increment pour les rangs :"
        Me.swfcbForceRang.UseVisualStyleBackColor = True
        '
        'ucExportLink
        '
        Me.ucExportLink.AlwaysRefresh = True
        Me.ucExportLink.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucExportLink.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ucExportLink.BackColorTitle = System.Drawing.Color.Empty
        Me.ucExportLink.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ucExportLink.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.ucExportLink.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.ucExportLink.BorderWidht = 1
        Me.ucExportLink.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Solid
        Me.ucExportLink.Controls.Add(Me.Label9)
        Me.ucExportLink.Controls.Add(Me.Label12)
        Me.ucExportLink.Controls.Add(Me.Label11)
        Me.ucExportLink.Controls.Add(Me.Label8)
        Me.ucExportLink.Expand = True
        Me.ucExportLink.ExpandHight = 200
        Me.ucExportLink.ForeColor = System.Drawing.Color.Black
        Me.ucExportLink.Location = New System.Drawing.Point(9, 552)
        Me.ucExportLink.Name = "ucExportLink"
        Me.ucExportLink.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.None
        Me.ucExportLink.ShowHighlight = False
        Me.ucExportLink.Size = New System.Drawing.Size(595, 100)
        Me.ucExportLink.StepLine = 15
        Me.ucExportLink.TabIndex = 129
        Me.ucExportLink.Title = ""
        Me.ucExportLink.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.ucExportLink.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(15, 34)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(306, 13)
        Me.Label9.TabIndex = 118
        Me.Label9.Text = "Tous les liens sont exportés et sont différenciés avec la balise : "
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(325, 79)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(172, 13)
        Me.Label12.TabIndex = 118
        Me.Label12.Text = "Si value=""Link"" : Autre liens ePDM"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(325, 57)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(201, 13)
        Me.Label11.TabIndex = 118
        Me.Label11.Text = "Si value=""BOM"" : Liens de nomenclature"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(346, 35)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(190, 13)
        Me.Label8.TabIndex = 118
        Me.Label8.Text = "  <FIELD name=""LINKTYPE"" value=..."
        '
        'swfcbExportLink
        '
        Me.swfcbExportLink.AutoSize = True
        Me.swfcbExportLink.BackColor = System.Drawing.Color.Transparent
        Me.swfcbExportLink.BackgroundImage = CType(resources.GetObject("swfcbExportLink.BackgroundImage"), System.Drawing.Image)
        Me.swfcbExportLink.Font = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        Me.swfcbExportLink.ForeColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.swfcbExportLink.Location = New System.Drawing.Point(13, 552)
        Me.swfcbExportLink.Name = "swfcbExportLink"
        Me.swfcbExportLink.Size = New System.Drawing.Size(283, 23)
        Me.swfcbExportLink.TabIndex = 130
        Me.swfcbExportLink.Text = "Exporter les autres liens ePDM"
        Me.swfcbExportLink.UseVisualStyleBackColor = False
        '
        'ElementHost1
        '
        Me.ElementHost1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ElementHost1.Location = New System.Drawing.Point(0, 0)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(616, 61)
        Me.ElementHost1.TabIndex = 133
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.Title1
        '
        'ucTaskFormatExport
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.Controls.Add(Me.ElementHost1)
        Me.Controls.Add(Me.UserPanel1)
        Me.Controls.Add(Me.upNamePathFile)
        Me.Controls.Add(Me.UserPanel3)
        Me.Controls.Add(Me.swfcbExportLink)
        Me.Controls.Add(Me.ucExportLink)
        Me.Name = "ucTaskFormatExport"
        Me.Size = New System.Drawing.Size(616, 705)
        Me.UserPanel1.ResumeLayout(False)
        Me.UserPanel1.PerformLayout()
        CType(Me.swfpbOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.swfpCSVFormat.ResumeLayout(False)
        Me.swfpCSVFormat.PerformLayout()
        Me.upNamePathFile.ResumeLayout(False)
        Me.upNamePathFile.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.swfpbOptions1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.upUserePDM.ResumeLayout(False)
        Me.upUserePDM.PerformLayout()
        CType(Me.swfupNbMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.upOptionsMigration.ResumeLayout(False)
        Me.upOptionsMigration.PerformLayout()
        Me.UserPanel3.ResumeLayout(False)
        Me.UserPanel3.PerformLayout()
        Me.swfupVersionBOM.ResumeLayout(False)
        Me.swfupVersionBOM.PerformLayout()
        CType(Me.swfpbOptions2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.swfgbBomLevel.ResumeLayout(False)
        Me.swfgbBomLevel.PerformLayout()
        Me.swfpBrutClipper.ResumeLayout(False)
        Me.swfpBrutClipper.PerformLayout()
        Me.swptlpClipperFab.ResumeLayout(False)
        Me.swptlpClipperFab.PerformLayout()
        Me.swflpRang.ResumeLayout(False)
        Me.swflpRang.PerformLayout()
        Me.ucExportLink.ResumeLayout(False)
        Me.ucExportLink.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbxExportHeadLigne As System.Windows.Forms.CheckBox
    Friend WithEvents cbxMultiFile As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents tbxExchangePath As TextBox
    Friend WithEvents swflPathFile As Label
    Friend WithEvents UcFileNameField1 As ucSelectFieldName
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents swfcbTypeCsv As System.Windows.Forms.ComboBox
    Friend WithEvents swfcbTypeXML As System.Windows.Forms.ComboBox
    Friend WithEvents rbCSV As System.Windows.Forms.RadioButton
    Friend WithEvents rbXML As System.Windows.Forms.RadioButton
    Friend WithEvents swfcbAddToExisting As System.Windows.Forms.CheckBox
    Friend WithEvents swfrbMultiNiveau As System.Windows.Forms.RadioButton
    Friend WithEvents swfrbMonoNiveau As System.Windows.Forms.RadioButton
    Friend WithEvents swfcbSeparateur As System.Windows.Forms.ComboBox
    Friend WithEvents swflSeparateur As System.Windows.Forms.Label
    Friend WithEvents swfcbEncodageCSV As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ucfArticleFileName As Talsaro.EPDM.Gateway.ucSelectFieldName
    Friend WithEvents ucfBomFileName As Talsaro.EPDM.Gateway.ucSelectFieldName
    Friend WithEvents UserPanel1 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents upNamePathFile As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents UserPanel3 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfgbBomLevel As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfpCSVFormat As System.Windows.Forms.Panel
    Friend WithEvents swfrbPartOnly As RadioButton
    Friend WithEvents swflNameFolder As Label
    Friend WithEvents ucfFolderFileName As Talsaro.EPDM.Gateway.ucSelectFieldName
    Friend WithEvents swfupNbMax As NumericUpDown
    Friend WithEvents Label3 As Label
    Friend WithEvents cbxStartExe As CheckBox
    Friend WithEvents OpenFileDialog As OpenFileDialog
    Friend WithEvents swfcbExportLink As CheckBox
    Friend WithEvents ucExportLink As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents Label9 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents swfcbExportInProgress As CheckBox
    Friend WithEvents swfcbRevisedVersion As CheckBox
    Friend WithEvents swfExportOnlyLastVersion As CheckBox
    Friend WithEvents upOptionsMigration As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents upUserePDM As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swftxtePDMPassword As TextBox
    Friend WithEvents swfePDMUser As TextBox
    Friend WithEvents swfePDMPassword As Label
    Friend WithEvents swflePDMUser As Label
    Friend WithEvents swfupVersionBOM As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfrbLastVersion As RadioButton
    Friend WithEvents swfrbAsBuild As RadioButton
    Friend WithEvents swfcbMultiplyQuantity As CheckBox
    Friend WithEvents swptlpClipperFab As TableLayoutPanel
    Friend WithEvents swfcbEqual As ComboBox
    Friend WithEvents swftxtFabriquerVariable As ComboBox
    Friend WithEvents swftxtFabriquerValue As TextBox
    Friend WithEvents lClipperFab As CheckBox
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend Title1 As SYVERIO.Controls.RdWpfTitle.UserControlTitle
    Friend WithEvents swfpBrutClipper As TableLayoutPanel
    Friend WithEvents swfcbAddBrutClipper As CheckBox
    Friend WithEvents swfvVarPoidsClipper As ComboBox
    Friend WithEvents swfClipperPoids As Label
    Friend WithEvents swfpbOptions As PictureBox
    Friend WithEvents swfpbOptions1 As PictureBox
    Friend WithEvents swfpbOptions2 As PictureBox
    Friend WithEvents swflpRang As TableLayoutPanel
    Friend WithEvents swftxtRangVariable As ComboBox
    Friend WithEvents swfcbForceRang As CheckBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents bSettingsExe As Button
    Friend WithEvents bSettingsExtension As Button
End Class
