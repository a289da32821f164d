' Shows a dialog that collects users for a folder, assigns each one of two access groups, and can
' prepare a notification message. The caller sets the public properties and then calls LoadData,
' which builds the combo boxes, list groups and columns and picks the layout from Type,
' blSendCheck and ActiveRightIfNotify. swfbAdd_Click pulls email addresses out of the typed text
' and passes each to addUserInGroup, which places it in swflvRights under the group matching
' swfcbRights. The send-message checkbox switches between template-driven text (listMessage) and
' the two fixed texts (msgfr/msgen), and MessageNotifyChange resizes the panels around the message
' editor.
Imports System.Net.Mail
Imports System.Text.RegularExpressions

Friend Class RightDocument
    ''' <summary>
    ''' Set by the constructor and used by nearly every method for text lookup by key and for
    ''' logging, so it must not be Nothing.
    ''' </summary>
    Private myStandard As ePDMGatewayStandard2014.Standard
    ''' <summary>
    ''' When True, LoadData shows the message panel and checks the send box, and MessageNotifyChange
    ''' acts only while this is True.
    ''' </summary>
    Public Property blSendCheck As Boolean
    ''' <summary>
    ''' Read only for the SendShared type: False collapses the rights panel and disables adding
    ''' users.
    ''' </summary>
    Public Property ActiveRightIfNotify As Boolean
    Public Enum enmtype
        Rights
        SendShared
    End Enum
    Public Property Type As enmtype
    ''' <summary>
    ''' A typed name matching one of these logins (case-insensitively) skips the email check in
    ''' addUserInGroup; the list must be set before users are added.
    ''' </summary>
    Public Property luser As List(Of users)
    Public Property msgfr As String
    Public Property msgen As String
    ''' <summary>
    ''' When set, swfcbmodel lists these templates in the same order, so a combo index is also an
    ''' index into this list.
    ''' </summary>
    Public Property listMessage As List(Of Talsaro.EPDM.Gateway.ClVdoc.notificationTemplate)
    ''' <summary>
    ''' The template whose reference equals this value is preselected by LoadData.
    ''' </summary>
    Public Property VdocDefaultModel As String
    ''' <summary>
    ''' Each address is handled on its own, so one rejection does not stop the others; messages are
    ''' gathered into one warning, and the input box is cleared only when every address succeeded.
    ''' </summary>
    Private Sub swfbAdd_Click(sender As System.Object, e As System.EventArgs) Handles swfbAdd.Click

        Try

            Dim myUser As String = swfcbusers.Text
            ' Lowercased so that addUserInGroup can compare without regard to case.
            Dim luserExist As New List(Of String)
            For Each itemL As ListViewItem In swflUsers.Items
                luserExist.Add(itemL.Text.ToLower)
            Next

            myUser = ExtractEmails(myUser)
            Dim errors = ""
            For Each item As String In myUser.Split(";").Distinct()

                Try
                    Me.addUserInGroup(item, luserExist)
                Catch ex As Exception
                    errors += item & ": " & ex.Message & Environment.NewLine
                End Try

            Next

            If errors <> "" Then
                MessageBox.Show(errors, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                swfcbusers.Text = ""
            End If
        Catch ex As Exception
            myStandard.myCAD_WriteInLog("Error in swfbAdd_Click", False)
            myStandard.myCAD_WriteInLog(ex.Message, False)
        End Try
    End Sub
    Public Function ExtractEmails(ByVal data As String) As String
        Dim regex As Regex = New Regex("\w+([-+.]\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*", RegexOptions.IgnoreCase)
        Dim mc As MatchCollection = regex.Matches(data)
        Dim result As String = ""
        For Each match As Match In mc
            ' Joins matches with ";" and no trailing separator; text with no match returns "".
            If result = "" Then
                result = match.Value
            Else
                result = result & ";" & match.Value
            End If
        Next
        Return result
    End Function
    ''' <summary>
    ''' Signals rejection by throwing with a lookup message that the caller shows; otherwise it
    ''' returns True, so it never returns False.
    ''' </summary>
    Private Function addUserInGroup(ByVal user As String, lstUserExist As List(Of String)) As Boolean
        Dim vm As String = user
        ' A name already present in swflUsers is rejected (msg10) before anything else.
        For Each item As String In lstUserExist
            If item = vm.ToLower Then
                Throw New Exception(myStandard.mcmyCAD.Traduction2("RightDocument.msg10"))
            End If
        Next

        ' Names that are not known logins must parse as a MailAddress, otherwise they are rejected
        ' with msg11.
        If Not luser.Exists(Function(m) m.login.ToLower = vm.ToLower) Then
            ' Here we try to see if the user name is an email or not 
            Try
                Dim emailCheck = New MailAddress(vm)
            Catch ex As Exception
                Throw New Exception(myStandard.mcmyCAD.Traduction2("RightDocument.msg11"))
            End Try

        End If


        ' An existing entry only has its group changed, so no duplicate row is added.
        For Each item As ListViewItem In swflvRights.Items
            If item.Text.ToLower = vm.ToLower Then
                ' Index 1 maps to Groups(1); any other index, including -1 when nothing is chosen,
                ' maps to Groups(0).
                If swfcbRights.SelectedIndex = 1 Then
                    item.Group = swflvRights.Groups(1)
                Else
                    item.Group = swflvRights.Groups(0)
                End If
                swflvRights.Refresh()
                Return True
            End If
        Next

        Select Case swfcbRights.SelectedIndex
            Case 1
                swflvRights.Items.Add(vm, 0).Group = swflvRights.Groups(1)
            Case Else
                swflvRights.Items.Add(vm, 0).Group = swflvRights.Groups(0)
        End Select
        Return True

    End Function
    ''' <summary>
    ''' Must run once, after the properties are set and before the form is shown: a second call
    ''' would add the items, groups and columns again. Any error is logged and leaves the form
    ''' partly built.
    ''' </summary>
    Public Sub LoadData(stNameFolder)

        Try
            myStandard.mcmyCAD.TraductionsForm(Me, Me, Nothing)

            ' Combo items and list groups are added in the same order, so a rights index equals
            ' the group index used by addUserInGroup.
            swfcbRights.Items.Add(New ComboImageItem(myStandard.mcmyCAD.Traduction2("RightDocument.msg01"), 0))
            swfcbRights.Items.Add(New ComboImageItem(myStandard.mcmyCAD.Traduction2("RightDocument.msg02"), 1))

            swflvRights.Groups.Add("ReadOnly", myStandard.mcmyCAD.Traduction2("RightDocument.msg01"))
            swflvRights.Groups.Add("ReadRight", myStandard.mcmyCAD.Traduction2("RightDocument.msg02"))

            swflvRights.Columns.Add(myStandard.mcmyCAD.Traduction2("RightDocument.msg03"), 300)
            swflUsers.Columns.Add(myStandard.mcmyCAD.Traduction2("RightDocument.msg03"), 300)
            swflUsers.Columns.Add(myStandard.mcmyCAD.Traduction2("RightDocument.msg03-1"), 100)
            swflUsers.View = View.Details

            swflvRights.View = View.Details
            
            swfcbLanguage.Items.Add(myStandard.mcmyCAD.Traduction2("RightDocument.msg05"))
            swfcbLanguage.Items.Add(myStandard.mcmyCAD.Traduction2("RightDocument.msg04"))
            ' Setting SelectedIndex raises swfcbLanguage_SelectedIndexChanged, which maps index 0
            ' to msgfr and others to msgen.
            If myStandard.inLanguage = 1 Then
                swfcbLanguage.SelectedIndex = 1
            Else
                swfcbLanguage.SelectedIndex = 0
            End If

            ' In shared-send mode the send box is forced on and locked.
            If Type = enmtype.SendShared Then
                Me.Text = myStandard.mcmyCAD.Traduction2("RightDocument.msg06")
                Label1.Text = myStandard.mcmyCAD.Traduction2("RightDocument.msg07")
                swfpLanguage.Visible = True
                swfcbSendMessage.Checked = True
                swfcbSendMessage.Enabled = False
                If Not ActiveRightIfNotify Then
                    Me.spRights.Panel1Collapsed = True
                    pAddUsers.Enabled = False
                End If
            Else
                Me.Text = myStandard.mcmyCAD.Traduction2("RightDocument.RightDocument.Text")
                Label1.Text = myStandard.mcmyCAD.Traduction2("RightDocument.Label1.Text")
                swfpLanguage.Visible = False
                swfcbSend.Text = "Ok"
                swfcbCancel.Text = myStandard.mcmyCAD.Traduction2("RightDocument.msg08")
            End If
            'Se determiner si on doit checké pour envoyé les couriel aux client
            If blSendCheck Then
                Me.Label3.Text = myStandard.mcmyCAD.Traduction2("RightDocument.Label3.Text") + myStandard.mcmyCAD.Traduction2("RightDocument.msg12")
                PswfbMessage.Visible = True

                ' The message panel sits 28 pixels above the bottom of swpMsg and spRights is 25
                ' shorter; without blSendCheck it is only 5 shorter.
                PswfbMessage.Location = New System.Drawing.Point(swftbpSend.Location.X, swpMsg.Height - 28)
                spRights.Height = swpMsg.Height - 25
                swfcbSendMessage.Checked = True
                ' Called directly because CheckedChanged fires only on a change, and the box may
                ' already be checked (SendShared).
                swfcbSendMessage_CheckedChanged(Nothing, Nothing)
            Else
                spRights.Height = swpMsg.Height - 5
            End If
            ' stNameFolder is untyped, so it is appended to the label's existing text as an
            ' Object.
            Label4.Text &= stNameFolder

            If listMessage IsNot Nothing Then
                Dim selectindex As Integer
                For Each message As Talsaro.EPDM.Gateway.ClVdoc.notificationTemplate In listMessage
                    ' Items.Count before Add is the index the new item will get; e.g. a match on
                    ' the third template gives 2. With no match the default 0 selects the first,
                    ' and with several matches the last one wins.
                    If message.reference = VdocDefaultModel Then
                        selectindex = swfcbmodel.Items.Count
                    End If
                    swfcbmodel.Items.Add(message.title)
                Next
                swfcbmodel.SelectedIndex = selectindex
                ' Called explicitly so subject and body are filled from the chosen template.
                swfcbmodel_SelectedIndexChanged(Nothing, Nothing)
            Else
                ' Without templates the body comes from msgfr or msgen according to the language
                ' combo.
                swfcbLanguage_SelectedIndexChanged(Nothing, Nothing)
            End If

        Catch ex As Exception

            myStandard.myCAD_WriteInLog("Error in LoadData", False)
            myStandard.myCAD_WriteInLog(ex.Message, False)
        End Try



    End Sub
    Private Sub SharedDocument_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
    Private Sub swfcbSend_Click(sender As System.Object, e As System.EventArgs) Handles swfcbSend.Click
        ' Set before Close so that the code which showed the dialog sees OK.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
    Private Sub swfcbCancel_Click(sender As System.Object, e As System.EventArgs) Handles swfcbCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()


    End Sub

    ''' <summary>
    ''' InitializeComponent runs first so that the controls exist before LoadData uses them.
    ''' </summary>
    Public Sub New(ByVal _myStandard As ePDMGatewayStandard2014.Standard)
        Me.InitializeComponent()
        myStandard = _myStandard
        'init any components here in Me. form

    End Sub
    ''' <summary>
    ''' The Delete key removes the selected entries from the rights list.
    ''' </summary>
    Private Sub swflvRights_KeyDown(sender As System.Object, e As KeyEventArgs) Handles swflvRights.KeyDown
        If swflvRights.SelectedItems.Count = 0 Then Exit Sub
        If e.KeyCode = Keys.Delete Then
            For Each item As ListViewItem In swflvRights.SelectedItems
                item.Remove()
            Next
        End If
    End Sub
    Private Sub swflvRights_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles swflvRights.SelectedIndexChanged

    End Sub
    Private Sub swfLinkMessgae_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles swfLinkMessgae.LinkClicked
        MessageNotifyChange()
    End Sub
    ''' <summary>
    ''' Toggles the message editor. With swpMsg 400 high, collapsed spRights is 375 and PswfbMessage
    ''' 400-(375-5)=30 high; expanded spRights is 265 and PswfbMessage 140 high.
    ''' </summary>
    Public Sub MessageNotifyChange()

        If blSendCheck Then
            If swfcbSendMessage.Checked Then
                If Not tlpMessage.Visible Then
                    'Visible
                    swfLinkMessgae.Text = myStandard.mcmyCAD.Traduction2("RightDocument.msg09")
                    tlpMessage.Visible = True
                    spRights.Height = swpMsg.Height - 135
                    PswfbMessage.Location = New System.Drawing.Point(PswfbMessage.Location.X, swpMsg.Height - 138)
                Else
                    'Reduce
                    swfLinkMessgae.Text = myStandard.mcmyCAD.Traduction2("RightDocument.swfLinkMessgae.Text")
                    tlpMessage.Visible = False
                    spRights.Height = swpMsg.Height - 25
                    PswfbMessage.Location = New System.Drawing.Point(PswfbMessage.Location.X, swpMsg.Height - 28)
                End If

            Else
                swfLinkMessgae.Text = myStandard.mcmyCAD.Traduction2("RightDocument.swfLinkMessgae.Text")
                tlpMessage.Visible = False
                spRights.Height = swpMsg.Height - 25
                PswfbMessage.Location = New System.Drawing.Point(PswfbMessage.Location.X, swpMsg.Height - 28)
            End If
            PswfbMessage.Height = swpMsg.Height - (spRights.Height - 5)

        End If
    End Sub

    ''' <summary>
    ''' With templates the language panel stays hidden and the template combo follows the checkbox;
    ''' without them the language panel follows it instead. Recipient checkboxes in swflUsers appear
    ''' only while sending.
    ''' </summary>
    Private Sub swfcbSendMessage_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles swfcbSendMessage.CheckedChanged
        If listMessage IsNot Nothing Then
            swfpLanguage.Visible = False
            swfcbmodel.Enabled = swfcbSendMessage.Checked
        Else
            swfpLanguage.Visible = swfcbSendMessage.Checked
            swfcbmodel.Enabled = False
        End If

        swfLinkMessgae.Visible = swfcbSendMessage.Checked

        tlpMessage.Visible = False
        swflvRights.Height = swpMsg.Height - 25
        swflUsers.CheckBoxes = swfcbSendMessage.Checked
        If Not swfcbSendMessage.Checked Then
            ' Calling the link handler with the box unchecked makes MessageNotifyChange collapse
            ' the editor.
            swfLinkMessgae_LinkClicked(Nothing, Nothing)
            Me.Label3.Text = myStandard.mcmyCAD.Traduction2("RightDocument.Label3.Text")
        Else
            Me.Label3.Text = myStandard.mcmyCAD.Traduction2("RightDocument.Label3.Text") + myStandard.mcmyCAD.Traduction2("RightDocument.msg12")

        End If
    End Sub

    Private Sub swfcbLanguage_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles swfcbLanguage.SelectedIndexChanged
        ' Index 0 is the first entry LoadData added (msg05), which selects msgfr.
        If swfcbLanguage.SelectedIndex = 0 Then
            swfbMessage.Text = msgfr
        Else
            swfbMessage.Text = msgen
        End If
    End Sub

    Private Sub swpMsg_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles swpMsg.Paint

    End Sub

    Private Sub CocherTousToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CocherTousToolStripMenuItem.Click
        ' Checks every user; this matters only while swflUsers shows checkboxes.
        For Each liItem As ListViewItem In swflUsers.Items
            liItem.Checked = True
        Next
    End Sub

    Private Sub DécocherTousToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DécocherTousToolStripMenuItem.Click
        ' Clears the check on every user in swflUsers.
        For Each liItem As ListViewItem In swflUsers.Items
            liItem.Checked = False
        Next
    End Sub

    Private Sub swfcbmodel_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles swfcbmodel.SelectedIndexChanged
        ' Relies on the combo order matching listMessage, so the selected index picks the
        ' template's subject and message.
        swfbObject.Text = listMessage(swfcbmodel.SelectedIndex).subject
        swfbMessage.Text = listMessage(swfcbmodel.SelectedIndex).message
    End Sub
End Class
