Option Strict Off
Option Explicit On
Imports EPDM.Interop.epdm
Imports System.Data.OleDb
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library
Imports System.Windows.Forms

Namespace Talsaro.EPDM.Library
''' <summary>
''' Pairs one vault file with its parent folder, reads and writes its variable values through SQL on
''' an OleDb connection, and lists the file's parent references; errors are written to the log
''' through the Standard instance.
''' </summary>
Public Class PDMFile
   'Variables
   Private _riedmpdmFile As IEdmFile5
   Private _riedmpdmParentFolder As IEdmFolder5
   Private _Connection As OleDbConnection
   ''' <summary>
   ''' Only the second constructor sets this, and the first constructor alone sets the connection,
   ''' so only an instance built with the connection can use the variable methods.
   ''' </summary>
   Public riedmVault As IEdmVault11


   Private _glParents As List(Of String)

   ''' <summary>
   ''' Hands back the stored IEdmFile5 as IEdmFile6, a conversion that Option Strict Off allows and
   ''' checks at run time.
   ''' </summary>
   Public ReadOnly Property File() As IEdmFile6
      Get
         Return _riedmpdmFile
      End Get
   End Property

   Public ReadOnly Property ParentFolder() As IEdmFolder5
      Get
         Return _riedmpdmParentFolder
      End Get
   End Property

   Public ReadOnly Property glParents() As List(Of String)
      Get
         ' Filled lazily; when no non-drawing parent exists the list stays Nothing, so each later
         ' read walks the reference tree again and still returns Nothing.
         If _glParents Is Nothing OrElse _glParents.Count = 0 Then
            GetStringParents()
         End If
         Return _glParents
      End Get
   End Property

   Private ePDMGatewayStandard As Standard

   'Constructors
   Sub New(ByVal riedmpdmFile As IEdmFile5, ByVal riedmpdmParentFolder As IEdmFolder5, _
   ByVal Connection As OleDbConnection, ByVal _ePDMGatewayStandard As Standard)
      _riedmpdmFile = riedmpdmFile
      _riedmpdmParentFolder = riedmpdmParentFolder
      _Connection = Connection
      ePDMGatewayStandard = _ePDMGatewayStandard
   End Sub

   Sub New(ByVal ePDMVault As IEdmVault11, ByVal File As IEdmFile6, ByVal ParentFolder As IEdmFolder5, _
   ByVal _ePDMGatewayStandard As Standard)
      riedmVault = ePDMVault
      _riedmpdmFile = File
      _riedmpdmParentFolder = ParentFolder
      ePDMGatewayStandard = _ePDMGatewayStandard
   End Sub

   'Methods
   Public Function GetVariableValue(ByVal PDMVariable As PdmVariable, ByVal Configurations As String, ByVal Revision As String) As String
      Dim sqlReader As OleDbDataReader = Nothing
      Dim sSql As String
      Dim Result As String = ""
      Try
         ' The connection is opened on demand and left open for later calls; SetVariableValue and
         ' PdmVariable do not open it themselves.
         If _Connection.State <> ConnectionState.Open Then
            _Connection.Open()
         End If
         ' The file and variable IDs are numbers joined into the text, while configuration and
         ' revision go through the two ? marks; OleDb binds these by position, so the AddWithValue
         ' calls must stay in this order.
         sSql = "select valuetext from variablevalue" _
         & " where documentid = " & _riedmpdmFile.ID.ToString _
         & " and Configurationid = ?" _
         & " and variableID = " & PDMVariable.VariableId.ToString _
         & " and revisionno = ?"
         Dim oCmd As OleDbCommand = _Connection.CreateCommand
         oCmd.CommandText = sSql
         oCmd.Parameters.AddWithValue("@Configurationid", Configurations.ToString)
         oCmd.Parameters.AddWithValue("@revisionno", Revision.ToString)
         sqlReader = oCmd.ExecuteReader
         If sqlReader.HasRows Then
            ' If several rows match, the last one read wins; no row, or an exception, leaves the
            ' empty string.
            While sqlReader.Read
               Result = sqlReader.GetValue(sqlReader.GetOrdinal("valuetext"))
            End While
         End If
      Catch ex As Exception
         ePDMGatewayStandard.myCAD_WriteInLog("Error in GetVariableValue", False)
         ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
      Finally
         Try
            If sqlReader IsNot Nothing Then
               sqlReader.Close()
               sqlReader = Nothing
            End If
         Catch ex As Exception
         End Try
      End Try
      Return Result
   End Function

   ''' <summary>
   ''' Returns the ID from the first row whose name matches; with no match or an exception the
   ''' function ends without Return, so VB yields 0.
   ''' </summary>
   Private Function GetConfigID(ByVal sConfiguration As String) As Integer
      Dim sName As String
      Dim sqlReader As OleDbDataReader = Nothing
      Dim sSql As String

      Try
         ' For some reason using a comman object to execute a statment with marks inside the statment doesn't work.
         ' So I'm replacing all the " ' " spaces with "''"
         ' This is ugly but I don't see any other way to do it.
         If sConfiguration.Contains("'") Then
            ' Doubling the quote keeps the name inside the SQL literal, e.g. Part's A becomes
            ' 'Part''s A'.
            sConfiguration = sConfiguration.Replace("'", "''")
         End If
         sSql = "select [ConfigurationID] from DocumentConfiguration"
         sSql = sSql & " where ConfigurationName = '" & sConfiguration & "'"
         Dim oCmd As OleDbCommand = _Connection.CreateCommand
         oCmd.CommandText = sSql
         sqlReader = oCmd.ExecuteReader()
         If Not sqlReader Is Nothing Then
            If sqlReader.HasRows Then
               If sqlReader.Read Then
                  Return CInt(sqlReader.GetValue(0))
               End If
            End If
         End If
      Catch ex As Exception
      Finally
         Try
            If sqlReader IsNot Nothing Then
               sqlReader.Close()
               sqlReader = Nothing
            End If
         Catch ex As Exception
         End Try
      End Try
   End Function

   ''' <summary>
   ''' Checks whether a value row exists, then updates it or inserts one; returns True after the
   ''' write, and on an exception falls through to the default False.
   ''' </summary>
   Public Function SetVariableValue _
   (ByVal PDMVariable As PdmVariable, ByVal Configuration As String, ByVal Revision As String, _
   ByVal VarValue As String) As Boolean
      Dim sqlReader As OleDbDataReader = Nothing
      Dim sSql As String
      Try
         sSql = "select valuetext from variablevalue"
         sSql = sSql & " where documentid = " & _riedmpdmFile.ID.ToString
         sSql = sSql & " and Configurationid = ?"
         sSql = sSql & " and variableID = " & PDMVariable.VariableId.ToString
         sSql = sSql & " and revisionno = ?"
         Dim oCmd As OleDbCommand = _Connection.CreateCommand
         oCmd.CommandText = sSql
         oCmd.Parameters.AddWithValue("@Configurationid", Configuration.ToString)
         oCmd.Parameters.AddWithValue("@revisionno", Revision.ToString)
         sqlReader = oCmd.ExecuteReader
         ' A row for this file, configuration, variable and revision decides between update and
         ' insert.
         If sqlReader.HasRows Then
            'update the variable
            sSql = "Update variablevalue set valuetext='" & VarValue.Replace("'", "''") & "', valuecache='" & VarValue.Replace("'", "''") & "'"
            sSql = sSql & " where documentid = " & _riedmpdmFile.ID.ToString
            ' Configuration and revision are joined unquoted here, so they must be numeric text,
            ' unlike the select above that binds them as parameters.
            sSql = sSql & " and Configurationid = " & Configuration.ToString
            sSql = sSql & " and variableID = " & PDMVariable.VariableId.ToString
            sSql = sSql & " and revisionno = " & Revision.ToString
         Else
            'insert the variable
            sSql = "insert into variablevalue"
            sSql = sSql & " (variableID, documentid, projectid, revisionno,configurationid, valuetext,"
            sSql = sSql & " valueint, valuefloat, valuedate, valuecache, Islongtext)"
            sSql = sSql & " values"
            sSql = sSql & " (" & PDMVariable.VariableId.ToString & "," & _riedmpdmFile.ID.ToString & ","
            ' projectid is always written as 2.
            sSql = sSql & "2" & "," & Revision.ToString & ","
            sSql = sSql & Configuration.ToString & ",'" & VarValue.Replace("'", "''") & "',"
            ' valuecache receives the same escaped text as valuetext; the int, float and date
            ' columns stay null and Islongtext is 0.
            sSql = sSql & "null,null,null,'" & VarValue.Replace("'", "''") & "',0)"
         End If
         ' The reader must be closed first, because a connection with an open OleDbDataReader
         ' rejects another command.
         sqlReader.Close()
         sqlReader = Nothing
         ' The new statement has no ? marks, so the old parameters are removed before running it.
         oCmd.Parameters.Clear()
         oCmd.CommandText = sSql
         oCmd.ExecuteNonQuery()
         Return True
      Catch ex As Exception
         ePDMGatewayStandard.myCAD_WriteInLog("Error in SetVariableValue", False)
         ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
      Finally
         Try
            If sqlReader IsNot Nothing Then
               sqlReader.Close()
               sqlReader = Nothing
            End If
         Catch ex As Exception
         End Try
      End Try
   End Function

   ''' <summary>
   ''' Walks the parents in the file's reference tree and appends each non-drawing parent's local
   ''' path; it never clears the list, so repeated calls rely on glParents only calling it while the
   ''' list is empty or Nothing.
   ''' </summary>
   Private Sub GetStringParents()
      Dim riedmpdmPos As IEdmPos5
      Dim riedmReference As IEdmReference7
      Dim riedmpdmChildRef As IEdmReference7

      Try
         riedmReference = File.GetReferenceTree(ParentFolder.ID, 0)
         riedmpdmPos = riedmReference.GetFirstParentPosition2(0, False, 1)
         While Not riedmpdmPos.IsNull
            riedmpdmChildRef = riedmReference.GetNextParent(riedmpdmPos)

            'IS DRAWING
            If Not riedmpdmChildRef.File.Name.ToUpper.EndsWith("SLDDRW") Then
               If _glParents Is Nothing Then
                  _glParents = New List(Of String)
               End If
               ' The path is resolved in the parent reference's own folder, not in this file's
               ' folder.
               _glParents.Add(riedmpdmChildRef.File.GetLocalPath(riedmpdmChildRef.FolderID))
            End If

         End While

      Catch ex As Exception
         ePDMGatewayStandard.myCAD_WriteInLog("Error in GetParents", False)
         ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
      End Try
   End Sub

End Class

''' <summary>
''' Resolves a variable name to its numeric ID once, at construction, on a connection that must
''' already be open; an unknown name or a failed query leaves the ID at 0 without logging.
''' </summary>
Public Class PdmVariable
   'Variables
   Private _VariableId As Integer
   Private _VariableName As String

   Private _Connection As OleDbConnection

   Public Sub New(ByVal VariableName As String, ByVal Connection As OleDbConnection)
      Dim sqlReader As OleDbDataReader = Nothing
      Dim sSql As String
      Try
         _VariableName = VariableName
         _Connection = Connection

         sSql = "select variableID from Variable"
         sSql = sSql & " where variableName = ?"
         Dim oCmd As OleDbCommand = _Connection.CreateCommand
         oCmd.CommandText = sSql
         oCmd.Parameters.AddWithValue("@variableName", _VariableName.ToString)
         sqlReader = oCmd.ExecuteReader
         If sqlReader.HasRows Then
            While sqlReader.Read
               ' With duplicate names, the ID from the last row read is kept.
               _VariableId = sqlReader.GetValue(sqlReader.GetOrdinal("variableID"))
            End While
         End If
      Catch ex As Exception
      Finally
         Try
            If sqlReader IsNot Nothing Then
               sqlReader.Close()
               sqlReader = Nothing
            End If
         Catch ex As Exception
         End Try
      End Try
   End Sub

   Public ReadOnly Property VariableId() As Integer
      Get
         Return _VariableId
      End Get
   End Property

   Public ReadOnly Property VariableName() As String
      Get
         Return _VariableName
      End Get
   End Property

End Class
End Namespace
