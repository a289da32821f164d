<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAttachedFiles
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAttachedFiles))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.swfcbType = New System.Windows.Forms.ComboBox()
        Me.swfExportInXML = New System.Windows.Forms.CheckBox()
        Me.UserPanel2 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfcbExportOutOfVault = New System.Windows.Forms.CheckBox()
        Me.swfupExport = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfcbDeleteFile = New System.Windows.Forms.CheckBox()
        Me.swflInfo = New System.Windows.Forms.Label()
        Me.swftxtFolderExport = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbOptions = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.UserPanel6 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.swfcbGeneratePDF = New System.Windows.Forms.RadioButton()
        Me.swfcbOverWriteOldVersion = New System.Windows.Forms.CheckBox()
        Me.swfcbSearchPDF = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.ucfPDFName = New Talsaro.EPDM.Gateway.ucSelectFieldName()
        Me.ucfPDFFolder = New Talsaro.EPDM.Gateway.ucSelectFieldName()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.p3DOptions = New System.Windows.Forms.Panel()
        Me.swfcbSave3DPDFHeader = New System.Windows.Forms.CheckBox()
        Me.swfcbSaveFormatPDF3D = New System.Windows.Forms.CheckBox()
        Me.p2DOptions = New System.Windows.Forms.Panel()
        Me.swfcbGenerateMultiSheet = New System.Windows.Forms.CheckBox()
        Me.swfcbPDFCheckConfig = New System.Windows.Forms.CheckBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.UserPanel8 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.swftExtentionToCheck = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ucfFolder = New Talsaro.EPDM.Gateway.ucSelectFieldName()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ucfName = New Talsaro.EPDM.Gateway.ucSelectFieldName()
        Me.UserPanel1 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfbCancel = New System.Windows.Forms.Button()
        Me.swfbOK = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.swfupExport.SuspendLayout()
        Me.tbOptions.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.UserPanel6.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.p3DOptions.SuspendLayout()
        Me.p2DOptions.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.UserPanel8.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.UserPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Controls.Add(Me.swfExportInXML)
        Me.Panel1.Controls.Add(Me.UserPanel2)
        Me.Panel1.Controls.Add(Me.swfcbExportOutOfVault)
        Me.Panel1.Controls.Add(Me.swfupExport)
        Me.Panel1.Controls.Add(Me.tbOptions)
        Me.Panel1.Location = New System.Drawing.Point(10, 33)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(650, 391)
        Me.Panel1.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.swfcbType, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(5, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(638, 34)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 13)
        Me.Label7.TabIndex = 126
        Me.Label7.Text = "Type de document"
        '
        'swfcbType
        '
        Me.swfcbType.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfcbType.FormattingEnabled = True
        Me.swfcbType.Items.AddRange(New Object() {"PDF des mises en plan SOLIDWORKS", "PDM des fichiers 3D SOLIDWORKS", "Autre format"})
        Me.swfcbType.Location = New System.Drawing.Point(105, 6)
        Me.swfcbType.Name = "swfcbType"
        Me.swfcbType.Size = New System.Drawing.Size(530, 21)
        Me.swfcbType.TabIndex = 127
        '
        'swfExportInXML
        '
        Me.swfExportInXML.AutoSize = True
        Me.swfExportInXML.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.swfExportInXML.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.swfExportInXML.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfExportInXML.Location = New System.Drawing.Point(31, 254)
        Me.swfExportInXML.Name = "swfExportInXML"
        Me.swfExportInXML.Size = New System.Drawing.Size(348, 22)
        Me.swfExportInXML.TabIndex = 3
        Me.swfExportInXML.Text = "Ajouter les informations dans les fichiers d’export"
        Me.swfExportInXML.UseVisualStyleBackColor = False
        '
        'UserPanel2
        '
        Me.UserPanel2.AlwaysRefresh = True
        Me.UserPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserPanel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanel2.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel2.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.UserPanel2.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.UserPanel2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(130, Byte), Integer))
        Me.UserPanel2.BorderWidht = 1
        Me.UserPanel2.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Color1
        Me.UserPanel2.Expand = True
        Me.UserPanel2.ExpandHight = 200
        Me.UserPanel2.ForeColor = System.Drawing.Color.Black
        Me.UserPanel2.Location = New System.Drawing.Point(6, 250)
        Me.UserPanel2.Name = "UserPanel2"
        Me.UserPanel2.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.None
        Me.UserPanel2.ShowHighlight = False
        Me.UserPanel2.Size = New System.Drawing.Size(641, 33)
        Me.UserPanel2.StepLine = 15
        Me.UserPanel2.TabIndex = 1
        Me.UserPanel2.Title = ""
        Me.UserPanel2.TitleColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.UserPanel2.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'swfcbExportOutOfVault
        '
        Me.swfcbExportOutOfVault.AutoSize = True
        Me.swfcbExportOutOfVault.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.swfcbExportOutOfVault.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.swfcbExportOutOfVault.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfcbExportOutOfVault.Location = New System.Drawing.Point(34, 292)
        Me.swfcbExportOutOfVault.Name = "swfcbExportOutOfVault"
        Me.swfcbExportOutOfVault.Size = New System.Drawing.Size(298, 22)
        Me.swfcbExportOutOfVault.TabIndex = 8
        Me.swfcbExportOutOfVault.Text = "Export des fichiers trouvés hors du coffre"
        Me.swfcbExportOutOfVault.UseVisualStyleBackColor = False
        '
        'swfupExport
        '
        Me.swfupExport.AlwaysRefresh = True
        Me.swfupExport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfupExport.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.swfupExport.BackColorTitle = System.Drawing.Color.Empty
        Me.swfupExport.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.swfupExport.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.swfupExport.BorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(130, Byte), Integer))
        Me.swfupExport.BorderWidht = 1
        Me.swfupExport.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Color1
        Me.swfupExport.Controls.Add(Me.swfcbDeleteFile)
        Me.swfupExport.Controls.Add(Me.swflInfo)
        Me.swfupExport.Controls.Add(Me.swftxtFolderExport)
        Me.swfupExport.Controls.Add(Me.Label3)
        Me.swfupExport.Expand = True
        Me.swfupExport.ExpandHight = 200
        Me.swfupExport.ForeColor = System.Drawing.Color.Black
        Me.swfupExport.Location = New System.Drawing.Point(5, 289)
        Me.swfupExport.Name = "swfupExport"
        Me.swfupExport.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.None
        Me.swfupExport.ShowHighlight = False
        Me.swfupExport.Size = New System.Drawing.Size(642, 99)
        Me.swfupExport.StepLine = 15
        Me.swfupExport.TabIndex = 1
        Me.swfupExport.Title = ""
        Me.swfupExport.TitleColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.swfupExport.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'swfcbDeleteFile
        '
        Me.swfcbDeleteFile.AutoSize = True
        Me.swfcbDeleteFile.Location = New System.Drawing.Point(37, 79)
        Me.swfcbDeleteFile.Name = "swfcbDeleteFile"
        Me.swfcbDeleteFile.Size = New System.Drawing.Size(229, 17)
        Me.swfcbDeleteFile.TabIndex = 129
        Me.swfcbDeleteFile.Text = "Supprimer le fichier dans PDM aprés export"
        Me.swfcbDeleteFile.UseVisualStyleBackColor = True
        '
        'swflInfo
        '
        Me.swflInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swflInfo.Location = New System.Drawing.Point(20, 55)
        Me.swflInfo.Name = "swflInfo"
        Me.swflInfo.Size = New System.Drawing.Size(619, 27)
        Me.swflInfo.TabIndex = 128
        Me.swflInfo.Text = "Vous pouvez utiliser |I#BOMname| pour nommer le nouveau fichier avec le nom du fic" & _
    "hier d'export"
        Me.swflInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'swftxtFolderExport
        '
        Me.swftxtFolderExport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtFolderExport.Location = New System.Drawing.Point(165, 31)
        Me.swftxtFolderExport.Name = "swftxtFolderExport"
        Me.swftxtFolderExport.Size = New System.Drawing.Size(463, 20)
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
        'tbOptions
        '
        Me.tbOptions.Controls.Add(Me.TabPage1)
        Me.tbOptions.Controls.Add(Me.TabPage2)
        Me.tbOptions.Location = New System.Drawing.Point(3, 18)
        Me.tbOptions.Name = "tbOptions"
        Me.tbOptions.SelectedIndex = 0
        Me.tbOptions.Size = New System.Drawing.Size(644, 231)
        Me.tbOptions.TabIndex = 67
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.UserPanel6)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(636, 205)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "3DSW"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'UserPanel6
        '
        Me.UserPanel6.AlwaysRefresh = True
        Me.UserPanel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanel6.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel6.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.UserPanel6.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.UserPanel6.BorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(130, Byte), Integer))
        Me.UserPanel6.BorderWidht = 1
        Me.UserPanel6.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Color1
        Me.UserPanel6.Controls.Add(Me.PictureBox1)
        Me.UserPanel6.Controls.Add(Me.swfcbGeneratePDF)
        Me.UserPanel6.Controls.Add(Me.swfcbOverWriteOldVersion)
        Me.UserPanel6.Controls.Add(Me.swfcbSearchPDF)
        Me.UserPanel6.Controls.Add(Me.TableLayoutPanel3)
        Me.UserPanel6.Controls.Add(Me.p3DOptions)
        Me.UserPanel6.Controls.Add(Me.p2DOptions)
        Me.UserPanel6.Expand = True
        Me.UserPanel6.ExpandHight = 200
        Me.UserPanel6.ForeColor = System.Drawing.Color.Black
        Me.UserPanel6.Location = New System.Drawing.Point(3, 3)
        Me.UserPanel6.Name = "UserPanel6"
        Me.UserPanel6.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.None
        Me.UserPanel6.ShowHighlight = False
        Me.UserPanel6.Size = New System.Drawing.Size(627, 196)
        Me.UserPanel6.StepLine = 15
        Me.UserPanel6.TabIndex = 67
        Me.UserPanel6.Text = "PDF de Fichier 3D SolidWorks"
        Me.UserPanel6.Title = "PDF de Fichier 3D SolidWorks"
        Me.UserPanel6.TitleColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.UserPanel6.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(599, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 138
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Tag = "PDF"
        '
        'swfcbGeneratePDF
        '
        Me.swfcbGeneratePDF.AutoSize = True
        Me.swfcbGeneratePDF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.swfcbGeneratePDF.ForeColor = System.Drawing.Color.Black
        Me.swfcbGeneratePDF.Location = New System.Drawing.Point(234, 31)
        Me.swfcbGeneratePDF.Name = "swfcbGeneratePDF"
        Me.swfcbGeneratePDF.Size = New System.Drawing.Size(121, 17)
        Me.swfcbGeneratePDF.TabIndex = 142
        Me.swfcbGeneratePDF.TabStop = True
        Me.swfcbGeneratePDF.Text = "Génération des PDF"
        Me.swfcbGeneratePDF.UseVisualStyleBackColor = True
        '
        'swfcbOverWriteOldVersion
        '
        Me.swfcbOverWriteOldVersion.AutoSize = True
        Me.swfcbOverWriteOldVersion.Location = New System.Drawing.Point(24, 121)
        Me.swfcbOverWriteOldVersion.Name = "swfcbOverWriteOldVersion"
        Me.swfcbOverWriteOldVersion.Size = New System.Drawing.Size(167, 17)
        Me.swfcbOverWriteOldVersion.TabIndex = 5
        Me.swfcbOverWriteOldVersion.Text = "Ecraser la version précédente"
        Me.swfcbOverWriteOldVersion.UseVisualStyleBackColor = True
        '
        'swfcbSearchPDF
        '
        Me.swfcbSearchPDF.AutoSize = True
        Me.swfcbSearchPDF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.swfcbSearchPDF.ForeColor = System.Drawing.Color.Black
        Me.swfcbSearchPDF.Location = New System.Drawing.Point(24, 31)
        Me.swfcbSearchPDF.Name = "swfcbSearchPDF"
        Me.swfcbSearchPDF.Size = New System.Drawing.Size(156, 17)
        Me.swfcbSearchPDF.TabIndex = 141
        Me.swfcbSearchPDF.TabStop = True
        Me.swfcbSearchPDF.Text = "Recherche des documents "
        Me.swfcbSearchPDF.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.ucfPDFName, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.ucfPDFFolder, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label6, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label5, 0, 1)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(21, 54)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(603, 60)
        Me.TableLayoutPanel3.TabIndex = 68
        '
        'ucfPDFName
        '
        Me.ucfPDFName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfPDFName.Location = New System.Drawing.Point(124, 3)
        Me.ucfPDFName.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.ucfPDFName.MinimumSize = New System.Drawing.Size(0, 28)
        Me.ucfPDFName.Name = "ucfPDFName"
        Me.ucfPDFName.ShowAddNewFileExtension = False
        Me.ucfPDFName.Size = New System.Drawing.Size(476, 28)
        Me.ucfPDFName.TabIndex = 10
        Me.ucfPDFName.TextValue = ""
        '
        'ucfPDFFolder
        '
        Me.ucfPDFFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfPDFFolder.Location = New System.Drawing.Point(124, 33)
        Me.ucfPDFFolder.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.ucfPDFFolder.MinimumSize = New System.Drawing.Size(0, 28)
        Me.ucfPDFFolder.Name = "ucfPDFFolder"
        Me.ucfPDFFolder.ShowAddNewFileExtension = False
        Me.ucfPDFFolder.Size = New System.Drawing.Size(476, 28)
        Me.ucfPDFFolder.TabIndex = 11
        Me.ucfPDFFolder.TextValue = ""
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(75, 13)
        Me.Label6.TabIndex = 125
        Me.Label6.Text = "Nom du fichier"
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(115, 13)
        Me.Label5.TabIndex = 125
        Me.Label5.Text = "Emplacement des PDF"
        '
        'p3DOptions
        '
        Me.p3DOptions.Controls.Add(Me.swfcbSave3DPDFHeader)
        Me.p3DOptions.Controls.Add(Me.swfcbSaveFormatPDF3D)
        Me.p3DOptions.Location = New System.Drawing.Point(21, 143)
        Me.p3DOptions.Name = "p3DOptions"
        Me.p3DOptions.Size = New System.Drawing.Size(603, 50)
        Me.p3DOptions.TabIndex = 1
        '
        'swfcbSave3DPDFHeader
        '
        Me.swfcbSave3DPDFHeader.AutoSize = True
        Me.swfcbSave3DPDFHeader.Location = New System.Drawing.Point(3, 28)
        Me.swfcbSave3DPDFHeader.Name = "swfcbSave3DPDFHeader"
        Me.swfcbSave3DPDFHeader.Size = New System.Drawing.Size(450, 17)
        Me.swfcbSave3DPDFHeader.TabIndex = 16
        Me.swfcbSave3DPDFHeader.Text = "Créer uniquement les PDF des assemblage de tête et des pièces sans parent dans l'" & _
    "export"
        Me.swfcbSave3DPDFHeader.UseVisualStyleBackColor = True
        '
        'swfcbSaveFormatPDF3D
        '
        Me.swfcbSaveFormatPDF3D.AutoSize = True
        Me.swfcbSaveFormatPDF3D.Location = New System.Drawing.Point(3, 5)
        Me.swfcbSaveFormatPDF3D.Name = "swfcbSaveFormatPDF3D"
        Me.swfcbSaveFormatPDF3D.Size = New System.Drawing.Size(164, 17)
        Me.swfcbSaveFormatPDF3D.TabIndex = 15
        Me.swfcbSaveFormatPDF3D.Text = "Enregistrer au format PDF 3D"
        Me.swfcbSaveFormatPDF3D.UseVisualStyleBackColor = True
        '
        'p2DOptions
        '
        Me.p2DOptions.Controls.Add(Me.swfcbGenerateMultiSheet)
        Me.p2DOptions.Controls.Add(Me.swfcbPDFCheckConfig)
        Me.p2DOptions.Location = New System.Drawing.Point(21, 143)
        Me.p2DOptions.Name = "p2DOptions"
        Me.p2DOptions.Size = New System.Drawing.Size(603, 45)
        Me.p2DOptions.TabIndex = 142
        '
        'swfcbGenerateMultiSheet
        '
        Me.swfcbGenerateMultiSheet.AutoSize = True
        Me.swfcbGenerateMultiSheet.Location = New System.Drawing.Point(3, 28)
        Me.swfcbGenerateMultiSheet.Name = "swfcbGenerateMultiSheet"
        Me.swfcbGenerateMultiSheet.Size = New System.Drawing.Size(145, 17)
        Me.swfcbGenerateMultiSheet.TabIndex = 6
        Me.swfcbGenerateMultiSheet.Text = "Créer un fichier par feuille"
        Me.swfcbGenerateMultiSheet.UseVisualStyleBackColor = True
        '
        'swfcbPDFCheckConfig
        '
        Me.swfcbPDFCheckConfig.AutoSize = True
        Me.swfcbPDFCheckConfig.Location = New System.Drawing.Point(3, 5)
        Me.swfcbPDFCheckConfig.Name = "swfcbPDFCheckConfig"
        Me.swfcbPDFCheckConfig.Size = New System.Drawing.Size(411, 17)
        Me.swfcbPDFCheckConfig.TabIndex = 7
        Me.swfcbPDFCheckConfig.Text = "Prendre en compte uniquement les plans qui référence la configuration de l'articl" & _
    "e "
        Me.swfcbPDFCheckConfig.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.UserPanel8)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(636, 205)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "2DSW"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'UserPanel8
        '
        Me.UserPanel8.AlwaysRefresh = True
        Me.UserPanel8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserPanel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanel8.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel8.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.UserPanel8.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.UserPanel8.BorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(130, Byte), Integer))
        Me.UserPanel8.BorderWidht = 1
        Me.UserPanel8.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Color1
        Me.UserPanel8.Controls.Add(Me.Label1)
        Me.UserPanel8.Controls.Add(Me.TableLayoutPanel2)
        Me.UserPanel8.Expand = True
        Me.UserPanel8.ExpandHight = 200
        Me.UserPanel8.ForeColor = System.Drawing.Color.Black
        Me.UserPanel8.Location = New System.Drawing.Point(3, 3)
        Me.UserPanel8.Name = "UserPanel8"
        Me.UserPanel8.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.None
        Me.UserPanel8.ShowHighlight = False
        Me.UserPanel8.Size = New System.Drawing.Size(627, 196)
        Me.UserPanel8.StepLine = 15
        Me.UserPanel8.TabIndex = 2
        Me.UserPanel8.Text = "Recherche du document"
        Me.UserPanel8.Title = "Recherche du document"
        Me.UserPanel8.TitleColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.UserPanel8.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(28, 169)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(581, 20)
        Me.Label1.TabIndex = 131
        Me.Label1.Text = "Indiquer le nom du fichier à rechercher avec son extension et son emplacement"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label13, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.swftExtentionToCheck, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label12, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ucfFolder, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label11, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label8, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.ucfName, 1, 2)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(25, 27)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 4
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(587, 137)
        Me.TableLayoutPanel2.TabIndex = 126
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.SetColumnSpan(Me.Label13, 2)
        Me.Label13.Location = New System.Drawing.Point(3, 40)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(581, 20)
        Me.Label13.TabIndex = 130
        Me.Label13.Text = "Séparateur ; et caractère joker * par exemple *dwg;*dxf"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'swftExtentionToCheck
        '
        Me.swftExtentionToCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftExtentionToCheck.Location = New System.Drawing.Point(164, 5)
        Me.swftExtentionToCheck.Name = "swftExtentionToCheck"
        Me.swftExtentionToCheck.Size = New System.Drawing.Size(420, 20)
        Me.swftExtentionToCheck.TabIndex = 127
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(155, 13)
        Me.Label12.TabIndex = 126
        Me.Label12.Text = "Extensions des fichiers à traiter:"
        '
        'ucfFolder
        '
        Me.ucfFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfFolder.Location = New System.Drawing.Point(164, 108)
        Me.ucfFolder.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.ucfFolder.MinimumSize = New System.Drawing.Size(0, 28)
        Me.ucfFolder.Name = "ucfFolder"
        Me.ucfFolder.ShowAddNewFileExtension = False
        Me.ucfFolder.Size = New System.Drawing.Size(420, 28)
        Me.ucfFolder.TabIndex = 11
        Me.ucfFolder.TextValue = ""
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 116)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(71, 13)
        Me.Label11.TabIndex = 125
        Me.Label11.Text = "Emplacement"
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 81)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(150, 13)
        Me.Label8.TabIndex = 125
        Me.Label8.Text = "Nom du fichier avec extension"
        '
        'ucfName
        '
        Me.ucfName.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfName.Location = New System.Drawing.Point(164, 73)
        Me.ucfName.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.ucfName.MinimumSize = New System.Drawing.Size(0, 28)
        Me.ucfName.Name = "ucfName"
        Me.ucfName.ShowAddNewFileExtension = False
        Me.ucfName.Size = New System.Drawing.Size(420, 28)
        Me.ucfName.TabIndex = 10
        Me.ucfName.TextValue = ""
        '
        'UserPanel1
        '
        Me.UserPanel1.AlwaysRefresh = True
        Me.UserPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanel1.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel1.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.UserPanel1.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.UserPanel1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(130, Byte), Integer))
        Me.UserPanel1.BorderWidht = 1
        Me.UserPanel1.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Color1
        Me.UserPanel1.Controls.Add(Me.Panel1)
        Me.UserPanel1.Expand = True
        Me.UserPanel1.ExpandHight = 200
        Me.UserPanel1.ForeColor = System.Drawing.Color.Black
        Me.UserPanel1.Location = New System.Drawing.Point(2, 4)
        Me.UserPanel1.Name = "UserPanel1"
        Me.UserPanel1.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.[Single]
        Me.UserPanel1.ShowHighlight = False
        Me.UserPanel1.Size = New System.Drawing.Size(665, 427)
        Me.UserPanel1.StepLine = 15
        Me.UserPanel1.TabIndex = 2
        Me.UserPanel1.Title = ""
        Me.UserPanel1.TitleColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.UserPanel1.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!)
        '
        'swfbCancel
        '
        Me.swfbCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbCancel.Location = New System.Drawing.Point(560, 439)
        Me.swfbCancel.Name = "swfbCancel"
        Me.swfbCancel.Size = New System.Drawing.Size(100, 26)
        Me.swfbCancel.TabIndex = 102
        Me.swfbCancel.Text = "Annuler"
        Me.swfbCancel.UseVisualStyleBackColor = True
        '
        'swfbOK
        '
        Me.swfbOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbOK.Location = New System.Drawing.Point(454, 439)
        Me.swfbOK.Name = "swfbOK"
        Me.swfbOK.Size = New System.Drawing.Size(100, 26)
        Me.swfbOK.TabIndex = 101
        Me.swfbOK.Text = "OK"
        Me.swfbOK.UseVisualStyleBackColor = True
        '
        'frmAttachedFiles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(672, 476)
        Me.Controls.Add(Me.swfbCancel)
        Me.Controls.Add(Me.swfbOK)
        Me.Controls.Add(Me.UserPanel1)
        Me.Name = "frmAttachedFiles"
        Me.Text = "frmAttachedFiles"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.swfupExport.ResumeLayout(False)
        Me.swfupExport.PerformLayout()
        Me.tbOptions.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.UserPanel6.ResumeLayout(False)
        Me.UserPanel6.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.p3DOptions.ResumeLayout(False)
        Me.p3DOptions.PerformLayout()
        Me.p2DOptions.ResumeLayout(False)
        Me.p2DOptions.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.UserPanel8.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.UserPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tbOptions As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents UserPanel6 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents swfcbSave3DPDFHeader As System.Windows.Forms.CheckBox
    Friend WithEvents swfcbSaveFormatPDF3D As System.Windows.Forms.CheckBox
    Friend WithEvents ucfPDFName As Talsaro.EPDM.Gateway.ucSelectFieldName
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ucfPDFFolder As Talsaro.EPDM.Gateway.ucSelectFieldName
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents swfcbType As System.Windows.Forms.ComboBox
    Friend WithEvents swfcbExportOutOfVault As System.Windows.Forms.CheckBox
    Friend WithEvents swfExportInXML As System.Windows.Forms.CheckBox
    Friend WithEvents swfupExport As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swflInfo As System.Windows.Forms.Label
    Friend WithEvents swftxtFolderExport As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents UserPanel2 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ucfName As Talsaro.EPDM.Gateway.ucSelectFieldName
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ucfFolder As Talsaro.EPDM.Gateway.ucSelectFieldName
    Friend WithEvents UserPanel8 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents swftExtentionToCheck As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents p3DOptions As System.Windows.Forms.Panel
    Friend WithEvents swfcbGeneratePDF As System.Windows.Forms.RadioButton
    Friend WithEvents swfcbSearchPDF As System.Windows.Forms.RadioButton
    Friend WithEvents p2DOptions As System.Windows.Forms.Panel
    Friend WithEvents swfcbGenerateMultiSheet As System.Windows.Forms.CheckBox
    Friend WithEvents swfcbPDFCheckConfig As System.Windows.Forms.CheckBox
    Friend WithEvents swfcbOverWriteOldVersion As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents UserPanel1 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfbCancel As System.Windows.Forms.Button
    Friend WithEvents swfbOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents swfcbDeleteFile As System.Windows.Forms.CheckBox
End Class
