Imports System.Globalization
Imports System.Text.RegularExpressions
Imports EPDM.Interop.epdm

Namespace Talsaro.EPDM.Library
    ''' <summary>
    ''' Gives the value of a field for one vault file, folder, configuration and version. Name
    ''' patterns hold fields between pipes, "BOM_|Number|-|I#Version|", and each match of
    ''' "[|]{1}([^|]*)[|]{1}" is replaced through matchEvaluatorFunction. A field is:
    ''' a vault variable of the file ("Number"), "F#Var" of the first parent file that is not a
    ''' drawing, "D#Var" of the folder card, "I#..." a system value (name, folder, version, state,
    ''' date and time...), "String#Text" or "C#Text" a constant, "Counter#" the task counter, and
    ''' any of these behind a text rule "SBR#start:count:", "SBR#start:", "SBR#-fromEnd:count:",
    ''' "SBR#-count:" or "SPLIT#char:index:". An unknown field or a missing variable gives "".
    ''' Built from a folder only, the folder's own card and names are read; built from the vault
    ''' only, the date, time, counter, user and vault values are left.
    ''' </summary>
    Public Class FieldConverter2

        Public _iedmFile As IEdmFile5
        Public _iedmParentFolder As IEdmFolder5
        Public _iedmVault As IEdmVault11

        ''' <summary>
        ''' Value of the Counter# field, the task's internal counter.
        ''' </summary>
        Public Property ValueCounterInterne As Integer
        ''' <summary>
        ''' Date and time given to the date fields. Unset (Date.MinValue), the current time is taken
        ''' at each read.
        ''' </summary>
        Public Property ForceDate As Date

        Private _ePDMGatewayStandard As Standard
        Private _SQLConnection As clRequestSQL
        Private _stConfiguration As String = ""
        Private _blConfigOrCustomProperty As Boolean
        Private _iVersion As Integer = -1
        ''' <summary>
        ''' One logged-in vault object per vault root, for converters built without the vault.
        ''' </summary>
        Private Shared _dcVaults As New Dictionary(Of String, IEdmVault11)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>
        ''' Converter of a file. Configuration "@" is the file level; with blNoConfiguration an empty
        ''' configuration is read there too. With blConfigOrCustomProperty an empty value of the
        ''' configuration is replaced by the "@" value. A version above 0 is read through the SQL
        ''' connection when one is given and can be opened, otherwise the file's values are read.
        ''' </summary>
        Public Sub New(ByVal v_iedmFile As IEdmFile5, ByVal v_iedmParentFolder As IEdmFolder5, ByVal v_stConfiguration As String, ByVal v_SQLConnection As clRequestSQL,
                       ByVal v_ePDMGatewayStandard As Standard, ByVal v_blConfigOrCustomProperty As Boolean,
                       Optional ByVal v_dtForceDate As Date = Nothing, Optional ByVal v_iVersion As Integer = -1, Optional ByVal v_blNoConfiguration As Boolean = False)
            Me.New(v_iedmParentFolder, v_ePDMGatewayStandard, v_dtForceDate)
            _iedmFile = v_iedmFile
            _SQLConnection = v_SQLConnection
            _blConfigOrCustomProperty = v_blConfigOrCustomProperty
            _iVersion = v_iVersion
            _stConfiguration = If(v_stConfiguration, "")
            If v_blNoConfiguration AndAlso _stConfiguration = "" Then _stConfiguration = "@"
        End Sub

        ''' <summary>
        ''' Converter of a folder: names, paths and card variables of the folder.
        ''' </summary>
        Public Sub New(ByVal v_iedmFolder As IEdmFolder5, ByVal v_ePDMGatewayStandard As Standard, Optional ByVal v_dtForceDate As Date = Nothing)
            _iedmParentFolder = v_iedmFolder
            _ePDMGatewayStandard = v_ePDMGatewayStandard
            Me.ForceDate = v_dtForceDate
            If v_iedmFolder IsNot Nothing Then _iedmVault = GetVault(v_iedmFolder)
        End Sub

        ''' <summary>
        ''' Converter of the vault alone, for the names of the export files.
        ''' </summary>
        Public Sub New(ByVal v_iedmVault As IEdmVault11, ByVal v_ePDMGatewayStandard As Standard, ByVal v_dtForceDate As Date)
            _iedmVault = v_iedmVault
            _ePDMGatewayStandard = v_ePDMGatewayStandard
            Me.ForceDate = v_dtForceDate
        End Sub

        ''' <summary>
        ''' For Regex.Replace: group 1 is the field between the pipes.
        ''' </summary>
        Public Function matchEvaluatorFunction(ByVal m As Match) As String
            Return Me.GetValue(m.Groups(1).Value)
        End Function

        ''' <summary>
        ''' Value of a field given bare ("Number", "I#Name") or between pipes ("|I#Name|"); a text
        ''' holding several fields is resolved field by field. varID is not needed: the variable is
        ''' found by its name.
        ''' </summary>
        Public Function getFieldValue(ByVal varName As String, Optional ByVal varID As Integer = 0) As String
            If String.IsNullOrEmpty(varName) Then Return ""
            If varName.Contains("|") Then
                Return Regex.Replace(varName, "[|]{1}([^|]*)[|]{1}", AddressOf Me.matchEvaluatorFunction)
            End If
            Return Me.GetValue(varName)
        End Function

        ''' <summary>
        ''' Resolves the PDF variables for this file. The Format of each entry holds the file types
        ''' it applies to ("*" for all); the result holds the entries that apply, with their value
        ''' and the variable's type.
        ''' </summary>
        Public Function ExtractAttributPDF(ByVal v_glPDFVariables As List(Of Attribut)) As List(Of Attribut)
            Dim glResult As New List(Of Attribut)
            If v_glPDFVariables Is Nothing Then Return glResult
            Dim stName As String = If(_iedmFile Is Nothing, "", _iedmFile.Name)
            For Each oAttribut As Attribut In v_glPDFVariables
                Dim stFileType As String = If(oAttribut.Format, "*")
                If Tools.EPDMGetExtension(stName).ToUpper.Contains(stFileType.ToUpper) OrElse Tools.IndentifyWildcard(stFileType) Then
                    Dim iVarID As Integer
                    Dim stType As String = Me.GetTypeVariable(oAttribut.EpdmProperty.Trim("|"c), iVarID)
                    glResult.Add(New Attribut(oAttribut.ErpProperty, Me.getFieldValue(oAttribut.EpdmProperty), stType))
                End If
            Next
            Return glResult
        End Function

#Region "Fields"
        Private Function GetValue(ByVal stField As String) As String
            Try
                If stField.StartsWith("SBR#") OrElse stField.StartsWith("SPLIT#") Then
                    Dim iRuleEnd As Integer = stField.LastIndexOf(":")
                    If iRuleEnd < 0 Then Return ""
                    Return ApplyTextRule(stField.Substring(0, iRuleEnd), Me.GetValue(stField.Substring(iRuleEnd + 1)))
                ElseIf stField.StartsWith("String#") Then
                    Return stField.Substring(7)
                ElseIf stField.StartsWith("C#") Then
                    Return stField.Substring(2)
                ElseIf stField = "Counter#" Then
                    Return Me.ValueCounterInterne.ToString
                ElseIf stField.StartsWith("I#") Then
                    Return Me.GetSystemValue(stField.Substring(2))
                ElseIf stField.StartsWith("D#") Then
                    Return Me.GetFolderVariable(_iedmParentFolder, stField.Substring(2))
                ElseIf stField.StartsWith("F#") Then
                    Dim oParentFolder As IEdmFolder5 = Nothing
                    Dim oParent As IEdmFile5 = Me.GetParentFile(oParentFolder)
                    If oParent Is Nothing Then Return ""
                    Return Me.GetFileVariable(oParent, oParentFolder, stField.Substring(2), "@", -1)
                ElseIf _iedmFile Is Nothing Then
                    ' A folder converter reads its folder's card.
                    Return Me.GetFolderVariable(_iedmParentFolder, stField)
                Else
                    Return Me.GetFileVariable(_iedmFile, _iedmParentFolder, stField, _stConfiguration, _iVersion)
                End If
            Catch ex As Exception
                _ePDMGatewayStandard.myCAD_WriteInLog("Error in FieldConverter2 (" & stField & ")", False)
                _ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Text rules written by the field options dialog, positions counted from 0 and clipped to
        ''' the text: "SBR#0:3" the first 3 characters, "SBR#2" all from the third, "SBR#-3" the last
        ''' 3, "SBR#-5:2" 2 characters from the fifth before the end, "SBR#1:2" 2 characters from the
        ''' second, "SPLIT#-:2" the second piece between "-" (counted from 1).
        ''' </summary>
        Private Shared Function ApplyTextRule(ByVal stRule As String, ByVal stValue As String) As String
            If stRule.StartsWith("SPLIT#") Then
                Dim astRule() As String = stRule.Substring(6).Split(":"c)
                If astRule(0) = "" Then Return stValue
                Dim astPieces() As String = stValue.Split(New String() {astRule(0)}, StringSplitOptions.None)
                Dim iIndex As Integer = CInt(astRule(1))
                If iIndex < 1 OrElse iIndex > astPieces.Length Then Return ""
                Return astPieces(iIndex - 1)
            End If

            Dim astNumbers() As String = stRule.Substring(4).Split(":"c)
            Dim iStart As Integer = CInt(astNumbers(0))
            Dim iCount As Integer = stValue.Length
            If astNumbers.Length > 1 Then iCount = CInt(astNumbers(1))
            If astNumbers(0).StartsWith("-") Then
                ' From the end: "-3" is the last 3, "-5:2" starts 5 before the end.
                iStart = stValue.Length + iStart
                If astNumbers.Length = 1 Then iCount = stValue.Length
            End If
            iStart = Math.Max(0, Math.Min(iStart, stValue.Length))
            iCount = Math.Max(0, Math.Min(iCount, stValue.Length - iStart))
            Return stValue.Substring(iStart, iCount)
        End Function

        Private Function GetSystemValue(ByVal stName As String) As String
            Dim dtDate As Date = If(Me.ForceDate = Date.MinValue, Date.Now, Me.ForceDate)
            Select Case stName.ToLower
                Case "date"
                    Return dtDate.ToString("yyyy-MM-dd")
                Case "year"
                    Return dtDate.ToString("yyyy")
                Case "monthdigits"
                    Return dtDate.ToString("MM")
                Case "monthletters"
                    Return dtDate.ToString("MMMM")
                Case "daydigits"
                    Return dtDate.ToString("dd")
                Case "dayletters"
                    Return dtDate.ToString("dddd")
                Case "hours"
                    Return dtDate.ToString("HH")
                Case "minutes"
                    Return dtDate.ToString("mm")
                Case "secondes"
                    Return dtDate.ToString("ss")
                Case "timestamp"
                    Return dtDate.ToString("yyyyMMddHHmmss")
                Case "vaultrootpath"
                    Return If(_iedmVault Is Nothing, "", _iedmVault.RootFolderPath)
                Case "connecteduser"
                    If _iedmVault Is Nothing Then Return ""
                    Return CType(_iedmVault, IEdmUserMgr5).GetLoggedInUser().Name
                Case "absolutedirectory"
                    Return If(_iedmParentFolder Is Nothing, "", _iedmParentFolder.LocalPath)
                Case "relativedirectory"
                    ' "C:\Vault\Parts" under the root "C:\Vault" gives "\Parts".
                    If _iedmParentFolder Is Nothing OrElse _iedmVault Is Nothing Then Return ""
                    Return _iedmParentFolder.LocalPath.Substring(Math.Min(_iedmVault.RootFolderPath.TrimEnd("\"c).Length, _iedmParentFolder.LocalPath.Length))
                Case "iddirectory"
                    Return If(_iedmParentFolder Is Nothing, "", _iedmParentFolder.ID.ToString)
            End Select

            If _iedmFile Is Nothing Then
                ' Folder converter: the name is the folder's.
                If stName.ToLower = "name" AndAlso _iedmParentFolder IsNot Nothing Then Return _iedmParentFolder.Name
                Return ""
            End If
            Select Case stName.ToLower
                Case "name", "filename"
                    Return IO.Path.GetFileNameWithoutExtension(_iedmFile.Name)
                Case "namewithextension"
                    Return _iedmFile.Name
                Case "fileextension"
                    Return IO.Path.GetExtension(_iedmFile.Name)
                Case "pdmweid"
                    Return _iedmFile.ID.ToString
                Case "configuration"
                    Return _stConfiguration
                Case "version"
                    Return If(_iVersion > 0, _iVersion, _iedmFile.CurrentVersion).ToString
                Case "state"
                    Return _iedmFile.CurrentState.Name
                Case "workflowname"
                    Return Me.GetWorkflowName(_iedmFile.CurrentState)
                Case "revisionstate"
                    If Not Me.IsSQLOpen() Then Return ""
                    Return _SQLConnection.GetInfoRevisionbyVersion(_iedmFile.ID.ToString, CInt(Me.GetSystemValue("Version")))
                Case "countdrawings"
                    Return Me.CountDrawings().ToString
                Case Else
                    Return ""
            End Select
        End Function
#End Region

#Region "Vault"
        ''' <summary>
        ''' Value of a file variable in the configuration, typed by the vault variable: dates as
        ''' yyyy-MM-dd, numbers with a point. Without a value and with blConfigOrCustomProperty, the
        ''' "@" value is taken. A missing variable gives "".
        ''' </summary>
        Private Function GetFileVariable(ByVal oFile As IEdmFile5, ByVal oFolder As IEdmFolder5, ByVal stVariable As String, ByVal stConfiguration As String, ByVal iVersion As Integer) As String
            Dim iVarID As Integer
            Dim stType As String = Me.GetTypeVariable(stVariable, iVarID)
            Dim oValue As Object = Nothing

            If iVersion > 0 AndAlso iVarID <> 0 AndAlso Me.IsSQLOpen() Then
                ' Value in force at that version.
                Dim stValue As String = _SQLConnection.GetVariableValue(oFile.ID.ToString, iVarID, _SQLConnection.GetConfigID(stConfiguration), iVersion.ToString)
                If stValue <> "|Error SQL|" Then oValue = stValue
            End If
            If oValue Is Nothing Then
                Dim oEnumVar As IEdmEnumeratorVariable5 = oFile.GetEnumeratorVariable("")
                oEnumVar.GetVar(stVariable, stConfiguration, oValue)
                If _blConfigOrCustomProperty AndAlso stConfiguration <> "@" AndAlso (oValue Is Nothing OrElse CStr(oValue) = "") Then
                    oEnumVar.GetVar(stVariable, "@", oValue)
                End If
            End If
            Return FormatValue(oValue, stType)
        End Function

        Private Function GetFolderVariable(ByVal oFolder As IEdmFolder5, ByVal stVariable As String) As String
            Dim oEnumVar As IEdmEnumeratorVariable5 = TryCast(oFolder, IEdmEnumeratorVariable5)
            If oEnumVar Is Nothing Then Return ""
            Dim iVarID As Integer
            Dim oValue As Object = Nothing
            oEnumVar.GetVar(stVariable, "", oValue)
            Return FormatValue(oValue, Me.GetTypeVariable(stVariable, iVarID))
        End Function

        Private Shared Function FormatValue(ByVal oValue As Object, ByVal stType As String) As String
            If oValue Is Nothing OrElse IsDBNull(oValue) Then Return ""
            Select Case stType
                Case "date"
                    If TypeOf oValue Is Date Then Return CDate(oValue).ToString("yyyy-MM-dd")
                    Dim dtValue As Date
                    If Date.TryParse(CStr(oValue), dtValue) Then Return dtValue.ToString("yyyy-MM-dd")
                Case "number", "double"
                    If TypeOf oValue IsNot String Then Return Convert.ToString(oValue, CultureInfo.InvariantCulture)
            End Select
            Return CStr(oValue)
        End Function

        Private Function GetTypeVariable(ByVal stVariable As String, ByRef iVarID As Integer) As String
            If _iedmVault Is Nothing Then Return "char"
            Return _ePDMGatewayStandard.mcPdm.GetTypeVariable(_iedmVault, stVariable, iVarID)
        End Function

        Private Function IsSQLOpen() As Boolean
            Return _SQLConnection IsNot Nothing AndAlso (_SQLConnection.p_SQLConnection IsNot Nothing OrElse _SQLConnection.CreateConnection())
        End Function

        ''' <summary>
        ''' First file referencing this one that is not a drawing.
        ''' </summary>
        Private Function GetParentFile(ByRef oParentFolder As IEdmFolder5) As IEdmFile5
            If _iedmFile Is Nothing Then Return Nothing
            Dim oReference As IEdmReference5 = _iedmFile.GetReferenceTree(_iedmParentFolder.ID, 0)
            Dim oPos As IEdmPos5 = oReference.GetFirstParentPosition(0, False)
            While Not oPos.IsNull
                Dim oParent As IEdmReference5 = oReference.GetNextParent(oPos)
                If Not oParent.File.Name.ToUpper.EndsWith("SLDDRW") Then
                    oParentFolder = oParent.Folder
                    Return oParent.File
                End If
            End While
            Return Nothing
        End Function

        Private Function CountDrawings() As Integer
            Dim iCount As Integer = 0
            Dim oReference As IEdmReference5 = _iedmFile.GetReferenceTree(_iedmParentFolder.ID, 0)
            Dim oPos As IEdmPos5 = oReference.GetFirstParentPosition(0, False)
            While Not oPos.IsNull
                If oReference.GetNextParent(oPos).File.Name.ToUpper.EndsWith("SLDDRW") Then iCount += 1
            End While
            Return iCount
        End Function

        Private Function GetWorkflowName(ByVal oState As IEdmState5) As String
            If oState Is Nothing OrElse _iedmVault Is Nothing Then Return ""
            Dim oWorkflowMgr As IEdmWorkflowMgr6 = CType(_iedmVault, IEdmWorkflowMgr6)
            Dim oPos As IEdmPos5 = oWorkflowMgr.GetFirstWorkflowPosition()
            While Not oPos.IsNull
                Dim oWorkflow As IEdmWorkflow6 = oWorkflowMgr.GetNextWorkflow(oPos)
                Dim oStatePos As IEdmPos5 = oWorkflow.GetFirstStatePosition()
                While Not oStatePos.IsNull
                    If oWorkflow.GetNextState(oStatePos).ID = oState.ID Then Return oWorkflow.Name
                End While
            End While
            Return ""
        End Function

        ''' <summary>
        ''' The vault of a folder, found from its root folder: the root's local path is the vault's
        ''' root and its last part the vault's name.
        ''' </summary>
        Private Shared Function GetVault(ByVal oFolder As IEdmFolder5) As IEdmVault11
            Dim oRoot As IEdmFolder5 = oFolder
            While oRoot.ParentFolder IsNot Nothing
                oRoot = oRoot.ParentFolder
            End While
            Dim stRootPath As String = oRoot.LocalPath.TrimEnd("\"c, "/"c)
            SyncLock _dcVaults
                Dim oVault As IEdmVault11 = Nothing
                If Not _dcVaults.TryGetValue(stRootPath, oVault) Then
                    oVault = New EdmVault5()
                    oVault.LoginAuto(IO.Path.GetFileName(stRootPath), 0)
                    _dcVaults.Add(stRootPath, oVault)
                End If
                Return oVault
            End SyncLock
        End Function
#End Region

    End Class
End Namespace
