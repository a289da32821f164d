Imports ePDMGatewayStandard2014
Imports Microsoft.VisualBasic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTaskExportDocVariable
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucTaskExportDocVariable))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.swfgbVariable = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfpbOptions = New System.Windows.Forms.PictureBox()
        Me.upDateTech = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.tpldate = New System.Windows.Forms.TableLayoutPanel()
        Me.swftxtDateFormatPDM = New System.Windows.Forms.TextBox()
        Me.swfDateFormatPDM = New System.Windows.Forms.Label()
        Me.swflListDate = New System.Windows.Forms.Label()
        Me.upAddAttributDate = New System.Windows.Forms.Panel()
        Me.swflAddPropDate = New System.Windows.Forms.Label()
        Me.swfcbListAtt2 = New System.Windows.Forms.ComboBox()
        Me.swftbVarDate = New System.Windows.Forms.TextBox()
        Me.swfcbDateTechCenter = New System.Windows.Forms.CheckBox()
        Me.upListTech = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swflInfoListe2 = New System.Windows.Forms.Label()
        Me.tplList = New System.Windows.Forms.TableLayoutPanel()
        Me.swflSeparateur = New System.Windows.Forms.Label()
        Me.swflListInfo = New System.Windows.Forms.Label()
        Me.swftxtSeparatorList = New System.Windows.Forms.TextBox()
        Me.upAddAttributList = New System.Windows.Forms.Panel()
        Me.swflAddPropFolder = New System.Windows.Forms.Label()
        Me.swfcbListAtt = New System.Windows.Forms.ComboBox()
        Me.swftbVarList = New System.Windows.Forms.TextBox()
        Me.swflInfoListe = New System.Windows.Forms.Label()
        Me.swfcbListTechCenter = New System.Windows.Forms.CheckBox()
        Me.UcExportedVarMgr = New Talsaro.EPDM.Gateway.ucTaskExportDocVarMgr()
        Me.UserPanel1 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.UcSelectFieldNameAll = New Talsaro.EPDM.Gateway.ucSelectFieldName()
        Me.ucfArticleFileNameOne = New Talsaro.EPDM.Gateway.ucSelectFieldName()
        Me.swfobFilebyrArt = New System.Windows.Forms.RadioButton()
        Me.swfobOneFile = New System.Windows.Forms.RadioButton()
        Me.swfcbApplyXslt = New System.Windows.Forms.CheckBox()
        Me.btnPrtModel = New System.Windows.Forms.Button()
        Me.swftxtXSL = New System.Windows.Forms.TextBox()
        Me.CmsListViewMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.swfcbExportVariable = New System.Windows.Forms.CheckBox()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.Title1 = New SYVERIO.Controls.RdWpfTitle.UserControlTitle()
        Me.swfgbVariable.SuspendLayout()
        CType(Me.swfpbOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.upDateTech.SuspendLayout()
        Me.tpldate.SuspendLayout()
        Me.upAddAttributDate.SuspendLayout()
        Me.upListTech.SuspendLayout()
        Me.tplList.SuspendLayout()
        Me.upAddAttributList.SuspendLayout()
        Me.UserPanel1.SuspendLayout()
        Me.CmsListViewMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'swfgbVariable
        '
        Me.swfgbVariable.AlwaysRefresh = True
        Me.swfgbVariable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.swfgbVariable.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.swfgbVariable.BackColorTitle = System.Drawing.Color.Empty
        Me.swfgbVariable.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.swfgbVariable.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.swfgbVariable.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfgbVariable.BorderWidht = 1
        Me.swfgbVariable.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Standard
        Me.swfgbVariable.Controls.Add(Me.swfpbOptions)
        Me.swfgbVariable.Controls.Add(Me.upDateTech)
        Me.swfgbVariable.Controls.Add(Me.upListTech)
        Me.swfgbVariable.Controls.Add(Me.UcExportedVarMgr)
        Me.swfgbVariable.Controls.Add(Me.UserPanel1)
        Me.swfgbVariable.Expand = True
        Me.swfgbVariable.ExpandHight = 200
        Me.swfgbVariable.ForeColor = System.Drawing.Color.Black
        Me.swfgbVariable.Location = New System.Drawing.Point(9, 67)
        Me.swfgbVariable.Name = "swfgbVariable"
        Me.swfgbVariable.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.RoundedRectangle
        Me.swfgbVariable.ShowHighlight = False
        Me.swfgbVariable.Size = New System.Drawing.Size(618, 664)
        Me.swfgbVariable.StepLine = 15
        Me.swfgbVariable.TabIndex = 123
        Me.swfgbVariable.Title = ""
        Me.swfgbVariable.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfgbVariable.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swfpbOptions
        '
        Me.swfpbOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpbOptions.BackColor = System.Drawing.Color.Transparent
        Me.swfpbOptions.Image = CType(resources.GetObject("swfpbOptions.Image"), System.Drawing.Image)
        Me.swfpbOptions.Location = New System.Drawing.Point(593, 3)
        Me.swfpbOptions.Name = "swfpbOptions"
        Me.swfpbOptions.Size = New System.Drawing.Size(20, 20)
        Me.swfpbOptions.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.swfpbOptions.TabIndex = 147
        Me.swfpbOptions.TabStop = False
        Me.swfpbOptions.Tag = "MoovappsTechCenter4"
        '
        'upDateTech
        '
        Me.upDateTech.AlwaysRefresh = True
        Me.upDateTech.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upDateTech.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.upDateTech.BackColorTitle = System.Drawing.Color.Empty
        Me.upDateTech.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.upDateTech.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.upDateTech.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.upDateTech.BorderWidht = 1
        Me.upDateTech.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Standard
        Me.upDateTech.Controls.Add(Me.tpldate)
        Me.upDateTech.Controls.Add(Me.swftbVarDate)
        Me.upDateTech.Controls.Add(Me.swfcbDateTechCenter)
        Me.upDateTech.Expand = True
        Me.upDateTech.ExpandHight = 202
        Me.upDateTech.ForeColor = System.Drawing.Color.Black
        Me.upDateTech.Location = New System.Drawing.Point(4, 545)
        Me.upDateTech.Name = "upDateTech"
        Me.upDateTech.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.RoundedSQLForm
        Me.upDateTech.ShowHighlight = False
        Me.upDateTech.Size = New System.Drawing.Size(611, 116)
        Me.upDateTech.StepLine = 15
        Me.upDateTech.TabIndex = 136
        Me.upDateTech.Title = ""
        Me.upDateTech.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.upDateTech.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'tpldate
        '
        Me.tpldate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tpldate.ColumnCount = 2
        Me.tpldate.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tpldate.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tpldate.Controls.Add(Me.swftxtDateFormatPDM, 1, 0)
        Me.tpldate.Controls.Add(Me.swfDateFormatPDM, 0, 0)
        Me.tpldate.Controls.Add(Me.swflListDate, 0, 1)
        Me.tpldate.Controls.Add(Me.upAddAttributDate, 1, 1)
        Me.tpldate.Location = New System.Drawing.Point(25, 28)
        Me.tpldate.Name = "tpldate"
        Me.tpldate.RowCount = 2
        Me.tpldate.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tpldate.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tpldate.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tpldate.Size = New System.Drawing.Size(578, 47)
        Me.tpldate.TabIndex = 134
        '
        'swftxtDateFormatPDM
        '
        Me.swftxtDateFormatPDM.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.swftxtDateFormatPDM.Location = New System.Drawing.Point(286, 3)
        Me.swftxtDateFormatPDM.Name = "swftxtDateFormatPDM"
        Me.swftxtDateFormatPDM.Size = New System.Drawing.Size(289, 20)
        Me.swftxtDateFormatPDM.TabIndex = 137
        '
        'swfDateFormatPDM
        '
        Me.swfDateFormatPDM.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.swfDateFormatPDM.AutoSize = True
        Me.swfDateFormatPDM.Location = New System.Drawing.Point(3, 6)
        Me.swfDateFormatPDM.Name = "swfDateFormatPDM"
        Me.swfDateFormatPDM.Size = New System.Drawing.Size(111, 13)
        Me.swfDateFormatPDM.TabIndex = 136
        Me.swfDateFormatPDM.Text = "Format de date PDM :"
        '
        'swflListDate
        '
        Me.swflListDate.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.swflListDate.AutoSize = True
        Me.swflListDate.Location = New System.Drawing.Point(3, 29)
        Me.swflListDate.Name = "swflListDate"
        Me.swflListDate.Size = New System.Drawing.Size(277, 13)
        Me.swflListDate.TabIndex = 4
        Me.swflListDate.Text = "Liste des variables TechCenter à traiter en tant que Date:"
        '
        'upAddAttributDate
        '
        Me.upAddAttributDate.Controls.Add(Me.swflAddPropDate)
        Me.upAddAttributDate.Controls.Add(Me.swfcbListAtt2)
        Me.upAddAttributDate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.upAddAttributDate.Location = New System.Drawing.Point(283, 25)
        Me.upAddAttributDate.Margin = New System.Windows.Forms.Padding(0)
        Me.upAddAttributDate.Name = "upAddAttributDate"
        Me.upAddAttributDate.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.upAddAttributDate.Size = New System.Drawing.Size(295, 22)
        Me.upAddAttributDate.TabIndex = 6
        '
        'swflAddPropDate
        '
        Me.swflAddPropDate.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.swflAddPropDate.AutoSize = True
        Me.swflAddPropDate.Location = New System.Drawing.Point(7, 4)
        Me.swflAddPropDate.Name = "swflAddPropDate"
        Me.swflAddPropDate.Size = New System.Drawing.Size(40, 13)
        Me.swflAddPropDate.TabIndex = 4
        Me.swflAddPropDate.Text = "Ajouter"
        '
        'swfcbListAtt2
        '
        Me.swfcbListAtt2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfcbListAtt2.FormattingEnabled = True
        Me.swfcbListAtt2.Location = New System.Drawing.Point(67, 1)
        Me.swfcbListAtt2.Name = "swfcbListAtt2"
        Me.swfcbListAtt2.Size = New System.Drawing.Size(213, 21)
        Me.swfcbListAtt2.TabIndex = 4
        '
        'swftbVarDate
        '
        Me.swftbVarDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftbVarDate.Location = New System.Drawing.Point(23, 78)
        Me.swftbVarDate.Multiline = True
        Me.swftbVarDate.Name = "swftbVarDate"
        Me.swftbVarDate.Size = New System.Drawing.Size(579, 36)
        Me.swftbVarDate.TabIndex = 133
        '
        'swfcbDateTechCenter
        '
        Me.swfcbDateTechCenter.AutoSize = True
        Me.swfcbDateTechCenter.BackColor = System.Drawing.Color.Transparent
        Me.swfcbDateTechCenter.Font = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        Me.swfcbDateTechCenter.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfcbDateTechCenter.Location = New System.Drawing.Point(33, 3)
        Me.swfcbDateTechCenter.Name = "swfcbDateTechCenter"
        Me.swfcbDateTechCenter.Size = New System.Drawing.Size(434, 23)
        Me.swfcbDateTechCenter.TabIndex = 131
        Me.swfcbDateTechCenter.Text = "Tansformer les valeurs en date dans TechCenter"
        Me.swfcbDateTechCenter.UseVisualStyleBackColor = False
        '
        'upListTech
        '
        Me.upListTech.AlwaysRefresh = True
        Me.upListTech.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upListTech.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.upListTech.BackColorTitle = System.Drawing.Color.Empty
        Me.upListTech.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.upListTech.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.upListTech.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.upListTech.BorderWidht = 1
        Me.upListTech.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Standard
        Me.upListTech.Controls.Add(Me.swflInfoListe2)
        Me.upListTech.Controls.Add(Me.tplList)
        Me.upListTech.Controls.Add(Me.swftbVarList)
        Me.upListTech.Controls.Add(Me.swflInfoListe)
        Me.upListTech.Controls.Add(Me.swfcbListTechCenter)
        Me.upListTech.Expand = True
        Me.upListTech.ExpandHight = 202
        Me.upListTech.ForeColor = System.Drawing.Color.Black
        Me.upListTech.Location = New System.Drawing.Point(3, 367)
        Me.upListTech.Name = "upListTech"
        Me.upListTech.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.RoundedSQLForm
        Me.upListTech.ShowHighlight = False
        Me.upListTech.Size = New System.Drawing.Size(612, 173)
        Me.upListTech.StepLine = 5
        Me.upListTech.TabIndex = 134
        Me.upListTech.Title = ""
        Me.upListTech.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.upListTech.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swflInfoListe2
        '
        Me.swflInfoListe2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swflInfoListe2.Location = New System.Drawing.Point(26, 59)
        Me.swflInfoListe2.Name = "swflInfoListe2"
        Me.swflInfoListe2.Size = New System.Drawing.Size(584, 13)
        Me.swflInfoListe2.TabIndex = 135
        Me.swflInfoListe2.Text = "La propriété doit être défini dans TechCenter en tant que liste déroulante à sélec" & _
    "tion multiple"
        '
        'tplList
        '
        Me.tplList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tplList.ColumnCount = 2
        Me.tplList.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tplList.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tplList.Controls.Add(Me.swflSeparateur, 0, 0)
        Me.tplList.Controls.Add(Me.swflListInfo, 0, 1)
        Me.tplList.Controls.Add(Me.swftxtSeparatorList, 1, 0)
        Me.tplList.Controls.Add(Me.upAddAttributList, 1, 1)
        Me.tplList.Location = New System.Drawing.Point(28, 80)
        Me.tplList.Name = "tplList"
        Me.tplList.RowCount = 2
        Me.tplList.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tplList.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tplList.Size = New System.Drawing.Size(579, 48)
        Me.tplList.TabIndex = 134
        '
        'swflSeparateur
        '
        Me.swflSeparateur.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.swflSeparateur.AutoSize = True
        Me.swflSeparateur.Location = New System.Drawing.Point(3, 6)
        Me.swflSeparateur.Name = "swflSeparateur"
        Me.swflSeparateur.Size = New System.Drawing.Size(236, 13)
        Me.swflSeparateur.TabIndex = 4
        Me.swflSeparateur.Text = "Séparateur contenu dans la valeur de la variable"
        '
        'swflListInfo
        '
        Me.swflListInfo.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.swflListInfo.AutoSize = True
        Me.swflListInfo.Location = New System.Drawing.Point(3, 31)
        Me.swflListInfo.Name = "swflListInfo"
        Me.swflListInfo.Size = New System.Drawing.Size(275, 13)
        Me.swflListInfo.TabIndex = 4
        Me.swflListInfo.Text = "Liste des variables TechCenter à traiter en tant que liste :"
        '
        'swftxtSeparatorList
        '
        Me.swftxtSeparatorList.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtSeparatorList.Location = New System.Drawing.Point(284, 3)
        Me.swftxtSeparatorList.Name = "swftxtSeparatorList"
        Me.swftxtSeparatorList.Size = New System.Drawing.Size(292, 20)
        Me.swftxtSeparatorList.TabIndex = 5
        '
        'upAddAttributList
        '
        Me.upAddAttributList.Controls.Add(Me.swflAddPropFolder)
        Me.upAddAttributList.Controls.Add(Me.swfcbListAtt)
        Me.upAddAttributList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.upAddAttributList.Location = New System.Drawing.Point(281, 25)
        Me.upAddAttributList.Margin = New System.Windows.Forms.Padding(0)
        Me.upAddAttributList.Name = "upAddAttributList"
        Me.upAddAttributList.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.upAddAttributList.Size = New System.Drawing.Size(298, 25)
        Me.upAddAttributList.TabIndex = 6
        '
        'swflAddPropFolder
        '
        Me.swflAddPropFolder.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.swflAddPropFolder.AutoSize = True
        Me.swflAddPropFolder.Location = New System.Drawing.Point(7, 6)
        Me.swflAddPropFolder.Name = "swflAddPropFolder"
        Me.swflAddPropFolder.Size = New System.Drawing.Size(43, 13)
        Me.swflAddPropFolder.TabIndex = 4
        Me.swflAddPropFolder.Text = "Ajouter "
        '
        'swfcbListAtt
        '
        Me.swfcbListAtt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfcbListAtt.FormattingEnabled = True
        Me.swfcbListAtt.Location = New System.Drawing.Point(67, 1)
        Me.swfcbListAtt.Name = "swfcbListAtt"
        Me.swfcbListAtt.Size = New System.Drawing.Size(216, 21)
        Me.swfcbListAtt.TabIndex = 4
        '
        'swftbVarList
        '
        Me.swftbVarList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftbVarList.Location = New System.Drawing.Point(28, 134)
        Me.swftbVarList.Multiline = True
        Me.swftbVarList.Name = "swftbVarList"
        Me.swftbVarList.Size = New System.Drawing.Size(580, 36)
        Me.swftbVarList.TabIndex = 133
        '
        'swflInfoListe
        '
        Me.swflInfoListe.Location = New System.Drawing.Point(26, 26)
        Me.swflInfoListe.Name = "swflInfoListe"
        Me.swflInfoListe.Size = New System.Drawing.Size(581, 30)
        Me.swflInfoListe.TabIndex = 132
        Me.swflInfoListe.Text = "Les valeurs de variables défini seront découpées avec un séparateur et créer en t" & _
    "ant que valeur de liste dans TechCenter ( a partir de la version 4.1)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'swfcbListTechCenter
        '
        Me.swfcbListTechCenter.AutoSize = True
        Me.swfcbListTechCenter.BackColor = System.Drawing.Color.Transparent
        Me.swfcbListTechCenter.Font = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        Me.swfcbListTechCenter.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfcbListTechCenter.Location = New System.Drawing.Point(33, 3)
        Me.swfcbListTechCenter.Name = "swfcbListTechCenter"
        Me.swfcbListTechCenter.Size = New System.Drawing.Size(431, 23)
        Me.swfcbListTechCenter.TabIndex = 131
        Me.swfcbListTechCenter.Text = "Tansformer les valeurs en liste dans TechCenter"
        Me.swfcbListTechCenter.UseVisualStyleBackColor = False
        '
        'UcExportedVarMgr
        '
        Me.UcExportedVarMgr.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UcExportedVarMgr.Location = New System.Drawing.Point(4, 180)
        Me.UcExportedVarMgr.Name = "UcExportedVarMgr"
        Me.UcExportedVarMgr.Size = New System.Drawing.Size(608, 354)
        Me.UcExportedVarMgr.TabIndex = 126
        Me.UcExportedVarMgr.Tag = "Auto"
        Me.UcExportedVarMgr.TypeArticle = Talsaro.EPDM.Gateway.ucTaskExportDocVarMgr.enmTypeClass.Standard
        '
        'UserPanel1
        '
        Me.UserPanel1.AlwaysRefresh = True
        Me.UserPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanel1.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel1.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UserPanel1.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.UserPanel1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel1.BorderWidht = 1
        Me.UserPanel1.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Standard
        Me.UserPanel1.Controls.Add(Me.UcSelectFieldNameAll)
        Me.UserPanel1.Controls.Add(Me.ucfArticleFileNameOne)
        Me.UserPanel1.Controls.Add(Me.swfobFilebyrArt)
        Me.UserPanel1.Controls.Add(Me.swfobOneFile)
        Me.UserPanel1.Controls.Add(Me.swfcbApplyXslt)
        Me.UserPanel1.Controls.Add(Me.btnPrtModel)
        Me.UserPanel1.Controls.Add(Me.swftxtXSL)
        Me.UserPanel1.Expand = True
        Me.UserPanel1.ExpandHight = 200
        Me.UserPanel1.ForeColor = System.Drawing.Color.Black
        Me.UserPanel1.Location = New System.Drawing.Point(4, 31)
        Me.UserPanel1.Name = "UserPanel1"
        Me.UserPanel1.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.RoundedSelectedForm
        Me.UserPanel1.ShowHighlight = False
        Me.UserPanel1.Size = New System.Drawing.Size(611, 143)
        Me.UserPanel1.StepLine = 15
        Me.UserPanel1.TabIndex = 125
        Me.UserPanel1.Text = "Options d'export XML"
        Me.UserPanel1.Title = "Options d'export XML"
        Me.UserPanel1.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.UserPanel1.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'UcSelectFieldNameAll
        '
        Me.UcSelectFieldNameAll.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcSelectFieldNameAll.Location = New System.Drawing.Point(301, 63)
        Me.UcSelectFieldNameAll.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.UcSelectFieldNameAll.MinimumSize = New System.Drawing.Size(0, 28)
        Me.UcSelectFieldNameAll.Name = "UcSelectFieldNameAll"
        Me.UcSelectFieldNameAll.ShowAddNewFileExtension = False
        Me.UcSelectFieldNameAll.Size = New System.Drawing.Size(307, 28)
        Me.UcSelectFieldNameAll.TabIndex = 133
        Me.UcSelectFieldNameAll.TextValue = ""
        '
        'ucfArticleFileNameOne
        '
        Me.ucfArticleFileNameOne.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfArticleFileNameOne.Location = New System.Drawing.Point(301, 29)
        Me.ucfArticleFileNameOne.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.ucfArticleFileNameOne.MinimumSize = New System.Drawing.Size(0, 28)
        Me.ucfArticleFileNameOne.Name = "ucfArticleFileNameOne"
        Me.ucfArticleFileNameOne.ShowAddNewFileExtension = False
        Me.ucfArticleFileNameOne.Size = New System.Drawing.Size(307, 28)
        Me.ucfArticleFileNameOne.TabIndex = 133
        Me.ucfArticleFileNameOne.TextValue = ""
        '
        'swfobFilebyrArt
        '
        Me.swfobFilebyrArt.AutoSize = True
        Me.swfobFilebyrArt.Location = New System.Drawing.Point(44, 66)
        Me.swfobFilebyrArt.Name = "swfobFilebyrArt"
        Me.swfobFilebyrArt.Size = New System.Drawing.Size(164, 17)
        Me.swfobFilebyrArt.TabIndex = 132
        Me.swfobFilebyrArt.TabStop = True
        Me.swfobFilebyrArt.Text = "Créer un fichier par document"
        Me.swfobFilebyrArt.UseVisualStyleBackColor = True
        '
        'swfobOneFile
        '
        Me.swfobOneFile.AutoSize = True
        Me.swfobOneFile.Location = New System.Drawing.Point(44, 34)
        Me.swfobOneFile.Name = "swfobOneFile"
        Me.swfobOneFile.Size = New System.Drawing.Size(248, 17)
        Me.swfobOneFile.TabIndex = 132
        Me.swfobOneFile.TabStop = True
        Me.swfobOneFile.Text = "Créer un fichier regroupant tous les informations"
        Me.swfobOneFile.UseVisualStyleBackColor = True
        '
        'swfcbApplyXslt
        '
        Me.swfcbApplyXslt.AutoSize = True
        Me.swfcbApplyXslt.BackColor = System.Drawing.Color.Transparent
        Me.swfcbApplyXslt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.swfcbApplyXslt.ForeColor = System.Drawing.Color.Black
        Me.swfcbApplyXslt.Location = New System.Drawing.Point(32, 103)
        Me.swfcbApplyXslt.Name = "swfcbApplyXslt"
        Me.swfcbApplyXslt.Size = New System.Drawing.Size(139, 17)
        Me.swfcbApplyXslt.TabIndex = 131
        Me.swfcbApplyXslt.Text = "Appliquer un fichier XSL"
        Me.swfcbApplyXslt.UseVisualStyleBackColor = False
        '
        'btnPrtModel
        '
        Me.btnPrtModel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrtModel.Location = New System.Drawing.Point(572, 97)
        Me.btnPrtModel.Name = "btnPrtModel"
        Me.btnPrtModel.Size = New System.Drawing.Size(33, 26)
        Me.btnPrtModel.TabIndex = 106
        Me.btnPrtModel.Text = "..."
        Me.btnPrtModel.UseVisualStyleBackColor = True
        '
        'swftxtXSL
        '
        Me.swftxtXSL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtXSL.Location = New System.Drawing.Point(189, 101)
        Me.swftxtXSL.Name = "swftxtXSL"
        Me.swftxtXSL.Size = New System.Drawing.Size(377, 20)
        Me.swftxtXSL.TabIndex = 105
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
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "Var.png")
        '
        'swfcbExportVariable
        '
        Me.swfcbExportVariable.AutoSize = True
        Me.swfcbExportVariable.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.swfcbExportVariable.BackgroundImage = CType(resources.GetObject("swfcbExportVariable.BackgroundImage"), System.Drawing.Image)
        Me.swfcbExportVariable.Font = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        Me.swfcbExportVariable.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfcbExportVariable.Location = New System.Drawing.Point(13, 67)
        Me.swfcbExportVariable.Name = "swfcbExportVariable"
        Me.swfcbExportVariable.Padding = New System.Windows.Forms.Padding(3, 2, 3, 0)
        Me.swfcbExportVariable.Size = New System.Drawing.Size(204, 25)
        Me.swfcbExportVariable.TabIndex = 131
        Me.swfcbExportVariable.Text = "Export des variables"
        Me.swfcbExportVariable.UseVisualStyleBackColor = False
        '
        'ElementHost1
        '
        Me.ElementHost1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ElementHost1.Location = New System.Drawing.Point(0, 0)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(639, 61)
        Me.ElementHost1.TabIndex = 132
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.Title1
        '
        'ucTaskExportDocVariable
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.ElementHost1)
        Me.Controls.Add(Me.swfcbExportVariable)
        Me.Controls.Add(Me.swfgbVariable)
        Me.Name = "ucTaskExportDocVariable"
        Me.Size = New System.Drawing.Size(639, 731)
        Me.Tag = "Auto"
        Me.swfgbVariable.ResumeLayout(False)
        Me.swfgbVariable.PerformLayout()
        CType(Me.swfpbOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.upDateTech.ResumeLayout(False)
        Me.upDateTech.PerformLayout()
        Me.tpldate.ResumeLayout(False)
        Me.tpldate.PerformLayout()
        Me.upAddAttributDate.ResumeLayout(False)
        Me.upAddAttributDate.PerformLayout()
        Me.upListTech.ResumeLayout(False)
        Me.upListTech.PerformLayout()
        Me.tplList.ResumeLayout(False)
        Me.tplList.PerformLayout()
        Me.upAddAttributList.ResumeLayout(False)
        Me.upAddAttributList.PerformLayout()
        Me.UserPanel1.ResumeLayout(False)
        Me.UserPanel1.PerformLayout()
        Me.CmsListViewMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents swfgbVariable As myPDMPanel.UserPanel
    Friend WithEvents CmsListViewMenu As ContextMenuStrip
    Friend WithEvents tsmiRemove As ToolStripMenuItem
    Friend WithEvents ImageList As ImageList
    Friend WithEvents swfcbExportVariable As CheckBox
    Friend WithEvents UserPanel1 As myPDMPanel.UserPanel
    Private WithEvents btnPrtModel As Button
    Friend WithEvents swftxtXSL As TextBox
    Friend WithEvents swfcbApplyXslt As CheckBox
    Friend WithEvents swfobOneFile As RadioButton
    Friend WithEvents swfobFilebyrArt As RadioButton
    Friend WithEvents UcSelectFieldNameAll As ucSelectFieldName
    Friend WithEvents ucfArticleFileNameOne As ucSelectFieldName
    Friend WithEvents UcExportedVarMgr As ucTaskExportDocVarMgr
    Friend WithEvents ElementHost1 As Integration.ElementHost
    Friend Title1 As SYVERIO.Controls.RdWpfTitle.UserControlTitle
    Friend WithEvents upListTech As myPDMPanel.UserPanel
    Friend WithEvents swfcbListTechCenter As CheckBox
    Friend WithEvents tplList As TableLayoutPanel
    Friend WithEvents swflSeparateur As Label
    Friend WithEvents swfcbListAtt As ComboBox
    Friend WithEvents swflListInfo As Label
    Friend WithEvents swftbVarList As TextBox
    Friend WithEvents swflInfoListe As Label
    Friend WithEvents swftxtSeparatorList As TextBox
    Friend WithEvents swflInfoListe2 As Label
    Friend WithEvents upDateTech As myPDMPanel.UserPanel
    Friend WithEvents tpldate As TableLayoutPanel
    Friend WithEvents swflListDate As Label
    Friend WithEvents upAddAttributDate As Panel
    Friend WithEvents swflAddPropDate As Label
    Friend WithEvents swfcbListAtt2 As ComboBox
    Friend WithEvents swftbVarDate As TextBox
    Friend WithEvents swfcbDateTechCenter As CheckBox
    Friend WithEvents upAddAttributList As Panel
    Friend WithEvents swflAddPropFolder As Label
    Friend WithEvents swfDateFormatPDM As Label
    Friend WithEvents swftxtDateFormatPDM As TextBox
    Friend WithEvents swfpbOptions As PictureBox
End Class
