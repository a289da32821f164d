<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTaskBOM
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucTaskBOM))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.swfcbExportCutList = New System.Windows.Forms.CheckBox
        Me.UserPanel1 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel
        Me.rbNammedNom = New System.Windows.Forms.RadioButton
        Me.swfpbOptions = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.rbCalculatedNom = New System.Windows.Forms.RadioButton
        Me.tbxExportedNom = New System.Windows.Forms.ComboBox
        Me.UserPanel4 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel
        Me.swfcbTopAssembly = New System.Windows.Forms.CheckBox
        Me.swfbManageVarHeader = New System.Windows.Forms.Button
        Me.uExportBOM = New Talsaro.EPDM.Gateway.ucExportedVarCutListMgr
        Me.swfupTaskBOMOptions = New ePDMGatewayStandard2014.myPDMPanel.UserPanel
        Me.bSettingsSW3D = New System.Windows.Forms.Button
        Me.cbExport3D = New System.Windows.Forms.RadioButton
        Me.bSettingsSW2D = New System.Windows.Forms.Button
        Me.cbExport2D = New System.Windows.Forms.RadioButton
        Me.UserPanel2 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.UserPanel3 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel
        Me.swfpbOptions1 = New System.Windows.Forms.PictureBox
        Me.swfcbAskUserConfig = New System.Windows.Forms.CheckBox
        Me.rbAllConfig = New System.Windows.Forms.RadioButton
        Me.cbEpdmVar = New System.Windows.Forms.ComboBox
        Me.rbFiltredConfig = New System.Windows.Forms.RadioButton
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtFiltreValue = New System.Windows.Forms.TextBox
        Me.swfupOptionsConfig = New ePDMGatewayStandard2014.myPDMPanel.UserPanel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.swfcbAllVersions = New System.Windows.Forms.CheckBox
        Me.swfrbArtNom = New System.Windows.Forms.RadioButton
        Me.swfcbAllConfigurations = New System.Windows.Forms.RadioButton
        Me.swfrbArtRef = New System.Windows.Forms.RadioButton
        Me.swfcbConfigOrPerso = New System.Windows.Forms.CheckBox
        Me.swflAllAricles = New System.Windows.Forms.Label
        Me.swfbAllArticles = New System.Windows.Forms.RadioButton
        Me.swfbOnlyTaskArticles = New System.Windows.Forms.RadioButton
        Me.swfNoDefautConfig = New System.Windows.Forms.CheckBox
        Me.rbNammedConfig = New System.Windows.Forms.RadioButton
        Me.tbxExportedConfig = New System.Windows.Forms.TextBox
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost
        Me.Title1 = New SYVERIO.Controls.RdWpfTitle.UserControlTitle
        Me.swfcbErrorIfnoBOM = New System.Windows.Forms.CheckBox
        Me.UserPanel1.SuspendLayout()
        CType(Me.swfpbOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UserPanel4.SuspendLayout()
        Me.swfupTaskBOMOptions.SuspendLayout()
        Me.UserPanel2.SuspendLayout()
        Me.UserPanel3.SuspendLayout()
        CType(Me.swfpbOptions1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.swfupOptionsConfig.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'swfcbExportCutList
        '
        Me.swfcbExportCutList.AutoSize = True
        Me.swfcbExportCutList.BackColor = System.Drawing.Color.Transparent
        Me.swfcbExportCutList.BackgroundImage = CType(resources.GetObject("swfcbExportCutList.BackgroundImage"), System.Drawing.Image)
        Me.swfcbExportCutList.Font = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        Me.swfcbExportCutList.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfcbExportCutList.Location = New System.Drawing.Point(13, 568)
        Me.swfcbExportCutList.Name = "swfcbExportCutList"
        Me.swfcbExportCutList.Padding = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.swfcbExportCutList.Size = New System.Drawing.Size(527, 25)
        Me.swfcbExportCutList.TabIndex = 14
        Me.swfcbExportCutList.Text = "Exporter les articles de pièce soudée dans la nomenclature"
        Me.swfcbExportCutList.UseVisualStyleBackColor = False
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
        Me.UserPanel1.Controls.Add(Me.rbNammedNom)
        Me.UserPanel1.Controls.Add(Me.swfpbOptions)
        Me.UserPanel1.Controls.Add(Me.Label2)
        Me.UserPanel1.Controls.Add(Me.Label5)
        Me.UserPanel1.Controls.Add(Me.rbCalculatedNom)
        Me.UserPanel1.Controls.Add(Me.tbxExportedNom)
        Me.UserPanel1.Controls.Add(Me.UserPanel4)
        Me.UserPanel1.Controls.Add(Me.uExportBOM)
        Me.UserPanel1.Controls.Add(Me.swfupTaskBOMOptions)
        Me.UserPanel1.Expand = True
        Me.UserPanel1.ExpandHight = 100
        Me.UserPanel1.ForeColor = System.Drawing.Color.Black
        Me.UserPanel1.Location = New System.Drawing.Point(9, 67)
        Me.UserPanel1.Name = "UserPanel1"
        Me.UserPanel1.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.Single
        Me.UserPanel1.ShowHighlight = False
        Me.UserPanel1.Size = New System.Drawing.Size(595, 101)
        Me.UserPanel1.StepLine = 15
        Me.UserPanel1.TabIndex = 97
        Me.UserPanel1.Text = "Type de nomenclature"
        Me.UserPanel1.Title = "Type de nomenclature"
        Me.UserPanel1.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel1.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'rbNammedNom
        '
        Me.rbNammedNom.AutoSize = True
        Me.rbNammedNom.Location = New System.Drawing.Point(18, 73)
        Me.rbNammedNom.Name = "rbNammedNom"
        Me.rbNammedNom.Size = New System.Drawing.Size(148, 17)
        Me.rbNammedNom.TabIndex = 2
        Me.rbNammedNom.TabStop = True
        Me.rbNammedNom.Text = "Nomenclature SolidWorks"
        Me.rbNammedNom.UseVisualStyleBackColor = True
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
        Me.swfpbOptions.TabIndex = 128
        Me.swfpbOptions.TabStop = False
        Me.swfpbOptions.Tag = "BOM"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(79, 270)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(352, 13)
        Me.Label2.TabIndex = 123
        Me.Label2.Text = "Correspondance des colonnes de la nomenclature avec les champs ERP"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(50, 54)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(421, 13)
        Me.Label5.TabIndex = 118
        Me.Label5.Text = "La nomenclature doit contenir les colonnes :  nom, configuration et compte de réf" & _
            "érence"
        '
        'rbCalculatedNom
        '
        Me.rbCalculatedNom.AutoSize = True
        Me.rbCalculatedNom.Location = New System.Drawing.Point(18, 31)
        Me.rbCalculatedNom.Name = "rbCalculatedNom"
        Me.rbCalculatedNom.Size = New System.Drawing.Size(161, 17)
        Me.rbCalculatedNom.TabIndex = 1
        Me.rbCalculatedNom.TabStop = True
        Me.rbCalculatedNom.Text = "Nomenclature calculée PDM"
        Me.rbCalculatedNom.UseVisualStyleBackColor = True
        '
        'tbxExportedNom
        '
        Me.tbxExportedNom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tbxExportedNom.FormattingEnabled = True
        Me.tbxExportedNom.Location = New System.Drawing.Point(206, 29)
        Me.tbxExportedNom.Name = "tbxExportedNom"
        Me.tbxExportedNom.Size = New System.Drawing.Size(225, 21)
        Me.tbxExportedNom.TabIndex = 2
        '
        'UserPanel4
        '
        Me.UserPanel4.AlwaysRefresh = True
        Me.UserPanel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanel4.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel4.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UserPanel4.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.UserPanel4.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel4.BorderWidht = 1
        Me.UserPanel4.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Color
        Me.UserPanel4.Controls.Add(Me.swfcbTopAssembly)
        Me.UserPanel4.Controls.Add(Me.swfbManageVarHeader)
        Me.UserPanel4.Expand = True
        Me.UserPanel4.ExpandHight = 200
        Me.UserPanel4.Location = New System.Drawing.Point(8, 204)
        Me.UserPanel4.Name = "UserPanel4"
        Me.UserPanel4.PanelStyle = CType(3, ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle)
        Me.UserPanel4.ShowHighlight = False
        Me.UserPanel4.Size = New System.Drawing.Size(580, 26)
        Me.UserPanel4.StepLine = 15
        Me.UserPanel4.TabIndex = 126
        Me.UserPanel4.Title = ""
        Me.UserPanel4.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.UserPanel4.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swfcbTopAssembly
        '
        Me.swfcbTopAssembly.AutoSize = True
        Me.swfcbTopAssembly.BackColor = System.Drawing.Color.Transparent
        Me.swfcbTopAssembly.Font = New System.Drawing.Font("MS Reference Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.swfcbTopAssembly.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfcbTopAssembly.Location = New System.Drawing.Point(30, 4)
        Me.swfcbTopAssembly.Name = "swfcbTopAssembly"
        Me.swfcbTopAssembly.Size = New System.Drawing.Size(377, 20)
        Me.swfcbTopAssembly.TabIndex = 124
        Me.swfcbTopAssembly.Text = "Ajouter d'assemblage de tête (XML uniquement)"
        Me.swfcbTopAssembly.UseVisualStyleBackColor = False
        '
        'swfbManageVarHeader
        '
        Me.swfbManageVarHeader.Location = New System.Drawing.Point(428, 2)
        Me.swfbManageVarHeader.Name = "swfbManageVarHeader"
        Me.swfbManageVarHeader.Size = New System.Drawing.Size(149, 23)
        Me.swfbManageVarHeader.TabIndex = 125
        Me.swfbManageVarHeader.Text = "Liste des variables "
        Me.swfbManageVarHeader.UseVisualStyleBackColor = True
        '
        'uExportBOM
        '
        Me.uExportBOM.Location = New System.Drawing.Point(8, 235)
        Me.uExportBOM.Name = "uExportBOM"
        Me.uExportBOM.Size = New System.Drawing.Size(580, 413)
        Me.uExportBOM.TabIndex = 122
        Me.uExportBOM.TypeArticle = Talsaro.EPDM.Gateway.ucExportedVarCutListMgr.enmType.Standard
        '
        'swfupTaskBOMOptions
        '
        Me.swfupTaskBOMOptions.AlwaysRefresh = True
        Me.swfupTaskBOMOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfupTaskBOMOptions.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.swfupTaskBOMOptions.BackColorTitle = System.Drawing.Color.Empty
        Me.swfupTaskBOMOptions.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.swfupTaskBOMOptions.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.swfupTaskBOMOptions.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfupTaskBOMOptions.BorderWidht = 1
        Me.swfupTaskBOMOptions.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Color
        Me.swfupTaskBOMOptions.Controls.Add(Me.swfcbErrorIfnoBOM)
        Me.swfupTaskBOMOptions.Controls.Add(Me.bSettingsSW3D)
        Me.swfupTaskBOMOptions.Controls.Add(Me.cbExport3D)
        Me.swfupTaskBOMOptions.Controls.Add(Me.bSettingsSW2D)
        Me.swfupTaskBOMOptions.Controls.Add(Me.cbExport2D)
        Me.swfupTaskBOMOptions.Expand = True
        Me.swfupTaskBOMOptions.ExpandHight = 200
        Me.swfupTaskBOMOptions.Location = New System.Drawing.Point(8, 101)
        Me.swfupTaskBOMOptions.Name = "swfupTaskBOMOptions"
        Me.swfupTaskBOMOptions.PanelStyle = CType(3, ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle)
        Me.swfupTaskBOMOptions.ShowHighlight = False
        Me.swfupTaskBOMOptions.Size = New System.Drawing.Size(580, 99)
        Me.swfupTaskBOMOptions.StepLine = 15
        Me.swfupTaskBOMOptions.TabIndex = 127
        Me.swfupTaskBOMOptions.Text = "Options"
        Me.swfupTaskBOMOptions.Title = "Options"
        Me.swfupTaskBOMOptions.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.swfupTaskBOMOptions.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'bSettingsSW3D
        '
        Me.bSettingsSW3D.Image = CType(resources.GetObject("bSettingsSW3D.Image"), System.Drawing.Image)
        Me.bSettingsSW3D.Location = New System.Drawing.Point(328, 52)
        Me.bSettingsSW3D.Name = "bSettingsSW3D"
        Me.bSettingsSW3D.Size = New System.Drawing.Size(32, 23)
        Me.bSettingsSW3D.TabIndex = 130
        Me.bSettingsSW3D.UseVisualStyleBackColor = True
        '
        'cbExport3D
        '
        Me.cbExport3D.AutoSize = True
        Me.cbExport3D.Location = New System.Drawing.Point(31, 55)
        Me.cbExport3D.Name = "cbExport3D"
        Me.cbExport3D.Size = New System.Drawing.Size(259, 17)
        Me.cbExport3D.TabIndex = 130
        Me.cbExport3D.TabStop = True
        Me.cbExport3D.Text = "Exporter la nomenclature depuis l'assemblage 3D "
        Me.cbExport3D.UseVisualStyleBackColor = True
        '
        'bSettingsSW2D
        '
        Me.bSettingsSW2D.Image = CType(resources.GetObject("bSettingsSW2D.Image"), System.Drawing.Image)
        Me.bSettingsSW2D.Location = New System.Drawing.Point(328, 22)
        Me.bSettingsSW2D.Name = "bSettingsSW2D"
        Me.bSettingsSW2D.Size = New System.Drawing.Size(32, 23)
        Me.bSettingsSW2D.TabIndex = 130
        Me.bSettingsSW2D.UseVisualStyleBackColor = True
        '
        'cbExport2D
        '
        Me.cbExport2D.AutoSize = True
        Me.cbExport2D.Location = New System.Drawing.Point(31, 28)
        Me.cbExport2D.Name = "cbExport2D"
        Me.cbExport2D.Size = New System.Drawing.Size(249, 17)
        Me.cbExport2D.TabIndex = 129
        Me.cbExport2D.TabStop = True
        Me.cbExport2D.Text = "Exporter la nomenclature depuis la mise en plan"
        Me.cbExport2D.UseVisualStyleBackColor = True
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
        Me.UserPanel2.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Color
        Me.UserPanel2.Controls.Add(Me.Label10)
        Me.UserPanel2.Controls.Add(Me.Label1)
        Me.UserPanel2.Controls.Add(Me.Label4)
        Me.UserPanel2.Controls.Add(Me.Label3)
        Me.UserPanel2.Expand = True
        Me.UserPanel2.ExpandHight = 200
        Me.UserPanel2.ForeColor = System.Drawing.Color.Black
        Me.UserPanel2.Location = New System.Drawing.Point(9, 568)
        Me.UserPanel2.Name = "UserPanel2"
        Me.UserPanel2.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.Single
        Me.UserPanel2.ShowHighlight = False
        Me.UserPanel2.Size = New System.Drawing.Size(595, 152)
        Me.UserPanel2.StepLine = 15
        Me.UserPanel2.TabIndex = 97
        Me.UserPanel2.Text = "Exporter des articles de pièce soudée"
        Me.UserPanel2.Title = "Exporter des articles de pièce soudée"
        Me.UserPanel2.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.UserPanel2.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 116)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(360, 13)
        Me.Label10.TabIndex = 121
        Me.Label10.Text = "La liste des articles exportés est liées à la dernière configuration enregistrée"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(8, 81)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(577, 30)
        Me.Label1.TabIndex = 120
        Me.Label1.Text = "Cela permet de recherche des documents contenant des articles de pièce soudée dan" & _
            "s la base SQL pour un traitement plus rapide"
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Location = New System.Drawing.Point(8, 47)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(577, 30)
        Me.Label4.TabIndex = 120
        Me.Label4.Text = "Renseigner les informations de connexion à la base SQL dans les options générales" & _
            " d'ePDM Gateway (clique droit sur le complément/Options)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(290, 13)
        Me.Label3.TabIndex = 118
        Me.Label3.Text = "Le fichier pièce sera géré comme une tête de nomenclature." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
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
        Me.UserPanel3.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Color
        Me.UserPanel3.Controls.Add(Me.swfpbOptions1)
        Me.UserPanel3.Controls.Add(Me.swfcbAskUserConfig)
        Me.UserPanel3.Controls.Add(Me.rbAllConfig)
        Me.UserPanel3.Controls.Add(Me.cbEpdmVar)
        Me.UserPanel3.Controls.Add(Me.rbFiltredConfig)
        Me.UserPanel3.Controls.Add(Me.Label9)
        Me.UserPanel3.Controls.Add(Me.Label8)
        Me.UserPanel3.Controls.Add(Me.Label6)
        Me.UserPanel3.Controls.Add(Me.Label7)
        Me.UserPanel3.Controls.Add(Me.txtFiltreValue)
        Me.UserPanel3.Controls.Add(Me.swfupOptionsConfig)
        Me.UserPanel3.Controls.Add(Me.rbNammedConfig)
        Me.UserPanel3.Controls.Add(Me.tbxExportedConfig)
        Me.UserPanel3.Expand = True
        Me.UserPanel3.ExpandHight = 200
        Me.UserPanel3.ForeColor = System.Drawing.Color.Black
        Me.UserPanel3.Location = New System.Drawing.Point(9, 174)
        Me.UserPanel3.Name = "UserPanel3"
        Me.UserPanel3.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.Single
        Me.UserPanel3.ShowHighlight = False
        Me.UserPanel3.Size = New System.Drawing.Size(595, 387)
        Me.UserPanel3.StepLine = 15
        Me.UserPanel3.TabIndex = 97
        Me.UserPanel3.Text = "Information de configuration"
        Me.UserPanel3.Title = "Information de configuration"
        Me.UserPanel3.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel3.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swfpbOptions1
        '
        Me.swfpbOptions1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpbOptions1.BackColor = System.Drawing.Color.Transparent
        Me.swfpbOptions1.Image = CType(resources.GetObject("swfpbOptions1.Image"), System.Drawing.Image)
        Me.swfpbOptions1.Location = New System.Drawing.Point(568, 2)
        Me.swfpbOptions1.Name = "swfpbOptions1"
        Me.swfpbOptions1.Size = New System.Drawing.Size(20, 20)
        Me.swfpbOptions1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.swfpbOptions1.TabIndex = 129
        Me.swfpbOptions1.TabStop = False
        Me.swfpbOptions1.Tag = "BOM1"
        '
        'swfcbAskUserConfig
        '
        Me.swfcbAskUserConfig.AutoSize = True
        Me.swfcbAskUserConfig.Location = New System.Drawing.Point(16, 149)
        Me.swfcbAskUserConfig.Name = "swfcbAskUserConfig"
        Me.swfcbAskUserConfig.Size = New System.Drawing.Size(235, 17)
        Me.swfcbAskUserConfig.TabIndex = 119
        Me.swfcbAskUserConfig.Text = "Demander à l'utilisateur à chaque lancement"
        Me.swfcbAskUserConfig.UseVisualStyleBackColor = True
        '
        'rbAllConfig
        '
        Me.rbAllConfig.AutoSize = True
        Me.rbAllConfig.Location = New System.Drawing.Point(16, 106)
        Me.rbAllConfig.Name = "rbAllConfig"
        Me.rbAllConfig.Size = New System.Drawing.Size(143, 17)
        Me.rbAllConfig.TabIndex = 9
        Me.rbAllConfig.TabStop = True
        Me.rbAllConfig.Text = "Toutes les configurations"
        Me.rbAllConfig.UseVisualStyleBackColor = True
        '
        'cbEpdmVar
        '
        Me.cbEpdmVar.Enabled = False
        Me.cbEpdmVar.FormattingEnabled = True
        Me.cbEpdmVar.Location = New System.Drawing.Point(223, 77)
        Me.cbEpdmVar.Name = "cbEpdmVar"
        Me.cbEpdmVar.Size = New System.Drawing.Size(161, 21)
        Me.cbEpdmVar.TabIndex = 7
        '
        'rbFiltredConfig
        '
        Me.rbFiltredConfig.AutoSize = True
        Me.rbFiltredConfig.Location = New System.Drawing.Point(16, 78)
        Me.rbFiltredConfig.Name = "rbFiltredConfig"
        Me.rbFiltredConfig.Size = New System.Drawing.Size(115, 17)
        Me.rbFiltredConfig.TabIndex = 6
        Me.rbFiltredConfig.TabStop = True
        Me.rbFiltredConfig.Text = "Configuration filtrée"
        Me.rbFiltredConfig.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(3, 56)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(590, 13)
        Me.Label9.TabIndex = 118
        Me.Label9.Text = "( Vous pouvez indiquer plusieurs nom de configuration avec  ; comme séparateur, la" & _
            " première touvée sera exportée )"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(3, 128)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(587, 13)
        Me.Label8.TabIndex = 118
        Me.Label8.Text = "( Vous pouvez utiliser le caractère joker * dans le nom de la configuration nommée" & _
            " et la valeur de la configuration filtrée )"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(398, 82)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(13, 13)
        Me.Label6.TabIndex = 94
        Me.Label6.Text = "="
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(157, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 13)
        Me.Label7.TabIndex = 93
        Me.Label7.Text = "Variable"
        '
        'txtFiltreValue
        '
        Me.txtFiltreValue.Enabled = False
        Me.txtFiltreValue.Location = New System.Drawing.Point(425, 78)
        Me.txtFiltreValue.Name = "txtFiltreValue"
        Me.txtFiltreValue.Size = New System.Drawing.Size(147, 20)
        Me.txtFiltreValue.TabIndex = 8
        '
        'swfupOptionsConfig
        '
        Me.swfupOptionsConfig.AlwaysRefresh = True
        Me.swfupOptionsConfig.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.swfupOptionsConfig.BackColorTitle = System.Drawing.Color.Empty
        Me.swfupOptionsConfig.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.swfupOptionsConfig.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.swfupOptionsConfig.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfupOptionsConfig.BorderWidht = 1
        Me.swfupOptionsConfig.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Color
        Me.swfupOptionsConfig.Controls.Add(Me.Panel1)
        Me.swfupOptionsConfig.Controls.Add(Me.swfcbConfigOrPerso)
        Me.swfupOptionsConfig.Controls.Add(Me.swflAllAricles)
        Me.swfupOptionsConfig.Controls.Add(Me.swfbAllArticles)
        Me.swfupOptionsConfig.Controls.Add(Me.swfbOnlyTaskArticles)
        Me.swfupOptionsConfig.Controls.Add(Me.swfNoDefautConfig)
        Me.swfupOptionsConfig.Expand = True
        Me.swfupOptionsConfig.ExpandHight = 200
        Me.swfupOptionsConfig.ForeColor = System.Drawing.Color.Black
        Me.swfupOptionsConfig.Location = New System.Drawing.Point(9, 171)
        Me.swfupOptionsConfig.Name = "swfupOptionsConfig"
        Me.swfupOptionsConfig.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.doublw
        Me.swfupOptionsConfig.ShowHighlight = False
        Me.swfupOptionsConfig.Size = New System.Drawing.Size(583, 213)
        Me.swfupOptionsConfig.StepLine = 15
        Me.swfupOptionsConfig.TabIndex = 96
        Me.swfupOptionsConfig.Text = "Options"
        Me.swfupOptionsConfig.Title = "Options"
        Me.swfupOptionsConfig.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.swfupOptionsConfig.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.swfcbAllVersions)
        Me.Panel1.Controls.Add(Me.swfrbArtNom)
        Me.Panel1.Controls.Add(Me.swfcbAllConfigurations)
        Me.Panel1.Controls.Add(Me.swfrbArtRef)
        Me.Panel1.Location = New System.Drawing.Point(44, 41)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(532, 76)
        Me.Panel1.TabIndex = 121
        '
        'swfcbAllVersions
        '
        Me.swfcbAllVersions.AutoSize = True
        Me.swfcbAllVersions.Location = New System.Drawing.Point(396, 32)
        Me.swfcbAllVersions.Name = "swfcbAllVersions"
        Me.swfcbAllVersions.Size = New System.Drawing.Size(117, 17)
        Me.swfcbAllVersions.TabIndex = 99
        Me.swfcbAllVersions.Text = "Toutes les versions"
        Me.swfcbAllVersions.UseVisualStyleBackColor = True
        Me.swfcbAllVersions.Visible = False
        '
        'swfrbArtNom
        '
        Me.swfrbArtNom.AutoSize = True
        Me.swfrbArtNom.Checked = True
        Me.swfrbArtNom.Location = New System.Drawing.Point(7, 7)
        Me.swfrbArtNom.Name = "swfrbArtNom"
        Me.swfrbArtNom.Size = New System.Drawing.Size(321, 17)
        Me.swfrbArtNom.TabIndex = 13
        Me.swfrbArtNom.TabStop = True
        Me.swfrbArtNom.Text = "Exporter chaque article dans la configuration nommée ou filtrée"
        Me.swfrbArtNom.UseVisualStyleBackColor = True
        '
        'swfcbAllConfigurations
        '
        Me.swfcbAllConfigurations.AutoSize = True
        Me.swfcbAllConfigurations.Location = New System.Drawing.Point(7, 52)
        Me.swfcbAllConfigurations.Name = "swfcbAllConfigurations"
        Me.swfcbAllConfigurations.Size = New System.Drawing.Size(277, 17)
        Me.swfcbAllConfigurations.TabIndex = 15
        Me.swfcbAllConfigurations.Text = "Exporter chaque article dans toutes les configurations"
        Me.swfcbAllConfigurations.UseVisualStyleBackColor = True
        '
        'swfrbArtRef
        '
        Me.swfrbArtRef.AutoSize = True
        Me.swfrbArtRef.Location = New System.Drawing.Point(7, 30)
        Me.swfrbArtRef.Name = "swfrbArtRef"
        Me.swfrbArtRef.Size = New System.Drawing.Size(377, 17)
        Me.swfrbArtRef.TabIndex = 14
        Me.swfrbArtRef.Text = "Exporter chaque article dans la configurations référencé dans l'assemblage"
        Me.swfrbArtRef.UseVisualStyleBackColor = True
        '
        'swfcbConfigOrPerso
        '
        Me.swfcbConfigOrPerso.AutoSize = True
        Me.swfcbConfigOrPerso.Location = New System.Drawing.Point(28, 187)
        Me.swfcbConfigOrPerso.Name = "swfcbConfigOrPerso"
        Me.swfcbConfigOrPerso.Size = New System.Drawing.Size(469, 17)
        Me.swfcbConfigOrPerso.TabIndex = 120
        Me.swfcbConfigOrPerso.Text = "Récupérer la valeur dans la configuration référencée ou si vide la valeur de la c" & _
            "onfiguration @"
        Me.swfcbConfigOrPerso.UseVisualStyleBackColor = True
        '
        'swflAllAricles
        '
        Me.swflAllAricles.Location = New System.Drawing.Point(27, 164)
        Me.swflAllAricles.Name = "swflAllAricles"
        Me.swflAllAricles.Size = New System.Drawing.Size(539, 13)
        Me.swflAllAricles.TabIndex = 119
        Me.swflAllAricles.Text = "Les articles seront exportés dans la configuration référencé das l'assemblage"
        Me.swflAllAricles.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'swfbAllArticles
        '
        Me.swfbAllArticles.AutoSize = True
        Me.swfbAllArticles.Location = New System.Drawing.Point(28, 144)
        Me.swfbAllArticles.Name = "swfbAllArticles"
        Me.swfbAllArticles.Size = New System.Drawing.Size(250, 17)
        Me.swfbAllArticles.TabIndex = 101
        Me.swfbAllArticles.Text = "Exporter tous les articles liées à la nomenclature"
        Me.swfbAllArticles.UseVisualStyleBackColor = True
        '
        'swfbOnlyTaskArticles
        '
        Me.swfbOnlyTaskArticles.AutoSize = True
        Me.swfbOnlyTaskArticles.Checked = True
        Me.swfbOnlyTaskArticles.Location = New System.Drawing.Point(27, 25)
        Me.swfbOnlyTaskArticles.Name = "swfbOnlyTaskArticles"
        Me.swfbOnlyTaskArticles.Size = New System.Drawing.Size(276, 17)
        Me.swfbOnlyTaskArticles.TabIndex = 100
        Me.swfbOnlyTaskArticles.TabStop = True
        Me.swfbOnlyTaskArticles.Text = "Exporter seulement les articles lancés depuis la tâche"
        Me.swfbOnlyTaskArticles.UseVisualStyleBackColor = True
        '
        'swfNoDefautConfig
        '
        Me.swfNoDefautConfig.AutoSize = True
        Me.swfNoDefautConfig.Location = New System.Drawing.Point(50, 121)
        Me.swfNoDefautConfig.Name = "swfNoDefautConfig"
        Me.swfNoDefautConfig.Size = New System.Drawing.Size(408, 17)
        Me.swfNoDefautConfig.TabIndex = 99
        Me.swfNoDefautConfig.Text = "Ne pas exporter l'article si aucune configuration ne correspond (Sinon exporte @)" & _
            ""
        Me.swfNoDefautConfig.UseVisualStyleBackColor = True
        '
        'rbNammedConfig
        '
        Me.rbNammedConfig.AutoSize = True
        Me.rbNammedConfig.Checked = True
        Me.rbNammedConfig.Location = New System.Drawing.Point(16, 32)
        Me.rbNammedConfig.Name = "rbNammedConfig"
        Me.rbNammedConfig.Size = New System.Drawing.Size(130, 17)
        Me.rbNammedConfig.TabIndex = 4
        Me.rbNammedConfig.TabStop = True
        Me.rbNammedConfig.Text = "Configuration nommée"
        Me.rbNammedConfig.UseVisualStyleBackColor = True
        '
        'tbxExportedConfig
        '
        Me.tbxExportedConfig.Location = New System.Drawing.Point(160, 32)
        Me.tbxExportedConfig.Name = "tbxExportedConfig"
        Me.tbxExportedConfig.Size = New System.Drawing.Size(412, 20)
        Me.tbxExportedConfig.TabIndex = 5
        '
        'ElementHost1
        '
        Me.ElementHost1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ElementHost1.Location = New System.Drawing.Point(0, 0)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(616, 61)
        Me.ElementHost1.TabIndex = 138
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.Title1
        '
        'swfcbErrorIfnoBOM
        '
        Me.swfcbErrorIfnoBOM.AutoSize = True
        Me.swfcbErrorIfnoBOM.Location = New System.Drawing.Point(31, 79)
        Me.swfcbErrorIfnoBOM.Name = "swfcbErrorIfnoBOM"
        Me.swfcbErrorIfnoBOM.Size = New System.Drawing.Size(352, 17)
        Me.swfcbErrorIfnoBOM.TabIndex = 131
        Me.swfcbErrorIfnoBOM.Text = "Mettre la tache en erreur si le fichier ne contient pas de nomenclature"
        Me.swfcbErrorIfnoBOM.UseVisualStyleBackColor = True
        '
        'ucTaskBOM
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.UserPanel1)
        Me.Controls.Add(Me.ElementHost1)
        Me.Controls.Add(Me.swfcbExportCutList)
        Me.Controls.Add(Me.UserPanel2)
        Me.Controls.Add(Me.UserPanel3)
        Me.Name = "ucTaskBOM"
        Me.Size = New System.Drawing.Size(616, 737)
        Me.UserPanel1.ResumeLayout(False)
        Me.UserPanel1.PerformLayout()
        CType(Me.swfpbOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UserPanel4.ResumeLayout(False)
        Me.UserPanel4.PerformLayout()
        Me.swfupTaskBOMOptions.ResumeLayout(False)
        Me.swfupTaskBOMOptions.PerformLayout()
        Me.UserPanel2.ResumeLayout(False)
        Me.UserPanel2.PerformLayout()
        Me.UserPanel3.ResumeLayout(False)
        Me.UserPanel3.PerformLayout()
        CType(Me.swfpbOptions1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.swfupOptionsConfig.ResumeLayout(False)
        Me.swfupOptionsConfig.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents rbNammedNom As System.Windows.Forms.RadioButton
    Friend WithEvents rbCalculatedNom As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbxExportedNom As System.Windows.Forms.ComboBox
    Friend WithEvents cbEpdmVar As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtFiltreValue As System.Windows.Forms.TextBox
    Friend WithEvents rbFiltredConfig As System.Windows.Forms.RadioButton
    Friend WithEvents rbNammedConfig As System.Windows.Forms.RadioButton
    Friend WithEvents tbxExportedConfig As System.Windows.Forms.TextBox
    Friend WithEvents UserPanel1 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents UserPanel2 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents UserPanel3 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents swfupOptionsConfig As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfcbExportCutList As System.Windows.Forms.CheckBox
    Friend WithEvents rbAllConfig As System.Windows.Forms.RadioButton
    Friend WithEvents uExportBOM As Talsaro.EPDM.Gateway.ucExportedVarCutListMgr
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents swfbManageVarHeader As System.Windows.Forms.Button
    Friend WithEvents swfcbTopAssembly As System.Windows.Forms.CheckBox
    Friend WithEvents UserPanel4 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend Title1 As SYVERIO.Controls.RdWpfTitle.UserControlTitle
    Friend WithEvents swfNoDefautConfig As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents swfcbAskUserConfig As System.Windows.Forms.CheckBox
    Friend WithEvents swfcbConfigOrPerso As System.Windows.Forms.CheckBox
    Friend WithEvents swflAllAricles As System.Windows.Forms.Label
    Friend WithEvents swfbAllArticles As System.Windows.Forms.RadioButton
    Friend WithEvents swfbOnlyTaskArticles As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents swfrbArtNom As System.Windows.Forms.RadioButton
    Friend WithEvents swfcbAllConfigurations As System.Windows.Forms.RadioButton
    Friend WithEvents swfrbArtRef As System.Windows.Forms.RadioButton
    Friend WithEvents swfcbAllVersions As System.Windows.Forms.CheckBox
    Friend WithEvents swfupTaskBOMOptions As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfpbOptions As System.Windows.Forms.PictureBox
    Friend WithEvents swfpbOptions1 As System.Windows.Forms.PictureBox
    Friend WithEvents bSettingsSW3D As System.Windows.Forms.Button
    Friend WithEvents cbExport3D As System.Windows.Forms.RadioButton
    Friend WithEvents bSettingsSW2D As System.Windows.Forms.Button
    Friend WithEvents cbExport2D As System.Windows.Forms.RadioButton
    Friend WithEvents swfcbErrorIfnoBOM As System.Windows.Forms.CheckBox
End Class
