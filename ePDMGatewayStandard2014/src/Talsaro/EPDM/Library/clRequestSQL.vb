' Reads file metadata from the vault's SQL Server database over OLE DB and keeps two small
' tracking tables of exported file and folder pairs. All methods share one OleDbConnection in
' p_SQLConnection; the query and write methods call CreateConnection when it is Nothing, and a
' failed open sets blConnectError so later opens are not attempted. Lookup methods return revision
' comments, variable values and types, configuration IDs and event history. GetAllReferencesFiles
' walks reference trees through GetAllReferencesFirstLevel and GetAllReferencesDrawing, using the
' shared lists to avoid revisiting files. Write methods run one statement per transaction and roll
' back through RollbackTransaction; the AllVersion and AllDate flags select a Type column value of
' 0, 1 or 2.
Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Namespace Talsaro.EPDM.Library
Public Class clRequestSQL
    ''' <summary>
    ''' Return type of GetvariableType. Each member is one lower than the database code it maps
    ''' from: database code 1 gives ValueText (0) and code 5 gives ValueDate (4).
    ''' </summary>
    Public Enum enmVariableType
        ValueText = 0
        ValueInt = 1
        ValueFloat = 2
        ValueYesNo = 3
        ValueDate = 4
    End Enum
    ''' <summary>
    ''' Carries one file and folder pair, plus traversal data and a revision number. Equals and
    ''' GetHashCode look only at IDFile and revision, so two instances with different folders or
    ''' levels still compare equal. The List.Find lookups in GetAllReferencesFiles compare IDFile
    ''' alone and do not use Equals.
    ''' </summary>
    Public Class FileFolderID
        Implements IEquatable(Of FileFolderID)
        Public Property IDFile As Integer
        Public Property IDFolder As Integer
        Public Property Level As Integer
        Public Property RefCount As Integer
        Public Property RefDrawCount As Integer
        ''' <summary>
        ''' Set to 1 only for items built by GetAllReferencesDrawing; every other constructor path
        ''' leaves it at 0.
        ''' </summary>
        Public Property IsDraw As Integer
        Public Property revision As Integer
        ''' <summary>
        ''' Total of both reference counts, both filled by GetAllReferencesFiles. For example,
        ''' RefCount 3 and RefDrawCount 2 gives 5. RefDrawCount stays 0 when that method runs with
        ''' blCheckDraw False.
        ''' </summary>
        Public ReadOnly Property AllRefCount As Integer
            Get
                Return RefCount + RefDrawCount
            End Get

        End Property

        ''' <summary>
        ''' Leaves revision, the counts and IsDraw at 0. Callers often pass strings read from the
        ''' database; VB converts them to Integer implicitly, and a non-numeric value throws before
        ''' the object exists.
        ''' </summary>
        Public Sub New(_IDFile As Integer, _IDFolder As Integer, _intLevel As Integer)
            IDFile = _IDFile
            IDFolder = _IDFolder
            Level = _intLevel
        End Sub

        ''' <summary>
        ''' All properties keep their Integer default of 0.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' When the IDs differ, the function reaches its end without a Return and yields Boolean's
        ''' default, False.
        ''' </summary>
        Public Function IsExist(fileID As Integer) As Boolean
            If IDFile = fileID Then Return True
        End Function

        ''' <summary>
        ''' Returns False for Nothing and True for the same instance; otherwise returns True only
        ''' when both IDFile and revision match, regardless of IDFolder, Level or the counts.
        ''' </summary>
        Public Overloads Function Equals(ByVal other As FileFolderID) As Boolean Implements IEquatable(Of FileFolderID).Equals
            If other Is Nothing Then
                Return False
            Else
                If Object.ReferenceEquals(Me, other) Then
                    Return True
                Else
                    Return Me.IDFile.Equals(other.IDFile) AndAlso Me.revision.Equals(other.revision)
                End If

            End If
        End Function

        ''' <summary>
        ''' Int32.GetHashCode returns the value itself, so file 10 at revision 3 hashes to 13.
        ''' Instances that are equal under Equals therefore always produce the same sum.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer

            Return Me.IDFile.GetHashCode + Me.revision.GetHashCode
        End Function

    End Class
    ''' <summary>
    ''' Shared by every query. Nothing means the connection has not been opened yet or was cleared
    ''' by Close or by a failed CreateConnection; in both cases the next query method reopens it.
    ''' </summary>
    Public Property p_SQLConnection As OleDb.OleDbConnection
    Dim ePDMGatewayStandard As Standard
    Dim _riedmVault As Global.EPDM.Interop.epdm.IEdmVault8
    Dim ExportSQLPassword As String
    Dim ExportSQLUser As String
    ''' <summary>
    ''' Set after the first failed open. Only the constructor resets it, so once set,
    ''' CreateConnection returns False for the rest of this instance's life.
    ''' </summary>
    Dim blConnectError As Boolean
    ''' <summary>
    ''' Only stores the dependencies and credentials. No connection is opened until the first query
    ''' or a call to CreateConnection.
    ''' </summary>
    Public Sub New(_ePDMGatewayStandard As Standard, edmVault As Global.EPDM.Interop.epdm.IEdmVault8, _stExportSQLUser As String, _stExportSQLPassword As String)
        Me.ePDMGatewayStandard = _ePDMGatewayStandard
        Me._riedmVault = edmVault
        Me.ExportSQLPassword = _stExportSQLPassword
        Me.ExportSQLUser = _stExportSQLUser
        blConnectError = False
    End Sub
    ''' <summary>
    ''' Closing and logging errors are swallowed. The Finally block always clears p_SQLConnection,
    ''' so the next query method builds a fresh connection.
    ''' </summary>
    Public Function Close() As Boolean
        Try
            If p_SQLConnection IsNot Nothing Then
                p_SQLConnection.Close()
                ePDMGatewayStandard.myCAD_WriteInLog("Close SQL connexion", False)
            End If
        Catch ex As Exception

        Finally
            p_SQLConnection = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Builds a sqloledb connection string with a SQL login from the stored user and password, then
    ''' opens it. Returns True on success. On any failure it sets the error latch, logs the message
    ''' with the exception text, clears the connection and returns False.
    ''' </summary>
    Public Function CreateConnection() As Boolean
        Dim strBDServer As String = ""
        Dim strBDName As String = ""
        Try
            ' Once a connect attempt has failed, later calls return at once. This includes the
            ' reconnect retries in the reference readers.
            If blConnectError = True Then Return False
            p_SQLConnection = New OleDb.OleDbConnection
            ' The server and database names written into the connection string are whatever
            ' strBDServer and strBDName hold after this call.
            ePDMGatewayStandard.mcPdm.GetDbServerAndDbName(strBDServer, strBDName, _riedmVault)

            Dim st As String = String.Format("Provider=sqloledb;Data Source={0};Initial Catalog={1};Persist Security Info=True;User ID={2};Password={3}", strBDServer, strBDName, ExportSQLUser, ExportSQLPassword)

            p_SQLConnection.ConnectionString = st
            p_SQLConnection.Open()


            ' Logs the same translated message key on success and on failure; a failure is told
            ' apart only by the exception text appended after a colon.
            Call ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg213-1", "", "", "", "", "", ""), False)
            Return True

        Catch ex As Exception
            blConnectError = True
            Call ePDMGatewayStandard.myCAD_WriteInLog(ePDMGatewayStandard.mcmyCAD.Traduction2("msg213-1", "", "", "", "", "", "") & ":" & ex.Message, False)
            ' A caller that goes on to use p_SQLConnection after a failed open gets an exception
            ' inside its own Try and returns that method's error value.
            p_SQLConnection = Nothing
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the user revision comment for the given document version. When that version has no
    ''' row, it recurses one version lower. Example: asking for version 5 when only version 3 has a
    ''' row queries 5, 4 and 3, then returns the comment of 3. If no row exists down to version 1,
    ''' it returns "". Exceptions are logged and give "".
    ''' </summary>
    Public Function GetInfoRevisionbyVersion(IDFile As String, intVersion As Integer) As String
        Dim result As String
        Dim oRead As OleDbDataReader = Nothing
        Try
            If p_SQLConnection Is Nothing Then
                CreateConnection()
            End If

            Dim strSQL As String = "SELECT Comment FROM UserRevs where DocumentID= ? and RevNr=?"

            Dim command As New OleDbCommand(strSQL, p_SQLConnection)
            ' OLE DB binds "?" placeholders by position and ignores parameter names, so the
            ' AddWithValue calls must stay in the same order as the markers.
            command.Parameters.AddWithValue("@DocumentID", IDFile)
            command.Parameters.AddWithValue("@RevNr", intVersion)
            oRead = command.ExecuteReader()
            command.Dispose()
            If oRead.HasRows Then
                oRead.Read()
                result = oRead.GetValue(0).ToString


            Else
                ' Ends the downward walk. Version 1, 0 or a negative version with no row returns
                ' "" without recursing.
                If intVersion <= 1 Then Return ""
                result = GetInfoRevisionbyVersion(IDFile, intVersion - 1)

            End If


        Catch ex As Exception
            Call ePDMGatewayStandard.myCAD_WriteInLog("Error in GetInfoRevisionbyVersion", False)
            Call ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            result = ""
        Finally
            Try
                ' Runs after the recursive call has already returned, so each level closes its own
                ' reader.
                If oRead Is Nothing = False Then oRead.Close() : oRead = Nothing
            Catch ex As Exception

            End Try

        End Try

        Return result
    End Function
    ''' <summary>
    ''' Returns the stored text of one variable for a document and configuration, taken from the
    ''' highest revision not above Revision. Example: with values at revisions 2 and 6 and Revision
    ''' "5", the rows come back as 2 only, so the value of revision 2 is returned. No row gives "";
    ''' an exception gives "|Error SQL|".
    ''' </summary>
    Public Function GetVariableValue(IDFile As String, IDVariable As Integer, ConfigurationID As String, Revision As String) As String
        ' Sits outside the Try. If the open fails, CreateCommand on the Nothing connection throws
        ' inside the Try and the method returns "|Error SQL|".
        If p_SQLConnection Is Nothing Then
            CreateConnection()
        End If
        Dim result As String = ""
        Dim oReaderBaseVariables As OleDbDataReader = Nothing
        Try
            Dim st As String

            st = "select valuetext from variablevalue"
            st = st & " where documentid = ?"
            st = st & " and Configurationid = ?"
            st = st & " and variableID = ?"
            ' Sorting by revision descending puts the newest qualifying value first, which the
            ' loop below relies on.
            st = st & " and revisionno <= ? order by revisionno desc"

            Dim oSQLCommand As OleDbCommand
            oSQLCommand = p_SQLConnection.CreateCommand()
            oSQLCommand.CommandText = st
            oSQLCommand.Parameters.AddWithValue("@documentid", IDFile)
            oSQLCommand.Parameters.AddWithValue("@Configurationid", ConfigurationID.ToString)
            oSQLCommand.Parameters.AddWithValue("@variableID", IDVariable)
            oSQLCommand.Parameters.AddWithValue("@revisionno", Revision.ToString)

            oReaderBaseVariables = oSQLCommand.ExecuteReader()
            oSQLCommand.Dispose()
            If oReaderBaseVariables.HasRows Then
                While oReaderBaseVariables.Read()
                    result = oReaderBaseVariables.GetValue(0)

                    ' The first value read ends the loop, so only the top row is used.
                    If result Is Nothing = False Then Exit While

                End While
            End If

        Catch ex As Exception
            Call ePDMGatewayStandard.myCAD_WriteInLog("Error in GetVariableValue", False)
            Call ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return "|Error SQL|"
        Finally
            Try
                If oReaderBaseVariables Is Nothing = False Then oReaderBaseVariables.Close() : oReaderBaseVariables = Nothing
            Catch ex As Exception

            End Try
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Reads the numeric VariableType code and maps it to enmVariableType. Codes 1 to 5 shift down
    ''' by one, for example 3 becomes ValueFloat. A missing variable, a code of 0, an unknown code
    ''' or any exception all end as ValueText.
    ''' </summary>
    Public Function GetvariableType(IDVariable As Integer) As enmVariableType
        Dim variableType As Integer
        If p_SQLConnection Is Nothing Then
            CreateConnection()
        End If
        Dim oReaderBaseVariables As OleDbDataReader = Nothing
        Try
            Dim st As String

            ' IDVariable is an Integer, so only digits and an optional minus sign can reach the
            ' query text.
            st = "select VariableType from variable where VariableID =" & IDVariable

            Dim oSQLCommand As OleDbCommand
            oSQLCommand = p_SQLConnection.CreateCommand()
            oSQLCommand.CommandText = st

            oReaderBaseVariables = oSQLCommand.ExecuteReader()
            oSQLCommand.Dispose()
            If oReaderBaseVariables.HasRows Then
                While oReaderBaseVariables.Read()
                    ' DirectCast succeeds only when the column value is boxed as Integer; any
                    ' other type throws, and the catch resets the code to 0. When several rows
                    ' match, the last one read wins.
                    variableType = DirectCast(oReaderBaseVariables.GetValue(0), Integer)
                End While
            End If

        Catch ex As Exception
            Call ePDMGatewayStandard.myCAD_WriteInLog("Error in GetVariableValue", False)
            Call ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            variableType = 0
        Finally
            Try
                If oReaderBaseVariables Is Nothing = False Then oReaderBaseVariables.Close() : oReaderBaseVariables = Nothing
            Catch ex As Exception

            End Try
        End Try

        Select Case variableType

            Case 1
                Return enmVariableType.ValueText
            Case 2
                Return enmVariableType.ValueInt
            Case 3
                Return enmVariableType.ValueFloat
            Case 4
                Return enmVariableType.ValueYesNo
            Case 5
                Return enmVariableType.ValueDate
            Case Else
                Return enmVariableType.ValueText
        End Select

    End Function

    ''' <summary>
    ''' Looks up a ConfigurationID by configuration name. Without an ORDER BY, the first row the
    ''' server returns is used when several documents share the name. Returns "" when nothing
    ''' matches, on an exception, or when sConfiguration is Nothing, because Contains then throws
    ''' inside the Try.
    ''' </summary>
    Public Function GetConfigID(sConfiguration As String) As String
        Dim oReaderBaseVariables As OleDbDataReader = Nothing
        Dim idVariable As String = ""
        If p_SQLConnection Is Nothing Then
            CreateConnection()
        End If
        Try
            ' Doubling each single quote keeps the name inside its string literal; for example, a
            ' name containing Bob's becomes Bob''s in the SQL text.
            If sConfiguration.Contains("'") Then sConfiguration = sConfiguration.Replace("'", "''")
            Dim st As String
            st = "select [ConfigurationID] from DocumentConfiguration"
            st = st & " where ConfigurationName = '" & sConfiguration & "'"


            Dim oSQLCommand As OleDbCommand
            oSQLCommand = p_SQLConnection.CreateCommand()
            oSQLCommand.CommandText = st

            oReaderBaseVariables = oSQLCommand.ExecuteReader()
            oSQLCommand.Dispose()
            If oReaderBaseVariables Is Nothing = False AndAlso oReaderBaseVariables.HasRows AndAlso oReaderBaseVariables.Read Then
                idVariable = oReaderBaseVariables.GetValue(0)

            End If

        Catch ex As Exception
            Call ePDMGatewayStandard.myCAD_WriteInLog("Error in GetConfigID", False)
            Call ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)

        Finally
            Try
                If oReaderBaseVariables Is Nothing = False Then oReaderBaseVariables.Close() : oReaderBaseVariables = Nothing
            Catch ex As Exception

            End Try

        End Try
        Return idVariable
    End Function


    ''' <summary>
    ''' Combines the check-in revision rows, which carry an empty Event, with workflow transition
    ''' rows for the same document and version, newest first. Only the first row is read, so stEvent
    ''' is a transition name when a transition is newest and "" when a check-in is newest. When
    ''' there are no rows, Read returns False, GetValues throws, and the method logs the error and
    ''' returns False.
    ''' </summary>
    Public Function GetInfoEventbyVersion(idFile As Integer, intVersion As Integer, ByRef stEvent As String, ByRef stComment As String) As Boolean
        Dim oReaderBaseVariables As OleDbDataReader = Nothing
        Dim result As Object() = Nothing
        Try
            If p_SQLConnection Is Nothing Then
                CreateConnection()
            End If
            ' Returning Nothing from a Boolean function yields False. A connection that could not
            ' be opened therefore looks like a failed lookup, with no log entry from this method.
            If p_SQLConnection Is Nothing Then Return Nothing

            Dim strSQL As String = "select '' as 'Event', revisions.Comment as 'Comment',revisions.Date as 'Date', users.Username as 'User'  from revisions, Users where revisions.UserID=users.UserID and revisions.documentid=" & idFile & " and revisions.RevNr=" & intVersion
            strSQL = strSQL & " union all "
            strSQL = strSQL & "select transitions.name as 'Event', transitionhistory.Comment as 'Comment',transitionhistory.Date as 'Date', users.Username as 'User' from transitionhistory, transitions, users where TransitionHistory.TransitionID=transitions.TransitionID and transitionhistory.UserID=users.UserID and transitionhistory.documentid=" & idFile & "  and RevNr=" & intVersion & " order by DATE desc "

            Dim command As New OleDbCommand(strSQL, p_SQLConnection)
            oReaderBaseVariables = command.ExecuteReader()
            command.Dispose()

            oReaderBaseVariables.Read()
            ' Sizes the buffer to the column count of the union, which is four (Event, Comment,
            ' Date, User), so result(0) and result(1) are Event and Comment.
            ReDim result(oReaderBaseVariables.FieldCount - 1)
            oReaderBaseVariables.GetValues(result)
            stEvent = result(0).ToString
            stComment = result(1).ToString
            Return True

        Catch ex As Exception
            Call ePDMGatewayStandard.myCAD_WriteInLog("Error in GetInfoEventbyVersion", False)
            Call ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)

            Return False
        Finally
            Try
                If oReaderBaseVariables Is Nothing = False Then oReaderBaseVariables.Close() : oReaderBaseVariables = Nothing
            Catch ex As Exception

            End Try
        End Try


    End Function
    ''' <summary>
    ''' Same downward walk as the two-argument overload, but reports through IsRevision whether the
    ''' requested version itself has a user revision row. The recursive call passes a literal False,
    ''' so the caller's flag stays False whenever the comment comes from a lower version. Exceptions
    ''' are not logged and return "Error connection SQL".
    ''' </summary>
    Public Function GetInfoRevisionbyVersion(IdFile As String, intVersion As Integer, ByRef IsRevision As Boolean) As String
        Dim result As String
        Dim oRead As OleDbDataReader = Nothing
        Try
            If p_SQLConnection Is Nothing Then
                CreateConnection()
            End If

            Dim strSQL As String = "SELECT Comment FROM UserRevs where DocumentID= ? and RevNr=?"

            Dim command As New OleDbCommand(strSQL, p_SQLConnection)
            command.Parameters.AddWithValue("@DocumentID", IdFile)
            command.Parameters.AddWithValue("@RevNr", intVersion)

            oRead = command.ExecuteReader()
            command.Dispose()
            If oRead.HasRows Then
                oRead.Read()
                IsRevision = True
                result = oRead.GetValue(0).ToString


            Else
                IsRevision = False
                If intVersion <= 1 Then Return ""
                result = GetInfoRevisionbyVersion(IdFile, intVersion - 1, False)

            End If


        Catch ex As Exception

            Return "Error connection SQL"
        Finally
            Try
                If oRead Is Nothing = False Then oRead.Close() : oRead = Nothing
            Catch ex As Exception

            End Try
        End Try

        Return result
    End Function
    ''' <summary>
    ''' Collects every reference found during traversals. Nothing in this class clears it, so it
    ''' keeps growing across calls to GetAllReferencesFiles until a caller replaces it. It is also
    ''' what decides which children are new.
    ''' </summary>
    Public Property lstToExist As List(Of FileFolderID)
    ''' <summary>
    ''' Files whose traversal is skipped entirely. This class only reads it; it is never filled
    ''' here.
    ''' </summary>
    Public Property lstAlreadyExist As List(Of FileFolderID)
    ''' <summary>
    ''' Highest level number reached by any traversal. It is only ever raised, never reset here.
    ''' </summary>
    Public Property intMax As Integer

    ''' <summary>
    ''' Recursively collects the references of stFileID, depth first. It sets RefCount and
    ''' RefDrawCount on stFileID, appends every found item to lstToExist, raises intMax, then
    ''' recurses into children whose IDFile was not yet in lstToExist. The return value is always
    ''' Nothing, so callers read results from lstToExist, intMax and the counts.
    ''' </summary>
    Public Function GetAllReferencesFiles(stFileID As FileFolderID, intLevel As Integer, Optional blRecurcive As Boolean = True, Optional blCheckDraw As Boolean = True) As List(Of FileFolderID)
        Try
            ' Stops before any query when the file's IDFile is already in lstAlreadyExist.
            If lstAlreadyExist Is Nothing = False AndAlso lstAlreadyExist.Find(Function(m1) m1.IDFile = stFileID.IDFile) Is Nothing = False Then Return Nothing
            Dim lstComplete As New List(Of FileFolderID)
            If lstToExist Is Nothing Then lstToExist = New List(Of FileFolderID)
            Dim lstCurrent As List(Of FileFolderID)
            lstCurrent = GetAllReferencesFirstLevel(stFileID, intLevel)
            lstComplete.AddRange(lstCurrent)
            stFileID.RefCount = lstCurrent.Count
            If blCheckDraw Then
                Dim lstDraw = GetAllReferencesDrawing(stFileID, intLevel)
                lstComplete.AddRange(lstDraw)
                stFileID.RefDrawCount = lstDraw.Count
            End If

            If lstComplete.Count <> 0 Then
                ' FindAll runs eagerly before the AddRange below, so a child is picked only if its
                ' IDFile was missing from earlier batches. Example: A references B and C, and B
                ' was already collected, so only C is recursed into. Duplicates within one batch
                ' both pass.
                Dim lstChild As ParallelQuery(Of FileFolderID) = lstComplete.FindAll(Function(m1) lstToExist.Find(Function(m2) m1.IDFile = m2.IDFile) Is Nothing).AsParallel
                lstToExist.AddRange(lstComplete)

                ' Children found now are stored with the current level, while their own references
                ' get the incremented one. A root call at level 0 gives direct references Level 0
                ' and sets intMax to 1.
                intLevel = intLevel + 1
                If intMax < intLevel Then intMax = intLevel
                If blRecurcive Then
                    ' Enumerating a ParallelQuery with For Each runs the loop body on the calling
                    ' thread, one child at a time. PLINQ does not keep the list order unless
                    ' AsOrdered is used.
                    For Each m As FileFolderID In lstChild.AsParallel
                        GetAllReferencesFiles(m, intLevel, blRecurcive, blCheckDraw)

                    Next
                End If
                lstChild = Nothing
            End If
            lstComplete = Nothing
            Return lstComplete
        Catch ex As Exception
            Call ePDMGatewayStandard.myCAD_WriteInLog("Error in GetAllReferencesFiles", False)
            Call ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Function


    ''' <summary>
    ''' Loads its SQL text from the manifest resource AllRefDrawFirstLevelSimple.sql of the calling
    ''' assembly. It substitutes the file ID and turns each row into a drawing item from column 0
    ''' (document) and column 1 (folder). If the resource is not found, GetManifestResourceStream
    ''' returns Nothing, the StreamReader constructor throws, and an empty list is returned.
    ''' </summary>
    Public Function GetAllReferencesDrawing(stDocID As FileFolderID, intlevel As Integer) As List(Of FileFolderID)
        Dim oReaderBaseVariables As OleDbDataReader = Nothing
        Dim lstres As New List(Of FileFolderID)
        Try
            If p_SQLConnection Is Nothing Then
                CreateConnection()
            End If
            Dim stream As Stream = System.Reflection.Assembly.GetCallingAssembly.GetManifestResourceStream("AllRefDrawFirstLevelSimple.sql")
            Dim reader As New StreamReader(stream)
            Dim st As String = reader.ReadToEnd()
            reader.Dispose()
            ' The integer ID is converted to its decimal text and replaces every [DocumentID]
            ' token in the script.
            st = st.Replace("[DocumentID]", stDocID.IDFile)
            Dim command As New OleDbCommand(st, p_SQLConnection)
            ' Any execution error closes and reopens the connection, then retries once. A second
            ' failure goes to the outer catch and yields an empty list; once blConnectError is
            ' set, the reopen does nothing.
            Try
                oReaderBaseVariables = command.ExecuteReader()
            Catch ex As Exception
                Call Me.Close()
                Call Me.CreateConnection()
                command = New OleDbCommand(st, p_SQLConnection)
                oReaderBaseVariables = command.ExecuteReader()
            End Try

            Dim result As Object() = New Object(oReaderBaseVariables.FieldCount - 1) {}
            Dim docID As String
            Dim IDFolder As String

            While oReaderBaseVariables.Read()
                oReaderBaseVariables.GetValues(result)
                ' A row whose values cannot be converted to the integer IDs is skipped, and the
                ' rest are still read.
                Try
                    docID = result(0)
                    IDFolder = result(1)
                    lstres.Add(New FileFolderID(docID, IDFolder, intlevel) With {.IsDraw = 1})
                Catch ex As Exception

                End Try
            End While
            Return lstres
        Catch ex As Exception
            Call ePDMGatewayStandard.myCAD_WriteInLog("Error in GetAllReferencesDrawing", False)
            Call ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return New List(Of FileFolderID)
        Finally
            Try
                If oReaderBaseVariables Is Nothing = False Then oReaderBaseVariables.Close() : oReaderBaseVariables = Nothing
            Catch ex As Exception

            End Try

        End Try

    End Function
    ''' <summary>
    ''' Same pattern as GetAllReferencesDrawing, using the AllRefFirstLevelSimple.sql resource. The
    ''' document comes from column 1 and the folder from column 2; column 0 is not used.
    ''' </summary>
    Public Function GetAllReferencesFirstLevel(stDocID As FileFolderID, intLevel As Integer) As List(Of FileFolderID)
        Dim oReaderBaseVariables As OleDbDataReader = Nothing
        Dim lstres As New List(Of FileFolderID)
        Try
            If p_SQLConnection Is Nothing Then
                CreateConnection()
            End If

            ' GetCallingAssembly returns the assembly of the method that called this one, so that
            ' assembly must embed the script.
            Dim stream As Stream = System.Reflection.Assembly.GetCallingAssembly.GetManifestResourceStream("AllRefFirstLevelSimple.sql")
            Dim reader As New StreamReader(stream)
            Dim st As String = reader.ReadToEnd()
            reader.Dispose()
            st = st.Replace("[DocumentID]", stDocID.IDFile)
            Dim command As New OleDbCommand(st, p_SQLConnection)
            Try
                oReaderBaseVariables = command.ExecuteReader()
            Catch ex As Exception
                Call Me.Close()
                Call Me.CreateConnection()
                command = New OleDbCommand(st, p_SQLConnection)
                oReaderBaseVariables = command.ExecuteReader()
            End Try
            Dim result As Object() = New Object(oReaderBaseVariables.FieldCount - 1) {}
            Dim docID As String
            Dim IDFolder As String
            While oReaderBaseVariables.Read()
                oReaderBaseVariables.GetValues(result)
                Try
                    docID = result(1)
                    IDFolder = result(2)
                    lstres.Add(New FileFolderID(docID, IDFolder, intLevel))
                Catch ex As Exception

                End Try

            End While

            Return lstres

        Catch ex As Exception
            Call ePDMGatewayStandard.myCAD_WriteInLog("Error in GetAllReferencesFirstLevel", False)
            Call ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return New List(Of FileFolderID)
        Finally
            Try
                If oReaderBaseVariables Is Nothing = False Then oReaderBaseVariables.Close() : oReaderBaseVariables = Nothing
            Catch ex As Exception

            End Try

        End Try

    End Function
    ''' <summary>
    ''' Lists every revision dated after the given day, one item per revision, with revision set
    ''' from RevNr. A file can therefore appear several times with different revisions, and Equals
    ''' tells them apart. Rows with no folder link are dropped.
    ''' </summary>
    Public Function GetIDAndRevisionByDate(dtDate As Date) As List(Of FileFolderID)

        Dim oReaderBaseVariables As OleDbDataReader = Nothing
        Dim lstdocId As New List(Of FileFolderID)
        Try
            If p_SQLConnection Is Nothing Then
                CreateConnection()
            End If
            ' The unseparated yyyyMMdd literal is read by SQL Server the same way under any
            ' language setting. It means the start of that day, so later revisions on the same day
            ' are included. TOP 1 without ORDER BY picks any one folder for a file linked to
            ' several.
            Dim st As String = "SELECT  DocumentID ," & vbCrLf &
                "(select TOP 1 ProjectID from DocumentsInProjects where DocumentID=L.DocumentID ) as FolderID," & vbCrLf &
                "RevNr" & vbCrLf &
                "FROM Revisions L" & vbCrLf &
                "where Date > '" & dtDate.ToString("yyyyMMdd") & "'"

            Dim command As New OleDbCommand(st, p_SQLConnection)

            oReaderBaseVariables = command.ExecuteReader()

            If oReaderBaseVariables.HasRows Then
                While oReaderBaseVariables.Read()
                    Try
                        If IsDBNull(oReaderBaseVariables.GetValue(1)) = False Then lstdocId.Add(New FileFolderID(oReaderBaseVariables.GetValue(0), oReaderBaseVariables.GetValue(1), 0) With {.revision = oReaderBaseVariables.GetValue(2)})
                    Catch ex As Exception

                    End Try
                End While


                Return lstdocId


            End If
            Return New List(Of FileFolderID)

        Catch ex As Exception
            Call ePDMGatewayStandard.myCAD_WriteInLog("Error in GetIDAndRevisionByDate", False)
            Call ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)

            Return New List(Of FileFolderID)
        Finally
            If oReaderBaseVariables Is Nothing = False Then oReaderBaseVariables.Close() : oReaderBaseVariables = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Deletes all tracking rows of one type from the named table. Type is 0 by default, 1 for
    ''' Allversion and 2 for AllDate; AllDate wins when both are True.
    ''' </summary>
    Public Sub DeleteAllItemsTable(Allversion As Boolean, AllDate As Boolean, Optional stName As String = "GTWArticle")

        Dim trans As OleDbTransaction
        Dim itype As Integer = 0
        If Allversion Then
            itype = 1
        End If
        If AllDate Then
            itype = 2
        End If
        Try
            If p_SQLConnection Is Nothing Then
                CreateConnection()
            End If

            ' If the connection could not be opened, this throws while trans is still Nothing, and
            ' RollbackTransaction then does nothing.
            trans = p_SQLConnection.BeginTransaction()


            Dim strSQL As String = "DELETE FROM " & stName & " where type = " & itype

            Dim command As New OleDbCommand(strSQL, p_SQLConnection)
            command.Transaction = trans

            command.ExecuteNonQuery()
            trans.Commit()
            command.Dispose()
            trans.Dispose() : trans = Nothing
        Catch ex As Exception
            Call ePDMGatewayStandard.myCAD_WriteInLog("Error in DeleteAllItemsTable", False)
            Call ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            RollbackTransaction(trans)

        End Try


    End Sub

    ''' <summary>
    ''' Removes one file and folder pair of the selected type from GTWDrawArticle, using the same
    ''' type rule as DeleteAllItemsTable.
    ''' </summary>
    Public Sub DeleteItemsDraw(idFile As Integer, idFolder As Integer, Allversion As Boolean, AllDate As Boolean)
        Dim trans As OleDbTransaction
        Dim itype As Integer = 0
        If Allversion Then
            itype = 1
        End If
        If AllDate Then
            itype = 2
        End If

        Try
            If p_SQLConnection Is Nothing Then
                CreateConnection()
            End If

            trans = p_SQLConnection.BeginTransaction()
            Dim strSQL As String = "DELETE FROM GTWDrawArticle WHERE ID_File = " & idFile & " and  ID_Folder = " & idFolder & " and type = " & itype


            Dim command As New OleDbCommand(strSQL, p_SQLConnection)
            command.Transaction = trans
            command.ExecuteNonQuery()
            trans.Commit()
            command.Dispose()
            trans.Dispose() : trans = Nothing
        Catch ex As Exception
            Call ePDMGatewayStandard.myCAD_WriteInLog("Error in DeleteItemsDraw", False)
            Call ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            RollbackTransaction(trans)

        End Try


    End Sub
    ''' <summary>
    ''' Drops the named table inside a transaction. Any failure, such as a missing table, is logged
    ''' and rolled back.
    ''' </summary>
    Public Sub DeleteTable(Optional stName As String = "GTWArticle")
        Dim trans As OleDbTransaction = Nothing
        Try
            If p_SQLConnection Is Nothing Then
                CreateConnection()
            End If

            trans = p_SQLConnection.BeginTransaction()

            Dim strSQL As String = "DROP TABLE " & stName

            Dim command As New OleDbCommand(strSQL, p_SQLConnection)
            command.Transaction = trans
            command.ExecuteNonQuery()
            trans.Commit()
            command.Dispose()

            trans.Dispose() : trans = Nothing
        Catch ex As Exception
            Call ePDMGatewayStandard.myCAD_WriteInLog("Error in DeleteTable", False)
            Call ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            RollbackTransaction(trans)

        End Try

    End Sub
    ''' <summary>
    ''' Accepts Nothing, ignores errors from Rollback (for example, when the transaction has already
    ''' completed), and always disposes the transaction.
    ''' </summary>
    Private Sub RollbackTransaction(trans As OleDbTransaction)
        If trans Is Nothing Then Return
        Try
            trans.Rollback()
        Catch ex As Exception

        End Try
        trans.Dispose()
    End Sub
    ''' <summary>
    ''' Creates a three-column tracking table if it does not already exist. The char(50) columns are
    ''' fixed width, so stored IDs come back right-padded with spaces. AddID and AddIDDraw call this
    ''' before every insert, so the first insert creates the table.
    ''' </summary>
    Public Sub CreateTableID(Optional stName As String = "GTWArticle")
        Dim trans As OleDbTransaction
        Dim strSQL As String = ""
        Try
            If p_SQLConnection Is Nothing Then
                CreateConnection()
            End If


            trans = p_SQLConnection.BeginTransaction()


            ' Existence is checked by object name alone in sysobjects, so any object with that
            ' name stops the CREATE.
            strSQL = "If not exists (select name from sysobjects where name = '" & stName & "') CREATE TABLE " & stName & "(ID_File char(50),ID_Folder char(50),Type INT)"


            Dim command As New OleDbCommand(strSQL, p_SQLConnection)
            command.Transaction = trans

            command.ExecuteNonQuery()
            trans.Commit()
            command.Dispose()
            'Note que l' on doit disposer la transaction et le command avant la
            '  deconnexion de la sqlconnection, sinon un memeoryleak va se produire dans le SQL server,
            'la connection qui est entrain d' etre executer est maintenue malgres
            'le fait que vous fermiez le .net client
            trans.Dispose() : trans = Nothing
        Catch ex As Exception
            Call ePDMGatewayStandard.myCAD_WriteInLog("Error in CreateTableID", False)
            Call ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            RollbackTransaction(trans)

        End Try

    End Sub
    ''' <summary>
    ''' Inserts one file and folder pair into GTWArticle with type 0, 1 or 2, where AllDate wins
    ''' over AllVersion. Nothing is checked beforehand, so repeated calls store duplicate rows;
    ''' IsIDExist is the lookup for that. Nothing values are stored as "".
    ''' </summary>
    Public Sub AddID(IDFile As String, IDFolder As String, AllVersion As Boolean, AllDate As Boolean)
        Dim trans As OleDbTransaction
        Try
            Dim itype As Integer = 0
            If AllVersion Then
                itype = 1
            End If
            If AllDate Then
                itype = 2
            End If
            If p_SQLConnection Is Nothing Then
                CreateConnection()
            End If

            ' Runs and commits in its own transaction before the insert transaction starts.
            CreateTableID()

            trans = p_SQLConnection.BeginTransaction()


            Dim strSQL As String = "INSERT INTO dbo.GTWArticle (ID_File, ID_Folder, Type) VALUES (?, ?, ?);"


            Dim command As New OleDbCommand(strSQL, p_SQLConnection)
            command.Transaction = trans
            command.Parameters.AddWithValue("@ID_File", If(IDFile, ""))
            command.Parameters.AddWithValue("@ID_Folder", If(IDFolder, ""))
            command.Parameters.AddWithValue("@Type", itype)

            command.ExecuteNonQuery()
            trans.Commit()
            command.Dispose()
            'Note que l' on doit disposer la transaction et le command avant la
            '  deconnexion de la sqlconnection, sinon un memeoryleak va se produire dans le SQL server,
            'la connection qui est entrain d' etre executer est maintenue malgres
            'le fait que vous fermiez le .net client
            trans.Dispose() : trans = Nothing
        Catch ex As Exception
            Call ePDMGatewayStandard.myCAD_WriteInLog("Error in AddID", False)
            Call ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            RollbackTransaction(trans)

        End Try

    End Sub
    ''' <summary>
    ''' Tells whether GTWArticle has a row for the pair with the selected type. blExportByDate plays
    ''' the role AllDate has elsewhere and wins when both flags are set. Errors give False.
    ''' </summary>
    Public Function IsIDExist(IDFile As String, IDFolder As String, AllVersion As Boolean, Optional blExportByDate As Boolean = False) As Boolean
        Dim oReaderBaseVariables As OleDbDataReader = Nothing
        Dim itype As Integer = 0
        If AllVersion Then
            itype = 1
        End If
        If blExportByDate Then
            itype = 2
        End If
        Try
            If p_SQLConnection Is Nothing Then
                CreateConnection()
            End If
            Dim strSQL = "SELECT * FROM dbo.GTWArticle WHERE ID_File = ? and  ID_Folder = ? and  Type = " & itype & ""
            Dim command As New OleDbCommand(strSQL, p_SQLConnection)
            command.Parameters.AddWithValue("@ID_File", IDFile)
            command.Parameters.AddWithValue("@ID_Folder", IDFolder)
            oReaderBaseVariables = command.ExecuteReader()
            If oReaderBaseVariables.HasRows Then

                Return True

            End If
            Return False

        Catch ex As Exception
            Call ePDMGatewayStandard.myCAD_WriteInLog("Error in IsIDExist", False)
            Call ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)

            Return False
        Finally
            If oReaderBaseVariables Is Nothing = False Then oReaderBaseVariables.Close() : oReaderBaseVariables = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns every GTWArticle pair of the selected type. SELECT * relies on ID_File and ID_Folder
    ''' being the first two columns, as CreateTableID creates them. Rows that fail to convert are
    ''' skipped.
    ''' </summary>
    Public Function GetIDExist(AllVersion As Boolean, blExportByDate As Boolean) As List(Of FileFolderID)
        Dim oReaderBaseVariables As OleDbDataReader = Nothing
        Dim itype As Integer = 0
        Dim lstID As New List(Of FileFolderID)
        If AllVersion Then
            itype = 1
        End If
        If blExportByDate Then
            itype = 2
        End If

        Try
            If p_SQLConnection Is Nothing Then
                CreateConnection()
            End If
            Dim strSQL = "SELECT * FROM dbo.GTWArticle WHERE Type = " & itype & ""
            Dim command As New OleDbCommand(strSQL, p_SQLConnection)
            oReaderBaseVariables = command.ExecuteReader()
            If oReaderBaseVariables.HasRows Then
                While oReaderBaseVariables.Read
                    Try
                        lstID.Add(New FileFolderID(oReaderBaseVariables.GetValue(0).ToString, oReaderBaseVariables.GetValue(1).ToString, 0))
                    Catch ex As Exception

                    End Try
                End While
                Return lstID

            End If
            Return New List(Of FileFolderID)

        Catch ex As Exception
            Call ePDMGatewayStandard.myCAD_WriteInLog("Error in GetIDExist", False)
            Call ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)

            Return New List(Of FileFolderID)
        Finally
            If oReaderBaseVariables Is Nothing = False Then oReaderBaseVariables.Close() : oReaderBaseVariables = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Counts documents whose file name ends in .SLDDRW, .SLDASM or .SLDPRT by reading every
    ''' matching row client-side. Returns 0 when there are none or on error.
    ''' </summary>
    Public Function GetAllFileSWCount() As Integer
        Dim oReaderBaseVariables As OleDbDataReader = Nothing
        Dim intNb As Integer = 0
        Try

            If p_SQLConnection Is Nothing Then
                CreateConnection()
            End If


            Dim strSQL As String = "SELECT DocumentID FROM Documents where Filename like '%.SLDDRW'OR  Filename like '%.SLDASM'OR  Filename like '%.SLDPRT'"
            Dim command As New OleDbCommand(strSQL, p_SQLConnection)
            oReaderBaseVariables = command.ExecuteReader()
            command.Dispose()
            If oReaderBaseVariables.HasRows Then
                While oReaderBaseVariables.Read
                    intNb = intNb + 1
                End While
                Return intNb

            End If
            Return 0

        Catch ex As Exception
            Call ePDMGatewayStandard.myCAD_WriteInLog("Error in GetAllFileSWCount", False)
            Call ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)

            Return 0
        Finally
            If oReaderBaseVariables Is Nothing = False Then oReaderBaseVariables.Close() : oReaderBaseVariables = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Same check as IsIDExist, against GTWDrawArticle, with AllDate choosing type 2.
    ''' </summary>
    Public Function IsIDDrawExist(IDFile As String, IDFolder As String, AllVersion As Boolean, AllDate As Boolean) As Boolean
        Dim oReaderBaseVariables As OleDbDataReader = Nothing
        Dim itype As Integer = 0
        If AllVersion Then
            itype = 1
        End If
        If AllDate Then
            itype = 2
        End If

        Try
            If p_SQLConnection Is Nothing Then
                CreateConnection()
            End If
            Dim strSQL = "SELECT * FROM dbo.GTWDrawArticle WHERE ID_File = ? and  ID_Folder = ? and  Type = " & itype & ""
            Dim command As New OleDbCommand(strSQL, p_SQLConnection)
            command.Parameters.AddWithValue("@ID_File", IDFile)
            command.Parameters.AddWithValue("@ID_Folder", IDFolder)
            oReaderBaseVariables = command.ExecuteReader()
            If oReaderBaseVariables.HasRows Then

                Return True

            End If
            Return False

        Catch ex As Exception
            Call ePDMGatewayStandard.myCAD_WriteInLog("Error in IsIDDrawExist", False)
            Call ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)

            Return False
        Finally
            If oReaderBaseVariables Is Nothing = False Then oReaderBaseVariables.Close() : oReaderBaseVariables = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Inserts into GTWDrawArticle after making sure the table exists. This method has no date
    ''' flag, so it only ever writes type 0 or 1.
    ''' </summary>
    Public Sub AddIDDraw(IDFile As String, IDFolder As String, AllVersion As Boolean)
        Dim trans As OleDbTransaction
        Try
            Dim itype As Integer = 0
            If AllVersion Then
                itype = 1
            End If
            If p_SQLConnection Is Nothing Then
                CreateConnection()
            End If

            CreateTableID("GTWDrawArticle")


            trans = p_SQLConnection.BeginTransaction()


            Dim strSQL As String = "INSERT INTO dbo.GTWDrawArticle (ID_File, ID_Folder, type) VALUES (?, ?, ?);"


            Dim command As New OleDbCommand(strSQL, p_SQLConnection)
            command.Transaction = trans
            command.Parameters.AddWithValue("@ID_File", If(IDFile, ""))
            command.Parameters.AddWithValue("@ID_Folder", If(IDFolder, ""))
            command.Parameters.AddWithValue("@type", itype)

            command.ExecuteNonQuery()
            trans.Commit()
            command.Dispose()
            'Note que l' on doit disposer la transaction et le command avant la
            '  deconnexion de la sqlconnection, sinon un memeoryleak va se produire dans le SQL server,
            'la connection qui est entrain d' etre executer est maintenue malgres
            'le fait que vous fermiez le .net client
            trans.Dispose() : trans = Nothing
        Catch ex As Exception
            Call ePDMGatewayStandard.myCAD_WriteInLog("Error in AddIDDraw", False)
            Call ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            RollbackTransaction(trans)

        End Try

    End Sub

    ''' <summary>
    ''' Returns the drawing pairs of type 0 or 1. Rows with both IDs empty are skipped, and rows
    ''' that fail to convert are ignored.
    ''' </summary>
    Public Function GetAllItemsdraw(AllVersion As Boolean) As List(Of FileFolderID)
        Dim oReaderBaseVariables As OleDbDataReader = Nothing
        Dim lstAllID As New List(Of FileFolderID)
        Try

            Dim itype As Integer = 0
            If AllVersion Then
                itype = 1
            End If
            If p_SQLConnection Is Nothing Then
                CreateConnection()
            End If
            Dim strSQL = "SELECT ID_File ,ID_Folder FROM GTWDrawArticle where type = " & itype
            Dim command As New OleDbCommand(strSQL, p_SQLConnection)
            oReaderBaseVariables = command.ExecuteReader()
            Dim result As Object() = New Object(oReaderBaseVariables.FieldCount - 1) {}

            While oReaderBaseVariables.Read()
                oReaderBaseVariables.GetValues(result)
                Try
                    Dim idFile As String = result(0).ToString
                    Dim IDFolder As String = result(1).ToString
                    If idFile <> "" Or IDFolder <> "" Then
                        lstAllID.Add(New FileFolderID(idFile, IDFolder, 0))
                    End If
                Catch ex As Exception

                End Try
            End While

            command.Dispose() : command = Nothing

            Return lstAllID
        Catch ex As Exception
            Call ePDMGatewayStandard.myCAD_WriteInLog("Error in GetAllItemsdraw", False)
            Call ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return New List(Of FileFolderID)
        Finally
            If oReaderBaseVariables Is Nothing = False Then oReaderBaseVariables.Close() : oReaderBaseVariables = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Returns True when GTWArticle has at least one row of the selected type; the TOP 1000 rows
    ''' are never read, only HasRows matters. If the select throws, the table is dropped and False
    ''' is returned.
    ''' </summary>
    Public Function IsItemsExist(AllVersion As Boolean, AllDate As Boolean) As Boolean

        Dim oReaderBaseVariables As OleDbDataReader = Nothing
        Dim itype As Integer = 0
        If AllVersion Then
            itype = 1
        End If
        If AllDate Then
            itype = 2
        End If
        Try
            If p_SQLConnection Is Nothing Then
                CreateConnection()
            End If

            Dim st As String = "SELECT TOP 1000 ID_File ,ID_Folder, type FROM GTWArticle where type = " & itype

            Dim command As OleDbCommand = New OleDbCommand(st, p_SQLConnection)
            Try
                oReaderBaseVariables = command.ExecuteReader()
            Catch ex As Exception
                ' Runs the drop without a transaction. If the drop also throws, the outer catch
                ' returns False without logging.
                st = "drop table gtwarticle"
                command = Nothing
                command = New OleDbCommand(st, p_SQLConnection)
                oReaderBaseVariables = command.ExecuteReader()


                Return False
            End Try


            If oReaderBaseVariables.HasRows Then

                Return True

            End If
            Return False

        Catch ex As Exception

            Return False
        Finally
            If oReaderBaseVariables Is Nothing = False Then oReaderBaseVariables.Close() : oReaderBaseVariables = Nothing
        End Try
    End Function

End Class
End Namespace
