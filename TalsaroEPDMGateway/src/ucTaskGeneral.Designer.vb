<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTaskGeneral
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucTaskGeneral))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtHelpStateBar = New System.Windows.Forms.TextBox()
        Me.txtCmdMenu = New System.Windows.Forms.TextBox()
        Me.ckbMenu = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cbxAskUser = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.swfbSaveData = New System.Windows.Forms.Button()
        Me.swfbLoadData = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.UserPanel1 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.pListOptions = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.swfbList = New System.Windows.Forms.ComboBox()
        Me.swfbClearList = New System.Windows.Forms.Button()
        Me.swbSettingList = New System.Windows.Forms.Button()
        Me.lListName = New System.Windows.Forms.Label()
        Me.swfcbShowList = New System.Windows.Forms.Button()
        Me.swfbAddList = New System.Windows.Forms.Button()
        Me.ckb3DReferencedOnDraw = New System.Windows.Forms.CheckBox()
        Me.swfcbNotificationWindows = New System.Windows.Forms.CheckBox()
        Me.UserPanel3 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfupContextMenu = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.swfcbNocheckArticle = New System.Windows.Forms.CheckBox()
        Me.UserPanel2 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfcbPlanification = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.swfcbType = New System.Windows.Forms.ComboBox()
        Me.UserPanel4 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.swfbTestConnection = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.swftxtSQLPassword = New System.Windows.Forms.TextBox()
        Me.swftxtSQLUser = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.swfupLicence = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfbShowLicence = New System.Windows.Forms.Button()
        Me.UserPanel5 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.ComboBoxLanguage = New System.Windows.Forms.ComboBox()
        Me.swflLanguage = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.upIsoFlex = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.swftxtCodeSoc = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.swftxtCodeCompl = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.swftxtCodeArt = New System.Windows.Forms.TextBox()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.Title1 = New SYVERIO.Controls.RdWpfTitle.UserControlTitle()
        Me.UserPanel1.SuspendLayout()
        Me.pListOptions.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.UserPanel3.SuspendLayout()
        Me.swfupContextMenu.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.UserPanel2.SuspendLayout()
        Me.UserPanel4.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.swfupLicence.SuspendLayout()
        Me.UserPanel5.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.upIsoFlex.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(150, 13)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Texte d'aide de la barre d'état:"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 13)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Commande de menu:"
        '
        'txtHelpStateBar
        '
        Me.txtHelpStateBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHelpStateBar.Location = New System.Drawing.Point(159, 35)
        Me.txtHelpStateBar.Name = "txtHelpStateBar"
        Me.txtHelpStateBar.Size = New System.Drawing.Size(386, 20)
        Me.txtHelpStateBar.TabIndex = 74
        '
        'txtCmdMenu
        '
        Me.txtCmdMenu.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCmdMenu.Location = New System.Drawing.Point(159, 5)
        Me.txtCmdMenu.Name = "txtCmdMenu"
        Me.txtCmdMenu.Size = New System.Drawing.Size(386, 20)
        Me.txtCmdMenu.TabIndex = 73
        '
        'ckbMenu
        '
        Me.ckbMenu.AutoSize = True
        Me.ckbMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.ckbMenu.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.ckbMenu.Location = New System.Drawing.Point(41, 98)
        Me.ckbMenu.Name = "ckbMenu"
        Me.ckbMenu.Size = New System.Drawing.Size(236, 22)
        Me.ckbMenu.TabIndex = 72
        Me.ckbMenu.Text = "Ajouter dans le menu contextuel"
        Me.ckbMenu.UseVisualStyleBackColor = True
        '
        'cbxAskUser
        '
        Me.cbxAskUser.AutoSize = True
        Me.cbxAskUser.Location = New System.Drawing.Point(18, 32)
        Me.cbxAskUser.Name = "cbxAskUser"
        Me.cbxAskUser.Size = New System.Drawing.Size(156, 17)
        Me.cbxAskUser.TabIndex = 71
        Me.cbxAskUser.Text = "Demander une confirmation"
        Me.cbxAskUser.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(32, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(523, 13)
        Me.Label3.TabIndex = 81
        Me.Label3.Text = "Sauvegarder vos options d'ePDM Gateway dans un fichier pour pouvoir les charger da" & _
    "ns une nouvelle tâche "
        '
        'swfbSaveData
        '
        Me.swfbSaveData.Location = New System.Drawing.Point(298, 45)
        Me.swfbSaveData.Name = "swfbSaveData"
        Me.swfbSaveData.Size = New System.Drawing.Size(125, 26)
        Me.swfbSaveData.TabIndex = 76
        Me.swfbSaveData.Text = "Enregistrer"
        Me.swfbSaveData.UseVisualStyleBackColor = True
        '
        'swfbLoadData
        '
        Me.swfbLoadData.Location = New System.Drawing.Point(118, 45)
        Me.swfbLoadData.Name = "swfbLoadData"
        Me.swfbLoadData.Size = New System.Drawing.Size(120, 26)
        Me.swfbLoadData.TabIndex = 75
        Me.swfbLoadData.Text = "Charger"
        Me.swfbLoadData.UseVisualStyleBackColor = True
        '
        'SaveFileDialog1
        '
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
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
        Me.UserPanel1.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.colorStyleOrange
        Me.UserPanel1.Controls.Add(Me.pListOptions)
        Me.UserPanel1.Controls.Add(Me.ckb3DReferencedOnDraw)
        Me.UserPanel1.Controls.Add(Me.swfcbNotificationWindows)
        Me.UserPanel1.Controls.Add(Me.cbxAskUser)
        Me.UserPanel1.Controls.Add(Me.UserPanel3)
        Me.UserPanel1.Controls.Add(Me.ckbMenu)
        Me.UserPanel1.Controls.Add(Me.swfupContextMenu)
        Me.UserPanel1.Expand = True
        Me.UserPanel1.ExpandHight = 200
        Me.UserPanel1.ForeColor = System.Drawing.Color.Black
        Me.UserPanel1.Location = New System.Drawing.Point(9, 87)
        Me.UserPanel1.Name = "UserPanel1"
        Me.UserPanel1.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.None
        Me.UserPanel1.ShowHighlight = False
        Me.UserPanel1.Size = New System.Drawing.Size(595, 294)
        Me.UserPanel1.StepLine = 15
        Me.UserPanel1.TabIndex = 123
        Me.UserPanel1.Text = "Options générales"
        Me.UserPanel1.Title = "Options générales"
        Me.UserPanel1.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel1.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'pListOptions
        '
        Me.pListOptions.Controls.Add(Me.TableLayoutPanel2)
        Me.pListOptions.Location = New System.Drawing.Point(9, 32)
        Me.pListOptions.Name = "pListOptions"
        Me.pListOptions.Size = New System.Drawing.Size(580, 39)
        Me.pListOptions.TabIndex = 125
        Me.pListOptions.Visible = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 6
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.swfbList, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.swfbClearList, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.swbSettingList, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lListName, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.swfcbShowList, 5, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.swfbAddList, 3, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(2, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(574, 30)
        Me.TableLayoutPanel2.TabIndex = 85
        '
        'swfbList
        '
        Me.swfbList.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfbList.FormattingEnabled = True
        Me.swfbList.Location = New System.Drawing.Point(91, 4)
        Me.swfbList.Name = "swfbList"
        Me.swfbList.Size = New System.Drawing.Size(320, 21)
        Me.swfbList.TabIndex = 2
        '
        'swfbClearList
        '
        Me.swfbClearList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.swfbClearList.Image = CType(resources.GetObject("swfbClearList.Image"), System.Drawing.Image)
        Me.swfbClearList.Location = New System.Drawing.Point(418, 3)
        Me.swfbClearList.Name = "swfbClearList"
        Me.swfbClearList.Size = New System.Drawing.Size(31, 24)
        Me.swfbClearList.TabIndex = 4
        Me.swfbClearList.UseVisualStyleBackColor = True
        '
        'swbSettingList
        '
        Me.swbSettingList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.swbSettingList.Image = CType(resources.GetObject("swbSettingList.Image"), System.Drawing.Image)
        Me.swbSettingList.Location = New System.Drawing.Point(498, 3)
        Me.swbSettingList.Name = "swbSettingList"
        Me.swbSettingList.Size = New System.Drawing.Size(31, 24)
        Me.swbSettingList.TabIndex = 4
        Me.swbSettingList.UseVisualStyleBackColor = True
        '
        'lListName
        '
        Me.lListName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lListName.AutoSize = True
        Me.lListName.Location = New System.Drawing.Point(3, 8)
        Me.lListName.Name = "lListName"
        Me.lListName.Size = New System.Drawing.Size(82, 13)
        Me.lListName.TabIndex = 3
        Me.lListName.Text = "Nom de la liste :"
        '
        'swfcbShowList
        '
        Me.swfcbShowList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.swfcbShowList.Image = CType(resources.GetObject("swfcbShowList.Image"), System.Drawing.Image)
        Me.swfcbShowList.Location = New System.Drawing.Point(538, 3)
        Me.swfcbShowList.Name = "swfcbShowList"
        Me.swfcbShowList.Size = New System.Drawing.Size(31, 24)
        Me.swfcbShowList.TabIndex = 4
        Me.swfcbShowList.UseVisualStyleBackColor = True
        '
        'swfbAddList
        '
        Me.swfbAddList.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.swfbAddList.Image = CType(resources.GetObject("swfbAddList.Image"), System.Drawing.Image)
        Me.swfbAddList.Location = New System.Drawing.Point(458, 3)
        Me.swfbAddList.Name = "swfbAddList"
        Me.swfbAddList.Size = New System.Drawing.Size(31, 24)
        Me.swfbAddList.TabIndex = 4
        Me.swfbAddList.UseVisualStyleBackColor = True
        '
        'ckb3DReferencedOnDraw
        '
        Me.ckb3DReferencedOnDraw.AutoSize = True
        Me.ckb3DReferencedOnDraw.Location = New System.Drawing.Point(18, 75)
        Me.ckb3DReferencedOnDraw.Name = "ckb3DReferencedOnDraw"
        Me.ckb3DReferencedOnDraw.Size = New System.Drawing.Size(233, 17)
        Me.ckb3DReferencedOnDraw.TabIndex = 126
        Me.ckb3DReferencedOnDraw.Text = "Prendre en compte les références des plans"
        Me.ckb3DReferencedOnDraw.UseVisualStyleBackColor = True
        '
        'swfcbNotificationWindows
        '
        Me.swfcbNotificationWindows.AutoSize = True
        Me.swfcbNotificationWindows.Location = New System.Drawing.Point(18, 54)
        Me.swfcbNotificationWindows.Name = "swfcbNotificationWindows"
        Me.swfcbNotificationWindows.Size = New System.Drawing.Size(336, 17)
        Me.swfcbNotificationWindows.TabIndex = 124
        Me.swfcbNotificationWindows.Text = "Activer la notification Windows lors du déclenchement des taches"
        Me.swfcbNotificationWindows.UseVisualStyleBackColor = True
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
        Me.UserPanel3.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.colorStyleOrange
        Me.UserPanel3.Controls.Add(Me.swfbLoadData)
        Me.UserPanel3.Controls.Add(Me.swfbSaveData)
        Me.UserPanel3.Controls.Add(Me.Label3)
        Me.UserPanel3.Expand = True
        Me.UserPanel3.ExpandHight = 200
        Me.UserPanel3.ForeColor = System.Drawing.Color.Black
        Me.UserPanel3.Location = New System.Drawing.Point(12, 216)
        Me.UserPanel3.Name = "UserPanel3"
        Me.UserPanel3.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.title
        Me.UserPanel3.ShowHighlight = False
        Me.UserPanel3.Size = New System.Drawing.Size(580, 76)
        Me.UserPanel3.StepLine = 15
        Me.UserPanel3.TabIndex = 123
        Me.UserPanel3.Text = "Favoris"
        Me.UserPanel3.Title = "Favoris"
        Me.UserPanel3.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.UserPanel3.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'swfupContextMenu
        '
        Me.swfupContextMenu.AlwaysRefresh = True
        Me.swfupContextMenu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfupContextMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.swfupContextMenu.BackColorTitle = System.Drawing.Color.Empty
        Me.swfupContextMenu.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.swfupContextMenu.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.swfupContextMenu.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfupContextMenu.BorderWidht = 1
        Me.swfupContextMenu.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.colorStyleOrange
        Me.swfupContextMenu.Controls.Add(Me.TableLayoutPanel3)
        Me.swfupContextMenu.Controls.Add(Me.swfcbNocheckArticle)
        Me.swfupContextMenu.Expand = True
        Me.swfupContextMenu.ExpandHight = 200
        Me.swfupContextMenu.ForeColor = System.Drawing.Color.Black
        Me.swfupContextMenu.Location = New System.Drawing.Point(12, 97)
        Me.swfupContextMenu.Name = "swfupContextMenu"
        Me.swfupContextMenu.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.title
        Me.swfupContextMenu.ShowHighlight = False
        Me.swfupContextMenu.Size = New System.Drawing.Size(580, 116)
        Me.swfupContextMenu.StepLine = 15
        Me.swfupContextMenu.TabIndex = 123
        Me.swfupContextMenu.Title = ""
        Me.swfupContextMenu.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.swfupContextMenu.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.txtHelpStateBar, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.txtCmdMenu, 1, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(29, 26)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(548, 60)
        Me.TableLayoutPanel3.TabIndex = 126
        '
        'swfcbNocheckArticle
        '
        Me.swfcbNocheckArticle.AutoSize = True
        Me.swfcbNocheckArticle.Location = New System.Drawing.Point(35, 92)
        Me.swfcbNocheckArticle.Name = "swfcbNocheckArticle"
        Me.swfcbNocheckArticle.Size = New System.Drawing.Size(339, 17)
        Me.swfcbNocheckArticle.TabIndex = 125
        Me.swfcbNocheckArticle.Text = "Ne pas afficher une boite de dialogue pour selectionner les articles"
        Me.swfcbNocheckArticle.UseVisualStyleBackColor = True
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
        Me.UserPanel2.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.colorStyleOrange
        Me.UserPanel2.Controls.Add(Me.swfcbPlanification)
        Me.UserPanel2.Controls.Add(Me.Label4)
        Me.UserPanel2.Controls.Add(Me.swfcbType)
        Me.UserPanel2.Expand = True
        Me.UserPanel2.ExpandHight = 200
        Me.UserPanel2.ForeColor = System.Drawing.Color.Black
        Me.UserPanel2.Location = New System.Drawing.Point(9, 8)
        Me.UserPanel2.Name = "UserPanel2"
        Me.UserPanel2.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.None
        Me.UserPanel2.ShowHighlight = False
        Me.UserPanel2.Size = New System.Drawing.Size(595, 73)
        Me.UserPanel2.StepLine = 15
        Me.UserPanel2.TabIndex = 123
        Me.UserPanel2.Text = "Choix du type de traitement d'ePDM Gateway"
        Me.UserPanel2.Title = "Choix du type de traitement d'ePDM Gateway"
        Me.UserPanel2.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel2.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swfcbPlanification
        '
        Me.swfcbPlanification.AutoSize = True
        Me.swfcbPlanification.Location = New System.Drawing.Point(183, 54)
        Me.swfcbPlanification.Name = "swfcbPlanification"
        Me.swfcbPlanification.Size = New System.Drawing.Size(158, 17)
        Me.swfcbPlanification.TabIndex = 72
        Me.swfcbPlanification.Text = "Activer le mode planification"
        Me.swfcbPlanification.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(18, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(141, 13)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Choix du type de traitement :"
        '
        'swfcbType
        '
        Me.swfcbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbType.FormattingEnabled = True
        Me.swfcbType.Location = New System.Drawing.Point(183, 29)
        Me.swfcbType.Name = "swfcbType"
        Me.swfcbType.Size = New System.Drawing.Size(268, 21)
        Me.swfcbType.TabIndex = 70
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
        Me.UserPanel4.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.colorStyleOrange
        Me.UserPanel4.Controls.Add(Me.TableLayoutPanel1)
        Me.UserPanel4.Expand = True
        Me.UserPanel4.ExpandHight = 200
        Me.UserPanel4.ForeColor = System.Drawing.Color.Black
        Me.UserPanel4.Location = New System.Drawing.Point(9, 65)
        Me.UserPanel4.Name = "UserPanel4"
        Me.UserPanel4.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.title
        Me.UserPanel4.ShowHighlight = False
        Me.UserPanel4.Size = New System.Drawing.Size(583, 56)
        Me.UserPanel4.StepLine = 15
        Me.UserPanel4.TabIndex = 124
        Me.UserPanel4.Text = "Informations de connexion SQL"
        Me.UserPanel4.Title = "Informations de connexion SQL"
        Me.UserPanel4.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.UserPanel4.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.swfbTestConnection, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.swftxtSQLPassword, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.swftxtSQLUser, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label32, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(32, 24)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(548, 30)
        Me.TableLayoutPanel1.TabIndex = 80
        '
        'swfbTestConnection
        '
        Me.swfbTestConnection.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.swfbTestConnection.BackgroundImage = CType(resources.GetObject("swfbTestConnection.BackgroundImage"), System.Drawing.Image)
        Me.swfbTestConnection.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.swfbTestConnection.Location = New System.Drawing.Point(501, 3)
        Me.swfbTestConnection.Name = "swfbTestConnection"
        Me.swfbTestConnection.Size = New System.Drawing.Size(33, 24)
        Me.swfbTestConnection.TabIndex = 79
        Me.swfbTestConnection.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "Connexion :"
        '
        'swftxtSQLPassword
        '
        Me.swftxtSQLPassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtSQLPassword.Location = New System.Drawing.Point(323, 5)
        Me.swftxtSQLPassword.Name = "swftxtSQLPassword"
        Me.swftxtSQLPassword.Size = New System.Drawing.Size(162, 20)
        Me.swftxtSQLPassword.TabIndex = 78
        Me.swftxtSQLPassword.UseSystemPasswordChar = True
        '
        'swftxtSQLUser
        '
        Me.swftxtSQLUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtSQLUser.Location = New System.Drawing.Point(72, 5)
        Me.swftxtSQLUser.Name = "swftxtSQLUser"
        Me.swftxtSQLUser.Size = New System.Drawing.Size(162, 20)
        Me.swftxtSQLUser.TabIndex = 77
        '
        'Label32
        '
        Me.Label32.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(240, 8)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(77, 13)
        Me.Label32.TabIndex = 27
        Me.Label32.Text = "Mot de passe :"
        '
        'swfupLicence
        '
        Me.swfupLicence.AlwaysRefresh = True
        Me.swfupLicence.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfupLicence.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.swfupLicence.BackColorTitle = System.Drawing.Color.Empty
        Me.swfupLicence.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.swfupLicence.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.swfupLicence.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.swfupLicence.BorderWidht = 1
        Me.swfupLicence.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.colorStyleOrange
        Me.swfupLicence.Controls.Add(Me.swfbShowLicence)
        Me.swfupLicence.Expand = True
        Me.swfupLicence.ExpandHight = 200
        Me.swfupLicence.ForeColor = System.Drawing.Color.Black
        Me.swfupLicence.Location = New System.Drawing.Point(9, 127)
        Me.swfupLicence.Name = "swfupLicence"
        Me.swfupLicence.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.title
        Me.swfupLicence.ShowHighlight = False
        Me.swfupLicence.Size = New System.Drawing.Size(580, 34)
        Me.swfupLicence.StepLine = 15
        Me.swfupLicence.TabIndex = 125
        Me.swfupLicence.Text = "Licence ePDM Gateway"
        Me.swfupLicence.Title = "Licence ePDM Gateway"
        Me.swfupLicence.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.swfupLicence.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'swfbShowLicence
        '
        Me.swfbShowLicence.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.swfbShowLicence.Location = New System.Drawing.Point(280, 4)
        Me.swfbShowLicence.Name = "swfbShowLicence"
        Me.swfbShowLicence.Size = New System.Drawing.Size(214, 26)
        Me.swfbShowLicence.TabIndex = 79
        Me.swfbShowLicence.Text = "Immatriculer ePDM Gateway"
        Me.swfbShowLicence.UseVisualStyleBackColor = True
        '
        'UserPanel5
        '
        Me.UserPanel5.AlwaysRefresh = True
        Me.UserPanel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.UserPanel5.BackColorTitle = System.Drawing.Color.Empty
        Me.UserPanel5.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UserPanel5.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.UserPanel5.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel5.BorderWidht = 1
        Me.UserPanel5.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.colorStyleOrange
        Me.UserPanel5.Controls.Add(Me.TableLayoutPanel4)
        Me.UserPanel5.Controls.Add(Me.swfupLicence)
        Me.UserPanel5.Controls.Add(Me.UserPanel4)
        Me.UserPanel5.Expand = True
        Me.UserPanel5.ExpandHight = 200
        Me.UserPanel5.ForeColor = System.Drawing.Color.Black
        Me.UserPanel5.Location = New System.Drawing.Point(9, 387)
        Me.UserPanel5.Name = "UserPanel5"
        Me.UserPanel5.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.None
        Me.UserPanel5.ShowHighlight = False
        Me.UserPanel5.Size = New System.Drawing.Size(595, 167)
        Me.UserPanel5.StepLine = 15
        Me.UserPanel5.TabIndex = 126
        Me.UserPanel5.Text = "Options Globale ePDM Gateway"
        Me.UserPanel5.Title = "Options Globale ePDM Gateway"
        Me.UserPanel5.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel5.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.ComboBoxLanguage, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.swflLanguage, 0, 0)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(41, 29)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(551, 30)
        Me.TableLayoutPanel4.TabIndex = 128
        '
        'ComboBoxLanguage
        '
        Me.ComboBoxLanguage.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ComboBoxLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxLanguage.Location = New System.Drawing.Point(58, 4)
        Me.ComboBoxLanguage.Name = "ComboBoxLanguage"
        Me.ComboBoxLanguage.Size = New System.Drawing.Size(199, 21)
        Me.ComboBoxLanguage.TabIndex = 126
        '
        'swflLanguage
        '
        Me.swflLanguage.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.swflLanguage.AutoSize = True
        Me.swflLanguage.Location = New System.Drawing.Point(3, 8)
        Me.swflLanguage.Name = "swflLanguage"
        Me.swflLanguage.Size = New System.Drawing.Size(49, 13)
        Me.swflLanguage.TabIndex = 127
        Me.swflLanguage.Text = "Langue :"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.upIsoFlex)
        Me.Panel1.Controls.Add(Me.UserPanel2)
        Me.Panel1.Controls.Add(Me.UserPanel5)
        Me.Panel1.Controls.Add(Me.UserPanel1)
        Me.Panel1.Location = New System.Drawing.Point(0, 58)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(611, 593)
        Me.Panel1.TabIndex = 127
        '
        'upIsoFlex
        '
        Me.upIsoFlex.AlwaysRefresh = True
        Me.upIsoFlex.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.upIsoFlex.BackColorTitle = System.Drawing.Color.Empty
        Me.upIsoFlex.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.upIsoFlex.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.upIsoFlex.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.upIsoFlex.BorderWidht = 1
        Me.upIsoFlex.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.colorStyleOrange
        Me.upIsoFlex.Controls.Add(Me.Label8)
        Me.upIsoFlex.Controls.Add(Me.swftxtCodeSoc)
        Me.upIsoFlex.Controls.Add(Me.Label7)
        Me.upIsoFlex.Controls.Add(Me.swftxtCodeCompl)
        Me.upIsoFlex.Controls.Add(Me.Label6)
        Me.upIsoFlex.Controls.Add(Me.swftxtCodeArt)
        Me.upIsoFlex.Expand = False
        Me.upIsoFlex.ExpandHight = 129
        Me.upIsoFlex.ForeColor = System.Drawing.Color.Black
        Me.upIsoFlex.Location = New System.Drawing.Point(9, 560)
        Me.upIsoFlex.Name = "upIsoFlex"
        Me.upIsoFlex.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.None
        Me.upIsoFlex.ShowHighlight = False
        Me.upIsoFlex.Size = New System.Drawing.Size(595, 26)
        Me.upIsoFlex.StepLine = 15
        Me.upIsoFlex.TabIndex = 127
        Me.upIsoFlex.Text = "Paramètres IsoFlex"
        Me.upIsoFlex.Title = "Paramètres IsoFlex"
        Me.upIsoFlex.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.upIsoFlex.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        Me.upIsoFlex.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(15, 99)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(75, 13)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = "Code société :"
        '
        'swftxtCodeSoc
        '
        Me.swftxtCodeSoc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtCodeSoc.Location = New System.Drawing.Point(148, 96)
        Me.swftxtCodeSoc.Name = "swftxtCodeSoc"
        Me.swftxtCodeSoc.Size = New System.Drawing.Size(426, 20)
        Me.swftxtCodeSoc.TabIndex = 79
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(15, 71)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(115, 13)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "Code complémentaire :"
        '
        'swftxtCodeCompl
        '
        Me.swftxtCodeCompl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtCodeCompl.Location = New System.Drawing.Point(148, 68)
        Me.swftxtCodeCompl.Name = "swftxtCodeCompl"
        Me.swftxtCodeCompl.Size = New System.Drawing.Size(426, 20)
        Me.swftxtCodeCompl.TabIndex = 80
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(15, 42)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(69, 13)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Code article :"
        '
        'swftxtCodeArt
        '
        Me.swftxtCodeArt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtCodeArt.Location = New System.Drawing.Point(148, 39)
        Me.swftxtCodeArt.Name = "swftxtCodeArt"
        Me.swftxtCodeArt.Size = New System.Drawing.Size(426, 20)
        Me.swftxtCodeArt.TabIndex = 81
        '
        'ElementHost1
        '
        Me.ElementHost1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ElementHost1.Location = New System.Drawing.Point(0, 0)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(616, 61)
        Me.ElementHost1.TabIndex = 132
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.Title1
        '
        'ucTaskGeneral
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.ElementHost1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ucTaskGeneral"
        Me.Size = New System.Drawing.Size(616, 654)
        Me.UserPanel1.ResumeLayout(False)
        Me.UserPanel1.PerformLayout()
        Me.pListOptions.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.UserPanel3.ResumeLayout(False)
        Me.UserPanel3.PerformLayout()
        Me.swfupContextMenu.ResumeLayout(False)
        Me.swfupContextMenu.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.UserPanel2.ResumeLayout(False)
        Me.UserPanel2.PerformLayout()
        Me.UserPanel4.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.swfupLicence.ResumeLayout(False)
        Me.UserPanel5.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.upIsoFlex.ResumeLayout(False)
        Me.upIsoFlex.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents ckbMenu As System.Windows.Forms.CheckBox
    Friend WithEvents txtHelpStateBar As System.Windows.Forms.TextBox
    Friend WithEvents txtCmdMenu As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cbxAskUser As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents swfbSaveData As System.Windows.Forms.Button
    Friend WithEvents swfbLoadData As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents UserPanel1 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents UserPanel3 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfupContextMenu As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents UserPanel2 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents swfcbType As System.Windows.Forms.ComboBox
    Friend WithEvents UserPanel4 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swftxtSQLPassword As System.Windows.Forms.TextBox
    Friend WithEvents swftxtSQLUser As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents swfupLicence As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfbShowLicence As System.Windows.Forms.Button
    Friend WithEvents UserPanel5 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents upIsoFlex As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents swftxtCodeSoc As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents swftxtCodeCompl As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents swftxtCodeArt As System.Windows.Forms.TextBox
    Private WithEvents swflLanguage As System.Windows.Forms.Label
    Private WithEvents ComboBoxLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents swfcbNocheckArticle As System.Windows.Forms.CheckBox
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend Title1 As SYVERIO.Controls.RdWpfTitle.UserControlTitle
    Friend WithEvents swfbTestConnection As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents swfcbNotificationWindows As System.Windows.Forms.CheckBox
    Friend WithEvents pListOptions As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents swfbList As System.Windows.Forms.ComboBox
    Friend WithEvents swfbAddList As System.Windows.Forms.Button
    Friend WithEvents swfbClearList As System.Windows.Forms.Button
    Friend WithEvents lListName As System.Windows.Forms.Label
    Friend WithEvents swfcbShowList As System.Windows.Forms.Button
    Friend WithEvents swfcbPlanification As System.Windows.Forms.CheckBox
    Friend WithEvents swbSettingList As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ckb3DReferencedOnDraw As System.Windows.Forms.CheckBox

End Class
