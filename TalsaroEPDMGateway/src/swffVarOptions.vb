''' <summary>
''' Options dialog whose radio buttons each enable their own numeric or text inputs and disable them
''' again when cleared, moving focus into the newly enabled group. OK and Cancel report the choice
''' to the caller through DialogResult. The constructor seeds all seven numeric inputs with 3, and
''' Load then copies each value into its displayed text.
''' </summary>
Public Class swffVarOptions

    Private Sub Button_OK_Click(sender As Object, e As EventArgs) Handles Button_OK.Click
        ' Setting DialogResult before Close lets a caller of ShowDialog read which button ended
        ' the dialog.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Button_Cancel_Click(sender As Object, e As EventArgs) Handles Button_Cancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub swfrbOptions1_CheckedChanged(sender As Object, e As EventArgs) Handles swfrbOption1.CheckedChanged
        If swfrbOption1.Checked Then
            NumericUpDown1.Enabled = True
            ' Focus goes to the enabled field so the user can type the number right away.
            NumericUpDown1.Focus()
        Else
            NumericUpDown1.Enabled = False
        End If
    End Sub

    Private Sub swfrbOption2_CheckedChanged(sender As Object, e As EventArgs) Handles swfrbOption2.CheckedChanged
        If swfrbOption2.Checked Then
            NumericUpDown2.Enabled = True
            NumericUpDown2.Focus()
        Else
            NumericUpDown2.Enabled = False
        End If
    End Sub

    Private Sub swfrbOption3_CheckedChanged(sender As Object, e As EventArgs) Handles swfrbOption3.CheckedChanged
        If swfrbOption3.Checked Then
            NumericUpDown3.Enabled = True
            NumericUpDown3.Focus()
        Else
            NumericUpDown3.Enabled = False
        End If
    End Sub

    Private Sub swfrbOption4_CheckedChanged(sender As Object, e As EventArgs) Handles swfrbOption4.CheckedChanged
        If swfrbOption4.Checked Then
            ' Option 4 enables two fields but puts focus on NumericUpDown5, the second one.
            NumericUpDown4.Enabled = True
            NumericUpDown5.Enabled = True
            NumericUpDown5.Focus()
        Else
            NumericUpDown4.Enabled = False
            NumericUpDown5.Enabled = False
        End If
    End Sub

    Private Sub swffVarOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Assigning the Decimal Value to Text relies on implicit conversion; it makes the shown
        ' text match the value set in the constructor.
        NumericUpDown1.Text = NumericUpDown1.Value
        NumericUpDown2.Text = NumericUpDown2.Value
        NumericUpDown3.Text = NumericUpDown3.Value
        NumericUpDown4.Text = NumericUpDown4.Value
        NumericUpDown5.Text = NumericUpDown5.Value
        NumericUpDown6.Text = NumericUpDown6.Value
        NumericUpDown7.Text = NumericUpDown7.Value
    End Sub

    Public Sub New()
        InitializeComponent()
        ' Controls exist only after InitializeComponent, and 3 must lie within each control's
        ' Minimum and Maximum or setting Value throws.
        NumericUpDown1.Value = 3
        NumericUpDown2.Value = 3
        NumericUpDown3.Value = 3
        NumericUpDown4.Value = 3
        NumericUpDown5.Value = 3
        NumericUpDown6.Value = 3
        NumericUpDown7.Value = 3
    End Sub

    Private Sub swfrbSplit_CheckedChanged(sender As Object, e As EventArgs) Handles swfrbSplit.CheckedChanged
        If swfrbSplit.Checked Then
            swfupSplit.Enabled = True
            ' Split mode has both a numeric field and a text field, and focus goes to the text
            ' field.
            swftxtSplitChar.Enabled = True
            swftxtSplitChar.Focus()
        Else
            swfupSplit.Enabled = False
            swftxtSplitChar.Enabled = False
        End If
    End Sub

    Private Sub swfrbOption5_CheckedChanged(sender As Object, e As EventArgs) Handles swfrbOption5.CheckedChanged
        If swfrbOption5.Checked Then
            NumericUpDown6.Enabled = True
            NumericUpDown7.Enabled = True
            NumericUpDown6.Focus()
        Else
            NumericUpDown6.Enabled = False
            NumericUpDown7.Enabled = False
        End If
    End Sub
End Class
