' Reads and writes configuration and variable rows in the EPDM database through OleDb, and works
' out which configurations of a vault file should be imported. GetConfigurationId and
' SetVariableValue each run their own queries on a connection the caller supplies.
' SetVariableValue also enlists in the caller's transaction, so its read and its write both stay
' inside it. FileAndParent bundles a file, its parent folder and a configuration name.
' AddConfigurationResult fills that object's import list, and GetallConfigurationToImport later
' joins the list into one string. Failures are turned into return values or log entries rather
' than thrown.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Data

Friend Class ImportFromERP

    ''' <summary>
    ''' Returns the ID of the configuration whose name matches, or 0 when no row matches, since that
    ''' is the function's default value. It returns -1 when the query or the conversion fails, for
    ''' example on a DBNull ID. Only the first matching row is read.
    ''' </summary>
    Public Shared Function GetConfigurationId(ByVal v_sConfigurationName As String, ByVal v_Connection As OleDbConnection) As Integer
        Dim sSQL As String
        Dim objDataReader As OleDbDataReader = Nothing

        Try

            sSQL = "select ConfigurationID from DocumentConfiguration"
            sSQL = sSQL & " where ConfigurationName = ?"

            Dim cmd As OleDbCommand = v_Connection.CreateCommand
            cmd.CommandText = sSQL
            ' OleDb binds ? placeholders by position, so the parameter name has no effect. A
            ' Nothing name is sent as an empty string rather than as a null.
            cmd.Parameters.AddWithValue("@ConfigurationName", If(v_sConfigurationName, String.Empty))

            objDataReader = cmd.ExecuteReader

            If objDataReader.HasRows = True Then
                objDataReader.Read()
                GetConfigurationId = CType(objDataReader.GetValue(0), Integer)
            End If
        Catch ex As Exception
            GetConfigurationId = -1
        Finally
            ' Errors while closing the reader are ignored, so they cannot replace the result
            ' already assigned.
            Try 'close datareader 
                If Not (objDataReader Is Nothing) Then
                    objDataReader.Close()
                    objDataReader = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

    ''' <summary>
    ''' Updates or inserts one variable value for a document, configuration, variable and revision.
    ''' A select decides which statement to use, and both run on the caller's transaction, which the
    ''' caller must commit or roll back. Returns False on any failure instead of throwing.
    ''' </summary>
    Public Shared Function SetVariableValue(ByVal _Connection As OleDbConnection, ByVal sqlTran As OleDbTransaction, ByVal VariableId As Integer, ByVal FileID As Integer, ByVal Configuration As Integer, ByVal Revision As Integer, ByVal VarValue As String) As Boolean
        'Methode in charge of writing a variablevalue into Epdm DB

        Dim strSQL As String = ""
        Dim objDataReader As OleDbDataReader = Nothing
        Dim IsLongText As Long = 0

        Try
            'check to see if already exists
            strSQL = "select valuetext from variablevalue"
            strSQL += " where documentid = " & FileID.ToString
            strSQL += " and Configurationid = " & Configuration.ToString
            strSQL += " and variableID = " & VariableId.ToString
            strSQL += " and revisionno = " & Revision.ToString

            Dim cmd As OleDbCommand = _Connection.CreateCommand
            cmd.Transaction = sqlTran
            cmd.CommandText = strSQL

            objDataReader = cmd.ExecuteReader
            Dim strSQLCache As String = VarValue
            ' The long-text flag is set and the cache holds a shortened copy only for values over
            ' 64 characters. A 70-character value caches its first 63 characters with flag 1,
            ' while a 64-character value is cached whole with flag 0.
            If VarValue.Length > 64 Then
                strSQLCache = VarValue.Substring(0, 63)
                IsLongText = 1
            Else
                strSQLCache = VarValue
                IsLongText = 0
            End If

            If objDataReader.HasRows = True Then
                ' Both statements have three ? placeholders in the order text, cache, flag. This
                ' matches the order in which the parameters are added below, so reordering either
                ' side breaks the binding.
                strSQL = "Update variablevalue set valuetext=?, valuecache=?, Islongtext=?"
                strSQL += " where documentid = " & FileID.ToString
                strSQL += " and Configurationid = " & Configuration.ToString
                strSQL += " and variableID = " & VariableId.ToString
                strSQL += " and revisionno = " & Revision.ToString
            Else
                'add variable
                strSQL = "insert into variablevalue"

                strSQL += " (variableID, documentid, projectid, revisionno,configurationid, valuetext,"
                strSQL += " valueint, valuefloat, valuedate, valuecache, Islongtext)"
                strSQL += " values"
                strSQL += " (" & VariableId.ToString & "," & FileID.ToString & ","
                strSQL += "2," & Revision.ToString & ","
                strSQL += Configuration.ToString & ",?,"
                strSQL += "null,null,null,?,?)"
            End If
            ' The reader is closed before the write, so the second command can run on the same
            ' connection.
            objDataReader.Close()
            objDataReader = Nothing

            Dim cmd2 As OleDbCommand = New OleDbCommand(strSQL, _Connection)
            cmd2.Transaction = sqlTran
            cmd2.Parameters.AddWithValue("@valuetext", VarValue)
            cmd2.Parameters.AddWithValue("@valuecache", strSQLCache)
            cmd2.Parameters.AddWithValue("@Islongtext", IsLongText)
            cmd2.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            Return False
        Finally
            Try 'close datareader 
                If Not (objDataReader Is Nothing) Then
                    objDataReader.Close()
                    objDataReader = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

    ''' <summary>
    ''' Carries one vault file with its parent folder and a configuration name, plus a public
    ''' property map and the list of configurations to import. IsLocked is copied from the file when
    ''' the object is built, so it does not follow later lock changes.
    ''' </summary>
    Public Class FileAndParent
        Private _riedmFile As Global.EPDM.Interop.epdm.IEdmFile5
        Private _riedmParentFolder As Global.EPDM.Interop.epdm.IEdmFolder5
        Private _sConfig As String
        Private _IsLocked As Boolean
        Property IsLocked() As Boolean
            Get
                Return _IsLocked
            End Get
            Set(ByVal Value As Boolean)
                _IsLocked = Value
            End Set
        End Property
        Public Properties As Dictionary(Of String, String)
        Public lstConfigToImport As List(Of String)

        Sub New(ByVal v_riedmFile As Global.EPDM.Interop.epdm.IEdmFile5, ByVal v_riedmParentFolder As Global.EPDM.Interop.epdm.IEdmFolder5, ByVal v_sConfig As String)
            _riedmFile = v_riedmFile
            _riedmParentFolder = v_riedmParentFolder
            _sConfig = v_sConfig
            IsLocked = _riedmFile.IsLocked
            lstConfigToImport = New List(Of String)
        End Sub

        ReadOnly Property Configuration() As String
            Get
                Return _sConfig
            End Get
        End Property
        ''' <summary>
        ''' Joins the list into one lowercase string with a trailing separator. For example, Default
        ''' and Alt give "default;alt;", and an empty or missing list gives an empty string.
        ''' </summary>
        ReadOnly Property GetallConfigurationToImport() As String
            Get
                If lstConfigToImport Is Nothing Then
                    Return ""
                Else
                    Dim ssToImport As String = ""
                    For Each sConf As String In lstConfigToImport
                        ssToImport &= sConf & ";"
                    Next
                    Return ssToImport.ToLower
                End If
            End Get

        End Property
        ReadOnly Property EpdmFile() As Global.EPDM.Interop.epdm.IEdmFile5
            Get
                Return _riedmFile
            End Get
        End Property

        ReadOnly Property ParentFolder() As Global.EPDM.Interop.epdm.IEdmFolder5
            Get
                Return _riedmParentFolder
            End Get
        End Property

        Private m_allConfs As Boolean

        Property UpdateAllConfigs() As Boolean
            Get
                Return m_allConfs
            End Get
            Set(ByVal value As Boolean)
                m_allConfs = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Appends configurations of the file to its import list. When blSeachVar is False it adds all
    ''' of them. Otherwise it adds only those whose ssSearchField variable, read for the parent
    ''' folder, equals ssSearchValue ignoring case. Nothing is deduplicated, so a second call adds
    ''' the same names again.
    ''' </summary>
    Public Shared Sub AddConfigurationResult(ByRef tmpFileAndParent As ImportFromERP.FileAndParent, ByVal ssSearchField As String, ByVal ssSearchValue As String, ByVal blSeachVar As Boolean, ByVal ePDMGatewayStandard As ePDMGatewayStandard2014.Standard)
        Try
            Dim vVars As Global.EPDM.Interop.epdm.IEdmEnumeratorVariable10 = CType(tmpFileAndParent.EpdmFile.GetEnumeratorVariable(""), Global.EPDM.Interop.epdm.IEdmEnumeratorVariable10)
            Dim varoldlocvar As String = ""
            Dim vConfigs As Global.EPDM.Interop.epdm.EdmStrLst5 = tmpFileAndParent.EpdmFile.GetConfigurations(Nothing)
            Dim vPos As Global.EPDM.Interop.epdm.IEdmPos5
            vPos = vConfigs.GetHeadPosition
            Dim ssConfig As String
            Do While Not vPos.IsNull
                ' A failure on one configuration is logged, and the loop goes on with the next
                ' one.
                Try
                    ssConfig = vConfigs.GetNext(vPos)
                    If blSeachVar Then
                        ' AndAlso skips the comparison when GetVar2 returns False. Both sides are
                        ' lowercased, so "ABC" matches "abc".
                        If vVars.GetVar2(ssSearchField, ssConfig, tmpFileAndParent.ParentFolder.ID, varoldlocvar) = True AndAlso varoldlocvar.ToLower = ssSearchValue.ToLower Then
                            tmpFileAndParent.lstConfigToImport.Add(ssConfig)
                        End If
                    Else
                        tmpFileAndParent.lstConfigToImport.Add(ssConfig)
                    End If
                Catch ex As Exception

                    ePDMGatewayStandard.myCAD_WriteInLog("Error in AddConfigurationResult While", False)
                    ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
                End Try
            Loop

        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("Error in AddConfigurationResult", False)
            ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub
End Class
