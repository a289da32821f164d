<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ufAddVar
  Inherits System.Windows.Forms.Form

  'Form remplace la méthode Dispose pour nettoyer la liste des composants.
  <System.Diagnostics.DebuggerNonUserCode()>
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
  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ufAddVar))
    Me.Button_Cancel = New System.Windows.Forms.Button()
    Me.Button_OK = New System.Windows.Forms.Button()
    Me.ucfVarInfo = New Talsaro.EPDM.Gateway.ucSelectFieldName()
    Me.SuspendLayout()
    '
    'Button_Cancel
    '
    Me.Button_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Button_Cancel.Location = New System.Drawing.Point(365, 51)
    Me.Button_Cancel.Name = "Button_Cancel"
    Me.Button_Cancel.Size = New System.Drawing.Size(102, 26)
    Me.Button_Cancel.TabIndex = 4
    Me.Button_Cancel.Text = "Annuler"
    Me.Button_Cancel.UseVisualStyleBackColor = True
    '
    'Button_OK
    '
    Me.Button_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Button_OK.Location = New System.Drawing.Point(257, 51)
    Me.Button_OK.Name = "Button_OK"
    Me.Button_OK.Size = New System.Drawing.Size(102, 26)
    Me.Button_OK.TabIndex = 3
    Me.Button_OK.Text = "OK"
    Me.Button_OK.UseVisualStyleBackColor = True
    '
    'ucfVarInfo
    '
    Me.ucfVarInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ucfVarInfo.Location = New System.Drawing.Point(12, 12)
    Me.ucfVarInfo.MaximumSize = New System.Drawing.Size(20000, 30)
    Me.ucfVarInfo.MinimumSize = New System.Drawing.Size(0, 28)
    Me.ucfVarInfo.Name = "ucfVarInfo"
    Me.ucfVarInfo.ShowAddNewFileExtension = False
    Me.ucfVarInfo.Size = New System.Drawing.Size(455, 28)
    Me.ucfVarInfo.TabIndex = 2
    Me.ucfVarInfo.Tag = ""
    Me.ucfVarInfo.TextValue = ""
    '
    'ufAddVar
    '
    Me.AcceptButton = Me.Button_OK
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.Button_Cancel
    Me.ClientSize = New System.Drawing.Size(479, 84)
    Me.Controls.Add(Me.Button_Cancel)
    Me.Controls.Add(Me.Button_OK)
    Me.Controls.Add(Me.ucfVarInfo)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximumSize = New System.Drawing.Size(1000, 123)
    Me.MinimumSize = New System.Drawing.Size(400, 123)
    Me.Name = "ufAddVar"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Variable"
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents ucfVarInfo As Talsaro.EPDM.Gateway.ucSelectFieldName
  Friend WithEvents Button_Cancel As System.Windows.Forms.Button
  Friend WithEvents Button_OK As System.Windows.Forms.Button
End Class
