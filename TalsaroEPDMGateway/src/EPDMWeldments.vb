' Looks up, through the vault's SQL database, whether a file version has rows in XRefs, and
' fetches the latest copy of a vault file to the local cache. HasWeldmentBOM overloads pass down
' to the ID-and-version one and store the file in m_ieFile along the way. The parameterless
' overload relies on m_ieFile having been set beforehand. The shared connection is built on
' demand, then closed and dropped after each query. getFileLastVersion resolves a local path to a
' vault folder and file before getting its copy.
Imports EPDM.Interop.epdm
Imports ePDMGatewayStandard2014.Standard
Imports System.Data.OleDb

Friend Class EPDMWeldments
    Private m_vault As IEdmVault5
    Private m_SqlUser As String
    Private m_SqlPasswd As String
    Private m_ieFile As IEdmFile8
    Public Property ieFile As IEdmFile8
        Set(value As IEdmFile8)
            m_ieFile = value
        End Set
        Get
            Return m_ieFile
        End Get
    End Property
    ''' <summary>
    ''' Shared by all instances. Because HasWeldmentBOM resets it to Nothing, the next OleConnection
    ''' access rebuilds it.
    ''' </summary>
    Private Shared m_connection As OleDbConnection
    Private ePDMGatewayStandard As ePDMGatewayStandard2014.Standard


    Public Sub New(ByRef SQLUser As String, ByRef SQLPassWD As String, Vault As IEdmVault5, _ePDMGatewayStandard As ePDMGatewayStandard2014.Standard)
        m_SqlPasswd = SQLPassWD
        m_SqlUser = SQLUser
        m_vault = Vault
        ePDMGatewayStandard = _ePDMGatewayStandard

    End Sub


    ''' <summary>
    ''' Builds a sqloledb connection from the server and database names the gateway returns for
    ''' m_vault, plus the SQL credentials given to the constructor. The connection is returned
    ''' unopened.
    ''' </summary>
    Private Property OleConnection() As OleDbConnection
        Get
            If m_connection Is Nothing Then
                Dim Server As String = ""
                Dim db As String = ""
                ePDMGatewayStandard.mcPdm.GetDbServerAndDbName(Server, db, m_vault)
                Dim conString As String = "Provider=sqloledb;Data Source=" & Server & ";" & "Initial Catalog=" & db & ";Persist Security Info=True;User ID=" & m_SqlUser & ";Password=" & m_SqlPasswd
                m_connection = New OleDbConnection(conString)
            End If
            Return m_connection
        End Get
        Set(value As OleDbConnection)
            m_connection = value
        End Set
    End Property
    ''' <summary>
    ''' A count above zero means True. Version 0 stands for m_ieFile's current version, e.g. FileId
    ''' 42, version 0, CurrentVersion 3 queries DocumentID = 42 and RevNr = 3.
    ''' </summary>
    Public Function HasWeldmentBOM(FileId As Integer, Optional version As Integer = 0) As Boolean
        Dim retVal As Integer
        Try


            If version = 0 Then version = m_ieFile.CurrentVersion

            Dim QueryHasWeldmentBOM As String = $"SELECT COUNT(DocumentID) FROM XRefs Where DocumentID = {FileId} and RevNr = {version}"
            Dim CheckWeldment As New OleDbCommand(QueryHasWeldmentBOM, OleConnection)
            CheckWeldment.Connection.Open()
            retVal = CInt(CheckWeldment.ExecuteScalar)
            OleConnection.Close()
            OleConnection = Nothing
            Return retVal > 0
        Catch ex As System.Exception
            If m_connection IsNot Nothing Then
                m_connection.Close()
                m_connection = Nothing
            End If
            Return True
        End Try


    End Function

    Public Function HasWeldmentBOM(ieFile As IEdmFile5, Optional version As Integer = 0) As Object
        ' Stored so the ID overload can resolve version 0 from this file.
        m_ieFile = CType(ieFile, IEdmFile8)
        Return HasWeldmentBOM(m_ieFile.ID, version)

    End Function
    Public Function HasWeldmentBOM() As Object
        ' With no stored file, returns False without querying.
        If m_ieFile Is Nothing Then Return False
        Return HasWeldmentBOM(CType(m_ieFile, IEdmFile5), 0)
    End Function

    Public Function getFileLastVersion(handle As Long, filename As String, Optional ByRef epdmFolder As IEdmFolder5 = Nothing) As IEdmFile7
        Dim ieFile As IEdmFile7 = Nothing
        ' The case-insensitive prefix test means paths outside the vault root return Nothing.
        ' Failed folder or file lookups also reset epdmFolder to Nothing.
        If filename.ToLower.StartsWith(m_vault.RootFolderPath.ToLower) Then
            epdmFolder = m_vault.GetFolderFromPath(IO.Path.GetDirectoryName(filename))
            If epdmFolder Is Nothing Then
                Return Nothing
            End If
            Try
                ieFile = CType(epdmFolder.GetFile(IO.Path.GetFileName(filename)), IEdmFile7)
            Catch ex As Exception
                epdmFolder = Nothing
                Return Nothing
            End Try
            If ieFile Is Nothing Then
                epdmFolder = Nothing
                Return Nothing
            End If

            Dim ieUser As IEdmUser6 = CType(CType(m_vault, IEdmUserMgr7).GetLoggedInUser(), IEdmUser6)


            ' A copy is fetched unless the logged-in user, matched by name, has the file checked
            ' out on this computer. In that case the local file is left as is.
            If ieFile.IsLocked = False Then
                ieFile.GetFileCopy(CInt(handle), "", epdmFolder.ID, 0)
            ElseIf (ieFile.LockedByUser.Name <> ieUser.Name) Then
                ieFile.GetFileCopy(CInt(handle), "", epdmFolder.ID, 0)
            ElseIf (ieFile.LockedOnComputer <> My.Computer.Name) And (ieFile.LockedByUser.Name = ieUser.Name) Then
                ieFile.GetFileCopy(CInt(handle), "", epdmFolder.ID, 0)
            End If

        End If


        Return ieFile
    End Function

    Public Function getFileLastVersion(ieFile As IEdmFile5, ieParentFolder As IEdmFolder5) As IEdmFile5
        ' Uses handle 0 and the file's local path within the given parent folder.
        Return getFileLastVersion(0, ieFile.GetLocalPath(ieParentFolder.ID), Nothing)
    End Function


End Class
