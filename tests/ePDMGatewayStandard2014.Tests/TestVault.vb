Imports System.IO
Imports EPDM.Interop.epdm
Imports ePDMGatewayStandard2014

''' <summary>
''' A fresh stand-in vault for one test, with the library's Standard. All vaults of the run sit
''' under one PDM_VAULT_ROOT, so tests running side by side see the same setting.
''' </summary>
Friend Class TestVault
    Private Shared ReadOnly VaultsRoot As String = MakeRoot()

    Public ReadOnly Vault As EdmVault5
    Public ReadOnly Std As New Standard("FARO2013")
    Public ReadOnly Parts As IEdmFolder5

    Private Shared Function MakeRoot() As String
        Dim root = Path.Combine(Path.GetTempPath(), "gtw-library-tests-" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("PDM_VAULT_ROOT", root)
        Return root
    End Function

    Public Sub New()
        Environment.SetEnvironmentVariable("PDM_VAULT_ROOT", VaultsRoot)
        Vault = New EdmVault5()
        Vault.LoginAuto("V" & Guid.NewGuid().ToString("N").Substring(0, 8), 0)
        Parts = Vault.RootFolder.AddFolder(0, "Parts")
    End Sub

    ''' <summary>
    ''' Adds a stand-in CAD file (its XML) to the folder, sets the variables given as
    ''' (name, configuration, value) and checks it in as version 1.
    ''' </summary>
    Public Function AddFile(folder As IEdmFolder5, name As String, cadXml As String, ParamArray values As Tuple(Of String, String, Object)()) As IEdmFile5
        Dim source = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & "-" & name)
        File.WriteAllText(source, cadXml)
        folder.AddFile(0, source, name)
        File.Delete(source)
        Dim oFile = folder.GetFile(name)
        Dim oVars = oFile.GetEnumeratorVariable("")
        For Each v In values
            Dim value As Object = v.Item3
            oVars.SetVar(v.Item1, v.Item2, value)
        Next
        oVars.Flush()
        oFile.UnlockFile(0, "first check-in")
        Return oFile
    End Function

    Public Shared Function Var(name As String, configuration As String, value As Object) As Tuple(Of String, String, Object)
        Return Tuple.Create(name, configuration, value)
    End Function
End Class
