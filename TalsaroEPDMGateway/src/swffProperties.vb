''' <summary>
''' Modal dialog for choosing one source for a value: fixed text, a counter, a vault variable, a
''' vault folder variable, a system variable or a parent variable. Callers should use the
''' two-argument constructor, set blAddNewFileExtension, call Loaddata to fill the combo boxes, then
''' show the form. On Shown, every input is disabled and then only the group of the checked radio
''' button is enabled; the CheckedChanged handlers keep that rule as the choice changes. Each
''' options button opens swffVarOptions through LoadVarOptions, which reads and rewrites an
''' extraction rule stored as text in the matching combo box's Tag. The caller reads the result from
''' DialogResult and the controls.
''' </summary>
Public Class swffProperties

#Region "Variables"
    ''' <summary>
    ''' Vault session used only by Loaddata to list variable names; if it is Nothing or not logged
    ''' in, the variable lists stay empty.
    ''' </summary>
    Private edmVault As Global.EPDM.Interop.epdm.EdmVault5
    ''' <summary>
    ''' Supplies the translation service (mcmyCAD) used for the system-variable labels and for
    ''' translating the options dialog, so Loaddata and LoadVarOptions both need it set.
    ''' </summary>
    Private myPDMstandard As ePDMGatewayStandard2014.Standard
#End Region

    ''' <summary>
    ''' Read only by Loaddata, so it must be set before that call; when True, two more
    ''' system-variable entries are inserted after the first six.
    ''' </summary>
    Public Property blAddNewFileExtension As Boolean

    Private Sub Button_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Leaves edmVault and myPDMstandard as Nothing, so Loaddata and LoadVarOptions cannot be used
    ''' on a form built this way.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    Public Sub New(ByVal _edmVault As Global.EPDM.Interop.epdm.EdmVault5, ByVal _myPDMstandard As ePDMGatewayStandard2014.Standard)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        Me.edmVault = _edmVault
        Me.myPDMstandard = _myPDMstandard

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    ''' <summary>
    ''' Fills the three variable combo boxes from the vault and the system-variable list from
    ''' translated labels, then sets whether the counter option can be picked.
    ''' </summary>
    Public Sub Loaddata(ByVal blActiverCounter As Boolean)

        If Not edmVault Is Nothing AndAlso edmVault.IsLoggedIn = True Then

            Dim edmvarMgr5 As Global.EPDM.Interop.epdm.IEdmVariableMgr5
            ' The vault object also exposes the variable-manager interface; this assignment
            ' obtains it so variables can be enumerated.
            edmvarMgr5 = edmVault

            Dim edmPos5 As Global.EPDM.Interop.epdm.IEdmPos5 = Nothing
            Dim edmValriable5 As Global.EPDM.Interop.epdm.IEdmVariable5
            Dim alVariable As New List(Of String)

            ' Walks the vault's variable list by position: GetNextVariable returns the current
            ' variable and advances edmPos5, and IsNull turns True after the last one. With no
            ' variables, no names are collected.
            edmPos5 = edmvarMgr5.GetFirstVariablePosition
            While edmPos5.IsNull = False
                edmValriable5 = edmvarMgr5.GetNextVariable(edmPos5)
                alVariable.Add(edmValriable5.Name)
            End While
            ' The same names go to the variable, folder-variable and parent-variable lists. Items
            ' are appended, so calling Loaddata twice lists each name twice.
            swfcbePDMVar.Items.AddRange(alVariable.ToArray)
            swfcbePDMVarFolder.Items.AddRange(alVariable.ToArray)
            swfcbFather.Items.AddRange(alVariable.ToArray)
        Else
            ' The counter's final Enabled state is still set from blActiverCounter at the end of
            ' this method.
            swfrbCounter.Enabled = False
        End If


        'swfcbSysVar

        swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg041", "", "", "", "", "", ""))
        ' Labels are appended in this exact order. Without blAddNewFileExtension the list holds 23
        ' entries; with it, 25, and every entry from msg061 onward moves down two places, so
        ' msg061 goes from index 6 to index 8.
        swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg048", "", "", "", "", "", ""))
        swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg044", "", "", "", "", "", ""))
        swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg043", "", "", "", "", "", ""))
        swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg047", "", "", "", "", "", ""))
        swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg042", "", "", "", "", "", ""))
        If blAddNewFileExtension = True Then
            swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg056", "", "", "", "", "", ""))
            swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg056-1", "", "", "", "", "", ""))
        End If
        swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg061", "", "", "", "", "", ""))
        swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg040", "", "", "", "", "", ""))
        swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg045", "", "", "", "", "", ""))
        swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg046", "", "", "", "", "", ""))
        swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg049", "", "", "", "", "", ""))

        swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg057", "", "", "", "", "", ""))
        swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg057-1", "", "", "", "", "", ""))

        swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg030", "", "", "", "", "", ""))
        swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg031", "", "", "", "", "", ""))
        swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg032", "", "", "", "", "", ""))
        swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg033", "", "", "", "", "", ""))
        swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg034", "", "", "", "", "", ""))
        swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg035", "", "", "", "", "", ""))
        swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg036", "", "", "", "", "", ""))
        swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg037", "", "", "", "", "", ""))
        swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg038", "", "", "", "", "", ""))
        swfcbSysVar.Items.Add(myPDMstandard.mcmyCAD.Traduction2("ConcatNameFile.msg039", "", "", "", "", "", ""))


        ' Decides the counter radio's availability from the caller's argument alone.
        If blActiverCounter = True Then
            swfrbCounter.Enabled = True
        Else
            swfrbCounter.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Fixed text is typed into swftbFixe, so the box is editable and focused only while this radio
    ''' is checked.
    ''' </summary>
    Private Sub swfrbFixe_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfrbFixe.CheckedChanged
        If swfrbFixe.Checked = True Then
            swftbFixe.Enabled = True
            swftbFixe.Focus()
        Else
            swftbFixe.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Enables the vault-variable list and its options button only while this source is chosen.
    ''' </summary>
    Private Sub swfrbePDMVar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfrbePDMVar.CheckedChanged
        If swfrbePDMVar.Checked = True Then
            swfcbePDMVar.Enabled = True
            swfbOptionsVarPDM.Enabled = True
            swfcbePDMVar.Focus()
        Else
            swfcbePDMVar.Enabled = False
            swfbOptionsVarPDM.Enabled = False
        End If
    End Sub

    Private Sub swfrbSysVar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfrbSysVar.CheckedChanged
        If swfrbSysVar.Checked = True Then
            swfcbSysVar.Enabled = True
            swfbOptionsVarSys.Enabled = True
            swfcbSysVar.Focus()
        Else
            swfcbSysVar.Enabled = False
            swfbOptionsVarSys.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same enabling rule as the vault-variable radio, applied to the folder-variable controls.
    ''' </summary>
    Private Sub swfrbePDMVarFolder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfrbePDMVarFolder.CheckedChanged
        If swfrbePDMVarFolder.Checked = True Then
            swfcbePDMVarFolder.Enabled = True
            swfbOptionsVarPDMFolder.Enabled = True
            swfcbePDMVarFolder.Focus()
        Else
            swfcbePDMVarFolder.Enabled = False
            swfbOptionsVarPDMFolder.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Closing with OK lets the caller read the chosen radio, combo selections and Tag rules;
    ''' Cancel above does the same with a Cancel result.
    ''' </summary>
    Private Sub Button_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_OK.Click

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub


    ''' <summary>
    ''' Each options button edits the rule held in its own combo box's Tag, so the four sources keep
    ''' separate rules.
    ''' </summary>
    Private Sub swfbOptionsVarPDM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfbOptionsVarPDM.Click
        LoadVarOptions(swfcbePDMVar)
    End Sub

    Private Sub swfbOptionsVarSys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfbOptionsVarSys.Click
        LoadVarOptions(swfcbSysVar)
    End Sub

    Private Sub swfbOptionsVarPDMFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfbOptionsVarPDMFolder.Click
        LoadVarOptions(swfcbePDMVarFolder)
    End Sub
    ''' <summary>
    ''' The counter source has no input control to enable or disable.
    ''' </summary>
    Private Sub swfrbCounter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfrbCounter.CheckedChanged

    End Sub

#Region "Methods"

    ''' <summary>
    ''' Opens the extraction-options dialog preset from swfControl.Tag, and on OK stores the chosen
    ''' rule back in the Tag. Cancel leaves the Tag unchanged.
    ''' </summary>
    Private Sub LoadVarOptions(ByVal swfControl As Control)
        Dim swfVarOptions As New swffVarOptions()
        Dim newValue As String = ""
        myPDMstandard.mcmyCAD.TraductionsForm(swfVarOptions, swfVarOptions, Nothing)

        Try
            If Not swfControl.Tag Is Nothing Then
                ' Every "|" is removed, so a stored "|SBR#-3:2:" is parsed as "SBR#-3:2:".
                newValue = swfControl.Tag.ToString.Replace("|", "")
            End If


            ' Prefixes are tested from the most specific down: "SBR#0:" and "SBR#-" also begin
            ' with "SBR#", so the plain "SBR#" test has to come last. Example: "SBR#0:4:" minus
            ' its prefix is "4:", which splits to "4" and "", so option 1 gets 4.
            If newValue.StartsWith("SBR#0:") = True Then
                ' sélection de caractères tous --> 0
                Dim strValues() As String = newValue.Replace("SBR#0:", "").Split(CChar(":"))
                swfVarOptions.swfrbOption1.Checked = True
                swfVarOptions.NumericUpDown1.Value = CDec(strValues(0))
                swfVarOptions.NumericUpDown1.Text = strValues(0)
            ElseIf newValue.StartsWith("SBR#-") = True Then
                'sélection des n derniers caractères  :-nbChar
                Dim strValues() As String = newValue.Replace("SBR#-", "").Split(New Char() {CChar(":")}, StringSplitOptions.RemoveEmptyEntries)
                If strValues.Length = 1 Then
                    swfVarOptions.swfrbOption3.Checked = True
                    swfVarOptions.NumericUpDown3.Value = CDec(strValues(0))
                    swfVarOptions.NumericUpDown3.Text = strValues(0)
                Else
                    swfVarOptions.swfrbOption4.Checked = True
                    swfVarOptions.NumericUpDown4.Value = CDec(strValues(0))
                    swfVarOptions.NumericUpDown4.Text = strValues(0)
                    swfVarOptions.NumericUpDown5.Value = CDec(strValues(1))
                    swfVarOptions.NumericUpDown5.Text = strValues(1)
                End If
            ElseIf newValue.StartsWith("SBR#") = True Then
                'sélection des n premiers caractères  :nbChar
                Dim strValues() As String = newValue.Replace("SBR#", "").Split(New Char() {CChar(":")}, StringSplitOptions.RemoveEmptyEntries)
                If strValues.Length = 1 Then

                    swfVarOptions.swfrbOption2.Checked = True
                    swfVarOptions.NumericUpDown2.Value = CDec(strValues(0))
                    swfVarOptions.NumericUpDown2.Text = strValues(0)
                Else
                    swfVarOptions.swfrbOption5.Checked = True
                    swfVarOptions.NumericUpDown6.Value = CDec(strValues(0))
                    swfVarOptions.NumericUpDown6.Text = strValues(0)
                    swfVarOptions.NumericUpDown7.Value = CDec(strValues(1))
                    swfVarOptions.NumericUpDown7.Text = strValues(1)
                End If
            ElseIf newValue.StartsWith("SPLIT#") = True Then
                'sélection selon un caractère et une position
                Dim strValues() As String = newValue.Replace("SPLIT#", "").Split(CChar(":"))
                swfVarOptions.swfrbSplit.Checked = True
                swfVarOptions.swftxtSplitChar.Text = strValues(0)
                swfVarOptions.swfupSplit.Value = CDec(strValues(1))
                swfVarOptions.swfupSplit.Text = strValues(1)
            End If

        Catch ex As Exception

        End Try

        If swfVarOptions.ShowDialog = Windows.Forms.DialogResult.OK Then

            ' Rebuilds the rule in the same layout the parser reads: a leading "|", the prefix,
            ' then each number followed by ":". Option 4 with 3 and 2 gives "|SBR#-3:2:".
            If swfVarOptions.swfrbOption1.Checked = True Then
                newValue = "|SBR#0:" + swfVarOptions.NumericUpDown1.Text + ":"
            ElseIf swfVarOptions.swfrbOption2.Checked = True Then
                newValue = "|SBR#" + swfVarOptions.NumericUpDown2.Text + ":"
            ElseIf swfVarOptions.swfrbOption3.Checked = True Then
                newValue = "|SBR#-" + swfVarOptions.NumericUpDown3.Text + ":"
            ElseIf swfVarOptions.swfrbOption4.Checked = True Then
                newValue = "|SBR#-" + swfVarOptions.NumericUpDown4.Text + ":" + swfVarOptions.NumericUpDown5.Text + ":"
            ElseIf swfVarOptions.swfrbOption5.Checked = True Then
                newValue = "|SBR#" + swfVarOptions.NumericUpDown6.Text + ":" + swfVarOptions.NumericUpDown7.Text + ":"
            ElseIf swfVarOptions.swfrbSplit.Checked = True Then
                newValue = "|SPLIT#" + swfVarOptions.swftxtSplitChar.Text + ":" + swfVarOptions.swfupSplit.Text + ":"
            Else
                ' With no option checked, the Tag is cleared, which removes any earlier rule.
                newValue = ""
            End If

            swfControl.Tag = newValue

        End If
        ' The dialog is created on every call, so it is disposed here whether or not OK was
        ' chosen.
        swfVarOptions.Dispose()
    End Sub

#End Region

    ''' <summary>
    ''' Brings the enabled state in line with whichever radio is already checked when the form first
    ''' appears, because the CheckedChanged handlers react only to later changes.
    ''' </summary>
    Private Sub swffProperties_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' désactivate all
        swftbFixe.Enabled = False
        swfcbePDMVar.Enabled = False
        swfbOptionsVarPDM.Enabled = False
        swfcbePDMVarFolder.Enabled = False
        swfbOptionsVarPDMFolder.Enabled = False
        swfcbSysVar.Enabled = False
        swfbOptionsVarSys.Enabled = False
        swfcbFather.Enabled = False
        swfbOptionsVarPDMFather.Enabled = False

        ' Select Case True runs only the first case whose radio is checked, in this order; the
        ' counter case, like no radio checked at all, leaves every input disabled.
        Select Case True
            Case swfrbFixe.Checked
                swftbFixe.Enabled = True
                swftbFixe.Focus()
            Case swfrbCounter.Checked

            Case swfrbePDMVar.Checked
                swfcbePDMVar.Enabled = True
                swfbOptionsVarPDM.Enabled = True
                swfcbePDMVar.Focus()
            Case swfrbePDMVarFolder.Checked
                swfcbePDMVarFolder.Enabled = True
                swfbOptionsVarPDMFolder.Enabled = True
                swfcbePDMVarFolder.Focus()
            Case swfrbSysVar.Checked
                swfcbSysVar.Enabled = True
                swfbOptionsVarSys.Enabled = True
                swfcbSysVar.Focus()
            Case swfrbFather.Checked
                swfcbFather.Enabled = True
                swfbOptionsVarPDMFather.Enabled = True
                swfcbFather.Focus()
            Case Else

        End Select

    End Sub

    Private Sub swffProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Edits the extraction rule held in the parent-variable combo box's Tag.
    ''' </summary>
    Private Sub swfbOptionsVarPDMFather_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfbOptionsVarPDMFather.Click
        LoadVarOptions(swfcbFather)
    End Sub

    ''' <summary>
    ''' Same enabling rule as the other variable sources, applied to the parent-variable list and
    ''' its options button.
    ''' </summary>
    Private Sub swfrbFather_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfrbFather.CheckedChanged
        If swfrbFather.Checked = True Then
            swfcbFather.Enabled = True
            swfbOptionsVarPDMFather.Enabled = True
            swfcbFather.Focus()
        Else
            swfcbFather.Enabled = False
            swfbOptionsVarPDMFather.Enabled = False
        End If
    End Sub
End Class
