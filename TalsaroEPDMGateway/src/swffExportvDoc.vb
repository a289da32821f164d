' Lets the user pick, create and rename folders of a ClVdoc store shown in swftvInfo, and
' optionally grant rights and collect notification recipients before the dialog closes. loadData
' must run first, after the public properties are set; it translates the form and fills AllNodes
' and lstNodes, which the search filter uses to restore or filter the tree. Nodes with ImageIndex
' 1, 2 or 6 are existing folders whose Tag holds their store id, while 3, 4 and 5 are pending
' nodes added in the dialog. Rights defined for pending nodes wait in oRightInfo under their tree
' path until swfbApply_Click creates the folders through CreateFolderVdoc and applies those
' rights.
Imports System.Collections.Generic
Imports System.Text.RegularExpressions
Imports System.Linq

Friend Class swffExportvDoc
    Dim _SelectFolderID As String

    ''' <summary>
    ''' Tag of the folder confirmed with OK; for a pending node it is the id that CreateFolderVdoc
    ''' wrote into that node after creating it.
    ''' </summary>
    Public Property SelectFolderID() As String
        Get
            Return _SelectFolderID
        End Get
        Set(ByVal value As String)
            _SelectFolderID = value
        End Set
    End Property

    Dim _ovdocClass As ClVdoc

    ''' <summary>
    ''' Store connection used for every server call; loadData overwrites it with its own argument.
    ''' Its MajorVersion (9 or more versus less) chooses between two rights and notification paths
    ''' throughout the form.
    ''' </summary>
    Public Property ovdocClass() As ClVdoc
        Get
            Return _ovdocClass
        End Get
        Set(ByVal value As ClVdoc)
            _ovdocClass = value
        End Set
    End Property

    Dim _CheckAccess As Boolean

    ''' <summary>
    ''' loadData reads this to hide both rights entries when False, and ShowCheckNotify receives it
    ''' as the rights-activation flag, so it must be set before loadData.
    ''' </summary>
    Public Property CheckAccess() As Boolean
        Get
            Return _CheckAccess
        End Get
        Set(ByVal value As Boolean)
            _CheckAccess = value
        End Set
    End Property

    Dim _CheckNotify As Boolean

    ''' <summary>
    ''' When True, confirming an existing or newly created folder opens the send dialog (see
    ''' swfbApply_Click); it also becomes blSendCheck of the rights dialog.
    ''' </summary>
    Public Property CheckNotify() As Boolean
        Get
            Return _CheckNotify
        End Get
        Set(ByVal value As Boolean)
            _CheckNotify = value
        End Set
    End Property

    Dim _AllNotifyUsers As Boolean

    ''' <summary>
    ''' When True, every user listed as having rights on the destination starts checked in the
    ''' dialog that ShowCheckNotify opens.
    ''' </summary>
    Public Property AllNotifyUsers() As Boolean
        Get
            Return _AllNotifyUsers
        End Get
        Set(ByVal value As Boolean)
            _AllNotifyUsers = value
        End Set
    End Property

    Dim _modelFolder As List(Of String)

    ''' <summary>
    ''' Template paths in which "$model" is replaced by a new model folder's FullPath; Nothing makes
    ''' loadData hide both new-model commands.
    ''' </summary>
    Public Property modelFolder() As List(Of String)
        Get
            Return _modelFolder
        End Get
        Set(ByVal value As List(Of String))
            _modelFolder = value
        End Set
    End Property

    ''' <summary>
    ''' Set to "fr" when the first language entry is chosen in the dialog, otherwise "en"; only
    ''' written when sending is checked.
    ''' </summary>
    Public Property LanguageNotify() As String
        Get
            Return _LanguageNotify
        End Get
        Set(ByVal value As String)
            _LanguageNotify = value
        End Set
    End Property

    ''' <summary>
    ''' Recipients joined with ";": first the logins of users put into a rights group, then the
    ''' valid e-mails or logins of checked users. Emptied when sending is unchecked.
    ''' </summary>
    Public Property MailNotify() As String
        Get
            Return _MailNotify
        End Get
        Set(ByVal value As String)
            _MailNotify = value
        End Set
    End Property

    ''' <summary>
    ''' Notification body. Before version 9 a non-empty value is fed back into the next dialog
    ''' ShowCheckNotify opens, so the text carries over between calls.
    ''' </summary>
    Public Property MessageNotify() As String
        Get
            Return _MessageNotify
        End Get
        Set(ByVal value As String)
            _MessageNotify = value
        End Set
    End Property

    ''' <summary>
    ''' Subject paired with MessageNotify; both are set and cleared together.
    ''' </summary>
    Public Property SubjectNotify() As String
        Get
            Return _SubjectNotify
        End Get
        Set(ByVal value As String)
            _SubjectNotify = value
        End Set
    End Property

    Dim _levelToRights As Integer

    ''' <summary>
    ''' Tree depth at which rights are granted. Nodes above it get none, and deeper nodes are lifted
    ''' to their ancestor at this depth by ShowCheckNotify and both AddRightToFolder methods.
    ''' </summary>
    Public Property levelToRights() As Integer
        Get
            Return _levelToRights
        End Get
        Set(ByVal value As Integer)
            _levelToRights = value
        End Set
    End Property

    ''' <summary>
    ''' lstNodes is what the text filter searches and what loadData looks up by Tag; AllNodes is
    ''' what AddAllNodeCorresponding puts back as the tree's roots when the filter is cleared.
    ''' GetAllNodes fills them with different arguments, and every refresh clears and refills both
    ''' together.
    ''' </summary>
    Dim lstNodes As List(Of TreeNode) = Nothing
    Dim AllNodes As List(Of TreeNode)
    Dim myPDMStandard As ePDMGatewayStandard2014.Standard

    ''' <summary>
    ''' Must run once before the form is shown, after CheckAccess, modelFolder and levelToRights are
    ''' set, because it reads them to hide toolbar entries. It reaches no Return, so its Boolean
    ''' result is always False.
    ''' </summary>
    Public Function loadData(ByVal _myStandard As ePDMGatewayStandard2014.Standard, ByVal stSelectByTag As String, ByVal _ovdocClass As ClVdoc, ByVal _VdocDefaultModel As String) As Boolean
        Dim nodeSelect = stSelectByTag
        ovdocClass = _ovdocClass
        myPDMStandard = _myStandard
        ' The form and its menu are translated as a whole; the toolbar tooltips are set one by one
        ' afterwards.
        myPDMStandard.mcmyCAD.TraductionsForm(Me, Me, Nothing)
        myPDMStandard.mcmyCAD.TraductionsForm(swfcmsMenu, Me, Nothing)
        swfsbCreateNewFolder.ToolTipText = myPDMStandard.mcmyCAD.Traduction("swffExportvDoc.swftsTools.swfsbCreateNewFolder.TooltipText", "", "", "", "", "")
        swfsbCreateNewModel.ToolTipText = myPDMStandard.mcmyCAD.Traduction("swffExportvDoc.swftsTools.swfsbCreateNewModel.TooltipText", "", "", "", "", "")
        swfsbRights.ToolTipText = myPDMStandard.mcmyCAD.Traduction("swffExportvDoc.swftsTools.swfsbRights.TooltipText", "", "", "", "", "")
        swfsbExpandAll.ToolTipText = myPDMStandard.mcmyCAD.Traduction("swffExportvDoc.swftsTools.swfsbExpandAll.TooltipText", "", "", "", "", "")
        VdocDefaultModel = _VdocDefaultModel
        swftvInfo.ExpandAll()
        ' Both lists are created here; every later rebuild clears and refills these same
        ' instances.
        lstNodes = New List(Of TreeNode)
        AllNodes = New List(Of TreeNode)
        myPDMStandard.mcControl.GetAllNodes(swftvInfo, AllNodes, 0, -1)
        myPDMStandard.mcControl.GetAllNodes(swftvInfo, lstNodes, -1, -1)
        ' An empty stSelectByTag leaves the selection alone; otherwise the first node in lstNodes
        ' with that Tag is selected, which also fires swftvInfo_AfterSelect.
        If Not nodeSelect = "" Then
            If Not lstNodes Is Nothing Then
                Dim oNodeToSelect = lstNodes.Find(Function(m1 As TreeNode)
                                               Return m1.Tag = nodeSelect
                                           End Function)
                If Not oNodeToSelect Is Nothing Then
                    swftvInfo.SelectedNode = oNodeToSelect
                End If
            End If
        End If
        ' Cached store users; ShowCheckNotify matches logins against this list and reloads it
        ' after creating a user.
        luser = _ovdocClass.GetAllusers

        If CheckAccess = False Then
            swftsmRights.Visible = False
            swfsbRights.Visible = False
        End If
        If modelFolder Is Nothing Then
            swfsbCreateNewModel.Visible = False
            swftsmNewModel.Visible = False
        End If
        ' From version 9 the explorer button carries the store's URL in its Tag for
        ' swfbExplorer_Click; older versions hide it.
        If ovdocClass.MajorVersion >= 9 Then
            swfbExplorer.Tag = ovdocClass.GetURLExplorer
            swfbExplorer.Visible = True
        Else
            swfbExplorer.Visible = False
        End If
    End Function

    Private Sub swffExportvDoc_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Validates the selection and ends the dialog with OK. Existing folders (image 1, 2 or 6) are
    ''' returned as they are; a pending node (3, 4 or 5) first has every pending node below its
    ''' nearest existing ancestor created. The form is hidden rather than closed while the notify
    ''' dialog runs, and shown again if anything throws.
    ''' </summary>
    Private Sub swfbApply_Click(sender As System.Object, e As System.EventArgs) Handles swfbApply.Click
        Try
            Dim onodeSelect = swftvInfo.SelectedNode
            If onodeSelect Is Nothing Then
                MessageBox.Show(myPDMStandard.mcmyCAD.Traduction2("msg241", "", "", "", "", "", ""), myPDMStandard.mcmyCAD.Traduction2("msg255", "", "", "", "", "", ""), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            If onodeSelect.ImageIndex = 1 Or onodeSelect.ImageIndex = 2 Or onodeSelect.ImageIndex = 6 Then
                SelectFolderID = onodeSelect.Tag
                Me.Visible = False
                If CheckNotify = True Then
                    ShowCheckNotify(onodeSelect, False, CheckAccess, AllNotifyUsers)
                End If
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            ElseIf onodeSelect.ImageIndex = 3 Or onodeSelect.ImageIndex = 4 Or onodeSelect.ImageIndex = 5 Then
                Dim onodeOSelect = GetNodeExistingFolder(onodeSelect)
                If onodeOSelect Is Nothing Then
                    MessageBox.Show(myPDMStandard.mcmyCAD.Traduction2("msg242", "", "", "", "", "", ""), myPDMStandard.mcmyCAD.Traduction2("msg255", "", "", "", "", "", ""), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                Else
                    Me.Visible = False
                    ' blshowrightSend turns True when CreateFolderVdoc applied rights stored in
                    ' oRightInfo; in that case the extra send dialog is skipped.
                    Dim blshowrightSend As Boolean = False
                    CreateFolderVdoc(onodeOSelect, blshowrightSend)
                    If blshowrightSend = False Then
                        If CheckNotify = True Then
                            ShowCheckNotify(onodeOSelect, False, CheckAccess, AllNotifyUsers)
                        End If
                    End If
                    ' Read only after CreateFolderVdoc, because that call replaced the pending
                    ' node's Tag with the id returned by the store.
                    SelectFolderID = onodeSelect.Tag
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            Else
                MessageBox.Show(myPDMStandard.mcmyCAD.Traduction2("msg241", "", "", "", "", "", ""), myPDMStandard.mcmyCAD.Traduction2("msg255", "", "", "", "", "", ""), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

        Catch ex As Exception

            ' CreateFolderVdoc rethrows after logging, so a failed creation lands here: the form
            ' reappears and stays open, and folders created before the failure already carry their
            ' new Tag and image 2.
            myPDMStandard.myCAD_WriteInLog("Error in swfbApply_Click", False)
            myPDMStandard.myCAD_WriteInLog(ex.Message, False)
            Me.Visible = True
        End Try
    End Sub

#Region "Check and send notify"
    Private luser As List(Of users)
    Dim oRightInfo As New List(Of Tuple(Of String, List(Of users)))

    ''' <summary>
    ''' Opens RightDocument either to define rights (blRight True, stored in oRightInfo for later)
    ''' or to send and share on a folder (rights applied at once), then reads the dialog back into
    ''' the notify properties. The offered users come from the store's rights on the destination
    ''' path, and stPath names the ancestor at levelToRights that LoadData receives. Errors are
    ''' logged and swallowed.
    ''' </summary>
    Public Sub ShowCheckNotify(ByRef oNodeSelect As System.Windows.Forms.TreeNode, ByVal blRight As Boolean, ByVal blActiveRightIfNotify As Boolean, ByVal AddAllUsers As Boolean)
        Try
            Dim onodeDestination = oNodeSelect
            Dim stPath = ""
            ' Example with levelToRights = 2: a level-1 node clears both rights flags and leaves
            ' stPath empty; a level-2 node uses its own FullPath; a level-3 node climbs to its
            ' level-2 parent.
            If oNodeSelect.Level < levelToRights Then
                blRight = False
                blActiveRightIfNotify = False
            ElseIf oNodeSelect.Level = levelToRights Then
                stPath = oNodeSelect.FullPath
            Else
                Dim onode = oNodeSelect
                Do
                    onode = onode.Parent
                    If Not onode Is Nothing Then
                        If onode.Level = levelToRights Then
                            stPath = onode.FullPath
                            Exit Do
                        End If
                    End If
                Loop While onode.Parent IsNot Nothing
            End If

            Dim swforight As RightDocument
            If blRight = True Then
                swforight = New RightDocument(myPDMStandard) With {.Type = RightDocument.enmtype.Rights, .luser = luser, .blSendCheck = CheckNotify}
                ' In rights mode the listed users come from the parent of the tree's current
                ' selection, not of oNodeSelect, since the selected node may not exist in the
                ' store yet.
                onodeDestination = swftvInfo.SelectedNode.Parent
            Else
                swforight = New RightDocument(myPDMStandard) With {.Type = RightDocument.enmtype.SendShared, .luser = luser, .blSendCheck = True, .ActiveRightIfNotify = blActiveRightIfNotify}
            End If
            ' Version 9 and later offer message templates and the default model; older versions
            ' get the fixed English and French texts with line feeds turned into CRLF, the model
            ' combo disabled, two send-panel columns collapsed and the French text shown.
            If ovdocClass.MajorVersion >= 9 Then
                swforight.listMessage = ovdocClass.GetTemplatesNotify
                swforight.VdocDefaultModel = VdocDefaultModel
            Else
                swforight.msgen = ovdocClass.GetMessageNotify("en").Replace(vbLf, vbCrLf)
                swforight.msgfr = ovdocClass.GetMessageNotify("fr").Replace(vbLf, vbCrLf)
                swforight.swfcbmodel.Enabled = False
                swforight.swftbpSend.ColumnStyles(1).Width = 0
                swforight.swftbpSend.ColumnStyles(2).Width = 0
                swforight.swfbMessage.Text = swforight.msgfr
            End If
            ' Paths go to the store with forward slashes, while FullPath uses the tree's backslash
            ' separator.
            Dim lUsersRights = ovdocClass.GetUsersRightFileAndFolder(onodeDestination.FullPath.Replace("\", "/"), True)
            If Not lUsersRights Is Nothing Then
                For Each auser In lUsersRights
                    ' Each item keeps its users object in Tag, which the checked-items loop after
                    ' OK reads back.
                    Dim newuser = swforight.swflUsers.Items.Add(auser.login, 0)
                    If auser.Levelrights = users.rights.Read Then
                        newuser.SubItems.Add(myPDMStandard.mcmyCAD.Traduction2("RightDocument.msg01", "", "", "", "", "", ""))
                    Else
                        newuser.SubItems.Add(myPDMStandard.mcmyCAD.Traduction2("RightDocument.msg02", "", "", "", "", "", ""))
                    End If
                    newuser.Tag = auser
                    If AddAllUsers = True Then
                        newuser.Checked = True
                    End If
                Next
            End If
            swforight.LoadData(stPath)
            ' A non-empty MessageNotify from an earlier call replaces the dialog text, so older
            ' stores keep the last edited message and subject.
            If ovdocClass.MajorVersion < 9 Then
                If Not String.IsNullOrEmpty(MessageNotify) Then
                    swforight.MessageNotifyChange()
                    swforight.swfbObject.Text = SubjectNotify
                    swforight.swfbMessage.Text = MessageNotify
                End If
            End If


            ' Rights already stored for this node path are shown again: ReadWrite users in group
            ' 1, all others in group 0, matching how the groups are read back after OK.
            If blRight = True Then
                Dim stNodePath As String = oNodeSelect.FullPath
                Dim oNodeRights = oRightInfo.Find(Function(m)
                                              Return m.Item1 = stNodePath
                                          End Function)
                If Not oNodeRights Is Nothing Then
                    For Each auser In oNodeRights.Item2
                        If auser.Levelrights = users.rights.ReadWrite Then
                            swforight.swflvRights.Items.Add(auser.login, 0).Group = swforight.swflvRights.Groups(1)
                        Else
                            swforight.swflvRights.Items.Add(auser.login, 0).Group = swforight.swflvRights.Groups(0)
                        End If
                    Next
                End If
            End If

            swforight.StartPosition = FormStartPosition.CenterParent
            ' Only OK changes anything; cancelling leaves the notify properties and oRightInfo
            ' untouched.
            If swforight.ShowDialog = Windows.Forms.DialogResult.OK Then
                MailNotify = ""
                Dim alUserRig As New List(Of users)
                Dim stUserNotFound = ""
                ' Group 0 yields Read and group 1 ReadWrite. Logins are matched ignoring case; an
                ' unknown one is created in the store with the text before the first '@' (the
                ' whole text when there is none) as its three name fields, and luser is reloaded
                ' so the lookup can succeed.
                For Each AllGroupsObjectsR As System.Windows.Forms.ListViewItem In swforight.swflvRights.Groups(0).Items
                    Dim userdetail = luser.Find(Function(m) m.login.ToLower = AllGroupsObjectsR.Text.ToLower)
                    If userdetail Is Nothing Then
                        Dim stsplit() = AllGroupsObjectsR.Text.Split("@"c)
                        ovdocClass.CreateUser(AllGroupsObjectsR.Text, stsplit(0), stsplit(0), stsplit(0), AllGroupsObjectsR.Text, True)
                        luser = _ovdocClass.GetAllusers
                        userdetail = luser.Find(Function(m) m.login.ToLower = AllGroupsObjectsR.Text.ToLower)
                    End If
                    If Not userdetail Is Nothing Then
                        ' Levelrights is set on the cached luser entry itself before its Clone
                        ' goes into alUserRig.
                        userdetail.Levelrights = users.rights.Read
                        alUserRig.Add(userdetail.Clone)
                        If MailNotify = "" Then
                            MailNotify = userdetail.login
                        Else
                            MailNotify = MailNotify & ";" & userdetail.login
                        End If
                    Else
                        ' Users still not found after the creation attempt are gathered and
                        ' reported once, both on screen and in the log.
                        stUserNotFound = stUserNotFound & AllGroupsObjectsR.Text & " "
                    End If
                Next
                For Each AllGroupsObjectsR As System.Windows.Forms.ListViewItem In swforight.swflvRights.Groups(1).Items
                    Dim userdetail = luser.Find(Function(m) m.login.ToLower = AllGroupsObjectsR.Text.ToLower)
                    If userdetail Is Nothing Then
                        Dim stsplit() = AllGroupsObjectsR.Text.Split("@"c)
                        ovdocClass.CreateUser(AllGroupsObjectsR.Text, stsplit(0), stsplit(0), stsplit(0), AllGroupsObjectsR.Text, True)
                        luser = _ovdocClass.GetAllusers
                        userdetail = luser.Find(Function(m) m.login.ToLower = AllGroupsObjectsR.Text.ToLower)
                    End If
                    If Not userdetail Is Nothing Then
                        userdetail.Levelrights = users.rights.ReadWrite
                        alUserRig.Add(userdetail.Clone)
                        If MailNotify = "" Then
                            MailNotify = userdetail.login
                        Else
                            MailNotify = MailNotify & ";" & userdetail.login
                        End If
                    Else
                        stUserNotFound = stUserNotFound & AllGroupsObjectsR.Text & " "
                    End If
                Next
                If Not stUserNotFound = "" Then
                    MessageBox.Show(myPDMStandard.mcmyCAD.Traduction2("RightDocument.msg14", "", "", "", "", "", "") & stUserNotFound, "PDM Gateway", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("RightDocument.msg14", "", "", "", "", "", "") & stUserNotFound, False)
                End If
                ' Checked users from the top list are added by e-mail, or by login when the e-mail
                ' is empty, but only if the text matches the pattern below; a failing item is
                ' logged without stopping the loop.
                For Each oUsers As System.Windows.Forms.ListViewItem In swforight.swflUsers.CheckedItems
                    Try
                        Dim userdetail = CType(oUsers.Tag, users)
                        Dim stEmail As String
                        If String.IsNullOrEmpty(userdetail.email) Then
                            stEmail = userdetail.login
                        Else
                            stEmail = userdetail.email
                        End If
                        ' The pattern allows at most one dotted segment in the local part, no
                        ' hyphens, and a domain made of a host plus one or two further labels,
                        ' ignoring case; text that does not match is skipped without a message.
                        Dim stpa As String = "^[a-z][a-z|0-9|]*([_][a-z|0-9]+)*([.][a-z|0-9]+([_]" & "[a-z|0-9]+)*)?@[a-z][a-z|0-9|]*\.([a-z]" & "[a-z|0-9]*(\.[a-z][a-z|0-9]*)?)$"
                        If Regex.Match(stEmail.Trim(), stpa, RegexOptions.IgnoreCase).Success Then
                            If MailNotify = "" Then
                                MailNotify = stEmail
                            Else
                                MailNotify = MailNotify & ";" & stEmail
                            End If
                        End If
                    Catch ex As Exception

                        myPDMStandard.myCAD_WriteInLog("Error in orights.swflUsers.CheckedItems", False)
                        myPDMStandard.myCAD_WriteInLog(ex.Message, False)
                    End Try

                Next

                ' Unchecking send drops every recipient gathered above, including the rights-group
                ' logins.
                If swforight.swfcbSendMessage.Checked = False Then
                    MailNotify = ""
                Else
                    If swforight.swfcbLanguage.SelectedIndex = 0 Then
                        LanguageNotify = "fr"
                    Else
                        LanguageNotify = "en"
                    End If
                    ' Before version 9 the message and subject are kept only when the link shows
                    ' the msg09 text; otherwise both are cleared.
                    If swforight.swfLinkMessgae.Text = myPDMStandard.mcmyCAD.Traduction2("RightDocument.msg09", "", "", "", "", "", "") Or ovdocClass.MajorVersion >= 9 Then
                        MessageNotify = swforight.swfbMessage.Text
                        SubjectNotify = swforight.swfbObject.Text
                    Else
                        MessageNotify = ""
                        SubjectNotify = ""
                    End If

                End If
                ' Rights mode replaces any earlier entry for this path, so the last confirmed list
                ' wins, and CreateFolderVdoc applies it once the folder exists. Send mode applies
                ' the rights straight away to the folder whose Tag oNodeSelect carries.
                If blRight = True Then
                    Dim stSelectPath As String = oNodeSelect.FullPath
                    Dim toRemove = oRightInfo.Find(Function(m)
                                                       Return m.Item1 = stSelectPath
                                                   End Function)
                    If Not toRemove Is Nothing Then
                        oRightInfo.Remove(toRemove)
                    End If
                    Dim tu = New Tuple(Of String, List(Of users))(oNodeSelect.FullPath, alUserRig)
                    oRightInfo.Add(tu)
                Else
                    If Not swforight Is Nothing Then
                        If _ovdocClass.MajorVersion >= 9 Then
                            AddRightToFolder2(oNodeSelect, New Tuple(Of String, List(Of users))(oNodeSelect.Tag, alUserRig))
                        Else
                            AddRightToFolder(oNodeSelect, New Tuple(Of String, List(Of users))(oNodeSelect.Tag, alUserRig))
                        End If

                    End If
                End If
            End If
        Catch ex As Exception

            myPDMStandard.myCAD_WriteInLog("Error in ShowCheckNotify", False)
            myPDMStandard.myCAD_WriteInLog(ex.Message, False)
        End Try


    End Sub


    ''' <summary>
    ''' Creates in the store every pending child (image 3, 4 or 5) of swftnNode, depth first,
    ''' provided swftnNode has a Tag. The parent's image picks the call: 1 uses
    ''' CreateFolderToEspaceDocumentaire, 2 or 6 uses CreateSubFolder. Each created node gets the
    ''' returned id as Tag and image 2 before recursing, so its own pending children see an existing
    ''' parent.
    ''' </summary>
    Friend Sub CreateFolderVdoc(ByRef swftnNode As System.Windows.Forms.TreeNode, Optional ByRef blShowRights As Boolean = False)
        Try
            If swftnNode.Tag <> "" Then
                For Each oNode As System.Windows.Forms.TreeNode In swftnNode.Nodes
                    If oNode.ImageIndex = 3 Or oNode.ImageIndex = 4 Or oNode.ImageIndex = 5 Then
                        If swftnNode.ImageIndex = 1 Then
                            Dim result = ovdocClass.CreateFolderToEspaceDocumentaire(swftnNode.Tag, oNode.Text, oNode.Text)
                            ' Tag must be in place before any rights step, because both
                            ' AddRightToFolder methods address the folder by Tag.
                            oNode.Tag = result
                            oNode.ImageIndex = 2
                            CreateFolderVdoc(oNode, blShowRights)
                        ElseIf swftnNode.ImageIndex = 2 Or swftnNode.ImageIndex = 6 Then
                            ' Example: existing A (image 2) with pending B (3) and B's pending
                            ' child C (5): B is created under A's id, gets any rights stored for
                            ' its path, turns image 2, then C is created under B's new id.
                            Dim result = ovdocClass.CreateSubFolder(swftnNode.Tag, oNode.Text, oNode.Text)
                            oNode.Tag = result
                            ' Only image-3 children under an image 2 or 6 parent look up stored
                            ' rights, keyed by the same FullPath ShowCheckNotify used; finding any
                            ' sets blShowRights.
                            If oNode.ImageIndex = 3 Then
                                Dim oNodeRights = oRightInfo.Find(Function(m)
                                                              Return m.Item1 = oNode.FullPath
                                                          End Function)
                                If Not oNodeRights Is Nothing Then
                                    blShowRights = True
                                    If _ovdocClass.MajorVersion >= 9 Then
                                        AddRightToFolder2(oNode, oNodeRights)
                                    Else
                                        AddRightToFolder(oNode, oNodeRights)
                                    End If
                                End If
                            End If
                            oNode.ImageIndex = 2
                            CreateFolderVdoc(oNode, blShowRights)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception

            myPDMStandard.myCAD_WriteInLog("Error in CreateFolderVdoc", False)
            myPDMStandard.myCAD_WriteInLog(ex.Message, False)
            ' Rethrown so swfbApply_Click keeps the form open after a partial creation.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Rights for stores before version 9: grants the users in orights access through per-folder
    ''' groups named after the folder at levelToRights plus "-Read" or "-ReadWrite". onode is ByRef,
    ''' so the upward walk also moves the caller's variable to that ancestor. Returns False when the
    ''' node is above levelToRights or a store call throws, True otherwise.
    ''' </summary>
    Friend Function AddRightToFolder(ByRef onode As System.Windows.Forms.TreeNode, ByVal orights As Tuple(Of String, List(Of users))) As Boolean
        Dim stGroupR As String
        Dim stGroupRW As String
        ' Only the levels in Item2 matter here; Item1 is not read.
        Dim alNewUsersRead = orights.Item2.FindAll(Function(m) m.Levelrights = users.rights.Read)
        Dim alNewUsersWrite = orights.Item2.FindAll(Function(m) m.Levelrights = users.rights.ReadWrite)
        Try
            If onode.Level < levelToRights Then
                myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("RightDocument.msg15", "", "", "", "", "", ""), False)
                Return False
            ElseIf onode.Level > levelToRights Then
                Do
                    onode = onode.Parent
                    If Not onode Is Nothing Then
                        If onode.Level = levelToRights Then
                            Exit Do
                        End If
                    End If
                Loop While onode.Parent IsNot Nothing
            End If

            If Not onode Is Nothing Then
                If onode.Level = levelToRights Then
                    ' Existing groups on the folder are read once and used both to find reusable
                    ' groups and to skip rights already granted.
                    Dim oldListGroups As List(Of Groups) = ovdocClass.GetRights(onode.FullPath.Replace("\", "/"), False)
                    Dim atextfolder = onode.Text
                    Dim oldGroupRead = oldListGroups.Find(Function(m)
                                                              Return m.name = ovdocClass.GetNameGroup(atextfolder & "-Read")
                                                          End Function)
                    Dim oldGroupReadWrite = oldListGroups.Find(Function(m)
                                                                   Return m.name = ovdocClass.GetNameGroup(atextfolder & "-ReadWrite")
                                                               End Function)
                    ' A known group is reused only when the store still reports it as existing;
                    ' otherwise a new "<folder>-Read" group is created. The users are added in
                    ' both cases.
                    If alNewUsersRead.Count > 0 Then
                        If Not oldGroupRead Is Nothing Then
                            If ovdocClass.IsGroupExist(oldGroupRead.name, "") = False Then
                                stGroupR = ""
                            Else
                                stGroupR = oldGroupRead.protocol_uri
                            End If
                        Else
                            stGroupR = ""
                        End If

                        If stGroupR = "" Then
                            stGroupR = ovdocClass.CreateGroup(onode.Text & "-Read", onode.Text & "-Read", "")
                            ovdocClass.AddUserToGroup(stGroupR, alNewUsersRead)
                        Else
                            ovdocClass.AddUserToGroup(stGroupR, alNewUsersRead)
                        End If

                        ' Read is granted separately on the FILES and FOLDER entities, each only
                        ' when that exact group, right and entity triple is missing.
                        If Not oldListGroups.Exists(Function(m) m.protocol_uri = stGroupR AndAlso m.right = "R" AndAlso m.entity = "FILES") Then
                            ovdocClass.AddRightToFolder(onode.Tag, stGroupR, ClVdoc.enmright.Read, ClVdoc.enmEntity.files)
                        End If
                        If Not oldListGroups.Exists(Function(m) m.protocol_uri = stGroupR AndAlso m.right = "R" AndAlso m.entity = "FOLDER") Then
                            ovdocClass.AddRightToFolder(onode.Tag, stGroupR, ClVdoc.enmright.Read, ClVdoc.enmEntity.folder)
                        End If
                        ' Each ancestor between the folder and the level-0 root gets Read on the
                        ' OBJECT entity, so members can see the path down. Example with
                        ' levelToRights = 2 and path Root\Space\Proj: the group is set on Proj,
                        ' Space (level 1) gets OBJECT Read, and Root is skipped.
                        Dim oAncestor As System.Windows.Forms.TreeNode = onode
                        Do
                            oAncestor = oAncestor.Parent
                            If oAncestor Is Nothing Then
                                Exit Do
                            Else
                                If oAncestor.Level = 0 Then
                                    Exit Do
                                Else
                                    Dim ancestorGroups As List(Of Groups) = ovdocClass.GetRights(oAncestor.FullPath.Replace("\", "/"), False)
                                    If Not ancestorGroups.Exists(Function(m) m.protocol_uri = stGroupR AndAlso m.right = "R" AndAlso m.entity = "OBJECT") Then
                                        ovdocClass.AddRightToFolder(oAncestor.Tag, stGroupR, ClVdoc.enmright.Read, ClVdoc.enmEntity.Thisobject)
                                    End If
                                End If
                            End If
                        Loop Until oAncestor.Parent Is Nothing
                    End If


                    ' Same steps for ReadWrite users, with "R W" on the folder's FILES and FOLDER
                    ' entities while ancestors still receive only Read on OBJECT.
                    If alNewUsersWrite.Count > 0 Then
                        If Not oldGroupReadWrite Is Nothing Then
                            stGroupRW = oldGroupReadWrite.protocol_uri
                            If ovdocClass.IsGroupExist(oldGroupReadWrite.name, "") = False Then
                                stGroupRW = ""
                            Else
                                stGroupRW = oldGroupReadWrite.protocol_uri
                            End If
                        Else
                            stGroupRW = ""
                        End If

                        If stGroupRW = "" Then
                            stGroupRW = ovdocClass.CreateGroup(onode.Text & "-ReadWrite", onode.Text & "-ReadWrite", "")
                            ovdocClass.AddUserToGroup(stGroupRW, alNewUsersWrite)
                        Else
                            ovdocClass.AddUserToGroup(stGroupRW, alNewUsersWrite)
                        End If
                        If Not oldListGroups.Exists(Function(m) m.protocol_uri = stGroupRW AndAlso m.right = "R W" AndAlso m.entity = "FILES") Then
                            ovdocClass.AddRightToFolder(onode.Tag, stGroupRW, ClVdoc.enmright.ReadWrite, ClVdoc.enmEntity.files)
                        End If
                        If Not oldListGroups.Exists(Function(m) m.protocol_uri = stGroupRW AndAlso m.right = "R W" AndAlso m.entity = "FOLDER") Then
                            ovdocClass.AddRightToFolder(onode.Tag, stGroupRW, ClVdoc.enmright.ReadWrite, ClVdoc.enmEntity.folder)
                        End If
                        Dim oAncestor As System.Windows.Forms.TreeNode = onode
                        Do
                            oAncestor = oAncestor.Parent
                            If oAncestor Is Nothing Then
                                Exit Do
                            Else
                                If oAncestor.Level = 0 Then
                                    Exit Do
                                Else
                                    Dim ancestorGroups As List(Of Groups) = ovdocClass.GetRights(oAncestor.FullPath.Replace("\", "/"), False)
                                    If Not ancestorGroups.Exists(Function(m) m.protocol_uri = stGroupRW AndAlso m.right = "R" AndAlso m.entity = "OBJECT") Then
                                        ovdocClass.AddRightToFolder(oAncestor.Tag, stGroupRW, ClVdoc.enmright.Read, ClVdoc.enmEntity.Thisobject)
                                    End If
                                End If
                            End If
                        Loop Until oAncestor.Parent Is Nothing
                    End If
                End If

            End If

            Return True
        Catch ex As Exception

            myPDMStandard.myCAD_WriteInLog("Error in AddRightToFolder", False)
            myPDMStandard.myCAD_WriteInLog(ex.Message, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rights for version 9 and later: after the same level checks and ByRef walk as
    ''' AddRightToFolder, CreateGroupRightAuto returns the group for the folder's Tag and right, and
    ''' the users are added to it. Ancestors are not touched here.
    ''' </summary>
    Friend Function AddRightToFolder2(ByRef onode As System.Windows.Forms.TreeNode, ByVal orights As Tuple(Of String, List(Of users))) As Boolean
        Dim alNewUsersRead = orights.Item2.FindAll(Function(m) m.Levelrights = users.rights.Read)
        Dim alNewUsersWrite = orights.Item2.FindAll(Function(m) m.Levelrights = users.rights.ReadWrite)
        Try
            If onode.Level < levelToRights Then
                myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("RightDocument.msg15", "", "", "", "", "", ""), False)
                Return False
            ElseIf onode.Level > levelToRights Then
                Do
                    onode = onode.Parent
                    If Not onode Is Nothing Then
                        If onode.Level = levelToRights Then
                            Exit Do
                        End If
                    End If
                Loop While onode.Parent IsNot Nothing
            End If

            If Not onode Is Nothing Then
                If onode.Level = levelToRights Then
                    If alNewUsersRead.Count > 0 Then
                        Dim oldGroupRead = ovdocClass.CreateGroupRightAuto(onode.Tag, ClVdoc.enmright.Read)
                        ovdocClass.AddUserToGroup(oldGroupRead, alNewUsersRead)
                    End If


                    If alNewUsersWrite.Count > 0 Then
                        Dim oldGroupReadWrite = ovdocClass.CreateGroupRightAuto(onode.Tag, ClVdoc.enmright.ReadWrite)
                        ovdocClass.AddUserToGroup(oldGroupReadWrite, alNewUsersWrite)
                    End If
                End If

            End If

            Return True
        Catch ex As Exception

            myPDMStandard.myCAD_WriteInLog("Error in AddRightToFolder", False)
            myPDMStandard.myCAD_WriteInLog(ex.Message, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the nearest strict ancestor whose Tag is set, or Nothing when it runs out of
    ''' parents; the node itself is never returned. Example: in Root &gt; A &gt; B &gt; C where only
    ''' Root and A have tags, calling it on C returns A.
    ''' </summary>
    Friend Function GetNodeExistingFolder(ByVal swftnewNode As System.Windows.Forms.TreeNode) As System.Windows.Forms.TreeNode
        If swftnewNode.Parent Is Nothing Then
            Return Nothing
        ElseIf swftnewNode.Parent.Tag Is Nothing Then
            Return GetNodeExistingFolder(swftnewNode.Parent)
        Else
            Return swftnewNode.Parent
        End If
    End Function
#End Region

    ''' <summary>
    ''' While LoadAllFolderTechCenter runs, the first click only stops the traversal: TraverseNode
    ''' sees the cleared flag after its current child, and its Application.DoEvents is what lets
    ''' this click run. The button stays disabled until the load re-enables it; any later click
    ''' closes with Cancel.
    ''' </summary>
    Private Sub swfbCancel_Click(sender As System.Object, e As System.EventArgs) Handles swfbCancel.Click
        If ProcessAnalyseAllFolder = True Then
            ProcessAnalyseAllFolder = False
            swfbCancel.Enabled = False
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' True when the tree was edited while a filter was shown; the next filter change first merges
    ''' those edits into the full tree.
    ''' </summary>
    Private blModifyFolder As Boolean
    ''' <summary>
    ''' Adds a pending child under the selected node; it has no Tag, so swfbApply_Click will create
    ''' it in the store. Under an image-2 parent it gets image 3, which can hold rights; under any
    ''' other parent it gets image 5.
    ''' </summary>
    Private Sub swfsbCreateNewFolder_Click(sender As System.Object, e As System.EventArgs) Handles swfsbCreateNewFolder.Click, swftsmNewFolder.Click
        Dim onode = swftvInfo.SelectedNode
        Try
            If Not onode Is Nothing Then
                Dim stNewName = InputBox(myPDMStandard.mcmyCAD.Traduction2("msg243", "", "", "", "", "", ""), myPDMStandard.mcmyCAD.Traduction2("msg250", "", "", "", "", "", ""))
                If Not stNewName = "" Then
                    ' Characters from GetInvalidPathChars and path separators become '_'. The name must differ,
                    ' ignoring case, from every sibling's name.
                    stNewName = Regex.Replace(stNewName, "[" + Regex.Escape(New String(System.IO.Path.GetInvalidPathChars()) & "\/") + "]", "_")
                    For Each oObject As System.Windows.Forms.TreeNode In onode.Nodes
                        If oObject.Text.ToLower = stNewName.ToLower Then
                            MessageBox.Show(myPDMStandard.mcmyCAD.Traduction2("RightDocument.msg13", stNewName, "", "", "", "", ""), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    Next
                    Dim newtn As System.Windows.Forms.TreeNode
                    If onode.ImageIndex = 2 Then
                        newtn = onode.Nodes.Add(stNewName, stNewName, 3, 3)
                    Else
                        newtn = onode.Nodes.Add(stNewName, stNewName, 5, 5)
                    End If
                    onode.ExpandAll()
                    swftvInfo.SelectedNode = newtn
                    ' At levelToRights, the only depth where rights apply, the rights dialog opens
                    ' straight away when rights are shown.
                    If CheckAccess = True AndAlso newtn.Level = levelToRights And swfsbRights.Visible = True Then
                        swfsbRights_Click(Nothing, Nothing)
                    End If
                    ' With a filter active the new node sits in a filtered copy of the tree, so
                    ' the next filter change must merge it back.
                    If Not swftxtSearch.Text = "" Then
                        blModifyFolder = True
                    End If

                End If
            End If
        Catch ex As Exception

            myPDMStandard.myCAD_WriteInLog("Error in swfsbCreateNewFolder_Click", False)
            myPDMStandard.myCAD_WriteInLog(ex.Message, False)
        End Try


    End Sub

    ''' <summary>
    ''' The Delete key removes only pending nodes with image 3 or 5; image-4 nodes and existing
    ''' folders stay.
    ''' </summary>
    Private Sub swftvInfo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles swftvInfo.KeyDown
        If e.KeyCode = Keys.Delete Then
            Dim onode = swftvInfo.SelectedNode
            If onode IsNot Nothing Then
                If onode.ImageIndex = 3 Or onode.ImageIndex = 5 Then
                    onode.Remove()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Right-click selects the node under the cursor and enables the context menu by kind: image 3
    ''' allows rename, delete and rights; image 5 allows rename, and delete only at or below
    ''' levelToRights, leaving the rights entries as they were; any other node disables all four.
    ''' Exceptions, such as having no selected node, are ignored.
    ''' </summary>
    Private Sub swftvInfo_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles swftvInfo.MouseClick
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' Get the TreeView node at the point of click
                Dim tvNode As TreeNode = swftvInfo.GetNodeAt(e.Location)

                ' If the node exists, select it.
                If tvNode IsNot Nothing Then swftvInfo.SelectedNode = tvNode
                If swftvInfo.SelectedNode.ImageIndex = 3 Then
                    swftsmRename.Enabled = True
                    swftsmDelete.Enabled = True
                    swftsmRights.Enabled = True
                    swfsbRights.Enabled = True

                ElseIf swftvInfo.SelectedNode.ImageIndex = 5 Then
                    swftsmRename.Enabled = True
                    If swftvInfo.SelectedNode.Level >= levelToRights Then
                        swftsmDelete.Enabled = True
                    Else
                        swftsmDelete.Enabled = False
                    End If

                Else
                    swftsmRename.Enabled = False
                    swftsmDelete.Enabled = False
                    swftsmRights.Enabled = False
                    swfsbRights.Enabled = False

                End If
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Renames a pending node (image 3 or 5) and rekeys oRightInfo, whose keys are full paths.
    ''' Example: renaming R\A\New to Proj turns keys R\A\New and R\A\New\Sub into R\A\Proj and
    ''' R\A\Proj\Sub, while the separator check leaves R\A\Newer alone.
    ''' </summary>
    Private Sub swftsmRename_Click(sender As System.Object, e As System.EventArgs) Handles swftsmRename.Click
        Dim onode = swftvInfo.SelectedNode
        If onode IsNot Nothing Then
            If onode.ImageIndex = 3 Or onode.ImageIndex = 5 Then
                Dim stNewName = InputBox(myPDMStandard.mcmyCAD.Traduction2("msg243", "", "", "", "", "", ""), myPDMStandard.mcmyCAD.Traduction2("msg255", "", "", "", "", "", ""), onode.Text)
                Dim stFullPath = onode.FullPath
                If Not stNewName = "" Then
                    stNewName = Regex.Replace(stNewName, "[" + Regex.Escape(New String(System.IO.Path.GetInvalidPathChars()) & "\/") + "]", "_")
                    onode.Text = stNewName
                    For i As Integer = 0 To oRightInfo.Count - 1
                        Dim stKey As String = oRightInfo(i).Item1
                        If stKey = stFullPath OrElse stKey.StartsWith(stFullPath & swftvInfo.PathSeparator) Then
                            oRightInfo(i) = New Tuple(Of String, List(Of users))(onode.FullPath & stKey.Substring(stFullPath.Length), oRightInfo(i).Item2)
                        End If
                    Next
                    ' Under a filter the old path is queued for removal, since the full tree still
                    ' holds the original node under its old name.
                    If Not swftxtSearch.Text = "" Then
                        blModifyFolder = True
                        lsRemoveNode.Add(stFullPath)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Full paths deleted or renamed while a filter was shown; the next filter change removes them
    ''' from the restored full tree and then empties the list.
    ''' </summary>
    Private lsRemoveNode As New List(Of String)
    ''' <summary>
    ''' Removes a pending node (image 3 or 5). Under a filter the shown node is a copy, so its path
    ''' is queued too, making the original disappear when the full tree comes back.
    ''' </summary>
    Private Sub swftsmDelete_Click(sender As System.Object, e As System.EventArgs) Handles swftsmDelete.Click
        Dim onode = swftvInfo.SelectedNode
        If onode IsNot Nothing Then
            If onode.ImageIndex = 3 Or onode.ImageIndex = 5 Then
                If Not swftxtSearch.Text = "" Then
                    Dim stFullPath = onode.FullPath
                    blModifyFolder = True
                    lsRemoveNode.Add(stFullPath)
                End If
                onode.Remove()
            End If
        End If
    End Sub

    Private Sub swftxtSearch_Click(sender As System.Object, e As System.EventArgs) Handles swftxtSearch.Click


    End Sub

    Private _LanguageNotify As String
    Private _MailNotify As String
    Private _MessageNotify As String
    Private _SubjectNotify As String
    Private VdocDefaultModel As String
    ''' <summary>
    ''' Set once the user has been asked, or chose Expand all, so the full-load question in
    ''' swftxtSearch_TextChanged comes up at most once.
    ''' </summary>
    Private AnalyseAll As Boolean
    ''' <summary>
    ''' True while LoadAllFolderTechCenter runs; swfbCancel_Click clears it to stop TraverseNode.
    ''' </summary>
    Private ProcessAnalyseAllFolder As Boolean
    ''' <summary>
    ''' Filters the tree by text. swflSearch.Tag blocks reentry while the tree is rebuilt, and
    ''' swftxtSearch.Tag keeps the text being handled; if the box changes meanwhile, the handler
    ''' runs again at the end. Before the first filter the user may load every folder so the search
    ''' covers the whole store.
    ''' </summary>
    Private Sub swftxtSearch_TextChanged(sender As System.Object, e As System.EventArgs) Handles swftxtSearch.TextChanged
        If CType(swflSearch.Tag, Boolean) = True Then Exit Sub
        If AnalyseAll = False Then
            AnalyseAll = True
            If MessageBox.Show(Me, myPDMStandard.mcmyCAD.Traduction2("msg301", "", "", "", "", "", ""), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                LoadAllFolderTechCenter()
            End If
        End If
        Try
            Me.swftxtSearch.Tag = swftxtSearch.Text
            swflSearch.Tag = True

            ' Clearing the filter: pending nodes from the filtered view are recorded by path and
            ' image, the full tree is put back from AllNodes, queued removals are applied, missing
            ' recorded paths are rebuilt with CreatePath, and the previous selection is found
            ' again by path.
            If swftxtSearch.Text = "" Then
                blModifyFolder = False
                swfCancelSearch.Enabled = False
                Dim alNewNodeToAdd As New List(Of Tuple(Of String, Integer))
                Dim stPathSelectNode As String = ""
                Dim onodeSelect = swftvInfo.SelectedNode
                If Not onodeSelect Is Nothing Then stPathSelectNode = onodeSelect.FullPath
                ' This local list shadows the lstNodes field, so the search list itself stays
                ' unchanged.
                Dim lstNodes = New List(Of Windows.Forms.TreeNode)
                myPDMStandard.mcControl.GetAllNodes(swftvInfo, lstNodes, -1, 3)
                For Each anode In lstNodes
                    alNewNodeToAdd.Add(New Tuple(Of String, Integer)(anode.FullPath, anode.ImageIndex))
                Next
                AddAllNodeCorresponding("*")
                swftxtSearch.Focus()
                swftxtSearch.SelectionLength = 0
                swftxtSearch.SelectionStart = swftxtSearch.Text.Length
                For Each stRemovedPath In lsRemoveNode
                    Dim onodefind = GetNodeByFullPath(swftvInfo, stRemovedPath)
                    If Not onodefind Is Nothing Then
                        onodefind.Remove()
                    End If
                Next
                lsRemoveNode.Clear()
                For Each anode In alNewNodeToAdd
                    Dim onodefind = GetNodeByFullPath(swftvInfo, anode.Item1)
                    If onodefind Is Nothing Then
                        CreatePath(swftvInfo.Nodes, anode.Item1, anode.Item2)
                    End If
                Next

                swftvInfo.ExpandAll()
                If Not stPathSelectNode = "" Then
                    Dim onodefind = GetNodeByFullPath(swftvInfo, stPathSelectNode)
                    If Not onodefind Is Nothing Then
                        swftvInfo.SelectedNode = onodefind
                        onodefind.EnsureVisible()
                    End If
                End If
            Else
                swfCancelSearch.Enabled = True
                ' When the tree was edited under the previous filter, the same merge into the full
                ' tree runs before the new filter is applied, so those edits are kept.
                If blModifyFolder = True Then
                    blModifyFolder = False
                    Dim alNewNodeToAdd As New List(Of Tuple(Of String, Integer))
                    Dim lstNodes = New List(Of Windows.Forms.TreeNode)
                    myPDMStandard.mcControl.GetAllNodes(swftvInfo, lstNodes, -1, 3)
                    For Each anode In lstNodes
                        alNewNodeToAdd.Add(New Tuple(Of String, Integer)(anode.FullPath, anode.ImageIndex))
                    Next
                    AddAllNodeCorresponding("*")
                    For Each stRemovedPath In lsRemoveNode
                        Dim onodefind = GetNodeByFullPath(swftvInfo, stRemovedPath)
                        If Not onodefind Is Nothing Then
                            onodefind.Remove()
                        End If
                    Next
                    lsRemoveNode.Clear()
                    For Each anode In alNewNodeToAdd
                        Dim onodefind = GetNodeByFullPath(swftvInfo, anode.Item1)
                        If onodefind Is Nothing Then
                            CreatePath(swftvInfo.Nodes, anode.Item1, anode.Item2)
                        End If
                    Next

                End If
                ' The text is wrapped in '*' on both sides before CheckEgalityWithJoker compares
                ' it with each node's text.
                AddAllNodeCorresponding("*" & swftxtSearch.Text & "*")
                swftxtSearch.Focus()
                swftxtSearch.SelectionLength = 0
                swftxtSearch.SelectionStart = swftxtSearch.Text.Length
            End If
        Catch ex As Exception

        End Try
        swflSearch.Tag = False
        ' Tag holds the text just processed; a difference means the box changed during this call,
        ' so it repeats for the newest text.
        If swftxtSearch.Tag.ToString <> swftxtSearch.Text Then swftxtSearch_TextChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Walks path one backslash-separated segment at a time from nodeList, reusing a child whose
    ''' Text equals the segment exactly (the last one if several do) and adding a node with image
    ''' otherwise, and returns the deepest node. Example: with R and A present, "R\A\New" reuses
    ''' both and adds New with image. The backslash is the TreeView's default PathSeparator.
    ''' </summary>
    Public Function CreatePath(ByVal nodeList As System.Windows.Forms.TreeNodeCollection, ByVal path As String, ByVal image As Integer) As Windows.Forms.TreeNode
        Dim nodeSearch As System.Windows.Forms.TreeNode = Nothing
        Dim pathPart As String = String.Empty
        Dim firstSegmentLimit As Integer = path.IndexOf("\"c)

        If firstSegmentLimit = -1 Then
            pathPart = path
            path = ""
        Else
            pathPart = path.Substring(0, firstSegmentLimit)
            path = path.Substring(firstSegmentLimit + 1, path.Length - (firstSegmentLimit + 1))
        End If
        nodeSearch = Nothing
        For Each node As System.Windows.Forms.TreeNode In nodeList
            If node.Text = pathPart Then
                nodeSearch = node
            End If
        Next

        If nodeSearch Is Nothing Then
            nodeSearch = New System.Windows.Forms.TreeNode(pathPart, image, image)
            nodeList.Add(nodeSearch)
            CreatePath = nodeSearch
        Else
            CreatePath = nodeSearch
        End If

        If Not path = "" Then
            CreatePath = CreatePath(nodeSearch.Nodes, path, image)
        End If
    End Function

    Public Function GetNodeByFullPath(treeView As System.Windows.Forms.TreeView, fullPath As String) As System.Windows.Forms.TreeNode
        ' Compares the FullPath of nodes at any depth. The first node in search order is returned.
        Return FindNodeByFullPath(treeView.Nodes, fullPath)
    End Function

    ''' <summary>
    ''' Each node is compared before its children are searched; Nothing when no node matches.
    ''' </summary>
    Private Function FindNodeByFullPath(ByVal nodes As System.Windows.Forms.TreeNodeCollection, ByVal fullPath As String) As System.Windows.Forms.TreeNode
        For Each node As System.Windows.Forms.TreeNode In nodes
            If node.FullPath = fullPath Then Return node
            Dim found As System.Windows.Forms.TreeNode = FindNodeByFullPath(node.Nodes, fullPath)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' With "*" the original nodes in AllNodes return as the roots, carrying every edit made to
    ''' them. Any other pattern clears the tree and, for each matching node in lstNodes, rebuilds a
    ''' chain of copied ancestors, then selects the deepest last node of the first root. No result
    ''' is assigned, so it returns False.
    ''' </summary>
    Private Function AddAllNodeCorresponding(ByVal stSearch As String) As Boolean
        If stSearch = "*" Then
            ' Clear detaches the original nodes; they survive because AllNodes and lstNodes still
            ' reference them.
            swftvInfo.Nodes.Clear()
            For Each anode In AllNodes
                swftvInfo.Nodes.Add(anode)
            Next
        Else
            swftvInfo.Nodes.Clear()
            Dim lstFilterNodes = lstNodes.FindAll(Function(m1 As Windows.Forms.TreeNode)
                                                      Return myPDMStandard.mcStrings.CheckEgalityWithJoker(m1.Text, stSearch, False)
                                                  End Function)
            For Each onode In lstFilterNodes
                AddNodesWithParent(onode, Nothing)
            Next
            If swftvInfo.Nodes.Count > 0 Then
                ' Selecting a leaf fires swftvInfo_AfterSelect, which may load that folder's
                ' children from the store.
                SelectLastNode(swftvInfo.Nodes(0))
            End If
        End If
        swftvInfo.ExpandAll()

    End Function

    ''' <summary>
    ''' Follows LastNode downwards until a node without children, and selects that node.
    ''' </summary>
    Private Sub SelectLastNode(ByVal onodec As Windows.Forms.TreeNode)
        Try
            If Not onodec Is Nothing Then
                If onodec.LastNode Is Nothing Then
                    swftvInfo.SelectedNode = onodec
                Else
                    SelectLastNode(onodec.LastNode)
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Adds a copy of onode with copies of its ancestors. nodeCreated is ByRef and hands back the
    ''' copy just placed, which the calling level then uses as parent. Each level reuses a child
    ''' with the same Tag, so matches sharing ancestors share one chain. Example: matches R\A\x and
    ''' R\A\y give one R, one A, and both x and y under A.
    ''' </summary>
    Private Function AddNodesWithParent(ByVal onode As Windows.Forms.TreeNode, ByRef nodeCreated As Windows.Forms.TreeNode)
        If onode.Parent Is Nothing Or nodeCreated Is onode.Parent Then
            If nodeCreated Is Nothing Then
                Dim isExist = IsNodesExist(swftvInfo.Nodes, onode.Tag)
                If isExist Is Nothing Then
                    nodeCreated = swftvInfo.Nodes.Add(onode.Text, onode.Text, onode.ImageIndex, onode.SelectedImageIndex)
                    nodeCreated.Tag = onode.Tag
                Else
                    nodeCreated = isExist
                End If

            Else
                Dim isExist = IsNodesExist(nodeCreated.Nodes, onode.Tag)
                If isExist Is Nothing Then
                    nodeCreated = nodeCreated.Nodes.Add(onode.Text, onode.Text, onode.ImageIndex, onode.SelectedImageIndex)
                    nodeCreated.Tag = onode.Tag
                Else
                    nodeCreated = isExist
                End If
            End If
        Else
            ' The parent chain is built first so that nodeCreated is the parent's copy when this
            ' node is added.
            AddNodesWithParent(onode.Parent, nodeCreated)
            Dim isExist = IsNodesExist(nodeCreated.Nodes, onode.Tag)
            If isExist Is Nothing Then
                nodeCreated = nodeCreated.Nodes.Add(onode.Text, onode.Text, onode.ImageIndex, onode.SelectedImageIndex)
                nodeCreated.Tag = onode.Tag
            Else
                nodeCreated = isExist
            End If
        End If
    End Function

    ''' <summary>
    ''' Searches only the direct children of onodes and returns the first whose Tag equals stTag.
    ''' </summary>
    Private Function IsNodesExist(ByVal onodes As System.Windows.Forms.TreeNodeCollection, ByVal stTag As String) As System.Windows.Forms.TreeNode
        For Each onode As System.Windows.Forms.TreeNode In onodes
            If stTag = onode.Tag Then
                Return onode
            End If
        Next
        Return Nothing
    End Function

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs)
        swftvInfo.Nodes.Clear()
        For Each anode In AllNodes
            swftvInfo.Nodes.Add(anode)
        Next
    End Sub

    ''' <summary>
    ''' Loads children lazily: a selected node with none asks the store to add its subfolders. The
    ''' node lists are refreshed only when no filter is shown, because only then does the tree hold
    ''' the originals rather than filtered copies. The rights button is enabled only for image-3
    ''' nodes.
    ''' </summary>
    Private Sub swftvInfo_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles swftvInfo.AfterSelect
        Dim onodeSelect = swftvInfo.SelectedNode
        If Not onodeSelect Is Nothing Then
            If onodeSelect.Nodes.Count = 0 Then
                ovdocClass.AddFolderTotree(onodeSelect, levelToRights)
                onodeSelect.ExpandAll()
                If onodeSelect.Nodes.Count > 0 Then
                    If swftxtSearch.Text = "" Then
                        AllNodes.Clear()
                        lstNodes.Clear()
                        myPDMStandard.mcControl.GetAllNodes(swftvInfo, AllNodes, 0, -1)
                        myPDMStandard.mcControl.GetAllNodes(swftvInfo, lstNodes, -1, -1)
                    End If
                End If
            End If
            swfsbCreateNewFolder.Enabled = True
            swfsbCreateNewModel.Enabled = True
            If swftvInfo.SelectedNode.ImageIndex = 3 Then
                swfsbRights.Enabled = True
            Else
                swfsbRights.Enabled = False
            End If
        Else
            swfsbCreateNewFolder.Enabled = False
            swfsbCreateNewModel.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Opens the rights dialog in deferred mode for the selected node; both create handlers also
    ''' call it directly with Nothing arguments.
    ''' </summary>
    Friend Sub swfsbRights_Click(sender As System.Object, e As System.EventArgs) Handles swfsbRights.Click, swftsmRights.Click
        Dim onode = swftvInfo.SelectedNode
        If Not onode Is Nothing Then
            ShowCheckNotify(onode, True, True, AllNotifyUsers)
        End If
    End Sub

    Private Sub swfCancelSearch_Click(sender As System.Object, e As System.EventArgs) Handles swfCancelSearch.Click
        ' Clearing the text fires swftxtSearch_TextChanged, which restores the full tree.
        swftxtSearch.Text = ""
    End Sub

    ''' <summary>
    ''' Adds a pending image-3 folder and, for each modelFolder template, builds the path obtained
    ''' by replacing "$model" with the new folder's FullPath, using image 4. Example: template
    ''' "$model\Plans" for new R\A\P creates R\A\P\Plans. CreatePath starts at the tree's roots, so
    ''' each template must resolve to a full path.
    ''' </summary>
    Private Sub swfsbCreateNewModel_Click(sender As System.Object, e As System.EventArgs) Handles swfsbCreateNewModel.Click, swftsmNewModel.Click
        Dim onode = swftvInfo.SelectedNode
        If Not onode Is Nothing Then
            Dim stNewName = InputBox(myPDMStandard.mcmyCAD.Traduction2("msg243", "", "", "", "", "", ""), myPDMStandard.mcmyCAD.Traduction2("msg250", "", "", "", "", "", ""))
            If Not stNewName = "" Then
                stNewName = Regex.Replace(stNewName, "[" + Regex.Escape(New String(System.IO.Path.GetInvalidPathChars()) & "\/") + "]", "_")
                For Each oObject As System.Windows.Forms.TreeNode In onode.Nodes
                    If oObject.Text.ToLower = stNewName.ToLower Then
                        MessageBox.Show("Le dossier " & stNewName & " existe déja !", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                Next
                Dim newtn As System.Windows.Forms.TreeNode
                newtn = onode.Nodes.Add(stNewName, stNewName, 3, 3)

                If Not modelFolder Is Nothing Then
                    For Each astmodel In modelFolder
                        CreatePath(swftvInfo.Nodes, astmodel.Replace("$model", newtn.FullPath), 4)
                    Next
                End If
                onode.ExpandAll()
                swftvInfo.SelectedNode = newtn
                ' The rights dialog opens right away when the parent is an image-2 folder and
                ' rights are shown.
                If onode.ImageIndex = 2 And swfsbRights.Visible = True Then
                    swfsbRights_Click(Nothing, Nothing)
                End If
                If Not swftxtSearch.Text = "" Then
                    blModifyFolder = True
                End If
            End If
        End If
    End Sub

    Private Sub swfsbExpandAll_Click(sender As System.Object, e As System.EventArgs) Handles swfsbExpandAll.Click
        ' Setting AnalyseAll first keeps the search box from asking again to load everything.
        AnalyseAll = True
        LoadAllFolderTechCenter()
        swftvInfo.ExpandAll()
    End Sub

    ''' <summary>
    ''' Loads every folder below the roots while showing a marquee and locking the tree and OK.
    ''' Whether the load finished or was cancelled, it ends by rebuilding AllNodes and lstNodes when
    ''' no filter is shown, and unlocking.
    ''' </summary>
    Private Function LoadAllFolderTechCenter() As Boolean
        Me.swfpProgress.Visible = True
        swfpProgress.Style = ProgressBarStyle.Marquee
        swfpProgress.Value = 1
        swftvInfo.Enabled = False
        swfbApply.Enabled = False
        ' TraverseNode checks this after each child, and swfbCancel_Click clears it to stop early.
        ProcessAnalyseAllFolder = True
        For Each itt In swftvInfo.Nodes
            TraverseNode(itt)
            If ProcessAnalyseAllFolder = False Then
                Exit For
            End If
        Next
        ProcessAnalyseAllFolder = False
        ' swftxtSearch.Tag holds the filter last applied; swftxtSearch_TextChanged calls this
        ' before updating it, so on the first filter the Tag is still empty and the lists are
        ' rebuilt from the unfiltered tree.
        If String.IsNullOrEmpty(CStr(swftxtSearch.Tag)) Then
            AllNodes.Clear()
            lstNodes.Clear()
            myPDMStandard.mcControl.GetAllNodes(swftvInfo, AllNodes, 0, -1)
            myPDMStandard.mcControl.GetAllNodes(swftvInfo, lstNodes, -1, -1)
        End If
        Me.swfpProgress.Visible = False
        ' Re-enabled here because a cancel click disables it.
        swfbCancel.Enabled = True
        swftvInfo.Enabled = True
        swfbApply.Enabled = True
        lInfo.Text = ""
        Return True
    End Function

    ''' <summary>
    ''' Visits onode and its subtree depth first. A node without children asks AddFolderTotree to
    ''' load them, and those new children are visited in turn, so everything below gets loaded.
    ''' Returns False as soon as the cancel flag is found cleared.
    ''' </summary>
    Private Function TraverseNode(ByVal onode As Windows.Forms.TreeNode) As Boolean
        ' DoEvents keeps the window painting and lets swfbCancel_Click run between nodes.
        Application.DoEvents()
        lInfo.Text = "Add subFolder to " & onode.FullPath
        If onode.Nodes.Count = 0 Then
            swfpProgress.Refresh()
            ovdocClass.AddFolderTotree(onode, levelToRights)
            ' The tree is repainted after a level-1 node has loaded its children.
            If onode.Level = 1 Then
                swftvInfo.Refresh()
            End If
            For Each itt In onode.Nodes
                TraverseNode(itt)
                If ProcessAnalyseAllFolder = False Then
                    Return False
                End If
            Next

        Else
            For Each itt In onode.Nodes
                TraverseNode(itt)
                If ProcessAnalyseAllFolder = False Then
                    Return False
                End If
            Next
        End If
        Return True
    End Function

    ''' <summary>
    ''' Starts whatever swfbExplorer.Tag holds, which loadData sets to GetURLExplorer from version 9
    ''' on; below that the button is hidden.
    ''' </summary>
    Private Sub swfbExplorer_Click(sender As System.Object, e As System.EventArgs) Handles swfbExplorer.Click
        Dim p As New Process()
        p.StartInfo.FileName = swfbExplorer.Tag
        p.Start()
    End Sub
End Class
