' Converts vault files to PDF in a SolidWorks session and publishes each result either into the
' vault or into an export folder. ConvertAllFiles and ConvertFile first fetch the files and their
' dependencies locally, then start SolidWorks through InitSW, which also zeroes two PDM warning
' values in the registry and adjusts SolidWorks preferences; Release writes those settings back
' and shuts SolidWorks down. Each file passes through ConverteFileToPDF, which builds its final
' and temporary paths with ComputePath, exports through SWGeneratePDF and GenerateAs, and hands
' the produced temporary PDFs to CopyPDFToFinalyPath. The fields swapp, blSeparateSheet,
' PDFCheckConfig and stInfoGateway carry state between these calls, and stInfoGateway grows across
' every file converted by one instance.
Option Strict Off

Imports EPDM.Interop.epdm
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Web
Imports ePDMGatewayStandard2014
Imports System.Threading
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library

Friend Class GeneratePDF

    'SW CONVERSION OPTIONS -------------------------------------------
    Dim swOptionTiffCapture As Integer
    ''' <summary>
    ''' Together with swOptionTiffCapture above, these fields hold SolidWorks integer preferences 6,
    ''' 7 and 9 as InitSW found them, so that Release can write the original values back.
    ''' </summary>
    Dim swOptionJPGCapture As Integer
    Dim swOptionTiffDPI As Integer

    ''' <summary>
    ''' The default 1 equals the fallback InitSW uses when a registry value is missing; Release
    ''' writes these fields back, so when InitSW created the key or never ran, both warnings end up
    ''' set to 1.
    ''' </summary>
    Dim infoKeyOptionModifyWarning As Integer = 1
    Dim infoKeyOptionReadOnlyWarning As Integer = 1
    '-----------------------------------------------------------------

    Private Const _vsbDEBUG As Boolean = False

    ''' <summary>
    ''' Vault and command supplied to the constructor; the command's mlParentWnd is the parent
    ''' window for every vault call that can raise a dialog.
    ''' </summary>
    Private _riedmOnCmdVault As IEdmVault11
    Private _riedmCmdMgr As IEdmCmdMgr5
    Private _redmCmd As EdmCmd
    ''' <summary>
    ''' Set only by ComputePath when it fails with an exception; nothing in this class reads it
    ''' back.
    ''' </summary>
    Private _rssLastErrorMessage As String

    ''' <summary>
    ''' Progress text that the conversion steps append to and that is never cleared here, so after
    ''' ConvertAllFiles it holds the messages for every processed file.
    ''' </summary>
    Public stInfoGateway As String

    Private myPDMStandard As ePDMGatewayStandard2014.Standard
    Private myPDMSolidWorks As ePDMGatewaySolidworks2014.SolidWorks

#Region "PRINT-Objects (delegate)"
    ''' <summary>
    ''' InitSW passes this to GetSolidWorks3; Release kills it when it is set, together with helper
    ''' processes matched by name.
    ''' </summary>
    Private oProcessSW As System.Diagnostics.Process
#Region "SolidWorks"
    ''' <summary>
    ''' The running SolidWorks instance: Nothing before InitSW and again after Release, which is how
    ''' ConvertFile decides whether a session must be started.
    ''' </summary>
    Dim swapp As SolidWorks.Interop.sldworks.SldWorks
#End Region

#End Region

    ''' <summary>
    ''' Only stores the given references and the PDFCheckConfig flag; SolidWorks is not started
    ''' until InitSW. Any failure is logged and swallowed, so the object can exist half initialised.
    ''' </summary>
    Public Sub New(ByVal v_riedmOnCmdVault As IEdmVault11, ByVal v_redmCmd As EdmCmd, ByVal _myPDMStandard As ePDMGatewayStandard2014.Standard, ByVal _PDFCheckConfig As Boolean)
        Try
            _riedmOnCmdVault = v_riedmOnCmdVault
            _redmCmd = v_redmCmd
            myPDMStandard = _myPDMStandard
            PDFCheckConfig = _PDFCheckConfig
            ' The SolidWorks helper is built with fixed arguments that are passed through as they
            ' stand.
            myPDMSolidWorks = New ePDMGatewaySolidworks2014.SolidWorks("VELNONOR2013", Nothing, "")

        Catch E As Exception
            Call myPDMStandard.myCAD_WriteInLog("Error in New", False)
            Call myPDMStandard.myCAD_WriteErrInLog(E, Err)
        End Try

    End Sub

    ''' <summary>
    ''' Pairs a PDF written to its temporary path with the path it must finally be published to; a
    ''' drawing split into sheets yields one instance per sheet, otherwise one per file.
    ''' </summary>
    Public Class GeneratedFile
        Public Sub New(ByVal v_stmpFinalPdfPath As String, ByVal v_sFinalPdfFullPath As String)
            _stmpFinalPdfPath = v_stmpFinalPdfPath
            _sFinalPdfFullPath = v_sFinalPdfFullPath
        End Sub
        Private _stmpFinalPdfPath As String
        Private _sFinalPdfFullPath As String

        Public ReadOnly Property TempPdfPath As String
            Get
                Return _stmpFinalPdfPath
            End Get
        End Property

        Public ReadOnly Property FinalPdfFullPath As String
            Get
                Return _sFinalPdfFullPath
            End Get
        End Property
    End Class

    ''' <summary>
    ''' One file to convert, with its parent folder, an optional configuration, name and folder
    ''' patterns, and the overwrite rule used when publishing; after a temporary-only conversion it
    ''' also carries the generated PDFs.
    ''' </summary>
    Public Class FileAndParent
        Implements IEqualityComparer(Of FileAndParent)

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Without a configuration argument the configuration is the empty string, so GenerateAs
        ''' activates no configuration and, with PDFCheckConfig on, only matches views whose
        ''' referenced configuration is empty.
        ''' </summary>
        Public Sub New(ByVal v_riedmFile As IEdmFile5, ByVal v_riedmParentFolder As IEdmFolder5, ssName As String, ssFolder As String, ByVal _OverWriteOldVersion As Boolean)
            _riedmFile = v_riedmFile
            _riedmParentFolder = v_riedmParentFolder
            _ssName = ssName
            _ssFolder = ssFolder
            OverWriteOldVersion = _OverWriteOldVersion
            _stConfiguration = ""
        End Sub

        Public Sub New(ByVal v_riedmFile As IEdmFile5, ByVal v_riedmParentFolder As IEdmFolder5, ByVal stConfiguration As String, ssName As String, ssFolder As String, ByVal _OverWriteOldVersion As Boolean)
            _riedmFile = v_riedmFile
            _riedmParentFolder = v_riedmParentFolder
            _stConfiguration = stConfiguration
            _ssName = ssName
            _ssFolder = ssFolder
            OverWriteOldVersion = _OverWriteOldVersion
        End Sub

        Private _riedmFile As IEdmFile5
        Private _riedmParentFolder As IEdmFolder5
        Private _stConfiguration As String

        ''' <summary>
        ''' Name and folder patterns; ComputePath replaces every text enclosed in a pair of '|'
        ''' characters with a field value from FieldConverter2.
        ''' </summary>
        Public Property _ssName As String
        Public Property _ssFolder As String


        ''' <summary>
        ''' Chooses the publishing route in CopyPDFToFinalyPath: True deletes any existing vault PDF
        ''' and adds the new one, False checks the existing one out and overwrites its content.
        ''' ConvertFile always passes True.
        ''' </summary>
        Public Property OverWriteOldVersion As Boolean

        Public ReadOnly Property configuration As String
            Get
                Return _stConfiguration
            End Get
        End Property

        ''' <summary>
        ''' Stays Nothing unless ConverteFileToPDF runs with blTemporayOnly set, which stores the
        ''' generated list here for the caller.
        ''' </summary>
        Private _glGeneratedFiles As List(Of GeneratedFile)
        Public Property glGeneratedFiles As List(Of GeneratedFile)
            Get
                Return _glGeneratedFiles
            End Get
            Set(value As List(Of GeneratedFile))
                _glGeneratedFiles = value
            End Set
        End Property

        Public ReadOnly Property EpdmFile As IEdmFile5
            Get
                Return _riedmFile
            End Get
        End Property

        Public ReadOnly Property ParentFolder As IEdmFolder5
            Get
                Return _riedmParentFolder
            End Get
        End Property

        ''' <summary>
        ''' Two entries are equal when they are the same object, or when both refer to the same
        ''' vault file ID and have the same configuration text compared case-sensitively; a Nothing
        ''' on only one side gives False. The same file in two configurations therefore counts as
        ''' two entries.
        ''' </summary>
        Public Overloads Function Equals(ByVal x As FileAndParent, ByVal y As FileAndParent) As Boolean Implements System.Collections.Generic.IEqualityComparer(Of FileAndParent).Equals
            If (x Is y) Then Return True

            If (((x Is Nothing) OrElse (y Is Nothing))) Then Return False
            Return (x.EpdmFile.ID = y.EpdmFile.ID) AndAlso x.configuration = y.configuration
        End Function

        Public Overloads Function GetHashCode(ByVal obj As FileAndParent) As Integer Implements System.Collections.Generic.IEqualityComparer(Of FileAndParent).GetHashCode

        End Function
    End Class

    ''' <summary>
    ''' Converts and publishes every entry in order and returns True only when all of them
    ''' succeeded; it stops at the first failed file, and Release runs on every exit path, including
    ''' cancellation and exceptions.
    ''' </summary>
    Public Function ConvertAllFiles(ByVal v_gliedmFilesAndParents As List(Of FileAndParent), _blSeparateSheet As Boolean, ByVal oTaskInstance As IEdmTaskInstance, ByVal _blPDF3D As Boolean) As Boolean

        Dim blErrorFound As Boolean

        Try
            ' Stored in the field because ConverteFileToPDF reads the field rather than taking a
            ' parameter.
            blSeparateSheet = _blSeparateSheet
            Try
                ' Collects the local paths of all entries, extends the list with their
                ' dependencies and fetches the versions into the local cache; a failure in this
                ' step is only logged, and conversion continues with whatever is present locally.
                Call myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg001"), False)
                Dim gl_ssFilename As New List(Of String)

                For Each tmpFileAndParent In v_gliedmFilesAndParents.ToArray

                    gl_ssFilename.Add(tmpFileAndParent.EpdmFile.GetLocalPath(tmpFileAndParent.ParentFolder.ID))
                Next
                gl_ssFilename = myPDMStandard.mcPdm.AddDependenciesToList(gl_ssFilename, _riedmOnCmdVault)
                myPDMStandard.mcPdm.GetVersion(gl_ssFilename, _riedmOnCmdVault)
            Catch E As Exception
                Call myPDMStandard.myCAD_WriteInLog("Error in DoWork", False)
                Call myPDMStandard.myCAD_WriteErrInLog(E, Err)
            End Try

            ' Always starts a new SolidWorks session for the batch, unlike ConvertFile which
            ' reuses an existing one.
            InitSW()

            ' Progress runs from 0 to the entry count and is advanced after each file, e.g. with 3
            ' entries the position goes 1, 2, 3.
            oTaskInstance.SetProgressRange(v_gliedmFilesAndParents.Count, 0, myPDMStandard.mcmyCAD.Traduction2("msg079"))

            For Ndx As Integer = 0 To v_gliedmFilesAndParents.Count() - 1
                ' Called without the temporary-only flag, so each PDF is also copied to its final
                ' location.
                If (ConverteFileToPDF(v_gliedmFilesAndParents(Ndx), _blPDF3D) = False) Then
                    blErrorFound = True
                    Exit For
                End If

                Try

                    ' Asks the helper to free memory for processes filtered by "SLDWORKS" between
                    ' files; a failure only produces a log line.
                    Dim myfilter As New List(Of String)
                    myfilter.Add("SLDWORKS")
                    myPDMStandard.mcStandard.FreesMemory(myfilter)
                Catch
                    Call myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg005"), False)
                End Try

                'Avancemment
                oTaskInstance.SetProgressPos(Ndx + 1, myPDMStandard.mcmyCAD.Traduction2("msg079"))

                ' Cancellation is checked only after a file finishes, so the current file is
                ' always completed before the task stops.
                If oTaskInstance.GetStatus() = EdmTaskStatus.EdmTaskStat_Cancelled Then
                    '    ' Task has been cancelled
                    '    ' User must press reset in the Task Manager to restart the 
                    '    ' task, so exit with message indicating that the user cancelled it.
                    Call myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("msg231"), False)
                    Call Release()
                    Return False

                End If
                '-----------------------------------------------------

            Next

            Call Release()
            If blErrorFound = True Then
                Return False
            End If
            Return True
        Catch E As Exception
            Call myPDMStandard.myCAD_WriteInLog("Erreur in ConvertAllFiles: " & vbCrLf & E.Message, False)
            Call Release()
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Set by the constructor; when True, GenerateAs skips drawing sheets that contain no view
    ''' referencing the requested configuration while splitting sheets.
    ''' </summary>
    Dim PDFCheckConfig As Boolean = False

    ''' <summary>
    ''' Converts a single file to a temporary PDF only and returns its path, or "" on any failure.
    ''' SolidWorks is started only when swapp is Nothing and is not released here, so the caller
    ''' owns the session and the temporary file.
    ''' </summary>
    Public Function ConvertFile(ofile As IEdmFile5, ofolder As IEdmFolder5, _blSeparateSheet As Boolean, ByVal _blPDF3D As Boolean, ByVal stName As String, ByVal stFolder As String) As String

        Dim blErrorFound As Boolean

        Try
            blSeparateSheet = _blSeparateSheet
            Dim tmpFileAndParent As FileAndParent
            Try
                Call myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg001"), False)
                Dim gl_ssFilename As New List(Of String)

                gl_ssFilename.Add(ofile.GetLocalPath(ofolder.ID))

                gl_ssFilename = myPDMStandard.mcPdm.AddDependenciesToList(gl_ssFilename, _riedmOnCmdVault)
                myPDMStandard.mcPdm.GetVersion(gl_ssFilename, _riedmOnCmdVault)
            Catch E As Exception
                Call myPDMStandard.myCAD_WriteInLog("Error in DoWork", False)
                Call myPDMStandard.myCAD_WriteErrInLog(E, Err)
            End Try

            ' Lets repeated calls on one instance share a single SolidWorks session.
            If swapp Is Nothing Then
                InitSW()
            End If


            ' The entry is built with OverWriteOldVersion True and no configuration; since the
            ' temporary-only flag is passed, the overwrite rule is never used on this path.
            tmpFileAndParent = New FileAndParent(ofile, ofolder, stName, stFolder, True)
            If (ConverteFileToPDF(tmpFileAndParent, _blPDF3D, True) = False) Then
                blErrorFound = True
            End If

            Try
                Dim myfilter As New List(Of String)
                myfilter.Add("SLDWORKS")
                myPDMStandard.mcStandard.FreesMemory(myfilter)
            Catch
                Call myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg005"), False)
            End Try

            If blErrorFound = True Then
                Return ""
            End If
            ' For a drawing split into sheets only the first sheet's temporary path is returned.
            ' When the conversion succeeded because the final path still contained "@",
            ' glGeneratedFiles stays Nothing, this access throws and the catch below returns "".
            Return tmpFileAndParent.glGeneratedFiles(0).TempPdfPath
        Catch E As Exception
            Call myPDMStandard.myCAD_WriteInLog("Erreur in ConvertAllFiles: " & vbCrLf & E.Message, False)
            Return ""
        End Try

    End Function


    ''' <summary>
    ''' Prepares the machine for unattended conversion: it saves and zeroes the ModifyWarning and
    ''' ReadOnlyWarning values under the current user's key, creating the key when absent, then
    ''' starts SolidWorks and saves the preferences that Release will restore. Registry errors are
    ''' swallowed so a session still starts.
    ''' </summary>
    Public Sub InitSW()

        Dim infoKey As RegistryKey = Nothing
        Dim cpKey As String

#Region "Set solid works key information options modify warning and readonly warning"
        cpKey = "Software\Solidworks\Applications\PDMWorks Enterprise\PDMSW\Options"
        Try
            infoKey = Registry.CurrentUser.OpenSubKey(cpKey, True)
            If Not infoKey Is Nothing Then

                ' The current values are read before they are overwritten so Release can put them
                ' back; a missing value reads as 1.
                infoKeyOptionModifyWarning = CInt(infoKey.GetValue("ModifyWarning", 1))
                infoKeyOptionReadOnlyWarning = CInt(infoKey.GetValue("ReadOnlyWarning", 1))
                infoKey.SetValue("ModifyWarning", 0)
                infoKey.SetValue("ReadOnlyWarning", 0)
            Else

                ' When the key did not exist, the saved fields keep their previous values (1 by
                ' default), so Release later writes 1 into the newly created key.
                infoKey = Registry.CurrentUser.CreateSubKey(cpKey)
                infoKey.SetValue("ModifyWarning", 0)
                infoKey.SetValue("ReadOnlyWarning", 0)
            End If
        Catch E As Exception
        End Try
        ' The key is closed whether the block above succeeded or threw.
        If infoKey IsNot Nothing Then infoKey.Close()
#End Region

        ' The arguments are passed through to the helper as they stand; the returned instance is
        ' the one every export in this class uses.
        swapp = myPDMSolidWorks.mcSolidWorks.GetSolidWorks3(-1, SolidWorks.Interop.swconst.swDocTemplateTypes_e.swDocTemplateTypeInContext, False, False, True, Nothing, True, oProcessSW)
        swapp.CommandInProgress = True
        swapp.EnableBackgroundProcessing = True
        swapp.TaskPaneIsPinned = False
        ' The window is made visible with a fixed 600 by 600 frame; SWGeneratePDF sets
        ' CommandInProgress and Visible again before each export.
        swapp.Visible = True
        swapp.FrameHeight = 600
        swapp.FrameWidth = 600

        ' Read before anything is changed, so the values stored are the user's originals for this
        ' session.
        swOptionTiffCapture = swapp.GetUserPreferenceIntegerValue(6)
        swOptionJPGCapture = swapp.GetUserPreferenceIntegerValue(7)
        swOptionTiffDPI = swapp.GetUserPreferenceIntegerValue(9)

        swapp.SetUserPreferenceIntegerValue(7, 1)
        ' Preference 9 is only raised, never lowered: e.g. 150 becomes 200 while 300 stays 300.
        If swOptionTiffDPI < 200 Then
            swapp.SetUserPreferenceIntegerValue(9, 200)
        End If
    End Sub

    ''' <summary>
    ''' Undoes InitSW: writes the saved registry values back, then, unless blKill is set, restores
    ''' the three preferences and asks SolidWorks to exit. After that, when oProcessSW is set, that
    ''' process and every process named sldexitapp, vsjitdebugger or DW20 on the machine are killed.
    ''' blKill is used before restarting SolidWorks after a failed export.
    ''' </summary>
    Public Sub Release(Optional ByVal blKill As Boolean = False)
        Dim infoKey As RegistryKey = Nothing
        Dim cpKey As String
#Region "Reset solidworks options modify warning and readonly warning"
        cpKey = "Software\Solidworks\Applications\PDMWorks Enterprise\PDMSW\Options"
        Try
            infoKey = Registry.CurrentUser.OpenSubKey(cpKey, True)
            If Not infoKey Is Nothing Then
                ' Writes back whatever the fields hold, which is 1 when InitSW found no value or
                ' never ran.
                infoKey.SetValue("ModifyWarning", infoKeyOptionModifyWarning)
                infoKey.SetValue("ReadOnlyWarning", infoKeyOptionReadOnlyWarning)
            End If
        Catch E As Exception
        End Try
        If infoKey IsNot Nothing Then infoKey.Close()
#End Region

        ' With blKill the preferences are not restored through the instance, since it is about to
        ' be killed anyway.
        If Not blKill Then
            Try

                If Not swapp Is Nothing Then
                    Try
                        ' The preferences are restored before ExitApp because they can only be set
                        ' through a live instance.
                        swapp.SetUserPreferenceIntegerValue(6, swOptionTiffCapture)
                        swapp.SetUserPreferenceIntegerValue(7, swOptionJPGCapture)
                        swapp.SetUserPreferenceIntegerValue(9, swOptionTiffDPI)

                        swapp.ExitApp()

                        swapp = Nothing
                    Catch E As Exception
                    End Try

                End If
            Catch E As Exception

            End Try
        End If
        Try
            ' The name-based kills run only when a SolidWorks process reference exists, and each
            ' kill failure is ignored.
            If Not oProcessSW Is Nothing Then
                Try
                    oProcessSW.Kill()
                Catch exKill As Exception
                End Try
                KillProcessByName("sldexitapp")
                KillProcessByName("vsjitdebugger")
                KillProcessByName("DW20")
            End If
        Catch ex As Exception

        End Try
        ' Cleared on every path, so the next ConvertFile call starts a new session through InitSW.
        swapp = Nothing
    End Sub

    ''' <summary>
    ''' Converts one entry and, unless blTemporayOnly is set, publishes it. It returns True when the
    ''' PDFs were published, when a temporary-only conversion produced at least one PDF, or when the
    ''' computed final path still contains "@"; every other outcome, including path, fetch, export
    ''' or copy failures, returns False.
    ''' </summary>
    Private Function ConverteFileToPDF(ByVal tmpFileAndParent As FileAndParent, ByVal blPDF3D As Boolean, Optional ByVal blTemporayOnly As Boolean = False) As Boolean
        Dim p As System.Diagnostics.Process = System.Diagnostics.Process.GetCurrentProcess()

        Dim riedmFile As IEdmFile5
        Dim riedmFolder As IEdmFolder5
        Dim sFilePath As String

        Dim sFinalPdfComputedFullPath As String = ""
        Dim sTmpFinalPdfComputedFullPath As String = ""
        Dim gliFinalFiles As New List(Of GeneratedFile)
        Dim bRet As Boolean

        Dim fc2RefFile As FieldConverter2
        Dim stCommentConvert As String = ""
        Dim stCommentError As String = ""

        Try

            riedmFile = tmpFileAndParent.EpdmFile
            riedmFolder = tmpFileAndParent.ParentFolder

            ' Clears the local cache of the file's parent folder before the copy below, so the
            ' vault version is fetched again rather than reused.
            Dim myClearLocalCache As IEdmClearLocalCache = _riedmOnCmdVault.CreateUtility(EdmUtility.EdmUtil_ClearLocalCache)
            myClearLocalCache.AddFolder(riedmFolder.ID, True)
            myClearLocalCache.CommitClear(Nothing)


            ' Supplies the field values that ComputePath substitutes into the name and folder
            ' patterns.
            fc2RefFile = New FieldConverter2(riedmFile, riedmFolder, "@", Nothing, myPDMStandard, False, Nothing, -1, False)


            ' Used both as the format name in messages and as the extension ComputePath appends,
            ' giving paths ending in ".PDF".
            Dim tmpPrintFormat As String = "PDF"

            stInfoGateway &= myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg010") & tmpFileAndParent.EpdmFile.Name & vbCrLf

            sFilePath = riedmFile.GetLocalPath(riedmFolder.ID)

            ' A False from ComputePath has already been logged there; this function then returns
            ' False without touching the file.
            If ComputePath(tmpFileAndParent, fc2RefFile, tmpPrintFormat, sFinalPdfComputedFullPath, sTmpFinalPdfComputedFullPath) Then
                myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg011"), False)
                ' A file not checked out is fetched in its current version; if that fails, a
                ' second attempt with another flag is made, and only a second failure aborts this
                ' file.
                If (riedmFile.IsLocked = False) Then
                    Try
                        riedmFile.GetFileCopy(_redmCmd.mlParentWnd, riedmFile.CurrentVersion, riedmFolder.ID, 4)
                    Catch E As Exception
                        myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg013") & E.Message, False)
                        myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg014"), False)

                        Try
                            riedmFile.GetFileCopy(_redmCmd.mlParentWnd, riedmFile.CurrentVersion, riedmFolder.ID, 20)
                        Catch err As Exception
                            stCommentConvert = myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg015") & err.Message
                            Return False
                        End Try
                    End Try

                Else

                    ' A file checked out on this computer is left as it is locally, so its local
                    ' edits are what gets exported; one checked out elsewhere is fetched like an
                    ' unlocked file.
                    If (riedmFile.LockedOnComputer <> My.Computer.Name) Then
                        Try
                            riedmFile.GetFileCopy(_redmCmd.mlParentWnd, riedmFile.CurrentVersion, riedmFolder.ID, 4)
                        Catch E As Exception
                            myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg013") & E.Message, False)
                            myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg014"), False)

                            Try
                                riedmFile.GetFileCopy(_redmCmd.mlParentWnd, riedmFile.CurrentVersion, riedmFolder.ID, 20)
                            Catch err As Exception
                                stCommentConvert = myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg015") & err.Message
                                Return False
                            End Try
                        End Try
                    End If
                End If

                'Verifications
                Try
                    Dim blErrorConvert As Boolean = False
                    stCommentError = ""

                    ' A final path still containing "@" is treated as nothing to publish: no PDF
                    ' is generated and the file counts as a success.
                    If sFinalPdfComputedFullPath.Contains("@") Then
                        stInfoGateway &= myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg068") & vbCrLf

                        Return True
                    End If

                    ' blErrorConvert comes back True when SWGeneratePDF or GenerateAs failed in a
                    ' way a fresh SolidWorks session may cure.
                    gliFinalFiles = SWGeneratePDF(sFilePath, sFinalPdfComputedFullPath, sTmpFinalPdfComputedFullPath, tmpPrintFormat, blSeparateSheet, stCommentError, blErrorConvert, tmpFileAndParent.configuration, blPDF3D)

                    ' Exactly one retry: SolidWorks is killed without restoring preferences,
                    ' started again, and the export is repeated; the result of the second attempt
                    ' is accepted whatever blErrorConvert then holds.
                    If blErrorConvert Then
                        stCommentError = ""

                        stInfoGateway &= myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg016") & vbCrLf

                        Call Release(True)
                        Call InitSW()

                        gliFinalFiles = SWGeneratePDF(sFilePath, sFinalPdfComputedFullPath, sTmpFinalPdfComputedFullPath, tmpPrintFormat, blSeparateSheet, stCommentError, blErrorConvert, tmpFileAndParent.configuration, blPDF3D)


                    End If
                    ' Nothing and an empty list both mean no PDF was produced, which fails this
                    ' file.
                    If gliFinalFiles IsNot Nothing AndAlso gliFinalFiles.Count <> 0 Then
                        stInfoGateway &= myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg017") & vbCrLf
                    Else
                        stInfoGateway &= myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg018") & vbCrLf
                        stCommentConvert &= myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg018") & vbCrLf

                        If stCommentError <> "" Then
                            stCommentConvert &= "<BR>" & myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg019") + stCommentError
                        End If
                        Return False
                    End If
                Catch E As Exception
                    myPDMStandard.myCAD_WriteErrInLog(E, Err)
                    Return False
                End Try

                ' Temporary-only mode stops here: the list is handed to the caller through the
                ' entry, and neither copying nor deletion of the temporary files happens.
                If blTemporayOnly Then
                    tmpFileAndParent.glGeneratedFiles = gliFinalFiles
                    Return True
                End If

                ' bRet stays False when the list is empty, which leads to the failure log at the
                ' end.
                If gliFinalFiles IsNot Nothing AndAlso gliFinalFiles.Count <> 0 Then
                    bRet = CopyPDFToFinalyPath(gliFinalFiles, sFinalPdfComputedFullPath, sTmpFinalPdfComputedFullPath, riedmFile, riedmFolder, tmpFileAndParent.OverWriteOldVersion)
                    If bRet = True Then
                        stInfoGateway &= myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg026") & vbCrLf

                    Else
                        stInfoGateway &= myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg027") & vbCrLf
                    End If
                End If

                'Suppression du Fichier Temporaire dans Temp 
                If System.IO.File.Exists(sTmpFinalPdfComputedFullPath) Then
                    myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg028"), False)
                    Try
                        System.IO.File.Delete(sTmpFinalPdfComputedFullPath)
                        myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg029"), False)
                    Catch ex As Exception
                        myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg030") & ex.StackTrace, False)
                    End Try
                End If
                If gliFinalFiles IsNot Nothing AndAlso gliFinalFiles.Count <> 0 Then
                    If bRet = True Then
                        myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg031"), False)
                        stCommentConvert &= myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg032") & sFinalPdfComputedFullPath
                        ' Export remarks are appended unless they begin with "ok" in any letter
                        ' case.
                        If stCommentError <> "" AndAlso Left(stCommentError, 2).ToLower <> "ok" Then
                            stCommentConvert &= "<BR>" & myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg033") + stCommentError
                        End If
                        Return True
                    End If


                End If
                ' Reached when publishing reported failure, after the temporary file has been
                ' removed.
                myPDMStandard.myCAD_WriteInLog(String.Format(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg035"), Path.GetFileName(sTmpFinalPdfComputedFullPath)), False)
                Return False
            End If
            Return False

        Catch e As Exception 'Need to release references
            myPDMStandard.myCAD_WriteInLog("Error in GenerateDoc", False)
            myPDMStandard.myCAD_WriteErrInLog(e, Err)
            Return False
        End Try

    End Function

    Dim blSeparateSheet As Boolean = False

    ''' <summary>
    ''' Publishes every generated PDF into the folder of the final path. Inside the vault the PDF is
    ''' either replaced by a new vault file or checked out, overwritten and checked in; outside the
    ''' vault it is copied through the export helper. The return value is the outcome for the last
    ''' processed file only, and stays False when the target folder does not exist on disk.
    ''' </summary>
    Private Function CopyPDFToFinalyPath(ByVal glsFiles As List(Of GeneratedFile), ByVal sFinalPdfComputedFullPath As String, ByVal sTempPdfComputedFullPath As String,
                                         ByVal riedmFile As IEdmFile5, ByVal riedmParentFolder As IEdmFolder5, ByVal blOverwirte As Boolean) As Boolean

        ' All generated files share this directory; GenerateAs builds per-sheet final paths in the
        ' same folder as the main final path.
        Dim sDirPdfComputedPath As String = IO.Path.GetDirectoryName(sFinalPdfComputedFullPath)

        ' The helper is asked to create the folder first; whether it exists is then checked on
        ' disk, and a missing folder skips both publishing routes.
        myPDMStandard.mcPdm.CheckAndCreateFolder(sDirPdfComputedPath, _riedmOnCmdVault)


        Dim bExist As Boolean = IO.Directory.Exists(sDirPdfComputedPath)
        ' Whether the target is in the vault is decided by a case-insensitive substring test
        ' against the vault root path followed by "\".
        Dim bIsPdfInVault As Boolean = Tools.IsPathInFolder(sDirPdfComputedPath, _riedmOnCmdVault.RootFolderPath)
        Dim bRet As Boolean
        Dim iedmFilePDF As IEdmFile6
        Dim iedmFolderPDF As IEdmFolder6

        For Each gen In glsFiles


            Dim sFinalPdfFullPath As String = gen.FinalPdfFullPath
            Dim stmpFinalPdfComputedFullPath As String = gen.TempPdfPath
            myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg037"), False)
            Dim iedmSecondaryFilePDF As IEdmFile6

            ' 'Si le doc ne correspond a aucun fichier dans le cofre , le fichier est dans un dossier avalible pour publication
            ' Je recupere mon fichier 
            If bExist Then
                If bIsPdfInVault Then
                    myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg038"), False)
                    iedmFolderPDF = Nothing
                    ' GetFileFromPath gives Nothing when no vault file exists at that path; a
                    ' local file of the same name is then deleted so the new file can be added in
                    ' its place.
                    iedmFilePDF = _riedmOnCmdVault.GetFileFromPath(sFinalPdfFullPath, iedmFolderPDF)
                    If (iedmFilePDF Is Nothing) Then
                        DeleteLocalFile(sFinalPdfFullPath)
                    End If

                    ' Overwrite mode removes the existing vault file and adds the new PDF as a
                    ' fresh vault file.
                    If blOverwirte Then

                        If iedmFilePDF IsNot Nothing AndAlso iedmFolderPDF IsNot Nothing Then

                            Try
                                Dim tmpid As Long = iedmFilePDF.ID
                                ' Cleared before deleting so that AddNeutralFile receives Nothing
                                ' and fills it with the newly added file.
                                iedmFilePDF = Nothing
                                iedmFolderPDF.DeleteFile(_redmCmd.mlParentWnd, tmpid, True)

                                myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg039"), False)
                            Catch ex As Exception
                                myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg039") + ": " + ex.StackTrace, False)
                            End Try

                        End If

                        ' Only one missing folder level is created: for a target ...\A\B where A
                        ' itself is not in the vault, the parent lookup gives Nothing and the
                        ' folder stays Nothing.
                        If iedmFolderPDF Is Nothing Then
                            iedmFolderPDF = _riedmOnCmdVault.GetFolderFromPath(sDirPdfComputedPath)
                            If iedmFolderPDF Is Nothing Then
                                Dim iedmParentPDF As IEdmFolder5 = _riedmOnCmdVault.GetFolderFromPath(IO.Path.GetDirectoryName(sDirPdfComputedPath))
                                If iedmParentPDF IsNot Nothing Then
                                    iedmFolderPDF = iedmParentPDF.AddFolder(_redmCmd.mlParentWnd, IO.Path.GetFileName(sDirPdfComputedPath))
                                End If
                            End If
                        End If

                        ' The vault file takes the temporary file's name, which matches the final
                        ' name because ComputePath uses the same file name for both paths, e.g.
                        ' X-1.PDF in both places, or X-1-02.PDF for a second sheet.
                        AddNeutralFile(stmpFinalPdfComputedFullPath, iedmFolderPDF, iedmFilePDF)
                    Else

                        ' Without overwrite the existing vault file is checked out before its
                        ' content is replaced; a lock failure is logged and the overwrite is still
                        ' attempted.
                        If iedmFolderPDF IsNot Nothing Then
                            Try
                                If iedmFilePDF IsNot Nothing Then
                                    iedmFilePDF.LockFile(iedmFolderPDF.ID, _redmCmd.mlParentWnd)

                                    myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg040"), False)
                                End If
                            Catch ex As Exception
                                myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg040") + ex.StackTrace, False)
                            End Try

                        End If

                        myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg041"), False)
                        ' Adds the file when no vault file was found, otherwise copies the
                        ' temporary PDF over the checked-out local file.
                        OverWriteNeutralFile(iedmFilePDF, iedmSecondaryFilePDF, stmpFinalPdfComputedFullPath, iedmFolderPDF, sFinalPdfFullPath)
                    End If

                    ' Checks the PDF in with a fixed comment; if no vault file could be found or
                    ' added, iedmFilePDF is Nothing, the call throws, and this file counts as
                    ' failed.
                    Try
                        ' necessaire seulement si le document PDF etait deja present dans le coffre et non telecharger.
                        Dim fc2 As FieldConverter2 = New FieldConverter2(riedmFile, riedmParentFolder, "@", Nothing, myPDMStandard, False, Nothing, -1, False)
                        Dim fc2PDF As FieldConverter2 = New FieldConverter2(iedmFilePDF, iedmFolderPDF, "", Nothing, myPDMStandard, False, Nothing, -1, False)

                        iedmFilePDF.UnlockFile(_redmCmd.mlParentWnd, myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg043"))
                        If iedmSecondaryFilePDF IsNot Nothing Then
                            iedmSecondaryFilePDF.UnlockFile(_redmCmd.mlParentWnd, myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg043"))
                        End If

                        myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg044") & myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg045"), False)
                        bRet = True

                    Catch E As Exception
                        bRet = False
                        myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg044") & myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg020") & E.StackTrace, False)
                    End Try
                    ' Vault targets are finished here and must not fall through to the
                    ' export-folder copy below.
                    Continue For
                End If
            End If

            'Si le doc ne correspond a aucun fichier dans le cofre et dossier non valide , le fichier est dans un dossier non valid?
            ' Je recupere mon fichier 
            If bExist AndAlso bIsPdfInVault = False Then
                myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg046"), False)
                bRet = myPDMStandard.mcmyCAD.CopyTempFileInFolderExport(_riedmOnCmdVault, stmpFinalPdfComputedFullPath, sFinalPdfFullPath)

            End If
        Next

        Return bRet
    End Function


    ''' <summary>
    ''' Clears read-only and other attributes first so that Delete does not fail on them; any error
    ''' is ignored and the file may remain.
    ''' </summary>
    Private Sub DeleteLocalFile(ByVal stFile As String)

        If File.Exists(stFile) Then
            Try
                Dim infile As New System.IO.FileInfo(stFile)
                infile.Attributes = FileAttributes.Normal
                infile.Delete()
            Catch ex As Exception

            End Try

        End If
    End Sub

    ' cette fonction copie le pdf final dans sont emplacement
    Private Function CopyFilePDF(ByVal sFinalPdfFullPath As String, _
                                  ByVal stmpFinalPdfComputedFullPath As String) As Boolean
        ' Up to three outer attempts; each deletes an existing read-only target, then copies with
        ' up to three inner tries 200 ms apart. A failed attempt is logged and followed by a
        ' one-second pause.
        Dim iBoucleMax As Integer = 3
        Dim swTmpFinalPdfComputedFullPath As IO.FileInfo
        Dim swFinalPdfFullPath As IO.FileInfo

        Do
            myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg047"), False)
            swTmpFinalPdfComputedFullPath = New IO.FileInfo(stmpFinalPdfComputedFullPath)
            swFinalPdfFullPath = New IO.FileInfo(sFinalPdfFullPath)
            Try
                If swFinalPdfFullPath.Exists Then             'FIRST DELETE IF ALREADY EXIST
                    swFinalPdfFullPath.IsReadOnly = False     'REMOVE PROTECTION
                    swFinalPdfFullPath.Delete()               ' DELETE
                    ' Short pause after the delete before the copy is attempted.
                    System.Threading.Thread.Sleep(200)   'ATTENTE TEMPORISEE POUR EVITER ERREUR 
                End If

                Dim iWhile As Integer = 3
                Do
                    swTmpFinalPdfComputedFullPath.CopyTo(sFinalPdfFullPath, True)
                    System.Threading.Thread.Sleep(200)   'ATTENTE TEMPORISEE POUR EVITER ERREUR 
                    iWhile -= 1
                Loop Until swFinalPdfFullPath.Exists Or iWhile = 0
                If iWhile = 0 Then
                    Throw New ApplicationException(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg048"))
                End If
                Exit Do
            Catch E As Exception
                myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg049") & E.Message & vbCrLf & Err.Description, False)
                myPDMStandard.myCAD_WriteInLog(Format(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg050"), iBoucleMax), False)
                Thread.Sleep(1000)
            Finally
                iBoucleMax -= 1
                swTmpFinalPdfComputedFullPath = Nothing
                swFinalPdfFullPath = Nothing
            End Try
        Loop While iBoucleMax > 0
        If iBoucleMax = 0 Then
            myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg051"), False)

            Return False
        Else
            myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg052"), False)

            Return True
        End If
    End Function

    ' ***************************************
    ' Fonction qui calcule les RECHERCHES des chemins de stockage
    ' ***************************************
    Private Function ComputePath(ByVal tmpFileAndParent As FileAndParent, ByVal v_fc2RefFile As FieldConverter2, ByVal v_ssExtension As String, ByRef r_sFinalPdfComputedFullPath As String, ByRef r_sTempPdfComputedFullPath As String) As Boolean
        ' Expands the folder and name patterns with field values and builds both paths. Example:
        ' folder "C:\Out\|Project|" and name "|Number|" with Project = P100 and Number = X-1 give
        ' final "C:\Out\P100\X-1.PDF" and temporary "%TMP%\X-1.PDF". It returns False on an
        ' invalid folder or file name or on any exception.
        Try
            ' The pattern matches a '|', any run of non-'|' characters, and a closing '|'; each
            ' match is replaced with what matchEvaluatorFunction returns for it.
            Dim ssFolder As String = Regex.Replace(tmpFileAndParent._ssFolder, "[|]{1}([^|]*)[|]{1}", AddressOf v_fc2RefFile.matchEvaluatorFunction)
            Dim ssFilename As String = Regex.Replace(tmpFileAndParent._ssName, "[|]{1}([^|]*)[|]{1}", AddressOf v_fc2RefFile.matchEvaluatorFunction)

            ' Normalises the folder; a relative result is resolved against the current directory,
            ' and a malformed path throws into the catch below.
            ssFolder = Path.GetFullPath(ssFolder)

            If (Not IsValidPath(ssFolder)) Then
                myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg053") & ssFolder, False)

                Return False
            End If

            ' File names may not contain path separators, so a name pattern expanding to "A\B" is
            ' rejected rather than creating a subfolder.
            If IsValidFilename(ssFilename) Then
                r_sFinalPdfComputedFullPath = Path.Combine(ssFolder, ssFilename)
                ' The temporary path uses the TMP environment variable and the same file name, so
                ' two files expanding to the same name share one temporary path.
                r_sTempPdfComputedFullPath = Path.Combine(System.Environment.GetEnvironmentVariable("TMP"), ssFilename)
            Else
                myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg054") & ": " & ssFilename, False)

                Return False
            End If

            ' The extension is appended rather than swapped, so a name "X-1.1" becomes
            ' "X-1.1.PDF".
            r_sFinalPdfComputedFullPath = Path.GetFullPath(r_sFinalPdfComputedFullPath) + "." + v_ssExtension
            r_sTempPdfComputedFullPath = Path.GetFullPath(r_sTempPdfComputedFullPath) + "." + v_ssExtension

            Dim isPdfInVault As Boolean = r_sFinalPdfComputedFullPath.Contains(_riedmOnCmdVault.RootFolderPath & "\")

            ' A leftover temporary file from an earlier run is removed so it cannot be taken for a
            ' new result; a failed delete is only logged.
            If File.Exists(r_sTempPdfComputedFullPath) Then
                Try
                    File.SetAttributes(r_sTempPdfComputedFullPath, FileAttributes.Normal)
                    File.Delete(r_sTempPdfComputedFullPath)
                Catch E As Exception
                    myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg055") & r_sTempPdfComputedFullPath, False)
                End Try
            End If

            Return True

        Catch E As Exception
            _rssLastErrorMessage = myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg056")
            myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg056") & E.StackTrace, False)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Adds the temporary PDF to the given vault folder and returns the new vault file through
    ''' r_iedmFilePDF; on failure the error is logged and r_iedmFilePDF keeps the value it came
    ''' with.
    ''' </summary>
    Private Sub AddNeutralFile(ByVal v_sTempPdfComputedFullPath As String, ByVal v_iedmFolderPDF As IEdmFolder6, ByRef r_iedmFilePDF As IEdmFile6)
        'Ajout du nouveau fichier PDF a la gestion PDM
        Try
            Dim addedFileID As Long = v_iedmFolderPDF.AddFile(_redmCmd.mlParentWnd, v_sTempPdfComputedFullPath)
            r_iedmFilePDF = _riedmOnCmdVault.GetObject(EdmObjectType.EdmObject_File, CInt(addedFileID))
        Catch e As Exception
            myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg027") & v_iedmFolderPDF.LocalPath & vbCrLf & e.StackTrace, False)
        End Try


    End Sub

    ''' <summary>
    ''' Replaces a vault PDF's content: with no vault file it adds the temporary PDF to the folder,
    ''' looking the folder up by path first when needed; otherwise it copies the temporary PDF over
    ''' the final local path, which relies on the earlier check-out having made it writable.
    ''' </summary>
    Private Sub OverWriteNeutralFile(ByRef iedmFilePDF As IEdmFile6, ByRef iedmSecondaryFilePDF As IEdmFile6, ByVal sTempPdfComputedFullPath As String, ByRef iedmFolderPDF As IEdmFolder6, ByVal sFinalPdfComputedFullPath As String)
        Try

            Dim addedFileID As Long
            Dim sDirPdfComputedPath As String
            sDirPdfComputedPath = IO.Path.GetDirectoryName(sFinalPdfComputedFullPath)

            If iedmFolderPDF Is Nothing Then
                iedmFolderPDF = _riedmOnCmdVault.GetFolderFromPath(sDirPdfComputedPath)
            End If

            ''If insert localfile processus raising error , then selected object (iedmFILe and iedmFolderPDF) are nothing, this add a new file in the computed path, if all file deleted or corupted, this had file localy in place, and if need overwrite, the processu is kept , not lakking
            If iedmFilePDF Is Nothing Then
                Try
                    addedFileID = iedmFolderPDF.AddFile(_redmCmd.mlParentWnd, sTempPdfComputedFullPath)
                    iedmFilePDF = _riedmOnCmdVault.GetObject(EdmObjectType.EdmObject_File, CInt(addedFileID))
                Catch e As Exception
                    myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg027") & iedmFolderPDF.LocalPath & vbCrLf & e.StackTrace, False)
                End Try

            Else
                Try
                    System.IO.File.Copy(sTempPdfComputedFullPath, sFinalPdfComputedFullPath, True)
                Catch e As Exception
                    myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg027") & sFinalPdfComputedFullPath & vbCrLf & e.StackTrace, False)
                End Try
            End If


        Catch E As Exception
            myPDMStandard.myCAD_WriteInLog("Error in OverWriteNeutralFile", False)
            myPDMStandard.myCAD_WriteErrInLog(E, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Checks each character against Path.GetInvalidPathChars and logs the first offending one; an
    ''' empty string passes.
    ''' </summary>
    Private Function IsValidPath(ByVal v_sPath As String) As Boolean

        IsValidPath = False
        Try

            For Each c As Char In v_sPath.ToCharArray
                For Each invalChar As Char In Path.GetInvalidPathChars
                    If c = invalChar Then
                        myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg058") & v_sPath & ": " & c.ToString, False)

                        Return False
                    End If
                Next
            Next
            IsValidPath = True

        Catch E As Exception
            IsValidPath = False
            myPDMStandard.myCAD_WriteErrInLog(E, Err)
        End Try


    End Function

    ''' <summary>
    ''' Same check as IsValidPath but with Path.GetInvalidFileNameChars, which also rejects '\', '/'
    ''' and ':'.
    ''' </summary>
    Private Function IsValidFilename(ByVal v_sFilename As String) As Boolean
        IsValidFilename = False
        Try

            For Each c As Char In v_sFilename.ToCharArray
                For Each invalChar As Char In Path.GetInvalidFileNameChars
                    If c = invalChar Then
                        myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg058") & v_sFilename & ": " & c.ToString, False)
                        Return False
                    End If
                Next
            Next
            IsValidFilename = True
        Catch E As Exception
            IsValidFilename = False
            myPDMStandard.myCAD_WriteErrInLog(E, Err)
        End Try


    End Function

    ''' <summary>
    ''' Kills every process whose name, without extension, equals the given one ignoring case; the
    ''' first exception ends the loop silently, so later matches may survive.
    ''' </summary>
    Private Sub KillProcessByName(ByVal ProcessName As String)
        Dim process As System.Diagnostics.Process
        Try

            For Each process In System.Diagnostics.Process.GetProcesses()

                If process.ProcessName.ToUpper = ProcessName.ToUpper Then
                    process.Kill()
                End If
            Next

        Catch E As Exception
        End Try
    End Sub

#Region "SolidWorks"

    ' ***************************************
    ' Fonction qui lance l'impression de SolidWorks
    ' ***************************************
    Private Function SWGeneratePDF(ByVal v_sSourceFullPath As String, _
                                    ByVal v_sFinalPdfPath As String, _
                                    ByVal v_sPdfFullPath As String, _
                                    ByVal v_ssExtention As String, _
                                    ByVal v_bSeparateSheet As Boolean, _
                                    ByRef stCommentConvert As String, _
                                    ByRef blRestart As Boolean, _
                                    ByVal stConfigReference As String, _
                                    ByVal blPDF3D As Boolean) As List(Of GeneratedFile)
        ' Opens the source in SolidWorks, exports it through GenerateAs and closes every open
        ' document. It returns Nothing when the document could not be opened, otherwise the list
        ' from GenerateAs. blRestart asks the caller to restart SolidWorks: it is set on a
        ' repeated "TryCatchErreur" open failure, on an open failure with no message, or on any
        ' exception; a real open error message is recorded in stCommentConvert with no restart.
        Dim glOut As New List(Of GeneratedFile)

        myPDMStandard.myCAD_WriteInLog("-------------------------------------", False)
        myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg063"), False)
        Try


            swapp.CommandInProgress = True
            If Not swapp.Visible Then
                swapp.Visible = True
            End If


            Dim swmdDocument As SolidWorks.Interop.sldworks.ModelDoc2
            Dim swOpenErreur As String = ""

            ' The arguments are passed through to the helper; swOpenErreur returns its error text,
            ' "TryCatchErreur" marking an exception inside it.
            swmdDocument = myPDMSolidWorks.mcSolidWorks.OpenDocument2(swapp, v_sSourceFullPath, swOpenErreur, myPDMStandard.oLogFile, True, True, False, "", False, True, False, False, "", False, False, Nothing, "en")

            If swmdDocument Is Nothing Then
                'Try Catch erreurs
                If swOpenErreur = "TryCatchErreur" Then
                    ' The retry differs from the first attempt only in passing no log file.
                    swmdDocument = myPDMSolidWorks.mcSolidWorks.OpenDocument2(swapp, v_sSourceFullPath, swOpenErreur, Nothing, True, True, False, "", False, True, False, False, "", False, False, Nothing, "en")
                    If swmdDocument Is Nothing Then
                        If swOpenErreur = "TryCatchErreur" Then
                            blRestart = True
                        End If
                    End If

                Else
                    ' After the labels are stripped, an empty text means no reason was reported,
                    ' which is treated as a session problem and triggers a restart.
                    swOpenErreur = Replace(swOpenErreur, "Errors : ", "")
                    swOpenErreur = Replace(swOpenErreur, "Warnings : ", "")

                    If swOpenErreur = "" Then
                        blRestart = True
                    Else

                        stCommentConvert &= "<BR>" & myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg064") + swOpenErreur
                        blRestart = False
                    End If
                End If
                'Fin Try Catch erreurs

                Return Nothing

            End If

            'Cas du fichier déjà ouvert
            swapp.ActivateDoc(v_sSourceFullPath)
            ' The document is activated first because it may already have been open in the
            ' session.
            swmdDocument.SetFeatureManagerWidth(0)
            ' The stInfoGateway field is passed ByRef, so GenerateAs appends straight into the
            ' shared text that is logged just below.
            glOut = GenerateAs(swmdDocument, v_bSeparateSheet, v_ssExtention, v_sFinalPdfPath, v_sPdfFullPath, stInfoGateway, stCommentConvert, blRestart, stConfigReference, blPDF3D)

            ' The whole accumulated text is logged, so messages of earlier files are repeated in
            ' the log on every later file.
            myPDMStandard.myCAD_WriteInLog(stInfoGateway, False)

            swmdDocument = Nothing

            ' Closing everything without a save prompt leaves the session empty for the next file,
            ' including documents opened as references.
            myPDMSolidWorks.mcModeldoc.CloseAllDoc(swapp, ePDMGatewaySolidworks2014.Modeldoc.e_CloseDoc.CloseDocumentsWithNoSavePrompt, False)

            myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg060"), False)
        Catch E As Exception
            myPDMStandard.myCAD_WriteInLog(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg061") & E.StackTrace, False)
            blRestart = True
        End Try
        myPDMStandard.myCAD_WriteInLog("---------------------------------------------", False)
        Return glOut
    End Function

    ''' <summary>
    ''' Exports the open document to PDF in one of three ways: a multi-sheet drawing with separate
    ''' sheets gives one PDF per sheet, any other drawing gives one PDF of all sheets, and a part or
    ''' assembly gives one PDF of the current view, in 3D when asked. Each success adds a
    ''' GeneratedFile, and a failure check afterwards throws, which the catch turns into blRestart =
    ''' True while returning whatever was collected.
    ''' </summary>
    Private Function GenerateAs(ByVal swmdDocument As SolidWorks.Interop.sldworks.ModelDoc2,
                                ByVal v_separateSheets As Boolean, ByRef r_ssToFormat As String,
                                ByVal v_sFinalPdfPath As String,
                                ByRef v_sDestFullPath As String,
                                ByRef stInfoGateway As String,
                                ByRef stCommentConvert As String,
                                ByRef blRestart As Boolean,
                                ByVal stConfigReference As String,
                                ByVal blPDF3D As Boolean) As List(Of GeneratedFile)

        Dim swSaveAsVersion As SolidWorks.Interop.swconst.swSaveAsVersion_e
        Dim swSaveAsOptions As SolidWorks.Interop.swconst.swSaveAsOptions_e
        Dim swErrors As Integer
        Dim swWarnings As Integer


        Dim namePath As String
        Dim swSWExtension As SolidWorks.Interop.sldworks.ModelDocExtension
        Dim swExportPDFData As SolidWorks.Interop.sldworks.ExportPdfData
        Dim swDraw As SolidWorks.Interop.sldworks.DrawingDoc
        Dim gl As New List(Of GeneratedFile)

        Try
            ' Without a destination the document path is used with its extension swapped, e.g.
            ' "C:\Work\A.SLDDRW" with "PDF" becomes "C:\Work\A.PDF".
            If Not v_sDestFullPath = "" Then
                namePath = v_sDestFullPath
            Else
                namePath = swmdDocument.GetPathName()
                If Path.HasExtension(namePath) Then
                    Dim sExt As String = Path.GetExtension(namePath)
                    namePath = namePath.Substring(0, namePath.Length - sExt.Length)
                    namePath = namePath + "." + r_ssToFormat


                Else
                    namePath = namePath + "." + r_ssToFormat
                End If
            End If

            ' An existing output is removed first, clearing its read-only flag with Xor; failure
            ' throws a formatted message that ends in a restart request.
            If File.Exists(namePath) Then
                Try
                    Dim FileAttributesVariable As FileAttributes

                    FileAttributesVariable = File.GetAttributes(namePath)
                    If (FileAttributesVariable And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                        FileAttributesVariable = FileAttributesVariable Xor FileAttributes.ReadOnly
                        File.SetAttributes(namePath, FileAttributesVariable)
                    End If

                    File.Delete(namePath)
                Catch ex As Exception
                    Throw New ApplicationException(String.Format(myPDMStandard.mcmyCAD.Traduction2("msg080"), namePath))
                End Try
            End If

            swSWExtension = swmdDocument.Extension

            ' The document type decides between the drawing branches and the part or assembly
            ' branch.
            If swmdDocument.GetType = SolidWorks.Interop.swconst.swDocumentTypes_e.swDocDRAWING Then


                swDraw = swmdDocument
                If v_separateSheets Then
                    Dim tb() As String
                    Dim i As Integer
                    Dim stSheetName As String
                    Dim swFDSheet As SolidWorks.Interop.sldworks.Sheet

                    tb = swDraw.GetSheetNames

                    ' Only drawings with more than one sheet are split; a single sheet goes to the
                    ' else branch and keeps the unsuffixed path.
                    If swDraw.GetSheetCount > 1 Then

                        For i = 0 To tb.Length - 1

                            ' Fresh export data for each sheet, limited to the current sheet,
                            ' which ActivateSheet sets just below.
                            swExportPDFData = swapp.GetExportFileData(SolidWorks.Interop.swconst.swExportDataFileType_e.swExportPdfData)

                            swExportPDFData.SetSheets(SolidWorks.Interop.swconst.swExportDataSheetsToExport_e.swExportData_ExportCurrentSheet, Nothing)

                            stSheetName = tb(i)
                            swDraw.ActivateSheet(stSheetName)

                            swFDSheet = swDraw.GetCurrentSheet
                            Dim blexporte As Boolean = False
                            Dim stview As SolidWorks.Interop.sldworks.View
                            ' With PDFCheckConfig on, the views of the sheet are searched for one
                            ' whose referenced configuration equals the requested one ignoring
                            ' case; a sheet without such a view is noted in stInfoGateway and
                            ' skipped.
                            If PDFCheckConfig Then

                                stview = swDraw.GetFirstView()
                                stview = stview.GetNextView ' car premiere vue est n'est pas une vue de feuille

                                Do While stview IsNot Nothing
                                    If stConfigReference.ToLower = stview.ReferencedConfiguration.ToLower Then
                                        blexporte = True
                                        Exit Do
                                    End If
                                    stview = stview.GetNextView
                                Loop
                                If Not blexporte Then
                                    stInfoGateway &= String.Format(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg067"), stConfigReference, stSheetName) + namePath + vbCrLf

                                    Continue For

                                End If
                            End If


                            ' Assigning Nothing to an Integer sets it to 0, resetting both codes
                            ' before each sheet's SaveAs.
                            swErrors = Nothing
                            swWarnings = Nothing

                            ' Sheet numbers are at least two digits and start at 1:
                            ' "C:\Temp\A.PDF" gives "C:\Temp\A-01.PDF" for the first sheet and
                            ' "A-12.PDF" for the twelfth; the final path gets the same suffix.
                            Dim tmpSheetPath As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(namePath), System.IO.Path.GetFileNameWithoutExtension(namePath) & "-" & (i + 1).ToString("0#") & System.IO.Path.GetExtension(namePath))
                            Dim tmpFinalptPdfPath As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(v_sFinalPdfPath), System.IO.Path.GetFileNameWithoutExtension(v_sFinalPdfPath) & "-" & (i + 1).ToString("0#") & System.IO.Path.GetExtension(v_sFinalPdfPath))

                            ' A sheet whose SaveAs returns False is left out of the list without a
                            ' message; the check after the loop still looks at the error code of
                            ' the last SaveAs.
                            If swSWExtension.SaveAs(tmpSheetPath,
                                       SolidWorks.Interop.swconst.swSaveAsVersion_e.swSaveAsCurrentVersion,
                                       SolidWorks.Interop.swconst.swSaveAsOptions_e.swSaveAsOptions_Silent,
                                       swExportPDFData, swErrors, swWarnings) Then
                                stInfoGateway &= Format(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg066"), r_ssToFormat) & namePath & vbCrLf
                                Dim og As GeneratedFile = New GeneratedFile(tmpSheetPath, tmpFinalptPdfPath)
                                gl.Add(og)
                            End If

                        Next
                    Else
                        swExportPDFData = swapp.GetExportFileData(SolidWorks.Interop.swconst.swExportDataFileType_e.swExportPdfData)
                        swExportPDFData.SetSheets(SolidWorks.Interop.swconst.swExportDataSheetsToExport_e.swExportData_ExportAllSheets, Nothing)

                        If swSWExtension.SaveAs(namePath,
                                    SolidWorks.Interop.swconst.swSaveAsVersion_e.swSaveAsCurrentVersion,
                                    SolidWorks.Interop.swconst.swSaveAsOptions_e.swSaveAsOptions_Silent,
                                    swExportPDFData, swErrors, swWarnings) Then
                            stInfoGateway &= Format(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg066"), r_ssToFormat) & namePath & vbCrLf
                            Dim og As GeneratedFile = New GeneratedFile(namePath, v_sFinalPdfPath)
                            gl.Add(og)
                        Else
                            stInfoGateway &= Format(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg065"), r_ssToFormat) & namePath & vbCrLf
                        End If

                    End If
                Else
                    swSaveAsVersion = SolidWorks.Interop.swconst.swSaveAsVersion_e.swSaveAsCurrentVersion
                    ' Unlike the single-sheet export above, this one also sets the option to
                    ' update inactive views, since all sheets go into one file.
                    swSaveAsOptions = SolidWorks.Interop.swconst.swSaveAsOptions_e.swSaveAsOptions_Silent Or SolidWorks.Interop.swconst.swSaveAsOptions_e.swSaveAsOptions_UpdateInactiveViews
                    swExportPDFData = swapp.GetExportFileData(SolidWorks.Interop.swconst.swExportDataFileType_e.swExportPdfData)
                    swExportPDFData.SetSheets(SolidWorks.Interop.swconst.swExportDataSheetsToExport_e.swExportData_ExportAllSheets, Nothing)

                    If swSWExtension.SaveAs(namePath, swSaveAsVersion, swSaveAsOptions,
                                swExportPDFData, swErrors, swWarnings) Then
                        stInfoGateway &= Format(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg066"), r_ssToFormat) & namePath & vbCrLf
                        Dim og As GeneratedFile = New GeneratedFile(namePath, v_sFinalPdfPath)
                        gl.Add(og)
                    Else
                        stInfoGateway &= Format(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg065"), r_ssToFormat) & namePath & vbCrLf
                    End If
                End If
                ' In separate-sheet mode every listed sheet PDF must exist and the last error code
                ' must be 0; if all sheets were skipped the list is empty, nothing throws, and the
                ' caller treats the empty list as a failure.
                If v_separateSheets Then

                    For Each gen As GeneratedFile In gl
                        If swErrors <> 0 OrElse Not File.Exists(gen.TempPdfPath) Then
                            Throw New ApplicationException(String.Format("SaveAs {0} Failed {1}/{2}", namePath, swErrors, swWarnings))
                        End If
                    Next
                ElseIf swErrors <> 0 OrElse Not File.Exists(namePath) Then
                    Throw New ApplicationException(String.Format("SaveAs {0} Failed {1}/{2}", namePath, swErrors, swWarnings))
                End If

            Else
                '--------------------------------------------------------------------------------------------------------------------------------------------------
                If stConfigReference <> "" Then
                    Try
                        swmdDocument.ShowConfiguration2(stConfigReference)
                    Catch ex As Exception

                    End Try

                End If

                ' The displayed view is set and zoomed to fit before the export.
                swmdDocument.ShowNamedView2("", 7)
                swmdDocument.ViewZoomtofit2()
                swExportPDFData = swapp.GetExportFileData(SolidWorks.Interop.swconst.swExportDataFileType_e.swExportPdfData)
                If blPDF3D Then
                    swExportPDFData.ExportAs3D = True
                End If
                ' The SaveAs result is not used; success is judged by the file's existence and by
                ' swErrors below.
                swSWExtension.SaveAs(namePath,
                                SolidWorks.Interop.swconst.swSaveAsVersion_e.swSaveAsCurrentVersion,
                                SolidWorks.Interop.swconst.swSaveAsOptions_e.swSaveAsOptions_Silent,
                                swExportPDFData, swErrors, swWarnings)

                If File.Exists(namePath) Then
                    stInfoGateway &= Format(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg066"), r_ssToFormat) & namePath & vbCrLf
                    Dim og As GeneratedFile = New GeneratedFile(namePath, v_sFinalPdfPath)
                    gl.Add(og)
                Else
                    stInfoGateway &= Format(myPDMStandard.mcmyCAD.Traduction2("DocPublication.msg065"), r_ssToFormat) & namePath & vbCrLf

                End If


                If swErrors <> 0 OrElse Not File.Exists(namePath) Then
                    Throw New ApplicationException(String.Format("SaveAs {0} Failed {1}/{2}", namePath, swErrors, swWarnings))
                End If

            End If
            Return gl
        Catch E As Exception
            blRestart = True
            Return gl
        End Try
    End Function
#End Region

End Class
