<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RightDocument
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RightDocument))
        Me.swfcbCancel = New System.Windows.Forms.Button()
        Me.swfcbSend = New System.Windows.Forms.Button()
        Me.swfbAdd = New System.Windows.Forms.Button()
        Me.swflvRights = New System.Windows.Forms.ListView()
        Me.imUser = New System.Windows.Forms.ImageList(Me.components)
        Me.imCombo = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.swfcbLanguage = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.swfpLanguage = New System.Windows.Forms.Panel()
        Me.swfcbSendMessage = New System.Windows.Forms.CheckBox()
        Me.swfLinkMessgae = New System.Windows.Forms.LinkLabel()
        Me.swftbpSend = New System.Windows.Forms.TableLayoutPanel()
        Me.lmodele = New System.Windows.Forms.Label()
        Me.swfcbmodel = New System.Windows.Forms.ComboBox()
        Me.swfbMessage = New System.Windows.Forms.TextBox()
        Me.swpMsg = New System.Windows.Forms.Panel()
        Me.spRights = New System.Windows.Forms.SplitContainer()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.swflUsers = New System.Windows.Forms.ListView()
        Me.swfcmsCheck = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CocherTousToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DécocherTousToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PswfbMessage = New System.Windows.Forms.Panel()
        Me.tlpMessage = New System.Windows.Forms.TableLayoutPanel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.swfbObject = New System.Windows.Forms.TextBox()
        Me.lobjet = New System.Windows.Forms.Label()
        Me.pAddUsers = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.swfcbusers = New System.Windows.Forms.TextBox()
        Me.swfcbRights = New Talsaro.EPDM.Gateway.ImageCombo(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.swfpLanguage.SuspendLayout()
        Me.swftbpSend.SuspendLayout()
        Me.swpMsg.SuspendLayout()
        CType(Me.spRights, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spRights.Panel1.SuspendLayout()
        Me.spRights.Panel2.SuspendLayout()
        Me.spRights.SuspendLayout()
        Me.swfcmsCheck.SuspendLayout()
        Me.PswfbMessage.SuspendLayout()
        Me.tlpMessage.SuspendLayout()
        Me.pAddUsers.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'swfcbCancel
        '
        Me.swfcbCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfcbCancel.Location = New System.Drawing.Point(593, 451)
        Me.swfcbCancel.Name = "swfcbCancel"
        Me.swfcbCancel.Size = New System.Drawing.Size(110, 26)
        Me.swfcbCancel.TabIndex = 0
        Me.swfcbCancel.Text = "Fermer"
        Me.swfcbCancel.UseVisualStyleBackColor = True
        '
        'swfcbSend
        '
        Me.swfcbSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfcbSend.Location = New System.Drawing.Point(477, 451)
        Me.swfcbSend.Name = "swfcbSend"
        Me.swfcbSend.Size = New System.Drawing.Size(110, 26)
        Me.swfcbSend.TabIndex = 0
        Me.swfcbSend.Text = "Envoyer"
        Me.swfcbSend.UseVisualStyleBackColor = True
        '
        'swfbAdd
        '
        Me.swfbAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbAdd.Location = New System.Drawing.Point(533, 19)
        Me.swfbAdd.Name = "swfbAdd"
        Me.swfbAdd.Size = New System.Drawing.Size(95, 26)
        Me.swfbAdd.TabIndex = 1
        Me.swfbAdd.Text = "Ajouter"
        Me.swfbAdd.UseVisualStyleBackColor = True
        '
        'swflvRights
        '
        Me.swflvRights.Dock = System.Windows.Forms.DockStyle.Fill
        Me.swflvRights.Location = New System.Drawing.Point(0, 0)
        Me.swflvRights.Name = "swflvRights"
        Me.swflvRights.Size = New System.Drawing.Size(688, 100)
        Me.swflvRights.SmallImageList = Me.imUser
        Me.swflvRights.TabIndex = 3
        Me.swflvRights.UseCompatibleStateImageBehavior = False
        '
        'imUser
        '
        Me.imUser.ImageStream = CType(resources.GetObject("imUser.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imUser.TransparentColor = System.Drawing.Color.Transparent
        Me.imUser.Images.SetKeyName(0, "user_16.png")
        '
        'imCombo
        '
        Me.imCombo.ImageStream = CType(resources.GetObject("imCombo.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imCombo.TransparentColor = System.Drawing.Color.Transparent
        Me.imCombo.Images.SetKeyName(0, "Lecture.png")
        Me.imCombo.Images.SetKeyName(1, "Modification.png")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Inviter des utilisateurs:"
        '
        'swfcbLanguage
        '
        Me.swfcbLanguage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.swfcbLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbLanguage.FormattingEnabled = True
        Me.swfcbLanguage.Location = New System.Drawing.Point(70, 8)
        Me.swfcbLanguage.Name = "swfcbLanguage"
        Me.swfcbLanguage.Size = New System.Drawing.Size(177, 21)
        Me.swfcbLanguage.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Langue:"
        '
        'swfpLanguage
        '
        Me.swfpLanguage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.swfpLanguage.Controls.Add(Me.Label2)
        Me.swfpLanguage.Controls.Add(Me.swfcbLanguage)
        Me.swfpLanguage.Location = New System.Drawing.Point(12, 444)
        Me.swfpLanguage.Name = "swfpLanguage"
        Me.swfpLanguage.Size = New System.Drawing.Size(277, 39)
        Me.swfpLanguage.TabIndex = 8
        Me.swfpLanguage.Visible = False
        '
        'swfcbSendMessage
        '
        Me.swfcbSendMessage.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.swfcbSendMessage.AutoSize = True
        Me.swfcbSendMessage.Location = New System.Drawing.Point(3, 6)
        Me.swfcbSendMessage.Name = "swfcbSendMessage"
        Me.swfcbSendMessage.Size = New System.Drawing.Size(146, 17)
        Me.swfcbSendMessage.TabIndex = 9
        Me.swfcbSendMessage.Text = " Envoyer une notification "
        Me.swfcbSendMessage.UseVisualStyleBackColor = True
        '
        'swfLinkMessgae
        '
        Me.swfLinkMessgae.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.swfLinkMessgae.AutoSize = True
        Me.swfLinkMessgae.Location = New System.Drawing.Point(505, 8)
        Me.swfLinkMessgae.Name = "swfLinkMessgae"
        Me.swfLinkMessgae.Size = New System.Drawing.Size(100, 13)
        Me.swfLinkMessgae.TabIndex = 10
        Me.swfLinkMessgae.TabStop = True
        Me.swfLinkMessgae.Text = "Modifier le message"
        Me.swfLinkMessgae.Visible = False
        '
        'swftbpSend
        '
        Me.swftbpSend.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swftbpSend.ColumnCount = 4
        Me.swftbpSend.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.swftbpSend.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 133.0!))
        Me.swftbpSend.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 217.0!))
        Me.swftbpSend.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.swftbpSend.Controls.Add(Me.lmodele, 0, 0)
        Me.swftbpSend.Controls.Add(Me.swfcbSendMessage, 0, 0)
        Me.swftbpSend.Controls.Add(Me.swfLinkMessgae, 3, 0)
        Me.swftbpSend.Controls.Add(Me.swfcbmodel, 2, 0)
        Me.swftbpSend.Location = New System.Drawing.Point(0, 3)
        Me.swftbpSend.Name = "swftbpSend"
        Me.swftbpSend.RowCount = 1
        Me.swftbpSend.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.swftbpSend.Size = New System.Drawing.Size(685, 29)
        Me.swftbpSend.TabIndex = 11
        '
        'lmodele
        '
        Me.lmodele.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lmodele.AutoSize = True
        Me.lmodele.Location = New System.Drawing.Point(174, 8)
        Me.lmodele.Name = "lmodele"
        Me.lmodele.Size = New System.Drawing.Size(108, 13)
        Me.lmodele.TabIndex = 17
        Me.lmodele.Text = "Modèle de message :"
        '
        'swfcbmodel
        '
        Me.swfcbmodel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfcbmodel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbmodel.Enabled = False
        Me.swfcbmodel.FormattingEnabled = True
        Me.swfcbmodel.Location = New System.Drawing.Point(288, 4)
        Me.swfcbmodel.Name = "swfcbmodel"
        Me.swfcbmodel.Size = New System.Drawing.Size(211, 21)
        Me.swfcbmodel.TabIndex = 11
        '
        'swfbMessage
        '
        Me.swfbMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbMessage.Location = New System.Drawing.Point(62, 33)
        Me.swfbMessage.Multiline = True
        Me.swfbMessage.Name = "swfbMessage"
        Me.swfbMessage.Size = New System.Drawing.Size(617, 77)
        Me.swfbMessage.TabIndex = 12
        '
        'swpMsg
        '
        Me.swpMsg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swpMsg.Controls.Add(Me.spRights)
        Me.swpMsg.Controls.Add(Me.PswfbMessage)
        Me.swpMsg.Location = New System.Drawing.Point(12, 73)
        Me.swpMsg.Name = "swpMsg"
        Me.swpMsg.Size = New System.Drawing.Size(688, 370)
        Me.swpMsg.TabIndex = 13
        '
        'spRights
        '
        Me.spRights.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.spRights.Location = New System.Drawing.Point(0, 0)
        Me.spRights.Name = "spRights"
        Me.spRights.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spRights.Panel1
        '
        Me.spRights.Panel1.Controls.Add(Me.swflvRights)
        '
        'spRights.Panel2
        '
        Me.spRights.Panel2.Controls.Add(Me.Label3)
        Me.spRights.Panel2.Controls.Add(Me.swflUsers)
        Me.spRights.Size = New System.Drawing.Size(688, 225)
        Me.spRights.SplitterDistance = 100
        Me.spRights.TabIndex = 13
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(0, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(243, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Liste des utilisateurs avec des droits sur le dossier:"
        '
        'swflUsers
        '
        Me.swflUsers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swflUsers.ContextMenuStrip = Me.swfcmsCheck
        Me.swflUsers.Location = New System.Drawing.Point(3, 22)
        Me.swflUsers.Name = "swflUsers"
        Me.swflUsers.Size = New System.Drawing.Size(685, 96)
        Me.swflUsers.SmallImageList = Me.imUser
        Me.swflUsers.TabIndex = 17
        Me.swflUsers.UseCompatibleStateImageBehavior = False
        Me.swflUsers.View = System.Windows.Forms.View.Details
        '
        'swfcmsCheck
        '
        Me.swfcmsCheck.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CocherTousToolStripMenuItem, Me.DécocherTousToolStripMenuItem})
        Me.swfcmsCheck.Name = "swfcmsCheck"
        Me.swfcmsCheck.Size = New System.Drawing.Size(151, 48)
        '
        'CocherTousToolStripMenuItem
        '
        Me.CocherTousToolStripMenuItem.Image = CType(resources.GetObject("CocherTousToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CocherTousToolStripMenuItem.Name = "CocherTousToolStripMenuItem"
        Me.CocherTousToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.CocherTousToolStripMenuItem.Text = "Cocher tous"
        '
        'DécocherTousToolStripMenuItem
        '
        Me.DécocherTousToolStripMenuItem.Image = CType(resources.GetObject("DécocherTousToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DécocherTousToolStripMenuItem.Name = "DécocherTousToolStripMenuItem"
        Me.DécocherTousToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.DécocherTousToolStripMenuItem.Text = "Décocher tous"
        '
        'PswfbMessage
        '
        Me.PswfbMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PswfbMessage.Controls.Add(Me.swftbpSend)
        Me.PswfbMessage.Controls.Add(Me.tlpMessage)
        Me.PswfbMessage.Location = New System.Drawing.Point(0, 225)
        Me.PswfbMessage.Name = "PswfbMessage"
        Me.PswfbMessage.Size = New System.Drawing.Size(685, 145)
        Me.PswfbMessage.TabIndex = 15
        '
        'tlpMessage
        '
        Me.tlpMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpMessage.ColumnCount = 2
        Me.tlpMessage.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMessage.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMessage.Controls.Add(Me.Label5, 0, 1)
        Me.tlpMessage.Controls.Add(Me.swfbObject, 1, 0)
        Me.tlpMessage.Controls.Add(Me.lobjet, 0, 0)
        Me.tlpMessage.Controls.Add(Me.swfbMessage, 1, 1)
        Me.tlpMessage.Location = New System.Drawing.Point(0, 29)
        Me.tlpMessage.Name = "tlpMessage"
        Me.tlpMessage.RowCount = 2
        Me.tlpMessage.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpMessage.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMessage.Size = New System.Drawing.Size(682, 113)
        Me.tlpMessage.TabIndex = 14
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 30)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Message:"
        '
        'swfbObject
        '
        Me.swfbObject.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbObject.Location = New System.Drawing.Point(62, 5)
        Me.swfbObject.Name = "swfbObject"
        Me.swfbObject.Size = New System.Drawing.Size(617, 20)
        Me.swfbObject.TabIndex = 7
        '
        'lobjet
        '
        Me.lobjet.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lobjet.AutoSize = True
        Me.lobjet.Location = New System.Drawing.Point(3, 8)
        Me.lobjet.Name = "lobjet"
        Me.lobjet.Size = New System.Drawing.Size(35, 13)
        Me.lobjet.TabIndex = 0
        Me.lobjet.Text = "Objet:"
        '
        'pAddUsers
        '
        Me.pAddUsers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pAddUsers.Controls.Add(Me.Label4)
        Me.pAddUsers.Controls.Add(Me.swfcbusers)
        Me.pAddUsers.Controls.Add(Me.swfcbRights)
        Me.pAddUsers.Controls.Add(Me.Label1)
        Me.pAddUsers.Controls.Add(Me.swfbAdd)
        Me.pAddUsers.Location = New System.Drawing.Point(12, 4)
        Me.pAddUsers.Name = "pAddUsers"
        Me.pAddUsers.Size = New System.Drawing.Size(688, 65)
        Me.pAddUsers.TabIndex = 14
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(0, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(158, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Droit d'accès ajouté au dossier: "
        '
        'swfcbusers
        '
        Me.swfcbusers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfcbusers.Location = New System.Drawing.Point(3, 23)
        Me.swfcbusers.Name = "swfcbusers"
        Me.swfcbusers.Size = New System.Drawing.Size(524, 20)
        Me.swfcbusers.TabIndex = 6
        '
        'swfcbRights
        '
        Me.swfcbRights.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfcbRights.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.swfcbRights.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbRights.DropDownWidth = 100
        Me.swfcbRights.EspaceImageTexte = 5
        Me.swfcbRights.EspacementBordureImage = 3
        Me.swfcbRights.FormattingEnabled = True
        Me.swfcbRights.ImagesListe = Me.imCombo
        Me.swfcbRights.ItemHeight = 20
        Me.swfcbRights.Location = New System.Drawing.Point(634, 19)
        Me.swfcbRights.Name = "swfcbRights"
        Me.swfcbRights.Size = New System.Drawing.Size(45, 26)
        Me.swfcbRights.TabIndex = 5
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.swpMsg)
        Me.Panel1.Controls.Add(Me.pAddUsers)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(716, 446)
        Me.Panel1.TabIndex = 15
        '
        'RightDocument
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(715, 488)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.swfcbSend)
        Me.Controls.Add(Me.swfpLanguage)
        Me.Controls.Add(Me.swfcbCancel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(539, 377)
        Me.Name = "RightDocument"
        Me.Text = "Modifier les droits"
        Me.swfpLanguage.ResumeLayout(False)
        Me.swfpLanguage.PerformLayout()
        Me.swftbpSend.ResumeLayout(False)
        Me.swftbpSend.PerformLayout()
        Me.swpMsg.ResumeLayout(False)
        Me.spRights.Panel1.ResumeLayout(False)
        Me.spRights.Panel2.ResumeLayout(False)
        Me.spRights.Panel2.PerformLayout()
        CType(Me.spRights, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spRights.ResumeLayout(False)
        Me.swfcmsCheck.ResumeLayout(False)
        Me.PswfbMessage.ResumeLayout(False)
        Me.tlpMessage.ResumeLayout(False)
        Me.tlpMessage.PerformLayout()
        Me.pAddUsers.ResumeLayout(False)
        Me.pAddUsers.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents swfcbCancel As System.Windows.Forms.Button
    Friend WithEvents swfcbSend As System.Windows.Forms.Button
    Friend WithEvents swfbAdd As System.Windows.Forms.Button
    Friend WithEvents swflvRights As System.Windows.Forms.ListView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents imCombo As System.Windows.Forms.ImageList
    Friend WithEvents swfcbRights As Talsaro.EPDM.Gateway.ImageCombo
    Friend WithEvents swfcbLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents swfpLanguage As System.Windows.Forms.Panel
    Friend WithEvents imUser As System.Windows.Forms.ImageList
    Friend WithEvents swfcbSendMessage As System.Windows.Forms.CheckBox
    Friend WithEvents swfLinkMessgae As System.Windows.Forms.LinkLabel
    Friend WithEvents swftbpSend As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents swfbMessage As System.Windows.Forms.TextBox
    Friend WithEvents swpMsg As System.Windows.Forms.Panel
    Friend WithEvents spRights As System.Windows.Forms.SplitContainer
    Friend WithEvents swflUsers As System.Windows.Forms.ListView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents swfcmsCheck As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CocherTousToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DécocherTousToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pAddUsers As System.Windows.Forms.Panel
    Friend WithEvents swfcbusers As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents swfcbmodel As System.Windows.Forms.ComboBox
    Friend WithEvents tlpMessage As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents swfbObject As System.Windows.Forms.TextBox
    Friend WithEvents lobjet As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PswfbMessage As System.Windows.Forms.Panel
    Friend WithEvents lmodele As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
