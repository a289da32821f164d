Imports System.IO
Imports System.Xml.Serialization
Imports EPDM.Interop.epdm
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library

''' <summary>
''' GTWMigration.exe, started by the migration task (TaskProcessor.ExportAllArticleMigration) with
''' the folder of its settings (DataSettings.xml, section Options: LstFile, Vault, Config and
''' AnalyseRefrence). It logs into the vault with the task's migration user, exports the listed
''' files and folders through clProcessArticle.GetAllArticlesMigration while frmStatusMigration
''' shows the progress, hands its log back as LogFile and ends with the code the task reads:
''' 10 done, 4 nothing to export, 3 cancelled, 8 failed.
''' </summary>
Module GTWMigration

    Function Main(args As String()) As Integer
        ' The task passes the folder unquoted, so a path with spaces arrives in several parts.
        Dim stPathXML As String = String.Join(" ", args)
        Dim ePDMGatewayStandard As New ePDMGatewayStandard2014.Standard("FARO2013", 0, "")
        ePDMGatewayStandard.mcmyCAD.LoadXml("NLSePDMGateway.xml")
        Try
            Dim rtcmTaskConfigMng As New TaskConfigurationManagement(Of TaskConfigData)
            If Not rtcmTaskConfigMng.LoadConfigurationFromConfigString(ePDMGatewayStandard.mcmyCAD.GetXMLSetting("Options", "Config", "", "", "", stPathXML)) Then
                Return 8
            End If
            Dim stLogFolder As String = Path.Combine(rtcmTaskConfigMng.Configuration.ExportDirectory, "Logs")
            ePDMGatewayStandard.CreateLogFile("GTWMigration", stLogFolder)
            ePDMGatewayStandard.mcmyCAD.SaveXMLSetting("Options", "LogFile", ePDMGatewayStandard.stLogGatewayCreated, "", "", stPathXML)

            ' Written by the task only when the selection holds most of the vault's CAD files.
            If ePDMGatewayStandard.mcmyCAD.GetXMLSetting("Options", "AnalyseRefrence", True.ToString, "", "", stPathXML) = False.ToString Then
                rtcmTaskConfigMng.Configuration.ExportRefBOMArticle = False
            End If

            Dim lFileID As List(Of clRequestSQL.FileFolderID)
            Using fs As New FileStream(ePDMGatewayStandard.mcmyCAD.GetXMLSetting("Options", "LstFile", "", "", "", stPathXML), FileMode.Open, FileAccess.Read)
                lFileID = DirectCast(New XmlSerializer(GetType(List(Of clRequestSQL.FileFolderID))).Deserialize(fs), List(Of clRequestSQL.FileFolderID))
            End Using
            If lFileID.Count = 0 Then
                ePDMGatewayStandard.myCAD_WriteInLog("No document to export")
                Return 4
            End If

            ' Without a stored user the setup page offers "admin" with an empty password.
            Dim riedmVault As IEdmVault12 = New EdmVault5()
            riedmVault.Login(If(rtcmTaskConfigMng.Configuration.MigrationePDMUser, "admin"), If(rtcmTaskConfigMng.Configuration.MigrationePDMPassword, ""), ePDMGatewayStandard.mcmyCAD.GetXMLSetting("Options", "Vault", "", "", "", stPathXML))

            ' The task exports into the EPDM folder of its export directory (TaskProcessor.CreateExportPath).
            Dim stExportDirectory As String = ""
            If rtcmTaskConfigMng.Configuration.ExportDirectory <> "" Then
                stExportDirectory = Path.Combine(rtcmTaskConfigMng.Configuration.ExportDirectory, "EPDM")
            End If
            Dim oProcessArticle As New clProcessArticle(ePDMGatewayStandard, riedmVault, rtcmTaskConfigMng, stExportDirectory, Nothing, "GTWMigration")
            oProcessArticle.oLogMigration = ePDMGatewayStandard.CreateLogFile("GTWMigration-Migration", stLogFolder, 5, True)

            ' The export runs beside the status form, which clProcessArticle updates through Invoke.
            Dim frmStatus As New frmStatusMigration()
            Dim blResult As Boolean
            oProcessArticle.oUserControl = frmStatus
            AddHandler frmStatus.Shown, Sub() Task.Run(Sub() blResult = oProcessArticle.GetAllArticlesMigration(lFileID)).ContinueWith(Sub(t) frmStatus.BeginInvoke(New MethodInvoker(AddressOf frmStatus.Close)))
            Application.Run(frmStatus)
            oProcessArticle.oLogMigration?.Close()
            oProcessArticle.Dispose()

            If frmStatus.blCancel Then
                Return 3
            End If
            Return If(blResult, 10, 8)
        Catch ex As Exception
            ePDMGatewayStandard.myCAD_WriteInLog("error in GTWMigration: " & ex.Message)
            Return 8
        Finally
            ePDMGatewayStandard.Close()
        End Try
    End Function

End Module
