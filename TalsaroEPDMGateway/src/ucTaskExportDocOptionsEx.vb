' Edits the export-document task settings kept in a shared TaskConfigurationManagement object,
' then writes them back into the PDM task properties. LoadData disables the control, fills the
' four naming sub-controls and starts a background worker. The worker's DoWork handler marshals
' itself onto the UI thread, loads every option from the configuration and lists the vault
' variables. RunWorkerCompleted then applies the licence and data-sheet restrictions. StoreData
' copies the control state back and serializes it. The CheckedChanged handlers keep dependent
' panels and mutually exclusive options in step.
Imports EPDM.Interop.epdm
Imports System.Windows.Forms.Integration
Imports System.Windows


Public Class ucTaskExportDocOptionsEx


#Region "Variables"

    ' l object concerner par la configuration
    Dim rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData)
    ''' <summary>
    ''' Used to initialise the naming sub-controls and, cast to IEdmVariableMgr5, to list the vault
    ''' variables.
    ''' </summary>
    Dim _riedmVault As Global.EPDM.Interop.epdm.IEdmVault11
    Dim _ValidatedFont As Font
    Dim _DefautFont As Font
    Dim _edmCmd As Global.EPDM.Interop.epdm.EdmCmd
    ''' <summary>
    ''' Supplies translations, the licence type, help display and logging for every member.
    ''' </summary>
    Dim ePDMGStandard As ePDMGatewayStandard2014.Standard

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Leaves the vault, configuration and standard fields as Nothing, so LoadData, StoreData and
    ''' the worker handlers need the three-argument constructor.
    ''' </summary>
    Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    ''' <summary>
    ''' The same manager object the caller holds is stored, so the values StoreData writes into its
    ''' Configuration are seen by the caller.
    ''' </summary>
    Sub New(ByVal v_riedmVault As Global.EPDM.Interop.epdm.IEdmVault11, ByRef r_rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData), _
            ByVal _ePDMGStandard As ePDMGatewayStandard2014.Standard)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        _riedmVault = v_riedmVault
        rtcmTaskConfigMng = r_rtcmTaskConfigMng
        ePDMGStandard = _ePDMGStandard
    End Sub

#End Region
    ''' <summary>
    ''' Active ou desactive les controle en fonctions du type de diffusion
    ''' </summary>
    ''' <param name="typeWindows">True si windows</param>
    Default Public WriteOnly Property EnabledDelete(ByVal typeWindows As Boolean) As Boolean
        Set(ByVal value As Boolean)
            Me.upSearchFile.Enabled = value
            Me.UserPanel1.Enabled = value
            Me.swfEraseFile.Enabled = value
            Me.swfcbSearchOldFileNamed.Enabled = value
            Me.swfcbUpdateVar.Enabled = value

            ' Unchecking here raises the CheckedChanged handlers, so the panels that depend on
            ' these boxes follow.
            If value = False Then
                Me.swfcbSearchOldFileNamed.Checked = False
                Me.swfcbUpdateVar.Checked = False
                Me.swfEraseFile.Checked = False
            ElseIf typeWindows = True Then
                Me.swfEraseFile.Enabled = False
                Me.swfcbNoMessage.Enabled = False
                Me.swfEraseFile.Checked = True
                Me.swfcbNoMessage.Checked = True

            End If

        End Set
    End Property

    ''' <summary>
    ''' True locks UserPanel5 and the old-file search options and clears both PDF exports, erase and
    ''' search. False only re-enables those controls and leaves every check state as it is.
    ''' </summary>
    Public WriteOnly Property SyncMode() As Boolean
        Set(ByVal value As Boolean)
            Me.UserPanel5.Enabled = Not value
            Me.upSearchFile.Enabled = Not value

            Me.swfcbSearchOldFileNamed.Enabled = Not value



            If value = True Then
                Me.swfcbExportPDFDrawing.Checked = False
                Me.swfcbExportPDF3D.Checked = False
                Me.swfEraseFile.Checked = False
                Me.swfcbSearchOldFileNamed.Checked = False

            End If

        End Set
    End Property

#Region "Background functions"
    ''' <summary>
    ''' WorkerSupportsCancellation is required for StoreData's CancelAsync call not to throw.
    ''' </summary>
    Private WithEvents BackgroundWorker1 As New System.ComponentModel.BackgroundWorker With {.WorkerSupportsCancellation = True}
    Private Sub LoadDataBackground()
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            ' DoWork starts on a pool thread. Invoke re-runs this same handler synchronously on
            ' the UI thread so that every control is touched there. The pool-thread pass then
            ' exits and the worker completes only after the UI pass ends.
            If Me.InvokeRequired Then
                Me.Invoke(New System.ComponentModel.DoWorkEventHandler(AddressOf BackgroundWorker1_DoWork), sender, e)
                Exit Sub
            End If

            '---- Patch Etats
            ePDMGStandard.mcmyCAD.TraductionsForm(Me, Me, Me.ToolTip1)

            Me.swfcbExportPDF3D.Checked = rtcmTaskConfigMng.Configuration.TaskExportDoc_PDF3D
            Me.swfcbExportPDFDrawing.Checked = rtcmTaskConfigMng.Configuration.TaskExportDoc_PDF2D
            ' Fills the variable combo before the stored variable name is placed in its text.
            AddVarToList()
            Me.swfcbUpdateVar.Checked = rtcmTaskConfigMng.Configuration.TaskExportDoc_UpdateVarStatus
            Me.cbEpdmArticleVar.Text = rtcmTaskConfigMng.Configuration.TaskExportDoc_NameVarStatus
            Me.swftxtExtention.Text = rtcmTaskConfigMng.Configuration.TaskExportDoc_FilterExtension
            Me.swfEraseFile.Checked = rtcmTaskConfigMng.Configuration.TaskExportDoc_EraseFile
            Me.swfcbSendAllDependencies.Checked = rtcmTaskConfigMng.Configuration.TaskExportDoc_SendAlldependencies

            Me.swfcbSearchOldFileNamed.Checked = rtcmTaskConfigMng.Configuration.TaskExportDoc_SearchOldFileNamed
            ' Setting Checked to its current value raises no CheckedChanged, so the handler is
            ' called directly to sync the search panel. The same applies to the rename panel
            ' below.
            swfcbSearchOldFileNamed_CheckedChanged(Nothing, Nothing)

            Me.swfcbRenameExportedFile.Checked = rtcmTaskConfigMng.Configuration.TaskExportDoc_RenameFileNameWithExport
            swfcbRenameExportedFile_CheckedChanged(Nothing, Nothing)

            Me.swfcbDeletePDMFile.Checked = rtcmTaskConfigMng.Configuration.TaskExportDoc_DeletePDMFile
            Me.swfcbNoMessage.Checked = rtcmTaskConfigMng.Configuration.TaskExportDoc_EraseFileNoReplaceMessage
            ' Only Nothing, meaning never saved, falls back to the translated default text. A
            ' saved empty string is kept.
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_ValueVarStatusSucess Is Nothing Then
                Me.swftxtValueSucces.Text = ePDMGStandard.mcmyCAD.Traduction2("msg251", "", "", "", "", "", "")
            Else
                Me.swftxtValueSucces.Text = rtcmTaskConfigMng.Configuration.TaskExportDoc_ValueVarStatusSucess
            End If
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_ValueVarStatusEchec Is Nothing Then
                Me.swftxtValueEchec.Text = ePDMGStandard.mcmyCAD.Traduction2("msg252", "", "", "", "", "", "")
            Else
                Me.swftxtValueEchec.Text = rtcmTaskConfigMng.Configuration.TaskExportDoc_ValueVarStatusEchec
            End If
            ' The dependent enabled states are set explicitly for the same reason as the direct
            ' handler calls above.
            Me.UserPanel1.Enabled = Me.swfcbUpdateVar.Checked

            Me.ucNamePDF3D.Enabled = swfcbExportPDF3D.Checked
            Me.ucNamePDF2D.Enabled = swfcbExportPDFDrawing.Checked
            Me.swfcbNoMessage.Enabled = Not swfEraseFile.Checked
        Catch ex As Exception
            ' Any failure leaves the options loaded so far and logs the error; the rest keep their
            ' designer values.
            ePDMGStandard.myCAD_WriteInLog("Error in BackgroundWorker1", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' NO_LICENCE and any unlisted licence type disable the whole control. FULL and TEST leave
        ' Enabled as LoadData set it.
        Select Case ePDMGStandard.mcmyCAD.TypeLicence
            Case ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.FULL
            Case ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.NO_LICENCE
                Me.Enabled = False
            Case ePDMGatewayStandard2014.clmyCAD.e_TypeLicence.TEST
            Case Else
                Me.Enabled = False
        End Select
        '------ Permet de ne pas modifier la diffusion vers la gateway lors de l'import de la config
        '------ La prise de version n'est pas modofiyé. Il reprend celle qui est configurer
        If rtcmTaskConfigMng.Configuration.TaskExportDoc_VdocAction = enuVdocAction.ExportDataSheet Then
            ' With value False, the ExportWindows index has no effect. The deletion, search and
            ' status-variable options are unchecked and locked for data-sheet exports.
            EnabledDelete(rtcmTaskConfigMng.Configuration.TaskExportDoc_ExportWindows) = False

        End If
        ' Re-syncs the search panel after EnabledDelete may have changed the checkbox.
        Me.swfcbSearchOldFileNamed_CheckedChanged(Nothing, Nothing)
        ' Applies the rule from swfcbSendAllDependencies_CheckedChanged to the loaded state.
        Me.swfcbRenameExportedFile.Enabled = Not swfcbSendAllDependencies.Checked
        If swfcbRenameExportedFile.Enabled = False Then
            swfcbRenameExportedFile.Checked = False
        End If
        Me.Refresh()
    End Sub
#End Region

    Public Sub LoadData(ByVal r_edmCmd As Global.EPDM.Interop.epdm.EdmCmd)
        Try
            ' Stays disabled while the background load runs; RunWorkerCompleted is the only place
            ' that changes it afterwards.
            Me.Enabled = False
            Me._edmCmd = r_edmCmd
            Me.ucNamePDF3D.loadData(_riedmVault, ePDMGStandard, False)
            Me.ucNamePDF2D.loadData(_riedmVault, ePDMGStandard, False)
            Me.ucSearchOldFileName.loadData(_riedmVault, ePDMGStandard, False)
            Me.ucRenameFile.loadData(_riedmVault, ePDMGStandard, False)
            ' The PDF name checks use Is Nothing, so a saved empty name stays empty. The search
            ' and rename checks below use IsNullOrEmpty, so an empty value also falls back to the
            ' "|I#filename|" pattern.
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_PDF3DName Is Nothing Then
                Me.ucNamePDF3D.TextValue = "|I#filename|"
            Else
                Me.ucNamePDF3D.TextValue = rtcmTaskConfigMng.Configuration.TaskExportDoc_PDF3DName
            End If
            If rtcmTaskConfigMng.Configuration.TaskExportDoc_PDF2DName Is Nothing Then
                Me.ucNamePDF2D.TextValue = "|I#filename|"
            Else
                Me.ucNamePDF2D.TextValue = rtcmTaskConfigMng.Configuration.TaskExportDoc_PDF2DName
            End If

            If String.IsNullOrEmpty(rtcmTaskConfigMng.Configuration.TaskExportDoc_NamedSearchOldFile) = True Then
                Me.ucSearchOldFileName.TextValue = "|I#filename|"
            Else
                Me.ucSearchOldFileName.TextValue = rtcmTaskConfigMng.Configuration.TaskExportDoc_NamedSearchOldFile
            End If

            If String.IsNullOrEmpty(rtcmTaskConfigMng.Configuration.TaskExportDoc_NamedRenameFileNameWithExport) = True Then
                Me.ucRenameFile.TextValue = "|I#filename|"
            Else
                Me.ucRenameFile.TextValue = rtcmTaskConfigMng.Configuration.TaskExportDoc_NamedRenameFileNameWithExport
            End If


            ' Starts the asynchronous part. Calling LoadData again while the worker is busy makes
            ' RunWorkerAsync throw, which is caught and logged.
            LoadDataBackground()
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in LoadData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub


    ''' <summary>
    ''' Copies each option back into the shared configuration and saves the serialized configuration
    ''' into the task properties carried by the command.
    ''' </summary>
    Public Sub StoreData(ByVal r_edmCmd As Global.EPDM.Interop.epdm.EdmCmd)
        Dim lprotTaskCustom As Global.EPDM.Interop.epdm.IEdmTaskProperties
        Dim lsConfig As String = ""
        Try
            ' If the background load is still running, the load is cancelled and nothing is saved.
            ' Exit Sub also skips the mbCancel assignment at the end.
            If BackgroundWorker1.IsBusy = True Then
                BackgroundWorker1.CancelAsync()
                Exit Sub
            End If
            rtcmTaskConfigMng.Configuration.TaskExportDoc_PDF3D = Me.swfcbExportPDF3D.Checked
            rtcmTaskConfigMng.Configuration.TaskExportDoc_PDF2D = Me.swfcbExportPDFDrawing.Checked
            rtcmTaskConfigMng.Configuration.TaskExportDoc_PDF3DName = Me.ucNamePDF3D.TextValue
            rtcmTaskConfigMng.Configuration.TaskExportDoc_PDF2DName = Me.ucNamePDF2D.TextValue
            rtcmTaskConfigMng.Configuration.TaskExportDoc_FilterExtension = Me.swftxtExtention.Text
            rtcmTaskConfigMng.Configuration.TaskExportDoc_UpdateVarStatus = Me.swfcbUpdateVar.Checked
            rtcmTaskConfigMng.Configuration.TaskExportDoc_NameVarStatus = Me.cbEpdmArticleVar.Text
            rtcmTaskConfigMng.Configuration.TaskExportDoc_ValueVarStatusSucess = Me.swftxtValueSucces.Text
            rtcmTaskConfigMng.Configuration.TaskExportDoc_ValueVarStatusEchec = Me.swftxtValueEchec.Text
            rtcmTaskConfigMng.Configuration.TaskExportDoc_EraseFile = Me.swfEraseFile.Checked
            rtcmTaskConfigMng.Configuration.TaskExportDoc_SendAlldependencies = Me.swfcbSendAllDependencies.Checked

            rtcmTaskConfigMng.Configuration.TaskExportDoc_SearchOldFileNamed = Me.swfcbSearchOldFileNamed.Checked
            rtcmTaskConfigMng.Configuration.TaskExportDoc_NamedSearchOldFile = Me.ucSearchOldFileName.TextValue

            rtcmTaskConfigMng.Configuration.TaskExportDoc_DeletePDMFile = Me.swfcbDeletePDMFile.Checked

            rtcmTaskConfigMng.Configuration.TaskExportDoc_RenameFileNameWithExport = Me.swfcbRenameExportedFile.Checked
            rtcmTaskConfigMng.Configuration.TaskExportDoc_NamedRenameFileNameWithExport = Me.ucRenameFile.TextValue
            rtcmTaskConfigMng.Configuration.TaskExportDoc_EraseFileNoReplaceMessage = Me.swfcbNoMessage.Checked

            ' With no task properties in mpoExtra, the configuration is updated in memory only.
            lprotTaskCustom = r_edmCmd.mpoExtra
            If Not lprotTaskCustom Is Nothing _
                AndAlso Not rtcmTaskConfigMng Is Nothing Then
                ' A failed or empty serialization writes nothing. Otherwise the same string is
                ' stored under a key built from the task name and under the fixed
                ' ePDMGateway-Settings key.
                If rtcmTaskConfigMng.SaveConfigurationToConfigString(lsConfig) _
                    AndAlso lsConfig <> "" Then
                    lprotTaskCustom.SetValEx("Set-" & lprotTaskCustom.TaskName, lsConfig)
                    lprotTaskCustom.SetValEx("ePDMGateway-Settings", lsConfig)
                End If
            End If

        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in StoreData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

        ' This runs after the Try block, so it is also reached when saving throws.
        r_edmCmd.mbCancel = -1

    End Sub

    ''' <summary>
    ''' Updating the status variable and deleting the PDM file exclude each other. Each handler
    ''' unchecks the other box only when its own box becomes checked, so the two never loop.
    ''' </summary>
    Private Sub swfcbUpdateVar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbUpdateVar.CheckedChanged
        Me.UserPanel1.Enabled = Me.swfcbUpdateVar.Checked
        If swfcbUpdateVar.Checked = True Then
            Me.swfcbDeletePDMFile.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Appends every vault variable name in position order without clearing the list first, so a
    ''' second call would add each name again.
    ''' </summary>
    Private Sub AddVarToList()
        Dim vEpdmVavr As Global.EPDM.Interop.epdm.IEdmVariable5
        Try
            With CType(Me._riedmVault, Global.EPDM.Interop.epdm.IEdmVariableMgr5)
                Dim pos2 As Global.EPDM.Interop.epdm.IEdmPos5
                pos2 = .GetFirstVariablePosition()
                ' The position becomes null after the last variable; an empty vault adds nothing.
                While Not pos2.IsNull
                    vEpdmVavr = .GetNextVariable(pos2)
                    Me.cbEpdmArticleVar.Items.Add(vEpdmVavr.Name)
                End While
            End With
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in AddVarToList", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)
        End Try

    End Sub

    ''' <summary>
    ''' The no-replace-message option is editable only while erase is off.
    ''' </summary>
    Private Sub swfEraseFile_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles swfEraseFile.CheckedChanged
        swfcbNoMessage.Enabled = Not swfEraseFile.Checked
    End Sub

    Private Sub swfcbExportPDFDrawing_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbExportPDFDrawing.CheckedChanged
        Me.ucNamePDF2D.Enabled = Me.swfcbExportPDFDrawing.Checked
    End Sub

    Private Sub swfcbExportPDF3D_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbExportPDF3D.CheckedChanged
        Me.ucNamePDF3D.Enabled = Me.swfcbExportPDF3D.Checked
    End Sub

    Private Sub ucTaskExportDocOptionsEx_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub swfcbSearchOldFileNamed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbSearchOldFileNamed.CheckedChanged
        Me.upSearchFile.Enabled = Me.swfcbSearchOldFileNamed.Checked
    End Sub

    Private Sub UserPanel3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles UserPanel3.Paint

    End Sub

    Private Sub swfpbOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles swfpbOptions.Click
        ' The help topic comes from the clicked control's Tag, read late-bound.
        ePDMGStandard.mcmyCAD.ShowHelp(sender.tag, "", Nothing)
    End Sub

    Private Sub swfcbDeletePDMFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbDeletePDMFile.CheckedChanged
        If swfcbDeletePDMFile.Checked = True Then
            swfcbUpdateVar.Checked = False
        End If
    End Sub

    Private Sub swfcbRenameExportedFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbRenameExportedFile.CheckedChanged
        Me.upNewName.Enabled = Me.swfcbRenameExportedFile.Checked
    End Sub

    ''' <summary>
    ''' Sending all dependencies rules out renaming the exported file, so renaming is locked and
    ''' cleared while it is on.
    ''' </summary>
    Private Sub swfcbSendAllDependencies_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbSendAllDependencies.CheckedChanged
        swfcbRenameExportedFile.Enabled = Not swfcbSendAllDependencies.Checked
        If swfcbRenameExportedFile.Enabled = False Then
            swfcbRenameExportedFile.Checked = False
        End If
    End Sub
End Class
