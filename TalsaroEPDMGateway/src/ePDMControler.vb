' Wraps a PDM vault COM object for setup screens. It lists vault views, logs in and tests a SQL
' Server connection. It also reads variable, workflow, state and user names, and a browsed file or
' folder. GetePDMViews creates the vault object stored in _SelectedPDMVault, so it must run before
' Login and before every other vault method, all of which read that field. Each method catches
' every exception and reports failure through its return value (False, Nothing or an empty string)
' rather than throwing.
Imports System.Data.OleDb
Friend Class ePDMControler
    ''' <summary>
    ''' Assigned only in GetePDMViews; until that has run, the other vault methods dereference
    ''' Nothing and fall into their Catch branch.
    ''' </summary>
    Private _SelectedPDMVault As Global.EPDM.Interop.epdm.IEdmVault12

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The vault name comes first here but is passed last to the interop Login call. Any exception,
    ''' whether from a missing vault object or rejected credentials, yields False.
    ''' </summary>
    Public Function Login(sVaultName As String, sLogin As String, sPassword As String) As Boolean
        Try
            _SelectedPDMVault.Login(sLogin, sPassword, sVaultName)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Function GetePDMViews() As String()
        Try
            Dim SelectedPDMViews As Array = Nothing
            Dim _ePDMViews() As String

            ' Each call puts a fresh instance into the shared field, discarding whatever object
            ' Login was called on before.
            _SelectedPDMVault = New Global.EPDM.Interop.epdm.EdmVault5
            _SelectedPDMVault.GetVaultViews(SelectedPDMViews, False)

            ' Starts empty, so when GetVaultViews hands back no array the caller gets zero names;
            ' Nothing is returned only when an exception occurs.
            _ePDMViews = New String() {}
            If (SelectedPDMViews IsNot Nothing) Then
                ReDim _ePDMViews(SelectedPDMViews.Length - 1)
                Dim i As Integer = 0
                For Each varInfo As Global.EPDM.Interop.epdm.EdmViewInfo In SelectedPDMViews
                    _ePDMViews(i) = varInfo.mbsVaultName
                    i = i + 1
                Next
            End If
            Return _ePDMViews
        Catch ex As Exception
            Return Nothing
        End Try

    End Function
    Public Function ConnectToDataBase(sSQLServer As String, sDataBase As String, sUser As String, sPassWord As String) As String
        Try
            Dim sConnectionString As String
            Dim oConnection As OleDbConnection = New OleDb.OleDbConnection()

            ' Persist Security Info=True keeps the password in ConnectionString after Open, so the
            ' string returned below still holds the credentials and can be reused to open a new
            ' connection.
            oConnection.ConnectionString = "Provider=sqloledb;Data Source=" + sSQLServer + ";Initial Catalog=" + sDataBase + ";Persist Security Info=True;User ID=" + sUser + ";Password=" + sPassWord

            oConnection.Open()
            ' The string is returned only for an opened connection. A failed Open throws and lands
            ' in the Catch, which also returns an empty string.
            If oConnection.State = ConnectionState.Open Then
                sConnectionString = oConnection.ConnectionString
            Else
                sConnectionString = ""
            End If
            oConnection.Close()
            oConnection = Nothing
            Return sConnectionString
        Catch ex As Exception
            Return ""
        End Try

    End Function
    Public Function FillVarsList() As String()
        Try

            Dim objVariable As Global.EPDM.Interop.epdm.IEdmVariable5 = Nothing
            Dim objVariableMgr As Global.EPDM.Interop.epdm.IEdmVariableMgr5 = Nothing
            Dim objVariablePos As Global.EPDM.Interop.epdm.IEdmPos5 = Nothing
            ' Starts with one slot and is resized to i before each name is stored; e.g. three
            ' variables resize it to 1, 2, then 3. With no variables, the result is a single slot
            ' holding Nothing.
            Dim _ePDMVars(0) As String
            Dim i As Integer = 1
            ' The vault object itself implements the variable manager interface, so the same
            ' object is reused rather than a separate manager being obtained.
            objVariableMgr = _SelectedPDMVault
            objVariablePos = objVariableMgr.GetFirstVariablePosition()
            While Not objVariablePos.IsNull
                Array.Resize(_ePDMVars, i)
                objVariable = objVariableMgr.GetNextVariable(objVariablePos)
                _ePDMVars(i - 1) = objVariable.Name
                i = i + 1
            End While
            Return _ePDMVars

        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Public Function FillWorkFlows() As String()
        Try
            Dim mgr As Global.EPDM.Interop.epdm.IEdmWorkflowMgr6
            mgr = CType(_SelectedPDMVault, Global.EPDM.Interop.epdm.IEdmWorkflowMgr6)
            Dim wfpos As Global.EPDM.Interop.epdm.IEdmPos5 = Nothing
            Dim _ePDMWorkFlows() As String
            Dim i As Integer = 1

            wfpos = mgr.GetFirstWorkflowPosition()
            ' Same growth pattern as FillVarsList: with no workflows, the caller gets one Nothing
            ' entry instead of an empty array.
            ReDim _ePDMWorkFlows(i - 1)
            While Not wfpos.IsNull
                Array.Resize(_ePDMWorkFlows, i)
                _ePDMWorkFlows(i - 1) = mgr.GetNextWorkflow(wfpos).Name
                i = i + 1
            End While
            Return _ePDMWorkFlows
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Public Function FillUserList() As String()
        Try
            Dim mgr As Global.EPDM.Interop.epdm.IEdmUserMgr7
            mgr = CType(_SelectedPDMVault, Global.EPDM.Interop.epdm.IEdmUserMgr7)
            Dim lstUserPos As Global.EPDM.Interop.epdm.IEdmPos5 = Nothing
            Dim i As Integer = 1
            ' One slot up front, so an empty user list still yields a one-element array holding
            ' Nothing.
            Dim _ePDMUsers(i - 1) As String
            lstUserPos = mgr.GetFirstUserPosition()
            While Not lstUserPos.IsNull
                Array.Resize(_ePDMUsers, i)
                _ePDMUsers(i - 1) = mgr.GetNextUser(lstUserPos).Name
                i = i + 1
            End While
            Return _ePDMUsers
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Scans every workflow and collects the state names of those whose name equals sWorkFlowName
    ''' by the = comparison. Because i keeps counting across workflows, two workflows with the same
    ''' name have their states appended into one array. With no match, the result is a single
    ''' Nothing entry.
    ''' </summary>
    Public Function FillWorkFlowState(ByVal sWorkFlowName As String) As String()
        Try
            Dim mgr As Global.EPDM.Interop.epdm.IEdmWorkflowMgr6
            mgr = CType(_SelectedPDMVault, Global.EPDM.Interop.epdm.IEdmWorkflowMgr6)
            Dim stPos As Global.EPDM.Interop.epdm.IEdmPos5 = Nothing
            Dim wfpos As Global.EPDM.Interop.epdm.IEdmPos5 = Nothing
            Dim _ePDMStates() As String
            Dim i As Integer = 1
            wfpos = mgr.GetFirstWorkflowPosition()
            ReDim _ePDMStates(0)
            While Not wfpos.IsNull
                ' GetNextWorkflow advances wfpos, so it must run on every pass, even for workflows
                ' that do not match, or the outer loop would never reach the end.
                Dim wf As Global.EPDM.Interop.epdm.IEdmWorkflow6 = mgr.GetNextWorkflow(wfpos)
                If sWorkFlowName = wf.Name Then
                    stPos = wf.GetFirstStatePosition()
                    While Not stPos.IsNull
                        Array.Resize(_ePDMStates, i)
                        _ePDMStates(i - 1) = wf.GetNextState(stPos).Name
                        i = i + 1
                    End While
                End If

            End While
            Return _ePDMStates
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The loop walks the list returned by the vault's file dialog and keeps only the last path, so
    ''' with several selections only the final one is returned. Not being logged in, or an empty
    ''' list, gives an empty string.
    ''' </summary>
    Public Function GetFileFromePDM(sfilter As String) As String
        Try
            Dim sFileName As String = ""

            If (_SelectedPDMVault.IsLoggedIn = True) Then
                Dim ePdmlist As Global.EPDM.Interop.epdm.EdmStrLst5

                ePdmlist = _SelectedPDMVault.BrowseForFile(0, 8, sfilter, "", "", "", "")

                Dim pos As Global.EPDM.Interop.epdm.IEdmPos5
                pos = ePdmlist.GetHeadPosition()

                While Not pos.IsNull
                    sFileName = ePdmlist.GetNext(pos)
                End While
            End If
            Return sFileName
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Public Function GetFolderFromePDM(sMessage As String) As String
        Try
            Dim oEPDMFolder As Global.EPDM.Interop.epdm.IEdmFolder5 = Nothing

            If (_SelectedPDMVault.IsLoggedIn = True) Then
                oEPDMFolder = _SelectedPDMVault.BrowseForFolder2(0, sMessage, _SelectedPDMVault.RootFolder, 0)
            End If
            ' When not logged in, oEPDMFolder stays Nothing, so reading LocalPath throws and the
            ' Catch returns Nothing; the same happens if the browse yields no folder.
            Return oEPDMFolder.LocalPath
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Class
