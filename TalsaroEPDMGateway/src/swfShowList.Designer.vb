<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class swfShowList
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.swflList = New System.Windows.Forms.Label()
        Me.swfcbList = New System.Windows.Forms.ComboBox()
        Me.swflvFiles = New System.Windows.Forms.ListView()
        Me.swfcmsMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.swftsmDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.swftsmRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.swflCount = New System.Windows.Forms.Label()
        Me.swfbDelete = New System.Windows.Forms.Button()
        Me.swfbClose = New System.Windows.Forms.Button()
        Me.swfcmsMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'swflList
        '
        Me.swflList.AutoSize = True
        Me.swflList.Location = New System.Drawing.Point(12, 15)
        Me.swflList.Name = "swflList"
        Me.swflList.Size = New System.Drawing.Size(26, 13)
        Me.swflList.TabIndex = 0
        Me.swflList.Text = "List :"
        '
        'swfcbList
        '
        Me.swfcbList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfcbList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.swfcbList.FormattingEnabled = True
        Me.swfcbList.Location = New System.Drawing.Point(60, 12)
        Me.swfcbList.Name = "swfcbList"
        Me.swfcbList.Size = New System.Drawing.Size(548, 21)
        Me.swfcbList.TabIndex = 1
        '
        'swflvFiles
        '
        Me.swflvFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swflvFiles.ContextMenuStrip = Me.swfcmsMenu
        Me.swflvFiles.FullRowSelect = True
        Me.swflvFiles.HideSelection = False
        Me.swflvFiles.Location = New System.Drawing.Point(12, 40)
        Me.swflvFiles.Name = "swflvFiles"
        Me.swflvFiles.Size = New System.Drawing.Size(596, 310)
        Me.swflvFiles.TabIndex = 2
        Me.swflvFiles.UseCompatibleStateImageBehavior = False
        Me.swflvFiles.View = System.Windows.Forms.View.Details
        '
        'swfcmsMenu
        '
        Me.swfcmsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.swftsmDelete, Me.swftsmRefresh})
        Me.swfcmsMenu.Name = "swfcmsMenu"
        Me.swfcmsMenu.Size = New System.Drawing.Size(190, 48)
        '
        'swftsmDelete
        '
        Me.swftsmDelete.Name = "swftsmDelete"
        Me.swftsmDelete.Size = New System.Drawing.Size(189, 22)
        Me.swftsmDelete.Text = "Remove from the list"
        '
        'swftsmRefresh
        '
        Me.swftsmRefresh.Name = "swftsmRefresh"
        Me.swftsmRefresh.Size = New System.Drawing.Size(189, 22)
        Me.swftsmRefresh.Text = "Refresh"
        '
        'swflCount
        '
        Me.swflCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.swflCount.AutoSize = True
        Me.swflCount.Location = New System.Drawing.Point(12, 363)
        Me.swflCount.Name = "swflCount"
        Me.swflCount.Size = New System.Drawing.Size(0, 13)
        Me.swflCount.TabIndex = 3
        '
        'swfbDelete
        '
        Me.swfbDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbDelete.Location = New System.Drawing.Point(402, 357)
        Me.swfbDelete.Name = "swfbDelete"
        Me.swfbDelete.Size = New System.Drawing.Size(100, 26)
        Me.swfbDelete.TabIndex = 4
        Me.swfbDelete.Text = "Remove"
        Me.swfbDelete.UseVisualStyleBackColor = True
        '
        'swfbClose
        '
        Me.swfbClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.swfbClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.swfbClose.Location = New System.Drawing.Point(508, 357)
        Me.swfbClose.Name = "swfbClose"
        Me.swfbClose.Size = New System.Drawing.Size(100, 26)
        Me.swfbClose.TabIndex = 5
        Me.swfbClose.Text = "Close"
        Me.swfbClose.UseVisualStyleBackColor = True
        '
        'swfShowList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.swfbClose
        Me.ClientSize = New System.Drawing.Size(620, 395)
        Me.Controls.Add(Me.swfbClose)
        Me.Controls.Add(Me.swfbDelete)
        Me.Controls.Add(Me.swflCount)
        Me.Controls.Add(Me.swflvFiles)
        Me.Controls.Add(Me.swfcbList)
        Me.Controls.Add(Me.swflList)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 250)
        Me.Name = "swfShowList"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Publication lists"
        Me.swfcmsMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents swflList As System.Windows.Forms.Label
    Friend WithEvents swfcbList As System.Windows.Forms.ComboBox
    Friend WithEvents swflvFiles As System.Windows.Forms.ListView
    Friend WithEvents swfcmsMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents swftsmDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents swftsmRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents swflCount As System.Windows.Forms.Label
    Friend WithEvents swfbDelete As System.Windows.Forms.Button
    Friend WithEvents swfbClose As System.Windows.Forms.Button
End Class
