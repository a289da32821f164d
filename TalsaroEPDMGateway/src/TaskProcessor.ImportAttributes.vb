' Writes attribute values that come from the ERP into vault variables on files, and registers
' articles from BOM data for export. Both import paths take a list of FileAndParent entries, each
' carrying a file, its parent folder, a map of variable names to values, a configuration name and
' an all-configurations flag. The SQL path writes straight into the vault database inside one OLE
' DB transaction, while the API path checks files out, queues every value in one batch update,
' commits it once and then checks files back in. The two AddArticleFromBomComponent overloads add
' an Article to a shared list only once per file name and add each BOM configuration only once per
' article.
Option Explicit On

Imports System.Windows.Forms
Imports System.Xml

Imports EPDM.Interop.epdm
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library
Imports ePDMGatewayStandard2014

Partial Friend Class TaskProcessor

#Region "Declaration of variables"

#End Region
#Region " ERP Import Files "
    ''' <summary>
    ''' Pairs an import file string with the FieldConverter2 built for it.
    ''' </summary>
    Private Class ImportFileInfo

        Public Property stFileImport As String
        Public Property fileaParent As FieldConverter2

    End Class
#End Region

#Region "Importation of attributes"

#End Region


    ''' <summary>
    ''' Returns True when the list is empty or every write commits, and False on any failure.
    ''' Configuration IDs are read on one connection and values are written on a second one that
    ''' carries the transaction, so the lookups stay outside the transaction.
    ''' </summary>
    Private Function ImportAttributsSQL(ByVal _gliedmFilesAndParents As List(Of ImportFromERP.FileAndParent)) As Boolean
        'Managing the definition of the related variable in EPDM on this file
        Dim importToSQL As New Data.OleDb.OleDbConnection
        Dim myVariableValue As String = ""
        Dim myStatusMessage As String = ""
        Try
            Dim fileParent As ImportFromERP.FileAndParent
            Dim OleDbConnectionString As String
            ' The two ByRef strings come back holding the server and database names, and they
            ' become Data Source and Initial Catalog in the connection string below.
            ePDMGatewayStandard.mcPdm.GetDbServerAndDbName(myVariableValue, myStatusMessage, _riedmVault)
            OleDbConnectionString = $"Provider=sqloledb;Data Source={myVariableValue};Initial Catalog={myStatusMessage};Persist Security Info=True;User ID={_rtcmTaskConfigMng.Configuration.ImportSQLUser};Password={_rtcmTaskConfigMng.Configuration.ImportSQLPassword}"
            Dim edmVariableMgr As IEdmVariableMgr5 = _riedmVault
            ' An empty list returns before any connection is opened, and the Finally block still
            ' runs on the unopened lookup connection.
            If _gliedmFilesAndParents.Count = 0 Then
                Return True
            End If
            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg207", "", "", "", "", "", ""), False)
            importToSQL.ConnectionString = OleDbConnectionString
            ' This lookup connection is used only by GetConfigurationId and is closed in the
            ' Finally block whether the import succeeds or fails.
            importToSQL.Open()

            Using OleDbConnection As New Data.OleDb.OleDbConnection
                OleDbConnection.ConnectionString = OleDbConnectionString
                OleDbConnection.Open()
                ' One transaction spans every file and every property, so a single failed write
                ' rolls back all values written earlier in the run.
                Dim mytrans As OleDb.OleDbTransaction = OleDbConnection.BeginTransaction
                Dim edmvariable As IEdmVariable5
                Try
                    For i As Integer = 0 To _gliedmFilesAndParents.Count - 1
                        fileParent = _gliedmFilesAndParents(i)
                        Dim edmFile = fileParent.EpdmFile
                        Dim edmFolder = fileParent.ParentFolder

                        ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg208", "", "", "", "", "", "") & edmFile.Name, False)
                        ' Each property is a variable name paired with the value to store, and the
                        ' name is resolved to a vault variable before any row is written.
                        For j As Integer = 0 To fileParent.Properties.Count - 1
                            Dim stAttribut = fileParent.Properties.Keys(j)
                            Dim stValeur = fileParent.Properties(stAttribut)
                            edmvariable = Nothing
                            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg048", "", "", "", "", "", "") & stAttribut & ePDMGatewayStandard.mcmyCAD.Traduction2("msg049", "", "", "", "", "", "") & stValeur, False)
                            Try
                                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg058", "", "", "", "", "", "") & stAttribut, False)
                                ' An unknown name throws here, and the catch leaves edmvariable as
                                ' Nothing, so that property is logged and skipped while the loop
                                ' goes on.
                                edmvariable = edmVariableMgr.GetVariable(stAttribut)
                            Catch ex As Exception
                                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg059", stAttribut, "", "", "", "", ""), False)
                            End Try
                            ' The configuration list is read again for every property, even when
                            ' only the single named configuration is written.
                            Dim edmConfigurations As EdmStrLst5 = fileParent.EpdmFile.GetConfigurations()
                            If Not edmvariable Is Nothing Then
                                Dim VariableID As Integer = edmvariable.ID
                                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg060", "", "", "", "", "", "") & edmvariable.Name, False)
                                ' With the flag set, one row is written per configuration, for
                                ' example a file with configurations Default and Alt gets two
                                ' SetVariableValue calls with the same value and two different
                                ' configuration IDs, all at the file's current version.
                                If fileParent.UpdateAllConfigs Then
                                    Dim edmConfPos As IEdmPos5 = edmConfigurations.GetHeadPosition
                                    Dim configName As String
                                    Dim configID As Integer
                                    While Not edmConfPos.IsNull
                                        configName = edmConfigurations.GetNext(edmConfPos)
                                        ' To force value for configuration so EPDM will propagate it
                                        configID = ImportFromERP.GetConfigurationId(configName, importToSQL)
                                        ImportFromERP.SetVariableValue(OleDbConnection, mytrans, edmvariable.ID, edmFile.ID, configID, edmFile.CurrentVersion, stValeur)
                                    End While
                                Else
                                    ' Without the flag, only the configuration named on the entry
                                    ' is written.
                                    Dim configID = ImportFromERP.GetConfigurationId(fileParent.Configuration, importToSQL)
                                    ImportFromERP.SetVariableValue(OleDbConnection, mytrans, edmvariable.ID, edmFile.ID, configID, edmFile.CurrentVersion, stValeur)
                                End If
                            End If
                        Next
                    Next
                    ' The commit is reached only after every file and property has been written
                    ' without an exception.
                    mytrans.Commit()
                Catch ex As System.Exception
                    ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)
                    Try
                        ' Rollback errors go only to the console, and the function still returns
                        ' False.
                        mytrans.Rollback()
                    Catch exInner As Exception
                        Console.WriteLine(exInner.Message)
                    End Try
                    Return False
                End Try
            End Using

            Return True
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in ImportAttributsSQL", False)
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        Finally
            importToSQL.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns False if any file could not be modified, the batch commit reports errors, or a
    ''' check-in fails. Values are only queued by SetVar, so nothing reaches the vault until
    ''' CommitUpdate runs once after the loop.
    ''' </summary>
    Private Function ImportAttributsAPI(ByVal _gliedmFilesAndParents As List(Of ImportFromERP.FileAndParent)) As Boolean
        Try
            Dim bSuccess As Boolean = True

            'Managing the definition of the related variable in EPDM on this file
            Dim myUser As IEdmUser5 = CType(_riedmVault, IEdmUserMgr5).GetLoggedInUser()
            Dim myBatchUpdate As IEdmBatchUpdate2 = _riedmVault.CreateUtility(EdmUtility.EdmUtil_BatchUpdate)
            Dim myUnLock As IEdmBatchUnlock = _riedmVault.CreateUtility(EdmUtility.EdmUtil_BatchUnlock)
            Dim edmVariableMgr As IEdmVariableMgr5 = _riedmVault
            Dim edmvariable As IEdmVariable5

            For Each fileParent As ImportFromERP.FileAndParent In _gliedmFilesAndParents
                ePDMGatewayStandard.myCAD_WriteInLog("", False)
                Dim edmFile = fileParent.EpdmFile
                Dim edmFolder = fileParent.ParentFolder
                ' Refreshing first makes the lock state read below current rather than the state
                ' cached when the entry was built.
                edmFile.Refresh()
                Dim canModifyFile = False
                ' In this mode an unlocked file is checked out by this task into its parent
                ' folder, and a file that is already locked counts as modifiable only when the
                ' logged-in user holds the lock. In any other mode, only files with no lock at all
                ' are modifiable and no check-out is taken.
                If _rtcmTaskConfigMng.Configuration.ImportTypeModification = TaskConfigData.eTypeModificationImport.AllOrUserCheckedOut Then
                    If edmFile.IsLocked = False Then
                        Try
                            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg209", "", "", "", "", "", "") & edmFile.Name, False)
                            edmFile.LockFile(edmFolder.ID)
                            canModifyFile = True
                        Catch ex As Exception
                            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg210", edmFile.Name, "", "", "", "", ""), False)
                            ' A failed check-out is logged and the file is treated as not
                            ' modifiable, so none of its values are queued.
                            canModifyFile = False
                        End Try
                    Else
                        ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg211", edmFile.Name, "", "", "", "", ""), False)
                        ' The lock owner's ID is compared with the logged-in user's ID, so a file
                        ' checked out by someone else is skipped.
                        canModifyFile = edmFile.LockedByUserID = myUser.ID
                    End If
                Else
                    canModifyFile = Not edmFile.IsLocked
                End If
                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg212", "", "", "", "", "", "") & canModifyFile, False)
                If canModifyFile Then
                    For j As Integer = 0 To fileParent.Properties.Count - 1
                        Dim stAttribut = fileParent.Properties.Keys(j)
                        Dim stValeur = fileParent.Properties(stAttribut)
                        edmvariable = Nothing
                        Try
                            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg058", "", "", "", "", "", "") & stAttribut, False)
                            ' As in the SQL path, an unknown variable name leaves edmvariable as
                            ' Nothing and only that property is skipped.
                            edmvariable = edmVariableMgr.GetVariable(stAttribut)
                        Catch ex As Exception
                            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg059", stAttribut, "", "", "", "", ""), False)
                        End Try
                        'code pour EPDM premium
                        Dim stConfig As String = fileParent.Configuration
                        ' A configuration name is passed only when the lowercased extension starts
                        ' with .sld, for example part.sldprt keeps it while report.pdf sends
                        ' Nothing.
                        If Left(Tools.EPDMGetExtension(edmFile.Name).ToLower, 4) <> ".sld" Then
                            stConfig = Nothing
                        End If
                        If Not edmvariable Is Nothing Then
                            Dim VariableID As Integer = edmvariable.ID
                            ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg060", "", "", "", "", "", "") & edmvariable.Name, False)
                            If fileParent.UpdateAllConfigs Then
                                ' The AllConfigurations flag spreads the value to every
                                ' configuration, while the ThisConfiguration flag below limits it
                                ' to stConfig, and both add CreateNewValue.
                                myBatchUpdate.SetVar(edmFile.ID, VariableID, stValeur, stConfig, EdmBatchSetVarFieldsFlag.EdmBatch_AllConfigurations + EdmBatchSetVarFieldsFlag.EdmBatch_CreateNewValue)
                            Else
                                myBatchUpdate.SetVar(edmFile.ID, VariableID, stValeur, stConfig, EdmBatchSetVarFieldsFlag.EdmBatch_ThisConfiguration + EdmBatchSetVarFieldsFlag.EdmBatch_CreateNewValue)
                            End If
                        End If
                    Next
                Else
                    ' One unmodifiable file marks the whole run as failed, but the remaining files
                    ' are still processed.
                    bSuccess = False
                End If
            Next

            Dim myError2 As EdmBatchError2() = Nothing
            Dim nErr As Integer
            ' CommitUpdate returns the number of failures and fills myError2 with one entry per
            ' failure.
            nErr = myBatchUpdate.CommitUpdate(myError2)
            If nErr > 0 Then
                bSuccess = False
                For Each myError As EdmBatchError2 In myError2
                    Try
                        Dim strname As String = ""
                        Dim strDescr As String = ""
                        ' Each error code is turned into a description, and the failing file is
                        ' looked up by ID so that its local path can be logged beside it.
                        _riedmVault.GetErrorString(myError.mlErrorCode, strname, strDescr)
                        Dim e_File As IEdmFile5 = _riedmVault.GetObject(EdmObjectType.EdmObject_File, myError.mlFileID)
                        ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg062", "", "", "", "", "", "") & e_File.LockPath & " _ " & strDescr, False)
                    Catch ex As Exception
                        ' A failure while reporting one error is logged and the loop continues
                        ' with the next error.
                        ePDMGatewayStandard.myCAD_WriteInLog(ex.Message, False)
                        bSuccess = False
                    End Try
                Next

            Else
                ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg063", "", "", "", "", "", ""), False)
            End If

            'Check that all files are commited and remove the lock if necessary
            For Each fileParent As ImportFromERP.FileAndParent In _gliedmFilesAndParents.FindAll(Function(m) Not m.IsLocked)
                ' Only entries whose IsLocked property is False reach here, and each file is
                ' refreshed so that the lock check reflects the check-out done above.
                Dim edmFile = fileParent.EpdmFile
                Dim edmFolder = fileParent.ParentFolder
                ' Refresh file information :
                edmFile.Refresh()
                'If the file is ALWAYS locked, it is drawings filed desciption. We must unlock the file so there is not  
                'stay locked.
                Try
                    ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg064", "", "", "", "", "", "") & edmFile.Name, False)
                    ' A file still locked after the batch is checked in at its current state, and
                    ' Import_CheckInReplace decides whether the local copy is replaced.
                    If edmFile.IsLocked Then
                        If _rtcmTaskConfigMng.Configuration.Import_CheckInReplace Then
                            edmFile.UnlockFile(0, "PDM Gateway import", ECheckinOption.ECheckin_ReplaceLocal + ECheckinOption.ECheckin_SameState)
                        Else
                            edmFile.UnlockFile(0, "PDM Gateway import", ECheckinOption.ECheckin_Default + ECheckinOption.ECheckin_SameState)
                        End If
                    End If
                Catch ex As Exception
                    ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg065", "", "", "", "", "", "") & ex.Message, False)
                    ' A failed check-in is logged and marks the run as failed without stopping the
                    ' remaining check-ins.
                    bSuccess = False
                End Try
            Next

            Return bSuccess
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in ImportAttributsAPI", False)
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Pairs a name with an XML node.
    ''' </summary>
    Public Class InfoTable
        Property Name As String
        Property XML As XmlNode
    End Class

    ''' <summary>
    ''' Does nothing unless ExportAllArticles is set. Articles are matched by file name, so a file
    ''' already in the list gets only a new configuration, and a new file gets an Article with
    ''' either all its versions or just the current one. Exceptions are logged and swallowed here.
    ''' </summary>
    Private Sub AddArticleFromBomComponent(ByVal oProcessArticle As clProcessArticle, ByVal aepdmBOMComponent As BOMComponent)
        Try
            If _rtcmTaskConfigMng.Configuration.ExportAllArticles = False Then
                Return
            End If
            Dim oArticle = (From m In oProcessArticle._glArticles Where m.Name = aepdmBOMComponent._Bom.Epdmfile.Name).FirstOrDefault
            Dim blAddConfig As Boolean = False
            If oArticle Is Nothing Then
                oArticle = New Article(_riedmVault, aepdmBOMComponent._Bom.Epdmfile, aepdmBOMComponent._Bom.EpdmParentFolder, _OptionPDF, ePDMGatewayStandard, SQLConnection)
                oArticle.CheckConfigInDrawing = _rtcmTaskConfigMng.Configuration.PDFCheckConfig
                oArticle.lstArchiveTable = gdArchiveTable
                ' A folder-only FieldConverter2 gives GetClassName the parent folder, which it
                ' matches against ListClasseFolder to set the folder class name.
                Dim refFolder As New FieldConverter2(aepdmBOMComponent._Bom.EpdmParentFolder, ePDMGatewayStandard, Date.MinValue)
                oArticle.ClassFolderName = SharedFunction.GetClassName(ePDMGatewayStandard, _rtcmTaskConfigMng.Configuration.ListClasseFolder, refFolder)
                If _rtcmTaskConfigMng.Configuration.ExportAllVersions Then
                    oArticle.AddAllVersion()
                Else
                    Dim myEnum As IEdmEnumeratorVersion5 = aepdmBOMComponent._Bom.Epdmfile
                    ' Only the current version is added, and its object is read through the file's
                    ' version enumerator interface.
                    oArticle.AddVersion(myEnum.GetVersion(aepdmBOMComponent._Bom.Epdmfile.CurrentVersion))
                End If
                oProcessArticle._glArticles.Add(oArticle)
                blAddConfig = True
            Else
                ' For an article that already exists, only Version(0) is searched for the
                ' configuration name, so a configuration that is already listed there is not added
                ' a second time.
                blAddConfig = (From m In oArticle.Version(0).AllConfiguration Where m.name = aepdmBOMComponent._Bom.Configuration).FirstOrDefault Is Nothing
            End If
            If blAddConfig Then
                ' This converter reads the file's values for the BOM configuration, and it is kept
                ' on the new configuration as its FileConverter.
                Dim ofc As New FieldConverter2(aepdmBOMComponent._Bom.Epdmfile, aepdmBOMComponent._Bom.EpdmParentFolder, aepdmBOMComponent._Bom.Configuration, SQLConnection, ePDMGatewayStandard, blConfigOrCustomProperty, Date.MinValue, -1, False)
                Dim stNameClassConfig As String = ""
                ' GetExtractArticle fills stNameClassConfig by reference while it builds the
                ' extracted values for the configuration.
                oArticle.Version(0).AddConfiguration(aepdmBOMComponent._Bom.Configuration, oProcessArticle.GetExtractArticle(ofc, aepdmBOMComponent._Bom.Epdmfile.Name, stNameClassConfig)).FileConverter = ofc
                ' The class name coming from the configuration is applied only when the article
                ' does not yet have one, so the first configuration added sets it.
                If oArticle.ClassName = "" Then oArticle.ClassName = stNameClassConfig
            End If
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in AddArticleFromBomComponent", False)
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as the BOMComponent overload but takes the BOM directly and has no
    ''' handler, so exceptions reach the caller.
    ''' </summary>
    Private Sub AddArticleFromBomComponent(ByVal oProcessArticle As clProcessArticle, ByVal aepdmBOM As BOM)
        If _rtcmTaskConfigMng.Configuration.ExportAllArticles = False Then
            Return
        End If
        ' A new article is created and added to the list only when no article with this file name
        ' is present yet.
        Dim oArticle = (From m In oProcessArticle._glArticles Where m.Name = aepdmBOM.Epdmfile.Name).FirstOrDefault
        Dim blAddConfig As Boolean = False
        If oArticle Is Nothing Then
            oArticle = New Article(_riedmVault, aepdmBOM.Epdmfile, aepdmBOM.EpdmParentFolder, _OptionPDF, ePDMGatewayStandard, SQLConnection)
            oArticle.CheckConfigInDrawing = _rtcmTaskConfigMng.Configuration.PDFCheckConfig
            oArticle.lstArchiveTable = gdArchiveTable
            Dim refFolder As New FieldConverter2(aepdmBOM.EpdmParentFolder, ePDMGatewayStandard, Date.MinValue)
            oArticle.ClassFolderName = SharedFunction.GetClassName(ePDMGatewayStandard, _rtcmTaskConfigMng.Configuration.ListClasseFolder, refFolder)
            If _rtcmTaskConfigMng.Configuration.ExportAllVersions Then
                oArticle.AddAllVersion()
            Else
                Dim myEnum As IEdmEnumeratorVersion5 = aepdmBOM.Epdmfile
                oArticle.AddVersion(myEnum.GetVersion(aepdmBOM.Epdmfile.CurrentVersion))
            End If
            oProcessArticle._glArticles.Add(oArticle)
            blAddConfig = True
        Else
            ' For an existing article, only Version(0) is checked, and the configuration is added
            ' only when its name is not already there.
            blAddConfig = (From m In oArticle.Version(0).AllConfiguration Where m.name = aepdmBOM.Configuration).FirstOrDefault Is Nothing
        End If
        If blAddConfig Then
            Dim ofc As New FieldConverter2(aepdmBOM.Epdmfile, aepdmBOM.EpdmParentFolder, aepdmBOM.Configuration, SQLConnection, ePDMGatewayStandard, blConfigOrCustomProperty, Date.MinValue, -1, False)
            Dim stNameClassConfig As String = ""
            ' GetExtractArticle fills stNameClassConfig, and the converter is kept on the added
            ' configuration.
            oArticle.Version(0).AddConfiguration(aepdmBOM.Configuration, oProcessArticle.GetExtractArticle(ofc, aepdmBOM.Epdmfile.Name, stNameClassConfig)).FileConverter = ofc
            If oArticle.ClassName = "" Then oArticle.ClassName = stNameClassConfig
        End If
    End Sub

End Class
