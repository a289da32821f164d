''' <summary>
''' Wraps a single Button or TextBox belonging to a UCConcatButton and passes its keyboard, mouse
''' and text events to methods on that owner through Invoke. Each call hands over the wrapped
''' control, so the owner can tell which piece raised the event. The delegate types give Invoke a
''' typed target for each owner method. The owner is stored by the constructor and must be set
''' before any handler runs, since every handler calls through it.
''' </summary>
Friend Class myControl

    Public Delegate Sub EventButtonOneClick(_Control As Control)
    Public Delegate Sub EventButtonClick(_Control As Control)
    
    Public Delegate Sub EventCopy(_Control As Control)
    Public Delegate Sub EventPaste(_Control As Control)
    Public Delegate Sub EventSuppress(_Control As Control)

    Public Delegate Sub EventFocus(_Control As Control)
    Public Delegate Sub EventSelection(_Control As Control, _DeltaX As Integer)

    Public Delegate Sub EventTextChanged(_Control As Control)
    Public Delegate Sub EventTextLostFocus(_Control As Control)

    Public WithEvents oButton As Button
    Public WithEvents oTextBox As TextBox

    Public HasFocus As Boolean              ' to supply information if the control has the focus

    Public Property btButton As Button
        Get
            Return oButton
        End Get
        Set(value As Button)
            oButton = value
        End Set
    End Property

    Public Property tbTextBox As TextBox
        Get
            Return oTextBox
        End Get
        Set(value As TextBox)
            oTextBox = value
        End Set
    End Property

    Private oMain As UCConcatButton

    Private blDrop As Boolean
    Private inPosX As Integer

    ''' <summary>
    ''' Returns the button's Left when a button is set, otherwise the text box's Left.
    ''' </summary>
    Public ReadOnly Property pLeft As Integer
        Get
            If Not oButton Is Nothing Then
                Return oButton.Left

            ElseIf Not oTextBox Is Nothing Then
                Return oTextBox.Left
            Else
                ' For an Integer property, Nothing becomes 0, so a wrapper with neither control
                ' reports 0.
                Return Nothing
            End If
        End Get
    End Property

    Public Sub New(ByRef _Main As UCConcatButton)
        oMain = _Main
    End Sub

    Private Sub oButton_KeyDown(sender As Object, e As KeyEventArgs) Handles oButton.KeyDown

        ' Delete or Backspace asks the owner to remove this button, while Ctrl+C and Ctrl+V ask it
        ' to copy and paste.
        If e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back Then
            oMain.Invoke(New EventSuppress(AddressOf oMain.ControlSuppress), oButton)

        ElseIf e.KeyCode = Keys.C And (e.Control) Then
            oMain.Invoke(New EventCopy(AddressOf oMain.ControlCopy), oButton)

        ElseIf e.KeyCode = Keys.V And (e.Control) Then
            oMain.Invoke(New EventPaste(AddressOf oMain.ControlPaste), oButton)

        End If
    End Sub

    Private Sub oButton_MouseClick(sender As Object, e As MouseEventArgs) Handles oButton.MouseClick

        blDrop = False

        oMain.Invoke(New EventFocus(AddressOf oMain.ControlGotFocus), oButton)
    End Sub

    Private Sub oTextBox_MouseClick(sender As Object, e As MouseEventArgs) Handles oTextBox.MouseClick
        oMain.Invoke(New EventFocus(AddressOf oMain.ControlGotFocus), oTextBox)
       
    End Sub

    Private Sub oButton_MouseUp(sender As Object, e As MouseEventArgs) Handles oButton.MouseUp
        If e.Button = MouseButtons.Left Then
            ' e.X is measured from the button's own left edge, not from the owner's.
            oMain.Invoke(New EventSelection(AddressOf oMain.ButtonUp), oButton, e.X)
        End If
    End Sub

    Private Sub oButton_MouseMove(sender As Object, e As MouseEventArgs) Handles oButton.MouseMove

        If e.Button = MouseButtons.Left Then
            ' Runs on every move while the left button is held, so ButtonDrag receives a stream of
            ' x offsets. blDrop is set only after the owner call returns.
            oMain.Invoke(New EventSelection(AddressOf oMain.ButtonDrag), oButton, e.X)
            blDrop = True
        End If
    End Sub

    Private Sub oTextBox_TextChanged(sender As Object, e As EventArgs) Handles oTextBox.TextChanged
        oMain.Invoke(New EventTextChanged(AddressOf oMain.TextBox_TextChanged), oTextBox)
    End Sub

    Private Sub oTextBox_LostFocus(sender As Object, e As EventArgs) Handles oTextBox.LostFocus
        oMain.Invoke(New EventTextLostFocus(AddressOf oMain.TextBox_LostFocus), oTextBox)
    End Sub

    Private Sub oButton_Click(sender As Object, e As MouseEventArgs) Handles oButton.Click
    End Sub

    Private Sub oButton_MouseDown(sender As Object, e As MouseEventArgs) Handles oButton.MouseDown
        ' e.Clicks is 1 on the first press and 2 on the second press of a double-click, so a
        ' double-click raises EventButtonOneClick and then EventButtonClick. Higher counts raise
        ' nothing.
        Select Case e.Clicks
            Case 1
                oMain.Invoke(New EventButtonOneClick(AddressOf oMain.EventButtonOneClick), oButton)
            Case 2
                oMain.Invoke(New EventButtonClick(AddressOf oMain.EventButtonClick), oButton)
        End Select

    End Sub
End Class
