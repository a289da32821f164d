' Builds a file-name pattern as a horizontal row of controls inside the panel swfpDefineName: free
' text becomes a borderless TextBox, and each variable, counter or system field becomes an image
' Button, with each control's Tag holding the fragment it contributes. AddButton creates a
' control, records it in loButtons, then calls Localize to pack the row left to right by X
' position and ControlGotFocus to mark the new control as the focused entry. Dragging shifts a
' control's X, and Localize re-packs the row so that the order follows position. GetValue joins
' the Tags in left-to-right order, and copy and the enlarge dialog both use that string. loadData
' must run before the menus, the lost-focus check or click-to-add, because they read
' myPDMStandard.
Imports System.Windows.Forms
Imports System.Drawing
Imports EPDM.Interop.epdm

Public Class UCConcatButton

#Region "Classes Buttons"

    ''' <summary>
    ''' Kind of field a control stands for: Text yields a TextBox, and every other member yields a
    ''' Button whose ImageIndex AddButton chooses per kind. Counter's implicit value is 3, which
    ''' equals the ImageIndex AddButton gives counters, and CounterControl relies on that match.
    ''' </summary>
    Public Enum TypeButton
        Text
        VarFile
        VarFolder
        Counter
        Sys
        VarFather
        VarHeadFather
    End Enum

    ' Liste des boutons
    Dim loButtons As New List(Of myControl)

    Dim inPosX As Integer
    ''' <summary>
    ''' X position where the next added control is placed. ControlGotFocus sets it to the focused
    ''' control's Left plus 10, so a new control sorts in right after that control: with the focused
    ''' button at Left 112, a new control starts at 122 and lands between it and the next control.
    ''' </summary>
    Dim inFocusPosX As Integer

#End Region

#Region "Events"
    ''' <summary>
    ''' Used as the caption of every error message box.
    ''' </summary>
    Const stControlName As String = "ConcatNameFile"

    ''' <summary>
    ''' Raised by EventButtonClick with the clicked control as sender and Nothing as the arguments.
    ''' </summary>
    Public Event ButtonC_Click(ByRef sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised by the paste menu and by ControlPaste; the subscriber performs the actual paste.
    ''' </summary>
    Public Event PasteFormat()

    ''' <summary>
    ''' These three fields stay Nothing until loadData sets them.
    ''' </summary>
    Dim myPDMStandard As ePDMGatewayStandard2014.Standard
    Dim ucConcatFileName As ucSelectFieldName
    Dim ovault As IEdmVault11

    ''' <summary>
    ''' Returns the first button whose ImageIndex is 3, which means the Counter kind, or Nothing if
    ''' no counter exists. Text entries are skipped because their btButton is Nothing.
    ''' </summary>
    Public ReadOnly Property CounterControl As Control
        Get
            ' Rechercher le bouton de compteur
            For Each m1 As myControl In loButtons
                If Not m1.btButton Is Nothing AndAlso m1.btButton.ImageIndex = TypeButton.Counter Then
                    Return m1.btButton
                End If
            Next
            Return Nothing
        End Get
    End Property

    ' Ajoute bouton
    Public Function AddButton(ByVal oType As TypeButton, ByVal stValue As String, ByVal stTag As String, Optional ByVal _inFocusPosX As Integer = 0) As Control
        Try
            Dim myButton As Control = Nothing
            ' A nonzero argument overrides the insert position, while 0 keeps the position left by
            ' the last ControlGotFocus, so a caller cannot explicitly request X 0.
            If Not _inFocusPosX = 0 Then
                inFocusPosX = _inFocusPosX
            End If
            If oType = TypeButton.Text Then
                myButton = New TextBox
                myButton.Margin = New System.Windows.Forms.Padding(0)
                Dim obj As TextBox = New TextBox With {
                    .Text = stValue,
                    .BorderStyle = BorderStyle.None,
                    .Font = New Font(myButton.Font.Name, 8.25),
                    .Height = 21
                }
                obj.Left = inFocusPosX
                Using g As Graphics = obj.CreateGraphics, f As New Font(myButton.Font.Name, 8.25)
                    ' The box is sized to its text measured at 8.25pt, and the Single width is
                    ' converted to Integer, so the box hugs its content.
                    obj.Width = g.MeasureString(obj.Text, f).Width
                End Using
                obj.TextAlign = HorizontalAlignment.Center
                myButton = obj
                swfpDefineName.Controls.Add(myButton)
                myButton.Text = stValue
                myButton.Tag = stTag
                ' The entry starts with HasFocus True; the ControlGotFocus call below clears the
                ' flag on every other entry.
                loButtons.Add(New myControl(Me) With {.tbTextBox = myButton, .HasFocus = True})
                myButton.Margin = New System.Windows.Forms.Padding(0)
                myButton.Padding = New System.Windows.Forms.Padding(0)
            Else
                myButton = New Button()
                myButton.ContextMenuStrip = ContextMenu
                DirectCast(myButton, Button).Text = stValue
                myButton.Tag = stTag
                myButton.Font = New Font(myButton.Font.Name, 8.25)
                myButton.Size = New Size(110, 21)
                myButton.MaximumSize = New Size(50, 21)
                myButton.MaximumSize = New Size(115, 21)
                DirectCast(myButton, Button).FlatStyle = FlatStyle.Standard
                DirectCast(myButton, Button).TextAlign = ContentAlignment.TopCenter
                DirectCast(myButton, Button).Image = PictureBox1.Image
                DirectCast(myButton, Button).TextImageRelation = TextImageRelation.ImageBeforeText
                DirectCast(myButton, Button).ImageAlign = ContentAlignment.TopLeft
                DirectCast(myButton, Button).UseVisualStyleBackColor = True
                Using g As Graphics = myButton.CreateGraphics, f As New Font(myButton.Font.Name, 9.25)
                    ' Width is measured with a 9.25pt font, one point larger than the button's
                    ' own, plus 20 pixels, leaving room for the icon drawn before the text.
                    myButton.Width = g.MeasureString(myButton.Text, f).Width + 20
                End Using
                myButton.Left = inFocusPosX
                ' The tooltip shows the full label without leading spaces.
                swfttInfo.SetToolTip(myButton, stValue.TrimStart)
                DirectCast(myButton, Button).ImageList = ImageList
                DirectCast(myButton, Button).ImageAlign = ContentAlignment.TopLeft
                ' Text never reaches this branch. Each other kind picks its icon from ImageList,
                ' and the Counter index 3 is the value CounterControl searches for.
                Select Case oType
                    Case TypeButton.Counter
                        DirectCast(myButton, Button).ImageIndex = 3
                    Case TypeButton.Sys
                        DirectCast(myButton, Button).ImageIndex = 2
                    Case TypeButton.VarFile
                        DirectCast(myButton, Button).ImageIndex = 1
                    Case TypeButton.VarFolder
                        DirectCast(myButton, Button).ImageIndex = 0
                    Case TypeButton.VarFather
                        DirectCast(myButton, Button).ImageIndex = 4
                    Case TypeButton.VarHeadFather
                        DirectCast(myButton, Button).ImageIndex = 5
                End Select
                swfpDefineName.Controls.Add(myButton)
                loButtons.Add(New myControl(Me) With {.btButton = myButton, .HasFocus = True})
                myButton.Margin = New System.Windows.Forms.Padding(0)
                myButton.Padding = New System.Windows.Forms.Padding(0)
            End If

            ' Localize runs first so the new control has its packed Left, and ControlGotFocus then
            ' derives inFocusPosX from that final position.
            Localize()
            ControlGotFocus(myButton)

            Return myButton
        Catch ex As Exception
            MessageBox.Show(String.Format("Erreur : {0} {1} {2}", System.Reflection.MethodBase.GetCurrentMethod, System.Environment.NewLine, ex.Message), stControlName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Function

    ''' <summary>
    ''' This is called directly with the edited box rather than wired as a handler. An emptied box
    ''' is taken out of both the panel and loButtons; otherwise the box is resized and its Tag is
    ''' synced so GetValue sees the edit.
    ''' </summary>
    Public Sub TextBox_TextChanged(ByVal sender As Object)
        Try
            ' Que du texte
            Dim obj As TextBox = CType(sender, TextBox)
            If obj.Text = String.Empty Then
                swfpDefineName.Controls.Remove(obj)
                For Each m1 As myControl In loButtons
                    If m1.tbTextBox Is sender Then
                        loButtons.Remove(m1)
                        Exit For
                    End If
                Next
                Localize()
                ' Focus moves to the last entry in loButtons, which is the last one added unless a
                ' mouse click has re-sorted the list.
                If loButtons.Count > 0 Then ControlGotFocus(loButtons.Last.btButton)
            Else
                Using g As Graphics = obj.CreateGraphics, f As New Font(obj.Font.Name, 8.25)
                    obj.Width = g.MeasureString(obj.Text, f).Width
                End Using
                obj.Tag = obj.Text
                Localize()
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("Erreur : {0} {1} {2}", System.Reflection.MethodBase.GetCurrentMethod, System.Environment.NewLine, ex.Message), stControlName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the vault, the standard object and the control that the enlarge dialog writes back
    ''' into. Each context-menu caption is then fetched through Traduction2, keyed by the item's
    ''' name.
    ''' </summary>
    Friend Sub loadData(ByVal _ovault As IEdmVault11, ByVal _myPDMStandard As ePDMGatewayStandard2014.Standard, ByVal _ucConcateFileName As ucSelectFieldName)
        myPDMStandard = _myPDMStandard
        ucConcatFileName = _ucConcateFileName
        ovault = _ovault

        SupprimerToolStripMenuItem.Text = myPDMStandard.mcmyCAD.Traduction2("SupprimerToolStripMenuItem.Text", "", "", "", "", "", "")
        CopierToolStripMenuItem.Text = myPDMStandard.mcmyCAD.Traduction2("CopierToolStripMenuItem.Text", "", "", "", "", "", "")
        CollerToolStripMenuItem.Text = myPDMStandard.mcmyCAD.Traduction2("CollerToolStripMenuItem.Text", "", "", "", "", "", "")
        CollerToolStripMenuItem.Text = myPDMStandard.mcmyCAD.Traduction2("CollerToolStripMenuItem.Text", "", "", "", "", "", "")
        EnLargeToolStripMenuItem.Text = myPDMStandard.mcmyCAD.Traduction2("EnLargeToolStripMenuItem.Text", "", "", "", "", "", "")
        CopierTousLesChampsToolStripMenuItem.Text = myPDMStandard.mcmyCAD.Traduction2("CopierTousLesChampsToolStripMenuItem.Text", "", "", "", "", "", "")
        SupprimerTousLesChampsToolStripMenuItem.Text = myPDMStandard.mcmyCAD.Traduction2("SupprimerTousLesChampsToolStripMenuItem.Text", "", "", "", "", "", "")

    End Sub

    ''' <summary>
    ''' Packs the controls edge to edge in order of their current X, starting at 1, and gives them
    ''' matching TabIndex values. Buttons go at Top 0 and text boxes at Top 3. With widths 50 and
    ''' 30, the Lefts become 1 and 51 and the next free X is 81. The control passed as _DragButton
    ''' is not moved, so it follows the mouse while the others close ranks around it.
    ''' </summary>
    Private Sub Localize(Optional ByVal _DragButton As Control = Nothing)
        Try

            ' Affectation de l'ordre des controles
            Dim inX As Integer = 1
            ' Total width of all controls, compared with the visible area to decide whether to
            ' scroll during a drag.
            Dim inWidthContent As Integer = 0
            ' Création d'une liste de controles
            Dim mes As New List(Of Control)
            ' Parcours des controles
            For Each ctrl As Control In swfpDefineName.Controls
                mes.Add(ctrl)
                inWidthContent += ctrl.Width
            Next
            ' Trier les controles par Left
            mes = mes.OrderBy(Function(m) m.Location.X).ToList
            Dim inI As Integer = 1
            For Each ctrl As Control In mes
                If ctrl IsNot _DragButton Then
                    If TypeOf ctrl Is Button Then
                        ctrl.Top = 0
                    End If
                    If TypeOf ctrl Is TextBox Then
                        ctrl.Top = 3
                    End If
                    ctrl.Left = inX
                Else
                    ' Univement gérer par le click
                    ' On déplace la barre de défilement pour voir le bouton
                    If ctrl.Left + swfpPanelSize.AutoScrollPosition.X < swfpPanelSize.Width / 2 Then
                        swfpPanelSize.ScrollControlIntoView(ctrl)
                    End If
                    ' On déplace la barre de défilement pour voir l'écriture du fichier
                    If -swfpPanelSize.AutoScrollPosition.X + swfpPanelSize.Width < inWidthContent Then
                        swfpPanelSize.ScrollControlIntoView(ctrl)
                    End If
                End If
                ctrl.TabIndex = inI
                ' No gap is added, so adjacent controls touch.
                inX = inX + ctrl.Width + 0
                inI += 1
            Next

        Catch ex As Exception
            MessageBox.Show(String.Format("Erreur : {0} {1} {2}", System.Reflection.MethodBase.GetCurrentMethod, System.Environment.NewLine, ex.Message), stControlName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Sub

    Private Sub swfpDefineName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles swfpDefineName.Click
    End Sub

    ''' <summary>
    ''' Only sets the Move effect; the ButtonDrag and ButtonUp callbacks do the actual reordering.
    ''' </summary>
    Private Sub swfpDefineName_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles swfpDefineName.DragDrop
        e.Effect = DragDropEffects.Move
    End Sub

    ''' <summary>
    ''' Builds the same left-to-right join of Tags as GetValue, but reports errors in a message box
    ''' before returning an empty string.
    ''' </summary>
    Private Function SetValue() As String
        Try
            ' Création d'une liste de controles
            Dim mes As New List(Of Control)
            ' Parcours des controles
            For Each ctrl As Control In swfpDefineName.Controls
                mes.Add(ctrl)
            Next
            mes.Sort(AddressOf Me.ComparePosX)
            ' Affichage
            Dim stValue As String = String.Empty
            For Each ctrl As Control In mes
                ' Tag is an Object joined with &, so a Tag of Nothing adds nothing to the string.
                stValue &= ctrl.Tag
            Next
            Return stValue
        Catch ex As Exception
            MessageBox.Show(String.Format("Erreur : {0} {1} {2}", System.Reflection.MethodBase.GetCurrentMethod, System.Environment.NewLine, ex.Message), stControlName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the pattern as the Tags of the controls in left-to-right order, and returns an empty
    ''' string silently on any error.
    ''' </summary>
    Friend Function GetValue() As String
        Try
            ' Création d'une liste de controles
            Dim mes As New List(Of Control)
            ' Parcours des controles
            For Each ctrl As Control In swfpDefineName.Controls
                mes.Add(ctrl)
            Next
            mes.Sort(AddressOf Me.ComparePosX)
            ' Affichage
            Dim stValue As String = String.Empty
            For Each ctrl As Control In mes
                stValue &= ctrl.Tag
            Next
            Return stValue
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Centres the button on the pointer: with Left 100, width 60 and DeltaX 45, the new Left is
    ''' 100 + 45 - 30 = 115. Localize(sender) then reflows the other controls without moving this
    ''' one.
    ''' </summary>
    Public Sub ButtonDrag(ByVal sender As Control, ByVal DeltaX As Integer)
        Try
            Dim Button As Button = DirectCast(sender, Button)
            sender.BringToFront()
            Button.Location = New Point(Button.Location.X + DeltaX - Button.Width / 2, Button.Location.Y)
            Localize(sender)
        Catch ex As Exception
            MessageBox.Show(String.Format("Erreur : {0} {1} {2}", System.Reflection.MethodBase.GetCurrentMethod, System.Environment.NewLine, ex.Message), stControlName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Sub

    ''' <summary>
    ''' A full Localize snaps the dropped button into the slot its X now sorts into.
    ''' </summary>
    Public Sub ButtonUp(ByVal sender As Control, ByVal DeltaX As Integer)
        Try
            Dim Button As Button = DirectCast(sender, Button)
            Localize()
        Catch ex As Exception
            MessageBox.Show(String.Format("Erreur : {0} {1} {2}", System.Reflection.MethodBase.GetCurrentMethod, System.Environment.NewLine, ex.Message), stControlName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same centring as ButtonDrag but does not reflow, so the other controls only move
    ''' when TextBoxUp calls Localize.
    ''' </summary>
    Public Sub TextBoxDrag(ByVal sender As Control, ByVal DeltaX As Integer)
        Try
            Dim TextBox As TextBox = DirectCast(sender, TextBox)
            sender.BringToFront()

            TextBox.Location = New Point(TextBox.Location.X + DeltaX - TextBox.Width / 2, TextBox.Location.Y)
        Catch ex As Exception

        End Try
    End Sub

    Public Sub TextBoxUp(ByVal sender As Control, ByVal DeltaX As Integer)
        Try
            Dim TextBox As TextBox = DirectCast(sender, TextBox)
            Localize()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A box whose text still equals the msg060 text, which is the text click-to-add inserts, is
    ''' removed from loButtons and from the panel. An untouched new box therefore disappears when it
    ''' loses focus.
    ''' </summary>
    Public Sub TextBox_LostFocus(ByVal sender As Control)
        If Not sender Is Nothing Then
            If sender.Text = myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg060", "", "", "", "", "", "") Then
                For Each m1 As myControl In loButtons
                    If m1.tbTextBox Is sender Then
                        loButtons.Remove(m1)
                        Exit For
                    End If
                Next
                swfpDefineName.Controls.Remove(sender)
            End If
        End If
    End Sub

    Public Sub DeleteAllControls()
        Try
            loButtons.Clear()

            ' Disposing a WinForms child removes it from its parent's Controls collection, so the
            ' count drops each pass and the loop ends.
            Do While swfpDefineName.Controls.Count > 0
                swfpDefineName.Controls(0).Dispose()
            Loop
            swfpDefineName.Controls.Clear()
            Localize()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Removes the entry matching sender as either a button or a text box, disposes the control and
    ''' re-packs the row. Focus then goes to the last remaining entry.
    ''' </summary>
    Public Sub ControlSuppress(ByVal sender As Control)
        Try
            For Each m1 As myControl In loButtons
                If m1.btButton Is sender Or m1.tbTextBox Is sender Then
                    loButtons.Remove(m1)
                    Exit For
                End If
            Next
            swfpDefineName.Controls.Remove(sender)
            sender.Dispose()
            Localize()
            If loButtons.Count > 0 Then ControlGotFocus(loButtons.Last.btButton)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies the whole pattern, not just the sender's fragment.
    ''' </summary>
    Public Sub ControlCopy(ByVal sender As Control)
        Try
            Clipboard.SetText(GetValue())
        Catch ex As Exception
        End Try
    End Sub

    Public Sub ControlPaste(ByVal sender As Control)
        Try
            RaiseEvent PasteFormat()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub EventButtonOneClick(ByVal sender As Control)
        Try
            ControlGotFocus(sender)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub EventButtonClick(ByVal sender As Control)
        Try
            RaiseEvent ButtonC_Click(sender, Nothing)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Walks every entry, so exactly the entry matching sender gets HasFocus and every other entry
    ''' is cleared. The match also sets inFocusPosX to its Left plus 10, which becomes the insert
    ''' point for the next AddButton.
    ''' </summary>
    Public Sub ControlGotFocus(ByVal sender As Control)
        Try
            For Each m1 In loButtons
                If Not m1.btButton Is Nothing Then
                    If m1.btButton Is sender Then
                        m1.HasFocus = True
                        m1.oButton.Select()
                        inFocusPosX = m1.btButton.Left + 10
                    Else
                        If Not m1.btButton Is Nothing Then m1.HasFocus = False
                    End If
                Else
                    If Not m1.tbTextBox Is Nothing Then
                        If m1.tbTextBox Is sender Then
                            m1.HasFocus = True
                            m1.tbTextBox.Select()
                            m1.tbTextBox.BackColor = Color.White
                            inFocusPosX = m1.tbTextBox.Left + 10
                        Else
                            If Not m1.tbTextBox Is Nothing Then
                                m1.HasFocus = False
                                m1.tbTextBox.BackColor = Color.White
                            End If
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Comparison by Left used to sort controls into display order for GetValue, SetValue and
    ''' resizing.
    ''' </summary>
    Public Function ComparePosX(ByVal x1 As Control, ByVal x2 As Control) As Integer
        Return x1.Left.CompareTo(x2.Left)
    End Function
#End Region

    ''' <summary>
    ''' Keeps the inner panel at least as wide as the outer panel minus 2. For example, with an
    ''' outer width of 400 and the last control ending at 350, the inner width becomes 398. Content
    ''' wider than the viewport leaves a wider inner panel unchanged.
    ''' </summary>
    Private Sub swfpPanelSize_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles swfpPanelSize.SizeChanged
        ' Parcours des controles
        If swfpDefineName.Controls.Count = 0 Then
            swfpDefineName.Width = swfpPanelSize.Width - 2
            Exit Sub
        End If
        Dim mes As New List(Of Control)
        ' Parcours des controles
        For Each ctrl As Control In swfpDefineName.Controls
            mes.Add(ctrl)
        Next
        mes.Sort(AddressOf Me.ComparePosX)
        If mes.Item(mes.Count - 1).Location.X + mes.Item(mes.Count - 1).Width < swfpPanelSize.Width Then
            swfpDefineName.Width = swfpPanelSize.Width - 2
        End If
        If swfpDefineName.Width < swfpPanelSize.Width - 2 Then
            swfpDefineName.Width = swfpPanelSize.Width - 2
        End If
    End Sub


#Region "Gestion touche"

    ''' <summary>
    ''' Copies only the focused entry's Tag, which is its fragment rather than its displayed label.
    ''' </summary>
    Private Sub CopierToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopierToolStripMenuItem.Click
        Try
            Dim m As myControl = loButtons.Find(Function(m1 As myControl) m1.HasFocus = True)
            If Not m Is Nothing Then
                If Not m.btButton Is Nothing Then
                    Clipboard.SetText(m.btButton.Tag)
                Else
                    If Not m.tbTextBox Is Nothing Then
                        Clipboard.SetText(m.tbTextBox.Tag)
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CollerToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CollerToolStripMenuItem.Click
        RaiseEvent PasteFormat()
    End Sub

    Private Sub CopierTousLesChampsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopierTousLesChampsToolStripMenuItem.Click
        Dim stAll As String = GetValue()
        If stAll <> String.Empty Then Clipboard.SetText(stAll)
    End Sub

    ''' <summary>
    ''' Removes and disposes the focused entry, then re-packs the row and focuses the last remaining
    ''' entry.
    ''' </summary>
    Private Sub SupprimerToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SupprimerToolStripMenuItem.Click
        Dim m As myControl = loButtons.Find(Function(m1 As myControl) m1.HasFocus = True)
        If Not m Is Nothing Then
            If Not m.btButton Is Nothing Then
                swfpDefineName.Controls.Remove(m.btButton)
                m.btButton.Dispose()
                loButtons.Remove(m)
            End If
            If Not m.tbTextBox Is Nothing Then
                swfpDefineName.Controls.Remove(m.tbTextBox)
                m.tbTextBox.Dispose()
                loButtons.Remove(m)
            End If
            Localize()
            If loButtons.Count > 0 Then ControlGotFocus(loButtons.Last.btButton)
        End If
    End Sub

    Private Sub SupprimerTousLesChampsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SupprimerTousLesChampsToolStripMenuItem.Click
        DeleteAllControls()
    End Sub
#End Region

    ''' <summary>
    ''' A left click on empty panel space sorts loButtons by pLeft. If the last entry is a text box,
    ''' the caret goes to the end of its text; otherwise a new placeholder text box is added at the
    ''' click X.
    ''' </summary>
    Private Sub swfpDefineName_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles swfpDefineName.MouseClick
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                loButtons = loButtons.OrderBy(Function(m) m.pLeft).ToList
                If loButtons.Count <> 0 AndAlso Not loButtons.Last.tbTextBox Is Nothing Then
                    loButtons.Last.tbTextBox.Focus()
                    loButtons.Last.tbTextBox.SelectionStart = loButtons.Last.tbTextBox.Text.Length
                    loButtons.Last.tbTextBox.SelectionLength = 0
                Else
                    ' The placeholder text is used as both text and Tag. A click at X 0 falls back
                    ' to the stored insert position, because AddButton ignores 0.
                    Dim oControl As Control = AddButton(UCConcatButton.TypeButton.Text, myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg060", "", "", "", "", "", ""), myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg060", "", "", "", "", "", ""), e.X)
                    Localize()
                    ' Selecting the placeholder lets the first keystroke replace it.
                    DirectCast(oControl, TextBox).SelectAll()
                    oControl.Focus()
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub swfpDefineName_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles swfpDefineName.Paint

    End Sub

    ''' <summary>
    ''' Opens a modal dialog seeded with the current pattern. On OK, the dialog's resulting value is
    ''' pushed into the ucSelectFieldName given to loadData.
    ''' </summary>
    Private Sub EnLargeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EnLargeToolStripMenuItem.Click

        ' Ouverture de la fenêtre contenant le grand UC
        Using swfEnlarge As New swffEnLarge(ovault, myPDMStandard, GetValue)
        ' TopMost keeps the dialog above other windows while it is open.
        swfEnlarge.TopMost = True
        ' The dialog's captions are set through the same translation object used for the menus.
        myPDMStandard.mcmyCAD.TraductionsForm(swfEnlarge, swfEnlarge, Nothing)
        If swfEnlarge.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim str As String = swfEnlarge.UcConcatFileNameEnLarge.UcConcatValue.GetValue
            ' Modification de la valeur dans l'UC de dessous
            ucConcatFileName.SetValue(str)
        End If
        End Using
    End Sub
End Class
