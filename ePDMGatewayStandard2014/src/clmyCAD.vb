''' <summary>
''' Supplies the support layer of a PDM vault add-in: licence checks kept in a vault dictionary,
''' background usage statistics, web links read from a day-cached XML list, DataSettings.xml
''' settings files, command-line parsing, form translation, and copying exported files into or
''' beside the vault. The constructor takes the helper objects that nearly every method relies on
''' and fixes the language. Traduction, Traduction2 and TraductionsForm return text only after
''' LoadXml or LoadXmlFromPath has filled the shared xmlNLSDoc. RegistrationsPDM drives
''' CheckValidity, which sets enTypeLicence for the TypeLicence property, while SendStat and
''' SendToolStat hand their data to one BackgroundWorker whose DoWork runs ToolStat off the calling
''' thread. The CreateXml* methods build a translation file in the shared xmlDoc field, so only one
''' such build may run at a time.
''' </summary>
Public Class clmyCAD

    ''' <summary>
    ''' Language choice stored in olanguageOptions. GetLangageWindows maps Fr, en and de straight to
    ''' their codes and maps none to the current culture, so -1 means follow Windows rather than no
    ''' language.
    ''' </summary>
    Public Enum e_Languages
        none = -1
        Fr = 0
        en = 1
        de = 2
    End Enum
    ''' <summary>
    ''' RegistrationsPDM compares eShow only with AlwaysShow and ShowIfNoLicence, so no, and any
    ''' alias equal to it, checks the licence without ever opening the registration form.
    ''' </summary>
    Public Enum enmShowRegistration
        no = 0
        ShowIfNoLicence = 1
        AlwaysShow = 2
        ' The add-in's names: the Registration command and the licence button always show the form,
        ' task setup shows it when no licence is valid, a task run only checks (and logs).
        ShowRegistration = AlwaysShow
        ShowEditorLicence = AlwaysShow
        ShowInTask = ShowIfNoLicence
        ShowInLog = no
    End Enum

    ''' <summary>
    ''' Registry hive choices. The registry reads in this class go either through clRegister with
    ''' its own e_RootRegistry or through Microsoft.Win32.Registry directly.
    ''' </summary>
    Public Enum e_RootRegistry
        CurrentUser = 0
        LocalMachine = 1
        ClassesRoot = 2
        Users = 3
        PerformanceData = 4
        CurrentConfig = 5
        DynData = 6
    End Enum

    ''' <summary>
    ''' Picks the child of the WebSiteLink element that GetWebSiteLink reads. The four WebHelp_*
    ''' values give three strings per element (URL pattern, default page, name); the others give one
    ''' URL or mail address per element.
    ''' </summary>
    Public Enum e_SiteWebLink
        myCADServices = 0
        SolidWatch = 1
        Raldelix = 2
        Sysaza = 3
        RssList = 4
        Forum = 5
        MailSupport = 6
        GotoAssist = 7
        Statistic = 8
        News = 9
        DataBaseActivation = 10
        MailActivation = 11
        WebHelp_myCADtools = 12
        WebHelp_myPDMtools = 13
        WebHelp_SolidWatch = 14
        WebHelp_PDMGateway = 15
        WebHelp_PDMGateway2 = 16
    End Enum

    ''' <summary>
    ''' Result of GetTypeProduct, decided from the name of the parent of the application folder.
    ''' </summary>
    Public Enum e_TypeProduct
        myCADTools = 0
        SolidWatch = 1
    End Enum

    ''' <summary>
    ''' CheckValidity assigns ePDMGatewayExpress, ePDMGatewayAllExport (for a Migration licence),
    ''' ePDMGatewayDoc, or ePDMGatewayFull (for a Standard or suite-wide licence). RegistrationsPDM
    ''' resets the value to None before each check, and ePDMGatewayList is assigned nowhere in this
    ''' class.
    ''' </summary>
    Public Enum e_TypeLicence
        None = 0
        ePDMGatewayExpress = 1
        ePDMGatewayFull = 2
        ePDMGatewayAllExport = 3
        ePDMGatewayDoc = 4
        ePDMGatewayList = 5
        ' Names the add-in's pages test. CheckValidity sets none of them.
        Advanced = 6
        CadReview = 7
        Created = 8
        Demo = 9
        e_complete = 10
        e_migration = 11
        e_migration_Solidworks = 12
        eExport3DOnly = 13
        eMigrationOnly = 14
        Enterprise = 15
        EnterpriseCP = 16
        EnterpriseEdrawing = 17
        ePDMGate = 18
        ePDMGateway_CONF = 19
        ePDMGateway_Isoflex = 20
        ePDMGateway_Isoflex_Doc = 21
        ePDMGateway_SWRETAIL = 22
        ePDMGatewayEG = 23
        ePDMGatewayIlligalServer = 24
        ePDMGatewayOF = 25
        ePDMGatewayParapheur = 26
        ePDMGatewayPDM = 27
        ePDMGatewayPDMandParapheur = 28
        ePDMLibrary = 29
        ePDMPack = 30
        ePDMPowerPack = 31
        eUnKnow = 32
        Free = 33
        Full = 34
        LicenceNone = 35
        LicenceReadOnly = 36
        Max = 37
        NO_LICENCE = 38
        NoSelection = 39
        Pro = 40
        Standard = 41
        TEST = 42
        TL_Dealer = 43
        TL_Licence = 44
        TL_Licence_NFR = 45
        TOPSOLID_Design = 46
        TOPSOLID_Settings = 47
        TOPSOLID_Standard = 48
        Trial = 49
        View = 50
        Viewer = 51
    End Enum

    ''' <summary>
    ''' Filled by GetArguments from command-line tokens of the form name:=value. Every value arrives
    ''' lowercased, and the two Booleans are converted from the text true or false.
    ''' </summary>
    Public Structure s_Arguments
        Dim PathLoadFile As String

        Dim Visible As Boolean
        Dim SettingMode As Boolean
        Dim PathLoadSelectFileAndFolder As String
        Dim PathXMLReport As String
        Dim PathToolFile As String
    End Structure
    ''' <summary>
    ''' Backing field read by GetLangageWindows. The constructor sets it directly from an Integer,
    ''' so it can hold a value outside the enum.
    ''' </summary>
    Private olanguageOptions As e_Languages
    ''' <summary>
    ''' Setting the property recomputes Language at once, so the next Traduction or ShowHelp call
    ''' already uses the new choice; reading it has no side effect.
    ''' </summary>
    Public Property languageOptions As e_Languages
        Get
            languageOptions = olanguageOptions
        End Get

        Set(ByVal value As e_Languages)
            olanguageOptions = value
            Language = GetLangageWindows()
        End Set
    End Property

    Private mcRegister As clRegister
    Private mcStrings As clStrings
    Public mcStandard As clStandard
    Private mcIO As clIO
    ''' <summary>
    ''' Version text given to the constructor. It serves as the default settings version in
    ''' CheckPassword and BlockStatChecked, as the prefix in GetProductVersion, and as part of the
    ''' folder name GetTypeProduct compares.
    ''' </summary>
    Private stLibraryVersion As String
    ''' <summary>
    ''' Licence kind found by the last CheckValidity run. It keeps its default None until
    ''' RegistrationsPDM has run.
    ''' </summary>
    Private enTypeLicence As e_TypeLicence
    ''' <summary>
    ''' Two-letter code from GetLangageWindows, used as the element name in NLS lookups. It can also
    ''' be es from the culture: ShowHelp treats es as English, and Traduction resolves it only when
    ''' the NLS file has es elements, otherwise falling back to en.
    ''' </summary>
    Public Language As String
    Private my_Standard As Standard
    Private mcPDM As clPDM

    ''' <summary>
    ''' Returns True only when a GET to a fixed public web site answers with status 200 within the
    ''' 3-second timeout. GetResponse itself throws for error statuses, DNS failures and timeouts,
    ''' and the Catch turns each of these into False, so the Else branch only sees other non-error
    ''' codes.
    ''' </summary>
    Public Function IsInternet() As Boolean
        'For internet connexion
        Dim MyRequest As Net.HttpWebRequest
        Dim LClient As Net.WebClient = New Net.WebClient()
        Dim Datas As New List(Of String)
        Try
            MyRequest = Net.HttpWebRequest.Create("http://www.google.com")
            MyRequest.UserAgent = "PDM Gateway"
            LClient.UseDefaultCredentials = True

            ' Pumps pending UI messages before the blocking request, so a calling form keeps
            ' repainting up to that point.
            System.Windows.Forms.Application.DoEvents()
            MyRequest.Timeout = 3000

            Dim MyResponse As Net.HttpWebResponse = MyRequest.GetResponse

            If MyResponse.StatusCode = Net.HttpStatusCode.OK Then
                MyResponse.Close()
                Return True
            Else
                MyRequest.Abort()
                Return False
            End If
        Catch ex As Exception

            Return False
        Finally
            MyRequest = Nothing
            LClient = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Keeps the helper objects the other methods rely on; LibraryVersion is passed ByRef but only
    ''' read. The language code is computed from the Integer option immediately, so translations
    ''' work as soon as a translation document is loaded.
    ''' </summary>
    Public Sub New(mystandard As Standard, oRegister As clRegister, oStrings As clStrings, oStandard As clStandard, oIO As clIO, oPDM As clPDM, ByRef LibraryVersion As String, olanguage As Integer)
        MyBase.New
        my_Standard = mystandard
        mcRegister = oRegister
        mcStrings = oStrings
        mcStandard = oStandard
        mcIO = oIO
        mcPDM = oPDM
        stLibraryVersion = LibraryVersion
        olanguageOptions = CType(olanguage, e_Languages)
        Language = GetLangageWindows()
        ' Sets the process-wide protocol list to TLS 1.2 alone. Every later HttpWebRequest and
        ' WebClient in the process uses that setting, including the link-list download and the
        ' statistics call.
        Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
    End Sub

    ''' <summary>
    ''' Returns the link-list XML, preferring a copy cached as XMLVersion.xml in the user data
    ''' folder. A copy whose creation time is less than one day old is loaded as is; an older one is
    ''' deleted and fetched again, first by a direct DownloadFile into the cache path and, if that
    ''' fails, by an asynchronous read saved to the same path. Any failure returns Nothing, which
    ''' GetWebSiteLink turns into its built-in defaults.
    ''' </summary>
    Private Function FromUri(ByVal _Uri As String, _wClient As Net.WebClient) As System.Xml.XmlDocument
        Try
            Dim XML As New System.Xml.XmlDocument
            Dim docPath As String = mcIO.GetUserDataFolderPath2("", "myCADpassport", Nothing)
            Dim xmlFile = IO.Path.Combine(docPath, "XMLVersion.xml")

            ' TimeSpan(1, 0, 0, 0) is one day with zero hours, minutes and seconds.
            Dim timespanXML As TimeSpan = New TimeSpan(1, 0, 0, 0)
            If IO.File.Exists(xmlFile) Then
                Dim fileInfoXML As New IO.FileInfo(xmlFile)
                ' Example: a cache created 10 hours ago gives a difference of 10 h, which is under
                ' 24 h, so the file is reused without any network call.
                If Now - fileInfoXML.CreationTime < timespanXML Then
                    XML.Load(xmlFile)
                    Return XML
                Else
                    fileInfoXML.Delete()
                End If
            Else
                Dim dirpath = IO.Path.GetDirectoryName(xmlFile)
                ' The folder must exist before DownloadFile or XML.Save can write the cache file.
                If IO.Directory.Exists(dirpath) = False Then My.Computer.FileSystem.CreateDirectory(dirpath)
            End If

            ' The first attempt writes straight to the cache path. A failed download, or a file
            ' that does not parse as XML, drops to the fallback below.
            Try
                _wClient.DownloadFile(_Uri, xmlFile)
                XML.Load(xmlFile)
            Catch ex As Exception

                Dim RssStream As System.Threading.Tasks.Task(Of IO.Stream) = Nothing

                RssStream = _wClient.OpenReadTaskAsync(New Uri(_Uri))
                'Wait x Seconds for Web Request
                Dim stopWatch As New Stopwatch()
                stopWatch.Start()
                ' Elapsed.Seconds is the seconds component, so the loop stops at the first reading
                ' of 5 seconds or when the read completes. DoEvents keeps the UI responsive while
                ' the loop spins.
                Do
                    System.Windows.Forms.Application.DoEvents()
                Loop Until stopWatch.Elapsed.Seconds > 4 Or RssStream.IsCompleted
                ' This exception reaches the outer Catch, so a read still running after about five
                ' seconds ends the method with Nothing.
                If RssStream.IsCompleted = False Then Throw New Net.WebException("002 : Lecture du xml impossible: " & _Uri)

                Using RssStream
                    Using local_Reader As New IO.StreamReader(RssStream.Result)
                        Dim local_xml As New System.Xml.XmlTextReader(local_Reader)
                        ' With no resolver, the reader fetches no external DTD or entity that the
                        ' downloaded document might reference.
                        local_xml.XmlResolver = Nothing
                        XML.Load(local_xml)
                        ' Saving here refreshes the cache, so calls within the next day skip the
                        ' network.
                        XML.Save(xmlFile)
                    End Using
                End Using
            End Try
            Return XML
        Catch ex As Exception
            'XML == Nothing => Erreur
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Fixed address of the link-list XML that GetWebSiteLink passes to FromUri.
    ''' </summary>
    Private Function GetXmlFromFTP() As String
        Return "https://ftp.community.example/mycadtools/myCADpassport/XMLVersion.xml"
    End Function
    ''' <summary>
    ''' Opens online help in the browser. GetWebSiteLink(WebHelp_PDMGateway2) supplies a format
    ''' pattern with {0} for the language and {1} for the page, followed by the default page and a
    ''' name; the language code fills {0} and the default page fills {1}. A topic or tool name then
    ''' replaces the default page in the built URL. Any exception returns False, including the one
    ''' First raises on an empty list, which is what a failed download yields because this link type
    ''' has no built-in default.
    ''' </summary>
    Public Function ShowHelp(ByVal _NameTool As String, Optional ByVal _Topic As String = "", Optional ByVal _Form As Form = Nothing) As Boolean
        'Show help
        Try
            Dim sHelpLink As String() = Nothing
            sHelpLink = GetWebSiteLink(e_SiteWebLink.WebHelp_PDMGateway2).ToArray

            If sHelpLink Is Nothing Then Return False
            Dim sHelpLinkbis As String = sHelpLink.First
            Dim sHelpHTML As String = sHelpLink(1)
            Dim sHelpName As String = sHelpLink(2)

            'Version
            Select Case Language.ToUpper
                Case "FR"
                    ' Example: the pattern .../{0}/{1} with page PDMGateway.html and Language fr
                    ' gives .../fr/PDMGateway.html.
                    sHelpLinkbis = String.Format(sHelpLinkbis, "fr", sHelpHTML)
                Case "DE"
                    sHelpLinkbis = String.Format(sHelpLinkbis, "de", sHelpHTML)
                ' Any code other than FR or DE, es included, opens the English help.
                Case Else '"EN"
                    sHelpLinkbis = String.Format(sHelpLinkbis, "en", sHelpHTML)
            End Select

            'Show
            If _Topic <> "" Then
                'Topic
                If _Topic.ToLower.EndsWith(".htm") Then _Topic = _Topic.Replace(".htm", ".html")
                ' Example: topic Export.htm becomes Export.html, and topic Export also becomes
                ' Export.html. The result replaces the default page text inside the built URL.
                If Not _Topic.ToLower.EndsWith(".html") Then _Topic &= ".html"
                mcStandard.LinkWebSite(sHelpLinkbis.Replace(sHelpHTML, _Topic))
            Else
                If _NameTool <> "" Then
                    ' A tool name takes the extension of the default page: Import with default
                    ' page PDMGateway.html becomes Import.html.
                    mcStandard.LinkWebSite(sHelpLinkbis.Replace(sHelpHTML, _NameTool & IO.Path.GetExtension(sHelpHTML)))
                Else
                    mcStandard.LinkWebSite(sHelpLinkbis)
                End If
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' One worker serves every statistics request. SendToolStat returns at once while the worker is
    ''' busy, so overlapping calls are dropped rather than queued.
    ''' </summary>
    Private WithEvents BackgroundToolStat As New System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Collects vault details and passes them to SendToolStat with a fixed tool version. Without a
    ''' vault, or when any vault call fails, the version, ID and serial stay empty and the statistic
    ''' is still queued; no error reaches the caller.
    ''' </summary>
    Public Sub SendStat(ByVal ovault As EPDM.Interop.epdm.IEdmVault5, ByVal stToolName As String,
                            Optional PRODUCT_NAME As String = "ePDMGateway")
        Try
            Dim PDMVersion As Integer
            Dim PDMUpdate As Integer
            Dim PDMVERSION_TODISPLAY As String = ""
            Dim PDM_ID_TODISPLAY As String = ""
            Dim PDM_SERIAL As String = ""

            If ovault IsNot Nothing Then
                Try
                    ' GetVersion fills both numbers by reference. For example, 30 and 2 give the
                    ' text 30.2, whose major part ToolStat later turns into a SolidWorks year.
                    ovault.GetVersion(PDMVersion, PDMUpdate)
                    PDMVERSION_TODISPLAY = CStr(PDMVersion) & "." & PDMUpdate
                    'Serial PDM
                    PDM_ID_TODISPLAY = GetIDPDM(ovault, False)

                    'Get PDM key
                    Dim AxDictionnaryLicence As New Talsaro.EPDMCore.Library.DictionaryManagement(ovault, "myPDMtools-Registrations", True)
                    ' The serial is kept encoded in the vault dictionary and is decoded here with
                    ' the same GetEncryptionKey result that GetIDPDM and RegistrationsPDM use.
                    PDM_SERIAL = mcStandard.DecodingText(AxDictionnaryLicence.GetValue("SerialPDM"), GetEncryptionKey)
                    ' The all-zero serial is sent as empty, which makes ToolStat fall back to the
                    ' SolidWorks serial from the registry.
                    If PDM_SERIAL = "000000000000000000000000" Then PDM_SERIAL = ""
                Catch ex As Exception

                End Try
            End If

            SendToolStat(stToolName, "2026 SP0", PRODUCT_NAME, PDMVERSION_TODISPLAY, PDM_ID_TODISPLAY, "2026 SP0", PDM_SERIAL)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Queues one statistics request. It returns without sending when the worker is still busy or
    ''' when BlockStatChecked reports that statistics are blocked, and it swallows every error, so
    ''' callers never learn whether anything was sent.
    ''' </summary>
    Public Sub SendToolStat(_ToolName As String, ByVal _ToolVersion As String,
                            Optional _Product_name As String = "ePDMGateway",
                            Optional _PDM_version As String = "",
                            Optional _PDM_ID As String = "",
                            Optional _AllVersion As String = "",
                            Optional SerialPDM As String = "")
        Try
            If BackgroundToolStat.IsBusy Then Exit Sub
            If BlockStatChecked() Then Exit Sub
            ' Seven slots, indexes 0 to 6, so DoWork always sees Length 7 and takes its last Case.
            Dim args(6) As String
            args(0) = _ToolName
            args(1) = _ToolVersion
            args(2) = _Product_name
            args(3) = _PDM_version
            args(4) = _PDM_ID
            args(5) = _AllVersion
            args(6) = SerialPDM
            BackgroundToolStat.RunWorkerAsync(CType(args, Object))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the 12-character identifier of the vault's database. If the stored value is shorter
    ''' than 12 characters once dashes are removed, or if blForce is set, the ID is recomputed from
    ''' the database and server names and written back encoded. Passing the caller's dictionary
    ''' ByRef reuses one dictionary object, and a newly created one is handed back to the caller.
    ''' Any failure returns an empty string.
    ''' </summary>
    Public Function GetIDPDM(ByVal ePDMVault As EPDM.Interop.epdm.IEdmVault11, ByVal blForce As Boolean, Optional ByRef AxDictionnaryLicence As Talsaro.EPDMCore.Library.DictionaryManagement = Nothing) As String
        Try
            If AxDictionnaryLicence Is Nothing Then AxDictionnaryLicence = New Talsaro.EPDMCore.Library.DictionaryManagement(ePDMVault, "myPDMtools-Registrations", True)
            Dim strPDMID As String = mcStandard.DecodingText(AxDictionnaryLicence.GetValue("SerialKeyMacAddress"), GetEncryptionKey)
            ' Example: a stored 00-11-22-33-44-55 has 12 characters without dashes and is kept; an
            ' empty value has 0 and is recomputed.
            If strPDMID.Replace("-", "").Length < 12 Or blForce = True Then
                Dim strServer As String = ""
                Dim strDbName As String = ""
                mcPDM.GetDbServerAndDbName(strServer, strDbName, ePDMVault)
                ' Example: database Vault on server SRV01 hashes vault-srv01 and keeps the first
                ' 12 of the 32 hex digits, so a given database always yields the same ID whatever
                ' the letter case of the names.
                strPDMID = Left(MD5Hash(strDbName.ToLower & "-" & strServer.ToLower), 12)

                ' Storing the new ID lets later calls without blForce reuse it instead of querying
                ' the database again.
                AxDictionnaryLicence.SetValue("SerialKeyMacAddress", mcStandard.EncodingText(strPDMID, GetEncryptionKey))
            End If
            Return strPDMID
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Hex MD5 digest of the UTF-8 bytes of input: the 16 digest bytes become 32 lowercase
    ''' hexadecimal characters.
    ''' </summary>
    Public Shared Function MD5Hash(ByVal input As String) As String
        Dim hash As New System.Text.StringBuilder()
        Dim md5provider As New System.Security.Cryptography.MD5CryptoServiceProvider()
        Dim bytes As Byte() = md5provider.ComputeHash(New System.Text.UTF8Encoding().GetBytes(input))

        For i As Integer = 0 To bytes.Length - 1
            ' x2 writes each byte as two lowercase digits, so byte 10 becomes 0a and leading zeros
            ' are kept.
            hash.Append(bytes(i).ToString("x2"))
        Next
        Return hash.ToString()
    End Function

    ''' <summary>
    ''' True when the option that blocks statistics is ticked in the settings. The text from
    ''' GetXMLSetting is converted to Boolean, so an empty result after a settings error fails the
    ''' conversion, and SendToolStat's Catch then skips the send.
    ''' </summary>
    Private Function BlockStatChecked() As Boolean
        Return GetXMLSetting("Settings", "swfcbStatTools.Checked", "False", stLibraryVersion, "MyCADpassport")
    End Function

    ''' <summary>
    ''' Runs on a worker thread. It normalises the tool version and forwards the seven values to
    ''' ToolStat, whose result is not used; any exception here ends the background run without
    ''' reaching the caller.
    ''' </summary>
    Private Sub BackgroundToolStat_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundToolStat.DoWork
        Dim tab() As String = e.Argument
        Dim param1 As String = tab(0)
        Dim param2 As String = tab(1)

        ' Example: v2026 SP0 becomes V2026 SP0, then 2026 SP0, then 2026SP0, and ToolStat uses its
        ' first four characters as the major version.
        param2 = param2.ToUpper
        param2 = param2.Replace("V", "")
        param2 = param2.Replace(" ", "")

        Select Case tab.Length
            Case 2
                ToolStat(param1, param2)
            Case 3
                ToolStat(param1, param2, tab(2))
            Case 4
                ToolStat(param1, param2, tab(2), tab(3))
            Case 5
                ToolStat(param1, param2, tab(2), tab(3), tab(4))
            Case 6
                ToolStat(param1, param2, tab(2), tab(3), tab(4), tab(5))
            Case 7
                ToolStat(param1, param2, tab(2), tab(3), tab(4), tab(5), tab(6))
        End Select
    End Sub


    Private Sub BackgroundToolStat_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundToolStat.RunWorkerCompleted
    End Sub

    ''' <summary>
    ''' Builds one statistics record, lowercases it, encodes it in Base64, and sends it as the tail
    ''' of the Statistic URL in a GET request. It returns True only on status 200 and returns False
    ''' for the user names listed in IsRDSerial and for any error raised while sending; the caller
    ''' ignores the result.
    ''' </summary>
    Private Function ToolStat(ByVal _ToolName As String, ByVal _ToolVersion As String, _
                              Optional _Product_name As String = "myPDMtools", _
                              Optional _PDM_version As String = "", _
                              Optional _PDM_ID As String = "", _
                           Optional _AllVersion As String = "", _
                           Optional serialPDM As String = "") As Boolean

        ' Machines logged in under the user names listed in IsRDSerial send nothing.
        If IsRDSerial() Then Return False
        Dim stSerial As String
        ' An empty vault serial, including the all-zero one that SendStat blanks, is replaced by
        ' the SolidWorks serial from the registry.
        If String.IsNullOrEmpty(serialPDM) Then
            stSerial = GetSolidWorksSerial()
        Else
            stSerial = serialPDM
        End If
        Dim stTool_name As String = _ToolName
        Dim stTool_version As String = _ToolVersion
        Dim stProduct_name As String = _Product_name
        Dim stAllversion As String = _AllVersion
        Dim Date_local As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
        ' Fixed UTC+1 offset with no daylight-saving change: 14:00 UTC is written as 15:00:00 in
        ' every season.
        Dim Date_fr As String = DateTime.UtcNow.AddHours(1).ToString("yyyy-MM-dd HH:mm:ss")
        ' Takes the first four characters, so 2026SP0 gives 2026. A version shorter than four
        ' characters throws here, which ends the background run.
        Dim strProduct_version As String = _ToolVersion.Substring(0, 4)
        Dim strVar_Name As String = GetVarTools("Gateway")
        Dim strPdm_version As String = _PDM_version
        Dim strPDM_ID As String = _PDM_ID
        ' With a PDM version, the SolidWorks year is derived from its major number; without one,
        ' the registry is scanned.
        Dim strSW_version As String = GetSolidWorksVersion(_PDM_version)
        Dim strSW_serial As String = stSerial
        Dim strOS_version As String = My.Computer.Info.OSVersion
        Dim strOS_culture As String = My.Computer.Info.InstalledUICulture.EnglishName
        ' A PROCESSOR_ARCHITECTURE of X86 is reported as 32, and any other value, such as AMD64 or
        ' ARM64, as 64.
        Dim strOS_platform As String = IIf(System.Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE").ToUpper = "X86", "32", "64").ToString
        Dim strComputeur_processor As String = GetProcessorInfo()
        ' Bytes are divided by 1024 cubed and rounded to whole gigabytes, so 17,179,869,184 bytes
        ' give 16. Math.Round rounds halves to even, so 6.5 gives 6.
        Dim strComputeur_ram As String = CStr(Math.Round(My.Computer.Info.TotalPhysicalMemory / (1024 * 1024 * 1024)))
        Dim Graphics_card_name As String = ""
        Dim Graphics_card_ram As String = ""
        ' The three extra fields carry the MAC address and the company and licence type from the
        ' registration settings file.
        Dim param1 As String = GetMacAddress()
        Dim param2 As String = GetCompany("Gateway")
        Dim param3 As String = GetTypeLicense("Gateway")

        GetGraphicsCardInfos(Graphics_card_name, Graphics_card_ram)

        ' Each field is written as "name":"value" followed by a comma, except the last, so
        ' wrapping the text in braces gives a JSON object.
        Dim oContent As String = String.Format("{0}Var_name{0}:{0}{1}{0},", """", strVar_Name) & _
            String.Format("{0}Date_local{0}:{0}{1}{0},", """", Date_local) & _
            String.Format("{0}Date_fr{0}:{0}{1}{0},", """", Date_fr) & _
            String.Format("{0}Product_name{0}:{0}{1}{0},", """", stProduct_name) & _
            String.Format("{0}Product_version{0}:{0}{1}{0},", """", stAllversion) & _
            String.Format("{0}Major_product_version{0}:{0}{1}{0},", """", strProduct_version) & _
            String.Format("{0}Tool_name{0}:{0}{1}{0},", """", stTool_name) & _
            String.Format("{0}Tool_version{0}:{0}{1}{0},", """", stTool_version) & _
            String.Format("{0}Pdm_version{0}:{0}{1}{0},", """", strPdm_version) & _
            String.Format("{0}Pdm_ID{0}:{0}{1}{0},", """", strPDM_ID) & _
            String.Format("{0}SW_version{0}:{0}{1}{0},", """", strSW_version) & _
            String.Format("{0}SW_serial{0}:{0}{1}{0},", """", strSW_serial) & _
            String.Format("{0}OS_version{0}:{0}{1}{0},", """", strOS_version) & _
            String.Format("{0}OS_culture{0}:{0}{1}{0},", """", strOS_culture) & _
            String.Format("{0}OS_platform{0}:{0}{1}{0},", """", strOS_platform) & _
            String.Format("{0}Computeur_processor{0}:{0}{1}{0},", """", strComputeur_processor) & _
            String.Format("{0}Computeur_ram{0}:{0}{1}{0},", """", strComputeur_ram) & _
            String.Format("{0}Graphics_card_name{0}:{0}{1}{0},", """", Graphics_card_name) & _
            String.Format("{0}Graphics_card_ram{0}:{0}{1}{0},", """", Graphics_card_ram)

        'Ajout des paramètres d'environement
        oContent += String.Format("{0}param1{0}:{0}{1}{0},", """", param1) & _
            String.Format("{0}param2{0}:{0}{1}{0},", """", param2) & _
            String.Format("{0}param3{0}:{0}{1}{0}", """", param3)

        'Convert str content to Json format
        oContent = "{" & oContent & "}"
        ' Lowercasing covers keys and values alike, so the serial, MAC address and company name
        ' all reach the server in lower case.
        oContent = oContent.ToLower
        'Convert Json content to Base64 content
        Dim sBase64 As String = Convert.ToBase64String(New System.Text.UTF8Encoding().GetBytes(oContent))

        ' GetWebSiteLink(Statistic) probes the internet connection and may download the link list
        ' before the URL is built. Its built-in default ends with a query parameter, so the Base64
        ' text becomes that parameter's value.
        Dim stUrl As String = GetWebSiteLink(e_SiteWebLink.Statistic).First & sBase64
        Try

            ' GetResponse throws a WebException for error statuses, which the first Catch turns
            ' into False; Using closes the response on success.
            Using oResponse As System.Net.HttpWebResponse = CType(CType(System.Net.WebRequest.Create(stUrl), System.Net.HttpWebRequest).GetResponse(), System.Net.HttpWebResponse)
                Return oResponse.StatusCode = Net.HttpStatusCode.OK
            End Using
        Catch ex As System.Net.WebException
            'Erreur non remontés. pas de message
            Return False
        Catch ex As Exception
            'Erreur non remontés. pas de message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Reads TypeLicense for the suite from DataSettings.xml in the Registrations folder under
    ''' local application data, defaulting to FREE when the file, section or entry is missing. An
    ''' error inside GetXMLSetting yields an empty string rather than FREE.
    ''' </summary>
    Private Function GetTypeLicense(Optional _SuiteName As String = "myCADtools") As String
        Try

            Dim docPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            docPath = IO.Path.Combine(docPath, "Raldelix\Registrations")
            Return GetXMLSetting(_SuiteName, "TypeLicense", "FREE", "", "", docPath)
        Catch ex As Exception
            Return "FREE"
        End Try
    End Function

    ''' <summary>
    ''' Reads Company for the suite from the same registration settings file. Both Case branches
    ''' return the text as read, so the result is either the stored name or an empty string.
    ''' </summary>
    Private Function GetCompany(Optional _SuiteName As String = "myCADtools") As String
        Try

            Dim docPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            docPath = IO.Path.Combine(docPath, "Raldelix\Registrations")
            Dim _Company As String = GetXMLSetting(_SuiteName, "Company", "", "", "", docPath)

            Select Case _Company.ToLower()
                Case ""
                    Return ""
                Case Else
                    Return _Company
            End Select
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' True when the upper-cased Windows user name is one of the listed names: their Case branches
    ''' are empty and fall through to Return True. Any other name returns False, and a missing
    ''' USERNAME variable throws, so the function ends with its default False.
    ''' </summary>
    Private Function IsRDSerial() As Boolean
        Try
            Dim Name As String = System.Environment.GetEnvironmentVariable("USERNAME").ToUpper
            Select Case Name
                Case "DEVUSER01"
                Case "DEVUSER02"
                Case "DEVUSER03"
                Case "DEVUSER04"
                Case "DEVUSER05"
                Case "DEVUSER06"
                Case "DEVUSER07"
                Case "DEVUSER08"
                Case "DEVUSER09"
                Case "DEVUSER10"
                Case "DEVUSER11"
                Case Else
                    Return False
            End Select
            ' Reached only by the listed names, since Case Else returns False.
            Return True
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Returns the physical address of the first Ethernet interface in enumeration order, as 12 hex
    ''' digits with no separators. Wireless and other interface types are skipped, and when none is
    ''' found the text No network interface is returned. If the enumeration throws, the Catch
    ''' retries with the first interface of any type.
    ''' </summary>
    Private Function GetMacAddress() As String
        Try
            For Each nic As System.Net.NetworkInformation.NetworkInterface In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces
                Select Case nic.NetworkInterfaceType
                    Case System.Net.NetworkInformation.NetworkInterfaceType.Ethernet
                        Return nic.GetPhysicalAddress.ToString
                End Select
            Next
            Return "No network interface"

        Catch ex As Exception
            Try
                If System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces.Count > 0 Then
                    Return System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces.First.GetPhysicalAddress.ToString
                Else
                    Return "No network interface"
                End If

            Catch ex2 As Exception
                Return "No network interface"
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Reads myPDMtoolsTypeLicence from the vendor key under HKEY_CURRENT_USER\SOFTWARE. An empty
    ''' string is returned when the key is missing or the read fails.
    ''' </summary>
    Private Function GetTypeLicence() As String
        Try
            'Get Subkey
            Dim SubKey As String = String.Format("SOFTWARE\Sysaza")
            Dim Key As String = "myPDMtoolsTypeLicence"

            Dim RegKey As Microsoft.Win32.RegistryKey
            'See with The current User
            Dim currentUser As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
            RegKey = currentUser.OpenSubKey(SubKey, True)
            If RegKey Is Nothing Then
                Dim _strMaintenace As String = ""
                Return _strMaintenace
            End If

            Return RegKey.GetValue(Key, "")
        Catch ex As Exception
            'Erreur dans la recuperation de la valeur($Version$)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Returns the URLs or addresses for one link type. It first probes the internet with a
    ''' 3-second request, then loads the link list through FromUri and collects the Url attribute of
    ''' each matching element. Any exception along the way is swallowed, and the Finally adds the
    ''' built-in default when nothing was collected.
    ''' </summary>
    Public Function GetWebSiteLink(ByVal _TypeLink As e_SiteWebLink) As List(Of String)
        ' Created before the Try so that the Finally can abort it whatever happens inside.
        Dim MyRequest As Net.HttpWebRequest = Net.HttpWebRequest.Create("http://www.google.com")
        Dim LClient As Net.WebClient = New Net.WebClient()
        Dim Datas As New List(Of String)
        Try
            'For internet connexion
            LClient.UseDefaultCredentials = True

            System.Windows.Forms.Application.DoEvents()
            MyRequest.Timeout = 3000

            Dim MyResponse As Net.HttpWebResponse = MyRequest.GetResponse

            ' GetResponse already throws for error statuses; this check covers other non-200
            ' answers, and both paths end in the Catch and the defaults.
            If MyResponse.StatusCode <> Net.HttpStatusCode.OK Then
                MyRequest.Abort()
                Throw New System.Net.WebException("001 : Pas de connexion internet")
            End If
            ' The probe response is closed before the download so it does not keep a connection
            ' open.
            MyResponse.Close()

            Dim urlsite As String = GetXmlFromFTP()
            Dim XMLDocument As System.Xml.XmlDocument = FromUri(urlsite, LClient)

            ' Nothing from FromUri means neither the cache nor the download worked; the exception
            ' sends control to the defaults.
            If XMLDocument Is Nothing Then Throw New Exception(String.Format("Le xml {0} n'est pas accessible", urlsite))

            Dim licencestat As String = String.Empty
            'Records Infos
            Dim nodeNews As Xml.XmlNode = XMLDocument.DocumentElement.SelectSingleNode("WebSiteLink")
            Dim xmlNodes As Xml.XmlNodeList = Nothing
            Select Case _TypeLink
                Case e_SiteWebLink.Forum
                    xmlNodes = nodeNews.SelectNodes("Forum")
                    For Each nodecer As Xml.XmlNode In xmlNodes
                        ' An element without a Url attribute throws here. Entries added before the
                        ' throw stay in the list, and because the list is then not empty, the
                        ' defaults are not added.
                        Datas.Add(nodecer.Attributes.GetNamedItem("Url").Value)
                    Next
                Case e_SiteWebLink.Raldelix
                    xmlNodes = nodeNews.SelectNodes("Raldelix")
                    For Each nodecer As Xml.XmlNode In xmlNodes
                        Datas.Add(nodecer.Attributes.GetNamedItem("Url").Value)
                    Next
                Case e_SiteWebLink.myCADServices
                    xmlNodes = nodeNews.SelectNodes("myCADServices")
                    For Each nodecer As Xml.XmlNode In xmlNodes
                        Datas.Add(nodecer.Attributes.GetNamedItem("Url").Value)
                    Next
                Case e_SiteWebLink.RssList
                    xmlNodes = nodeNews.SelectNodes("RSS")
                    For Each nodecer As Xml.XmlNode In xmlNodes
                        Datas.Add(nodecer.Attributes.GetNamedItem("Url").Value)
                    Next
                Case e_SiteWebLink.SolidWatch
                    xmlNodes = nodeNews.SelectNodes("SolidWatch")
                    For Each nodecer As Xml.XmlNode In xmlNodes
                        Datas.Add(nodecer.Attributes.GetNamedItem("Url").Value)
                    Next
                Case e_SiteWebLink.Sysaza
                    xmlNodes = nodeNews.SelectNodes("Sysaza")
                    For Each nodecer As Xml.XmlNode In xmlNodes
                        Datas.Add(nodecer.Attributes.GetNamedItem("Url").Value)
                    Next
                Case e_SiteWebLink.GotoAssist
                    xmlNodes = nodeNews.SelectNodes("GotoAssist")
                    For Each nodecer As Xml.XmlNode In xmlNodes
                        Datas.Add(nodecer.Attributes.GetNamedItem("Url").Value)
                    Next
                Case e_SiteWebLink.MailSupport
                    xmlNodes = nodeNews.SelectNodes("MailSupport")
                    For Each nodecer As Xml.XmlNode In xmlNodes
                        Datas.Add(nodecer.Attributes.GetNamedItem("Url").Value)
                    Next
                Case e_SiteWebLink.Statistic
                    xmlNodes = nodeNews.SelectNodes("Statistic")
                    For Each nodecer As Xml.XmlNode In xmlNodes
                        Datas.Add(nodecer.Attributes.GetNamedItem("Url").Value)
                    Next
                Case e_SiteWebLink.News
                    xmlNodes = nodeNews.SelectNodes("News")
                    For Each nodecer As Xml.XmlNode In xmlNodes
                        Datas.Add(nodecer.Attributes.GetNamedItem("Url").Value)
                    Next
                Case e_SiteWebLink.DataBaseActivation
                    xmlNodes = nodeNews.SelectNodes("DataBaseActivation")
                    For Each nodecer As Xml.XmlNode In xmlNodes
                        Datas.Add(nodecer.Attributes.GetNamedItem("Url").Value)
                    Next
                Case e_SiteWebLink.MailActivation
                    xmlNodes = nodeNews.SelectNodes("MailActivation")
                    For Each nodecer As Xml.XmlNode In xmlNodes
                        Datas.Add(nodecer.Attributes.GetNamedItem("Url").Value)
                    Next
                Case e_SiteWebLink.WebHelp_myCADtools
                    xmlNodes = nodeNews.SelectNodes("WebHelp_myCADtools")
                    ' Each matching element adds three entries in the order Url, Page, Name, so
                    ' ShowHelp's indexes 0 to 2 all come from the first element.
                    For Each nodecer As Xml.XmlNode In xmlNodes
                        Datas.Add(nodecer.Attributes.GetNamedItem("Url").Value)
                        Datas.Add(nodecer.Attributes.GetNamedItem("Page").Value)
                        Datas.Add(nodecer.Attributes.GetNamedItem("Name").Value)
                    Next
                Case e_SiteWebLink.WebHelp_myPDMtools
                    xmlNodes = nodeNews.SelectNodes("WebHelp_myPDMtools")
                    For Each nodecer As Xml.XmlNode In xmlNodes
                        Datas.Add(nodecer.Attributes.GetNamedItem("Url").Value)
                        Datas.Add(nodecer.Attributes.GetNamedItem("Page").Value)
                        Datas.Add(nodecer.Attributes.GetNamedItem("Name").Value)
                    Next
                Case e_SiteWebLink.WebHelp_PDMGateway
                    xmlNodes = nodeNews.SelectNodes("WebHelp_PDMGateway")
                    For Each nodecer As Xml.XmlNode In xmlNodes
                        Datas.Add(nodecer.Attributes.GetNamedItem("Url").Value)
                        Datas.Add(nodecer.Attributes.GetNamedItem("Page").Value)
                        Datas.Add(nodecer.Attributes.GetNamedItem("Name").Value)
                    Next
                Case e_SiteWebLink.WebHelp_PDMGateway2
                    xmlNodes = nodeNews.SelectNodes("WebHelp_PDMGateway2")
                    For Each nodecer As Xml.XmlNode In xmlNodes
                        Datas.Add(nodecer.Attributes.GetNamedItem("Url").Value)
                        Datas.Add(nodecer.Attributes.GetNamedItem("Page").Value)
                        Datas.Add(nodecer.Attributes.GetNamedItem("Name").Value)
                    Next
            End Select

            ' The Finally still runs after this Return and works on the same List object, so any
            ' entries it adds appear in the returned list.
            Return Datas

        Catch ex As Exception

        Finally
            ' Defaults are added only when the list is still empty. WebHelp_PDMGateway2 has no
            ' default, so it comes back empty whenever the download or parse fails.
            If Datas.Count = 0 Then
                'Default Values
                Select Case _TypeLink
                    Case e_SiteWebLink.Forum
                        Datas.Add("http://www.community.example/poser-question")
                    Case e_SiteWebLink.Raldelix
                        Datas.Add("http://www.community.example/")
                    Case e_SiteWebLink.myCADServices
                        Datas.Add("http://www.services-portal.example/")
                    Case e_SiteWebLink.RssList
                        Datas.Add("http://www.blog-portal.example/feed/")
                    Case e_SiteWebLink.SolidWatch
                        Datas.Add("http://www.monitor-portal.example/")
                    Case e_SiteWebLink.Sysaza
                        Datas.Add("http://www.vendor.example/")
                    Case e_SiteWebLink.MailSupport
                        Datas.Add("helpdesk@vendor.example")
                    Case e_SiteWebLink.GotoAssist
                        Datas.Add("http://www.partner.example/support")
                    Case e_SiteWebLink.Statistic
                        Datas.Add("http://www.community.example/tools/statistic?params=")
                    Case e_SiteWebLink.News
                        Datas.Add("https://www.news-portal.example/actualites/")
                    Case e_SiteWebLink.DataBaseActivation
                        Datas.Add("https://keys.vendor.example")
                    Case e_SiteWebLink.MailActivation
                        Datas.Add("activation@keys.vendor.example")
                    Case e_SiteWebLink.WebHelp_myCADtools
                        Datas.Add("https://docs.vendor.example/mycadtools/{0}/{1}")
                        Datas.Add("myCADtools.html")
                        Datas.Add("myCADtools")
                    Case e_SiteWebLink.WebHelp_myPDMtools
                        Datas.Add("https://docs.vendor.example/mypdmtools/{0}/{1}")
                        Datas.Add("myPDMtools.html")
                        Datas.Add("myPDMtools")
                    Case e_SiteWebLink.WebHelp_PDMGateway
                        Datas.Add("https://docs.vendor.example/pdmgateway/{0}/{1}")
                        Datas.Add("PDMGateway.html")
                        Datas.Add("PDMGateway")
                End Select
            End If
            Try

                ' Cleanup errors are ignored so they cannot replace the result.
                MyRequest.Abort()
                LClient.Dispose()
            Catch ex As Exception

            End Try
        End Try
        ' Reached after the Catch, returning the defaults filled in by the Finally.
        Return Datas

    End Function
    ''' <summary>
    ''' True when the first 16 characters of the serial, with spaces removed, appear anywhere in the
    ''' fixed list text, which is also stripped of spaces. A serial with fewer than 16 characters
    ''' throws in Substring and yields False.
    ''' </summary>
    Private Function IsTalsaroSerial(_Serial As String) As Boolean
        Try

            _Serial = _Serial.Replace(" ", "").Substring(0, 16)
            If "SERIAL_LIST_PLACEHOLDER".Replace(" ", "").Contains(_Serial) Then Return True
            Return False

        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reads Reseller for the suite from the registration settings file. An empty or missing entry,
    ''' or an error, gives FreeTrial.
    ''' </summary>
    Private Function GetVarTools(ByVal _SuiteName As String) As String
        Try

            Dim docPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            docPath = IO.Path.Combine(docPath, "Raldelix\Registrations")
            Dim _Vartool As String = GetXMLSetting(_SuiteName, "Reseller", "", "", "", docPath)

            Select Case _Vartool.ToLower()
                Case ""
                    Return "FreeTrial"
                Case Else
                    Return _Vartool
            End Select
        Catch ex As Exception
            Return "FreeTrial"
        End Try
    End Function

    ''' <summary>
    ''' Builds a version text from the DisplayVersion of the first of two uninstall keys that has a
    ''' value, prefixed by stLibraryVersion. Example with library version 2026: 3.2.1 gives
    ''' 2026.3.2.1, 3.2.0 gives 2026.3.2 because a zero third part is dropped, and 3.2 gives
    ''' 2026.3.2. When neither key has a value, the result is an empty string.
    ''' </summary>
    Private Function GetProductVersion() As String
        Try
            Dim stTab() As String
            Dim stVersion As String = mcRegister.GetValue(clRegister.e_RootRegistry.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\{CF6F6D65-2004-4A37-99B4-5B54ACDBEFB2}", "DisplayVersion")
            If stVersion = "" Then stVersion = mcRegister.GetValue(clRegister.e_RootRegistry.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\{A1E73004-E921-44B8-A2F2-A777FE0896F1}", "DisplayVersion")
            If stVersion <> "" Then
                stTab = Split(stVersion, ".")
                If stTab.Length = 3 Then
                    If Val(stTab(2)) <> 0 Then
                        stVersion = stLibraryVersion & "." & stTab(0) & "." & stTab(1) & "." & Val(stTab(2))
                    Else
                        stVersion = stLibraryVersion & "." & stTab(0) & "." & stTab(1)
                    End If
                Else
                    stVersion = stLibraryVersion & "." & stVersion
                End If
            End If
            Return stVersion
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Licence kind set by the last CheckValidity run inside RegistrationsPDM.
    ''' </summary>
    Public ReadOnly Property TypeLicence() As e_TypeLicence
        Get
            Return enTypeLicence
        End Get
    End Property
    'Copy DocExport in the vault
    Public Function CopyTempFileInFolderExport(ByVal ovault As EPDM.Interop.epdm.IEdmVault10,
                                           ByVal stTempPath As String,
                                           ByVal stDestPath As String) As Boolean
        ' The message naming the file and destination is built once. The retry loop logs it before
        ' its first error line and then clears it, so it appears at most once as a header.
        Dim stMsg As String = Traduction2("msg182", IO.Path.GetFileName(stTempPath), stDestPath, "", "", "", "")
        Dim iNbTest As Integer
        Dim blCopyOK As Boolean = False
        ' A missing temp file ends the method with False and no log line. A destination containing
        ' the vault root followed by "\" goes through CopyFileToVault. Any other path is copied on
        ' disk.
        If IO.File.Exists(stTempPath) Then
            'Verifie if the destination is in the Vault
            If Talsaro.EPDM.Library.Tools.IsPathInFolder(stDestPath, ovault.RootFolderPath) Then
                'The fiel is already in the vault in the good directory
                If CopyFileToVault(ovault, stDestPath, stTempPath) Then
                    my_Standard.myCAD_WriteInLog(vbTab & vbTab & stMsg & ": " & Traduction2("msg187", "", "", "", "", "", ""), False)
                    Return True
                Else
                    Return False
                End If
            End If
            'The fiel is outside the vault
            iNbTest = 3
            ' Up to three attempts. Each one removes any existing destination, clearing read-only
            ' first, then copies up to three times, 200 ms apart, until the destination exists.
            Do
                Dim fileTemp As New IO.FileInfo(stTempPath)
                Dim fileDest As New IO.FileInfo(stDestPath)
                Try
                    If fileDest.Exists = True Then
                        fileDest.IsReadOnly = False
                        fileDest.Delete()
                        ' The short pause after Delete gives the file system time to release the
                        ' name before the copy.
                        System.Threading.Thread.Sleep(200)
                    End If
                    Dim iNb As Integer = 3
                    Do
                        fileTemp.CopyTo(stDestPath, True)
                        System.Threading.Thread.Sleep(200)
                        iNb -= 1
                    Loop Until IO.File.Exists(stDestPath) = True Or iNb = 0

                    'Copy is KO
                    If iNb = 0 Then Throw New ApplicationException(vbTab & vbTab & Traduction2("msg183", "", "", "", "", "", ""))
                    'Copy is OK
                    blCopyOK = True
                    ' Exit Do leaves the outer loop, but the Finally still runs and lowers
                    ' iNbTest, so a first-try success leaves it at 2; the failure block below is
                    ' skipped because blCopyOK is True.
                    Exit Do

                Catch objException As Exception
                    'Copy is not OK
                    If stMsg <> "" Then
                        my_Standard.myCAD_WriteInLog(vbTab & vbTab & stMsg, False)
                        stMsg = ""
                    End If
                    my_Standard.myCAD_WriteInLog(vbTab & vbTab & Traduction2("msg184", "", "", "", "", "", "") & objException.Message, False)
                    my_Standard.myCAD_WriteInLog(vbTab & vbTab & Traduction2("msg185", "", "", "", "", "", ""), False)
                    ' One second between attempts, on top of the 200 ms pauses inside each
                    ' attempt.
                    System.Threading.Thread.Sleep(1000)
                Finally
                    iNbTest -= 1
                    fileTemp = Nothing
                    fileDest = Nothing
                End Try
            Loop Until iNbTest = 0
            'Copy KO in 3 tentatives
            If iNbTest = 0 AndAlso Not blCopyOK Then
                If stMsg <> "" Then
                    my_Standard.myCAD_WriteInLog(vbTab & vbTab & stMsg, False)
                    stMsg = ""
                End If
                ' After three failed attempts a final line is logged and an exception is raised to
                ' the caller instead of returning False.
                my_Standard.myCAD_WriteInLog(vbTab & vbTab & Traduction2("msg186", "", "", "", "", "", ""), False)
                Throw New Exception(Traduction2("msg182", IO.Path.GetFileName(stTempPath), stDestPath, "", "", "", "") & " " & my_Standard.myCAD_WriteInLog(vbTab & vbTab & Traduction2("msg186", "", "", "", "", "", ""), False))
            End If
            ' If a failed attempt came before this success, stMsg was already logged and cleared,
            ' so this line carries only the success text.
            my_Standard.myCAD_WriteInLog(vbTab & vbTab & stMsg & ": " & Traduction2("msg187", "", "", "", "", "", ""), False)
            Return True
        End If
    End Function
    ''' <summary>
    ''' Puts the file at stmpFinalPdfComputedFullPath into the vault under sFinalPath. A vault file
    ''' already at that path is deleted from the vault; otherwise any local file there is deleted
    ''' and the target folder is looked up. AddNeutralFile then adds the new file, and UnlockFile
    ''' checks it in with the tool name as the comment. Each failure is logged and returns False.
    ''' </summary>
    Private Function CopyFileToVault(ByVal ovault As EPDM.Interop.epdm.IEdmVault10, ByVal sFinalPath As String, ByVal stmpFinalPdfComputedFullPath As String) As Boolean

        Dim iedmFilePDF As EPDM.Interop.epdm.IEdmFile6
        Dim iedmFolderpdf As EPDM.Interop.epdm.IEdmFolder6
        Dim cs_swToolName As String = "PDM Gateway"          'Software tool name
        Try
            '***       move pdf to vault
            '           Search if is already imported
            iedmFolderpdf = Nothing
            Try
                ' GetFileFromPath also fills iedmFolderpdf by reference with the folder that holds
                ' the file. An exception is treated as the file not being in the vault.
                iedmFilePDF = ovault.GetFileFromPath(sFinalPath, iedmFolderpdf)
            Catch ex As Exception
                iedmFilePDF = Nothing
            End Try

            If iedmFilePDF Is Nothing Then
                ' A local file at the path that the vault does not list is removed first; the
                ' result of the delete is not checked.
                DeleteLocalFile(sFinalPath)
                iedmFolderpdf = ovault.GetFolderFromPath(IO.Path.GetDirectoryName(sFinalPath))
            Else
                ' The folder returned by GetFileFromPath deletes the existing vault file, so the
                ' new one is added under the same name.
                iedmFolderpdf.DeleteFile(0, iedmFilePDF.ID, True)
            End If

            'Add the PDF to the vault.
            If Not AddNeutralFile(ovault, stmpFinalPdfComputedFullPath, sFinalPath, iedmFolderpdf, iedmFilePDF) Then Return False
            'Checkin file in the vault

            Try

                ' Check-in runs after a successful add. A failure here is logged with the path and
                ' returns False, leaving the added file in the vault.
                iedmFilePDF.UnlockFile(0, cs_swToolName, 44, Nothing)
            Catch ex As Exception
                my_Standard.myCAD_WriteInLog("Error on check-in -> " & sFinalPath & Environment.NewLine & ex.Message, False)
                Return False
            End Try

            'Etat de sortie
            Return True
        Catch objException As Exception
            my_Standard.myCAD_WriteInLog("Error in CopyFileToVault", False)
            my_Standard.myCAD_WriteErrInLog(objException, Err)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Clears read-only and other attributes before deleting, because FileInfo.Delete fails on a
    ''' read-only file. Returns True after a deletion and False when it fails; a missing file
    ''' reaches the end without a Return and so also gives False.
    ''' </summary>
    Private Function DeleteLocalFile(ByVal stFile As String) As Boolean
        If IO.File.Exists(stFile) Then
            'Oui, le fichier existe 
            Try
                Dim oFileInfo As New System.IO.FileInfo(stFile)
                oFileInfo.Attributes = System.IO.FileAttributes.Normal
                'Supprime le fichier
                oFileInfo.Delete()
            Catch objException As Exception
                my_Standard.myCAD_WriteInLog(my_Standard.mcmyCAD.Traduction2("DocPublication.msg055.1") & stFile & Environment.NewLine & objException.Message, False)
                Return False
            End Try
            Return True
        End If
    End Function

    ''' <summary>
    ''' Adds the local file to the given vault folder under the file name of sFinalPath, then hands
    ''' back through r_iedmFilePDF the file object fetched by the returned ID, which CopyFileToVault
    ''' checks in. When the folder is Nothing, the log line in the Catch throws as well, and that
    ''' exception reaches CopyFileToVault's outer handler, which returns False.
    ''' </summary>
    Private Function AddNeutralFile(ByVal ovault As EPDM.Interop.epdm.IEdmVault10,
                                ByVal v_sTempPdfComputedFullPath As String,
                                ByVal sFinalPath As String,
                                ByVal v_iedmFolderPDF As EPDM.Interop.epdm.IEdmFolder6,
                                ByRef r_iedmFilePDF As EPDM.Interop.epdm.IEdmFile6) As Boolean
        Try
            Dim lRefPDFID As Long
            'Add the PDF to the vault.
            lRefPDFID = v_iedmFolderPDF.AddFile(0, v_sTempPdfComputedFullPath, IO.Path.GetFileName(sFinalPath), 0)

            r_iedmFilePDF = ovault.GetObject(EPDM.Interop.epdm.EdmObjectType.EdmObject_File, lRefPDFID)

            Return True
        Catch objException As Exception
            my_Standard.myCAD_WriteInLog(my_Standard.mcmyCAD.Traduction2("DocPublication.msg027") & v_iedmFolderPDF.LocalPath & vbCrLf & objException.Message, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Makes sure stPath exists, either on disk or as a vault folder. Outside the vault it creates
    ''' each missing directory level in turn; inside it adds each missing folder through the vault
    ''' API under its parent. Returns False for an empty path, for a vault path whose root folder
    ''' cannot be found, or when any step throws, in which case the error is logged.
    ''' </summary>
    Public Function CheckAndCreateFolder(ByVal stPath As String, ByVal edmVault As EPDM.Interop.epdm.IEdmVault11) As Boolean
        Try
            Dim stRacine As String = edmVault.RootFolderPath.ToLower
            ' The root followed by "\" is searched anywhere in the lowercased path, not only at
            ' its start.
            If Talsaro.EPDM.Library.Tools.IsPathInFolder(stPath, stRacine) = False Then
                'Path outside of the vault
                If IO.Directory.Exists(stPath) Then
                    Return True
                Else
                    ' Reached only when the directory is missing, so an empty path stops here.
                    If stPath = "" Then Return False
                    Dim stChemin As String = ""
                    Dim iNiveauConstruction As Integer = 0
                    ' Example: C:\A\B splits into C:, A and B, building C:\, C:\A\ and C:\A\B\ in
                    ' turn. For \\srv\share\A the pieces are two empty strings, srv, share and A;
                    ' the first three levels are skipped, level four (\\srv\share\) is only tested
                    ' for existence, and creation starts at \\srv\share\A\.
                    For Each subDir As String In stPath.Split("\")
                        iNiveauConstruction += 1
                        stChemin = stChemin & subDir & "\"
                        ' Local paths are handled at every level, UNC paths only from the fourth
                        ' level, where the server and share names are complete.
                        If stPath.StartsWith("\\") = False _
                            OrElse (stPath.StartsWith("\\") = True _
                            AndAlso iNiveauConstruction >= 4) Then

                            ' Directory.CreateDirectory throws on failure rather than returning
                            ' Nothing, so a failure ends in the Catch and returns False.
                            If stChemin <> "\\" AndAlso stChemin <> "\" _
                                AndAlso IO.Directory.Exists(stChemin) = False _
                                AndAlso IO.Directory.CreateDirectory(stChemin) Is Nothing Then Return False
                        End If
                    Next
                    Return True
                End If
            End If

            'Path inside of the vault
            If stPath = "" Then Return False

            Dim stChemin2 As String = ""
            Dim stSubDir() As String = stPath.Split("\")
            Dim blFolderInVault As Boolean = False
            Dim currentFolder As EPDM.Interop.epdm.IEdmFolder5 = Nothing
            Dim folder As EPDM.Interop.epdm.EdmFolderData
            Dim fold As EPDM.Interop.epdm.IEdmFolder5
            ' A folder the vault already knows needs no work.
            If edmVault.GetFolderFromPath(stPath) Is Nothing = False Then Return True
            For Each subDir As String In stSubDir
                stChemin2 = stChemin2 & subDir & "\"
                ' Segments before the vault root are skipped. The comparison is in lower case, so
                ' the root inside stPath may differ in case from RootFolderPath.
                If stChemin2.ToLower = stRacine & "\" Then blFolderInVault = True
                If blFolderInVault Then
                    ' Each existing level becomes the parent for the next, starting with the vault
                    ' root itself.
                    fold = edmVault.GetFolderFromPath(stChemin2)

                    If fold Is Nothing = True Then
                        If currentFolder Is Nothing = False Then
                            Try
                                currentFolder = currentFolder.AddFolder(0, subDir, folder)
                                Continue For
                            Catch ex As Exception
                                ' A failed add is tolerated when the folder can be found by path
                                ' afterwards; otherwise the original error is rethrown to the
                                ' outer Catch.
                                currentFolder = edmVault.GetFolderFromPath(stChemin2)
                                If currentFolder Is Nothing Then
                                    Throw ex
                                End If
                                Continue For
                            End Try
                        Else
                            ' A missing folder with no known parent stops with False; this happens
                            ' only when the vault root itself is not found.
                            Return False
                        End If
                    End If
                    ' Continue For after AddFolder skips this line, so currentFolder keeps the newly
                    ' added folder as parent for the next level.
                    currentFolder = fold
                End If
            Next
            Return True
        Catch objException As Exception
            my_Standard.myCAD_WriteInLog("Error in CheckAndCreateFolder", False)
            my_Standard.myCAD_WriteErrInLog(objException, Err)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the current value of a named counter and advances it in the increment XML file. The
    ''' file path comes from settings, with a default template path that GetXMLSetting passes
    ''' through mcIO.ReplaceSpecialFolderToPath. The counter element's Type selects numeric (1) or
    ''' text (2) handling, and the file is saved only when the counter was found. Only XmlException
    ''' is caught, so a non-numeric Valeur or Pas, or a missing child element, throws to the caller.
    ''' </summary>
    Public Function GetCounterSmartProperties(ByVal stName As String) As String
        If stName = "" Then Return ""
        ' Strips the comment that GetAllCounterSmartProperties appends, so Drawing(Plans) becomes
        ' Drawing.
        stName = Split(stName, "(")(0)
        Dim _XmlDoc As New System.Xml.XmlDocument
        Dim stObj As String = GetXMLSetting("Variables", "DefaultPathIncrement", "%myCADtools%\SmartProperties\Templates\SmartProperties_Increment.xml", stLibraryVersion, "SmartProperties", "")
        If IO.File.Exists(stObj) = False Then Return ""
        Try
            'Load the Xml
            _XmlDoc.Load(stObj)
            Dim stValeurIni As String
            Dim stValeur As String = ""
            Dim iPas As Integer
            ' Default format when the counter has none: 0# pads to two digits, so 7 gives 07 and
            ' 123 stays 123.
            Dim stFormat As String = "0#"
            Dim stType As String = "1"
            Dim blRead As Boolean = False
            Dim xmlnode As System.Xml.XmlNode
            '                       Read the Xml Node
            For Each xmlnode In _XmlDoc.DocumentElement.ChildNodes
                'Search for the good Node
                If xmlnode.Name = stName Then
                    stValeurIni = xmlnode.SelectSingleNode("ValeurIni").InnerText
                    iPas = CInt(xmlnode.SelectSingleNode("Pas").InnerText)
                    stValeur = xmlnode.SelectSingleNode("Valeur").InnerText
                    stType = xmlnode.SelectSingleNode("Type").InnerText
                    If stType = "1" Then 'Numérique
                        ' A stored value below the start is raised to it: with ValeurIni 10 and
                        ' Valeur 3, the method returns 10 and stores 10 plus Pas.
                        If CInt(stValeur) < CInt(stValeurIni) Then stValeur = stValeurIni
                        If xmlnode.SelectSingleNode("Format") Is Nothing = False Then stFormat = xmlnode.SelectSingleNode("Format").InnerText
                        ' The stored value moves on by Pas while the current one is returned:
                        ' Valeur 7 with Pas 1 stores 8 and returns 7, formatted as 07 by default.
                        xmlnode.SelectSingleNode("Valeur").InnerText = CStr(CInt(stValeur) + iPas) 'Increment
                    ElseIf stType = "2" Then 'Texte
                        If stValeur = "" Then stValeur = stValeurIni
                        ' Text counters store the value from mcStrings.IncrementAlphaValue and
                        ' return the current one; an empty stored value starts from ValeurIni.
                        xmlnode.SelectSingleNode("Valeur").InnerText = mcStrings.IncrementAlphaValue(stValeur) 'Increment
                    End If
                    blRead = True
                    Exit For
                End If
            Next

            If blRead Then
                ' Saving consumes the value, so two calls return two different values. A Type
                ' other than 1 or 2 is saved unchanged and its Valeur is returned as is.
                _XmlDoc.Save(stObj)
                'Return formated value
                If stType = "1" Then Return Format(CInt(stValeur), stFormat)
                Return stValeur
            Else
                Return ""
            End If

        Catch ex As Xml.XmlException
            my_Standard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the value GetCounterSmartProperties would hand out next, with the same lookup,
    ''' start-value and format rules, but leaves the file untouched, so repeated previews show the
    ''' same value.
    ''' </summary>
    Public Function GetPreviewCounterSmartProperties(ByVal stName As String) As String
        If stName = "" Then Return ""
        stName = Split(stName, "(")(0)
        Dim _XmlDoc As New System.Xml.XmlDocument
        Dim stObj As String = GetXMLSetting("Variables", "DefaultPathIncrement", "%myCADtools%\SmartProperties\Templates\SmartProperties_Increment.xml", stLibraryVersion, "SmartProperties", "")
        If IO.File.Exists(stObj) = False Then Return ""
        Try
            'Load the Xml
            _XmlDoc.Load(stObj)
            Dim stValeurIni As String
            Dim stValeur As String = ""
            Dim iPas As Integer
            Dim stFormat As String = "0#"
            Dim stType As String = "1"
            Dim blRead As Boolean = False
            Dim xmlnode As System.Xml.XmlNode
            'Read the Xml Node
            For Each xmlnode In _XmlDoc.DocumentElement.ChildNodes
                'Search for the good Node
                If xmlnode.Name = stName Then
                    stValeurIni = xmlnode.SelectSingleNode("ValeurIni").InnerText
                    iPas = CInt(xmlnode.SelectSingleNode("Pas").InnerText)
                    stValeur = xmlnode.SelectSingleNode("Valeur").InnerText
                    stType = xmlnode.SelectSingleNode("Type").InnerText
                    If stType = "1" Then 'Num
                        If CInt(stValeur) < CInt(stValeurIni) Then stValeur = stValeurIni
                        If xmlnode.SelectSingleNode("Format") Is Nothing = False Then stFormat = xmlnode.SelectSingleNode("Format").InnerText
                    ElseIf stType = "2" Then 'Texte
                        If stValeur = "" Then stValeur = stValeurIni
                    End If
                    blRead = True
                    Exit For
                End If
            Next

            If blRead Then
                'Return formated value
                If stType = "1" Then Return Format(CInt(stValeur), stFormat)
                Return stValeur
            Else
                Return ""
            End If

        Catch ex As Xml.XmlException
            my_Standard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Lists every counter in the increment file as Name(Comment), the form
    ''' GetCounterSmartProperties accepts; elements without a Type child are not counters and are
    ''' left out. A missing file, or XML that fails to parse, gives an empty collection, which is
    ''' 1-based like every VB Collection.
    ''' </summary>
    Public Function GetAllCounterSmartProperties() As Collection
        'Return all of counter
        Dim _Collection As New Collection
        Dim stCommentaire As String = ""
        Dim stObj As String = GetXMLSetting("Variables", "DefaultPathIncrement", "%myCADtools%\SmartProperties\Templates\SmartProperties_Increment.xml", stLibraryVersion, "SmartProperties", "")
        If IO.File.Exists(stObj) = False Then Return _Collection
        Try
            'Load the Xml
            Dim _XmlDoc As New System.Xml.XmlDocument
            _XmlDoc.Load(stObj)

            'Read the Xml Node
            For Each xmlnode As Xml.XmlNode In _XmlDoc.DocumentElement.ChildNodes
                'Search for the good Node
                If xmlnode.SelectSingleNode("Type") Is Nothing = False Then 'For counter Security
                    Try
                        stCommentaire = xmlnode.SelectSingleNode("Commentaire").InnerText
                    Catch ex As Exception
                        stCommentaire = ""
                    End Try
                    ' A counter without a Commentaire child is listed as Name().
                    _Collection.Add(xmlnode.Name & "(" & stCommentaire & ")")
                End If
            Next
            Return _Collection
        Catch ex As Xml.XmlException
            my_Standard.myCAD_WriteErrInLog(ex, Err)
            Return _Collection
        End Try
    End Function

    ''' <summary>
    ''' Resolves an executable's full path into stPathName and returns True only if that file
    ''' exists. With a version, the folder is the registry value named after stPathName under the
    ''' product's versioned App Paths key; without one, it is the Path value of the Windows App
    ''' Paths entry for the file name. A folder that does not exist leaves stPathName empty.
    ''' </summary>
    Public Function GetExeTool(ByRef stPathName As String, Optional ByVal stVersion As String = "") As Boolean
        Try
            Dim stExeName As String = IO.Path.GetFileName(stPathName)
            stExeName = IO.Path.GetFileName(stPathName)
            Dim stDirectory As String
            If stVersion <> "" Then
                stDirectory = mcRegister.GetValue(clRegister.e_RootRegistry.LocalMachine, "SOFTWARE\Sysaza\PDMGateway " & stVersion & "\App Paths", stPathName)
            Else
                stDirectory = mcRegister.GetValue(clRegister.e_RootRegistry.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\" & stExeName, "Path")
            End If

            ' Example: Tool.exe with Path C:\Apps gives C:\Apps\Tool.exe; if C:\Apps is missing,
            ' stPathName becomes empty and the result is False.
            If IO.Directory.Exists(stDirectory) Then
                stPathName = IO.Path.Combine(stDirectory, stExeName)            'Nom Complet de l,executable
            Else
                stPathName = ""
            End If
            If IO.File.Exists(stPathName) Then
                Return True
            Else
                Return False
            End If
        Catch objException As Exception
            my_Standard.myCAD_WriteErrInLog(objException, Err)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as GetExeTool, except that the versioned App Paths key sits under the SolidWatch
    ''' product name.
    ''' </summary>
    Public Function GetSolidWatchExeTool(ByRef stPathName As String, Optional ByVal stVersion As String = "") As Boolean
        Try
            Dim stExeName As String = IO.Path.GetFileName(stPathName)
            stExeName = IO.Path.GetFileName(stPathName)
            Dim stDirectory As String
            If stVersion <> "" Then
                stDirectory = mcRegister.GetValue(clRegister.e_RootRegistry.LocalMachine, "SOFTWARE\Sysaza\SolidWatch " & stVersion & "\App Paths", stPathName)
            Else
                stDirectory = mcRegister.GetValue(clRegister.e_RootRegistry.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\" & stExeName, "Path")
            End If

            If IO.Directory.Exists(stDirectory) Then
                stPathName = IO.Path.Combine(stDirectory, stExeName)            'Nom Complet de l,executable
            Else
                stPathName = ""
            End If
            If IO.File.Exists(stPathName) Then
                Return True
            Else
                Return False
            End If
        Catch objException As Exception
            my_Standard.myCAD_WriteErrInLog(objException, Err)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs a Registration.exe, then reads the result it leaves in the VB settings store. The copy
    ''' in the Shared folder beside the application folder is preferred over the one in the
    ''' application folder, and a candidate counts only if IsValideFile accepts its size. The
    ''' executable's own file name is passed as the argument, and without an acceptable candidate
    ''' the result is False.
    ''' </summary>
    Public Function ProtectionmyCAD(Optional ByVal Silence As Boolean = False, Optional stApplicationFolder As String = "") As Boolean
        'Renvoie True si la licence reste ​​valide (juste la protection de la date d'expiration)
        Try

            Dim exeNamePrincipal As String = Application.ExecutablePath

            If stApplicationFolder = "" Then stApplicationFolder = IO.Path.GetDirectoryName(exeNamePrincipal)
            ' Example: an application folder C:\Prog\App\Bin gives C:\Prog\App, so the shared copy
            ' is looked for in C:\Prog\App\Shared.
            Dim sUserGoldGroup As String = System.IO.Directory.GetParent(stApplicationFolder).FullName
            'exemple : C:\Program Files\Raldelix\myCADtools\2012\Shared
            'exemple : C:\ProgramData\Sysaza\myCADtools 2012\Shared


            Dim LienPassportREGfic As String = IO.Path.Combine(sUserGoldGroup, "Shared")

            Dim sFileExePass As String = IO.Path.Combine(stApplicationFolder, "Registration.exe")      'passport Local
            Dim sFileExeGuard As String = IO.Path.Combine(LienPassportREGfic, "Registration.exe")    'password network
            'The network license is up to date
            If IsValideFile(sFileExeGuard) Then
                'The network license is up to date
                Me.mcStandard.SellExecute(sFileExeGuard, IO.Path.GetFileName(exeNamePrincipal), AppWinStyle.NormalFocus, True)
            ElseIf IsValideFile(sFileExePass) Then
                '******************************************************************************
                'Update of the password network by password local when the password network is Older
                '******************************************************************************
                Me.mcStandard.SellExecute(sFileExePass, IO.Path.GetFileName(exeNamePrincipal), AppWinStyle.NormalFocus, True)
            Else
                If Silence = True Then MsgBox("Protection not found", MsgBoxStyle.Exclamation)
                Return False
            End If


            '******************************************************************************
            'Retour OK / ERR Password
            '******************************************************************************

            If UCase(GetSetting("myCADTools", "Registration", "Using", "False")) = "TRUE" Then 'Connect no error
                ' Reached when the Using value that GetSetting reads from
                ' HKEY_CURRENT_USER\Software\VB and VBA Program Settings\myCADTools\Registration
                ' equals TRUE in any letter case; any other text, or no value at all, returns
                ' False.
                Return True
            Else
                'Connect Err
                Return False
            End If

        Catch ex As Exception
            my_Standard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Update Registration of the tool
    ''' </summary>
    ''' <param name="stVersion">Version</param>
    ''' <param name="stVaultname">EPDM Vault Name</param>
    ''' <param name="ePDMVault">EPDM Vault Name</param>
    ''' <param name="eShow">Show State : [No-Default] or [Show] or [Force the show of the Form]</param>
    ''' <param name="myCADmarket">ByPass inactivity check</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RegistrationsPDM(ByVal stVersion As String, stVaultname As String, ByVal ePDMVault As EPDM.Interop.epdm.IEdmVault11, ByVal eShow As enmShowRegistration, Optional ByVal myCADmarket As Boolean = False) As Boolean

        ' Synchronises the licence keys stored in the vault dictionary with the local licence
        ' service and reports whether a licence is valid. Stored keys the service does not know
        ' are written as temporary .Lynkey files, the service receives the vault ID and serial,
        ' CheckValidity runs, and the registration form may be shown with the check repeated
        ' afterwards. When the result is valid, or the form was forced, the service's current keys
        ' and serial are written back to the vault; the temporary files are deleted in every case.
        Dim _service As New Registrations.Service
        Dim PDM_ID_TODISPLAY As String
        Dim AxDictionnaryLicence As New Talsaro.EPDMCore.Library.DictionaryManagement(ePDMVault, "myPDMtools-Registrations", True)
        ' GetSettingFolder creates both folders when they are missing; the shared one is used only
        ' when a test file can be written into it.
        Dim FolderAllUsers As String = GetSettingFolder("Registrations", True)
        Dim Folder As String = GetSettingFolder("Registrations", False)
        Dim folderpath As String = ""
        Try

            ' Keys are stored as one text joined with |Serial|, the same join used when writing
            ' back below.
            Dim strEncriptedKeys = AxDictionnaryLicence.GetValue("SerialKeyCodes")
            Dim stPDM_SERIAL = mcStandard.DecodingText(AxDictionnaryLicence.GetValue("SerialPDM"), GetEncryptionKey)

            'Serial PDM
            'ID PDM
            PDM_ID_TODISPLAY = GetIDPDM(ePDMVault, False, AxDictionnaryLicence)

            Dim FolderPath1 As String = FolderAllUsers
            If CheckFolderAccessRights(FolderPath1) Then
                folderpath = FolderAllUsers
            Else
                folderpath = Folder
            End If

            Dim strfile As String
            Dim i As Integer = 1

            ' Each stored key the service does not already hold gets its own numbered file; an
            ' empty stored value still yields one empty element, which goes through the same
            ' check.
            For Each strEncriptedKey In Split(strEncriptedKeys, "|Serial|")
                If _service.CheckLicenseAlreadyExists(strEncriptedKey, False) = False Then
                    ' Colons and slashes in the current date-time text are replaced so the name is
                    ' a valid file name, and i keeps names unique within one call.
                    strfile = "EPDMData " & i & " - " & DateTime.Now.ToString.Replace(":", ".").Replace("/", "-")

                    ' The file holds the encoded key exactly as it is stored in the vault.
                    Dim fic_Lynkey As New IO.StreamWriter(IO.Path.Combine(folderpath, strfile & ".Lynkey"))
                    fic_Lynkey.Write(strEncriptedKey)
                    'Serial
                    fic_Lynkey.Close()
                    i += 1
                End If
            Next
            'Serial PDM
            _service.LocalePDMID = PDM_ID_TODISPLAY
            If stPDM_SERIAL = "000000000000000000000000" Then stPDM_SERIAL = ""
            _service.SerialSOLIDWORKSPDM = stPDM_SERIAL

            ' Reset so that a failing check does not leave the type from an earlier call.
            enTypeLicence = e_TypeLicence.None

            '---- Force the key setup type 
            Try
                Dim subKey As String = String.Format("SOFTWARE\Sysaza")
                Dim key As String = "SetupType"

                ' **** private sub to set key
                Dim new_key As String = "Sysaza"
                ' SetupType records a fixed name, or another one when myCADmarket is True,
                ' upper-cased, in the vendor key under HKEY_CURRENT_USER\SOFTWARE. The key is
                ' created when missing, and failures are only logged.
                If myCADmarket Then new_key = "myCADmarket"

                'set subkey and key where it may or may not already exist
                Dim regKey As Microsoft.Win32.RegistryKey

                'must have rights to edit current user registry
                'if you are in vista or 7 and are using visual studio you must 
                'be running as administrator just to test your code, in 7 anyway
                Dim currentUser As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
                regKey = currentUser.OpenSubKey(subKey, True)
                If regKey Is Nothing Then
                    regKey = currentUser.CreateSubKey("SOFTWARE\Sysaza")
                End If
                'set setting
                regKey.SetValue(key, new_key.ToUpper)

            Catch ex As Exception
                my_Standard.myCAD_WriteErrInLog(ex, Err)
            End Try


            'Check the license
            Dim ivalid As Registrations.Service.ValidityType = CheckValidity(_service, stVersion, stVaultname, PDM_ID_TODISPLAY)

            ' A failed check recomputes the vault ID from the database and server names and stores
            ' it, so a wrong stored ID is corrected; the result is not re-checked unless the form
            ' is shown below.
            If ivalid = Registrations.Service.ValidityType.NotValid Then
                PDM_ID_TODISPLAY = GetIDPDM(ePDMVault, True, AxDictionnaryLicence)
                'Serial PDM
                _service.LocalePDMID = PDM_ID_TODISPLAY
            End If

            ' AlwaysShow opens the form whatever the result, while ShowIfNoLicence opens it only
            ' after a failed check. Both re-run CheckValidity so that keys entered in the form
            ' count.
            If eShow = enmShowRegistration.AlwaysShow Then
                'dispay form registration
                _service.ShowFormLicenceInCheck = True
                _service.ShowLicense(True, True, "PDM Gateway", stVersion)

                'Update all Licenses
                ivalid = CheckValidity(_service, stVersion, stVaultname, PDM_ID_TODISPLAY)
            ElseIf ivalid = Registrations.Service.ValidityType.NotValid AndAlso eShow = enmShowRegistration.ShowIfNoLicence Then
                'dispay form registration
                _service.ShowFormLicenceInCheck = True
                _service.ShowLicense(True, True, "PDM Gateway", stVersion)

                'Update all Licenses
                ivalid = CheckValidity(_service, stVersion, stVaultname, PDM_ID_TODISPLAY)
            End If
            'Return the state of the registration

            '---- Force the key setup type if Gateway is Free Dll
            Try
                Dim subKey As String = String.Format("SOFTWARE\Sysaza")
                Dim key As String = "PDMGatewayTypeLicence"

                ' **** private sub to set key
                Dim new_key As String = "Suscription"
                ' Any result other than Free records SUSCRIPTION, upper-cased, as the licence type
                ' in the same vendor key.
                If ivalid = Registrations.Service.ValidityType.Free Then new_key = "FREE"

                'set subkey and key where it may or may not already exist
                Dim regKey As Microsoft.Win32.RegistryKey

                'must have rights to edit current user registry
                'if you are in vista or 7 and are using visual studio you must 
                'be running as administrator just to test your code, in 7 anyway
                Dim currentUser As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
                regKey = currentUser.OpenSubKey(subKey, True)
                If regKey Is Nothing Then
                    regKey = currentUser.CreateSubKey("SOFTWARE\Sysaza")
                End If
                'set setting
                regKey.SetValue(key, new_key.ToUpper)

            Catch ex As Exception
                my_Standard.myCAD_WriteErrInLog(ex, Err)
            End Try

            'Save Encrypted Licences Keys 
            If CType(ivalid, Boolean) Or eShow = enmShowRegistration.AlwaysShow Then
                ' CType turns the ValidityType into True for any non-zero value, so which results
                ' count as valid depends on that enum's numbers. A forced form writes back even
                ' after a failed check.
                Dim _strlicences = _service.GetEncryptedLicensesPDM()
                Dim _licences As String = ""
                For Each lic In _strlicences
                    If _licences = "" Then
                        _licences = lic
                    Else
                        _licences &= "|Serial|" & lic
                    End If
                Next
                ' Joined with |Serial| so that the split at the start of the next call gives back
                ' the same keys.
                AxDictionnaryLicence.SetValue("SerialKeyCodes", _licences)
                AxDictionnaryLicence.SetValue("SerialPDM", mcStandard.EncodingText(_service.SerialSOLIDWORKSPDM, GetEncryptionKey))

                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            my_Standard.myCAD_WriteErrInLog(ex, Err)
            Return False
        Finally
            ' The .Lynkey files live only for this call: every file in the chosen folder whose
            ' name starts with EPDMData is deleted, including any left by earlier runs. If
            ' folderpath is still empty because an error came first, GetFiles throws and the error
            ' is logged.
            Try 'Delete old file
                For Each fi As String In IO.Directory.GetFiles(folderpath)
                    Try
                        If Left(IO.Path.GetFileName(fi), 8) = "EPDMData" Then IO.File.Delete(fi)
                    Catch ex As Exception

                    End Try
                Next
            Catch ex As Exception
                my_Standard.myCAD_WriteErrInLog(ex, Err)
            End Try

        End Try
    End Function

    ''' <summary>
    ''' Tries licence kinds in a fixed order and stops at the first one that is not NotValid:
    ''' Standard under the first product name, Standard under the second, then Express, Migration,
    ''' Documentation, and last the suite-wide licence. Standard and the suite licence set
    ''' ePDMGatewayFull, Migration sets ePDMGatewayAllExport, Documentation sets ePDMGatewayDoc and
    ''' Express sets ePDMGatewayExpress. When every check fails, NotValid is returned and
    ''' enTypeLicence keeps its previous value; the export count filled by CheckToolPDM is
    ''' discarded.
    ''' </summary>
    Private Function CheckValidity(sw As Registrations.Service, stVersion As String, stVaultname As String, stMacAddress As String) As Registrations.Service.ValidityType
        Dim nbExported As Integer

        'Find the Maintenance
        Dim _ValidityType As Registrations.Service.ValidityType = sw.CheckToolPDM("ePDM Gateway", "Standard", stVersion, nbExported, stVaultname, stMacAddress, False)
        'Need to release TypeName
        If _ValidityType = Registrations.Service.ValidityType.NotValid Then _ValidityType = sw.CheckToolPDM("PDM Gateway", "Standard", stVersion, nbExported, stVaultname, stMacAddress, False)
        If _ValidityType = Registrations.Service.ValidityType.NotValid Then
            _ValidityType = sw.CheckToolPDM("ePDM Gateway", "Express", stVersion, nbExported, stVaultname, stMacAddress, False)
            If _ValidityType <> Registrations.Service.ValidityType.NotValid Then
                enTypeLicence = e_TypeLicence.ePDMGatewayExpress
                Return _ValidityType
            End If
            _ValidityType = sw.CheckToolPDM("ePDM Gateway", "Migration", stVersion, nbExported, stVaultname, stMacAddress, False)
            If _ValidityType <> Registrations.Service.ValidityType.NotValid Then
                enTypeLicence = e_TypeLicence.ePDMGatewayAllExport
                Return _ValidityType
            End If
            _ValidityType = sw.CheckToolPDM("ePDM Gateway", "Documentation", stVersion, nbExported, stVaultname, stMacAddress, False)
            If _ValidityType <> Registrations.Service.ValidityType.NotValid Then
                enTypeLicence = e_TypeLicence.ePDMGatewayDoc
                Return _ValidityType
            End If


            _ValidityType = sw.CheckToolPDM("myPDMtools", "all", stVersion, nbExported, stVaultname, stMacAddress, False)
            If _ValidityType <> Registrations.Service.ValidityType.NotValid Then
                enTypeLicence = e_TypeLicence.ePDMGatewayFull
            End If

        Else
            enTypeLicence = e_TypeLicence.ePDMGatewayFull
        End If
        Return _ValidityType

    End Function


    ''' <summary>
    ''' True when a file can be created and deleted in PathFolder, creating the folder first if
    ''' needed. Any exception returns False with its message in stComment, while a folder that
    ''' cannot be created returns False with stComment unchanged.
    ''' </summary>
    Private Function CheckFolderAccessRights(ByVal PathFolder As String, Optional ByRef stComment As String = "") As Boolean
        'Si le dossier n'existe pas..
        If IO.Directory.Exists(PathFolder) = False AndAlso mcIO.CreateFolder(PathFolder) = False Then Return False
        ' A random file name keeps the test from overwriting an existing file.
        Dim strFile As String = IO.Path.Combine(PathFolder, IO.Path.GetRandomFileName())

        Try
            Dim fs As IO.StreamWriter

            fs = New IO.StreamWriter(strFile, False)

            If fs Is Nothing Then Return False

            fs.Close()
            fs.Dispose()

            'Efface le fichier
            IO.File.Delete(strFile)

        Catch objException As UnauthorizedAccessException
            stComment = objException.Message
            Return False

        Catch objException As Exception
            stComment = objException.Message
            Return False

        End Try
        Return True
    End Function

    ''' <summary>
    ''' Returns the vendor subfolder for ApplicationName under local application data, or under
    ''' common application data when AllUsers is True, creating it when missing. If anything throws,
    ''' the user's temporary folder is returned instead.
    ''' </summary>
    Private Function GetSettingFolder(ByVal ApplicationName As String, Optional ByVal AllUsers As Boolean = False) As String
        Try
            Dim docPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
            If AllUsers Then docPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
            docPath = IO.Path.Combine(docPath, "Raldelix\" & ApplicationName)
            If IO.Directory.Exists(docPath) = False Then mcIO.CreateFolder(docPath)
            Return docPath
        Catch ex As Exception
            Return My.Computer.FileSystem.SpecialDirectories.Temp
        End Try
    End Function

    ''' <summary>
    ''' Get the type of the current product
    ''' </summary>
    ''' <param name="stApplicationFolder">Empty if current product</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTypeProduct(Optional ByVal stApplicationFolder As String = "") As e_TypeProduct
        ' Returns SolidWatch when the last segment of the parent of the application folder is
        ' SolidWatch followed by a space and stLibraryVersion; otherwise, and also on error, it
        ' returns myCADTools. Example: C:\Prog\SolidWatch 2026\Bin with library version 2026 gives
        ' SolidWatch.
        Try
            Dim exeNamePrincipal As String = Application.ExecutablePath
            If stApplicationFolder = "" Then stApplicationFolder = IO.Path.GetDirectoryName(exeNamePrincipal)
            Dim _array As String() = Split(System.IO.Directory.GetParent(stApplicationFolder).FullName, "\")
            If _array(_array.Length - 1) = "SolidWatch " & stLibraryVersion Then
                Return e_TypeProduct.SolidWatch
            Else
                Return e_TypeProduct.myCADTools
            End If

        Catch ex As Exception
            my_Standard.myCAD_WriteErrInLog(ex, Err)
            Return e_TypeProduct.myCADTools
        End Try
    End Function

    ''' <summary>
    ''' Reads name:=value tokens into an s_Arguments, ignoring tokens without :=, unknown names, and
    ''' letter case in names; a later token with the same name overwrites an earlier one. A
    ''' single-element array, such as one holding only the program path, returns the defaults:
    ''' PathLoadFile None and both Booleans False. On error the Catch logs and returns an empty
    ''' structure with PathLoadFile Nothing rather than the defaults.
    ''' </summary>
    Public Function GetArguments(ByVal stAllArgs() As String) As s_Arguments
        Try
            Dim _arg As s_Arguments = New s_Arguments With {.PathLoadFile = "None", .SettingMode = False, .Visible = False}
            If stAllArgs.Length = 1 Then Return _arg

            'read all arguments
            For Each args As String In stAllArgs
                If InStr(args, ":=") > 0 Then
                    Dim nameValue As String() = mcStrings.Split(args, ":=")
                    Dim name As String = nameValue(0).ToLower
                    ' Values are lowercased too, so PathLoadFile:=C:\Data\A.xml is stored as
                    ' c:\data\a.xml.
                    Dim value As String = nameValue(1).ToLower
                    Select Case name
                        Case "pathloadfile"
                            _arg.PathLoadFile = value
                        Case "settingmode"
                            ' The text is converted to Boolean: true and false work, while any
                            ' other text throws and sends control to the Catch.
                            _arg.SettingMode = value
                        Case "visible"
                            _arg.Visible = value
                        Case "pathloadselectfileandfolder"
                            _arg.PathLoadSelectFileAndFolder = value
                        Case "pathxmlreport"
                            _arg.PathXMLReport = value
                        Case "pathtoolfile" 'for migration
                            _arg.PathToolFile = value
                    End Select
                End If
            Next

            Return _arg

        Catch ex As Exception
            my_Standard.myCAD_WriteErrInLog(ex, Err)
            'Return another structure
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the lowercased value of the first token whose name matches name in any letter case.
    ''' An empty string is returned when none matches or only one argument is given, and an error
    ''' returns Nothing.
    ''' </summary>
    Public Function GetArguments(ByVal stAllArgs() As String, ByVal name As String) As String
        Try
            Dim _arg As s_Arguments = New s_Arguments With {.PathLoadFile = "None", .SettingMode = False, .Visible = False}
            If stAllArgs.Length = 1 Then Return ""

            'read all arguments
            For Each args As String In stAllArgs
                If InStr(args, ":=") > 0 Then
                    Dim nameValue As String() = mcStrings.Split(args, ":=")
                    Dim _name As String = nameValue(0).ToLower
                    Dim value As String = nameValue(1).ToLower
                    If _name.ToLower = name.ToLower Then Return value
                End If
            Next

            Return ""

        Catch ex As Exception
            my_Standard.myCAD_WriteErrInLog(ex, Err)
            'Return another structure
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the SolidWorks major year as text. With a PDM version the year is computed from its
    ''' major number; without one, the registry is searched from the newest listed release downward
    ''' for its Setup key. Unknown is returned when nothing matches or the conversion fails.
    ''' </summary>
    Private Function GetSolidWorksVersion(_PDM_version As String) As String
        Try

            If String.IsNullOrEmpty(_PDM_version) Then
                For Each sVersion As String In New String() {"2025", "2024", "2023", "2022", "2021", "2020", "2019", "2018", "2017", "2016", "2015", "2015", "2014", "2013", "2012", "2011", "2010", "2009", "2008", "2007", "2006", "2005", "2004", "2003", "2001Plus", "2001", "2000", "99", "98Plus", "98", "97Plus", "97", "96", "95"}
                    If mcRegister.KeyExist(clRegister.e_RootRegistry.LocalMachine, String.Format("Software\SolidWorks\SolidWorks {0}\Setup", sVersion)) Then
                        Return sVersion
                    End If
                Next
            Else
                ' Example: PDM version 30.2 has major number 30, and 30 + 1992 gives 2022.
                Return CStr((CDbl(_PDM_version.Split(New Char() {"."c})(0))) + 1992)
            End If

        Catch ex As Exception

        End Try
        Return "Unknown"
    End Function

    ''' <summary>
    ''' The Serial Number value of the SolidWorks Security key in the local machine hive, as
    ''' returned by clRegister.
    ''' </summary>
    Public Function GetSolidWorksSerial() As String
        Return mcRegister.GetValue(clRegister.e_RootRegistry.LocalMachine, "SOFTWARE\SolidWorks\Security", "Serial Number")
    End Function

    ''' <summary>
    ''' Name of the first processor from the hardware description key: Unknown when the key is
    ''' missing, and an empty string when the value is missing.
    ''' </summary>
    Private Function GetProcessorInfo() As String
        Dim oReg As Microsoft.Win32.RegistryKey
        oReg = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("HardWare\Description\System\CentralProcessor\0", False)
        Dim ProcessorName As String = "Unknown"
        Try
            If oReg IsNot Nothing Then
                ProcessorName = oReg.GetValue("ProcessorNameString", "")
                oReg.Close()
            End If
        Catch ex As Exception

        End Try
        Return ProcessorName
    End Function

    ''' <summary>
    ''' Always fills Unknown and the text 0, whatever the hardware, and ToolStat sends these values
    ''' as they are.
    ''' </summary>
    Private Function GetGraphicsCardInfos(ByRef _Name As String, ByRef _Ram As String) As Boolean
        Try
            _Name = "Unknown"
            _Ram = 0
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Accepts a file by size alone: Fix(Length / 102400) must equal 6, so only lengths from
    ''' 614,400 to 716,799 bytes pass. A missing file or an error returns False.
    ''' </summary>
    Private Function IsValideFile(ByVal stPathFile As String) As Boolean
        Try
            If IO.File.Exists(stPathFile) = False Then Return False
            Dim Finfo As New IO.FileInfo(stPathFile)
            If Fix(Finfo.Length / 102400) <> 6 Then Return False
            Return True
        Catch ex As Exception
            'Error in file'.
        End Try
    End Function
    ''' <summary>
    ''' Builds the key passed to EncodingText and DecodingText for the vault dictionary values by
    ''' picking characters of the fixed string at fixed offsets shifted by myRandom. The result
    ''' depends only on that string and myRandom, not on the date.
    ''' </summary>
    Private Function GetEncryptionKey() As String
        Dim _enc As String = "ENCRYPTION_KEY_PLACEHOLDER_ENCRYPTION_KEY_PLACEHOLDER_0123456789ABCD"

        'Mixer la clé d'encryptage avec la date du jour
        Dim myRandom As Integer = CInt(Rnd() ^ Math.Cos(Math.PI / 2) * 2)
        ' Math.Cos(Math.PI / 2) is about 6e-17, so any non-zero Rnd value raised to it rounds to 1
        ' and myRandom is 2. The key therefore comes out the same on each call, which lets values
        ' encoded earlier decode now; each call still advances the VB random sequence.
        Dim myKeyDate As String = _enc.Substring(myRandom + 24, 1) & _enc.Substring(myRandom + 35, 1) & _
                                    _enc.Substring(myRandom + 14, 1) & _enc.Substring(myRandom + 10, 1) & _
                                    _enc.Substring(myRandom + 35, 1) & _enc.Substring(myRandom + 22, 2) & _
                                    _enc.Substring(myRandom + 43, 1) & _enc.Substring(myRandom + 56, 1) & _
                                    _enc.Substring(myRandom + 15, 1)
        ' The ten picked characters are returned from index myRandom on, so with myRandom at 2 the
        ' key is their last eight.
        Return myKeyDate.Substring(myRandom, 1) & myKeyDate.Substring(myRandom + 1)
    End Function

    ''' <summary>
    ''' Maps the language option to a code: Fr, en and de map directly, and none goes through the
    ''' current culture's two-letter name, keeping de, en, es and fr and turning anything else into
    ''' en. A value outside the enum matches no case and returns Nothing.
    ''' </summary>
    Public Function GetLangageWindows() As String
        Try

            'Language of translation
            Select Case olanguageOptions
                Case e_Languages.en
                    Return "en"
                Case e_Languages.Fr
                    Return "fr"
                Case e_Languages.de
                    Return "de"
                Case e_Languages.none
                    Select Case System.Globalization.CultureInfo.CurrentCulture.TwoLetterISOLanguageName
                        Case "de"
                            Return "de"
                        Case "en"
                            Return "en"
                        Case "es"
                            Return "es"
                        Case "fr"
                            Return "fr"
                        Case Else
                            Return "en"
                    End Select
            End Select
        Catch ex As Exception
            my_Standard.myCAD_WriteErrInLog(ex, Err)
            Return "en"
        End Try
    End Function

    ''' <summary>
    ''' Shared translation document read by Traduction and Traduction2. LoadXml and LoadXmlFromPath
    ''' replace its content, and CheckPassword restores a copy after its form closes.
    ''' </summary>
    Private xmlNLSDoc As New System.Xml.XmlDocument
    ''' <summary>
    ''' Document under construction for CreateXmlTraduction and CreateXmlTraductionUserControl.
    ''' SaveXMLSetting and GetXMLSetting declare a local variable of the same name and never touch
    ''' this field.
    ''' </summary>
    Private xmlDoc As New System.Xml.XmlDocument

#Region "Functions to add StatTools"
    ''' <summary>
    ''' Writes one value to DataSettings.xml as an XML root, an xmlKey section and a Name entry,
    ''' creating the folder, file, section and entry as needed and overwriting an existing entry.
    ''' Paths inside Value are first turned into special-folder tokens, which GetXMLSetting expands
    ''' back. Errors are logged, not raised.
    ''' </summary>
    Public Sub SaveXMLSetting(ByVal xmlKey As String, ByVal Name As String, ByVal Value As String, Optional ByVal Version As String = "", Optional ByVal ProductName As String = "", Optional ByVal XmlPathFolder As String = "")
        Try
            Dim docPath As String = mcIO.GetUserDataFolderPath2(Version, ProductName, Nothing)
            Dim xmlFile = IO.Path.Combine(docPath, "DataSettings.xml")

            ' An explicit folder overrides the version and product folder.
            If XmlPathFolder <> "" Then
                xmlFile = IO.Path.Combine(XmlPathFolder, "DataSettings.xml")
                If IO.Directory.Exists(XmlPathFolder) = False Then mcIO.CreateFolder(XmlPathFolder)
            Else
                If IO.Directory.Exists(mcIO.GetUserDataFolderPath2(Version, ProductName, Nothing)) = False Then mcIO.CreateFolder(mcIO.GetUserDataFolderPath2(Version, ProductName, Nothing))
            End If
            Dim xmlNode As System.Xml.XmlNode
            Dim xmlDoc As New System.Xml.XmlDocument

            If IO.File.Exists(xmlFile) = True Then
                xmlDoc.Load(xmlFile)
                xmlNode = xmlDoc.DocumentElement
            Else
                ' A new file gets the XML root with a Type attribute naming the application, the
                ' same root GetXMLSetting reads from.
                xmlNode = xmlDoc.CreateNode(Xml.XmlNodeType.Element, "XML", "")
                xmlDoc.AppendChild(xmlNode)
                Dim XmlAttribute As System.Xml.XmlAttribute = xmlDoc.CreateAttribute("Type")
                XmlAttribute.Value = "Settings " & Application.ProductName
                xmlNode.Attributes.Append(XmlAttribute)
            End If

            'Connect sur un sous nud
            If xmlKey <> "" Then
                ' xmlKey and Name are used as XPath expressions, so they must be plain element
                ' names; dotted names such as swfcbStatTools.Checked are valid.
                Dim xmlSubNode As System.Xml.XmlNode = xmlNode.SelectSingleNode(xmlKey)
                If xmlSubNode Is Nothing Then
                    xmlSubNode = xmlDoc.CreateNode(Xml.XmlNodeType.Element, xmlKey, "")
                    xmlNode.AppendChild(xmlSubNode)
                End If
                xmlNode = xmlSubNode
            End If
            'Cherche si le noeud existe
            Dim xmlSubNode2 As System.Xml.XmlNode = xmlNode.SelectSingleNode(Name)
            If xmlSubNode2 Is Nothing Then
                xmlSubNode2 = xmlDoc.CreateNode(Xml.XmlNodeType.Element, Name, "")
                xmlNode.AppendChild(xmlSubNode2)
            End If
            xmlSubNode2.InnerText = mcIO.ReplacePathToSpecialFolder(Value)
            xmlDoc.Save(xmlFile)
        Catch ex As Exception
            my_Standard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a stored setting by searching DataSettings.xml files in order: the user file for
    ''' Version (or the one in XmlPathFolder when that folder exists), then the user file of the
    ''' previous version, then the all-users file. A missing file, section or entry moves the search
    ''' to the next file, and when all fail the default Value is returned. Every result, defaults
    ''' included, passes through ReplaceSpecialFolderToPath, and an exception returns an empty
    ''' string rather than the default.
    ''' </summary>
    Public Function GetXMLSetting(ByVal xmlKey As String, ByVal Name As String, Optional ByVal Value As String = "", Optional ByVal Version As String = "", Optional ByVal ProductName As String = "", Optional ByVal XmlPathFolder As String = "") As String
        Try
            'Recherche dans le dossier utilisateur
            Dim docPath As String = mcIO.GetUserDataFolderPath2(Version, ProductName, Nothing)
            Dim xmlFile = IO.Path.Combine(docPath, "DataSettings.xml")

            If IO.Directory.Exists(XmlPathFolder) Then
                xmlFile = IO.Path.Combine(XmlPathFolder, "DataSettings.xml")
            End If

            'Recherche dans le dossier utilisateurs
            Dim comPath As String = mcIO.GetAllUserDataFolderPath2(Version, ProductName, Nothing)
            Dim xmlFileComon = IO.Path.Combine(comPath, "DataSettings.xml")

            Dim xmlNode As System.Xml.XmlNode
            Dim xmlDoc As New System.Xml.XmlDocument

            Dim blSearchCommonPath As Boolean = False
            Dim blLoop1 As Boolean = False


            Dim _CurrentVersion As Integer
            ' Example: Version 2026 gives a current version of 2026 and a previous one of 2025; an
            ' empty Version uses the major part of the application version in the same way.
            If Version = "" Then _CurrentVersion = CInt(Application.ProductVersion.Split("."c)(0)) Else _CurrentVersion = Val(Version)
            Dim LastVersion As Integer = _CurrentVersion - 1

            ' The first file found is searched even if it lacks the section; only then does the
            ' search move on through Loop1.
            If IO.File.Exists(xmlFile) Then
                xmlDoc.Load(xmlFile)
                xmlNode = xmlDoc.DocumentElement
            Else
                'Change xmlFile if the last xmlFile Exist
Loop1:
                'Test local User variable in older version
                If blLoop1 = False Then
                    ' The previous-version user file is tried once. blLoop1 keeps a second GoTo
                    ' Loop1 from trying it again and sends the search to the all-users file.
                    xmlFile = IO.Path.Combine(mcIO.GetUserDataFolderPath2(LastVersion, ProductName, Nothing), "DataSettings.xml")
                    If IO.File.Exists(xmlFile) Then
                        xmlDoc.Load(xmlFile)
                        xmlNode = xmlDoc.DocumentElement
                        blLoop1 = True
                        GoTo Search
                    End If
                End If

                'Test in Common AllUser Path
                blSearchCommonPath = True
                ' From here on blSearchCommonPath is True, so a missing section or entry returns
                ' the default instead of looping again.
                If IO.File.Exists(xmlFileComon) Then
                    xmlDoc.Load(xmlFileComon)
                    xmlNode = xmlDoc.DocumentElement
                Else
                    Return mcIO.ReplaceSpecialFolderToPath(Value)
                End If
            End If

Search:
            ' An empty xmlKey reads Name directly under the root.
            If xmlKey <> "" Then
                Dim xmlSubNode As System.Xml.XmlNode = xmlNode.SelectSingleNode(xmlKey)
                If xmlSubNode Is Nothing = False Then
                    xmlNode = xmlSubNode
                Else
                    If blSearchCommonPath = False Then
                        GoTo Loop1
                    Else
                        Return mcIO.ReplaceSpecialFolderToPath(Value)
                    End If
                End If
            End If
            Dim xmlSubNode2 As System.Xml.XmlNode = xmlNode.SelectSingleNode(Name)
            If xmlSubNode2 Is Nothing Then
                If blSearchCommonPath = False Then
                    GoTo Loop1
                Else
                    Return mcIO.ReplaceSpecialFolderToPath(Value)
                End If
            Else
                Value = xmlSubNode2.InnerText
            End If
            Return mcIO.ReplaceSpecialFolderToPath(Value)
        Catch ex As Exception
            my_Standard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try

    End Function

#End Region


    ''' <summary>
    ''' Shows the password form only when the password option is ticked in the settings for Version
    ''' and ProductName, and returns False when the form closes without OK. xmlNLSDoc is cloned
    ''' first and the clone is put back afterwards, so any change made to the shared translations
    ''' while the form, which receives this instance, is open is discarded. An exception is logged
    ''' and the function ends with its default False.
    ''' </summary>
    Public Function CheckPassword(Optional ByVal Version As String = "",
                                Optional ByVal ProductName As String = "myCADpassport",
                    Optional OwnerForm As System.Windows.Forms.Form = Nothing,
                    Optional ByRef oLog As System.IO.StreamWriter = Nothing) As Boolean
        'returns True if password is OK else return False
        Try
            If Version = "" Then Version = stLibraryVersion
            Dim WcXmlNLSDoc As System.Xml.XmlDocument = xmlNLSDoc.Clone
            Dim _Param_CheckPass_pwd_Used As Boolean

            ' The stored text is converted to Boolean; the default, False.ToString, gives False
            ' when the setting is absent.
            _Param_CheckPass_pwd_Used = GetXMLSetting("Settings", "swfCbPasswordTools.Checked", False.ToString, Version, ProductName, "")
            If _Param_CheckPass_pwd_Used = True Then 'Module checked
                Dim _GestPASS As New swfformPassword(stLibraryVersion, Me)

                If _GestPASS.ShowDialog(OwnerForm) <> System.Windows.Forms.DialogResult.OK Then
                    _GestPASS.Dispose()
                    xmlNLSDoc = WcXmlNLSDoc.Clone
                    Return False
                Else
                    _GestPASS.Dispose()
                End If
            End If
            xmlNLSDoc = WcXmlNLSDoc.Clone
            Return True
        Catch ex As Exception
            my_Standard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Function

    ''' <summary>
    ''' Creates a new log in the ePDMGatewayLogFiles folder under %Temp% and returns an open writer
    ''' with AutoFlush on, after deleting logs older than five days. The name is the tool name plus
    ''' a timestamp to the second, so two calls with the same name in the same second target the
    ''' same file. The caller owns the writer and must close it; Nothing is returned on failure.
    ''' </summary>
    Public Function CreateTempLogFile(Optional ByVal stName As String = "",
                                      Optional ByVal stVersion As String = "") As System.IO.StreamWriter
        'Create the log file 
        Try
            'Delete Old file 
            'Save log file in the Temp dir
            DeleteTempLogFile()
            If stName = "" Then stName = Application.ProductName
            Dim NameFile As String = stName & " " & Format(Now, "yyyy-MM-dd HH.mm.ss") & ".log"

            NameFile = NameFile.Replace(":", ".")
            NameFile = NameFile.Replace("Z", "")
            Dim DirPath As String = IO.Path.Combine(System.Environment.GetEnvironmentVariable("Temp"), "ePDMGatewayLogFiles")
            ' The folder is created on first use; DeleteTempLogFile above has already run and
            ' silently skipped the missing folder.
            If IO.Directory.Exists(DirPath) = False Then System.IO.Directory.CreateDirectory(DirPath)
            Dim filepath As String = IO.Path.Combine(DirPath, NameFile)
            'Create File
            Dim file As New System.IO.StreamWriter(filepath, False)

            'Header
            Dim Header As String = stName
            If stVersion <> "" Then
                Header &= " - v " & stVersion
            Else
                Header &= Space(10)
            End If
            Dim headerLog As String = "Date : " & Date.Now.ToString & " "
            ' The first writer only creates or empties the file; it is closed and the file is
            ' reopened in append mode for the header lines.
            file.Close()
            Dim pLogFile As New System.IO.StreamWriter(filepath, True) With {.AutoFlush = True}
            pLogFile.WriteLine(Header)
            pLogFile.WriteLine(headerLog)
            ' The separator is twice the header length, so a 12-character header gets 24 dashes.
            pLogFile.WriteLine(StrDup(Len(Header) * 2, "-"))

            Return pLogFile

        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Deletes the .log files in ePDMGatewayLogFiles that were created more than intNbDay days ago.
    ''' OADate values count days, so the difference is in days with fractions: at the default of 5,
    ''' a file 5.5 days old is deleted and one 4.9 days old is kept. A missing folder or any error
    ''' ends the sweep silently.
    ''' </summary>
    Public Sub DeleteTempLogFile(Optional ByVal intNbDay As Integer = 5)
        Try


            'Delete Old file 
            Dim FilePath As String = IO.Path.Combine(System.Environment.GetEnvironmentVariable("Temp"), "ePDMGatewayLogFiles")
            'Get All Files 
            For Each CurrentFile As String In System.IO.Directory.GetFiles(FilePath, "*.log")
                Dim FileCreated As Date = System.IO.File.GetCreationTime(CurrentFile)
                ' Example: a file created 5.5 days ago gives a difference of 5.5, which is over
                ' the default 5, so it is deleted.
                If Now.ToOADate - FileCreated.ToOADate > intNbDay Then
                    System.IO.File.Delete(CurrentFile)
                End If
            Next

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Translate the controls of a form
    ''' </summary>
    ''' <param name="oControlParent">Control to translate</param>
    ''' <param name="oForm">Form of the control</param>
    ''' <param name="oToolTip">ToolTip of the form</param>
    ''' <remarks></remarks>
    Public Sub TraductionsForm(ByVal oControlParent As System.Windows.Forms.Control, ByVal oForm As System.Windows.Forms.Control, Optional ByVal oToolTip As ToolTip = Nothing)
        ' Translates a control and, recursively, its children from xmlNLSDoc, using labels of the
        ' form FormName.ControlName.Text or .ToolTip, with sub-items adding their own name
        ' segment. The branch is chosen by exact type name, so a class derived from a standard
        ' control goes to Case Else. Text is assigned straight from Traduction, which returns an
        ' empty string for a missing label, so a label missing from the file blanks the text. An
        ' error is logged and ends the walk below the control where it happened.
        Try
            Dim oTabControl As System.Windows.Forms.TabControl
            Dim olstView As System.Windows.Forms.ListView
            Dim oCheckBox As System.Windows.Forms.CheckBox
            Dim oControl As System.Windows.Forms.Control
            Dim oContextMenuStrip As System.Windows.Forms.ContextMenuStrip
            Dim oMenuStrip As System.Windows.Forms.MenuStrip
            Dim oToolStrip As System.Windows.Forms.ToolStrip
            Dim stToolTip As String
            Dim stFormName As String = oForm.Name

            ' Example: button btnOk on form frmMain looks up frmMain.btnOk.Text and, when a
            ' tooltip component is given, frmMain.btnOk.ToolTip.
            Select Case oControlParent.GetType.Name
                Case "UserPanel"
                    oControlParent.Text = Traduction(stFormName & "." & oControlParent.Name & ".Text")
                Case "TabControl"
                    oTabControl = oControlParent
                    ' Tab pages are keyed by the tab control and page names, for instance
                    ' frmMain.tabMain.tpGeneral.Text.
                    For Each oControl In oTabControl.TabPages
                        oControl.Text = Traduction(stFormName & "." & oTabControl.Name & "." & oControl.Name & ".Text")
                        If oToolTip IsNot Nothing Then
                            stToolTip = Traduction(stFormName & "." & oTabControl.Name & "." & oControl.Name & ".ToolTip")
                            If stToolTip <> "" Then oToolTip.SetToolTip(oControl, stToolTip)
                        End If
                    Next
                Case "ListView"
                    olstView = oControlParent
                    For Each oColumnHeader As System.Windows.Forms.ColumnHeader In olstView.Columns
                        ' Columns are keyed by position: the first column of lvFiles uses
                        ' frmMain.lvFiles.0.Text, so reordering columns changes which label each
                        ' one takes.
                        oColumnHeader.Text = Traduction(stFormName & "." & olstView.Name & "." & oColumnHeader.Index.ToString & ".Text")
                    Next
                    If olstView.Groups IsNot Nothing Then
                        Dim iGroup As Integer = 0
                        For Each oGroup As System.Windows.Forms.ListViewGroup In olstView.Groups
                            ' Groups are keyed by position in the same way, under
                            ' .Groups.N.Header.
                            oGroup.Header = Traduction(stFormName & "." & olstView.Name & ".Groups." & iGroup & ".Header")
                            iGroup += 1
                        Next
                    End If
                    If olstView.ContextMenuStrip IsNot Nothing Then
                        ' The jump translates the list view's context menu with the
                        ' ContextMenuStrip code. Since oControlParent now points at the menu, the
                        ' final loop walks the menu's child controls instead of the list view's.
                        oControlParent = olstView.ContextMenuStrip
                        GoTo ContextMenuStrip
                    End If
                Case "ToolStrip"
                    oToolStrip = oControlParent
                    For Each oToolStripItem As System.Windows.Forms.ToolStripItem In oToolStrip.Items
                        ' Both Text and ToolTipText are set for every item, separators included,
                        ' so an item without a label gets empty text.
                        oToolStripItem.Text = Traduction(stFormName & "." & oToolStrip.Name & "." & oToolStripItem.Name & ".Text")
                        oToolStripItem.ToolTipText = Traduction(stFormName & "." & oToolStrip.Name & "." & oToolStripItem.Name & ".ToolTipText")
                    Next
                Case "ContextMenuStrip"
ContextMenuStrip:
                    oContextMenuStrip = oControlParent
                    For Each oItem As Object In oContextMenuStrip.Items
                        ' Only menu items are translated here; separators and other item types are
                        ' skipped, and RecurciveGetMenuStrip handles the submenus.
                        If oItem.GetType.Name = "ToolStripMenuItem" Then
                            Dim oToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem = oItem
                            oToolStripMenuItem.Text = Traduction(stFormName & "." & oContextMenuStrip.Name & "." & oToolStripMenuItem.Name & ".Text")
                            oToolStripMenuItem.ToolTipText = Traduction(stFormName & "." & oContextMenuStrip.Name & "." & oToolStripMenuItem.Name & ".ToolTipText")
                            RecurciveGetMenuStrip(oToolStripMenuItem, stFormName & "." & oContextMenuStrip.Name)
                        End If
                    Next
                Case "MenuStrip"
                    oMenuStrip = oControlParent
                    For Each oToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem In oMenuStrip.Items
                        If oToolStripMenuItem.GetType.Name = "ToolStripMenuItem" Then
                            oToolStripMenuItem.Text = Traduction(stFormName & "." & oMenuStrip.Name & "." & oToolStripMenuItem.Name & ".Text")
                            oToolStripMenuItem.ToolTipText = Traduction(stFormName & "." & oMenuStrip.Name & "." & oToolStripMenuItem.Name & ".ToolTipText")
                            RecurciveGetMenuStrip(oToolStripMenuItem, stFormName & "." & oMenuStrip.Name)
                        End If
                    Next
                Case "CheckBox"
                    oCheckBox = oControlParent
                    If CStr(oCheckBox.Tag) <> "No translation" Then
                        ' Check boxes shown as buttons keep their text, but their tooltip is still
                        ' translated.
                        If oCheckBox.Appearance = System.Windows.Forms.Appearance.Normal Then
                            oCheckBox.Text = Traduction(stFormName & "." & oCheckBox.Name & ".Text")
                        End If
                        If oToolTip IsNot Nothing Then
                            stToolTip = Traduction(stFormName & "." & oCheckBox.Name & ".ToolTip")
                            If stToolTip <> "" Then oToolTip.SetToolTip(oCheckBox, stToolTip)
                        End If
                    End If
                ' For these types the text is left untouched, so a text box keeps its content;
                ' only a tooltip is looked up.
                Case "CheckedListBox", "ProgressBar", "TreeView", "TextBox", "Panel", "FlowLayoutPanel", "SplitContainer", "TableLayoutPanel", "SplitterPanel", "ToolStripSeparator", "ListBox", "PictureBox", "NumericUpDown", "DateTimePicker"
                    If oToolTip IsNot Nothing Then
                        stToolTip = Traduction(stFormName & "." & oControlParent.Name & ".ToolTip")
                        If stToolTip <> "" Then oToolTip.SetToolTip(oControlParent, stToolTip)
                    End If
                ' A Tag of No translation keeps the control's text and tooltip unchanged.
                Case Else
                    If CStr(oControlParent.Tag) <> "No translation" Then
                        oControlParent.Text = Traduction(stFormName & "." & oControlParent.Name & ".Text")
                        If oToolTip IsNot Nothing Then
                            stToolTip = Traduction(stFormName & "." & oControlParent.Name & ".ToolTip")
                            If stToolTip <> "" Then oToolTip.SetToolTip(oControlParent, stToolTip)
                        End If
                    End If
            End Select

            'Loop into controls into this one
            For Each oControl In oControlParent.Controls
                ' The parent's Tag also decides whether its children are visited, so No
                ' translation on a container leaves its whole subtree as it is.
                If CStr(oControlParent.Tag) <> "No translation" Then
                    TraductionsForm(oControl, oForm, oToolTip)
                End If
            Next
        Catch ex As Exception
            my_Standard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Translate a control name 
    ''' </summary>
    ''' <param name="ControlName">Name of the control</param>
    ''' <param name="stValue1"></param>
    ''' <param name="stValue2"></param>
    ''' <param name="stValue3"></param>
    ''' <param name="stValue4"></param>
    ''' <param name="stValue5"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Traduction(ByVal ControlName As String, Optional ByVal stValue1 As String = "", Optional ByVal stValue2 As String = "", Optional ByVal stValue3 As String = "", Optional ByVal stValue4 As String = "", Optional ByVal stValue5 As String = "") As String
        ' Looks up ControlName in the current language and falls back to English once, when the
        ' language element is missing or empty; a missing or empty English element gives an empty
        ' string. A label containing a single quote breaks the XPath expression, and the error is
        ' logged with an empty string returned.
        Try
            Dim stLanguage As String = Language
            Do
                ' Example: label frmMain.btnOk.Text with Language de reads
                ' /NLS/Translations/Translation[@Label='frmMain.btnOk.Text']/de.
                Dim ResultNode As System.Xml.XmlNode = xmlNLSDoc.SelectSingleNode("/NLS/Translations/Translation[@Label='" & ControlName & "']/" & stLanguage)
                If ResultNode IsNot Nothing Then
                    Dim stValueFinal As String = ResultNode.InnerText
                    If stLanguage <> "en" AndAlso stValueFinal = "" Then
                        stLanguage = "en"
                        Continue Do
                    End If
                    ' Any underscore triggers ReplaceFields, which replaces only 1_ to 5_, so
                    ' other underscores stay as they are.
                    If InStr(stValueFinal, "_") > 0 Then
                        Return ReplaceFields(stValueFinal, stValue1, stValue2, stValue3, stValue4, stValue5)
                    End If
                    Return stValueFinal
                Else
                    ' English was already tried, so there is nothing left to fall back to.
                    If stLanguage = "en" Then
                        Exit Do
                    End If
                    stLanguage = "en"
                End If
            Loop

            Return ""
        Catch ex As Exception
            my_Standard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Same lookup and English fallback as Traduction, but it chooses one placeholder style by its
    ''' first marker: !r1! with six values, else 1_ with five, else {1} with five. Only the first
    ''' style found is applied, and a text whose markers start at 2 gets no replacement. Example:
    ''' Copy !r1! to !r2! with a.pdf and Out gives Copy a.pdf to Out.
    ''' </summary>
    Public Function Traduction2(ByVal ControlName As String, Optional ByVal stValue1 As String = "", Optional ByVal stValue2 As String = "", Optional ByVal stValue3 As String = "", Optional ByVal stValue4 As String = "", Optional ByVal stValue5 As String = "", Optional ByVal stValue6 As String = "") As String
        'Traduction d'un controle

        'The ControlName is in the format : NameForm.NameControl.PropertyName
        'exemple : NodeForm.Name.Text 

        '!r1! = Replace 1
        '!r2! = Replace 2
        '!r3! = Replace 3
        Try
            Dim stLanguage As String = Language
            Do
                Dim ResultNode As System.Xml.XmlNode = xmlNLSDoc.SelectSingleNode("/NLS/Translations/Translation[@Label='" & ControlName & "']/" & stLanguage)
                If ResultNode IsNot Nothing Then
                    Dim stValueFinal As String = ResultNode.InnerText
                    If stLanguage <> "en" AndAlso stValueFinal = "" Then
                        stLanguage = "en"
                        Continue Do
                    End If
                    If InStr(stValueFinal, "!r1!") > 0 Then
                        Return ReplaceFields2(stValueFinal, stValue1, stValue2, stValue3, stValue4, stValue5, stValue6)
                    ElseIf InStr(stValueFinal, "1_") > 0 Then
                        Return ReplaceFields(stValueFinal, stValue1, stValue2, stValue3, stValue4, stValue5)
                    ElseIf InStr(stValueFinal, "{1}") > 0 Then
                        ' Only five values are passed, so {6} is replaced by the empty default of
                        ' ReplaceFields3.
                        Return ReplaceFields3(stValueFinal, stValue1, stValue2, stValue3, stValue4, stValue5)
                    End If
                    Return stValueFinal
                Else
                    If stLanguage = "en" Then
                        Exit Do
                    End If
                    stLanguage = "en"
                End If
            Loop

            Return ""
        Catch ex As Exception
            my_Standard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Replaces 1_ to 5_ in that order. A value that itself contains a later marker is replaced
    ''' again, so value1 x2_ with value2 y gives xy, and unused markers become empty strings.
    ''' </summary>
    Public Function ReplaceFields(ByVal stField As String, ByVal stValue1 As String, Optional ByVal stValue2 As String = "", Optional ByVal stValue3 As String = "", Optional ByVal stValue4 As String = "", Optional ByVal stValue5 As String = "") As String
        stField = stField.Replace("1_", stValue1)
        stField = stField.Replace("2_", stValue2)
        stField = stField.Replace("3_", stValue3)
        stField = stField.Replace("4_", stValue4)
        stField = stField.Replace("5_", stValue5)

        Return stField
    End Function
    ''' <summary>
    ''' Replaces !r1! to !r6! in order; missing values default to empty strings, so unused markers
    ''' disappear.
    ''' </summary>
    Public Function ReplaceFields2(ByVal stField As String, ByVal stValue1 As String, Optional ByVal stValue2 As String = "", Optional ByVal stValue3 As String = "", Optional ByVal stValue4 As String = "", Optional ByVal stValue5 As String = "", Optional ByVal stValue6 As String = "") As String
        'Replace the key "!r1!"" with the value
        stField = stField.Replace("!r1!", stValue1)
        stField = stField.Replace("!r2!", stValue2)
        stField = stField.Replace("!r3!", stValue3)
        stField = stField.Replace("!r4!", stValue4)
        stField = stField.Replace("!r5!", stValue5)
        stField = stField.Replace("!r6!", stValue6)
        Return stField
    End Function
    ''' <summary>
    ''' Replaces {1} to {6} in order under the same rules as ReplaceFields2.
    ''' </summary>
    Public Function ReplaceFields3(ByVal stField As String, ByVal stValue1 As String, Optional ByVal stValue2 As String = "", Optional ByVal stValue3 As String = "", Optional ByVal stValue4 As String = "", Optional ByVal stValue5 As String = "", Optional ByVal stValue6 As String = "") As String
        stField = stField.Replace("{1}", stValue1)
        stField = stField.Replace("{2}", stValue2)
        stField = stField.Replace("{3}", stValue3)
        stField = stField.Replace("{4}", stValue4)
        stField = stField.Replace("{5}", stValue5)
        stField = stField.Replace("{6}", stValue6)
        Return stField
    End Function

    ''' <summary>
    ''' Loads the translation document into xmlNLSDoc. The last two dot-separated parts of the
    ''' resource name form a file name that is looked up in the all-users data folder, and when that
    ''' file exists it is used instead of the embedded resource. A name with no dot makes the index
    ''' negative; the exception is logged and False returned.
    ''' </summary>
    Public Function LoadXml(ByVal NameXml As String) As Boolean
        Try


            Dim Tab() As String = Split(NameXml, ".")
            'Nom du fichier dans le dossier TraductionDossier
            Dim DocPath As String = mcIO.GetAllUserDataFolderPath2("", "", Nothing)
            Dim XmlPath As String = ""
            ' Example: resource App.Resources.NLS.xml gives NLS.xml in the all-users folder.
            If Tab.Length >= 1 Then XmlPath = IO.Path.Combine(DocPath, Tab(Tab.Length - 2) & "." & Tab(Tab.Length - 1))
            If IO.File.Exists(XmlPath) = True Then
                Return LoadXmlFromPath(XmlPath)
            End If

            ' GetCallingAssembly is the assembly whose code called LoadXml, so each caller reads
            ' the resource from its own assembly.
            Dim stream As System.IO.Stream = System.Reflection.Assembly.GetCallingAssembly().GetManifestResourceStream(NameXml)
            If stream Is Nothing Then
                If my_Standard.pLogFile IsNot Nothing Then my_Standard.pLogFile.WriteLine("Erreur d'ouverture du fichier de Traduction : " & NameXml)
                Return False
            End If
            ' Loading replaces the whole previous translation document.
            xmlNLSDoc.Load(stream)
            Return True
        Catch ex As Exception
            my_Standard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Replaces xmlNLSDoc with the file at PathXml. A missing file is noted in the log file when
    ''' one is open and returns False.
    ''' </summary>
    Public Function LoadXmlFromPath(ByVal PathXml As String) As Boolean
        Try
            If IO.File.Exists(PathXml) = False Then
                If my_Standard.pLogFile IsNot Nothing Then my_Standard.pLogFile.WriteLine("Erreur d'ouverture du fichier de Traduction : " & PathXml)
                Return False
            End If
            xmlNLSDoc.Load(PathXml)
            Return True
        Catch ex As Exception
            my_Standard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Create a Xml Traduction file of form
    ''' </summary>
    ''' <param name="oForm"></param>
    ''' <param name="stPathXML"></param>
    ''' <param name="oToolTip">optionnal</param>
    ''' <remarks></remarks>
    Public Sub CreateXmlTraduction(ByVal oForm As System.Windows.Forms.Form, ByVal stPathXML As String, Optional oToolTip As ToolTip = Nothing)
        ' Builds a translation file for a form: CreateXmlFromForm collects one entry per
        ' translatable text, then placeholders msg001 to msg020 are added and the file is saved.
        ' The shared xmlDoc is reset first so entries from an earlier build do not mix in, and it
        ' is cleared after saving. Nothing is saved when the user declines to append to an
        ' existing file.
        Try
            Dim itIndex As Short
            Dim xmlTranslations As System.Xml.XmlNode

            xmlDoc = New System.Xml.XmlDocument

            If CreateXmlFromForm(oForm, oForm, stPathXML, oToolTip) = True Then

                xmlTranslations = xmlDoc.DocumentElement.FirstChild
                ' Format(1, "00#") gives 001, so the placeholders run from msg001 through msg020;
                ' labels already present are left as they are.
                For itIndex = 1 To 20
                    CreateNLSNode(xmlDoc, xmlTranslations, "msg" & Format(itIndex, "00#"), " ")
                Next

                xmlDoc.Save(stPathXML)
                xmlDoc = Nothing
            End If
        Catch ex As Exception
            my_Standard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Create a Xml Traduction file of form
    ''' </summary>
    ''' <param name="oUserControl"></param>
    ''' <param name="stPathXML"></param>
    ''' <param name="oToolTip">optionnal</param>
    ''' <remarks></remarks>
    Public Sub CreateXmlTraductionUserControl(ByVal oUserControl As System.Windows.Forms.Control, ByVal stPathXML As String, Optional oToolTip As ToolTip = Nothing)
        ' Same as CreateXmlTraduction but for a user control, whose name becomes the first segment
        ' of every label.
        Try
            Dim itIndex As Short
            Dim xmlTranslations As System.Xml.XmlNode

            xmlDoc = New System.Xml.XmlDocument

            If CreateXmlFromControl(oUserControl, oUserControl, stPathXML, oToolTip) = True Then

                xmlTranslations = xmlDoc.DocumentElement.FirstChild
                For itIndex = 1 To 20
                    CreateNLSNode(xmlDoc, xmlTranslations, "msg" & Format(itIndex, "00#"), " ")
                Next

                xmlDoc.Save(stPathXML)
                xmlDoc = Nothing
            End If
        Catch ex As Exception
            my_Standard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Creates an unsaved document whose XML root carries the tool name in upper case, the version,
    ''' the Windows user name and the current date in the culture's short format; the caller adds
    ''' content and saves it.
    ''' </summary>
    Public Function CreateSaveFile(ByVal stToolName As String, ByVal stVersion As String) As System.Xml.XmlDocument
        Dim SaveDoc As New System.Xml.XmlDocument
        Dim Node As System.Xml.XmlNode = SaveDoc.CreateNode(Xml.XmlNodeType.Element, "XML", "")
        SaveDoc.AppendChild(Node)
        Dim att As System.Xml.XmlAttribute
        att = SaveDoc.CreateAttribute("Type")
        att.Value = stToolName.ToUpper
        Node.Attributes.Append(att)
        att = SaveDoc.CreateAttribute("Version")
        att.Value = stVersion
        Node.Attributes.Append(att)
        att = SaveDoc.CreateAttribute("User")
        att.Value = Environ("UserName")
        Node.Attributes.Append(att)
        att = SaveDoc.CreateAttribute("Date")
        att.Value = Date.Now.ToShortDateString
        Node.Attributes.Append(att)
        Return SaveDoc
    End Function

    ''' <summary>
    ''' Create a node in a XmlDocument
    ''' </summary>
    ''' <param name="oXmlFile">XmlDocument</param>
    ''' <param name="xmlRootNode">Root node. Example /NLS</param>
    ''' <param name="stName">Path node.  Example /NLS/Translations/Translation@Label='Test'/fr</param>
    ''' <remarks></remarks>
    Private Sub CreateNLSNode(ByRef oXmlFile As System.Xml.XmlDocument, ByRef xmlRootNode As Xml.XmlNode, ByVal stName As String, ByVal stValue As String)
        ' Adds a Translation element for stName under xmlRootNode unless one with that label
        ' already exists, so the first text written for a label is kept and reruns do not create
        ' duplicates. The fr element gets stValue, and en and de each get a single space. Errors
        ' are logged.
        Try
            'Recherche del'existence du noeud
            If xmlRootNode.SelectSingleNode("Translation[@Label='" & stName & "']") IsNot Nothing Then Exit Sub

            ' The child elements fr, en and de match the element names Traduction selects by
            ' language code.
            Dim xmlElem As System.Xml.XmlElement = oXmlFile.CreateElement("Translation")
            Dim xmlElemFr As System.Xml.XmlElement = oXmlFile.CreateElement("fr")
            Dim xmlElemEn As System.Xml.XmlElement = oXmlFile.CreateElement("en")
            Dim xmlElemDe As System.Xml.XmlElement = oXmlFile.CreateElement("de")
            Dim xmlAttributeLabel As System.Xml.XmlAttribute = oXmlFile.CreateAttribute("Label")
            xmlAttributeLabel.Value = stName
            xmlElem.Attributes.Append(xmlAttributeLabel)

            xmlElem.AppendChild(xmlElemFr)
            xmlElem.AppendChild(xmlElemEn)
            xmlElem.AppendChild(xmlElemDe)

            xmlElemFr.InnerText = stValue
            xmlElemEn.InnerText = " "
            xmlElemDe.InnerText = " "

            xmlRootNode.AppendChild(xmlElem)

        Catch ex As Exception
            my_Standard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Translates the submenu items of a menu item recursively. Keys grow by one segment per level
    ''' below the first: item mnuOpen under mnuFile in menu mnuMain uses
    ''' frmMain.mnuMain.mnuOpen.Text, and its child mnuRecent uses
    ''' frmMain.mnuMain.mnuOpen.mnuRecent.Text. Errors are ignored.
    ''' </summary>
    Private Sub RecurciveGetMenuStrip(ByVal oToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem, ByVal stFormName2 As String)
        Try

            Dim SubToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
            For Each SubItem In oToolStripMenuItem.DropDown.Items
                If SubItem.GetType.Name = "ToolStripMenuItem" Then
                    SubToolStripMenuItem = SubItem
                    SubToolStripMenuItem.Text = Traduction(stFormName2 & "." & SubToolStripMenuItem.Name & ".Text")
                    SubToolStripMenuItem.ToolTipText = Traduction(stFormName2 & "." & SubToolStripMenuItem.Name & ".ToolTipText")
                    'See first submenu
                    RecurciveGetMenuStrip(SubToolStripMenuItem, stFormName2 & "." & SubToolStripMenuItem.Name)
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

#Region "Créer le XML de traduction"
    ''' <summary>
    ''' Writes translation entries for a control and its children into the shared xmlDoc, using the
    ''' label scheme TraductionsForm reads, with each control's current text as the French value.
    ''' The first call sets up the document: either a new NLS/Translations root or, after
    ''' confirmation, the existing file at stPathXML, and declining returns False. Recursive calls
    ''' find the document already filled and use its first child. Any exception ends the call with
    ''' False and is not logged.
    ''' </summary>
    Private Function CreateXmlFromForm(ByVal oControlParent As Control, ByVal oForm As Windows.Forms.Form, ByVal stPathXML As String, Optional oToolTip As ToolTip = Nothing) As Boolean
        Try
            Dim stFormName As String = oForm.Name
            Dim xmlTranslations As System.Xml.XmlNode

            'Create the first element
            If xmlDoc.ChildNodes.Count = 0 Then
                If IO.File.Exists(stPathXML) Then
                    'XML existe déja : Il faut y greffer le formulaire que l'on veut 
                    'traduire sur ce même fichier XML
                    If MessageBox.Show("Le fichier existe déja, voulez vous ajouter votre formulaire au meme XML ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                        xmlDoc.Load(stPathXML)
                        xmlTranslations = xmlDoc.DocumentElement
                        ' An appended file must contain /NLS/Translations; otherwise
                        ' xmlTranslations is Nothing, and each CreateNLSNode call then fails and
                        ' logs.
                        xmlTranslations = xmlDoc.SelectSingleNode("/NLS/Translations")
                        GoTo Translate
                    Else
                        Return False
                    End If
                Else
                    'XML n'existe pas : Création d'un XML
                    Dim xmlRoot As System.Xml.XmlNode = xmlDoc.CreateNode(Xml.XmlNodeType.Element, "NLS", "")
                    xmlTranslations = xmlDoc.CreateNode(Xml.XmlNodeType.Element, "Translations", "")
                    xmlDoc.AppendChild(xmlRoot)
                    xmlRoot.AppendChild(xmlTranslations)
                End If
            Else
                ' Assumes Translations is the first child of the root, as it is in files created
                ' here.
                xmlTranslations = xmlDoc.DocumentElement.FirstChild
            End If

Translate:
            Select Case oControlParent.GetType.Name
                Case "UserPanel"
                    CreateNLSNode(xmlDoc, xmlTranslations, stFormName & "." & oControlParent.Name & ".Text", oControlParent.Text)
                Case "TabControl"
                    Dim oTabControl As System.Windows.Forms.TabControl = oControlParent
                    Dim oControl As System.Windows.Forms.Control
                    For Each oControl In oTabControl.TabPages
                        CreateNLSNode(xmlDoc, xmlTranslations, stFormName & "." & oTabControl.Name & "." & oControl.Name & ".Text", oControl.Text)
                        ' The tab control's tooltip is written once per page under the same label,
                        ' and CreateNLSNode keeps only the first.
                        CreateToolTip(xmlDoc, xmlTranslations, stFormName & "." & oControlParent.Name & ".ToolTip", oControlParent, oToolTip)
                    Next
                Case "ListView"
                    Dim olstView As System.Windows.Forms.ListView = oControlParent
                    Dim oColumnHeader As System.Windows.Forms.ColumnHeader
                    For Each oColumnHeader In olstView.Columns
                        CreateNLSNode(xmlDoc, xmlTranslations, stFormName & "." & olstView.Name & "." & oColumnHeader.Index.ToString & ".Text", oColumnHeader.Text)
                    Next
                    Dim iGroup As Integer = 0
                    For Each oGroup As System.Windows.Forms.ListViewGroup In olstView.Groups
                        CreateNLSNode(xmlDoc, xmlTranslations, stFormName & "." & olstView.Name & ".Groups." & iGroup & ".Header", oGroup.Header)
                        iGroup += 1
                    Next
                    If olstView.ContextMenuStrip IsNot Nothing Then
                        ' As in TraductionsForm, the list view's context menu takes over, and the
                        ' recursion below then walks the menu's controls.
                        oControlParent = olstView.ContextMenuStrip
                        GoTo ContextMenuStrip
                    End If
                Case "ToolStrip"
                    Dim oToolStrip As System.Windows.Forms.ToolStrip = oControlParent
                    Dim oToolStripItem As System.Windows.Forms.ToolStripItem
                    For Each oToolStripItem In oToolStrip.Items
                        CreateNLSNode(xmlDoc, xmlTranslations, stFormName & "." & oToolStrip.Name & "." & oToolStripItem.Name & ".Text", oToolStripItem.Text)
                        If oToolStripItem.ToolTipText <> "" Then
                            CreateNLSNode(xmlDoc, xmlTranslations, stFormName & "." & oToolStrip.Name & "." & oToolStripItem.Name & ".ToolTipText", oToolStripItem.ToolTipText)
                        End If
                    Next
                Case "ContextMenuStrip"
ContextMenuStrip:
                    Dim oContextMenuStrip As System.Windows.Forms.ContextMenuStrip = oControlParent
                    Dim oItem As Object
                    Dim oToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
                    For Each oItem In oContextMenuStrip.Items
                        If oItem.GetType.Name = "ToolStripMenuItem" Then
                            oToolStripMenuItem = oItem
                            CreateNLSNode(xmlDoc, xmlTranslations, stFormName & "." & oContextMenuStrip.Name & "." & oToolStripMenuItem.Name & ".Text", oToolStripMenuItem.Text)
                            If oToolStripMenuItem.ToolTipText <> "" Then
                                CreateNLSNode(xmlDoc, xmlTranslations, stFormName & "." & oContextMenuStrip.Name & "." & oToolStripMenuItem.Name & ".ToolTipText", oToolStripMenuItem.ToolTipText)
                            End If
                            RecurciveMenuStrip(oToolStripMenuItem, xmlTranslations, stFormName & "." & oContextMenuStrip.Name)
                        End If
                    Next
                Case "MenuStrip"
                    Dim oMenuStrip As System.Windows.Forms.MenuStrip = oControlParent
                    Dim oItem As Object
                    Dim oToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
                    For Each oItem In oMenuStrip.Items
                        If oItem.GetType.Name = "ToolStripMenuItem" Then
                            oToolStripMenuItem = oItem
                            CreateNLSNode(xmlDoc, xmlTranslations, stFormName & "." & oMenuStrip.Name & "." & oToolStripMenuItem.Name & ".Text", oToolStripMenuItem.Text)
                            If oToolStripMenuItem.ToolTipText <> "" Then
                                CreateNLSNode(xmlDoc, xmlTranslations, stFormName & "." & oMenuStrip.Name & "." & oToolStripMenuItem.Name & ".ToolTipText", oToolStripMenuItem.ToolTipText)
                            End If
                            RecurciveMenuStrip(oToolStripMenuItem, xmlTranslations, stFormName & "." & oMenuStrip.Name)
                        End If
                    Next
                Case "CheckedListBox", "ProgressBar", "TreeView", "TextBox", "Panel", "FlowLayoutPanel", "SplitContainer", "TableLayoutPanel", "SplitterPanel", "ToolStripSeparator", "ListBox", "PictureBox"
                    CreateToolTip(xmlDoc, xmlTranslations, stFormName & "." & oControlParent.Name & ".ToolTip", oControlParent, oToolTip)
                Case Else
                    'CheckBox
                    CreateNLSNode(xmlDoc, xmlTranslations, stFormName & "." & oControlParent.Name & ".Text", oControlParent.Text)
                    ' Every other type, check boxes and buttons among them, gets a Text entry plus
                    ' a tooltip entry when it has one.
                    CreateToolTip(xmlDoc, xmlTranslations, stFormName & "." & oControlParent.Name & ".ToolTip", oControlParent, oToolTip)
            End Select

            'Loop into controls into this one
            Dim oControl2 As System.Windows.Forms.Control
            ' Children are processed after their parent, and their results are ignored.
            For Each oControl2 In oControlParent.Controls
                CreateXmlFromForm(oControl2, oForm, stPathXML, oToolTip)
            Next
            Return True
        Catch
        End Try
    End Function
    ''' <summary>
    ''' Same as CreateXmlFromForm, except that the owner whose name prefixes the labels can be any
    ''' control, such as a user control.
    ''' </summary>
    Private Function CreateXmlFromControl(ByVal oControlParent As Control, ByVal oForm As Windows.Forms.Control, ByVal stPathXML As String, Optional oToolTip As ToolTip = Nothing) As Boolean
        Try
            Dim stFormName As String = oForm.Name
            Dim xmlTranslations As System.Xml.XmlNode

            'Create the first element
            If xmlDoc.ChildNodes.Count = 0 Then
                If IO.File.Exists(stPathXML) Then
                    'XML existe déja : Il faut y greffer le formulaire que l'on veut 
                    'traduire sur ce même fichier XML
                    If MessageBox.Show("Le fichier existe déja, voulez vous ajouter votre formulaire au meme XML ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                        xmlDoc.Load(stPathXML)
                        xmlTranslations = xmlDoc.DocumentElement
                        xmlTranslations = xmlDoc.SelectSingleNode("/NLS/Translations")
                        GoTo Translate
                    Else
                        Return False
                    End If
                Else
                    'XML n'existe pas : Création d'un XML
                    Dim xmlRoot As System.Xml.XmlNode = xmlDoc.CreateNode(Xml.XmlNodeType.Element, "NLS", "")
                    xmlTranslations = xmlDoc.CreateNode(Xml.XmlNodeType.Element, "Translations", "")
                    xmlDoc.AppendChild(xmlRoot)
                    xmlRoot.AppendChild(xmlTranslations)
                End If
            Else
                xmlTranslations = xmlDoc.DocumentElement.FirstChild
            End If

Translate:
            Select Case oControlParent.GetType.Name
                Case "UserPanel"
                    CreateNLSNode(xmlDoc, xmlTranslations, stFormName & "." & oControlParent.Name & ".Text", oControlParent.Text)
                Case "TabControl"
                    Dim oTabControl As System.Windows.Forms.TabControl = oControlParent
                    Dim oControl As System.Windows.Forms.Control
                    For Each oControl In oTabControl.TabPages
                        CreateNLSNode(xmlDoc, xmlTranslations, stFormName & "." & oTabControl.Name & "." & oControl.Name & ".Text", oControl.Text)
                        CreateToolTip(xmlDoc, xmlTranslations, stFormName & "." & oControlParent.Name & ".ToolTip", oControlParent, oToolTip)
                    Next
                Case "ListView"
                    Dim olstView As System.Windows.Forms.ListView = oControlParent
                    Dim oColumnHeader As System.Windows.Forms.ColumnHeader
                    For Each oColumnHeader In olstView.Columns
                        CreateNLSNode(xmlDoc, xmlTranslations, stFormName & "." & olstView.Name & "." & oColumnHeader.Index.ToString & ".Text", oColumnHeader.Text)
                    Next
                    Dim iGroup As Integer = 0
                    For Each oGroup As System.Windows.Forms.ListViewGroup In olstView.Groups
                        CreateNLSNode(xmlDoc, xmlTranslations, stFormName & "." & olstView.Name & ".Groups." & iGroup & ".Header", oGroup.Header)
                        iGroup += 1
                    Next
                    If olstView.ContextMenuStrip IsNot Nothing Then
                        oControlParent = olstView.ContextMenuStrip
                        GoTo ContextMenuStrip
                    End If
                Case "ToolStrip"
                    Dim oToolStrip As System.Windows.Forms.ToolStrip = oControlParent
                    Dim oToolStripItem As System.Windows.Forms.ToolStripItem
                    For Each oToolStripItem In oToolStrip.Items
                        CreateNLSNode(xmlDoc, xmlTranslations, stFormName & "." & oToolStrip.Name & "." & oToolStripItem.Name & ".Text", oToolStripItem.Text)
                        If oToolStripItem.ToolTipText <> "" Then
                            CreateNLSNode(xmlDoc, xmlTranslations, stFormName & "." & oToolStrip.Name & "." & oToolStripItem.Name & ".ToolTipText", oToolStripItem.ToolTipText)
                        End If
                    Next
                Case "ContextMenuStrip"
ContextMenuStrip:
                    Dim oContextMenuStrip As System.Windows.Forms.ContextMenuStrip = oControlParent
                    Dim oItem As Object
                    Dim oToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
                    For Each oItem In oContextMenuStrip.Items
                        If oItem.GetType.Name = "ToolStripMenuItem" Then
                            oToolStripMenuItem = oItem
                            CreateNLSNode(xmlDoc, xmlTranslations, stFormName & "." & oContextMenuStrip.Name & "." & oToolStripMenuItem.Name & ".Text", oToolStripMenuItem.Text)
                            If oToolStripMenuItem.ToolTipText <> "" Then
                                CreateNLSNode(xmlDoc, xmlTranslations, stFormName & "." & oContextMenuStrip.Name & "." & oToolStripMenuItem.Name & ".ToolTipText", oToolStripMenuItem.ToolTipText)
                            End If
                            RecurciveMenuStrip(oToolStripMenuItem, xmlTranslations, stFormName & "." & oContextMenuStrip.Name)
                        End If
                    Next
                Case "MenuStrip"
                    Dim oMenuStrip As System.Windows.Forms.MenuStrip = oControlParent
                    Dim oItem As Object
                    Dim oToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
                    For Each oItem In oMenuStrip.Items
                        If oItem.GetType.Name = "ToolStripMenuItem" Then
                            oToolStripMenuItem = oItem
                            CreateNLSNode(xmlDoc, xmlTranslations, stFormName & "." & oMenuStrip.Name & "." & oToolStripMenuItem.Name & ".Text", oToolStripMenuItem.Text)
                            If oToolStripMenuItem.ToolTipText <> "" Then
                                CreateNLSNode(xmlDoc, xmlTranslations, stFormName & "." & oMenuStrip.Name & "." & oToolStripMenuItem.Name & ".ToolTipText", oToolStripMenuItem.ToolTipText)
                            End If
                            RecurciveMenuStrip(oToolStripMenuItem, xmlTranslations, stFormName & "." & oMenuStrip.Name)
                        End If
                    Next
                Case "CheckedListBox", "ProgressBar", "TreeView", "TextBox", "Panel", "FlowLayoutPanel", "SplitContainer", "TableLayoutPanel", "SplitterPanel", "ToolStripSeparator", "ListBox", "PictureBox"
                    CreateToolTip(xmlDoc, xmlTranslations, stFormName & "." & oControlParent.Name & ".ToolTip", oControlParent, oToolTip)
                Case Else
                    'CheckBox
                    CreateNLSNode(xmlDoc, xmlTranslations, stFormName & "." & oControlParent.Name & ".Text", oControlParent.Text)
                    CreateToolTip(xmlDoc, xmlTranslations, stFormName & "." & oControlParent.Name & ".ToolTip", oControlParent, oToolTip)
            End Select

            'Loop into controls into this one
            Dim oControl2 As System.Windows.Forms.Control
            For Each oControl2 In oControlParent.Controls
                CreateXmlFromControl(oControl2, oForm, stPathXML, oToolTip)
            Next
            Return True
        Catch
        End Try
    End Function
    ''' <summary>
    ''' Writes entries for the submenu items of a menu item with the same growing label scheme as
    ''' RecurciveGetMenuStrip, so generated labels match the ones looked up. ToolTipText entries are
    ''' written only when the item has one, and errors are ignored.
    ''' </summary>
    Private Sub RecurciveMenuStrip(ByVal oToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem, ByVal xmlRootNode As Xml.XmlNode, ByVal stFormName2 As String)
        Try
            For Each SubItem In oToolStripMenuItem.DropDown.Items
                Dim SubToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
                If SubItem.GetType.Name = "ToolStripMenuItem" Then
                    SubToolStripMenuItem = SubItem
                    CreateNLSNode(xmlDoc, xmlRootNode, stFormName2 & "." & SubToolStripMenuItem.Name & ".Text", SubToolStripMenuItem.Text)
                    If SubToolStripMenuItem.ToolTipText <> "" Then
                        CreateNLSNode(xmlDoc, xmlRootNode, stFormName2 & "." & SubToolStripMenuItem.Name & ".ToolTipText", SubToolStripMenuItem.ToolTipText)
                    End If
                    'See first submenu
                    RecurciveMenuStrip(SubToolStripMenuItem, xmlRootNode, stFormName2 & "." & SubToolStripMenuItem.Name)
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Adds a .ToolTip entry only when a tooltip component was given and it holds non-empty text
    ''' for the control.
    ''' </summary>
    Private Sub CreateToolTip(ByRef oXmlFile As System.Xml.XmlDocument, ByRef xmlRootNode As Xml.XmlNode, ByVal stPathName As String, ByVal oControl As System.Windows.Forms.Control, ByVal oToolTip As ToolTip)
        Try
            If oToolTip Is Nothing Then Exit Sub
            Dim stToolTipText As String = oToolTip.GetToolTip(oControl)
            If stToolTipText <> "" Then
                CreateNLSNode(xmlDoc, xmlRootNode, stPathName, stToolTipText)
            End If

        Catch
        End Try
    End Sub
#End Region

End Class
