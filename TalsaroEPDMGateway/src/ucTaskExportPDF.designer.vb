<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTaskExportPDF
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucTaskExportPDF))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.UserPanel6 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfcbExportPDF3D = New System.Windows.Forms.CheckBox()
        Me.swfcbExportPDFPart = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.swfPDFExportXML3D = New System.Windows.Forms.CheckBox()
        Me.UserPanel4 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfcbOverWriteOldVersion3D = New System.Windows.Forms.CheckBox()
        Me.swfcbSave3DPDFHeader = New System.Windows.Forms.CheckBox()
        Me.swfcbSaveFormatPDF3D = New System.Windows.Forms.CheckBox()
        Me.ucfPDFName3D = New Talsaro.EPDM.Gateway.ucSelectFieldName()
        Me.swfupExport3D = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swflInfo2 = New System.Windows.Forms.Label()
        Me.swftxtFolderExport3D = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.UserPanel7 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ucfPDFFolder3D = New Talsaro.EPDM.Gateway.ucSelectFieldName()
        Me.UserPanel5 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfpbOptions = New System.Windows.Forms.PictureBox()
        Me.swfcbExportPDFDrawing = New System.Windows.Forms.CheckBox()
        Me.swfcbExportPDF = New System.Windows.Forms.CheckBox()
        Me.swfcbPDFCheckConfig = New System.Windows.Forms.CheckBox()
        Me.swfPDFExportXML = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.swfupExport = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swflInfo = New System.Windows.Forms.Label()
        Me.swftxtFolderExport = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ucfPDFName = New Talsaro.EPDM.Gateway.ucSelectFieldName()
        Me.UserPanel2 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ucfPDFFolder = New Talsaro.EPDM.Gateway.ucSelectFieldName()
        Me.UserPanel3 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfcbOverWriteOldVersion = New System.Windows.Forms.CheckBox()
        Me.swfcbGenerateMultiSheet = New System.Windows.Forms.CheckBox()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.Title1 = New SYVERIO.Controls.RdWpfTitle.UserControlTitle()
        Me.UserPanel6.SuspendLayout()
        Me.UserPanel4.SuspendLayout()
        Me.swfupExport3D.SuspendLayout()
        Me.UserPanel5.SuspendLayout()
        CType(Me.swfpbOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.swfupExport.SuspendLayout()
        Me.UserPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'UserPanel6
        '
        Me.UserPanel6.AlwaysRefresh = True
        Me.UserPanel6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserPanel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanel6.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel6.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UserPanel6.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.UserPanel6.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel6.BorderWidht = 1
        Me.UserPanel6.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Blanc1
        Me.UserPanel6.Controls.Add(Me.swfcbExportPDF3D)
        Me.UserPanel6.Controls.Add(Me.swfcbExportPDFPart)
        Me.UserPanel6.Controls.Add(Me.Label6)
        Me.UserPanel6.Controls.Add(Me.swfPDFExportXML3D)
        Me.UserPanel6.Controls.Add(Me.UserPanel4)
        Me.UserPanel6.Controls.Add(Me.ucfPDFName3D)
        Me.UserPanel6.Controls.Add(Me.swfupExport3D)
        Me.UserPanel6.Controls.Add(Me.UserPanel7)
        Me.UserPanel6.Controls.Add(Me.Label5)
        Me.UserPanel6.Controls.Add(Me.ucfPDFFolder3D)
        Me.UserPanel6.Expand = True
        Me.UserPanel6.ExpandHight = 200
        Me.UserPanel6.ForeColor = System.Drawing.Color.Black
        Me.UserPanel6.Location = New System.Drawing.Point(9, 375)
        Me.UserPanel6.Name = "UserPanel6"
        Me.UserPanel6.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.BdGris1
        Me.UserPanel6.ShowHighlight = False
        Me.UserPanel6.Size = New System.Drawing.Size(594, 316)
        Me.UserPanel6.StepLine = 15
        Me.UserPanel6.TabIndex = 65
        Me.UserPanel6.Text = "PDF de Fichier 3D SolidWorks"
        Me.UserPanel6.Title = "PDF de Fichier 3D SolidWorks"
        Me.UserPanel6.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel6.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swfcbExportPDF3D
        '
        Me.swfcbExportPDF3D.AutoSize = True
        Me.swfcbExportPDF3D.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.swfcbExportPDF3D.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfcbExportPDF3D.Location = New System.Drawing.Point(38, 221)
        Me.swfcbExportPDF3D.Name = "swfcbExportPDF3D"
        Me.swfcbExportPDF3D.Size = New System.Drawing.Size(274, 22)
        Me.swfcbExportPDF3D.TabIndex = 17
        Me.swfcbExportPDF3D.Text = "Export les PDF (Hors du coffre PDM)"
        Me.swfcbExportPDF3D.UseVisualStyleBackColor = True
        '
        'swfcbExportPDFPart
        '
        Me.swfcbExportPDFPart.AutoSize = True
        Me.swfcbExportPDFPart.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.swfcbExportPDFPart.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfcbExportPDFPart.Location = New System.Drawing.Point(37, 135)
        Me.swfcbExportPDFPart.Name = "swfcbExportPDFPart"
        Me.swfcbExportPDFPart.Size = New System.Drawing.Size(145, 22)
        Me.swfcbExportPDFPart.TabIndex = 13
        Me.swfcbExportPDFPart.Text = "Création des PDF"
        Me.swfcbExportPDFPart.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(75, 13)
        Me.Label6.TabIndex = 125
        Me.Label6.Text = "Nom du fichier"
        '
        'swfPDFExportXML3D
        '
        Me.swfPDFExportXML3D.AutoSize = True
        Me.swfPDFExportXML3D.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.swfPDFExportXML3D.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfPDFExportXML3D.Location = New System.Drawing.Point(36, 97)
        Me.swfPDFExportXML3D.Name = "swfPDFExportXML3D"
        Me.swfPDFExportXML3D.Size = New System.Drawing.Size(433, 22)
        Me.swfPDFExportXML3D.TabIndex = 12
        Me.swfPDFExportXML3D.Text = "Récupérer les informations des PDF dans les fichiers d’export"
        Me.swfPDFExportXML3D.UseVisualStyleBackColor = True
        '
        'UserPanel4
        '
        Me.UserPanel4.AlwaysRefresh = True
        Me.UserPanel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserPanel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanel4.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel4.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UserPanel4.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.UserPanel4.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel4.BorderWidht = 1
        Me.UserPanel4.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Blanc1
        Me.UserPanel4.Controls.Add(Me.swfcbOverWriteOldVersion3D)
        Me.UserPanel4.Controls.Add(Me.swfcbSave3DPDFHeader)
        Me.UserPanel4.Controls.Add(Me.swfcbSaveFormatPDF3D)
        Me.UserPanel4.Expand = True
        Me.UserPanel4.ExpandHight = 200
        Me.UserPanel4.ForeColor = System.Drawing.Color.Black
        Me.UserPanel4.Location = New System.Drawing.Point(3, 132)
        Me.UserPanel4.Name = "UserPanel4"
        Me.UserPanel4.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.BdGris3
        Me.UserPanel4.ShowHighlight = False
        Me.UserPanel4.Size = New System.Drawing.Size(585, 80)
        Me.UserPanel4.StepLine = 15
        Me.UserPanel4.TabIndex = 1
        Me.UserPanel4.Title = ""
        Me.UserPanel4.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.UserPanel4.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'swfcbOverWriteOldVersion3D
        '
        Me.swfcbOverWriteOldVersion3D.AutoSize = True
        Me.swfcbOverWriteOldVersion3D.Location = New System.Drawing.Point(57, 31)
        Me.swfcbOverWriteOldVersion3D.Name = "swfcbOverWriteOldVersion3D"
        Me.swfcbOverWriteOldVersion3D.Size = New System.Drawing.Size(167, 17)
        Me.swfcbOverWriteOldVersion3D.TabIndex = 14
        Me.swfcbOverWriteOldVersion3D.Text = "Ecraser la version précédente"
        Me.swfcbOverWriteOldVersion3D.UseVisualStyleBackColor = True
        '
        'swfcbSave3DPDFHeader
        '
        Me.swfcbSave3DPDFHeader.AutoSize = True
        Me.swfcbSave3DPDFHeader.Location = New System.Drawing.Point(56, 54)
        Me.swfcbSave3DPDFHeader.Name = "swfcbSave3DPDFHeader"
        Me.swfcbSave3DPDFHeader.Size = New System.Drawing.Size(450, 17)
        Me.swfcbSave3DPDFHeader.TabIndex = 16
        Me.swfcbSave3DPDFHeader.Text = "Créer uniquement les PDF des assemblage de tête et des pièces sans parent dans l'" &
    "export"
        Me.swfcbSave3DPDFHeader.UseVisualStyleBackColor = True
        '
        'swfcbSaveFormatPDF3D
        '
        Me.swfcbSaveFormatPDF3D.AutoSize = True
        Me.swfcbSaveFormatPDF3D.Location = New System.Drawing.Point(320, 31)
        Me.swfcbSaveFormatPDF3D.Name = "swfcbSaveFormatPDF3D"
        Me.swfcbSaveFormatPDF3D.Size = New System.Drawing.Size(164, 17)
        Me.swfcbSaveFormatPDF3D.TabIndex = 15
        Me.swfcbSaveFormatPDF3D.Text = "Enregistrer au format PDF 3D"
        Me.swfcbSaveFormatPDF3D.UseVisualStyleBackColor = True
        '
        'ucfPDFName3D
        '
        Me.ucfPDFName3D.Location = New System.Drawing.Point(150, 31)
        Me.ucfPDFName3D.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.ucfPDFName3D.MinimumSize = New System.Drawing.Size(0, 28)
        Me.ucfPDFName3D.Name = "ucfPDFName3D"
        Me.ucfPDFName3D.ShowAddNewFileExtension = False
        Me.ucfPDFName3D.Size = New System.Drawing.Size(430, 28)
        Me.ucfPDFName3D.TabIndex = 10
        Me.ucfPDFName3D.TextValue = ""
        '
        'swfupExport3D
        '
        Me.swfupExport3D.AlwaysRefresh = True
        Me.swfupExport3D.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfupExport3D.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.swfupExport3D.BackColorTitle = System.Drawing.Color.Empty
        Me.swfupExport3D.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.swfupExport3D.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.swfupExport3D.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfupExport3D.BorderWidht = 1
        Me.swfupExport3D.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Blanc1
        Me.swfupExport3D.Controls.Add(Me.swflInfo2)
        Me.swfupExport3D.Controls.Add(Me.swftxtFolderExport3D)
        Me.swfupExport3D.Controls.Add(Me.Label4)
        Me.swfupExport3D.Expand = True
        Me.swfupExport3D.ExpandHight = 200
        Me.swfupExport3D.ForeColor = System.Drawing.Color.Black
        Me.swfupExport3D.Location = New System.Drawing.Point(3, 218)
        Me.swfupExport3D.Name = "swfupExport3D"
        Me.swfupExport3D.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.BdGris3
        Me.swfupExport3D.ShowHighlight = False
        Me.swfupExport3D.Size = New System.Drawing.Size(585, 95)
        Me.swfupExport3D.StepLine = 15
        Me.swfupExport3D.TabIndex = 1
        Me.swfupExport3D.Title = ""
        Me.swfupExport3D.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.swfupExport3D.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'swflInfo2
        '
        Me.swflInfo2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swflInfo2.Location = New System.Drawing.Point(20, 64)
        Me.swflInfo2.Name = "swflInfo2"
        Me.swflInfo2.Size = New System.Drawing.Size(559, 28)
        Me.swflInfo2.TabIndex = 129
        Me.swflInfo2.Text = "Vous pouvez utiliser |I#name| pour nommer le nouveau fichier avec le nom du fichie" &
    "r d'export"
        Me.swflInfo2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'swftxtFolderExport3D
        '
        Me.swftxtFolderExport3D.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtFolderExport3D.Location = New System.Drawing.Point(165, 37)
        Me.swftxtFolderExport3D.Name = "swftxtFolderExport3D"
        Me.swftxtFolderExport3D.Size = New System.Drawing.Size(406, 20)
        Me.swftxtFolderExport3D.TabIndex = 18
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(34, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(111, 13)
        Me.Label4.TabIndex = 127
        Me.Label4.Text = "Emplacement d'export"
        '
        'UserPanel7
        '
        Me.UserPanel7.AlwaysRefresh = True
        Me.UserPanel7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserPanel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanel7.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel7.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UserPanel7.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.UserPanel7.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel7.BorderWidht = 1
        Me.UserPanel7.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Blanc1
        Me.UserPanel7.Expand = True
        Me.UserPanel7.ExpandHight = 200
        Me.UserPanel7.ForeColor = System.Drawing.Color.Black
        Me.UserPanel7.Location = New System.Drawing.Point(3, 94)
        Me.UserPanel7.Name = "UserPanel7"
        Me.UserPanel7.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.BdGris3
        Me.UserPanel7.ShowHighlight = False
        Me.UserPanel7.Size = New System.Drawing.Size(585, 33)
        Me.UserPanel7.StepLine = 15
        Me.UserPanel7.TabIndex = 1
        Me.UserPanel7.Title = ""
        Me.UserPanel7.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.UserPanel7.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(115, 13)
        Me.Label5.TabIndex = 125
        Me.Label5.Text = "Emplacement des PDF"
        '
        'ucfPDFFolder3D
        '
        Me.ucfPDFFolder3D.Location = New System.Drawing.Point(150, 62)
        Me.ucfPDFFolder3D.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.ucfPDFFolder3D.MinimumSize = New System.Drawing.Size(0, 28)
        Me.ucfPDFFolder3D.Name = "ucfPDFFolder3D"
        Me.ucfPDFFolder3D.ShowAddNewFileExtension = False
        Me.ucfPDFFolder3D.Size = New System.Drawing.Size(430, 28)
        Me.ucfPDFFolder3D.TabIndex = 11
        Me.ucfPDFFolder3D.TextValue = ""
        '
        'UserPanel5
        '
        Me.UserPanel5.AlwaysRefresh = True
        Me.UserPanel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserPanel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanel5.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel5.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UserPanel5.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.UserPanel5.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel5.BorderWidht = 1
        Me.UserPanel5.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Blanc1
        Me.UserPanel5.Controls.Add(Me.swfpbOptions)
        Me.UserPanel5.Controls.Add(Me.swfcbExportPDFDrawing)
        Me.UserPanel5.Controls.Add(Me.swfcbExportPDF)
        Me.UserPanel5.Controls.Add(Me.swfcbPDFCheckConfig)
        Me.UserPanel5.Controls.Add(Me.swfPDFExportXML)
        Me.UserPanel5.Controls.Add(Me.Label1)
        Me.UserPanel5.Controls.Add(Me.swfupExport)
        Me.UserPanel5.Controls.Add(Me.ucfPDFName)
        Me.UserPanel5.Controls.Add(Me.UserPanel2)
        Me.UserPanel5.Controls.Add(Me.Label2)
        Me.UserPanel5.Controls.Add(Me.ucfPDFFolder)
        Me.UserPanel5.Controls.Add(Me.UserPanel3)
        Me.UserPanel5.Expand = True
        Me.UserPanel5.ExpandHight = 200
        Me.UserPanel5.ForeColor = System.Drawing.Color.Black
        Me.UserPanel5.Location = New System.Drawing.Point(9, 67)
        Me.UserPanel5.Name = "UserPanel5"
        Me.UserPanel5.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.BdGris1
        Me.UserPanel5.ShowHighlight = False
        Me.UserPanel5.Size = New System.Drawing.Size(594, 302)
        Me.UserPanel5.StepLine = 15
        Me.UserPanel5.TabIndex = 1
        Me.UserPanel5.Text = "PDF de mise en plan SolidWorks"
        Me.UserPanel5.Title = "PDF de mise en plan SolidWorks"
        Me.UserPanel5.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel5.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swfpbOptions
        '
        Me.swfpbOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpbOptions.BackColor = System.Drawing.Color.Transparent
        Me.swfpbOptions.Image = CType(resources.GetObject("swfpbOptions.Image"), System.Drawing.Image)
        Me.swfpbOptions.Location = New System.Drawing.Point(568, 3)
        Me.swfpbOptions.Name = "swfpbOptions"
        Me.swfpbOptions.Size = New System.Drawing.Size(20, 20)
        Me.swfpbOptions.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.swfpbOptions.TabIndex = 137
        Me.swfpbOptions.TabStop = False
        Me.swfpbOptions.Tag = "PDF"
        '
        'swfcbExportPDFDrawing
        '
        Me.swfcbExportPDFDrawing.AutoSize = True
        Me.swfcbExportPDFDrawing.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.swfcbExportPDFDrawing.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfcbExportPDFDrawing.Location = New System.Drawing.Point(31, 159)
        Me.swfcbExportPDFDrawing.Name = "swfcbExportPDFDrawing"
        Me.swfcbExportPDFDrawing.Size = New System.Drawing.Size(145, 22)
        Me.swfcbExportPDFDrawing.TabIndex = 4
        Me.swfcbExportPDFDrawing.Text = "Création des PDF"
        Me.swfcbExportPDFDrawing.UseVisualStyleBackColor = True
        '
        'swfcbExportPDF
        '
        Me.swfcbExportPDF.AutoSize = True
        Me.swfcbExportPDF.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.swfcbExportPDF.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfcbExportPDF.Location = New System.Drawing.Point(39, 220)
        Me.swfcbExportPDF.Name = "swfcbExportPDF"
        Me.swfcbExportPDF.Size = New System.Drawing.Size(274, 22)
        Me.swfcbExportPDF.TabIndex = 8
        Me.swfcbExportPDF.Text = "Export les PDF (Hors du coffre PDM)"
        Me.swfcbExportPDF.UseVisualStyleBackColor = True
        '
        'swfcbPDFCheckConfig
        '
        Me.swfcbPDFCheckConfig.AutoSize = True
        Me.swfcbPDFCheckConfig.Location = New System.Drawing.Point(23, 98)
        Me.swfcbPDFCheckConfig.Name = "swfcbPDFCheckConfig"
        Me.swfcbPDFCheckConfig.Size = New System.Drawing.Size(411, 17)
        Me.swfcbPDFCheckConfig.TabIndex = 7
        Me.swfcbPDFCheckConfig.Text = "Prendre en compte uniquement les plans qui référence la configuration de l'articl" &
    "e "
        Me.swfcbPDFCheckConfig.UseVisualStyleBackColor = True
        '
        'swfPDFExportXML
        '
        Me.swfPDFExportXML.AutoSize = True
        Me.swfPDFExportXML.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.swfPDFExportXML.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfPDFExportXML.Location = New System.Drawing.Point(33, 124)
        Me.swfPDFExportXML.Name = "swfPDFExportXML"
        Me.swfPDFExportXML.Size = New System.Drawing.Size(433, 22)
        Me.swfPDFExportXML.TabIndex = 3
        Me.swfPDFExportXML.Text = "Récupérer les informations des PDF dans les fichiers d’export"
        Me.swfPDFExportXML.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 13)
        Me.Label1.TabIndex = 125
        Me.Label1.Text = "Nom du fichier"
        '
        'swfupExport
        '
        Me.swfupExport.AlwaysRefresh = True
        Me.swfupExport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfupExport.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.swfupExport.BackColorTitle = System.Drawing.Color.Empty
        Me.swfupExport.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.swfupExport.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.swfupExport.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfupExport.BorderWidht = 1
        Me.swfupExport.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Blanc1
        Me.swfupExport.Controls.Add(Me.swflInfo)
        Me.swfupExport.Controls.Add(Me.swftxtFolderExport)
        Me.swfupExport.Controls.Add(Me.Label3)
        Me.swfupExport.Expand = True
        Me.swfupExport.ExpandHight = 200
        Me.swfupExport.ForeColor = System.Drawing.Color.Black
        Me.swfupExport.Location = New System.Drawing.Point(3, 217)
        Me.swfupExport.Name = "swfupExport"
        Me.swfupExport.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.BdGris3
        Me.swfupExport.ShowHighlight = False
        Me.swfupExport.Size = New System.Drawing.Size(588, 82)
        Me.swfupExport.StepLine = 15
        Me.swfupExport.TabIndex = 1
        Me.swfupExport.Title = ""
        Me.swfupExport.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.swfupExport.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'swflInfo
        '
        Me.swflInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swflInfo.Location = New System.Drawing.Point(20, 55)
        Me.swflInfo.Name = "swflInfo"
        Me.swflInfo.Size = New System.Drawing.Size(565, 27)
        Me.swflInfo.TabIndex = 128
        Me.swflInfo.Text = "Vous pouvez utiliser |I#BOMname| pour nommer le nouveau fichier avec le nom du fic" &
    "hier d'export"
        Me.swflInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'swftxtFolderExport
        '
        Me.swftxtFolderExport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtFolderExport.Location = New System.Drawing.Point(165, 31)
        Me.swftxtFolderExport.Name = "swftxtFolderExport"
        Me.swftxtFolderExport.Size = New System.Drawing.Size(409, 20)
        Me.swftxtFolderExport.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(34, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(111, 13)
        Me.Label3.TabIndex = 127
        Me.Label3.Text = "Emplacement d'export"
        '
        'ucfPDFName
        '
        Me.ucfPDFName.Location = New System.Drawing.Point(150, 29)
        Me.ucfPDFName.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.ucfPDFName.MinimumSize = New System.Drawing.Size(0, 28)
        Me.ucfPDFName.Name = "ucfPDFName"
        Me.ucfPDFName.ShowAddNewFileExtension = False
        Me.ucfPDFName.Size = New System.Drawing.Size(435, 28)
        Me.ucfPDFName.TabIndex = 1
        Me.ucfPDFName.Tag = ""
        Me.ucfPDFName.TextValue = ""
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
        Me.UserPanel2.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Blanc1
        Me.UserPanel2.Expand = True
        Me.UserPanel2.ExpandHight = 200
        Me.UserPanel2.ForeColor = System.Drawing.Color.Black
        Me.UserPanel2.Location = New System.Drawing.Point(3, 121)
        Me.UserPanel2.Name = "UserPanel2"
        Me.UserPanel2.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.BdGris3
        Me.UserPanel2.ShowHighlight = False
        Me.UserPanel2.Size = New System.Drawing.Size(588, 33)
        Me.UserPanel2.StepLine = 15
        Me.UserPanel2.TabIndex = 1
        Me.UserPanel2.Title = ""
        Me.UserPanel2.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.UserPanel2.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(115, 13)
        Me.Label2.TabIndex = 125
        Me.Label2.Text = "Emplacement des PDF"
        '
        'ucfPDFFolder
        '
        Me.ucfPDFFolder.Location = New System.Drawing.Point(150, 60)
        Me.ucfPDFFolder.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.ucfPDFFolder.MinimumSize = New System.Drawing.Size(0, 28)
        Me.ucfPDFFolder.Name = "ucfPDFFolder"
        Me.ucfPDFFolder.ShowAddNewFileExtension = False
        Me.ucfPDFFolder.Size = New System.Drawing.Size(435, 28)
        Me.ucfPDFFolder.TabIndex = 2
        Me.ucfPDFFolder.TextValue = ""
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
        Me.UserPanel3.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Blanc1
        Me.UserPanel3.Controls.Add(Me.swfcbOverWriteOldVersion)
        Me.UserPanel3.Controls.Add(Me.swfcbGenerateMultiSheet)
        Me.UserPanel3.Expand = True
        Me.UserPanel3.ExpandHight = 200
        Me.UserPanel3.ForeColor = System.Drawing.Color.Black
        Me.UserPanel3.Location = New System.Drawing.Point(3, 158)
        Me.UserPanel3.Name = "UserPanel3"
        Me.UserPanel3.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.BdGris3
        Me.UserPanel3.ShowHighlight = False
        Me.UserPanel3.Size = New System.Drawing.Size(588, 56)
        Me.UserPanel3.StepLine = 15
        Me.UserPanel3.TabIndex = 1
        Me.UserPanel3.Title = ""
        Me.UserPanel3.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.UserPanel3.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'swfcbOverWriteOldVersion
        '
        Me.swfcbOverWriteOldVersion.AutoSize = True
        Me.swfcbOverWriteOldVersion.Location = New System.Drawing.Point(57, 33)
        Me.swfcbOverWriteOldVersion.Name = "swfcbOverWriteOldVersion"
        Me.swfcbOverWriteOldVersion.Size = New System.Drawing.Size(167, 17)
        Me.swfcbOverWriteOldVersion.TabIndex = 5
        Me.swfcbOverWriteOldVersion.Text = "Ecraser la version précédente"
        Me.swfcbOverWriteOldVersion.UseVisualStyleBackColor = True
        '
        'swfcbGenerateMultiSheet
        '
        Me.swfcbGenerateMultiSheet.AutoSize = True
        Me.swfcbGenerateMultiSheet.Location = New System.Drawing.Point(320, 33)
        Me.swfcbGenerateMultiSheet.Name = "swfcbGenerateMultiSheet"
        Me.swfcbGenerateMultiSheet.Size = New System.Drawing.Size(145, 17)
        Me.swfcbGenerateMultiSheet.TabIndex = 6
        Me.swfcbGenerateMultiSheet.Text = "Créer un fichier par feuille"
        Me.swfcbGenerateMultiSheet.UseVisualStyleBackColor = True
        '
        'ElementHost1
        '
        Me.ElementHost1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ElementHost1.Location = New System.Drawing.Point(0, 0)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(616, 61)
        Me.ElementHost1.TabIndex = 136
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.Title1
        '
        'ucTaskExportPDF
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.ElementHost1)
        Me.Controls.Add(Me.UserPanel6)
        Me.Controls.Add(Me.UserPanel5)
        Me.Name = "ucTaskExportPDF"
        Me.Size = New System.Drawing.Size(616, 691)
        Me.UserPanel6.ResumeLayout(False)
        Me.UserPanel6.PerformLayout()
        Me.UserPanel4.ResumeLayout(False)
        Me.UserPanel4.PerformLayout()
        Me.swfupExport3D.ResumeLayout(False)
        Me.swfupExport3D.PerformLayout()
        Me.UserPanel5.ResumeLayout(False)
        Me.UserPanel5.PerformLayout()
        CType(Me.swfpbOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.swfupExport.ResumeLayout(False)
        Me.swfupExport.PerformLayout()
        Me.UserPanel3.ResumeLayout(False)
        Me.UserPanel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ucfPDFName As Talsaro.EPDM.Gateway.ucSelectFieldName
    Friend WithEvents ucfPDFFolder As Talsaro.EPDM.Gateway.ucSelectFieldName
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents swfcbExportPDF As System.Windows.Forms.CheckBox
    Friend WithEvents swfcbOverWriteOldVersion As System.Windows.Forms.CheckBox
    Friend WithEvents swfupExport As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents swfcbGenerateMultiSheet As System.Windows.Forms.CheckBox
    Friend WithEvents swftxtFolderExport As System.Windows.Forms.TextBox
    Friend WithEvents UserPanel2 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfPDFExportXML As System.Windows.Forms.CheckBox
    Friend WithEvents swfcbPDFCheckConfig As System.Windows.Forms.CheckBox
    Friend WithEvents UserPanel4 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfcbSave3DPDFHeader As System.Windows.Forms.CheckBox
    Friend WithEvents swfcbSaveFormatPDF3D As System.Windows.Forms.CheckBox
    Friend WithEvents UserPanel3 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfcbExportPDFDrawing As System.Windows.Forms.CheckBox
    Friend WithEvents swfcbExportPDFPart As System.Windows.Forms.CheckBox
    Friend WithEvents UserPanel6 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents UserPanel5 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfcbExportPDF3D As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents swfPDFExportXML3D As System.Windows.Forms.CheckBox
    Friend WithEvents swfcbOverWriteOldVersion3D As System.Windows.Forms.CheckBox
    Friend WithEvents ucfPDFName3D As Talsaro.EPDM.Gateway.ucSelectFieldName
    Friend WithEvents swfupExport3D As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swftxtFolderExport3D As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents UserPanel7 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ucfPDFFolder3D As Talsaro.EPDM.Gateway.ucSelectFieldName
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend Title1 As SYVERIO.Controls.RdWpfTitle.UserControlTitle
    Friend WithEvents swflInfo2 As System.Windows.Forms.Label
    Friend WithEvents swflInfo As System.Windows.Forms.Label
    Friend WithEvents swfpbOptions As System.Windows.Forms.PictureBox

End Class
