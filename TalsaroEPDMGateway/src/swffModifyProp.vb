''' <summary>
''' Borderless editor laid over one list view cell: the page sets the cell (lsvItem), its text
''' (stValProp and swftxtValue), its width (dbWidth) and the position, then shows it. Enter,
''' leaving the editor or its closing by the page writes the value into the cell; Escape closes
''' it and keeps the old text.
''' The combo box replaces the text box when a page makes it the visible one.
''' </summary>
Public Class swffModifyProp

    ''' <summary>
    ''' The cell text when the editor opened.
    ''' </summary>
    Public stValProp As String = ""

    ''' <summary>
    ''' The cell that receives the value.
    ''' </summary>
    Public lsvItem As ListViewItem.ListViewSubItem

    Private _blDone As Boolean = False

    ''' <summary>
    ''' Width of the edited cell; the editor takes the same width.
    ''' </summary>
    Public Property dbWidth() As Double
        Get
            Return Me.Width
        End Get
        Set(ByVal value As Double)
            Me.Width = CInt(value)
        End Set
    End Property

    ''' <summary>
    ''' The value typed or chosen, from whichever of the two inputs is shown.
    ''' </summary>
    Private ReadOnly Property stValue() As String
        Get
            If swfcbValue.Visible Then Return swfcbValue.Text
            Return swftxtValue.Text
        End Get
    End Property

    ''' <summary>
    ''' Writes the value into the cell once; a cell left as it was is not touched.
    ''' </summary>
    Private Sub ApplyValue()
        If _blDone Then Exit Sub
        _blDone = True
        If lsvItem IsNot Nothing AndAlso stValue <> stValProp Then lsvItem.Text = stValue
    End Sub

    Private Sub swffModifyProp_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.SuppressKeyPress = True
                Me.Close()
            Case Keys.Escape
                e.SuppressKeyPress = True
                _blDone = True
                Me.Close()
        End Select
    End Sub

    Private Sub swffModifyProp_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        If Not _blDone Then Me.Close()
    End Sub

    Private Sub swffModifyProp_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ApplyValue()
    End Sub

    Private Sub swffModifyProp_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If swfcbValue.Visible Then
            swfcbValue.Focus()
        Else
            swftxtValue.Focus()
            swftxtValue.SelectAll()
        End If
    End Sub

End Class
