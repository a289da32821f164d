Imports System.IO
Imports EPDM.Interop.epdm
Imports Talsaro.EPDM.Gateway

''' <summary>
''' A stand-in vault for the export task: frame.sldasm (plate x1, hinge.sldasm x2 holding bolt x2),
''' its drawing frame.slddrw with two BOM tables (BOM2 with other columns), and weld.sldprt with a cut list, each with Number and
''' Description in configuration Default. Settings start as the setup pages store them.
''' </summary>
Friend Class ExportVault
    ''' <summary>
    ''' Each instance gets its own temp root from a new GUID, so repeated or parallel instances
    ''' never share files; Out and the saved models all sit under it.
    ''' </summary>
    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "gtw-export-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Out As String = Path.Combine(Root, "out")
    Public ReadOnly Vault As New EdmVault5()
    Public ReadOnly Folder As IEdmFolder5
    Public ReadOnly Settings As New TaskConfigurationManagement(Of TaskConfigData)
    Public ReadOnly Std As New ePDMGatewayStandard2014.Standard("FARO2013", 1)

    Sub New()
        Directory.CreateDirectory(Root)
        ' An environment variable is process-wide, so when several instances live in one process,
        ' the value from the last one constructed is what every instance sees from then on.
        Environment.SetEnvironmentVariable("PDM_VAULT_ROOT", Root)
        ' The GUID makes the login name unique for each instance.
        Vault.LoginAuto("Export" & Guid.NewGuid().ToString("N"), 0)
        ' Every model goes into this one folder, and Selection and Var look files up by name here.
        Folder = Vault.RootFolder.AddFolder(0, "Frames")
        Add("plate.sldprt", "<part/>", "P-100", "Plate")
        Add("bolt.sldprt", "<part/>", "B-200", "Bolt")
        ' The quantities multiply when flattened: frame holds hinge x2 and hinge holds bolt x2, so
        ' bolt comes out as 2 x 2 = 4. Plate has no quantity attribute.
        Add("hinge.sldasm", "<assembly><component path='bolt.sldprt' configuration='Default' quantity='2'/></assembly>", "H-400", "Hinge")
        Add("frame.sldasm", "<assembly><component path='plate.sldprt' configuration='Default'/>" &
            "<component path='hinge.sldasm' configuration='Default' quantity='2'/></assembly>", "F-300", "Frame")
        ' BOM1 lists P-100 x1 and H-400 x2 under ITEM/PART/QTY. BOM2 names its columns differently
        ' and gives B-200 a count of 4, matching the flattened bolt total.
        Add("frame.slddrw", "<drawing><sheet name='S1'><view model='frame.sldasm' configuration='Default'/><table name='BOM1'>" &
            "<column>ITEM</column><column>PART</column><column>QTY</column><row><cell>1</cell><cell>P-100</cell><cell>1</cell></row>" &
            "<row><cell>2</cell><cell>H-400</cell><cell>2</cell></row></table><table name='BOM2'><column>POS</column><column>REF</column>" &
            "<column>NAME</column><column>COUNT</column><row><cell>A</cell><cell>B-200</cell><cell>Bolt</cell><cell>4</cell></row></table></sheet></drawing>", "F-300", "Frame drawing")
        ' This part already has a Default configuration element, so Add leaves it as it is.
        Add("weld.sldprt", "<part><configuration name='Default'><cutitem name='Tube' quantity='3'><property name='LENGTH'>500</property>" &
            "</cutitem></configuration></part>", "W-500", "Welded")
        With Settings.Configuration
            .Task_ToolsUsed = TaskConfigData.ToolsName.Export
            .ExportDirectory = Out
            .ExportAllArticles = True
            .ImportNameXMLArticle = ""
            .ImportNameXMLBOM = ""
            .stSeparateurCSV = ";"
            ' Article lines carry Number and Description, and BOM headers carry Number. Component
            ' lines also carry QTY, taken from RefCount.
            .ArticleVariables.Add(New TaskConfigData.ExportData("*", "Number", "Number", 0, "", "*"))
            .ArticleVariables.Add(New TaskConfigData.ExportData("*", "Description", "Description", 0, "", "*"))
            .HeaderBomVariables.Add(New TaskConfigData.ExportData("*", "Number", "Number", 0, "", "*"))
            .ComponentBomVariables.Add(New TaskConfigData.ExportData("*", "Number", "Number", 0, "", "*"))
            .ComponentBomVariables.Add(New TaskConfigData.ExportData("*", "QTY", "RefCount", 0, "", "*"))
        End With
        Std.CreateLogFile("PDM Gateway", Path.Combine(Out, "Logs"))
    End Sub

    Private Sub Add(name As String, xml As String, number As String, description As String)
        Dim doc = XDocument.Parse(xml)
        ' A Default configuration element is added when missing, so every model has the
        ' configuration that the variables below are written to.
        If doc.Root.Element("configuration") Is Nothing Then doc.Root.AddFirst(New XElement("configuration", New XAttribute("name", "Default")))
        doc.Save(Path.Combine(Root, name))
        ' AddFile returns an id, and GetObject turns it into the file object.
        Dim f = DirectCast(Vault.GetObject(EdmObjectType.EdmObject_File, Folder.AddFile(0, Path.Combine(Root, name))), IEdmFile5)
        Dim vars = f.GetEnumeratorVariable("")
        vars.SetVar("Number", "Default", CObj(number))
        vars.SetVar("Description", "Default", CObj(description))
        ' Flush writes the variable values before UnlockFile checks the file in, so they belong to
        ' the checked-in version.
        vars.Flush()
        f.UnlockFile(0, "")
    End Sub

    Public Function Selection(ParamArray names As String()) As List(Of Addins_ePDMGateway.FileAndParent)
        Return names.Select(Function(n) New Addins_ePDMGateway.FileAndParent(Folder.GetFile(n), Folder)).ToList()
    End Function

    Public Function Var(name As String, variable As String) As String
        Dim value As Object = Nothing
        Folder.GetFile(name).GetEnumeratorVariable("").GetVar(variable, "Default", value)
        Return CStr(value)
    End Function

    ''' <summary>
    ''' The export as ProcessExportBOM starts it, behind the licence check.
    ''' </summary>
    Public Function Export(ParamArray names As String()) As Boolean
        Return Export(Selection(names))
    End Function

    Public Function Export(files As List(Of Addins_ePDMGateway.FileAndParent)) As Boolean
        ' Each call builds a new processor, command and task instance but reuses Settings. Any
        ' change made to Settings.Configuration between calls therefore applies to the next
        ' export.
        Dim processor As New TaskProcessor(Vault, New EdmCmd(), Settings, files, Std, New EdmTaskInstance(Vault, "Export"))
        ' The constructor never sets ExportMode, so a test that needs a particular mode sets it
        ' before calling Export.
        Return processor.ProcessExportGeneration(Settings.Configuration.ExportMode)
    End Function

    ''' <summary>
    ''' An output file under ExportDirectory\EPDM, parsed, or its lines for a CSV file.
    ''' </summary>
    Public Function Xml(name As String) As XDocument
        Return XDocument.Load(Path.Combine(Out, "EPDM", name))
    End Function

    Public Function Lines(name As String) As String()
        ' The CSV output is read from the same ExportDirectory\EPDM folder as the XML files.
        Return File.ReadAllLines(Path.Combine(Out, "EPDM", name))
    End Function
End Class
