' Exports a temporary generated file to its destination folder and handles the response files that
' come back. On export, optional XSLT transformations run, the output can be appended to an
' accumulated CSV file, it can be re-encoded, and then it is copied out. A configured program then
' runs on each copied file. On import, WaitOnReturnFiles polls for each expected response file,
' and Check_Import processes each one. A failed entry gets the Err status on its matching
' FileAndParent in _gliedmFilesAndParents, and a successful one is moved into an Archives folder.
' Every branch is steered by _rtcmTaskConfigMng.Configuration, and DeleteTempFolder clears the
' temporary export folder while ignoring all errors.
Imports System.IO
Imports System.Xml
Imports System.Windows.Forms
Imports System.Text
Imports System.Xml.XPath
Imports System.Security.AccessControl
Imports System.Collections.Generic
Imports Talsaro.EPDM.Gateway.Addins_ePDMGateway
Imports Talsaro.EPDM.Gateway.rendWinPDM
Imports System.Data.OleDb
Imports System.Threading
Imports EPDM.Interop.epdm
Imports System.Security.Cryptography
Imports System.Web
Imports ePDMGatewayStandard2014

Partial Friend Class TaskProcessor


    ''' <summary>
    ''' Returns True on every path that completes, so failures reach the caller only as exceptions.
    ''' A failed copy or StartExe throws ApplicationException with a translated message, and a
    ''' failed CSV concatenation throws an Exception that wraps the cause.
    ''' </summary>
    Public Function ApplyXSLTAndCopyFile(ByVal stTempPathXml As String, ByVal stDestPathXml As String, ByVal otype As TaskConfigData.TypeXSLT, Optional ByVal otypeXSL As TypeXSLT2012 = TypeXSLT2012.None) As Boolean
        Dim ostNewTmpFile As List(Of String)

        ' The destination folder is created through the vault helper before anything is copied, so
        ' CopyTempFileInFolderExport always has an existing target folder.
        If Directory.Exists(Path.GetDirectoryName(stDestPathXml)) = False Then
            ePDMGatewayStandard.mcPdm.CheckAndCreateFolder(Path.GetDirectoryName(stDestPathXml), _riedmVault)
        End If

        If _rtcmTaskConfigMng.Configuration.ExportTypeXml = TaskConfigData.eExportTypeXml.XSLTDefinedByAddin Then
            ' The add-in-defined transformation reads and writes the same path, so it rewrites the
            ' temp file in place before the generic transformation below reads it.
            ApplyTransformationXSLT2012(stTempPathXml, otypeXSL, Nothing, stTempPathXml)

        End If
        ' The result decides which branch runs. A non-empty list copies each transformed file,
        ' while an empty list or Nothing copies the temp file itself under the destination name.
        ostNewTmpFile = Me.ApplyTransformationXSLT(otype, "", Nothing, stTempPathXml, System.IO.Path.GetFileNameWithoutExtension(stDestPathXml))

        'If Exported file is a XML => Convert to txt or csv if xslt is used
        If _rtcmTaskConfigMng.Configuration.ExportMode <> TaskConfigData.eExportMode.TXT OrElse _rtcmTaskConfigMng.Configuration.UseXSLT Then
            ' For example, a temp file C:\Tmp\export.txt gives C:\Tmp\CSV-export.txt, the
            ' accumulated file that new content is appended to.
            Dim sCSVfileName As String = Path.Combine(Path.GetDirectoryName(stTempPathXml), "CSV-" & Path.GetFileName(stTempPathXml))

            ' This runs only when appending is configured and the accumulated file already exists.
            ' The transformation list was built before this step, so the merged content reaches
            ' the destination only through the branches that copy stTempPathXml.
            If _rtcmTaskConfigMng.Configuration.AddToExistingFile AndAlso File.Exists(Path.Combine(Path.GetDirectoryName(stTempPathXml), "CSV-" & Path.GetFileName(stTempPathXml))) Then
                Try
                    ' The True argument opens the existing accumulated file in append mode, so
                    ' earlier content stays in front of the new content.
                    Dim oNewTmpFile As New StreamWriter(sCSVfileName, True)
                    Dim oReadFile As New StreamReader(stTempPathXml)
                    oNewTmpFile.Write(oReadFile.ReadToEnd())
                    oReadFile.Close()
                    oNewTmpFile.Flush()
                    oNewTmpFile.Close()
                    ' The temp file must be deleted first because File.Move fails when the target
                    ' exists. After the move, the temp path holds old plus new content and the
                    ' CSV- file no longer exists.
                    File.Delete(stTempPathXml)
                    File.Move(Path.Combine(Path.GetDirectoryName(stTempPathXml), "CSV-" & Path.GetFileName(stTempPathXml)), stTempPathXml)
                Catch ex As Exception
                    Me.ePDMGatewayStandard.myCAD_WriteInLog("Error in ApplyXSLTAndCopyFile, enable to concatene csv file", False)
                    Me.ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)
                    ' Rethrowing stops the export before any copy or StartExe, so nothing reaches
                    ' the destination folder.
                    Throw New Exception("Enable to concatene csv file", ex)
                End Try
            End If
        End If


        If Not ostNewTmpFile Is Nothing Then
            If ostNewTmpFile.Count <> 0 Then
                'Si un fichier XSL a été appliqué et existe dans le temp
                For Each stFileName In ostNewTmpFile
                    'If the file to export is a CSV then we apply the encoding options
                    If _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.CSV Then
                        ApplyEncoding(stFileName)
                    End If
                    Me.ePDMGatewayStandard.myCAD_WriteInLog(vbTab & Me.ePDMGatewayStandard.mcmyCAD.Traduction2("msg180", "", "", "", "", "", ""), False) 'Exporting file...
                    ' Each copy keeps the transformed file's own name but is placed in the
                    ' destination folder. The destination file name appears only in the error
                    ' message.
                    Dim stCopiedPathXml As String = Path.Combine(Path.GetDirectoryName(stDestPathXml), Path.GetFileName(stFileName))
                    If Me.ePDMGatewayStandard.mcmyCAD.CopyTempFileInFolderExport(_riedmVault, stFileName, stCopiedPathXml) = False Then
                        Throw New ApplicationException(vbTab & vbTab & Me.ePDMGatewayStandard.mcmyCAD.Traduction2("msg181", "", "", "", "", "", "") & stDestPathXml) 'Error while copying the file to destination folder -> 
                    End If

                    ' StartExe gets the copied file's path and runs once per transformed file.
                    If SharedFunction.StartExe(Me._rtcmTaskConfigMng, Me.ePDMGatewayStandard, Path.GetDirectoryName(stDestPathXml), stCopiedPathXml, True) = False Then
                        Throw New ApplicationException(vbTab & vbTab & Me.ePDMGatewayStandard.mcmyCAD.Traduction2("msg181-1", "", "", "", "", "", ""))
                    End If
                Next
            Else
                'Si un fichier XSL a été appliqué mais que la conversion a  echoué <=> pas de fichier dans temp
                'Exists in temp and no file in result of ApplyXslt => Result file is the original
                'If the file to export is a CSV then we apply the encoding options
                If _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.CSV Then
                    ' Fallback when transformation produced no files: the temp file, possibly
                    ' merged above, is encoded and copied under the destination name.
                    ApplyEncoding(stTempPathXml)
                End If

                If Me.ePDMGatewayStandard.mcmyCAD.CopyTempFileInFolderExport(_riedmVault, stTempPathXml, stDestPathXml) = False Then
                    Throw New ApplicationException(vbTab & vbTab & Me.ePDMGatewayStandard.mcmyCAD.Traduction2("msg181", "", "", "", "", "", "") & stDestPathXml)
                End If

                If SharedFunction.StartExe(Me._rtcmTaskConfigMng, Me.ePDMGatewayStandard, Path.GetDirectoryName(stDestPathXml), stDestPathXml, True) = False Then
                    Throw New ApplicationException(vbTab & vbTab & Me.ePDMGatewayStandard.mcmyCAD.Traduction2("msg181-1", "", "", "", "", "", ""))
                End If
            End If


        Else
            'If the file to export is a CSV then we apply the encoding options
            If _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.CSV Then
                ' With no transformation list at all, the temp file is exported exactly as in the
                ' empty-list branch.
                ApplyEncoding(stTempPathXml)
            End If
            If Me.ePDMGatewayStandard.mcmyCAD.CopyTempFileInFolderExport(_riedmVault, stTempPathXml, stDestPathXml) = False Then
                Throw New ApplicationException(vbTab & vbTab & Me.ePDMGatewayStandard.mcmyCAD.Traduction2("msg181", "", "", "", "", "", "") & stDestPathXml)
            End If

            If SharedFunction.StartExe(Me._rtcmTaskConfigMng, Me.ePDMGatewayStandard, Path.GetDirectoryName(stDestPathXml), stDestPathXml, True) = False Then
                Throw New ApplicationException(vbTab & vbTab & Me.ePDMGatewayStandard.mcmyCAD.Traduction2("msg181-1", "", "", "", "", "", ""))
            End If
        End If


        Return True

    End Function

    ''' <summary>
    ''' Re-encodes a text file in place by reading all of it into memory, deleting it and writing it
    ''' again in the configured encoding. It returns False after logging any exception, and
    ''' ApplyXSLTAndCopyFile does not check the result.
    ''' </summary>
    Private Function ApplyEncoding(ByVal stTempPathXml As String) As Boolean
        Try
            Dim oReadFile As New StreamReader(stTempPathXml)
            Dim stValue As String
            stValue = oReadFile.ReadToEnd()
            oReadFile.Close()
            ' Deleting first means the writers below, although opened with append set to True,
            ' always create a fresh file instead of adding to the old content.
            File.Delete(stTempPathXml)

            Select Case _rtcmTaskConfigMng.Configuration.FormatEncodage
                Case TaskConfigData.eFormatEncodage.UTF8
                    ' Encoding.UTF8 writes a byte order mark at the start of the new file.
                    Dim oNewTmpFile As New StreamWriter(stTempPathXml, True, System.Text.Encoding.UTF8)
                    oNewTmpFile.Write(stValue)
                    oNewTmpFile.Flush()
                    oNewTmpFile.Close()
                    Return True

                Case TaskConfigData.eFormatEncodage.ANSI
                    ' Encoding.Default is the system's ANSI code page, so the bytes written depend
                    ' on the machine running the task.
                    Dim oNewTmpFile As New StreamWriter(stTempPathXml, True, System.Text.Encoding.Default)
                    oNewTmpFile.Write(stValue)
                    oNewTmpFile.Flush()
                    oNewTmpFile.Close()
                    Return True
                Case TaskConfigData.eFormatEncodage.Unicode
                    ' Encoding.Unicode is UTF-16 little-endian with a byte order mark, two bytes
                    ' per basic character.
                    Dim oNewTmpFile As New StreamWriter(stTempPathXml, True, System.Text.Encoding.Unicode)
                    oNewTmpFile.Write(stValue)
                    oNewTmpFile.Flush()
                    oNewTmpFile.Close()
                    Return True
                Case TaskConfigData.eFormatEncodage.iso88591
                    ' ISO-8859-1 stores one byte per character, so characters outside that range
                    ' are replaced during encoding.
                    Dim oNewTmpFile As New StreamWriter(stTempPathXml, True, System.Text.Encoding.GetEncoding("iso-8859-1"))
                    oNewTmpFile.Write(stValue)
                    oNewTmpFile.Flush()
                    oNewTmpFile.Close()
                    Return True
                Case Else
                    'File remain unchanged
                    Return True
            End Select
        Catch ex As Exception
            Me.ePDMGatewayStandard.myCAD_WriteInLog("Erreur dans ApplyEncoding", False)
            Me.ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Empties and removes the temporary export folder as a best-effort step, and never reports
    ''' failure to the caller.
    ''' </summary>
    Private Sub DeleteTempFolder(ByVal stTempExportFolder As String)
        Dim oFiles() As String
        Try
            'Delete all files in temp export folder 
            If Directory.Exists(stTempExportFolder) = True Then
                ' Only top-level files are deleted one by one. Subfolders are left to the
                ' recursive Directory.Delete, whose failure is swallowed by the outer Catch.
                oFiles = Directory.GetFiles(stTempExportFolder)

                For Each stFile In oFiles
                    Try
                        ' Errors on single files are ignored so that one locked file does not stop
                        ' the remaining deletions.
                        File.Delete(stFile)
                    Catch ex As Exception

                    End Try
                Next

                'Then delete folder
                Directory.Delete(stTempExportFolder, True)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns False if any response file was missing, any processing failed, or any file raised an
    ''' exception.
    ''' </summary>
    Private Function Check_Import(ByVal stFileImport As List(Of ImportFileInfo), ByVal sxsltPath As String) As Boolean
        Try
            Dim blnReturn As Boolean = True

            ' Outside TXT export mode, or when response files are not used, it returns True
            ' without touching any file.
            If _rtcmTaskConfigMng.Configuration.ExportMode = TaskConfigData.eExportMode.TXT Then

                If _rtcmTaskConfigMng.Configuration.ImportUseReponseFile = True Then
                    ' A timeout does not stop the loop below: files that did arrive are still
                    ' processed, but the result becomes False.
                    If Not WaitOnReturnFiles(stFileImport) Then
                        Me.ePDMGatewayStandard.myCAD_WriteInLog(vbTab & Me.ePDMGatewayStandard.mcmyCAD.Traduction2("msg189", "", "", "", "", "", ""), False) 'Reponse file not found...
                        blnReturn = False
                    End If

                    Me.ePDMGatewayStandard.myCAD_WriteInLog(vbTab & Me.ePDMGatewayStandard.mcmyCAD.Traduction2("msg188", "", "", "", "", "", ""), False) ' Managing response files...
                    Dim stListOfError As New List(Of String)
                    'Avec une vérification que l'import est ok
                    For Each oImportFile In stFileImport
                        Try
                            ' A failed import leaves the response file where it is, because
                            ' Continue For skips the archive step, and flags the vault file so it
                            ' is handled again later.
                            If ProcessImportFile(oImportFile.stFileImport, stListOfError, sxsltPath) = False Then
                                Try
                                    'Pace File Status in error => No datacard / No Coulour / Not in the PDM bvwait for next passage
                                    Dim oFileAndPArent As Addins_ePDMGateway.FileAndParent = _gliedmFilesAndParents.Find(Function(ofileImport As Addins_ePDMGateway.FileAndParent) ofileImport.EpdmFile.ID = oImportFile.fileaParent._iedmFile.ID)
                                    If Not oFileAndPArent Is Nothing Then
                                        oFileAndPArent.Status = Addins_ePDMGateway.FileAndParent.enmStatus.Err
                                    End If

                                Catch ex As Exception
                                    Me.ePDMGatewayStandard.myCAD_WriteInLog("Error in Check_Import -> set to enmStatus.Err", False)
                                    Me.ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
                                End Try
                                blnReturn = False
                                Continue For
                            Else
                                'Move file to archive subfolder
                                Dim stFileName As String = System.IO.Path.GetFileName(oImportFile.stFileImport)
                                Dim stExportDir As String

                                ' Without an export directory, the archive goes two levels up from
                                ' the response file. For example, C:\Exchange\Import\a.txt gives
                                ' C:\Exchange\Archives\a.txt.
                                If _rtcmTaskConfigMng.Configuration.ExportDirectory = "" Then
                                    stExportDir = System.IO.Path.GetDirectoryName(oImportFile.stFileImport)
                                    stExportDir = System.IO.Path.GetDirectoryName(stExportDir)
                                    CreateFolder(System.IO.Path.Combine(stExportDir, "Archives"))
                                Else
                                    stExportDir = _rtcmTaskConfigMng.Configuration.ExportDirectory
                                    CreateFolder(System.IO.Path.Combine(stExportDir, "Archives"))
                                End If

                                ' The copy overwrites an archived file with the same name, and the
                                ' source is deleted only after the copy succeeds.
                                System.IO.File.Copy(oImportFile.stFileImport, System.IO.Path.Combine(System.IO.Path.Combine(stExportDir, "Archives"), stFileName), True)
                                System.IO.File.Delete(oImportFile.stFileImport)
                            End If
                        Catch ex As Exception
                            ' Exceptions from processing or archiving are only collected, so the
                            ' FileAndParent status is not set to Err in that case.
                            stListOfError.Add(vbTab & vbTab & oImportFile.stFileImport & " -> " & ex.Message)
                        End Try
                    Next

                    ' Collected errors are logged only after every file has been tried, and any
                    ' one of them makes the method return False.
                    If stListOfError.Count > 0 Then
                        For Each sterror As String In stListOfError
                            Me.ePDMGatewayStandard.myCAD_WriteInLog(vbTab & sterror, False)
                        Next
                        Return False
                    End If
                End If
            End If

            Return blnReturn

        Catch ex As Exception
            Me.ePDMGatewayStandard.myCAD_WriteInLog("Error in Check_Import", False)
            Me.ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Polls for each expected response file in turn and returns True only when every file was
    ''' found.
    ''' </summary>
    Private Function WaitOnReturnFiles(ByVal FileList As List(Of ImportFileInfo)) As Boolean
        Try
            Dim startTime As Long
            Dim ticks As Long
            Dim iNumberImportedFiles As Integer
            Dim blnFind As Boolean

            ' The setting is in seconds and is converted to ticks. For example, 30 s gives 30000
            ' ms, times 10000 ticks per millisecond, which is 300,000,000 ticks.
            ticks = _rtcmTaskConfigMng.Configuration.ImportWaitReponseFile * 1000
            ticks = ticks * TimeSpan.TicksPerMillisecond
            iNumberImportedFiles = 0

            For Each oimportFile As ImportFileInfo In FileList
                Try

                    Dim stImportedFileName As String = ""

                    stImportedFileName = oimportFile.fileaParent._iedmFile.Name
                    Me.ePDMGatewayStandard.myCAD_WriteInLog(vbTab & DateTime.Now & "  -> " & Me.ePDMGatewayStandard.mcmyCAD.Traduction2("msg191-1", "", "", "", "", "", "") & stImportedFileName, False) 'Waiting for response file from 
                    blnFind = False
                    ' Each file gets its own deadline, so the total wait can reach the file count
                    ' times the timeout. A file already present is found on the first pass.
                    startTime = DateTime.Now.Ticks + ticks
                    Dim blnImportFileNotFound As Boolean = True
                    Do Until startTime <= DateTime.Now.Ticks
                        ' The flag stays True only when the loop body never runs, which happens
                        ' when the deadline has already passed, for example with a wait of 0
                        ' seconds.
                        blnImportFileNotFound = False
                        If System.IO.File.Exists(oimportFile.stFileImport) Then
                            iNumberImportedFiles = iNumberImportedFiles + 1
                            blnFind = True
                            Me.ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & stImportedFileName & " -> " & Me.ePDMGatewayStandard.mcmyCAD.Traduction2("msg190", "", "", "", "", "", "") & "->" & oimportFile.stFileImport, False) 'File imported : 
                            Exit Do
                        End If
                        Thread.Sleep(500)
                        ' A cancellation request is checked every 500 ms poll. Exit For abandons
                        ' the current and all remaining files, so the count stays short and the
                        ' method returns False.
                        If oTaskInstance.GetStatus = EdmTaskStatus.EdmTaskStat_CancelPending Then
                            Me.ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & Me.ePDMGatewayStandard.mcmyCAD.Traduction2("msg231", "", "", "", "", "", ""), False)  'Manually stopped task
                            Exit For
                        End If
                    Loop

                    ' A missing file is logged and its matching vault entry is set to Err so it is
                    ' retried on a later run.
                    If blnFind = False Then
                        Try
                            Me.ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & Me.ePDMGatewayStandard.mcmyCAD.Traduction2("msg190-1", "", "", "", "", "", "") & oimportFile.stFileImport & "->" & stImportedFileName, False) ' nième File Not Imported : 
                            If blnImportFileNotFound Then Me.ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & "-> TIME OUT  " & DateTime.Now & stImportedFileName, False)

                            Dim oFileAndPArent As Addins_ePDMGateway.FileAndParent = _gliedmFilesAndParents.Find(Function(ofileImport As Addins_ePDMGateway.FileAndParent) ofileImport.EpdmFile.ID = oimportFile.fileaParent._iedmFile.ID)
                            If Not oFileAndPArent Is Nothing Then
                                oFileAndPArent.Status = Addins_ePDMGateway.FileAndParent.enmStatus.Err
                            End If
                        Catch ex As Exception
                            Me.ePDMGatewayStandard.myCAD_WriteInLog(vbTab & vbTab & "Error In WaitOnReturnFiles - file no exist-" & stImportedFileName, False)
                            Me.ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
                        End Try
                    End If
                Catch ex As Exception
                    ' An exception for one file is logged and the loop moves on. That file is not
                    ' counted, which makes the overall result False.
                    Me.ePDMGatewayStandard.myCAD_WriteInLog("Error In WaitOnReturnFiles - For Each FileName In FileList-" & oimportFile.stFileImport, False)
                    Me.ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
                End Try
            Next

            ' An empty list gives 0 = 0, so the method returns True without waiting.
            Return ((iNumberImportedFiles = FileList.Count))
        Catch ex As Exception
            Me.ePDMGatewayStandard.myCAD_WriteInLog("Error In WaitOnReturnFiles", False)
            Me.ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function

End Class
