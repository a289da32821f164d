<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class swfShowListOptions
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
        Me.gbMenu = New System.Windows.Forms.GroupBox()
        Me.swfcbContextMenu = New System.Windows.Forms.CheckBox()
        Me.swflNameMenu = New System.Windows.Forms.Label()
        Me.swftxtNameMenu = New System.Windows.Forms.TextBox()
        Me.swfcbAllowDelete = New System.Windows.Forms.CheckBox()
        Me.gbList = New System.Windows.Forms.GroupBox()
        Me.swfcbCheckVersion = New System.Windows.Forms.CheckBox()
        Me.gbColumns = New System.Windows.Forms.GroupBox()
        Me.swflvColumns = New System.Windows.Forms.ListView()
        Me.swfchColumn = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.swfchTitle = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.swfchWidth = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.swflTitle = New System.Windows.Forms.Label()
        Me.swftxtTitle = New System.Windows.Forms.TextBox()
        Me.swflWidth = New System.Windows.Forms.Label()
        Me.swfnudWidth = New System.Windows.Forms.NumericUpDown()
        Me.swfbOK = New System.Windows.Forms.Button()
        Me.swfbCancel = New System.Windows.Forms.Button()
        Me.gbMenu.SuspendLayout()
        Me.gbList.SuspendLayout()
        Me.gbColumns.SuspendLayout()
        CType(Me.swfnudWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbMenu
        '
        Me.gbMenu.Controls.Add(Me.swfcbContextMenu)
        Me.gbMenu.Controls.Add(Me.swflNameMenu)
        Me.gbMenu.Controls.Add(Me.swftxtNameMenu)
        Me.gbMenu.Controls.Add(Me.swfcbAllowDelete)
        Me.gbMenu.Location = New System.Drawing.Point(12, 12)
        Me.gbMenu.Name = "gbMenu"
        Me.gbMenu.Size = New System.Drawing.Size(456, 100)
        Me.gbMenu.TabIndex = 0
        Me.gbMenu.TabStop = False
        Me.gbMenu.Text = "Context menu"
        '
        'swfcbContextMenu
        '
        Me.swfcbContextMenu.AutoSize = True
        Me.swfcbContextMenu.Location = New System.Drawing.Point(12, 20)
        Me.swfcbContextMenu.Name = "swfcbContextMenu"
        Me.swfcbContextMenu.Size = New System.Drawing.Size(215, 17)
        Me.swfcbContextMenu.TabIndex = 0
        Me.swfcbContextMenu.Text = "Open the lists from the context menu"
        Me.swfcbContextMenu.UseVisualStyleBackColor = True
        '
        'swflNameMenu
        '
        Me.swflNameMenu.AutoSize = True
        Me.swflNameMenu.Location = New System.Drawing.Point(12, 48)
        Me.swflNameMenu.Name = "swflNameMenu"
        Me.swflNameMenu.Size = New System.Drawing.Size(67, 13)
        Me.swflNameMenu.TabIndex = 1
        Me.swflNameMenu.Text = "Menu name :"
        '
        'swftxtNameMenu
        '
        Me.swftxtNameMenu.Location = New System.Drawing.Point(110, 45)
        Me.swftxtNameMenu.Name = "swftxtNameMenu"
        Me.swftxtNameMenu.Size = New System.Drawing.Size(330, 20)
        Me.swftxtNameMenu.TabIndex = 2
        '
        'swfcbAllowDelete
        '
        Me.swfcbAllowDelete.AutoSize = True
        Me.swfcbAllowDelete.Location = New System.Drawing.Point(12, 74)
        Me.swfcbAllowDelete.Name = "swfcbAllowDelete"
        Me.swfcbAllowDelete.Size = New System.Drawing.Size(235, 17)
        Me.swfcbAllowDelete.TabIndex = 3
        Me.swfcbAllowDelete.Text = "Allow removing files from the lists there"
        Me.swfcbAllowDelete.UseVisualStyleBackColor = True
        '
        'gbList
        '
        Me.gbList.Controls.Add(Me.swfcbCheckVersion)
        Me.gbList.Location = New System.Drawing.Point(12, 118)
        Me.gbList.Name = "gbList"
        Me.gbList.Size = New System.Drawing.Size(456, 48)
        Me.gbList.TabIndex = 1
        Me.gbList.TabStop = False
        Me.gbList.Text = "Adding files to the list"
        '
        'swfcbCheckVersion
        '
        Me.swfcbCheckVersion.AutoSize = True
        Me.swfcbCheckVersion.Location = New System.Drawing.Point(12, 20)
        Me.swfcbCheckVersion.Name = "swfcbCheckVersion"
        Me.swfcbCheckVersion.Size = New System.Drawing.Size(300, 17)
        Me.swfcbCheckVersion.TabIndex = 0
        Me.swfcbCheckVersion.Text = "Add a file already on the list again when its version differs"
        Me.swfcbCheckVersion.UseVisualStyleBackColor = True
        '
        'gbColumns
        '
        Me.gbColumns.Controls.Add(Me.swflvColumns)
        Me.gbColumns.Controls.Add(Me.swflTitle)
        Me.gbColumns.Controls.Add(Me.swftxtTitle)
        Me.gbColumns.Controls.Add(Me.swflWidth)
        Me.gbColumns.Controls.Add(Me.swfnudWidth)
        Me.gbColumns.Location = New System.Drawing.Point(12, 172)
        Me.gbColumns.Name = "gbColumns"
        Me.gbColumns.Size = New System.Drawing.Size(456, 150)
        Me.gbColumns.TabIndex = 2
        Me.gbColumns.TabStop = False
        Me.gbColumns.Text = "Columns of the list viewer (width 0 hides a column)"
        '
        'swflvColumns
        '
        Me.swflvColumns.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.swfchColumn, Me.swfchTitle, Me.swfchWidth})
        Me.swflvColumns.FullRowSelect = True
        Me.swflvColumns.HideSelection = False
        Me.swflvColumns.Location = New System.Drawing.Point(12, 20)
        Me.swflvColumns.MultiSelect = False
        Me.swflvColumns.Name = "swflvColumns"
        Me.swflvColumns.Size = New System.Drawing.Size(432, 90)
        Me.swflvColumns.TabIndex = 0
        Me.swflvColumns.UseCompatibleStateImageBehavior = False
        Me.swflvColumns.View = System.Windows.Forms.View.Details
        '
        'swfchColumn
        '
        Me.swfchColumn.Text = "Column"
        Me.swfchColumn.Width = 150
        '
        'swfchTitle
        '
        Me.swfchTitle.Text = "Title"
        Me.swfchTitle.Width = 200
        '
        'swfchWidth
        '
        Me.swfchWidth.Text = "Width"
        Me.swfchWidth.Width = 60
        '
        'swflTitle
        '
        Me.swflTitle.AutoSize = True
        Me.swflTitle.Location = New System.Drawing.Point(12, 121)
        Me.swflTitle.Name = "swflTitle"
        Me.swflTitle.Size = New System.Drawing.Size(33, 13)
        Me.swflTitle.TabIndex = 1
        Me.swflTitle.Text = "Title :"
        '
        'swftxtTitle
        '
        Me.swftxtTitle.Location = New System.Drawing.Point(60, 118)
        Me.swftxtTitle.Name = "swftxtTitle"
        Me.swftxtTitle.Size = New System.Drawing.Size(200, 20)
        Me.swftxtTitle.TabIndex = 2
        '
        'swflWidth
        '
        Me.swflWidth.AutoSize = True
        Me.swflWidth.Location = New System.Drawing.Point(280, 121)
        Me.swflWidth.Name = "swflWidth"
        Me.swflWidth.Size = New System.Drawing.Size(41, 13)
        Me.swflWidth.TabIndex = 3
        Me.swflWidth.Text = "Width :"
        '
        'swfnudWidth
        '
        Me.swfnudWidth.Location = New System.Drawing.Point(330, 118)
        Me.swfnudWidth.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.swfnudWidth.Name = "swfnudWidth"
        Me.swfnudWidth.Size = New System.Drawing.Size(70, 20)
        Me.swfnudWidth.TabIndex = 4
        '
        'swfbOK
        '
        Me.swfbOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.swfbOK.Location = New System.Drawing.Point(262, 332)
        Me.swfbOK.Name = "swfbOK"
        Me.swfbOK.Size = New System.Drawing.Size(100, 26)
        Me.swfbOK.TabIndex = 3
        Me.swfbOK.Text = "OK"
        Me.swfbOK.UseVisualStyleBackColor = True
        '
        'swfbCancel
        '
        Me.swfbCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.swfbCancel.Location = New System.Drawing.Point(368, 332)
        Me.swfbCancel.Name = "swfbCancel"
        Me.swfbCancel.Size = New System.Drawing.Size(100, 26)
        Me.swfbCancel.TabIndex = 4
        Me.swfbCancel.Text = "Cancel"
        Me.swfbCancel.UseVisualStyleBackColor = True
        '
        'swfShowListOptions
        '
        Me.AcceptButton = Me.swfbOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.swfbCancel
        Me.ClientSize = New System.Drawing.Size(480, 370)
        Me.Controls.Add(Me.gbMenu)
        Me.Controls.Add(Me.gbList)
        Me.Controls.Add(Me.gbColumns)
        Me.Controls.Add(Me.swfbOK)
        Me.Controls.Add(Me.swfbCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "swfShowListOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Publication list options"
        Me.gbMenu.ResumeLayout(False)
        Me.gbMenu.PerformLayout()
        Me.gbList.ResumeLayout(False)
        Me.gbList.PerformLayout()
        Me.gbColumns.ResumeLayout(False)
        Me.gbColumns.PerformLayout()
        CType(Me.swfnudWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbMenu As System.Windows.Forms.GroupBox
    Friend WithEvents swfcbContextMenu As System.Windows.Forms.CheckBox
    Friend WithEvents swflNameMenu As System.Windows.Forms.Label
    Friend WithEvents swftxtNameMenu As System.Windows.Forms.TextBox
    Friend WithEvents swfcbAllowDelete As System.Windows.Forms.CheckBox
    Friend WithEvents gbList As System.Windows.Forms.GroupBox
    Friend WithEvents swfcbCheckVersion As System.Windows.Forms.CheckBox
    Friend WithEvents gbColumns As System.Windows.Forms.GroupBox
    Friend WithEvents swflvColumns As System.Windows.Forms.ListView
    Friend WithEvents swfchColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents swfchTitle As System.Windows.Forms.ColumnHeader
    Friend WithEvents swfchWidth As System.Windows.Forms.ColumnHeader
    Friend WithEvents swflTitle As System.Windows.Forms.Label
    Friend WithEvents swftxtTitle As System.Windows.Forms.TextBox
    Friend WithEvents swflWidth As System.Windows.Forms.Label
    Friend WithEvents swfnudWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents swfbOK As System.Windows.Forms.Button
    Friend WithEvents swfbCancel As System.Windows.Forms.Button
End Class
