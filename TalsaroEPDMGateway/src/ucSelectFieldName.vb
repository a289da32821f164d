' Edits a name template held as a pipe-delimited string by showing it as a row of buttons in
' UcConcatValue, one for each fixed-text piece or variable token. Setting TextValue clears that
' row and rebuilds it through AddControls, which marks each |...| token with "¤" and picks a
' button type from the token's content. Reading TextValue asks UcConcatValue for the string. New
' pieces come from the swffProperties dialog through AddField and the Add* helpers, and clicking
' an existing variable button reopens that dialog to rewrite that button's text and tag. loadData
' must run first, because it supplies the vault, the myPDMStandard object used for translations
' and logging, and the table of system variables.
Imports System.Text.RegularExpressions
Public Class ucSelectFieldName

    ''' <summary>
    ''' Raised with Nothing as both sender and arguments after AddControls finishes and after the
    ''' AddField dialog closes, whether the dialog was accepted or cancelled.
    ''' </summary>
    Public Event ucConcatFileName_textChanged(sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' The vault, settings and counter flag stored by loadData are handed on to every
    ''' swffProperties dialog this control opens.
    ''' </summary>
    Dim edmVault As Global.EPDM.Interop.epdm.IEdmVault11
    Dim ActiverCounter As Boolean
    ''' <summary>
    ''' Used for translated labels and in every Catch block, so loadData must have set it before any
    ''' other member runs.
    ''' </summary>
    Dim myPDMStandard As ePDMGatewayStandard2014.Standard

    ''' <summary>
    ''' Copied into the dialog's blAddNewFileExtension each time a swffProperties dialog is created.
    ''' </summary>
    Public Property ShowAddNewFileExtension As Boolean

    ''' <summary>
    ''' The getter reads the string back from UcConcatValue. The setter goes through SetValue, so
    ''' assigning a value replaces the buttons rather than adding to them.
    ''' </summary>
    Public Property TextValue As String
        Get
            Return UcConcatValue.GetValue()
        End Get

        Set(value As String)
            SetValue(value)
        End Set
    End Property

    ''' <summary>
    ''' Deletes every existing button before parsing, unlike the paste handler, which adds to the
    ''' current ones. Nothing happens while UcConcatValue has not yet been created.
    ''' </summary>
    Public Function SetValue(stValue As String) As Boolean
        Try
            If UcConcatValue IsNot Nothing Then
                UcConcatValue.DeleteAllControls()
                AddControls(stValue)

            End If

        Catch ex As Exception
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Function

    ''' <summary>
    ''' Parses a template string and appends one button per non-empty segment. Fixed text becomes a
    ''' Text button. Each |...| token becomes a variable button whose tag is the token wrapped in
    ''' pipes again, so GetValue can rebuild the string.
    ''' </summary>
    Private Function AddControls(stValue As String) As Boolean
        Try
            ' An empty string adds nothing and does not raise the change event.
            If stValue = "" Then
                Return True
            End If

            ' Each token is rewritten with a "¤" marker before the split, so tokens can be told
            ' apart from text afterwards. For example, "AB|D#Path|CD" becomes "AB|¤D#Path|CD" and
            ' splits into "AB", "¤D#Path" and "CD".
            Dim stSplit As String() = Regex.Replace(stValue, "[|]{1}([^|]*)[|]{1}", New MatchEvaluator(AddressOf replaceField)).Split("|")
            For Each stS In stSplit
                ' Empty segments appear when a token starts or ends the string or two tokens
                ' touch. For example, "|a||b|" splits into "", "¤a", "", "¤b" and "", and the
                ' empty ones are skipped.
                If stS <> "" Then
                    If stS.StartsWith("¤") Then

                        ' The marker is removed so that the stored tag holds only the token text.
                        stS = Replace(stS, "¤", "")

                        ' These are Contains tests checked in order, so the first marker found
                        ' wins. A segment that is not Counter#, D#, I# or a parent-file F# variable
                        ' becomes a VarFile button.
                        If stS.Contains("Counter#") Then
                            ' A counter button gets a translated label and always the fixed tag
                            ' "|Counter#|", whatever else the segment held.
                            UcConcatValue.AddButton(UCConcatButton.TypeButton.Counter, myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg062", "", "", "", "", "", ""), "|Counter#|", 0)
                        ElseIf stS.Contains("D#") Then
                            ' A token may carry an "SBR#" marker and a prefix ending in ":". Only
                            ' the last ":" part names the variable, while the whole segment is
                            ' kept in the tag. For example, "SBR#Ref:D#Project" shows "Project"
                            ' and is tagged "|SBR#Ref:D#Project|".
                            Dim VarArray() As String = stS.Replace("SBR#", "").Split(":")
                            UcConcatValue.AddButton(UCConcatButton.TypeButton.VarFolder, VarArray(VarArray.Length - 1).Replace("D#", ""), "|" & stS & "|", 0)

                        ElseIf stS.Contains("I#") Then '  sys variable

                            Dim VarArray() As String = stS.Replace("SBR#", "").Split(":")
                            ' This is a reverse lookup by token, ignoring case, that returns the
                            ' translated display name. First throws when no entry matches; the
                            ' Catch below then logs the error, so later segments are not added and
                            ' the event is not raised.
                            Dim result = dcSysValues.Where(Function(m) m.Value.ToLower() = VarArray(VarArray.Length - 1).ToLower).First()

                            Dim stName As String = result.Key
                            UcConcatValue.AddButton(UCConcatButton.TypeButton.Sys, stName, "|" & stS & "|", 0)


                        ElseIf stS.Replace("SBR#", "").Split(":").Last().StartsWith("F#") Then
                            ' Only the last ":" part is tested for F#, and Substring(2) drops
                            ' those two characters from the shown name.
                            Dim VarArray() As String = stS.Replace("SBR#", "").Split(":")
                            UcConcatValue.AddButton(UCConcatButton.TypeButton.VarFather, VarArray(VarArray.Length - 1).Substring(2), "|" & stS & "|", 0)
                        Else
                            Dim VarArray() As String = stS.Replace("SBR#", "").Split(":")
                            ' Any other token is shown as a file variable under its last ":" part.
                            UcConcatValue.AddButton(UCConcatButton.TypeButton.VarFile, VarArray(VarArray.Length - 1), "|" & stS & "|", 0)
                        End If

                    Else
                        ' Plain text uses the same string as its label and its tag.
                        UcConcatValue.AddButton(UCConcatButton.TypeButton.Text, stS, stS, 0)
                    End If
                End If

            Next
            RaiseEvent ucConcatFileName_textChanged(Nothing, Nothing)
        Catch ex As Exception
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Function
    ''' <summary>
    ''' Called once per regex match. Because the pattern allows no pipes inside a token, removing
    ''' pipes only drops the outer two. For example, "|Rev|" becomes "|¤Rev|".
    ''' </summary>
    Function replaceField(stpatern As Match) As String
        Dim stResult As String = stpatern.Value
        stResult = stResult.Replace("|", "")
        Return "|¤" & stResult & "|"
    End Function
    ''' <summary>
    ''' Maps translated display names, which the user sees in the dialog and on buttons, to the I#
    ''' tokens stored in the template. AddSysVar and the edit handler look up by key, and
    ''' AddControls looks up by value.
    ''' </summary>
    Dim dcSysValues As New Dictionary(Of String, String)

    ''' <summary>
    ''' Stores the context shared by the dialogs and fills dcSysValues. Call it before setting
    ''' TextValue, so that system-variable tokens can be resolved.
    ''' </summary>
    Public Sub loadData(_edmVault As Global.EPDM.Interop.epdm.IEdmVault11, _myPDMStandard As ePDMGatewayStandard2014.Standard, Optional blActiverCounter As Boolean = False)
        edmVault = _edmVault
        myPDMStandard = _myPDMStandard
        ActiverCounter = blActiverCounter
        UcConcatValue.loadData(_edmVault, myPDMStandard, Me)

        Try

            ' Dictionary.Add throws on a key already present. Two identical translations, or a
            ' second call to loadData, stop the filling at that entry, and the error is logged.
            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg030", "", "", "", "", "", ""), "I#Date")
            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg031", "", "", "", "", "", ""), "I#secondes")
            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg032", "", "", "", "", "", ""), "I#minutes")
            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg033", "", "", "", "", "", ""), "I#hours")
            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg034", "", "", "", "", "", ""), "I#dayletters")
            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg035", "", "", "", "", "", ""), "I#daydigits")
            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg036", "", "", "", "", "", ""), "I#monthletters")
            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg037", "", "", "", "", "", ""), "I#monthdigits")
            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg038", "", "", "", "", "", ""), "I#year")
            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg039", "", "", "", "", "", ""), "I#timestamp")
            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg040", "", "", "", "", "", ""), "I#workflowname")
            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg041", "", "", "", "", "", ""), "I#vaultrootpath")
            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg042", "", "", "", "", "", ""), "I#fileextension")
            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg043", "", "", "", "", "", ""), "I#name")
            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg044", "", "", "", "", "", ""), "I#relativedirectory")
            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg045", "", "", "", "", "", ""), "I#State")
            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg046", "", "", "", "", "", ""), "I#Version")
            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg047", "", "", "", "", "", ""), "I#filename")
            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg048", "", "", "", "", "", ""), "I#absolutedirectory")
            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg049", "", "", "", "", "", ""), "I#ConnectedUser")

            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg056", "", "", "", "", "", ""), "I#NewFileExtension")
            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg056-1", "", "", "", "", "", ""), "I#LayerName")
            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg057", "", "", "", "", "", ""), "I#pdmweid")
            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg061", "", "", "", "", "", ""), "I#Configuration")
            dcSysValues.Add(myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg057-1", "", "", "", "", "", ""), "I#IDdirectory")

        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("Error in ucConcatFileName_Load", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub swfbAddField_Click(sender As Object, e As EventArgs) Handles swfbAddField.Click
        AddField()
    End Sub

    ''' <summary>
    ''' Opens the properties dialog and, on OK, adds one button for the choice whose radio is
    ''' checked. Select Case True takes the first checked radio. An empty selection adds nothing,
    ''' but a counter needs no text.
    ''' </summary>
    Sub AddField()
        Try
            Dim ss As New swffProperties(edmVault, myPDMStandard)
            ss.blAddNewFileExtension = ShowAddNewFileExtension
            ss.Loaddata(ActiverCounter)
            myPDMStandard.mcmyCAD.TraductionsForm(ss, ss, Nothing)
            ss.swftbFixe.Focus()
            If ss.ShowDialog(Me) = DialogResult.OK Then
                Select Case True
                    Case ss.swfrbFixe.Checked
                        If ss.swftbFixe.Text <> "" Then
                            UcConcatValue.AddButton(UCConcatButton.TypeButton.Text, ss.swftbFixe.Text, ss.swftbFixe.Text, 0)
                        End If
                    Case ss.swfrbePDMVar.Checked
                        If ss.swfcbePDMVar.Text <> "" Then
                            AddePDMVar(ss.swfcbePDMVar.Text, ss.swfcbePDMVar.Tag)
                        End If
                    Case ss.swfrbFather.Checked
                        If ss.swfcbFather.Text <> "" Then
                            AddFatherePDMVar(ss.swfcbFather.Text, ss.swfcbFather.Tag)
                        End If
                    Case ss.swfrbePDMVarFolder.Checked
                        If ss.swfcbePDMVarFolder.Text <> "" Then
                            AddePDMVarFolder(ss.swfcbePDMVarFolder.Text, ss.swfcbePDMVarFolder.Tag)
                        End If
                    Case ss.swfrbSysVar.Checked
                        If ss.swfcbSysVar.Text <> "" Then
                            AddSysVar(ss.swfcbSysVar.Text, ss.swfcbSysVar.Tag)
                        End If
                    Case ss.swfrbCounter.Checked
                        AddCounter()
                End Select
            End If
            ' The dialog is disposed, and the event is raised, on cancel as well as on OK.
            ss.Dispose()
            RaiseEvent ucConcatFileName_textChanged(Nothing, Nothing)
        Catch ex As Exception
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

    End Sub
    ''' <summary>
    ''' sTag, when set, is the prefix kept from an edited tag, ending in ":". For example, a prefix
    ''' of "|SBR#Ref:" and "Mass" give "|SBR#Ref:Mass|"; without a prefix the result is "|Mass|".
    ''' </summary>
    Private Sub AddePDMVar(sVar As String, sTag As String)
        Try
            Dim stTag As String = ""
            If sTag Is Nothing Or sTag = "" Then
                stTag = "|" & sVar & "|"
            Else
                stTag = sTag & sVar & "|"
            End If
            UcConcatValue.AddButton(UCConcatButton.TypeButton.VarFile, sVar, stTag, 0)
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("Error in AddePDMVar", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the tag in the same way as AddePDMVar, with "F#" put before the name.
    ''' </summary>
    Private Sub AddFatherePDMVar(sVar As String, sTag As String)
        Try
            Dim stTag As String = ""
            If sTag Is Nothing Or sTag = "" Then
                stTag = "|F#" & sVar & "|"
            Else
                stTag = sTag & "F#" & sVar & "|"
            End If
            UcConcatValue.AddButton(UCConcatButton.TypeButton.VarFather, sVar, stTag, 0)
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("Error in AddePDMVar", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the tag in the same way as AddePDMVar, with "D#" put before the name.
    ''' </summary>
    Private Sub AddePDMVarFolder(sVar As String, sTag As String)
        Try
            Dim stTag As String = ""
            If sTag Is Nothing Or sTag = "" Then
                stTag = "|D#" & sVar & "|"
            Else
                stTag = sTag & "D#" & sVar & "|"
            End If
            UcConcatValue.AddButton(UCConcatButton.TypeButton.VarFolder, sVar, stTag, 0)
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("Error in AddePDMVar", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub
    ''' <summary>
    ''' The display name chosen in the dialog is turned into its I# token through dcSysValues. A
    ''' name that is not a key throws KeyNotFoundException, which is logged, and no button is added.
    ''' </summary>
    Private Sub AddSysVar(stSysVar As String, sTag As String)
        Try
            Dim stTag As String = ""
            If sTag Is Nothing Or sTag = "" Then
                stTag = "|" & dcSysValues(stSysVar) & "|"
            Else
                stTag = sTag & dcSysValues(stSysVar) & "|"
            End If
            UcConcatValue.AddButton(UCConcatButton.TypeButton.Sys, stSysVar, stTag, 0)
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("Error in AddePDMVar", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub
    Private Sub AddCounter()
        Try
            UcConcatValue.AddButton(UCConcatButton.TypeButton.Counter, myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg062", "", "", "", "", "", ""), "|Counter#|", 0)
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("Error in AddePDMVar", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Reopens the dialog preset to the clicked button's kind and value. On OK, the same button is
    ''' updated in place rather than a new one being added.
    ''' </summary>
    Private Sub UcConcatValue_ButtonC_Click(ByRef sender As Object, e As System.EventArgs) Handles UcConcatValue.ButtonC_Click
        Try
            Dim ss As New swffProperties(edmVault, myPDMStandard)
            ss.blAddNewFileExtension = ShowAddNewFileExtension
            myPDMStandard.mcmyCAD.TraductionsForm(ss, ss, Nothing)
            ss.Button_OK.Text = myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg059", "", "", "", "", "", "")
            ss.Loaddata(ActiverCounter)

            'Code processing depance on the imageindex
            '0 = ePDM folderpath
            '1 = ePDM variable
            Dim btClicked As Button = sender
            ' The fixed-text choice is disabled, so a variable button cannot be turned into plain
            ' text here. The other radios are cleared so that only the case below sets one.
            ss.swfrbFixe.Enabled = False
            ss.swfrbFixe.Checked = False
            ss.swfrbePDMVar.Checked = False
            ss.swfrbePDMVarFolder.Checked = False
            ss.swfrbSysVar.Checked = False
            Select Case btClicked.ImageIndex
                'Var folderpath
                Case 0
                    ss.swfrbePDMVarFolder.Checked = True
                    ss.swfcbePDMVarFolder.Text = btClicked.Text.TrimStart()
                    ' The part of the tag up to and including the last ":" is kept in the combo's Tag and
                    ' reused as the prefix when the tag is rebuilt. Without a ":", the Tag is left
                    ' unset and the tag is built from the bare name.
                    If btClicked.Tag.ToString.Contains(":") Then
                        ' For example, a tag of "|SBR#Ref:D#Project|" keeps "|SBR#Ref:" as the
                        ' prefix, which is later joined to "D#", the new name and "|".
                        ss.swfcbePDMVarFolder.Tag = btClicked.Tag.ToString.Substring(0, btClicked.Tag.ToString.LastIndexOf(":") + 1)
                    End If
                    ss.swfcbePDMVarFolder.Focus()
                    'Var file
                Case 1
                    ss.swfrbePDMVar.Checked = True
                    ss.swfcbePDMVar.Text = btClicked.Text.TrimStart()
                    If btClicked.Tag.ToString.Contains(":") Then
                        ss.swfcbePDMVar.Tag = btClicked.Tag.ToString.Substring(0, btClicked.Tag.ToString.LastIndexOf(":") + 1)
                    End If
                    ss.swfcbePDMVar.Focus()
                    'Sys var
                Case 2
                    ss.swfrbSysVar.Checked = True
                    ss.swfcbSysVar.Text = btClicked.Text.TrimStart()
                    If btClicked.Tag.ToString.Contains(":") Then
                        ss.swfcbSysVar.Tag = btClicked.Tag.ToString.Substring(0, btClicked.Tag.ToString.LastIndexOf(":") + 1)
                    End If
                    ss.swfcbSysVar.Focus()
                    'Counter
                Case 3
                    ss.swfrbCounter.Checked = True
                    'Father file
                Case 4
                    ss.swfrbFather.Checked = True
                    ss.swfcbFather.Text = btClicked.Text.TrimStart()
                    If btClicked.Tag.ToString.Contains(":") Then
                        ss.swfcbFather.Tag = btClicked.Tag.ToString.Substring(0, btClicked.Tag.ToString.LastIndexOf(":") + 1)
                    End If
                    ss.swfcbFather.Focus()
            End Select


            ' On OK, the button's tooltip, text and tag are rewritten from the dialog; on cancel
            ' the button is left unchanged.
            If ss.ShowDialog() = DialogResult.OK Then
                Select Case True
                    Case ss.swfrbePDMVar.Checked
                        Dim stTag As String = ""
                        ' This rebuilds the tag from the kept prefix in the same way as
                        ' AddePDMVar, so the "SBR#" or ":" part of the original token survives the
                        ' edit.
                        If ss.swfcbePDMVar.Tag Is Nothing Or ss.swfcbePDMVar.Tag = "" Then
                            stTag = "|" & ss.swfcbePDMVar.Text & "|"
                        Else
                            stTag = ss.swfcbePDMVar.Tag & ss.swfcbePDMVar.Text & "|"
                        End If
                        UcConcatValue.swfttInfo.SetToolTip(btClicked, ss.swfcbePDMVar.Text)
                        btClicked.Text = ss.swfcbePDMVar.Text
                        btClicked.Tag = stTag

                    Case ss.swfrbePDMVarFolder.Checked
                        Dim stTag As String = ""
                        If ss.swfcbePDMVarFolder.Tag Is Nothing Or ss.swfcbePDMVarFolder.Tag = "" Then
                            stTag = "|D#" & ss.swfcbePDMVarFolder.Text & "|"
                        Else
                            stTag = ss.swfcbePDMVarFolder.Tag & "D#" & ss.swfcbePDMVarFolder.Text & "|"
                        End If
                        UcConcatValue.swfttInfo.SetToolTip(btClicked, ss.swfcbePDMVarFolder.Text)
                        btClicked.Text = ss.swfcbePDMVarFolder.Text
                        btClicked.Tag = stTag

                    Case ss.swfrbFather.Checked
                        Dim stTag As String = ""
                        If ss.swfcbFather.Tag Is Nothing Or ss.swfcbFather.Tag = "" Then
                            stTag = "|F#" & ss.swfcbFather.Text & "|"
                        Else
                            stTag = ss.swfcbFather.Tag & "F#" & ss.swfcbFather.Text & "|"
                        End If
                        UcConcatValue.swfttInfo.SetToolTip(btClicked, ss.swfcbFather.Text)
                        btClicked.Text = ss.swfcbFather.Text
                        btClicked.Tag = stTag

                    Case ss.swfrbSysVar.Checked
                        Dim sTag As String = ""
                        If ss.swfcbSysVar.Tag Is Nothing Or ss.swfcbSysVar.Tag = "" Then
                            ' The lookup throws if the chosen display name is not a key in
                            ' dcSysValues; the error is logged and the button keeps its old
                            ' values.
                            sTag = "|" & dcSysValues(ss.swfcbSysVar.Text) & "|"
                        Else
                            sTag = ss.swfcbSysVar.Tag & dcSysValues(ss.swfcbSysVar.Text) & "|"
                        End If
                        UcConcatValue.swfttInfo.SetToolTip(btClicked, ss.swfcbSysVar.Text)
                        btClicked.Text = ss.swfcbSysVar.Text
                        btClicked.Tag = sTag

                    Case ss.swfrbCounter.Checked
                        Dim stTag As String = ""
                        stTag = "|Counter#|"
                        ' The label is translated again, but the tag is always the fixed counter
                        ' token.
                        btClicked.Text = myPDMStandard.mcmyCAD.Traduction2("ConcatNameFile.msg062", "", "", "", "", "", "")
                        btClicked.Tag = stTag
                End Select
            End If
            ss.Dispose()


        Catch ex As Exception
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)

        End Try

    End Sub

    ''' <summary>
    ''' Parses the clipboard text as a template and appends the resulting buttons after the existing
    ''' ones, without clearing them first.
    ''' </summary>
    Private Sub UcConcatValue_PasteFormat() Handles UcConcatValue.PasteFormat
        Dim InitialText As String = Clipboard.GetText
        If Not InitialText Is Nothing Then
            AddControls(InitialText)
        End If
    End Sub

    Private Sub ucConcatFileName_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub UcConcatValue_Load(sender As Object, e As EventArgs) Handles UcConcatValue.Load

    End Sub
End Class
