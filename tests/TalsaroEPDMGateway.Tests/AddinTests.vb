Imports System.IO
Imports EPDM.Interop.epdm
Imports Talsaro.EPDM.Gateway
Imports Xunit

Public Class AddinTests

    ''' <summary>
    ''' The vault client's command manager, as far as the add-in uses it: it records the hooks
    ''' and the menu commands the add-in registers.
    ''' </summary>
    Private Class RecordingCmdMgr
        Implements IEdmCmdMgr5

        Public ReadOnly Hooks As New List(Of EdmCmdType)
        Public ReadOnly Commands As New List(Of Tuple(Of Integer, String, Integer))

        Public Sub AddCmd(lCmdID As Integer, bsMenuString As String, lEdmMenuFlags As Integer, Optional bsStatusBarHelp As String = "", Optional bsToolTip As String = "") Implements IEdmCmdMgr5.AddCmd
            Commands.Add(Tuple.Create(lCmdID, bsMenuString, lEdmMenuFlags))
        End Sub

        Public Sub AddHook(eCmdType As EdmCmdType) Implements IEdmCmdMgr5.AddHook
            Hooks.Add(eCmdType)
        End Sub
    End Class

    ''' <summary>
    ''' Logs in to a fresh stand-in vault under a temporary root.
    ''' </summary>
    Private Shared Function NewVault() As IEdmVault5
        Dim root = Path.Combine(Path.GetTempPath(), "gtw-tests-" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("PDM_VAULT_ROOT", root)
        Dim vault As New EdmVault5()
        vault.LoginAuto("TestVault", 0)
        Return vault
    End Function

    ' Loading: the add-in hooks the five task events and adds the Registration command; the
    ' list viewer command (7700) stays out while the general options do not ask for it.
    <Fact>
    Public Sub GetAddInInfo_RegistersTheTaskHooksAndTheRegistrationCommand()
        Dim cmdMgr As New RecordingCmdMgr()
        Dim info As New EdmAddInInfo()

        Call New Addins_ePDMGateway().GetAddInInfo(info, NewVault(), cmdMgr)

        Assert.Equal(New EdmCmdType() {EdmCmdType.EdmCmd_TaskRun, EdmCmdType.EdmCmd_TaskSetup, EdmCmdType.EdmCmd_TaskLaunch,
                      EdmCmdType.EdmCmd_TaskDetails, EdmCmdType.EdmCmd_TaskSetupButton}, cmdMgr.Hooks.ToArray())
        Assert.Equal({Tuple.Create(10, "Registration", 512)}, cmdMgr.Commands)
        Assert.Equal(20260919, info.mlAddInVersion)
        Assert.Equal(10, info.mlRequiredVersionMajor)
    End Sub
End Class
