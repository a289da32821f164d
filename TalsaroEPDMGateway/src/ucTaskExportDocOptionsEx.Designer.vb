<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTaskExportDocOptionsEx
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucTaskExportDocOptionsEx))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.UserPanel3 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfcbNoMessage = New System.Windows.Forms.CheckBox()
        Me.swfcbSendAllDependencies = New System.Windows.Forms.CheckBox()
        Me.swfcbRenameExportedFile = New System.Windows.Forms.CheckBox()
        Me.upNewName = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.ucRenameFile = New Talsaro.EPDM.Gateway.ucSelectFieldName()
        Me.swfcbSearchOldFileNamed = New System.Windows.Forms.CheckBox()
        Me.upSearchFile = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swflLabelSearch = New System.Windows.Forms.Label()
        Me.ucSearchOldFileName = New Talsaro.EPDM.Gateway.ucSelectFieldName()
        Me.UserPanel5 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.ucNamePDF3D = New Talsaro.EPDM.Gateway.ucSelectFieldName()
        Me.ucNamePDF2D = New Talsaro.EPDM.Gateway.ucSelectFieldName()
        Me.swfcbExportPDF3D = New System.Windows.Forms.CheckBox()
        Me.swfcbExportPDFDrawing = New System.Windows.Forms.CheckBox()
        Me.swftxtExtention = New System.Windows.Forms.TextBox()
        Me.swfEraseFile = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UserPanel4 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.swfcbUpdateVar = New System.Windows.Forms.CheckBox()
        Me.UserPanel1 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swflInfoUpdate = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.cbEpdmArticleVar = New System.Windows.Forms.ComboBox()
        Me.swftxtValueSucces = New System.Windows.Forms.TextBox()
        Me.swftxtValueEchec = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.UserPanel2 = New ePDMGatewayStandard2014.myPDMPanel.UserPanel()
        Me.swfcbDeletePDMFile = New System.Windows.Forms.CheckBox()
        Me.swfpbOptions = New System.Windows.Forms.PictureBox()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.Title1 = New SYVERIO.Controls.RdWpfTitle.UserControlTitle()
        Me.UserPanel3.SuspendLayout()
        Me.upNewName.SuspendLayout()
        Me.upSearchFile.SuspendLayout()
        Me.UserPanel5.SuspendLayout()
        Me.UserPanel4.SuspendLayout()
        Me.UserPanel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.UserPanel2.SuspendLayout()
        CType(Me.swfpbOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.UserPanel3.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Vert
        Me.UserPanel3.Controls.Add(Me.swfcbNoMessage)
        Me.UserPanel3.Controls.Add(Me.swfcbSendAllDependencies)
        Me.UserPanel3.Controls.Add(Me.swfcbRenameExportedFile)
        Me.UserPanel3.Controls.Add(Me.upNewName)
        Me.UserPanel3.Controls.Add(Me.swfcbSearchOldFileNamed)
        Me.UserPanel3.Controls.Add(Me.upSearchFile)
        Me.UserPanel3.Controls.Add(Me.UserPanel5)
        Me.UserPanel3.Controls.Add(Me.swftxtExtention)
        Me.UserPanel3.Controls.Add(Me.swfEraseFile)
        Me.UserPanel3.Controls.Add(Me.Label1)
        Me.UserPanel3.Expand = True
        Me.UserPanel3.ExpandHight = 200
        Me.UserPanel3.ForeColor = System.Drawing.Color.Black
        Me.UserPanel3.Location = New System.Drawing.Point(9, 67)
        Me.UserPanel3.Name = "UserPanel3"
        Me.UserPanel3.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.BottomLeft
        Me.UserPanel3.ShowHighlight = False
        Me.UserPanel3.Size = New System.Drawing.Size(618, 426)
        Me.UserPanel3.StepLine = 15
        Me.UserPanel3.TabIndex = 129
        Me.UserPanel3.Text = "Options d'export"
        Me.UserPanel3.Title = "Options d'export"
        Me.UserPanel3.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel3.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swfcbNoMessage
        '
        Me.swfcbNoMessage.AutoSize = True
        Me.swfcbNoMessage.Location = New System.Drawing.Point(37, 100)
        Me.swfcbNoMessage.Name = "swfcbNoMessage"
        Me.swfcbNoMessage.Size = New System.Drawing.Size(333, 17)
        Me.swfcbNoMessage.TabIndex = 147
        Me.swfcbNoMessage.Text = "Ne pas afficher de message si le document existe déja et l'ignorer"
        Me.swfcbNoMessage.UseVisualStyleBackColor = True
        '
        'swfcbSendAllDependencies
        '
        Me.swfcbSendAllDependencies.AutoSize = True
        Me.swfcbSendAllDependencies.Location = New System.Drawing.Point(16, 126)
        Me.swfcbSendAllDependencies.Name = "swfcbSendAllDependencies"
        Me.swfcbSendAllDependencies.Size = New System.Drawing.Size(401, 17)
        Me.swfcbSendAllDependencies.TabIndex = 146
        Me.swfcbSendAllDependencies.Text = "Envoyer l'ensemble des documents référencés pour la conversion du viewer 3D"
        Me.swfcbSendAllDependencies.UseVisualStyleBackColor = True
        '
        'swfcbRenameExportedFile
        '
        Me.swfcbRenameExportedFile.AutoSize = True
        Me.swfcbRenameExportedFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.swfcbRenameExportedFile.ForeColor = System.Drawing.Color.Black
        Me.swfcbRenameExportedFile.Location = New System.Drawing.Point(16, 156)
        Me.swfcbRenameExportedFile.Name = "swfcbRenameExportedFile"
        Me.swfcbRenameExportedFile.Size = New System.Drawing.Size(189, 17)
        Me.swfcbRenameExportedFile.TabIndex = 145
        Me.swfcbRenameExportedFile.Text = "Renommer le fichier lors de l'export"
        Me.swfcbRenameExportedFile.UseVisualStyleBackColor = True
        '
        'upNewName
        '
        Me.upNewName.AlwaysRefresh = True
        Me.upNewName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upNewName.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.upNewName.BackColorTitle = System.Drawing.Color.Empty
        Me.upNewName.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.upNewName.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.upNewName.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.upNewName.BorderWidht = 1
        Me.upNewName.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Vert
        Me.upNewName.Controls.Add(Me.ucRenameFile)
        Me.upNewName.Expand = True
        Me.upNewName.ExpandHight = 200
        Me.upNewName.ForeColor = System.Drawing.Color.Black
        Me.upNewName.Location = New System.Drawing.Point(10, 151)
        Me.upNewName.Name = "upNewName"
        Me.upNewName.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.Bottom
        Me.upNewName.ShowHighlight = False
        Me.upNewName.Size = New System.Drawing.Size(597, 56)
        Me.upNewName.StepLine = 15
        Me.upNewName.TabIndex = 144
        Me.upNewName.Title = ""
        Me.upNewName.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.upNewName.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'ucRenameFile
        '
        Me.ucRenameFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucRenameFile.Location = New System.Drawing.Point(27, 26)
        Me.ucRenameFile.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.ucRenameFile.MinimumSize = New System.Drawing.Size(0, 28)
        Me.ucRenameFile.Name = "ucRenameFile"
        Me.ucRenameFile.ShowAddNewFileExtension = False
        Me.ucRenameFile.Size = New System.Drawing.Size(567, 28)
        Me.ucRenameFile.TabIndex = 137
        Me.ucRenameFile.Tag = "No translation"
        Me.ucRenameFile.TextValue = ""
        '
        'swfcbSearchOldFileNamed
        '
        Me.swfcbSearchOldFileNamed.AutoSize = True
        Me.swfcbSearchOldFileNamed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.swfcbSearchOldFileNamed.ForeColor = System.Drawing.Color.Black
        Me.swfcbSearchOldFileNamed.Location = New System.Drawing.Point(16, 217)
        Me.swfcbSearchOldFileNamed.Name = "swfcbSearchOldFileNamed"
        Me.swfcbSearchOldFileNamed.Size = New System.Drawing.Size(345, 17)
        Me.swfcbSearchOldFileNamed.TabIndex = 144
        Me.swfcbSearchOldFileNamed.Text = "Recherche des anciens fichier en fonction d'une règle de nommage"
        Me.swfcbSearchOldFileNamed.UseVisualStyleBackColor = True
        '
        'upSearchFile
        '
        Me.upSearchFile.AlwaysRefresh = True
        Me.upSearchFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upSearchFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.upSearchFile.BackColorTitle = System.Drawing.Color.Empty
        Me.upSearchFile.BackColorTitle1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.upSearchFile.BackColorTitle2 = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.upSearchFile.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.upSearchFile.BorderWidht = 1
        Me.upSearchFile.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Vert
        Me.upSearchFile.Controls.Add(Me.swflLabelSearch)
        Me.upSearchFile.Controls.Add(Me.ucSearchOldFileName)
        Me.upSearchFile.Expand = True
        Me.upSearchFile.ExpandHight = 200
        Me.upSearchFile.ForeColor = System.Drawing.Color.Black
        Me.upSearchFile.Location = New System.Drawing.Point(11, 212)
        Me.upSearchFile.Name = "upSearchFile"
        Me.upSearchFile.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.Bottom
        Me.upSearchFile.ShowHighlight = False
        Me.upSearchFile.Size = New System.Drawing.Size(597, 73)
        Me.upSearchFile.StepLine = 15
        Me.upSearchFile.TabIndex = 143
        Me.upSearchFile.Title = ""
        Me.upSearchFile.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.upSearchFile.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'swflLabelSearch
        '
        Me.swflLabelSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swflLabelSearch.BackColor = System.Drawing.Color.Transparent
        Me.swflLabelSearch.Location = New System.Drawing.Point(16, 55)
        Me.swflLabelSearch.Name = "swflLabelSearch"
        Me.swflLabelSearch.Size = New System.Drawing.Size(530, 13)
        Me.swflLabelSearch.TabIndex = 143
        Me.swflLabelSearch.Text = "Supprime tous les fichiers dans le dossier d'export qui contiennent une partie du" & _
    " nom défini ci-dessus"
        Me.swflLabelSearch.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ucSearchOldFileName
        '
        Me.ucSearchOldFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucSearchOldFileName.Location = New System.Drawing.Point(27, 26)
        Me.ucSearchOldFileName.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.ucSearchOldFileName.MinimumSize = New System.Drawing.Size(0, 28)
        Me.ucSearchOldFileName.Name = "ucSearchOldFileName"
        Me.ucSearchOldFileName.ShowAddNewFileExtension = False
        Me.ucSearchOldFileName.Size = New System.Drawing.Size(567, 28)
        Me.ucSearchOldFileName.TabIndex = 137
        Me.ucSearchOldFileName.Tag = "No translation"
        Me.ucSearchOldFileName.TextValue = ""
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
        Me.UserPanel5.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Vert
        Me.UserPanel5.Controls.Add(Me.ucNamePDF3D)
        Me.UserPanel5.Controls.Add(Me.ucNamePDF2D)
        Me.UserPanel5.Controls.Add(Me.swfcbExportPDF3D)
        Me.UserPanel5.Controls.Add(Me.swfcbExportPDFDrawing)
        Me.UserPanel5.Expand = True
        Me.UserPanel5.ExpandHight = 200
        Me.UserPanel5.ForeColor = System.Drawing.Color.Black
        Me.UserPanel5.Location = New System.Drawing.Point(11, 290)
        Me.UserPanel5.Name = "UserPanel5"
        Me.UserPanel5.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.Bottom
        Me.UserPanel5.ShowHighlight = False
        Me.UserPanel5.Size = New System.Drawing.Size(597, 132)
        Me.UserPanel5.StepLine = 15
        Me.UserPanel5.TabIndex = 1
        Me.UserPanel5.Text = "Diffuser les fichiers SolidWorks en PDF"
        Me.UserPanel5.Title = "Diffuser les fichiers SolidWorks en PDF"
        Me.UserPanel5.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.UserPanel5.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'ucNamePDF3D
        '
        Me.ucNamePDF3D.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucNamePDF3D.Location = New System.Drawing.Point(46, 98)
        Me.ucNamePDF3D.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.ucNamePDF3D.MinimumSize = New System.Drawing.Size(0, 28)
        Me.ucNamePDF3D.Name = "ucNamePDF3D"
        Me.ucNamePDF3D.ShowAddNewFileExtension = False
        Me.ucNamePDF3D.Size = New System.Drawing.Size(548, 28)
        Me.ucNamePDF3D.TabIndex = 137
        Me.ucNamePDF3D.Tag = "No translation"
        Me.ucNamePDF3D.TextValue = ""
        '
        'ucNamePDF2D
        '
        Me.ucNamePDF2D.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucNamePDF2D.Location = New System.Drawing.Point(46, 48)
        Me.ucNamePDF2D.MaximumSize = New System.Drawing.Size(20000, 30)
        Me.ucNamePDF2D.MinimumSize = New System.Drawing.Size(0, 28)
        Me.ucNamePDF2D.Name = "ucNamePDF2D"
        Me.ucNamePDF2D.ShowAddNewFileExtension = False
        Me.ucNamePDF2D.Size = New System.Drawing.Size(548, 28)
        Me.ucNamePDF2D.TabIndex = 136
        Me.ucNamePDF2D.Tag = "No translation"
        Me.ucNamePDF2D.TextValue = ""
        '
        'swfcbExportPDF3D
        '
        Me.swfcbExportPDF3D.AutoSize = True
        Me.swfcbExportPDF3D.BackColor = System.Drawing.Color.Transparent
        Me.swfcbExportPDF3D.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.swfcbExportPDF3D.Location = New System.Drawing.Point(27, 78)
        Me.swfcbExportPDF3D.Name = "swfcbExportPDF3D"
        Me.swfcbExportPDF3D.Size = New System.Drawing.Size(182, 17)
        Me.swfcbExportPDF3D.TabIndex = 13
        Me.swfcbExportPDF3D.Text = "Création des PDF des fichiers 3D"
        Me.swfcbExportPDF3D.UseVisualStyleBackColor = False
        '
        'swfcbExportPDFDrawing
        '
        Me.swfcbExportPDFDrawing.AutoSize = True
        Me.swfcbExportPDFDrawing.BackColor = System.Drawing.Color.Transparent
        Me.swfcbExportPDFDrawing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.swfcbExportPDFDrawing.Location = New System.Drawing.Point(27, 28)
        Me.swfcbExportPDFDrawing.Name = "swfcbExportPDFDrawing"
        Me.swfcbExportPDFDrawing.Size = New System.Drawing.Size(227, 17)
        Me.swfcbExportPDFDrawing.TabIndex = 4
        Me.swfcbExportPDFDrawing.Text = "Création des PDF des fichiers mise en plan"
        Me.swfcbExportPDFDrawing.UseVisualStyleBackColor = False
        '
        'swftxtExtention
        '
        Me.swftxtExtention.Location = New System.Drawing.Point(16, 52)
        Me.swftxtExtention.Name = "swftxtExtention"
        Me.swftxtExtention.Size = New System.Drawing.Size(581, 20)
        Me.swftxtExtention.TabIndex = 1
        '
        'swfEraseFile
        '
        Me.swfEraseFile.AutoSize = True
        Me.swfEraseFile.Location = New System.Drawing.Point(16, 77)
        Me.swfEraseFile.Name = "swfEraseFile"
        Me.swfEraseFile.Size = New System.Drawing.Size(293, 17)
        Me.swfEraseFile.TabIndex = 136
        Me.swfEraseFile.Text = "Ecraser le fichier si il existe dans le dossier de destination"
        Me.swfEraseFile.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(395, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Liste des extensions de fichiers pouvant être diffusés (séparateur ; et * pour to" & _
    "utes)"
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
        Me.UserPanel4.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Vert
        Me.UserPanel4.Controls.Add(Me.Label2)
        Me.UserPanel4.Expand = True
        Me.UserPanel4.ExpandHight = 200
        Me.UserPanel4.ForeColor = System.Drawing.Color.Black
        Me.UserPanel4.Location = New System.Drawing.Point(11, 156)
        Me.UserPanel4.Name = "UserPanel4"
        Me.UserPanel4.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.Bottom
        Me.UserPanel4.ShowHighlight = False
        Me.UserPanel4.Size = New System.Drawing.Size(597, 51)
        Me.UserPanel4.StepLine = 15
        Me.UserPanel4.TabIndex = 142
        Me.UserPanel4.Title = ""
        Me.UserPanel4.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.UserPanel4.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(23, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(563, 13)
        Me.Label2.TabIndex = 142
        Me.Label2.Text = "Attention: aprés la diffusion avec succès dans Techchenter le fichier est supprim" & _
    "er dans SOLIDWORKS PDM"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'swfcbUpdateVar
        '
        Me.swfcbUpdateVar.AutoSize = True
        Me.swfcbUpdateVar.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.swfcbUpdateVar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(74, Byte), Integer))
        Me.swfcbUpdateVar.Location = New System.Drawing.Point(38, 31)
        Me.swfcbUpdateVar.Name = "swfcbUpdateVar"
        Me.swfcbUpdateVar.Size = New System.Drawing.Size(476, 22)
        Me.swfcbUpdateVar.TabIndex = 136
        Me.swfcbUpdateVar.Text = "Mettre a jour une variable de la carte pour afficher le statut de l'export"
        Me.swfcbUpdateVar.UseVisualStyleBackColor = True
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
        Me.UserPanel1.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Vert
        Me.UserPanel1.Controls.Add(Me.swflInfoUpdate)
        Me.UserPanel1.Controls.Add(Me.TableLayoutPanel1)
        Me.UserPanel1.Expand = True
        Me.UserPanel1.ExpandHight = 200
        Me.UserPanel1.ForeColor = System.Drawing.Color.Black
        Me.UserPanel1.Location = New System.Drawing.Point(11, 28)
        Me.UserPanel1.Name = "UserPanel1"
        Me.UserPanel1.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.Bottom
        Me.UserPanel1.ShowHighlight = False
        Me.UserPanel1.Size = New System.Drawing.Size(597, 123)
        Me.UserPanel1.StepLine = 15
        Me.UserPanel1.TabIndex = 139
        Me.UserPanel1.Title = ""
        Me.UserPanel1.TitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(160, Byte), Integer))
        Me.UserPanel1.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        '
        'swflInfoUpdate
        '
        Me.swflInfoUpdate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swflInfoUpdate.BackColor = System.Drawing.Color.Transparent
        Me.swflInfoUpdate.Location = New System.Drawing.Point(28, 106)
        Me.swflInfoUpdate.Name = "swflInfoUpdate"
        Me.swflInfoUpdate.Size = New System.Drawing.Size(542, 13)
        Me.swflInfoUpdate.TabIndex = 142
        Me.swflInfoUpdate.Text = "Modification sans prise de version uniquement ( SQL ou variable gratuite)"
        Me.swflInfoUpdate.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.cbEpdmArticleVar, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.swftxtValueSucces, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.swftxtValueEchec, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label44, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label99, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label101, 0, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(27, 27)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(531, 75)
        Me.TableLayoutPanel1.TabIndex = 141
        '
        'cbEpdmArticleVar
        '
        Me.cbEpdmArticleVar.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbEpdmArticleVar.FormattingEnabled = True
        Me.cbEpdmArticleVar.Location = New System.Drawing.Point(136, 3)
        Me.cbEpdmArticleVar.Name = "cbEpdmArticleVar"
        Me.cbEpdmArticleVar.Size = New System.Drawing.Size(392, 21)
        Me.cbEpdmArticleVar.TabIndex = 138
        '
        'swftxtValueSucces
        '
        Me.swftxtValueSucces.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtValueSucces.Location = New System.Drawing.Point(136, 28)
        Me.swftxtValueSucces.Name = "swftxtValueSucces"
        Me.swftxtValueSucces.Size = New System.Drawing.Size(392, 20)
        Me.swftxtValueSucces.TabIndex = 140
        '
        'swftxtValueEchec
        '
        Me.swftxtValueEchec.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftxtValueEchec.Location = New System.Drawing.Point(136, 53)
        Me.swftxtValueEchec.Name = "swftxtValueEchec"
        Me.swftxtValueEchec.Size = New System.Drawing.Size(392, 20)
        Me.swftxtValueEchec.TabIndex = 140
        '
        'Label44
        '
        Me.Label44.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(3, 6)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(82, 13)
        Me.Label44.TabIndex = 137
        Me.Label44.Text = "Variable EPDM:"
        '
        'Label99
        '
        Me.Label99.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(3, 31)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(127, 13)
        Me.Label99.TabIndex = 139
        Me.Label99.Text = "Valeur en cas de succés:"
        '
        'Label101
        '
        Me.Label101.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label101.AutoSize = True
        Me.Label101.Location = New System.Drawing.Point(3, 56)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(116, 13)
        Me.Label101.TabIndex = 139
        Me.Label101.Text = "Valeur en cas d'echec:"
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
        Me.UserPanel2.ColorStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inColorStyle.Vert
        Me.UserPanel2.Controls.Add(Me.swfcbDeletePDMFile)
        Me.UserPanel2.Controls.Add(Me.swfcbUpdateVar)
        Me.UserPanel2.Controls.Add(Me.UserPanel1)
        Me.UserPanel2.Controls.Add(Me.UserPanel4)
        Me.UserPanel2.Expand = True
        Me.UserPanel2.ExpandHight = 200
        Me.UserPanel2.ForeColor = System.Drawing.Color.Black
        Me.UserPanel2.Location = New System.Drawing.Point(9, 499)
        Me.UserPanel2.Name = "UserPanel2"
        Me.UserPanel2.PanelStyle = ePDMGatewayStandard2014.myPDMPanel.UserPanel.inBorderSyle.BottomLeft
        Me.UserPanel2.ShowHighlight = False
        Me.UserPanel2.Size = New System.Drawing.Size(618, 211)
        Me.UserPanel2.StepLine = 15
        Me.UserPanel2.TabIndex = 141
        Me.UserPanel2.Text = "Status d'export"
        Me.UserPanel2.Title = "Status d'export"
        Me.UserPanel2.TitleColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(95, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.UserPanel2.TitleFont = New System.Drawing.Font("MS Reference Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        '
        'swfcbDeletePDMFile
        '
        Me.swfcbDeletePDMFile.AutoSize = True
        Me.swfcbDeletePDMFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!)
        Me.swfcbDeletePDMFile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(74, Byte), Integer))
        Me.swfcbDeletePDMFile.Location = New System.Drawing.Point(38, 159)
        Me.swfcbDeletePDMFile.Name = "swfcbDeletePDMFile"
        Me.swfcbDeletePDMFile.Size = New System.Drawing.Size(336, 22)
        Me.swfcbDeletePDMFile.TabIndex = 143
        Me.swfcbDeletePDMFile.Text = "Supprimer le fichier exporter dans la base PDM"
        Me.swfcbDeletePDMFile.UseVisualStyleBackColor = True
        '
        'swfpbOptions
        '
        Me.swfpbOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfpbOptions.BackColor = System.Drawing.Color.Transparent
        Me.swfpbOptions.Image = CType(resources.GetObject("swfpbOptions.Image"), System.Drawing.Image)
        Me.swfpbOptions.Location = New System.Drawing.Point(594, 2)
        Me.swfpbOptions.Name = "swfpbOptions"
        Me.swfpbOptions.Size = New System.Drawing.Size(20, 20)
        Me.swfpbOptions.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.swfpbOptions.TabIndex = 146
        Me.swfpbOptions.TabStop = False
        Me.swfpbOptions.Tag = "MoovappsTechCenter2"
        '
        'ElementHost1
        '
        Me.ElementHost1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ElementHost1.Location = New System.Drawing.Point(0, 0)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(639, 61)
        Me.ElementHost1.TabIndex = 140
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.Title1
        '
        'ucTaskExportDocOptionsEx
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.UserPanel2)
        Me.Controls.Add(Me.ElementHost1)
        Me.Controls.Add(Me.UserPanel3)
        Me.Name = "ucTaskExportDocOptionsEx"
        Me.Size = New System.Drawing.Size(639, 715)
        Me.UserPanel3.ResumeLayout(False)
        Me.UserPanel3.PerformLayout()
        Me.upNewName.ResumeLayout(False)
        Me.upSearchFile.ResumeLayout(False)
        Me.UserPanel5.ResumeLayout(False)
        Me.UserPanel5.PerformLayout()
        Me.UserPanel4.ResumeLayout(False)
        Me.UserPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.UserPanel2.ResumeLayout(False)
        Me.UserPanel2.PerformLayout()
        CType(Me.swfpbOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents swfcbExportPDFDrawing As System.Windows.Forms.CheckBox
    Friend WithEvents UserPanel5 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfcbExportPDF3D As System.Windows.Forms.CheckBox
    Friend WithEvents UserPanel3 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swfcbUpdateVar As System.Windows.Forms.CheckBox
    Friend WithEvents swftxtExtention As System.Windows.Forms.TextBox
    Friend WithEvents swfEraseFile As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UserPanel1 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swftxtValueEchec As System.Windows.Forms.TextBox
    Friend WithEvents swftxtValueSucces As System.Windows.Forms.TextBox
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents cbEpdmArticleVar As System.Windows.Forms.ComboBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents ucNamePDF3D As ucSelectFieldName
    Friend WithEvents ucNamePDF2D As ucSelectFieldName
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
    Friend Title1 As SYVERIO.Controls.RdWpfTitle.UserControlTitle
    Friend WithEvents swfcbSearchOldFileNamed As System.Windows.Forms.CheckBox
    Friend WithEvents upSearchFile As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swflLabelSearch As System.Windows.Forms.Label
    Friend WithEvents ucSearchOldFileName As ucSelectFieldName
    Friend WithEvents swfpbOptions As System.Windows.Forms.PictureBox
    Friend WithEvents UserPanel2 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents swflInfoUpdate As System.Windows.Forms.Label
    Friend WithEvents swfcbDeletePDMFile As System.Windows.Forms.CheckBox
    Friend WithEvents UserPanel4 As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents swfcbRenameExportedFile As System.Windows.Forms.CheckBox
    Friend WithEvents upNewName As ePDMGatewayStandard2014.myPDMPanel.UserPanel
    Friend WithEvents ucRenameFile As Talsaro.EPDM.Gateway.ucSelectFieldName
    Friend WithEvents swfcbSendAllDependencies As System.Windows.Forms.CheckBox
    Friend WithEvents swfcbNoMessage As System.Windows.Forms.CheckBox

End Class
