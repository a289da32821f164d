' Edits the PDF export settings of a task (2D drawing export and 3D part export) in a user control
' that reads and writes the Configuration object of a shared TaskConfigurationManagement. LoadData
' disables the control, fills the name and folder pickers from the command's vault, then starts a
' BackgroundWorker whose DoWork copies the remaining settings into checkboxes and text boxes and
' decides whether the control is enabled again. StoreData reverses this, copying control values
' back into the configuration, serialising it and writing the string into the task properties. The
' CheckedChanged handlers keep each dependent panel enabled only while its checkbox is ticked.
Imports EPDM.Interop.epdm
Imports ePDMGatewayStandard2014
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library
Imports System.ComponentModel

Public Class ucTaskExportPDF
    Inherits System.Windows.Forms.UserControl

#Region "Variables"
    ''' <summary>
    ''' Shared configuration holder; the control changes its Configuration in place, so every value
    ''' written here is seen by whoever passed it in.
    ''' </summary>
    Private rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData)

    Dim _riedmVault As IEdmVault11
    Private _ValidatedFont As Font
    Private _DefautFont As Font
    Private _edmCmd As EdmCmd
    Private _rdmDictionaryManagement As DictionaryManagement
    Private ePDMGStandard As ePDMGatewayStandard2014.Standard
#End Region

#Region "New"
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    ''' <summary>
    ''' Constructor used by the hosting code; the vault, configuration manager, dictionary and
    ''' standard object are only stored here and used later by LoadData, StoreData and the handlers.
    ''' </summary>
    Public Sub New(ByVal v_riedmVault As IEdmVault11,
                      ByRef r_rtcmTaskConfigMng As TaskConfigurationManagement(Of TaskConfigData),
                      ByVal v_rdmDictionaryManagement As DictionaryManagement,
                      ByVal _ePDMGStandard As ePDMGatewayStandard2014.Standard)
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        _riedmVault = v_riedmVault
        rtcmTaskConfigMng = r_rtcmTaskConfigMng
        _rdmDictionaryManagement = v_rdmDictionaryManagement
        ePDMGStandard = _ePDMGStandard

    End Sub

#End Region

#Region "BackgroundWorker"
    ''' <summary>
    ''' Cancellation support is enabled so that StoreData can call CancelAsync while a load is still
    ''' running.
    ''' </summary>
    Private WithEvents BackgroundWorker1 As New BackgroundWorker With {.WorkerSupportsCancellation = True}

    Private Sub LoadDataBackground()
        BackgroundWorker1.RunWorkerAsync() ' launch the thread
    End Sub


    ''' <summary>
    ''' Runs after LoadData has set the name and folder pickers, and finishes the load by filling
    ''' every other control from the configuration.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            ' The worker thread cannot touch WinForms controls, so the handler calls itself again
            ' on the UI thread through Invoke; the worker thread waits there until that call
            ' returns, and only then exits.
            If Me.InvokeRequired Then
                Me.Invoke(New DoWorkEventHandler(AddressOf BackgroundWorker1_DoWork), sender, e)
                Exit Sub
            End If

            ePDMGStandard.mcmyCAD.TraductionsForm(Me, Me, ToolTip1)

            ' Converts an older setting: when ActivDocPublication is set it becomes
            ' PDFGenerateFile and is cleared, so the drawing checkbox filled further down already
            ' shows the converted value.
            If rtcmTaskConfigMng.Configuration.ActivDocPublication Then
                rtcmTaskConfigMng.Configuration.PDFGenerateFile = True
                rtcmTaskConfigMng.Configuration.ActivDocPublication = False
            End If

            swfcbExportPDF.Checked = rtcmTaskConfigMng.Configuration.PDFExportInFolder
            swfcbOverWriteOldVersion.Checked = rtcmTaskConfigMng.Configuration.PDFOverWriteOldVersion
            swfcbGenerateMultiSheet.Checked = rtcmTaskConfigMng.Configuration.PDFSeparateSheet

            swfcbPDFCheckConfig.Checked = rtcmTaskConfigMng.Configuration.PDFCheckConfig
            swfcbExportPDF.Checked = rtcmTaskConfigMng.Configuration.PDFExportInFolder

            swftxtFolderExport.Text = rtcmTaskConfigMng.Configuration.PDFFolderExport


            swfcbExportPDFDrawing.Checked = rtcmTaskConfigMng.Configuration.PDFGenerateFile

            swfcbSave3DPDFHeader.Checked = rtcmTaskConfigMng.Configuration.PDFExport3D_OnlyHeader
            swfcbExportPDFPart.Checked = rtcmTaskConfigMng.Configuration.PDFExport3D
            swfcbSaveFormatPDF3D.Checked = rtcmTaskConfigMng.Configuration.PDFExport3D_PDF3D

            swfcbExportPDF3D.Checked = rtcmTaskConfigMng.Configuration.PDFExport3D_PDFExportInFolder
            swfcbOverWriteOldVersion3D.Checked = rtcmTaskConfigMng.Configuration.PDFExport3D_PDFOverWriteOldVersion
            swftxtFolderExport3D.Text = rtcmTaskConfigMng.Configuration.PDFExport3D_PDFFolderExport
            swfPDFExportXML3D.Checked = rtcmTaskConfigMng.Configuration.PDFExport3D_PDFExportInfoInFile

            swfPDFExportXML.Checked = rtcmTaskConfigMng.Configuration.PDFExportInfoInFile

            ' Setting Checked raises CheckedChanged only when the value actually changes, so the
            ' handlers are called directly with Nothing to bring each dependent panel into line
            ' with the loaded values.
            swfcbExportPDF_CheckedChanged(Nothing, Nothing)
            swfcbExportPDFDrawing_CheckedChanged(Nothing, Nothing)
            swfcbExportPDFPart_CheckedChanged(Nothing, Nothing)
            swfPDFExportXML_CheckedChanged(Nothing, Nothing)

            swfcbExportPDF3D_CheckedChanged(Nothing, Nothing)
            swfPDFExportXML3D_CheckedChanged(Nothing, Nothing)

            ' LoadData left the control disabled; it is enabled again only for these three licence
            ' types and only when NomenclatureType is not Nammed, and a Migration tool setting
            ' disables it again even then.
            Select Case ePDMGStandard.mcmyCAD.TypeLicence
                Case clmyCAD.e_TypeLicence.ePDMPowerPack, clmyCAD.e_TypeLicence.ePDMPack, clmyCAD.e_TypeLicence.ePDMLibrary
                    If rtcmTaskConfigMng.Configuration.NomenclatureType = TaskConfigData.eNomenclatureType.Nammed Then
                        Me.Enabled = False
                    Else
                        Me.Enabled = True
                    End If

                    If rtcmTaskConfigMng.Configuration.Task_ToolsUsed = TaskConfigData.ToolsName.Migration Then
                        Me.Enabled = False
                    End If
                Case Else
                    Me.Enabled = False

            End Select


        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in BackgroundWorker1", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)

        End Try
    End Sub

    ''' <summary>
    ''' Raised after DoWork returns, including when the Invoke path was taken, so the redraw happens
    ''' once all controls are filled.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Me.Refresh()
    End Sub

#End Region


#Region "LoadData"
    ''' <summary>
    ''' Must run before StoreData: it loads the four name and folder pickers from r_edmCmd.mpoVault
    ''' and keeps r_edmCmd in _edmCmd, then starts the background fill.
    ''' </summary>
    Public Sub LoadData(ByVal r_edmCmd As EdmCmd)
        Try

            ' Kept disabled until DoWork has checked the licence and task settings.
            Me.Enabled = False

            Me._edmCmd = r_edmCmd
            ucfPDFName.loadData(Me._edmCmd.mpoVault, ePDMGStandard, False)
            ucfPDFFolder.loadData(Me._edmCmd.mpoVault, ePDMGStandard, False)

            ucfPDFName3D.loadData(Me._edmCmd.mpoVault, ePDMGStandard, False)
            ucfPDFFolder3D.loadData(Me._edmCmd.mpoVault, ePDMGStandard, False)

            ' The pickers are filled here on the calling thread, after loadData, rather than in
            ' DoWork.
            ucfPDFName.TextValue = rtcmTaskConfigMng.Configuration.PDFName
            ucfPDFFolder.TextValue = rtcmTaskConfigMng.Configuration.PDFFolder


            ucfPDFName3D.TextValue = rtcmTaskConfigMng.Configuration.PDFExport3D_PPDFName
            ucfPDFFolder3D.TextValue = rtcmTaskConfigMng.Configuration.PDFExport3D_PPDFFolder

            Me.LoadDataBackground()
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in LoadData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)

        End Try

    End Sub
#End Region

#Region "StoreData"
    ''' <summary>
    ''' Copies the control values back into the configuration and saves the serialised result into
    ''' the task properties that r_edmCmd.mpoExtra carries.
    ''' </summary>
    Public Sub StoreData(ByVal r_edmCmd As EdmCmd)

        Dim mpoTask As IEdmTaskProperties
        Dim vConfigString As String = ""

        Try


            ' While a load is still running the control values are incomplete, so the method asks
            ' the worker to cancel and returns before anything is copied, and mbCancel is not set
            ' on this path.
            If BackgroundWorker1.IsBusy Then
                BackgroundWorker1.CancelAsync()
                Exit Sub
            End If

            rtcmTaskConfigMng.Configuration.PDFExportInFolder = swfcbExportPDF.Checked
            rtcmTaskConfigMng.Configuration.PDFSeparateSheet = swfcbGenerateMultiSheet.Checked

            rtcmTaskConfigMng.Configuration.PDFCheckConfig = swfcbPDFCheckConfig.Checked
            rtcmTaskConfigMng.Configuration.PDFOverWriteOldVersion = swfcbOverWriteOldVersion.Checked

            rtcmTaskConfigMng.Configuration.PDFFolderExport = swftxtFolderExport.Text

            rtcmTaskConfigMng.Configuration.PDFExportInfoInFile = swfPDFExportXML.Checked
            rtcmTaskConfigMng.Configuration.PDFGenerateFile = swfcbExportPDFDrawing.Checked

            rtcmTaskConfigMng.Configuration.PDFExport3D = swfcbExportPDFPart.Checked
            rtcmTaskConfigMng.Configuration.PDFExport3D_PDF3D = swfcbSaveFormatPDF3D.Checked
            rtcmTaskConfigMng.Configuration.PDFExport3D_OnlyHeader = swfcbSave3DPDFHeader.Checked
            rtcmTaskConfigMng.Configuration.PDFExport3D_PDFOverWriteOldVersion = swfcbOverWriteOldVersion3D.Checked

            rtcmTaskConfigMng.Configuration.PDFExport3D_PDFExportInFolder = swfcbExportPDF3D.Checked
            rtcmTaskConfigMng.Configuration.PDFExport3D_PDFFolderExport = swftxtFolderExport3D.Text


            rtcmTaskConfigMng.Configuration.PDFExport3D_PDFExportInfoInFile = swfPDFExportXML3D.Checked

            ' The 3D name and folder are stored even when mpoExtra is not a task properties
            ' object, while the 2D name and folder below are stored only when it is.
            rtcmTaskConfigMng.Configuration.PDFExport3D_PPDFName = ucfPDFName3D.TextValue
            rtcmTaskConfigMng.Configuration.PDFExport3D_PPDFFolder = ucfPDFFolder3D.TextValue

            mpoTask = r_edmCmd.mpoExtra
            If Not (mpoTask Is Nothing) AndAlso Not (rtcmTaskConfigMng Is Nothing) Then
                rtcmTaskConfigMng.Configuration.PDFName = ucfPDFName.TextValue
                rtcmTaskConfigMng.Configuration.PDFFolder = ucfPDFFolder.TextValue
                rtcmTaskConfigMng.Configuration.PDFGenerateFile = swfcbExportPDFDrawing.Checked

                vConfigString = ""
                ' The string is written only when serialisation reports success and gives a
                ' non-empty result, so a failed save leaves the earlier task values unchanged.
                If rtcmTaskConfigMng.SaveConfigurationToConfigString(vConfigString) Then
                    If vConfigString <> "" Then
                        ' The same string is stored under two keys: one built from the task name,
                        ' for example "Set-" followed by the task name, and a fixed key shared by
                        ' every task.
                        mpoTask.SetValEx("Set-" & mpoTask.TaskName, vConfigString)
                        mpoTask.SetValEx("ePDMGateway-Settings", vConfigString)

                    End If
                End If
            End If
        Catch ex As Exception
            ePDMGStandard.myCAD_WriteInLog("Error in StoreData", False)
            ePDMGStandard.myCAD_WriteErrInLog(ex, Err)

        End Try
        ' Outside the Try block, so it is set on every path that reaches the end, including after
        ' a logged exception.
        r_edmCmd.mbCancel = True

    End Sub

#End Region

    ''' <summary>
    ''' Each of these handlers ties one panel's Enabled state to one checkbox; DoWork also calls
    ''' them directly to apply the loaded values.
    ''' </summary>
    Private Sub swfcbExportPDF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbExportPDF.CheckedChanged

        swfupExport.Enabled = swfcbExportPDF.Checked

    End Sub

    Private Sub swfPDFExportXML_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfPDFExportXML.CheckedChanged

        Me.UserPanel2.Enabled = swfPDFExportXML.Checked
    End Sub

    Private Sub swfcbExportPDFDrawing_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbExportPDFDrawing.CheckedChanged

        UserPanel3.Enabled = swfcbExportPDFDrawing.Checked
    End Sub

    Private Sub swfcbExportPDFPart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbExportPDFPart.CheckedChanged

        Me.UserPanel4.Enabled = swfcbExportPDFPart.Checked
    End Sub
    Private Sub swfcbExportPDF3D_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfcbExportPDF3D.CheckedChanged
        Me.swfupExport3D.Enabled = swfcbExportPDF3D.Checked
    End Sub

    Private Sub swfPDFExportXML3D_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfPDFExportXML3D.CheckedChanged

        Me.UserPanel7.Enabled = swfPDFExportXML3D.Checked
    End Sub

    Private Sub ucTaskExportPDF_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' The Tag of the clicked control is read through late binding and passed to ShowHelp as its
    ''' first argument.
    ''' </summary>
    Private Sub swfpbOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swfpbOptions.Click
        ePDMGStandard.mcmyCAD.ShowHelp(sender.tag, "", Nothing)
    End Sub
End Class
