' Wraps SolidWorks PDM vault operations for the gateway: checking out and fetching files, mapping
' variable names to value types, walking reference trees, creating folders, zipping a file with
' its dependencies, keeping named publication lists in a vault dictionary, and writing variable
' values straight into the vault database over OleDb. For dependency collection,
' GetDependenciesDocument seeds a FilesAndFolders list and the recursive AddReferences appends
' each newly found part, assembly or drawing; CreateZipWithDependencies then copies every file in
' that list. The publication-list methods share a DictionaryManagement passed ByRef:
' LoadListDocPublication creates or refreshes it, and Add/Delete load, change and save the list,
' then set the caller's reference to Nothing. Errors are mostly caught and turned into Nothing,
' False, "" or a log entry rather than thrown; GetCopyFileFromVault is the one method that
' rethrows.
Imports EPDM.Interop.epdm
Imports System.IO

Public Class clPDM
    Inherits StandardShared
    ''' <summary>
    ''' Pairs a vault file with the folder it was resolved in, because GetLocalPath and GetFileCopy
    ''' need that folder's ID to address the file's local copy.
    ''' </summary>
    Public Class FilesAndFolders
        Public Property file As EPDM.Interop.epdm.IEdmFile5
        Public Property folder As EPDM.Interop.epdm.IEdmFolder5
    End Class
    ''' <summary>
    ''' Returns True when the file ends up checked out by IDuser on this computer, either by locking
    ''' it now or because it already was; every failure appends a reason to sComment, which
    ''' accumulates across calls, and returns False.
    ''' </summary>
    Public Function CheckOutFile(rePDMCurrentFile As Talsaro.EPDM.Library.PDMFile, IDuser As Integer, ByRef sComment As String) As Boolean
        Try
            If rePDMCurrentFile.File.IsLocked = False Then
                'Check Out File
                Try

                    ' Locks the file through its parent folder ID; any error from the vault is
                    ' caught just below and reported in sComment instead of being thrown.
                    rePDMCurrentFile.File.LockFile(rePDMCurrentFile.ParentFolder.ID, 0)

                    Return True

                Catch ex As Exception
                    sComment = sComment & "Unable to Check Out the file " & rePDMCurrentFile.File.Name & vbNewLine & ex.Message
                    Return False
                End Try
            ElseIf rePDMCurrentFile.File.LockedByUserID <> IDuser Then
                ' The file is locked by some other user, so it cannot be checked out for IDuser.
                sComment = sComment & "Unable to Check Out the file " & rePDMCurrentFile.File.Name & " -> The file is not Checked Out by the user " & vbNewLine
                Return False
            ElseIf rePDMCurrentFile.File.LockedOnComputer <> My.Computer.Name Then
                ' Locked by IDuser but on another machine; the local copy here is not the
                ' checked-out one, so this also counts as failure.
                sComment = sComment & "Unable to Check Out the file " & rePDMCurrentFile.File.Name & " -> The file is not Checked Out on this computer: " & rePDMCurrentFile.File.LockedOnComputer & vbNewLine
                Return False
            ElseIf rePDMCurrentFile.File.LockedByUserID = IDuser Then
                ' Locked by this user on this computer: the file is already in the required state,
                ' so it counts as success without locking again.
                If rePDMCurrentFile.File.LockedOnComputer = My.Computer.Name Then
                    Return True
                End If
            Else
                Return True
            End If
        Catch ex As Exception
            sComment = sComment & vbTab & vbTab & "Unable to Check Out the file  " & rePDMCurrentFile.File.Name & " -> " & ex.Message & vbNewLine
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns a type keyword ("char", "bool", "date", "number" or "double") for a variable name
    ''' and sets VarID to the vault variable ID, or to 0 when the name is not a vault variable.
    ''' </summary>
    Public Function GetTypeVariable(_riedmVault As IEdmVault10, ByVal stVariable As String, ByRef VarID As Integer) As String

        Try
            'Si besoin de récupérer une propriété de fichier
            If stVariable.Contains("#") Then
                ' Names containing "#" are handled here without asking the vault; only the two
                ' listed names map to "number", and all other "#" names fall back to "char".
                If stVariable = "I#countdrawings" Or stVariable = "I#pdmweid" Then
                    VarID = 0
                    Return "number"
                ElseIf stVariable = "I#date" Then
                    ' VarID is not assigned on this branch, so the caller's previous value stays
                    ' as it was.
                    Return "date"
                Else
                    VarID = 0
                    Return "char"
                End If
            Else
                'Sinon on récupere le type de la variable dans PDM
                Dim oVariableMgr As IEdmVariableMgr5
                ' The vault object is used directly as its variable manager interface so the
                ' variable can be looked up by name.
                oVariableMgr = _riedmVault
                Dim oVariable As IEdmVariable5
                oVariable = oVariableMgr.GetVariable(stVariable)

                ' A name the vault does not know is treated as text with ID 0, the same result as
                ' for a "#" name.
                If oVariable Is Nothing Then
                    VarID = 0
                    Return "char"
                Else
                    VarID = oVariable.ID
                    ' Maps each PDM variable type to a keyword; any type not listed falls back to
                    ' "char".
                    Select Case oVariable.VariableType

                        Case EdmVariableType.EdmVar_Text
                            Return "char"
                        Case EdmVariableType.EdmVar_YesNo
                            Return "bool"
                        Case EdmVariableType.EdmVar_Date
                            Return "date"
                        Case EdmVariableType.EdmVar_Integer
                            Return "number"
                        Case EdmVariableType.EdmVar_Real
                            Return "double"

                        Case Else
                            Return "char"
                    End Select
                End If
            End If

        Catch ex As Exception
            ' On any error the result is "char"; VarID keeps whatever value it had reached before
            ' the failure.
            Return "char"
        End Try
    End Function
    ''' <summary>
    ''' Returns the input paths followed by each file's dependencies in input order; dependencies
    ''' are deduplicated only within one file's tree, so a part shared by two inputs appears twice.
    ''' </summary>
    Public Function AddDependenciesToList(lstFiles As List(Of String), Vault As EdmVault5) As List(Of String)
        Dim lstResult As New List(Of String)
        lstResult.AddRange(lstFiles)
        Dim arDependencies As List(Of String)
        For Each iFile As String In lstFiles
            arDependencies = Nothing

            ' A file that cannot be resolved or whose tree walk fails yields Nothing and is
            ' skipped.
            arDependencies = GetDependenciesDocument(iFile, Vault)
            If arDependencies IsNot Nothing Then
                lstResult.AddRange(arDependencies)
            End If
        Next

        Return lstResult
    End Function

    ''' <summary>
    ''' Walks the file's parent references (the documents that use it) and returns the paths of
    ''' those ending in .slddrw, with arVersion filled in parallel so arVersion(i) is the referenced
    ''' version for result(i).
    ''' </summary>
    Public Function GetReferencedDocument(ByVal file As EPDM.Interop.epdm.IEdmFile5, Edmfolder As EPDM.Interop.epdm.IEdmFolder5, Vault As EdmVault5, Optional ByRef arVersion As List(Of String) = Nothing) As List(Of String)

        Dim lstDocument As New List(Of String)
        Dim edmRefTree As EPDM.Interop.epdm.IEdmReference5
        Dim refParentPos As EPDM.Interop.epdm.IEdmPos5

        Try
            ' arVersion is replaced with a fresh list on every call, so a caller's earlier list is
            ' never appended to.
            arVersion = New List(Of String)
            If file IsNot Nothing Then

                edmRefTree = file.GetReferenceTree(Edmfolder.ID)
                ' The parent position is advanced by GetNextParent until it reports IsNull,
                ' visiting each direct parent once.
                refParentPos = edmRefTree.GetFirstParentPosition(0, False)
                While Not refParentPos.IsNull
                    Dim edmRef As EPDM.Interop.epdm.IEdmReference5 = edmRefTree.GetNextParent(refParentPos)
                    ' The extension test lowercases the path, so .SLDDRW and .slddrw both count as
                    ' drawings.
                    If Path.GetExtension(edmRef.FoundPath).ToLower = ".slddrw" Then
                        lstDocument.Add(edmRef.FoundPath)
                        arVersion.Add(edmRef.VersionRef)
                    End If

                End While
                Return lstDocument
            Else
                Return Nothing
            End If


        Catch ex As Exception
            myCAD_WriteInLog("Erreur dans GetReferencedDocument")
            myCAD_WriteErrInLog(ex, Err)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Makes sure a local copy of the file exists; poFile and poFolder are ByRef, so a caller that
    ''' passes Nothing gets back the resolved file and its folder.
    ''' </summary>
    Public Sub GetCopyFileFromVault(vsFilePath As String, _riemVault As EdmVault5, Optional intVersion As Integer = 0, Optional ByRef poFile As IEdmFile5 = Nothing, Optional ByRef poFolder As IEdmFolder5 = Nothing)
        ' The path is looked up only when no file object was supplied; GetFileFromPath also fills
        ' poFolder.
        If poFile Is Nothing Then
            poFile = _riemVault.GetFileFromPath(vsFilePath, poFolder)
        End If

        Try
            If Not poFile.IsLocked Then
                ' An unlocked file is fetched with the requested version number passed through
                ' unchanged.
                poFile.GetFileCopy(0, intVersion, , 1)
            ElseIf poFile.LockedOnComputer.ToLower <> My.Computer.Name.ToLower Then
                ' Locked on another computer (compared case-insensitively), the local copy here is
                ' not the working copy, so it is fetched like an unlocked file.
                poFile.GetFileCopy(0, intVersion, , 1)
            ElseIf Not intVersion = 0 Then
                ' Locked on this computer: the local copy is the checked-out working file and is
                ' never overwritten; a specific version other than the local one cannot be
                ' delivered, so it throws.
                If poFile.GetLocalVersionNo(poFolder) <> intVersion Then
                    Throw New Exception("file is already locked, impossible to get version " & intVersion)
                End If
            End If
        Catch ex As Exception
            myCAD_WriteInLog("Erreur dans GetCopyFileFromVault")
            myCAD_WriteErrInLog(ex, Err)
            ' Unlike the other methods here, the error is logged and then rethrown wrapped with
            ' the method name prefixed, keeping the original as inner exception.
            Throw New Exception("GetCopyFileFromVault -> " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Resolves the path in the vault and returns every part, assembly and drawing reached through
    ''' its reference tree, without duplicates and excluding the starting file itself; returns
    ''' Nothing when the path is not in the vault or on error.
    ''' </summary>
    Public Function GetDependenciesDocument(stfilePath As String, Vault As EdmVault5, Optional ledmFile As List(Of FilesAndFolders) = Nothing) As List(Of String)

        Dim msrc As String = ""
        Dim lstDocument As New List(Of String)

        Dim edmDoc As EPDM.Interop.epdm.IEdmFile5
        Dim edmFolder As IEdmFolder5 = Nothing
        Dim edmRef As EPDM.Interop.epdm.IEdmReference5

        Try
            If ledmFile Is Nothing Then
                ledmFile = New List(Of FilesAndFolders)
            End If

            ' The root file is recorded in ledmFile before the Nothing check, so the list gets an
            ' entry even for an unknown path.
            edmDoc = Vault.GetFileFromPath(stfilePath, edmFolder)
            ' ledmFile is ByVal here, so a caller passing Nothing receives no list back; pass an
            ' existing list to collect the file and folder pairs.
            ledmFile.Add(New FilesAndFolders With {.file = edmDoc, .folder = edmFolder})

            If edmDoc IsNot Nothing Then
                ' The reference tree is opened in the folder the file was found in; AddReferences
                ' then fills lstDocument and ledmFile together.
                edmRef = edmDoc.GetReferenceTree(edmFolder.ID)
                AddReferences(edmRef, 0, msrc, lstDocument, ledmFile)
                Return lstDocument
            Else
                Return Nothing
            End If


        Catch ex As Exception
            myCAD_WriteInLog("Erreur dans GetDependenciesDocument")
            myCAD_WriteErrInLog(ex, Err)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Same walk as the path-based overload, starting from a file object already resolved; ledmFile
    ''' is ByRef here, so a list created inside is handed back to the caller.
    ''' </summary>
    Public Function GetDependenciesDocument(file As EPDM.Interop.epdm.IEdmFile5, Edmfolder As EPDM.Interop.epdm.IEdmFolder5, Optional ByRef ledmFile As List(Of FilesAndFolders) = Nothing) As List(Of String)

        Dim msrc As String = ""
        Dim lstDocument As New List(Of String)

        Dim edmRef As EPDM.Interop.epdm.IEdmReference5

        Try
            If ledmFile Is Nothing Then
                ledmFile = New List(Of FilesAndFolders)
            End If

            ' The starting file is always the first entry of ledmFile, followed by the children in
            ' the order AddReferences discovers them.
            ledmFile.Add(New FilesAndFolders With {.file = file, .folder = Edmfolder})

            If file IsNot Nothing Then
                edmRef = file.GetReferenceTree(Edmfolder.ID)
                AddReferences(edmRef, 0, msrc, lstDocument, ledmFile)
                Return lstDocument
            Else
                Return Nothing
            End If


        Catch ex As Exception
            myCAD_WriteInLog("Erreur dans GetDependenciesDocument")
            myCAD_WriteErrInLog(ex, Err)
            Return Nothing
        End Try
    End Function
    'Fontion recursive qui ajoute les documents aux listes s'ils ne sont pas présent dans la liste


    Private Sub AddReferences(edmRef As EPDM.Interop.epdm.IEdmReference5, ByVal indent As Long, ByRef projName As String, ByRef lstRef As List(Of String), ledmFile As List(Of FilesAndFolders))

        Try
            Dim refChildPos As EPDM.Interop.epdm.IEdmPos5
            Dim ext As String

            ' enumerate all child references
            Dim blfirstIteration As Boolean = True

            ' indent is 0 only on the call from GetDependenciesDocument; that single top-level
            ' call passes True as the second argument of GetFirstChildPosition, and every
            ' recursive call passes False.
            If indent > 0 Then blfirstIteration = False

            indent = indent + 4
            ' Each level adds 4 to indent; the value is used only to tell the top-level call from
            ' recursive ones.
            refChildPos = edmRef.GetFirstChildPosition(projName, blfirstIteration, True, edmRef.VersionRef)
            Dim rcheck As EPDM.Interop.epdm.IEdmReference5
            While Not refChildPos.IsNull
                rcheck = edmRef.GetNextChild(refChildPos)
                ext = System.IO.Path.GetExtension(rcheck.FoundPath)
                If ext.ToLower = ".sldprt" Or ext.ToLower = ".sldasm" Or ext.ToLower = ".slddrw" Then
                    ' A path already collected is skipped together with its subtree, so a
                    ' component used many times is walked once and cyclic references stop here.
                    If Not lstRef.Find(Function(x) x = rcheck.FoundPath) Is Nothing Then
                        Continue While
                    Else
                        lstRef.Add(rcheck.FoundPath)
                        ' The file and folder of each new reference are stored so later steps can
                        ' fetch the file without resolving its path again.
                        ledmFile.Add(New FilesAndFolders With {.file = rcheck.File, .folder = rcheck.Folder})
                    End If

                End If
                ' Children with other extensions are not listed but are still recursed into, so
                ' SolidWorks files below them are still found.
                AddReferences(rcheck, indent, projName, lstRef, ledmFile)
            End While

        Catch ex As Exception
            myCAD_WriteInLog("AddReferences : " & ex.StackTrace)
            myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the latest vault version of every path in lstFiles in one batch get operation; paths
    ''' the vault does not resolve contribute no selection item.
    ''' </summary>
    Public Sub GetVersion(lstFiles As List(Of String), Vault As EdmVault5)

        Dim edmfile As EPDM.Interop.epdm.IEdmFile5 = Nothing
        Dim edmFolder As EPDM.Interop.epdm.IEdmFolder5 = Nothing

        Dim edmSel As EdmSelItem
        myCAD_WriteInLog("Récupération des documents en dernière version")
        Try

            Dim stroot As String = Vault.RootFolderPath

            Dim mSelection() As EdmSelItem
            ' The selection array has one slot per input path, so its indices line up with
            ' lstFiles; for an empty list the upper bound is -1 and the array is empty.
            ReDim mSelection(lstFiles.Count - 1)
            Dim lngSelI As Integer = 0


            ' The batch get utility collects all selections first, builds the file tree, then
            ' copies everything in one GetFiles call.
            Dim poBatchGet As IEdmBatchGet = Vault.CreateUtility(EdmUtility.EdmUtil_BatchGet)
            For Each iFilePath As String In lstFiles

                edmfile = Vault.GetFileFromPath(iFilePath, edmFolder)

                If edmfile IsNot Nothing Then

                    edmSel = New EdmSelItem
                    edmSel.mlDocID = edmfile.ID
                    edmSel.mlProjID = edmFolder.ID
                    mSelection.SetValue(edmSel, lngSelI)

                End If
                ' The index advances even when a path is not found, leaving that slot unset and
                ' keeping positions aligned with lstFiles.
                lngSelI = lngSelI + 1

            Next

            ' The three batch calls must run in this order: add the selection, build the tree,
            ' then get the files.
            poBatchGet.AddSelection(Vault, mSelection)
            poBatchGet.CreateTree(0, EdmGetCmdFlags.Egcf_Nothing)
            poBatchGet.GetFiles(0, Nothing)


        Catch ex As Exception
            myCAD_WriteInLog("Erreur dans GetVersion")
            myCAD_WriteErrInLog(ex, Err)
        End Try


    End Sub
    ''' <summary>
    ''' Makes sure the folder at stPath exists and returns whether it does; paths under the vault
    ''' root are created through the vault API, other paths on disk, one level at a time.
    ''' </summary>
    Public Function CheckAndCreateFolder(stPath As String, edmVault As IEdmVault11) As Boolean

        Try
            Dim VaultPath As String = edmVault.RootFolderPath.ToLower
            ' A path counts as inside the vault when it contains the root path followed by "\",
            ' ignoring case.
            ' Outside paths are created on disk; inside paths go through the vault API, so the
            ' folders are added to the vault as well.
            If Talsaro.EPDM.Library.Tools.IsPathInFolder(stPath, VaultPath) = False Then

                ' An existing disk folder succeeds at once; an empty path fails without touching
                ' the disk.
                If Directory.Exists(stPath) Then
                    Return True
                Else
                    If stPath = "" Then
                        Return False
                    Else
                        Dim CheminParcouru As String = ""
                        Dim I As Integer = 0
                        ' Builds the path one segment at a time with a trailing backslash, e.g.
                        ' "C:\A\B" gives "C:\", "C:\A\", "C:\A\B\", creating each missing level in
                        ' turn.
                        For Each rep As String In stPath.Split("\")
                            I = I + 1
                            CheminParcouru += rep & "\"
                            ' For "\\srv\share\x" the split yields "", "", "srv", "share", "x";
                            ' the first three segments are skipped, so the first folder checked is
                            ' "\\srv\share\".
                            If stPath.StartsWith("\\") Then
                                'pour le NAS ou SAN ou quoi que CAM accede, faut sauter les premiers repertoires
                                If I < 4 Then
                                    Continue For
                                End If
                            End If
                            ' Skips bare separators such as the prefix produced by a leading
                            ' backslash, which are not folders.
                            If CheminParcouru = "\\" Or CheminParcouru = "\" Then
                                Continue For
                            Else
                                If Directory.Exists(CheminParcouru) = False Then
                                    Dim outputdirectory As DirectoryInfo = Directory.CreateDirectory(CheminParcouru)

                                    If outputdirectory Is Nothing Then
                                        Exit For
                                    End If

                                End If

                            End If
                        Next
                        ' The result is whether the last accumulated path exists, so a failed
                        ' creation partway down returns False.
                        Return Directory.Exists(CheminParcouru)

                    End If
                End If
            Else

                If stPath = "" Then
                    Return False
                Else

                    Dim CheminParcouru As String = ""
                    Dim I As Integer = 0
                    Dim ArPath() As String = stPath.Split("\")
                    Dim isVaultPath As Boolean = False
                    Dim vfolder As IEdmFolder5 = Nothing
                    ' A folder the vault already knows needs nothing more.
                    vfolder = edmVault.GetFolderFromPath(stPath)
                    If vfolder IsNot Nothing Then
                        Return True
                    End If

                    Dim currentFolder As IEdmFolder5 = Nothing

                    For Each currentrep In ArPath
                        CheminParcouru += currentrep & "\"
                        'Pour test du chemin de Vault
                        If CheminParcouru.ToLower = VaultPath & "\" Then
                            ' Vault handling starts only once the accumulated path equals the
                            ' lowercased root plus "\"; segments above the root are passed over.
                            isVaultPath = True
                        End If
                        'Si on a depassé le VaultPath on se permet la creation de dossier sur system
                        If isVaultPath Then

                            ' Each level from the root down is looked up in the vault; a found
                            ' folder becomes the parent for the next level.
                            vfolder = edmVault.GetFolderFromPath(CheminParcouru)

                            If vfolder Is Nothing Then
                                'Crée le dossier sur Vault
                                If currentFolder IsNot Nothing Then
                                    ' A missing level is added under the previous vault folder,
                                    ' e.g. root "C:\Vault" with existing "A" and missing "B" adds
                                    ' "B" under "A" for "C:\Vault\A\B".
                                    currentFolder = currentFolder.AddFolder(0, currentrep, Nothing)
                                Else
                                    ' A missing vault folder with no known parent vault folder
                                    ' cannot be added, so the method fails.
                                    Return False
                                End If
                            Else
                                currentFolder = vfolder
                            End If

                        End If

                    Next
                    Return True
                End If

            End If

        Catch ex As Exception
            myCAD_WriteInLog("Error in CreateFolder")
            myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Fills DbServer and DbName for the vault from the registry and returns True when both are
    ''' found; the machine-wide database key is read first and the per-user vault key fills in
    ''' whichever value is still empty.
    ''' </summary>
    Public Function GetDbServerAndDbName(ByRef DbServer As String, ByRef DbName As String, edmVault As IEdmVault5) As Boolean
        Try
            ' The key is opened read-only; a missing key or vault subkey is logged and leaves the
            ' outputs for the fallback below.
            Dim rk As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\SolidWorks\Applications\PDMWorks Enterprise\Databases", False)
            Dim subkey As Microsoft.Win32.RegistryKey = Nothing

            If rk Is Nothing Then
                myCAD_WriteInLog("LocalMachine->SOFTWARE\SolidWorks\Applications\PDMWorks Enterprise\Databases does not exist")
            End If
            If rk IsNot Nothing Then
                subkey = rk.OpenSubKey(edmVault.Name)
            End If
            If subkey IsNot Nothing Then
                myCAD_WriteInLog("subKey " & edmVault.Name & "exist")
                DbServer = CType(subkey.GetValue("DbServer"), String)
                DbName = CType(subkey.GetValue("DbName"), String)
                myCAD_WriteInLog("DbServer " & DbServer & "    -> DbName " & DbName)

            Else
                myCAD_WriteInLog("subKey " & edmVault.Name & "does not exist")
            End If
            If subkey IsNot Nothing Then subkey.Close()
            If rk IsNot Nothing Then rk.Close()

            ' The fallback runs when either value is Nothing or empty after the machine-wide
            ' lookup.
            If DbServer Is Nothing Or DbName Is Nothing Or DbServer = "" Or DbName = "" Then
                rk = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SolidWorks\Applications\PDMWorks Enterprise\Vaults", False)
                If rk Is Nothing Then
                    myCAD_WriteInLog("CurrentUser->SOFTWARE\SolidWorks\Applications\PDMWorks Enterprise\Vaults does not exist")
                End If
                ' Any failure while reading the per-user key is caught below and gives False.
                subkey = rk.OpenSubKey(edmVault.Name)
                If String.IsNullOrEmpty(DbServer) Then DbServer = CType(subkey.GetValue("DbServer"), String)
                If String.IsNullOrEmpty(DbName) Then DbName = CType(subkey.GetValue("DbName"), String)
                subkey.Close()
                rk.Close()
                myCAD_WriteInLog("DbServer " & DbServer & "    -> DbName " & DbName)
                ' Only Nothing fails here; an empty string read from the per-user key still
                ' returns True.
                If DbServer Is Nothing Or DbName Is Nothing Then
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            myCAD_WriteInLog("Error in GetDbServerAndDbName")
            myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Copies the file and all its dependencies into a fresh temporary folder, zips that folder
    ''' into the temp directory and returns the zip path, or "" on failure.
    ''' </summary>
    Public Function CreateZipWithDependencies(iedmFile As EPDM.Interop.epdm.IEdmFile5, iedmFolder As EPDM.Interop.epdm.IEdmFolder5) As String
        Try
            ' Create a temp folder for copy the dependencies
            Dim tempsubFolder As String = Path.Combine(
    Path.GetTempPath(), Path.GetRandomFileName())
            ' A random subfolder name keeps concurrent calls from mixing their files.
            Directory.CreateDirectory(tempsubFolder)
            Dim lledmFile As List(Of clPDM.FilesAndFolders) = Nothing
            'Get dependents files
            GetDependenciesDocument(iedmFile, iedmFolder, lledmFile)
            ' for each files
            For Each ledmFile As clPDM.FilesAndFolders In lledmFile
                Dim tempFile As String = ""
                Try
                    'Get the local path of file into the folder
                    tempFile = ledmFile.file.GetLocalPath(ledmFile.folder.ID)
                    'Get the file if Checked Out
                    If ledmFile.file IsNot Nothing AndAlso Not ledmFile.file.IsLocked Then
                        ' An unlocked file is refreshed from the vault before copying; a file
                        ' locked on this computer is copied as its local working copy without
                        ' fetching.
                        ledmFile.file.GetFileCopy(0, 0, ledmFile.folder.ID)
                    ElseIf ledmFile.file IsNot Nothing AndAlso ledmFile.file.LockedOnComputer <> My.Computer.Name Then
                        ' A file locked on another computer is also fetched, since the local copy
                        ' is not that working copy.
                        ledmFile.file.GetFileCopy(0, , ledmFile.folder.ID, 0)
                    End If
                    'Copy file in the temp folder
                    File.Copy(tempFile, Path.Combine(tempsubFolder, Path.GetFileName(tempFile)))
                    'Change readonly attribute
                    Dim tempFileInfo As FileInfo = New FileInfo(fileName:=Path.Combine(tempsubFolder, Path.GetFileName(tempFile)))
                    ' Copied vault files can be read-only; the attribute is cleared so the
                    ' temporary folder can be deleted afterwards.
                    tempFileInfo.Attributes = FileAttributes.Normal
                Catch ex As Exception
                    myCAD_WriteInLog("Error in CreateZipWithDependencies, file " & tempFile)
                    myCAD_WriteErrInLog(ex, Err)
                End Try
            Next
            'prepare zip path
            Dim slocalZip As String = IO.Path.Combine(
    IO.Path.GetTempPath(), iedmFile.Name)
            'If the zip exist, remove it
            If IO.File.Exists(slocalZip) Then
                ' The zip is placed in the temp directory under the file's own name; an existing
                ' file there is made writable and deleted first, since CreateFromDirectory fails
                ' when the target exists.
                Try
                    'change the zipfile attributes if readonly
                    Dim zipFileInfo As FileInfo = New FileInfo(fileName:=slocalZip)
                    zipFileInfo.Attributes = FileAttributes.Normal
                    'delete the file
                    IO.File.Delete(slocalZip)
                Catch ex As Exception
                    myCAD_WriteInLog("Error in delete temp zip, file " & slocalZip)
                    myCAD_WriteErrInLog(ex, Err)
                End Try
            End If

            'create the archive
            System.IO.Compression.ZipFile.CreateFromDirectory(tempsubFolder, slocalZip, IO.Compression.CompressionLevel.Optimal, False)

            ' delete temp folder
            For Each file In Directory.GetFiles(tempsubFolder)
                ' Cleanup errors are ignored per file so one locked file does not stop the rest
                ' from being removed or the zip path from being returned.
                Try
                    ' remove file attribute readonly and delete file.
                    Dim deleteFileInfo As FileInfo = New FileInfo(fileName:=file)
                    deleteFileInfo.Attributes = FileAttributes.Normal
                    deleteFileInfo.Delete()
                Catch ex As Exception

                End Try

            Next
            'delete folder
            Try
                ' Deleting the folder fails if any file could not be removed; that failure is also
                ' ignored.
                Directory.Delete(tempsubFolder)
            Catch ex As Exception

            End Try

            ' Files that failed to copy are logged and left out, so the zip may hold fewer files
            ' than the dependency list, for example when two dependencies share a file name.
            Return slocalZip
        Catch ex As Exception
            myCAD_WriteInLog("Error in CreateZipWithDependencies")
            myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Reads the named publication list from the vault dictionary "PDM_Gateway_List" and parses it
    ''' into a typed list; the dictionary object is ByRef so callers can reuse it across calls.
    ''' </summary>
    Public Function LoadListDocPublication(poVault As EPDM.Interop.epdm.IEdmVault5, stNameList As String, Optional ByRef _rdmDictionaryManagement As ePDMGatewayStandard2014.Talsaro.EPDMCore.Library.DictionaryManagement = Nothing) As ePDMGatewayStandard2014.Talsaro.Library.ListFilesAndFolders_SaveLoadOptions(Of ePDMGatewayStandard2014.Talsaro.Library.TaskListFilesAndFolders)
        Try

            If _rdmDictionaryManagement Is Nothing Then
                ' A new dictionary object reads the current store; a reused one is refreshed so
                ' changes made elsewhere are picked up.
                _rdmDictionaryManagement = New ePDMGatewayStandard2014.Talsaro.EPDMCore.Library.DictionaryManagement(poVault, "PDM_Gateway_List", True)
            Else
                _rdmDictionaryManagement.Refresh()
            End If

            Dim LFile_option = New ePDMGatewayStandard2014.Talsaro.Library.ListFilesAndFolders_SaveLoadOptions(Of ePDMGatewayStandard2014.Talsaro.Library.TaskListFilesAndFolders)
            ' The stored value is a configuration string for the list name, turned back into
            ' objects by LoadConfigurationFromConfigString.
            LFile_option.LoadConfigurationFromConfigString(_rdmDictionaryManagement.GetValue(stNameList))


            Return LFile_option
        Catch ex As Exception
            myCAD_WriteInLog("Error in LoadListDocPublication")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns every name and configuration string pair in the "PDM_Gateway_List" dictionary, or
    ''' Nothing on error, using the same create-or-refresh rule as LoadListDocPublication.
    ''' </summary>
    Public Function GetAllListDocPublication(poVault As EPDM.Interop.epdm.IEdmVault5, Optional ByRef _rdmDictionaryManagement As ePDMGatewayStandard2014.Talsaro.EPDMCore.Library.DictionaryManagement = Nothing) As Dictionary(Of String, String)
        Try

            If _rdmDictionaryManagement Is Nothing Then
                _rdmDictionaryManagement = New ePDMGatewayStandard2014.Talsaro.EPDMCore.Library.DictionaryManagement(poVault, "PDM_Gateway_List", True)
            Else
                _rdmDictionaryManagement.Refresh()
            End If


            ' Values are the raw configuration strings; use LoadListDocPublication to parse one of
            ' them.
            Return _rdmDictionaryManagement.GetAllPair()
        Catch ex As Exception
            myCAD_WriteInLog("Error in GetAllListDocPublication")
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Appends entries to a named publication list and saves it back; entries already present,
    ''' matched by file ID and folder ID, plus version when checkDoublonVersion is True, are not
    ''' added again.
    ''' </summary>
    Public Sub AddFileToListDocPublication(poVault As EPDM.Interop.epdm.IEdmVault5, stlist As String, newListFile As List(Of ePDMGatewayStandard2014.Talsaro.Library.TaskListFilesAndFolders.FileList), Optional ByRef _rdmDictionaryManagement As ePDMGatewayStandard2014.Talsaro.EPDMCore.Library.DictionaryManagement = Nothing, Optional checkDoublonVersion As Boolean = False)

        ' Nothing means there is nothing to add, so the stored list is left untouched.
        If newListFile Is Nothing Then Exit Sub
        Try
            ' Loading also creates or refreshes the shared dictionary object that SetValue below
            ' writes through.
            Dim LFile_option = LoadListDocPublication(poVault, stlist, _rdmDictionaryManagement)
            If LFile_option.Configuration.DocPublication_ListFile Is Nothing Then
                LFile_option.Configuration.DocPublication_ListFile = New List(Of ePDMGatewayStandard2014.Talsaro.Library.TaskListFilesAndFolders.FileList)
            End If
            Dim liststoadd As List(Of ePDMGatewayStandard2014.Talsaro.Library.TaskListFilesAndFolders.FileList)
            ' With an empty stored list the whole input is taken unfiltered, including any repeats
            ' within newListFile itself.
            If LFile_option.Configuration.DocPublication_ListFile.Count = 0 Then
                liststoadd = newListFile
            Else
                ' IsPresentInList returns True for items with no match, so FindAll keeps exactly
                ' the new entries.
                liststoadd = newListFile.FindAll(Function(m1) IsPresentInList(m1, LFile_option.Configuration.DocPublication_ListFile, checkDoublonVersion))

            End If
            ' New entries go to the end, after the stored ones in their saved order.
            LFile_option.Configuration.DocPublication_ListFile.AddRange(liststoadd.ToArray)

            Dim config As String = ""
            LFile_option.SaveConfigurationToConfigString(config)
            _rdmDictionaryManagement.SetValue(stlist, config)

            ' The caller's dictionary reference is cleared after saving, so its next call builds a
            ' fresh one.
            _rdmDictionaryManagement = Nothing
        Catch ex As Exception
            myCAD_WriteInLog("Error in AddFileToListDocPublication")
        End Try
    End Sub
    ''' <summary>
    ''' Removes entries from a named publication list by file ID, folder ID and version, then saves
    ''' the list back through the shared dictionary.
    ''' </summary>
    Public Sub DeleteFileToListDocPublication(poVault As EPDM.Interop.epdm.IEdmVault5, stlist As String, DeleteListFile As List(Of ePDMGatewayStandard2014.Talsaro.Library.TaskListFilesAndFolders.FileList), Optional ByRef _rdmDictionaryManagement As ePDMGatewayStandard2014.Talsaro.EPDMCore.Library.DictionaryManagement = Nothing)
        If DeleteListFile Is Nothing Then Exit Sub

        Try
            Dim LFile_option As ePDMGatewayStandard2014.Talsaro.Library.ListFilesAndFolders_SaveLoadOptions(Of ePDMGatewayStandard2014.Talsaro.Library.TaskListFilesAndFolders) = LoadListDocPublication(poVault, stlist, _rdmDictionaryManagement)
            If LFile_option.Configuration.DocPublication_ListFile Is Nothing Then
                LFile_option.Configuration.DocPublication_ListFile = New List(Of ePDMGatewayStandard2014.Talsaro.Library.TaskListFilesAndFolders.FileList)
            End If
            For Each iFile In DeleteListFile
                ' Only the first match is removed for each requested item; an item with no match
                ' is ignored.
                Dim indexFile As Integer = LFile_option.Configuration.DocPublication_ListFile.FindIndex(Function(m) m.EpdmFileID = iFile.EpdmFileID AndAlso m.ParentFolderID = iFile.ParentFolderID AndAlso m.version = iFile.version)
                If indexFile <> -1 Then
                    LFile_option.Configuration.DocPublication_ListFile.RemoveAt(indexFile)
                End If
            Next
            Dim config As String = ""
            LFile_option.SaveConfigurationToConfigString(config)

            _rdmDictionaryManagement.SetValue(stlist, config)

            ' As in AddFileToListDocPublication, the caller's dictionary reference is cleared
            ' after saving.
            _rdmDictionaryManagement = Nothing
        Catch ex As Exception
            myCAD_WriteInLog("Error in DeleteFileToListDocPublication")
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when m1 has no matching entry in Existlist, meaning it may be added; an error
    ''' returns False, so the item is left out.
    ''' </summary>
    Private Function IsPresentInList(m1 As Talsaro.Library.TaskListFilesAndFolders.FileList, Existlist As List(Of ePDMGatewayStandard2014.Talsaro.Library.TaskListFilesAndFolders.FileList), checkDoublonVersion As Boolean) As Boolean
        Try
            Dim MaFile As ePDMGatewayStandard2014.Talsaro.Library.TaskListFilesAndFolders.FileList = Nothing
            ' With checkDoublonVersion True, the same file in the same folder at a different
            ' version counts as new; otherwise any version counts as a match.
            If checkDoublonVersion = True Then
                MaFile = Existlist.Find(Function(m2) m2.EpdmFileID = m1.EpdmFileID AndAlso m2.ParentFolderID = m1.ParentFolderID AndAlso m2.version = m1.version)
            Else
                MaFile = Existlist.Find(Function(m2) m2.EpdmFileID = m1.EpdmFileID AndAlso m2.ParentFolderID = m1.ParentFolderID)
            End If
            If MaFile Is Nothing Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Looks up a configuration ID by name in the vault database's DocumentConfiguration table; the
    ''' first returned row wins, no row gives 0 and an error gives -1.
    ''' </summary>
    Public Function GetConfigurationId(ByVal v_sConfigurationName As String, ByVal v_Connection As OleDb.OleDbConnection) As Integer
        Dim sql As String
        Dim obReader As OleDb.OleDbDataReader = Nothing
        Try
            sql = "select ConfigurationID from DocumentConfiguration"
            sql = sql & " where ConfigurationName = ?"
            Dim r_cmdCommand As OleDb.OleDbCommand
            r_cmdCommand = v_Connection.CreateCommand
            r_cmdCommand.CommandText = sql
            ' The name is bound as a positional parameter, and Nothing is sent as "" so the
            ' parameter always has a value.
            r_cmdCommand.Parameters.AddWithValue("@ConfigurationName", If(v_sConfigurationName, ""))
            obReader = r_cmdCommand.ExecuteReader
            If obReader.HasRows Then
                obReader.Read()
                ' Only the first row is read, so duplicate configuration names give whichever row
                ' the database returns first.
                Return CInt(obReader.GetValue(0))
            End If
            ' Exit Function without a value returns the Integer default, 0, when no row matched.
            Exit Function
        Catch ex As Exception
            Return -1
        Finally
            Try
                If obReader IsNot Nothing Then
                    obReader.Close()
                    obReader = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
    End Function

    ''' <summary>
    ''' Writes a text variable value for one document, configuration, variable and revision inside
    ''' the caller's transaction, updating the row if it exists and inserting it otherwise; returns
    ''' True on success and leaves commit or rollback to the caller.
    ''' </summary>
    Public Function SetVariableValue(_Connection As OleDb.OleDbConnection, sqlTran As OleDb.OleDbTransaction, VariableId As Integer, FileID As Integer, Configuration As Integer, Revision As Integer, VarValue As String) As Boolean
        Dim sql As String = ""
        Dim obReader As OleDb.OleDbDataReader = Nothing
        Try

            'verifie si le fichier a cette variable
            sql = "select valuetext from variablevalue"
            ' The numeric keys are appended to the SQL text as integers; the existing row is
            ' identified by all four of them.
            sql = sql & " where documentid = " & FileID.ToString
            sql = sql & " and Configurationid = " & Configuration.ToString
            sql = sql & " and variableID = " & VariableId.ToString
            sql = sql & " and revisionno = " & Revision.ToString
            Dim dbCommand As OleDb.OleDbCommand = _Connection.CreateCommand

            dbCommand.Transaction = sqlTran
            dbCommand.CommandText = sql
            obReader = dbCommand.ExecuteReader

            'on prepare la valuecache
            Dim cacheV As String = VarValue
            ' The cache column holds at most 64 characters, e.g. a 100-character value stores its
            ' first 64 there while valuetext keeps the full value.
            If cacheV.Length > 64 Then
                cacheV = cacheV.Substring(0, 64)
            End If

            ' The reader is used only to learn whether the row exists; HasRows decides between
            ' update and insert.
            If obReader.HasRows() Then
                'update
                sql = "Update variablevalue set valuetext=?, valuecache=?"
                sql = sql & " where documentid = " & FileID.ToString
                sql = sql & " and Configurationid = " & Configuration.ToString
                sql = sql & " and variableID = " & VariableId.ToString
                sql = sql & " and revisionno = " & Revision.ToString

            Else
                'insert
                sql = "insert into variablevalue"
                sql += " (variableID, documentid, projectid, revisionno,configurationid, valuetext,"
                sql += " valueint, valuefloat, valuedate, valuecache, Islongtext)"
                sql += " values"
                ' The insert fills only the text and cache columns; the integer, float and date
                ' columns are set to null and Islongtext to 0.
                sql = sql & " (" & VariableId.ToString & "," & FileID.ToString & ","
                sql += "2," & Revision.ToString & ","
                sql += Configuration.ToString & ",?,"
                sql += "null,null,null,?,0)"
            End If
            ' The reader is closed before the write command runs on the same connection and
            ' transaction.
            obReader.Close()
            obReader = Nothing


            Dim r_cmdCommand As New OleDb.OleDbCommand(sql, _Connection)
            r_cmdCommand.Transaction = sqlTran
            ' OleDb binds "?" placeholders by position, so valuetext must be added before
            ' valuecache, matching their order in both the update and the insert statement.
            r_cmdCommand.Parameters.AddWithValue("@valuetext", VarValue)
            r_cmdCommand.Parameters.AddWithValue("@valuecache", cacheV)
            r_cmdCommand.ExecuteNonQuery()

            ' Any failure, including a Nothing VarValue at the length check, returns False instead
            ' of throwing.
            SetVariableValue = True

        Catch ex As Exception
            SetVariableValue = False
        Finally
            Try
                If obReader IsNot Nothing Then
                    obReader.Close()
                    obReader = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

End Class
