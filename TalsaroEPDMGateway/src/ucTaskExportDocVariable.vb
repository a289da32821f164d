' A Windows Forms user control that edits the document-variable export settings of a PDM task and
' writes them back into the task's properties. LoadData disables the panel and fills the two
' file-name pickers. It then starts a background worker whose DoWork re-invokes itself on the UI
' thread to translate labels, copy configuration values into the controls, list vault variables
' and set the enabled state from the licence type. StoreData reverses the path: it copies control
' states into the configuration manager given to the constructor, serializes it and stores the
' string in the task properties. Any failed save sets the command's cancel flag.
Imports Talsaro.EPDM.ConfigurationManagement
Imports EPDM.Interop.epdm
Imports ePDMGatewayStandard2014
Imports Microsoft.VisualBasic
Imports System.Windows.Forms

Public Class ucTaskExportDocVariable
    ''' <summary>
    ''' Configuration manager read by the load path and written by StoreData; its Configuration
    ''' holds every TaskExportDoc_ setting shown here.
    ''' </summary>
    Private rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData)
    ''' <summary>
    ''' Vault used to enumerate variables, to resolve variable IDs and types, and to initialize the
    ''' child pickers and variable manager.
    ''' </summary>
    Private _riedmVault As IEdmVault11
    Private ePDMGStandard As ePDMGatewayStandard2014.Standard
    Private _edmCmd As EdmCmd
#Region "Add Object"

    ''' <summary>
    ''' FindStringExact matches case-insensitively on the whole item. A name already listed
    ''' therefore counts as present and is not added.
    ''' </summary>
    Public Sub AddClasseArticle(ByVal cd As TaskConfigData.ClasseData)
        If UcExportedVarMgr.swfcbFilterClassArticle.FindStringExact(cd.Name) = -1 Then
            UcExportedVarMgr.swfcbFilterClassArticle.Items.Add(cd.Name)
        End If
    End Sub

#End Region

#Region "Constructor"

    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Only stores the three collaborators; nothing is shown until LoadData runs, and StoreData
    ''' depends on the stored manager being non-null.
    ''' </summary>
    Public Sub New(ByVal v_riedmVault As IEdmVault11, ByRef r_rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), ByVal _ePDMGStandard As ePDMGatewayStandard2014.Standard)
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        _riedmVault = v_riedmVault
        rtcmTaskConfigMng = r_rtcmTaskConfigMng
        ePDMGStandard = _ePDMGStandard
    End Sub

#End Region

#Region "Property"

    ''' <summary>
    ''' Assigning this changes only the export check box and the variable group box, not the rest of
    ''' the control.
    ''' </summary>
    Public WriteOnly Property Enabled As Boolean
        Set(value As Boolean)
            swfcbExportVariable.Enabled = value
            swfgbVariable.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' True locks output to a single file: both option buttons are disabled and "one file" is
    ''' forced on. False re-enables all three controls and leaves the current choice as it is.
    ''' </summary>
    Public WriteOnly Property SyncMode As Boolean
        Set(value As Boolean)
            Me.swfobOneFile.Enabled = Not value
            Me.swfobFilebyrArt.Enabled = Not value
            ucfArticleFileNameOne.Enabled = Not value

            ' The file-name picker was just disabled by the line above; re-enabling it here means
            ' sync mode locks only the two option buttons.
            If value Then
                ucfArticleFileNameOne.Enabled = True
                Me.swfobOneFile.Checked = True
                Me.swfobFilebyrArt.Checked = False
            End If
        End Set
    End Property

#End Region

#Region "BackGround Load Var On Load"

    ''' <summary>
    ''' StoreData calls CancelAsync on this worker and skips saving while it is still busy.
    ''' </summary>
    Private WithEvents BackgroundWorker1 As New System.ComponentModel.BackgroundWorker With {.WorkerSupportsCancellation = True}
    Private Sub LoadDataBackground()
        Me.BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' The controls are filled on the UI thread.
        If Me.InvokeRequired Then
            ' The call blocks the worker thread until the UI thread has run the whole body with
            ' the same arguments; the worker thread then exits without doing any work itself.
            Me.Invoke(New System.ComponentModel.DoWorkEventHandler(AddressOf BackgroundWorker1_DoWork), sender, e)
            Exit Sub
        End If
        Try
            ePDMGStandard.mcmyCAD.TraductionsForm(Me, Me, ToolTip1)
            ' The flag selects the help topic stored in swfpbOptions.Tag, which swfpbOptions_Click
            ' later passes to ShowHelp. It also relabels the variable manager's label and first
            ' list column with a translated text.
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_Exportvdoc Then
                Title1.mcHelpTitle = "MoovappsTechCenter4"
                UcExportedVarMgr.Label22.Text = ePDMGStandard.mcmyCAD.Traduction2("ucTaskBOM.Label22-1.Text", "", "", "", "", "", "")
                UcExportedVarMgr.lvItems.Columns(0).Text = ePDMGStandard.mcmyCAD.Traduction2("ucTaskBOM.Label22-1.Text", "", "", "", "", "", "")
                swfpbOptions.Tag = "MoovappsTechCenter4"
            Else
                Title1.mcHelpTitle = "Windows2"
                swfpbOptions.Tag = "Windows2"
            End If

            swfcbExportVariable.Checked = rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportVar
            swfcbApplyXslt.Checked = rtcmTaskConfigMng.Configuration.TaskExportDoc_ApplyXSLT
            swftxtXSL.Text = rtcmTaskConfigMng.Configuration.TaskExportDoc_PathXSLT
            ' One stored flag drives the two mutually exclusive option buttons, so exactly one
            ' ends up checked.
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportOne Then
                swfobOneFile.Checked = True
                swfobFilebyrArt.Checked = False
            Else
                swfobOneFile.Checked = False
                swfobFilebyrArt.Checked = True

            End If
            ' Class mode is set before Initialize receives the stored variable list. When the flag
            ' is off, the manager keeps whatever type it already had.
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_UseClassArticle Then
                UcExportedVarMgr.TypeArticle = ucTaskExportDocVarMgr.enmTypeClass.Classe
            End If

            UcExportedVarMgr.Initialize(_riedmVault, ePDMGStandard, rtcmTaskConfigMng, rtcmTaskConfigMng.Configuration.TaskExportDoc_ListVariables)
            ' Runs after Initialize, and restores the article combo's text after refilling its
            ' items.
            AddVarToList()
            ' Setting Checked above fires CheckedChanged only when the value actually changes, so
            ' the enable states are applied here in any case.
            UcExportedVarMgr.Enabled = swfcbExportVariable.Checked
            UserPanel1.Enabled = swfcbExportVariable.Checked
            upListTech.Enabled = swfcbExportVariable.Checked

            ' Both radio buttons come from one flag, so the all-variables and mapped-variables
            ' modes are never checked together.
            UcExportedVarMgr.swfrbAllVar.Checked = rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportAllVar
            UcExportedVarMgr.swfrbMappVar.Checked = Not rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportAllVar

            swftxtSeparatorList.Text = rtcmTaskConfigMng.Configuration.TaskExportDoc_SeparatorList
            ' An empty stored separator falls back to ";", so StoreData saves ";" from then on.
            If swftxtSeparatorList.Text = "" Then swftxtSeparatorList.Text = ";"
            swftbVarList.Text = rtcmTaskConfigMng.Configuration.TaskExportDoc_VarList
            swfcbListTechCenter.Checked = rtcmTaskConfigMng.Configuration.TaskExportDoc_CheckListTechCenter

            swftxtDateFormatPDM.Text = rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocDateFormatPDM
            ' An empty stored format falls back to day/month/four-digit year in .NET custom format
            ' syntax.
            If swftxtDateFormatPDM.Text = "" Then swftxtDateFormatPDM.Text = "dd/MM/yyyy"
            swfcbDateTechCenter.Checked = rtcmTaskConfigMng.Configuration.TaskExportDoc_CheckDateTechCenter
            swftbVarDate.Text = rtcmTaskConfigMng.Configuration.TaskExportDoc_VarDate

            ' The handlers are called directly for the same reason: earlier assignments fire
            ' change events only when a value differs, and these calls apply layout and enable
            ' state regardless.
            UcExportedVarMgr_VarOptions_Change()

            swfcbListTechCenter_CheckedChanged(Nothing, Nothing)
            swfcbDateTechCenter_CheckedChanged(Nothing, Nothing)

            ' When this flag is set, both tech-center panels are hidden whatever their check boxes
            ' say.
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportWindows Then
                upListTech.Visible = False
                upDateTech.Visible = False

            End If

            ' Demo and Created licences leave the panel disabled; any other licence type enables
            ' it. RunWorkerCompleted may still disable it afterwards.
            Select Case ePDMGStandard.mcmyCAD.TypeLicence
                Case ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.Demo
                    Me.Enabled = False

                Case ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.Created
                    Me.Enabled = False

                Case Else

                    Me.Enabled = True

            End Select

        Catch ex As Exception
            ' A failure skips every remaining step, so some controls may keep their designer
            ' values and the enabled state stays as LoadData left it.
            ePDMGStandard.myCAD_WriteInLog("Error in BackgroundWorker1", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the article-variable combo with fixed placeholder tokens followed by every vault
    ''' variable name. The vault names are also appended to both attribute pickers.
    ''' </summary>
    Private Sub AddVarToList()
        Try
            Dim vCustomVar As IEdmVariable5
            Dim lExtVariable As String = UcExportedVarMgr.cbEpdmArticleVar.Text
            Dim vVariableMgr As IEdmVariableMgr5
            Dim vPosVariable As IEdmPos5
            ' The assignment queries the vault for its variable manager interface. If that fails,
            ' the Catch runs before the combo is cleared, so its items stay as they were.
            vVariableMgr = _riedmVault
            vPosVariable = vVariableMgr.GetFirstVariablePosition()
            '-------------- Get Var Name USER Vault Safe Mode for cbEpdmArticleVar------------

            UcExportedVarMgr.cbEpdmArticleVar.Items.Clear()
            UcExportedVarMgr.cbEpdmArticleVar.Items.Add("|I#Name|")
            UcExportedVarMgr.cbEpdmArticleVar.Items.Add("|I#NameWithExtension|")
            UcExportedVarMgr.cbEpdmArticleVar.Items.Add("|I#pdmweid|")
            UcExportedVarMgr.cbEpdmArticleVar.Items.Add("|I#State|")
            UcExportedVarMgr.cbEpdmArticleVar.Items.Add("|I#Version|")
            UcExportedVarMgr.cbEpdmArticleVar.Items.Add("|I#RevisionState|")

            UcExportedVarMgr.cbEpdmArticleVar.Items.Add("|D#<Nom de la variable de dossier>|")
            ' The template contains a non-breaking space (ChrW(160)), not an ordinary space.
            UcExportedVarMgr.cbEpdmArticleVar.Items.Add("|S#0:3" & ChrW(160) & ":<Nom de la variable>|")
            UcExportedVarMgr.cbEpdmArticleVar.Items.Add("|String#<texte>|")

            ' GetNextVariable returns the variable at the position and advances it; the loop ends
            ' when the position becomes null. A vault with no variables leaves only the nine fixed
            ' tokens.
            While Not vPosVariable.IsNull
                vCustomVar = vVariableMgr.GetNextVariable(vPosVariable)
                UcExportedVarMgr.cbEpdmArticleVar.Items.Add(vCustomVar.Name)
                ' These two pickers are not cleared here, so each call appends the names again.
                swfcbListAtt.Items.Add(vCustomVar.Name)
                swfcbListAtt2.Items.Add(vCustomVar.Name)
            End While

            ' Puts back the text captured before Items.Clear, so the selection made by Initialize
            ' survives the refill.
            UcExportedVarMgr.cbEpdmArticleVar.Text = lExtVariable
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in AddVarToList", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' This runs after DoWork, so the ExportDataSheet action wins over the licence check that may
        ' have enabled the panel.
        If rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocAction = enuVdocAction.ExportDataSheet Then Me.Enabled = False
        Me.Refresh()
    End Sub
#End Region

#Region "Tools"


    ''' <summary>
    ''' The pickers are loaded synchronously before the worker starts. Calling this while the worker
    ''' is still running makes RunWorkerAsync throw InvalidOperationException, which is caught and
    ''' logged.
    ''' </summary>
    Public Sub LoadData(ByVal r_edmCmd As EdmCmd)
        Try
            Me.Enabled = False
            _edmCmd = r_edmCmd

            ucfArticleFileNameOne.loadData(_riedmVault, ePDMGStandard, False)
            UcSelectFieldNameAll.loadData(_riedmVault, ePDMGStandard, False)


            ucfArticleFileNameOne.TextValue = rtcmTaskConfigMng.Configuration.TaskExportDoc_NameXmlOne

            UcSelectFieldNameAll.TextValue = rtcmTaskConfigMng.Configuration.TaskExportDoc_NameXmlAll

            LoadDataBackground()
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in LoadData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub



    ''' <summary>
    ''' Returns early without saving and without cancelling the command if the worker is still busy.
    ''' After a successful save it exits before the cancel line. A null property object, a null
    ''' manager, a failed serialization or any exception falls through and sets mbCancel.
    ''' </summary>
    Public Sub StoreData(ByVal r_edmCmd As EdmCmd)

        Dim rvpros As IEdmTaskProperties
        Dim strInfo As String = ""

        '----- Sauvegarde des informations dans le store lié au flux ----
        Try
            If BackgroundWorker1.IsBusy Then
                BackgroundWorker1.CancelAsync()
                Exit Sub
            End If


            ' The assignment casts mpoExtra to the task-properties interface; an object that does
            ' not support it raises an exception, which ends in cancellation.
            rvpros = r_edmCmd.mpoExtra
            If Not rvpros Is Nothing Then

                If Not rtcmTaskConfigMng Is Nothing Then

                    ' The stored list is replaced, not merged, so entries removed in the variable
                    ' manager are dropped. Each remaining entry gets its vault ID and type
                    ' refreshed by UpdateVar before it is copied in.
                    rtcmTaskConfigMng.Configuration.TaskExportDoc_ListVariables = New List(Of TaskConfigData.ExportData)
                    If Not UcExportedVarMgr.lstVariablesArticle Is Nothing Then
                        UcExportedVarMgr.lstVariablesArticle.ForEach(Function(m1) UpdateVar(m1))
                        rtcmTaskConfigMng.Configuration.TaskExportDoc_ListVariables.AddRange(UcExportedVarMgr.lstVariablesArticle)
                    End If

                    rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportAllVar = UcExportedVarMgr.swfrbAllVar.Checked

                    rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportVar = swfcbExportVariable.Checked

                    rtcmTaskConfigMng.Configuration.TaskExportDoc_ApplyXSLT = swfcbApplyXslt.Checked
                    rtcmTaskConfigMng.Configuration.TaskExportDoc_PathXSLT = swftxtXSL.Text
                    rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportOne = swfobOneFile.Checked
                    rtcmTaskConfigMng.Configuration.TaskExportDoc_NameXmlOne = ucfArticleFileNameOne.TextValue
                    rtcmTaskConfigMng.Configuration.TaskExportDoc_NameXmlAll = UcSelectFieldNameAll.TextValue

                    rtcmTaskConfigMng.Configuration.TaskExportDoc_SeparatorList = swftxtSeparatorList.Text
                    rtcmTaskConfigMng.Configuration.TaskExportDoc_VarList = swftbVarList.Text
                    rtcmTaskConfigMng.Configuration.TaskExportDoc_CheckListTechCenter = swfcbListTechCenter.Checked

                    rtcmTaskConfigMng.Configuration.TaskExportDoc_CheckDateTechCenter = swfcbDateTechCenter.Checked
                    rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocDateFormatPDM = swftxtDateFormatPDM.Text
                    rtcmTaskConfigMng.Configuration.TaskExportDoc_VarDate = swftbVarDate.Text

                    ' The string is written under two keys, one built from the task name and one
                    ' fixed. An empty string writes nothing but still counts as success and skips
                    ' the cancel.
                    If rtcmTaskConfigMng.SaveConfigurationToConfigString(strInfo) Then
                        ' Stockage du configString dans le store lié au flux
                        If strInfo <> "" Then
                            rvpros.SetValEx("Set-" & rvpros.TaskName, strInfo)
                            rvpros.SetValEx("ePDMGateway-Settings", strInfo)
                        End If
                        Exit Sub
                    End If

                End If
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in StoreData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
        r_edmCmd.mbCancel = True
    End Sub



    Private Sub swfcbExportVariable_CheckedChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles swfcbExportVariable.CheckedChanged
        ' Same three enable states that DoWork applies at load time.
        UcExportedVarMgr.Enabled = swfcbExportVariable.Checked
        UserPanel1.Enabled = swfcbExportVariable.Checked
        upListTech.Enabled = swfcbExportVariable.Checked
    End Sub

    ''' <summary>
    ''' GetTypeVariable returns the type string and passes the ID back through pVarID. Any exception
    ''' is swallowed and leaves the entry unchanged. The function always returns True only so it can
    ''' serve as the Function lambda in ForEach.
    ''' </summary>
    Private Function UpdateVar(ByRef oVar As TaskConfigData.ExportData) As Boolean
        Try

            Dim pVarID As Integer
            Dim strType As String = ePDMGStandard.mcPdm.GetTypeVariable(_riedmVault, oVar.EPDMVar, pVarID)
            oVar.EPDMVarID = pVarID
            oVar.ePDMVarType = strType
        Catch ex As Exception
        End Try
        Return True
    End Function

#End Region

#Region "Event"

    Private Sub ucTaskExportDocVariable_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

    Private Sub swfcbApplyXslt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles swfcbApplyXslt.CheckedChanged
    End Sub

    Private Sub btnPrtModel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrtModel.Click
    End Sub

#End Region


    Private Sub swfcbListAtt_SelectedIndexChanged(sender As Object, e As EventArgs) Handles swfcbListAtt.SelectedIndexChanged
        If Me.swftbVarList.Text = "" Then
            ' A selected attribute is appended in normalized form: diacritics removed, every
            ' character outside A-Z, a-z and 0-9 stripped, then lowercased. For example, "Part
            ' No." becomes "partno", and with existing text "a;b" the box reads "a;b;partno". The
            ' joiner is always ";", not the separator typed in swftxtSeparatorList.
            swftbVarList.Text = System.Text.RegularExpressions.Regex.Replace(ePDMGStandard.mcStrings.RemoveDiacritics(Me.swfcbListAtt.Text), "[^A-Za-z0-9]", "").ToLower
        Else
            If Me.swftbVarList.Text.EndsWith(";") Then
                swftbVarList.Text += System.Text.RegularExpressions.Regex.Replace(ePDMGStandard.mcStrings.RemoveDiacritics(Me.swfcbListAtt.Text), "[^A-Za-z0-9]", "").ToLower
            Else
                swftbVarList.Text += ";" & System.Text.RegularExpressions.Regex.Replace(ePDMGStandard.mcStrings.RemoveDiacritics(Me.swfcbListAtt.Text), "[^A-Za-z0-9]", "").ToLower
            End If
        End If
    End Sub

    Private Sub swfcbListAtt2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles swfcbListAtt2.SelectedIndexChanged
        ' Same normalization and ";" joining as the list field, applied to the date-variable
        ' field.
        If Me.swftbVarDate.Text = "" Then
            swftbVarDate.Text = System.Text.RegularExpressions.Regex.Replace(ePDMGStandard.mcStrings.RemoveDiacritics(Me.swfcbListAtt2.Text), "[^A-Za-z0-9]", "").ToLower
        Else
            If Me.swftbVarDate.Text.EndsWith(";") Then
                swftbVarDate.Text += System.Text.RegularExpressions.Regex.Replace(ePDMGStandard.mcStrings.RemoveDiacritics(Me.swfcbListAtt2.Text), "[^A-Za-z0-9]", "").ToLower
            Else
                swftbVarDate.Text += ";" & System.Text.RegularExpressions.Regex.Replace(ePDMGStandard.mcStrings.RemoveDiacritics(Me.swfcbListAtt2.Text), "[^A-Za-z0-9]", "").ToLower
            End If
        End If
    End Sub

    Private Sub swfcbListTechCenter_CheckedChanged(sender As Object, e As EventArgs) Handles swfcbListTechCenter.CheckedChanged
        ' Unchecking disables the variable-list text box and tplList together; the text stays and
        ' is still saved.
        Me.swftbVarList.Enabled = swfcbListTechCenter.Checked
        tplList.Enabled = swfcbListTechCenter.Checked
    End Sub

    Private Sub UcExportedVarMgr_Load(sender As Object, e As EventArgs) Handles UcExportedVarMgr.Load

    End Sub

    Private Sub UcExportedVarMgr_VarOptions_Change() Handles UcExportedVarMgr.VarOptions_Change
        ' All-variables mode places the list panel at y=110 and shows the add-attribute panels;
        ' mapped mode places it at y=365 and hides them. The date panel sits 5 px below, so a 60
        ' px list panel puts it at 175 or 430. Both panels take the list panel's X.
        If UcExportedVarMgr.swfrbAllVar.Checked Then
            upListTech.Location = New Point(upListTech.Location.X, 110)
            upDateTech.Location = New Point(upListTech.Location.X, 110 + upListTech.Height + 5)
            upAddAttributList.Visible = True
            upAddAttributDate.Visible = True

        Else
            upListTech.Location = New Point(upListTech.Location.X, 365)
            upDateTech.Location = New Point(upListTech.Location.X, 365 + upListTech.Height + 5)

            upAddAttributList.Visible = False
            upAddAttributDate.Visible = False
        End If
    End Sub

    Private Sub swftbVarList_TextChanged(sender As Object, e As EventArgs) Handles swftbVarList.TextChanged
    End Sub

    Private Sub swftbVarList_KeyDown(sender As Object, e As KeyEventArgs) Handles swftbVarList.KeyDown

        ' Ctrl+A selects the whole variable list.
        If e.Control AndAlso e.KeyCode = Keys.A Then
            swftbVarList.SelectAll()
        End If
    End Sub

    Private Sub swfcbDateTechCenter_CheckedChanged(sender As Object, e As EventArgs) Handles swfcbDateTechCenter.CheckedChanged
        swftbVarDate.Enabled = swfcbDateTechCenter.Checked
        tpldate.Enabled = swfcbDateTechCenter.Checked
    End Sub

    Private Sub swfpbOptions_Click(sender As Object, e As EventArgs) Handles swfpbOptions.Click
        ' sender.tag is resolved at run time and holds the help topic set in DoWork; it is empty
        ' if the panel is clicked before DoWork runs.
        ePDMGStandard.mcmyCAD.ShowHelp(sender.tag, "", Nothing)
    End Sub
End Class
