' Wraps the SolidWorks COM API for the rest of the gateway. It attaches to a running SolidWorks
' session or waits for one, checks the session's major version and the kind of active document,
' and opens documents with a forced rebuild and a wait for background processing. It also turns
' SolidWorks error and warning codes into translated text. The GetSolidWorks variants share one
' flow: look for a SldWorks process, attach through COM, optionally show a waiting dialog, then
' run the version, document-type and saved-file checks, logging each refusal through pLogFile.
' CreateNewSolidWorks records the SldWorks processes already running in lstPIDOpen, and
' KillSolidWorks later reads that snapshot so it can end only the processes started afterwards.
Imports SolidWorks.Interop.swconst
Imports System.IO
Imports SolidWorks.Interop.sldworks
Imports System.Threading

Namespace ePDMGatewaySolidworks2014
''' <summary>
''' Extends SolidWorksShared. Apart from the constructor, public members catch their own exceptions
''' rather than throwing. Most log through ralreTia_WriteErrInLog and then give Nothing, False or a
''' default value, while the code-to-text translators return an empty string.
''' </summary>
Public Class Application
    Inherits SolidWorksShared

#Region "Class variables"
    ''' <summary>
    ''' Snapshot of the SldWorks processes that were running when CreateNewSolidWorks was last
    ''' called. It stays Nothing until then, and KillSolidWorks uses it to tell pre-existing
    ''' sessions from ones started later.
    ''' </summary>
    Private lstPIDOpen As List(Of Process)
#End Region
    ''' <summary>
    ''' Stores the XML document and language code in inherited fields. stLangue later becomes the
    ''' language that OpenDocument1 passes to the message translators when its caller gives none.
    ''' </summary>
    Public Sub New(ByVal xmlDoc As Xml.XmlDocument, ByVal sLangue As String)
        xmlNLSDoc = xmlDoc
        stLangue = sLangue
    End Sub
    'call by SW macro (used by swProductCopier)
    Public Enum e_SolidWorks_Folders
        SolidWorks
        Lang
        Materials
        Samples
    End Enum

    ''' <summary>
    ''' Each value equals the major revision number that VersionSW extracts from RevisionNumber, so
    ''' a minimum version can be compared with it directly. The same value indexes the year-label
    ''' arrays in the GetSolidWorks methods, e.g. sw2014 = 22 picks "2014". There is no 2002 entry:
    ''' sw2003 directly follows sw2001p.
    ''' </summary>
    Public Enum e_swVersion
        sw1995 = 1
        sw1996 = 2
        sw1997 = 3
        sw1997p = 4
        sw1998 = 5
        sw1998p = 6
        sw1999 = 7
        sw2000 = 8
        sw2001 = 9
        sw2001p = 10
        sw2003 = 11
        sw2004 = 12
        sw2005 = 13
        sw2006 = 14
        sw2007 = 15
        sw2008 = 16
        sw2009 = 17
        sw2010 = 18
        sw2011 = 19
        sw2012 = 20
        sw2013 = 21
        sw2014 = 22
        sw2015 = 23
        sw2016 = 24
        sw2017 = 25
        sw2018 = 26
        sw2019 = 27
        sw2020 = 28
    End Enum

    ''' <summary>
    ''' Builds the requested folder from the executable path and the current language, and returns
    ''' it only when the directory exists. Otherwise, and on any logged exception, it returns an
    ''' empty string. The SolidWorks case alone is returned without an existence check.
    ''' </summary>
    Public Function GetSolidWorksFolders(ByVal swApp As Global.SolidWorks.Interop.sldworks.SldWorks, ByVal Which As e_SolidWorks_Folders) As String
        Try

            ' GetExecutablePath is treated as a folder: the language and samples paths are built
            ' beneath it.
            Dim stPathAppSolidWorks As String = swApp.GetExecutablePath()
            ' The language folder is <executable path>\lang\<current language>. It is computed up
            ' front because both the Lang and Materials cases build on it.
            Dim stPathSWLang As String = IO.Path.Combine(stPathAppSolidWorks, "lang\" & swApp.GetCurrentLanguage())
            Dim stPath As String

            Select Case Which
                Case e_SolidWorks_Folders.SolidWorks
                    Return stPathAppSolidWorks
                Case e_SolidWorks_Folders.Lang
                    stPath = stPathSWLang
                    If IO.Directory.Exists(stPath) Then
                        Return stPath
                    End If
                ' Materials sits under the language folder, e.g. <executable
                ' path>\lang\<language>\sldmaterials, so it follows the current interface
                ' language.
                Case e_SolidWorks_Folders.Materials
                    stPath = IO.Path.Combine(stPathSWLang, "sldmaterials")
                    If IO.Directory.Exists(stPath) Then
                        Return stPath
                    End If
                Case e_SolidWorks_Folders.Samples
                    stPath = IO.Path.Combine(stPathAppSolidWorks, "samples")
                    If IO.Directory.Exists(stPath) Then
                        Return stPath
                    End If
            End Select


            ' Reached when the chosen folder does not exist, or when Which holds a value outside
            ' the four cases.
            Return ""
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
            Return ""
        End Try


    End Function

    ''' <summary>
    ''' Reads an integer colour preference and converts it into an opaque Color. The preference id
    ''' is passed through unchanged, so any integer preference can be read; only the conversion
    ''' below assumes the value is a colour.
    ''' </summary>
    Public Function GetSystemColor(ByVal swApp As Global.SolidWorks.Interop.sldworks.SldWorks, ByVal inItem As Global.SolidWorks.Interop.swconst.swUserPreferenceIntegerValue_e) As System.Drawing.Color
        Try
            Dim lngColor As Integer
            Dim clrColor As System.Drawing.Color
            ' Interpretation is left to the branches below: a positive value is decoded as a
            ' colour, and anything else becomes Black.
            lngColor = swApp.GetUserPreferenceIntegerValue(inItem)
            clrColor = Color.Salmon
            If lngColor > 0 Then
                ' The preference keeps red in the low byte, but Color.FromArgb(Integer) reads the
                ' low byte as blue, so the components are swapped back. For example, 255 (hex FF)
                ' becomes red 255, green 0, blue 0, with alpha forced to 255.
                clrColor = Color.FromArgb(255, Color.FromArgb(lngColor).B, Color.FromArgb(lngColor).G, Color.FromArgb(lngColor).R)
                Return clrColor
            Else
                ' Zero and negative values both return Black.
                Return Color.Black
            End If
        Catch ex As Exception
            ' The Catch has no Return, so after logging the function yields the default value of
            ' the Color structure.
            ralreTia_WriteErrInLog(ex, Err)
        End Try
    End Function


    'http://forum.solidworks.com/thread/39876
    'http://www.cad-comp.co.uk/fr/installation/solidworks/vbnet/forengineers/enumerateassembly

    Public Function GetAllDocumentDependencies(ByVal swApp As Global.SolidWorks.Interop.sldworks.SldWorks, ByVal stPathName As String) As System.Array
        ' Returns the full-path dependencies of a document with traversal off. It calls
        ' GetDocumentDependencies2 with all flags False, keeps only entries that contain a
        ' backslash, and copies them into a zero-based String array. It returns Nothing when
        ' SolidWorks gives no table or when an exception is logged.
        Try
            Dim varRefTable As System.Array
            Dim strRefName As String
            Dim col As New Collection
            Dim arrRefStrings As String()
            Dim i As Integer

            'retourne toutes les références du document 
            varRefTable = swApp.GetDocumentDependencies2(stPathName, False, False, False)

            ' Nothing here means SolidWorks produced no table at all, which is reported through
            ' the Return Nothing below.
            If Not varRefTable Is Nothing Then
                'fill collection
                For Each strRefName In varRefTable
                    ' Entries without a backslash are dropped, so only path-like strings reach the
                    ' result. InStr is 1-based and returns 0 when the character is absent.
                    If InStr(strRefName, "\") > 0 Then
                        col.Add(strRefName)
                    End If
                Next
                'fill array with collection 
                ReDim arrRefStrings(col.Count - 1)
                ' The Collection is 1-based while the array is 0-based, hence the i - 1 shift. If
                ' no entry passed the filter, the array was redimensioned with upper bound -1,
                ' which gives an empty array rather than Nothing.
                For i = 1 To col.Count
                    arrRefStrings(i - 1) = col.Item(i)
                Next
                ' Callers receive a String() typed as System.Array.
                Return arrRefStrings
            End If
            ' Callers must tell this Nothing (no table) apart from the empty array returned when
            ' no entry contained a backslash.
            Return Nothing
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Same filtering as GetAllDocumentDependencies, but blTraverse is passed as both the second
    ''' and third GetDocumentDependencies2 arguments, so one flag switches both on or off together.
    ''' </summary>
    Public Function GetAllDocumentDependencies2(ByVal swApp As Global.SolidWorks.Interop.sldworks.SldWorks, ByVal stPathName As String, ByVal blTraverse As Boolean) As System.Array
        Try
            Dim varRefTable As System.Array
            Dim strRefName As String
            Dim col As New Collection
            Dim arrRefStrings As String()
            Dim i As Integer

            'retourne toutes les références du document 
            varRefTable = swApp.GetDocumentDependencies2(stPathName, blTraverse, blTraverse, False)

            ' From here on, the filtering and copying are identical to GetAllDocumentDependencies.
            If Not varRefTable Is Nothing Then
                'fill collection
                For Each strRefName In varRefTable
                    If InStr(strRefName, "\") > 0 Then
                        col.Add(strRefName)
                    End If
                Next
                'fill array with collection 
                ReDim arrRefStrings(col.Count - 1)
                For i = 1 To col.Count
                    arrRefStrings(i - 1) = col.Item(i)
                Next
                Return arrRefStrings
            End If
            Return Nothing
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Attaches to a running SolidWorks through g_swApp and validates the session before a command
    ''' runs; it returns True when every requested check passes. The steps run in a fixed order:
    ''' attach, optional waiting dialog, minimum version, active-document type, saved file. With
    ''' blNotNecessarily True, the dialog and all later checks are skipped, and the result only says
    ''' whether a session was found. An exception is logged, and because the Catch returns nothing,
    ''' the result is then False.
    ''' </summary>
    Public Function GetSolidWorks(ByRef g_swApp As SldWorks, Optional ByVal inVersionMini As e_swVersion = (-1), Optional ByVal lgTypeDoc As swDocTemplateTypes_e = swDocTemplateTypes_e.swDocTemplateTypeInContext, Optional ByVal blSaved As Boolean = False, Optional ByVal blNotNecessarily As Boolean = False, Optional ByVal blShowWarningMessageBox As Boolean = True, Optional ByVal oParentForm As Form = Nothing) As Boolean
        Try
            Dim mdle As ModelDoc2
            ' Year labels indexed by e_swVersion value, used only to complete the msg001 warning
            ' text. Index 0 is a placeholder that the > 0 guard never reaches, so sw1995 = 1 maps
            ' to "1995".
            Dim s() As String = { _
                "", _
                "1995", _
                "1996", _
                "1997", _
                "1997 plus", _
                "1998", _
                "1998 plus", _
                "1999", _
                "2000", _
                "2001", _
                "2001 plus", _
                "2003", _
                "2004", _
                "2005", _
                "2006", _
                "2007", _
                "2008", _
                "2009", _
                "2010", _
                "2011", _
                "2012", _
                "2013", _
                "2014", _
                "2015", _
                "2016", _
                "2017", _
                "2018", _
                "2019", _
                "2020", _
                "2021", _
                "2022"}

            'app sw in swComponent
            If GetProcessByName("SldWorks") IsNot Nothing Then
                ' A SldWorks process exists, so COM is asked for the SldWorks.Application object,
                ' and the result replaces whatever the caller passed in g_swApp.
                g_swApp = CType(CreateObject("SldWorks.Application"), SldWorks)
                If pLogFile IsNot Nothing Then
                    pLogFile.WriteLine(Traduction("msg009"))
                End If
            End If

            ' Interactive path: no session was attached and one is required, so the user is asked
            ' to start SolidWorks. And evaluates both operands, which is harmless here because
            ' neither has side effects.
            If blNotNecessarily = False And g_swApp Is Nothing Then

                ' The dialog shows the translated msg010. Only an OK result triggers a second
                ' process lookup and attach, while msg008 is logged whichever button was pressed.
                Dim _Activate As New swffWaiting(Traduction("msg010"))

                If _Activate.ShowDialog(oParentForm) = Windows.Forms.DialogResult.OK Then
                    'app sw in oParentForm
                    If GetProcessByName("SldWorks") IsNot Nothing Then
                        g_swApp = CType(CreateObject("SldWorks.Application"), SldWorks)
                    End If

                    ' The attached session is made visible, and UserControl hands it to the user
                    ' so that SolidWorks keeps running after this program lets go of it.
                    g_swApp.Visible = True
                    g_swApp.UserControl = True
                    g_swApp.UserControlBackground = True
                End If

                If pLogFile IsNot Nothing Then
                    pLogFile.WriteLine(Traduction("msg008"))
                End If

            ElseIf blNotNecessarily = True Then
                ' Non-interactive path: the result only reports whether attachment succeeded, and
                ' the version and document checks are not run.
                If g_swApp Is Nothing Then
                    Return False
                Else
                    Return True
                End If
            End If

            'Version minimum of solidworks
            If inVersionMini > 0 Then
                ' Compares the major revision number with the enum value. For example, a session
                ' reporting "21.x.x" checked against sw2014 (22) fails, and the message shows
                ' "2014". The default of -1 skips this check.
                If VersionSW(g_swApp) < inVersionMini Then
                    If blShowWarningMessageBox Then
                        ' Only the message box is optional. The log line is written regardless,
                        ' and without the year suffix.
                        MsgBox(Traduction("msg001") & s(inVersionMini), MsgBoxStyle.Exclamation)
                    End If
                    If pLogFile IsNot Nothing Then
                        pLogFile.WriteLine(Traduction("msg001"))
                    End If

                    ' Clears the caller's reference so that a failed version check does not leave
                    ' a session in g_swApp.
                    g_swApp = Nothing
                    Return False
                End If
            End If

            ' Holds the active document, or Nothing when none is open; the type checks below
            ' depend on it.
            mdle = CType(g_swApp.ActiveDoc, ModelDoc2)

            'doc solidworks
            If lgTypeDoc <> swDocTemplateTypes_e.swDocTemplateTypeInContext Then
                'hors SW
                If mdle Is Nothing Then
                    'pas de doc actif sans SW
                    If lgTypeDoc = swDocTemplateTypes_e.swDocTemplateTypeNONE Then
                        'fonction doit fonctionner hors doc SW
                        Return True
                    Else
                        'fonctionement avec doc sw
                        MsgBox(Traduction("msg006"), MsgBoxStyle.Exclamation)
                        ' A specific document type was requested but nothing is open, so the
                        ' request is reported as msg006 and refused.
                        If pLogFile IsNot Nothing Then
                            pLogFile.WriteLine(Traduction("msg006"))
                        End If
                        Return False
                    End If
                End If

                ' At this point a document is known to be open. TypeNONE means the command must
                ' run without one, so the open document is refused with msg002.
                If lgTypeDoc = swDocTemplateTypes_e.swDocTemplateTypeNONE Then
                    'fonctionnement hors doc
                    'mais un doc sw est ouvert
                    If mdle Is Nothing Then
                        'pas grave
                    Else
                        MsgBox(Traduction("msg002"), MsgBoxStyle.Exclamation)
                        If pLogFile IsNot Nothing Then
                            pLogFile.WriteLine(Traduction("msg002"))
                        End If
                        Return False
                    End If

                ElseIf lgTypeDoc <> swDocTemplateTypes_e.swDocTemplateTypePART Then
                    ' Together the three tests accept the open document only when its kind matches
                    ' lgTypeDoc. For example, a DRAWING request fails here with msg003 when a part
                    ' is open, and fails at msg004 when an assembly is open. This test sits in an
                    ' ElseIf after the TypeNONE test, which has already returned for NONE.
                    If mdle.GetType() = swDocumentTypes_e.swDocPART Then
                        MsgBox(Traduction("msg003"), MsgBoxStyle.Exclamation)
                        If pLogFile IsNot Nothing Then
                            pLogFile.WriteLine(Traduction("msg003"))
                        End If
                        Return False
                    End If
                End If
                ' Runs for any request other than ASSEMBLY, including PART; a PART request with an
                ' assembly open ends here with msg004.
                If lgTypeDoc <> swDocTemplateTypes_e.swDocTemplateTypeASSEMBLY Then
                    If mdle.GetType() = swDocumentTypes_e.swDocASSEMBLY Then
                        MsgBox(Traduction("msg004"), MsgBoxStyle.Exclamation)
                        If pLogFile IsNot Nothing Then
                            pLogFile.WriteLine(Traduction("msg004"))
                        End If
                        Return False
                    End If
                End If
                ' Last type test: any request other than DRAWING refuses an open drawing with
                ' msg005. After all three tests, a PART, ASSEMBLY or DRAWING request has passed
                ' only if the open document is of that kind.
                If lgTypeDoc <> swDocTemplateTypes_e.swDocTemplateTypeDRAWING Then
                    If mdle.GetType() = swDocumentTypes_e.swDocDRAWING Then
                        MsgBox(Traduction("msg005"), MsgBoxStyle.Exclamation)
                        If pLogFile IsNot Nothing Then
                            pLogFile.WriteLine(Traduction("msg005"))
                        End If
                        Return False
                    End If
                End If
            End If
            ' With blSaved set, the active document's path must name an existing file on disk,
            ' otherwise the call is refused with msg007.
            If blSaved Then
                If Not IO.File.Exists(mdle.GetPathName) Then
                    MsgBox(Traduction("msg007"), MsgBoxStyle.Exclamation)
                    If pLogFile IsNot Nothing Then
                        pLogFile.WriteLine(Traduction("msg007"))
                    End If
                    Return (False)
                End If
            End If

            ' Reached only when every requested check has passed.
            Return (True)

        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
        End Try
    End Function

    ''' <summary>
    ''' Loads one add-in through its registry entries. An explicit startup value of "0" under the
    ''' machine AddIns key returns False without loading. Otherwise the assembly path is read from
    ''' the COM registration's CodeBase and passed to LoadAddIn. The result is True only when
    ''' LoadAddIn returns 0.
    ''' </summary>
    Public Function LoadmyCADAddIns(ByRef swApp As SldWorks) As Boolean
        'Charger les module solidworks eDrawings et Workgroup PDM (VBA, SimulationXpress)
        Try
            Dim reg As Microsoft.Win32.RegistryKey
            Dim strGuid As String
            Dim stPath As String

            'Workgroup PDM
            strGuid = "{4C2C7BFD-C078-455C-B48C-4FBF1C395894}" 'Workgroup PDM guid - Demat_Gateway_Solidworks class
            reg = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\SolidWorks\AddIns\" & strGuid, False)
            ' Reads the default (unnamed) value of the AddIns key. An absent value reads as an
            ' empty string and, like any value other than "0", lets loading go ahead.
            Dim stLoadAtStartup As String = reg.GetValue("", String.Empty)
            reg.Close()
            ' Only the literal text "0" stops loading; the value is compared as a string.
            If stLoadAtStartup = "0" Then
                Return False
            End If
            ' The assembly path is read from the COM registration of the same GUID under
            ' HKEY_CLASSES_ROOT.
            reg = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("CLSID\" & strGuid & "\InprocServer32", False)
            stPath = reg.GetValue("CodeBase", String.Empty)
            reg.Close()
            stPath = Replace(stPath, "file:" & "/" & "/" & "/", "")
            ' Only a return value of 0 counts as success; every other return code maps to False.
            If swApp.LoadAddIn(stPath) = 0 Then
                'successful load
                Return (True)
            Else
                'failed load
                Return (False)
            End If
        Catch ex As Exception
            ' When a registry key is absent, OpenSubKey gives Nothing and the following GetValue
            ' call lands here; the error is logged before False is returned.
            ralreTia_WriteErrInLog(ex, Err)
            ''file not found
            Return (False)
        End Try
    End Function

    'simulation Xpress, ePaper add-ins
    'http://coe.solidworks.com/library/discussion-forums/p/34500.aspx?f=1


    Public Function GetSolidWorks2(Optional ByVal _VersionMini As e_swVersion = (-1), _
                                   Optional ByVal _TypeDoc As swDocTemplateTypes_e = swDocTemplateTypes_e.swDocTemplateTypeInContext, _
                                   Optional ByVal _Saved As Boolean = False, _
                                   Optional ByVal _NotStart As Boolean = False, _
                                   Optional ByVal _ShowWarningMessageBox As Boolean = True, _
                                   Optional ByVal _OwnerForm As Form = Nothing) As SldWorks
        ' Variant of GetSolidWorks that returns the session itself instead of filling a ByRef
        ' argument. It creates the session object through Activator.CreateInstance on the
        ' SldWorks.Application ProgID, and after the waiting dialog it also calls LoadmyCADAddIns.
        ' Refusals return Nothing. With _NotStart True it returns whatever the process lookup
        ' attached, possibly Nothing, and skips all checks.
        Try
            Dim sw As SldWorks = Nothing
            Dim mdle As ModelDoc2
            Dim s() As String = { _
                "", _
                "1995", _
                "1996", _
                "1997", _
                "1997 plus", _
                "1998", _
                "1998 plus", _
                "1999", _
                "2000", _
                "2001", _
                "2001 plus", _
                "2003", _
                "2004", _
                "2005", _
                "2006", _
                "2007", _
                "2008", _
                "2009", _
                "2010", _
                "2011", _
                "2012", _
                "2013", _
                "2014", _
                "2015", _
                "2016", _
                "2017", _
                "2018", _
                "2019", _
                "2020", _
                "2021", _
                "2022"}

            'app sw in swComponent
            If GetProcessByName("SldWorks") IsNot Nothing Then
                ' Creation goes through the COM type registered for the ProgID; the process lookup
                ' just above decides whether it is attempted at all.
                sw = CType(Activator.CreateInstance(Type.GetTypeFromProgID("SldWorks.Application")), SldWorks)
                If pLogFile IsNot Nothing Then
                    pLogFile.WriteLine(Traduction("msg009"))
                End If
            End If

            ' Same condition as in GetSolidWorks: the dialog appears only when starting is allowed
            ' and no session was attached.
            If _NotStart = False And sw Is Nothing Then

                Dim _Activate As New swffWaiting(Traduction("msg010"))

                If _Activate.ShowDialog(_OwnerForm) = Windows.Forms.DialogResult.OK Then
                    'app sw in _OwnerForm
                    If GetProcessByName("SldWorks") IsNot Nothing Then
                        sw = CType(Activator.CreateInstance(Type.GetTypeFromProgID("SldWorks.Application")), SldWorks)
                    End If

                    ' Visibility and user control are set before LoadmyCADAddIns runs, and the
                    ' add-in result is not checked.
                    sw.Visible = True
                    sw.UserControl = True
                    sw.UserControlBackground = True

                    'Charger les module solidworks eDrawings et Workgroup PDM (VBA, SimulationXpress)
                    LoadmyCADAddIns(sw)
                End If

                If pLogFile IsNot Nothing Then
                    pLogFile.WriteLine(Traduction("msg008"))
                End If

            ElseIf _NotStart = True Then
                ' Returns early with the attached session or Nothing, skipping the version and
                ' document checks.
                Return sw
            End If

            'Version minimum of solidworks
            If _VersionMini > 0 Then
                If VersionSW(sw) < _VersionMini Then
                    If _ShowWarningMessageBox Then
                        ' s(_VersionMini) turns the enum back into a year label, e.g. sw2010 (18)
                        ' gives "2010".
                        MsgBox(Traduction("msg001") & s(_VersionMini), MsgBoxStyle.Exclamation)
                    End If
                    If pLogFile IsNot Nothing Then
                        pLogFile.WriteLine(Traduction("msg001"))
                    End If

                    sw = Nothing
                End If
            End If

            mdle = CType(sw.ActiveDoc, ModelDoc2)

            'doc solidworks
            If _TypeDoc <> swDocTemplateTypes_e.swDocTemplateTypeInContext Then
                'hors SW
                If mdle Is Nothing Then
                    'pas de doc actif sans SW
                    If _TypeDoc = swDocTemplateTypes_e.swDocTemplateTypeNONE Then
                        'fonction doit fonctionner hors doc SW
                        Return sw
                    Else
                        'fonctionement avec doc sw
                        MsgBox(Traduction("msg006"), MsgBoxStyle.Exclamation)
                        If pLogFile IsNot Nothing Then
                            pLogFile.WriteLine(Traduction("msg006"))
                        End If
                        Return Nothing
                    End If
                End If

                If _TypeDoc = swDocTemplateTypes_e.swDocTemplateTypeNONE Then
                    'fonctionnement hors doc
                    'mais un doc sw est ouvert
                    If mdle Is Nothing Then
                        'pas grave
                    Else
                        MsgBox(Traduction("msg002"), MsgBoxStyle.Exclamation)
                        If pLogFile IsNot Nothing Then
                            pLogFile.WriteLine(Traduction("msg002"))
                        End If
                        Return Nothing
                    End If

                ElseIf _TypeDoc <> swDocTemplateTypes_e.swDocTemplateTypePART Then
                    If mdle.GetType() = swDocumentTypes_e.swDocPART Then
                        MsgBox(Traduction("msg003"), MsgBoxStyle.Exclamation)
                        If pLogFile IsNot Nothing Then
                            pLogFile.WriteLine(Traduction("msg003"))
                        End If
                        Return Nothing
                    End If
                End If
                If _TypeDoc <> swDocTemplateTypes_e.swDocTemplateTypeASSEMBLY Then
                    If mdle.GetType() = swDocumentTypes_e.swDocASSEMBLY Then
                        MsgBox(Traduction("msg004"), MsgBoxStyle.Exclamation)
                        If pLogFile IsNot Nothing Then
                            pLogFile.WriteLine(Traduction("msg004"))
                        End If
                        Return Nothing
                    End If
                End If
                If _TypeDoc <> swDocTemplateTypes_e.swDocTemplateTypeDRAWING Then
                    If mdle.GetType() = swDocumentTypes_e.swDocDRAWING Then
                        MsgBox(Traduction("msg005"), MsgBoxStyle.Exclamation)
                        If pLogFile IsNot Nothing Then
                            pLogFile.WriteLine(Traduction("msg005"))
                        End If
                        Return Nothing
                    End If
                End If
            End If
            If _Saved Then
                If Not IO.File.Exists(mdle.GetPathName) Then
                    MsgBox(Traduction("msg007"), MsgBoxStyle.Exclamation)
                    If pLogFile IsNot Nothing Then
                        pLogFile.WriteLine(Traduction("msg007"))
                    End If
                    Return Nothing
                End If
            End If

            Return (sw)
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Extends GetSolidWorks2 with two options. AlwaysNewSW first asks GetNewSW for a session and,
    ''' when one comes back, jumps straight to the version check. oProcessSW returns, through ByRef,
    ''' the SldWorks process found by the lookup, or whatever GetNewSW set when that path is taken.
    ''' All other behaviour matches GetSolidWorks2, including Nothing for any refusal.
    ''' </summary>
    Public Function GetSolidWorks3( _
                                Optional ByVal _VersionMini As e_swVersion = (-1), _
                                Optional ByVal _TypeDoc As swDocTemplateTypes_e = swDocTemplateTypes_e.swDocTemplateTypeInContext, _
                                Optional ByVal _Saved As Boolean = False, _
                                Optional ByVal _NotStart As Boolean = False, _
                                Optional ByVal _ShowWarningMessageBox As Boolean = True, _
                                Optional ByVal _OwnerForm As Form = Nothing, _
                                Optional ByVal AlwaysNewSW As Boolean = False, _
                                Optional ByRef oProcessSW As Process = Nothing) As SldWorks
        Try
            Dim sw As SldWorks = Nothing
            Dim mdle As ModelDoc2
            Dim s() As String = { _
                "", _
                "1995", _
                "1996", _
                "1997", _
                "1997 plus", _
                "1998", _
                "1998 plus", _
                "1999", _
                "2000", _
                "2001", _
                "2001 plus", _
                "2003", _
                "2004", _
                "2005", _
                "2006", _
                "2007", _
                "2008", _
                "2009", _
                "2010", _
                "2011", _
                "2012", _
                "2013", _
                "2014", _
                "2015", _
                "2016", _
                "2017", _
                "2018", _
                "2019", _
                "2020", _
                "2021", _
                "2022"}

            ' When GetNewSW returns Nothing, the method falls back to the normal lookup below
            ' instead of failing.
            If AlwaysNewSW Then
                sw = GetNewSW(oProcessSW)
                If sw IsNot Nothing Then
                    ' The GoTo bypasses the process lookup, the waiting dialog and the add-in
                    ' loading, so a session from GetNewSW goes through only the version, document
                    ' and saved-file checks.
                    GoTo GoVersionMini
                End If
            End If

            'app sw in swComponent
            Dim oProcess As Process = GetProcessByName("SldWorks")
            ' Written before the Nothing test, so oProcessSW becomes Nothing when no SldWorks
            ' process is running, even if the caller passed one in.
            oProcessSW = oProcess
            If oProcess IsNot Nothing Then
                sw = CType(Activator.CreateInstance(Type.GetTypeFromProgID("SldWorks.Application")), SldWorks)
                If pLogFile IsNot Nothing Then
                    pLogFile.WriteLine(Traduction("msg009"))
                End If
            End If

            If _NotStart = False And sw Is Nothing Then

                Dim _Activate As New swffWaiting(Traduction("msg010"))

                If _Activate.ShowDialog(_OwnerForm) = Windows.Forms.DialogResult.OK Then
                    'app sw in _OwnerForm
                    oProcess = GetProcessByName("SldWorks")
                    ' Refreshed after the dialog, so the caller receives the process found once
                    ' the dialog has closed.
                    oProcessSW = oProcess
                    If oProcess IsNot Nothing Then
                        sw = CType(Activator.CreateInstance(Type.GetTypeFromProgID("SldWorks.Application")), SldWorks)
                    End If

                    sw.Visible = True
                    sw.UserControl = True
                    sw.UserControlBackground = True

                    'Charger les module solidworks eDrawings et Workgroup PDM (VBA, SimulationXpress)
                    LoadmyCADAddIns(sw)
                End If

                If pLogFile IsNot Nothing Then
                    pLogFile.WriteLine(Traduction("msg008"))
                End If

            ElseIf _NotStart = True Then
                Return sw
            End If

' Target of the AlwaysNewSW jump; from here on the checks are the same for both paths.
GoVersionMini:
            'Version minimum of solidworks
            If _VersionMini > 0 Then
                If VersionSW(sw) < _VersionMini Then
                    If _ShowWarningMessageBox Then
                        MsgBox(Traduction("msg001") & s(_VersionMini), MsgBoxStyle.Exclamation)
                    End If
                    If pLogFile IsNot Nothing Then
                        pLogFile.WriteLine(Traduction("msg001"))
                    End If
                    sw = Nothing
                End If
            End If

            mdle = CType(sw.ActiveDoc, ModelDoc2)

            'doc solidworks
            If _TypeDoc <> swDocTemplateTypes_e.swDocTemplateTypeInContext Then
                'hors SW
                If mdle Is Nothing Then
                    'pas de doc actif sans SW
                    If _TypeDoc = swDocTemplateTypes_e.swDocTemplateTypeNONE Then
                        'fonction doit fonctionner hors doc SW
                        Return sw
                    Else
                        'fonctionement avec doc sw
                        MsgBox(Traduction("msg006"), MsgBoxStyle.Exclamation)
                        If pLogFile IsNot Nothing Then
                            pLogFile.WriteLine(Traduction("msg006"))
                        End If
                        Return Nothing
                    End If
                End If

                If _TypeDoc = swDocTemplateTypes_e.swDocTemplateTypeNONE Then
                    'fonctionnement hors doc
                    'mais un doc sw est ouvert
                    If mdle Is Nothing Then
                        'pas grave
                    Else
                        MsgBox(Traduction("msg002"), MsgBoxStyle.Exclamation)
                        If pLogFile IsNot Nothing Then
                            pLogFile.WriteLine(Traduction("msg002"))
                        End If
                        Return Nothing
                    End If

                ElseIf _TypeDoc <> swDocTemplateTypes_e.swDocTemplateTypePART Then
                    If mdle.GetType() = swDocumentTypes_e.swDocPART Then
                        MsgBox(Traduction("msg003"), MsgBoxStyle.Exclamation)
                        If pLogFile IsNot Nothing Then
                            pLogFile.WriteLine(Traduction("msg003"))
                        End If
                        Return Nothing
                    End If
                End If
                If _TypeDoc <> swDocTemplateTypes_e.swDocTemplateTypeASSEMBLY Then
                    If mdle.GetType() = swDocumentTypes_e.swDocASSEMBLY Then
                        MsgBox(Traduction("msg004"), MsgBoxStyle.Exclamation)
                        If pLogFile IsNot Nothing Then
                            pLogFile.WriteLine(Traduction("msg004"))
                        End If
                        Return Nothing
                    End If
                End If
                If _TypeDoc <> swDocTemplateTypes_e.swDocTemplateTypeDRAWING Then
                    If mdle.GetType() = swDocumentTypes_e.swDocDRAWING Then
                        MsgBox(Traduction("msg005"), MsgBoxStyle.Exclamation)
                        If pLogFile IsNot Nothing Then
                            pLogFile.WriteLine(Traduction("msg005"))
                        End If
                        Return Nothing
                    End If
                End If
            End If
            If _Saved Then
                If Not IO.File.Exists(mdle.GetPathName) Then
                    MsgBox(Traduction("msg007"), MsgBoxStyle.Exclamation)
                    If pLogFile IsNot Nothing Then
                        pLogFile.WriteLine(Traduction("msg007"))
                    End If
                    Return Nothing
                End If
            End If

            Return (sw)
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Records the SldWorks processes already running in lstPIDOpen, then starts a session. With
    ''' none running, it creates the COM object and returns it. Otherwise it launches another copy
    ''' of the executable used by the first listed process and returns Nothing, leaving the caller
    ''' to attach later. Calling it before KillSolidWorks(True) is what makes the selective shutdown
    ''' possible.
    ''' </summary>
    Public Function CreateNewSolidWorks() As SldWorks
        Try
            Dim sw As SldWorks = Nothing
            ' The snapshot is taken before anything is started, so it holds only pre-existing
            ' sessions; KillSolidWorks later kills the ones missing from it.
            lstPIDOpen = GetListIDProcess("SldWorks")
            ' A count of 0 means no SldWorks process is running, so the COM object is created
            ' directly.
            If lstPIDOpen.Count = 0 Then
                sw = CType(CreateObject("SldWorks.Application"), SldWorks)
            Else
                Dim oProcess As New Process
                ' MainModule.FileName gives the full executable path of the running instance, so
                ' the new process starts from the same installation.
                oProcess.StartInfo.FileName = lstPIDOpen(0).MainModule.FileName
                oProcess.Start()
            End If
            ' sw is still Nothing on the launch branch; only the COM branch returns a session.
            Return sw
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
            Return Nothing
        End Try
    End Function

    'donne la position dans la collection
    Private Function GetListIDProcess(ByVal stProcess As String) As List(Of Process)
        ' Returns every process whose name matches stProcess, without the .exe extension as
        ' Process.GetProcessesByName expects. The processes are copied into a List so callers can
        ' use Find, and the list is empty when none match.
        Dim lstProcess As New List(Of Process)
        Dim p As Process
        Dim _processes() As Process
        _processes = Process.GetProcessesByName(stProcess)
        For Each p In _processes
            lstProcess.Add(p)
        Next
        Return lstProcess
    End Function

    ''' <summary>
    ''' Parses RevisionNumber, which has the form major.minor.candidate, and returns the major
    ''' number as an Integer. The ByRef strings receive a product label, the text between the dots,
    ''' and the text after the second dot. For example, "22.1.0" gives 22, "SolidWorks 2014", "1"
    ''' and "0". On a logged exception the function returns 0.
    ''' </summary>
    Public Function VersionSW(ByVal swAppLoc As SldWorks, _
                              Optional ByRef stMajorVer As String = "", _
                              Optional ByRef stMinorVer As String = "", _
                              Optional ByRef stRelCandVer As String = "") As Integer
        Try
            Dim siPos1 As Integer
            Dim siPos2 As Integer
            Dim stRevNum As String
            Dim stValue As String
            Dim siMajorVer As Integer

            stRevNum = swAppLoc.RevisionNumber
            ' siPos2 searches from just after the first dot. With only one dot it is 0, which
            ' makes the Mid length negative and sends control to the Catch.
            siPos1 = InStr(1, stRevNum, ".")
            siPos2 = InStr(siPos1 + 1, stRevNum, ".")
            stValue = Left(stRevNum, siPos1 - 1)
            ' Implicit String-to-Integer conversion; a non-numeric major part throws and is
            ' handled by the Catch.
            siMajorVer = stValue
            ' Major numbers 2 to 7, and anything above 30, match no Case and leave stMajorVer as
            ' the caller passed it; 1 maps to "<SW2000".
            Select Case siMajorVer
                Case 1
                    stMajorVer = "<SW2000"
                Case 8
                    stMajorVer = "SolidWorks 2000"
                Case 9
                    stMajorVer = "SolidWorks 2001"
                Case 10
                    stMajorVer = "SolidWorks 2001+"
                Case 11
                    stMajorVer = "SolidWorks 2003"
                Case 12
                    stMajorVer = "SolidWorks 2004"
                Case 13
                    stMajorVer = "SolidWorks 2005"
                Case 14
                    stMajorVer = "SolidWorks 2006"
                Case 15
                    stMajorVer = "SolidWorks 2007"
                Case 16
                    stMajorVer = "SolidWorks 2008"
                Case 17
                    stMajorVer = "SolidWorks 2009"
                Case 18
                    stMajorVer = "SolidWorks 2010"
                Case 19
                    stMajorVer = "SolidWorks 2011"
                Case 20
                    stMajorVer = "SolidWorks 2012"
                Case 21
                    stMajorVer = "SolidWorks 2013"
                Case 22
                    stMajorVer = "SolidWorks 2014"
                Case 23
                    stMajorVer = "SolidWorks 2015"
                Case 24
                    stMajorVer = "SolidWorks 2016"
                Case 25
                    stMajorVer = "SolidWorks 2017"
                Case 26
                    stMajorVer = "SolidWorks 2018"
                Case 27
                    stMajorVer = "SolidWorks 2019"
                Case 28
                    stMajorVer = "SolidWorks 2020"
                Case 29
                    stMajorVer = "SolidWorks 2021"
                Case 30
                    stMajorVer = "SolidWorks 2022"
            End Select
            ' Mid starts just after the first dot and takes siPos2 - siPos1 - 1 characters, which
            ' is everything between the two dots.
            stValue = Mid(stRevNum, siPos1 + 1, siPos2 - siPos1 - 1)
            stMinorVer = stValue
            ' Right keeps everything after the second dot: for "22.1.0", Len is 6 and 6 - 5 gives
            ' one character, "0".
            stValue = Right(stRevNum, Len(stRevNum) - siPos2)
            stRelCandVer = stValue
            ' The number, not the label, is returned, so callers compare it with e_swVersion
            ' values.
            Return siMajorVer
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
        End Try
    End Function

    ''' <summary>
    ''' Turns a file-load error code into translated text, one line per set flag, by removing the
    ''' largest remaining power of two on each pass. For example, 5 yields msg026 for 4 and then
    ''' msg028 for 1, and the two texts are separated by a line break. Any exception returns an
    ''' empty string.
    ''' </summary>
    Public Function ErrorOpeningFile(ByVal inFileLoadError As swFileLoadError_e, Optional ByVal stLanguage As String = "en") As String
        ' Pass counter, halved after every pass; the loop stops when it reaches 1. That allows at
        ' most 18 passes (262144 / 2^18 = 1), exactly one for each flag from 131072 down to 1.
        Dim cnt As Double = 262144
        Dim stErrors As String = ""
        Try
            ' Only an exact zero produces "ok".
            If inFileLoadError = 0 Then
                stErrors = stErrors & "ok" & vbCrLf
            Else
                ' Do ... Loop Until runs the body at least once, and ends as soon as all flags are
                ' consumed or the pass limit is reached.
                Do
                    ' Cases are tested from the top, so each pass handles the highest remaining
                    ' flag. A value of 262144 or more keeps matching the first Case and loses
                    ' 131072 per pass. A negative code matches no Case and leaves an empty result
                    ' once the passes run out.
                    Select Case inFileLoadError
                        Case Is >= 131072
                            stErrors = stErrors & Traduction("msg011") & vbCrLf
                            inFileLoadError = inFileLoadError - 131072
                        Case Is >= 65536
                            stErrors = stErrors & Traduction("msg012") & vbCrLf
                            inFileLoadError = inFileLoadError - 65536
                        Case Is >= 32768
                            stErrors = stErrors & Traduction("msg013") & vbCrLf
                            inFileLoadError = inFileLoadError - 32768
                        Case Is >= 16384
                            stErrors = stErrors & Traduction("msg014") & vbCrLf
                            inFileLoadError = inFileLoadError - 16384
                        Case Is >= 8192
                            stErrors = stErrors & Traduction("msg015") & vbCrLf
                            inFileLoadError = inFileLoadError - 8192
                        Case Is >= 4096
                            stErrors = stErrors & Traduction("msg016") & vbCrLf
                            inFileLoadError = inFileLoadError - 4096
                        Case Is >= 2048
                            stErrors = stErrors & Traduction("msg017") & vbCrLf
                            inFileLoadError = inFileLoadError - 2048
                        Case Is >= 1024
                            stErrors = stErrors & Traduction("msg018") & vbCrLf
                            inFileLoadError = inFileLoadError - 1024
                        Case Is >= 512
                            stErrors = stErrors & Traduction("msg019") & vbCrLf
                            inFileLoadError = inFileLoadError - 512
                        Case Is >= 256
                            stErrors = stErrors & Traduction("msg020") & vbCrLf
                            inFileLoadError = inFileLoadError - 256
                        Case Is >= 128
                            stErrors = stErrors & Traduction("msg021") & vbCrLf
                            inFileLoadError = inFileLoadError - 128
                        Case Is >= 64
                            stErrors = stErrors & Traduction("msg022") & vbCrLf
                            inFileLoadError = inFileLoadError - 64
                        Case Is >= 32
                            stErrors = stErrors & Traduction("msg023") & vbCrLf
                            inFileLoadError = inFileLoadError - 32
                        Case Is >= 16
                            stErrors = stErrors & Traduction("msg024") & vbCrLf
                            inFileLoadError = inFileLoadError - 16
                        Case Is >= 8
                            stErrors = stErrors & Traduction("msg025") & vbCrLf
                            inFileLoadError = inFileLoadError - 8
                        Case Is >= 4
                            stErrors = stErrors & Traduction("msg026") & vbCrLf
                            inFileLoadError = inFileLoadError - 4
                        Case Is >= 2
                            stErrors = stErrors & Traduction("msg027") & vbCrLf
                            inFileLoadError = inFileLoadError - 2
                        Case Is >= 1
                            stErrors = stErrors & Traduction("msg028") & vbCrLf
                            inFileLoadError = inFileLoadError - 1
                    End Select

                    cnt = cnt / 2

                Loop Until cnt = 1 Or inFileLoadError = 0

            End If
            ' Removes the final two-character vbCrLf so the text does not end with a line break;
            ' for a zero code this leaves just "ok".
            If Len(stErrors) > 0 Then
                stErrors = Left(stErrors, Len(stErrors) - 2)
            End If
            Return stErrors
        Catch ex As Exception
            ' Assigning to the function name sets the return value, so an exception yields an
            ' empty string.
            ErrorOpeningFile = ""
        End Try
    End Function

    ''' <summary>
    ''' Applies the same flag-removal scheme as ErrorOpeningFile to load warnings: 16 flags from
    ''' 32768 down to 1, mapped to msg029 to msg044. A zero code gives "ok", and an exception gives
    ''' an empty string.
    ''' </summary>
    Public Function WarningOpeningFile(ByVal inFileWarningError As swFileLoadWarning_e, Optional ByVal stLanguage As String = "en") As String
        ' Starting at 65536, halving reaches 1 after 16 passes, one pass per possible flag.
        Dim cnt As Double = 65536
        Dim stWarnings As String = ""
        Try
            If inFileWarningError = 0 Then
                stWarnings = stWarnings & "ok" & vbCrLf
            Else
                Do
                    Select Case inFileWarningError
                        Case Is >= 32768
                            stWarnings = stWarnings & Traduction("msg029") & vbCrLf
                            inFileWarningError = inFileWarningError - 32768
                        Case Is >= 16384
                            stWarnings = stWarnings & Traduction("msg030") & vbCrLf
                            inFileWarningError = inFileWarningError - 16384
                        Case Is >= 8192
                            stWarnings = stWarnings & Traduction("msg031") & vbCrLf
                            inFileWarningError = inFileWarningError - 8192
                        Case Is >= 4096
                            stWarnings = stWarnings & Traduction("msg032") & vbCrLf
                            inFileWarningError = inFileWarningError - 4096
                        Case Is >= 2048
                            stWarnings = stWarnings & Traduction("msg033") & vbCrLf
                            inFileWarningError = inFileWarningError - 2048
                        Case Is >= 1024
                            stWarnings = stWarnings & Traduction("msg034") & vbCrLf
                            inFileWarningError = inFileWarningError - 1024
                        Case Is >= 512
                            stWarnings = stWarnings & Traduction("msg035") & vbCrLf
                            inFileWarningError = inFileWarningError - 512
                        Case Is >= 256
                            stWarnings = stWarnings & Traduction("msg036") & vbCrLf
                            inFileWarningError = inFileWarningError - 256
                        Case Is >= 128
                            stWarnings = stWarnings & Traduction("msg037") & vbCrLf
                            inFileWarningError = inFileWarningError - 128
                        Case Is >= 64
                            stWarnings = stWarnings & Traduction("msg038") & vbCrLf
                            inFileWarningError = inFileWarningError - 64
                        Case Is >= 32
                            stWarnings = stWarnings & Traduction("msg039") & vbCrLf
                            inFileWarningError = inFileWarningError - 32
                        Case Is >= 16
                            stWarnings = stWarnings & Traduction("msg040") & vbCrLf
                            inFileWarningError = inFileWarningError - 16
                        Case Is >= 8
                            stWarnings = stWarnings & Traduction("msg041") & vbCrLf
                            inFileWarningError = inFileWarningError - 8
                        Case Is >= 4
                            stWarnings = stWarnings & Traduction("msg042") & vbCrLf
                            inFileWarningError = inFileWarningError - 4
                        Case Is >= 2
                            stWarnings = stWarnings & Traduction("msg043") & vbCrLf
                            inFileWarningError = inFileWarningError - 2
                        Case Is >= 1
                            stWarnings = stWarnings & Traduction("msg044") & vbCrLf
                            inFileWarningError = inFileWarningError - 1
                    End Select

                    cnt = cnt / 2

                Loop Until cnt = 1 Or inFileWarningError = 0
            End If


            If Len(stWarnings) > 0 Then
                stWarnings = Left(stWarnings, Len(stWarnings) - 2)
            End If
            Return stWarnings
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same scheme for save warnings: flags 256 down to 1 map to msg045 to msg053. There are at
    ''' most 9 passes, since 512 halves to 1 in nine steps.
    ''' </summary>
    Public Function WarningSavingFile(ByVal inFileSaveWarning As swFileSaveWarning_e, Optional ByVal stLanguage As String = "en") As String
        Dim cnt As Double = 512
        Dim stWarnings As String = ""
        Try
            If inFileSaveWarning = 0 Then
                stWarnings = stWarnings & "ok" & vbCrLf
            Else
                Do
                    Select Case inFileSaveWarning
                        Case Is >= 256
                            stWarnings = stWarnings & Traduction("msg045") & vbCrLf
                            inFileSaveWarning = inFileSaveWarning - 256
                        Case Is >= 128
                            stWarnings = stWarnings & Traduction("msg046") & vbCrLf
                            inFileSaveWarning = inFileSaveWarning - 128
                        Case Is >= 64
                            stWarnings = stWarnings & Traduction("msg047") & vbCrLf
                            inFileSaveWarning = inFileSaveWarning - 64
                        Case Is >= 32
                            stWarnings = stWarnings & Traduction("msg048") & vbCrLf
                            inFileSaveWarning = inFileSaveWarning - 32
                        Case Is >= 16
                            stWarnings = stWarnings & Traduction("msg049") & vbCrLf
                            inFileSaveWarning = inFileSaveWarning - 16
                        Case Is >= 8
                            stWarnings = stWarnings & Traduction("msg050") & vbCrLf
                            inFileSaveWarning = inFileSaveWarning - 8
                        Case Is >= 4
                            stWarnings = stWarnings & Traduction("msg051") & vbCrLf
                            inFileSaveWarning = inFileSaveWarning - 4
                        Case Is >= 2
                            stWarnings = stWarnings & Traduction("msg052") & vbCrLf
                            inFileSaveWarning = inFileSaveWarning - 2
                        Case Is >= 1
                            stWarnings = stWarnings & Traduction("msg053") & vbCrLf
                            inFileSaveWarning = inFileSaveWarning - 1
                    End Select

                    cnt = cnt / 2

                Loop Until cnt = 1 Or inFileSaveWarning = 0
            End If


            If Len(stWarnings) > 0 Then
                stWarnings = Left(stWarnings, Len(stWarnings) - 2)
            End If
            Return stWarnings
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Same scheme for save errors: flags 2048 down to 1 map to msg054 to msg065, and starting at
    ''' 4096 allows at most 12 passes. For example, 6 gives msg063 for 4 and then msg064 for 2.
    ''' </summary>
    Public Function ErrorSavingFile(ByVal inFileSaveError As swFileSaveError_e, Optional ByVal stLanguage As String = "en") As String
        Dim cnt As Double = 4096
        Dim stErrors As String = ""
        Try
            If inFileSaveError = 0 Then
                stErrors = stErrors & "ok" & vbCrLf
            Else
                Do
                    Select Case inFileSaveError
                        Case Is >= 2048
                            stErrors = stErrors & Traduction("msg054") & vbCrLf
                            inFileSaveError = inFileSaveError - 2048
                        Case Is >= 1024
                            stErrors = stErrors & Traduction("msg055") & vbCrLf
                            inFileSaveError = inFileSaveError - 1024
                        Case Is >= 512
                            stErrors = stErrors & Traduction("msg056") & vbCrLf
                            inFileSaveError = inFileSaveError - 512
                        Case Is >= 256
                            stErrors = stErrors & Traduction("msg057") & vbCrLf
                            inFileSaveError = inFileSaveError - 256
                        Case Is >= 128
                            stErrors = stErrors & Traduction("msg058") & vbCrLf
                            inFileSaveError = inFileSaveError - 128
                        Case Is >= 64
                            stErrors = stErrors & Traduction("msg059") & vbCrLf
                            inFileSaveError = inFileSaveError - 64
                        Case Is >= 32
                            stErrors = stErrors & Traduction("msg060") & vbCrLf
                            inFileSaveError = inFileSaveError - 32
                        Case Is >= 16
                            stErrors = stErrors & Traduction("msg061") & vbCrLf
                            inFileSaveError = inFileSaveError - 16
                        Case Is >= 8
                            stErrors = stErrors & Traduction("msg062") & vbCrLf
                            inFileSaveError = inFileSaveError - 8
                        Case Is >= 4
                            stErrors = stErrors & Traduction("msg063") & vbCrLf
                            inFileSaveError = inFileSaveError - 4
                        Case Is >= 2
                            stErrors = stErrors & Traduction("msg064") & vbCrLf
                            inFileSaveError = inFileSaveError - 2
                        Case Is >= 1
                            stErrors = stErrors & Traduction("msg065") & vbCrLf
                            inFileSaveError = inFileSaveError - 1
                    End Select

                    cnt = cnt / 2

                Loop Until cnt = 1 Or inFileSaveError = 0
            End If
            If Len(stErrors) > 0 Then
                stErrors = Left(stErrors, Len(stErrors) - 2)
            End If
            Return stErrors
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Maps one macro-run error code to its translated message by exact match, not by flags. Any
    ''' code without a Case, including success, returns "ok", and an exception returns an empty
    ''' string.
    ''' </summary>
    Public Function ErrorRunMacroVBA(ByVal inErrors As Global.SolidWorks.Interop.swconst.swRunMacroError_e, Optional ByVal stLanguage As String = "en") As String
        Dim stErrors As String = "ok"
        Try
            Select Case inErrors
                Case swRunMacroError_e.swRunMacroError_InvalidArg
                    'Check spelling of function and module name
                    stErrors = Traduction("msg066")
                Case swRunMacroError_e.swRunMacroError_MacrosAreDisabled
                    'Change macro security setting
                    stErrors = Traduction("msg067")
                Case swRunMacroError_e.swRunMacroError_NotInDesignMode
                    'Quit VBA IDE then try again
                    stErrors = Traduction("msg068")
                Case swRunMacroError_e.swRunMacroError_OnlyCodeModules
                    stErrors = Traduction("msg069")
                Case swRunMacroError_e.swRunMacroError_OutOfMemory
                    'Free up system resources, check vba code
                    stErrors = Traduction("msg070")
                Case swRunMacroError_e.swRunMacroError_InvalidProcname
                    'Check the spelling of the function and the module names
                    stErrors = Traduction("msg071")
                Case swRunMacroError_e.swRunMacroError_InvalidPropertyType
                    'Property value is invalid
                    stErrors = Traduction("msg072")
                Case swRunMacroError_e.swRunMacroError_SuborfuncExpected
                    'Check the spelling of the function and module
                    stErrors = Traduction("msg073")
                Case swRunMacroError_e.swRunMacroError_BadParmCount
                    'Check the syntax of the function calls
                    stErrors = Traduction("msg074")
                Case swRunMacroError_e.swRunMacroError_BadVarType
                    'Parameter type is invalid, check syntax of function call
                    stErrors = Traduction("msg075")
                Case swRunMacroError_e.swRunMacroError_UserInterrupt
                    stErrors = Traduction("msg076")
                Case swRunMacroError_e.swRunMacroError_Exception
                    'Check your code for an unhandled error trap
                    stErrors = Traduction("msg077")
                Case swRunMacroError_e.swRunMacroError_Overflow
                    'Check the size of the variables
                    stErrors = Traduction("msg078")
                Case swRunMacroError_e.swRunMacroError_TypeMismatch
                    'Check variable type
                    stErrors = Traduction("msg079")
                Case swRunMacroError_e.swRunMacroError_ParmNotOptional
                    stErrors = Traduction("msg080")
                Case swRunMacroError_e.swRunMacroError_UnknownLcid
                    stErrors = Traduction("msg081")
                Case swRunMacroError_e.swRunMacroError_Busy
                    stErrors = Traduction("msg082")
                Case swRunMacroError_e.swRunMacroError_ConnectionTerminated
                    stErrors = Traduction("msg083")
                Case swRunMacroError_e.swRunMacroError_CallRejected
                    stErrors = Traduction("msg084")
                Case swRunMacroError_e.swRunMacroError_CallFailed
                    stErrors = Traduction("msg085")
                Case swRunMacroError_e.swRunMacroError_Zombied
                    stErrors = Traduction("msg086")
                Case swRunMacroError_e.swRunMacroError_Invalidindex
                    stErrors = Traduction("msg087")
                Case swRunMacroError_e.swRunMacroError_NoPermission
                    stErrors = Traduction("msg088")
                Case swRunMacroError_e.swRunMacroError_Reverted
                    stErrors = Traduction("msg089")
                Case swRunMacroError_e.swRunMacroError_TooManyOpenFiles
                    stErrors = Traduction("msg090")
                Case swRunMacroError_e.swRunMacroError_DiskError
                    stErrors = Traduction("msg091")
                Case swRunMacroError_e.swRunMacroError_CantSave
                    stErrors = Traduction("msg092")
                Case swRunMacroError_e.swRunMacroError_OpenFileFailed
                    stErrors = Traduction("msg093")
            End Select
            Return stErrors

        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Returns the active document only when its kind matches inType. PART, ASSEMBLY and DRAWING
    ''' require a document of that type. InContext returns whatever is active, possibly Nothing. Any
    ''' other template value, such as NONE, gives Nothing.
    ''' </summary>
    Public Function GetActiveDoc(ByVal swApp As SldWorks, ByVal inType As swDocTemplateTypes_e) As ModelDoc2
        Try
            Dim mdle As ModelDoc2
            mdle = CType(swApp.ActiveDoc, ModelDoc2)
            Select Case inType
                Case swDocTemplateTypes_e.swDocTemplateTypePART
                    If mdle.GetType() = swDocumentTypes_e.swDocPART Then
                        Return mdle
                    End If
                Case swDocTemplateTypes_e.swDocTemplateTypeASSEMBLY
                    If mdle.GetType() = swDocumentTypes_e.swDocASSEMBLY Then
                        Return mdle
                    End If
                Case swDocTemplateTypes_e.swDocTemplateTypeDRAWING
                    If mdle.GetType() = swDocumentTypes_e.swDocDRAWING Then
                        Return mdle
                    End If
                ' InContext skips the type test entirely.
                Case swDocTemplateTypes_e.swDocTemplateTypeInContext
                    Return mdle
            End Select
            Return Nothing
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Opens a document from a DocumentSpecification, rebuilds it, waits for background processing,
    ''' and reports load errors and warnings in stComments. stComments is ByRef and is appended to,
    ''' so text the caller passes in is kept; on an exception it is replaced with "TryCatchErreur".
    ''' Returns the model, or Nothing when SolidWorks could not open it.
    ''' </summary>
    Public Function OpenDocument( _
                                 ByVal swApp As SldWorks, _
                                 ByVal stPathName As String, _
                                 Optional ByRef stComments As String = "", _
                                 Optional ByRef oLog As StreamWriter = Nothing, _
                                 Optional ByVal blSilent As Boolean = True, _
                                 Optional ByVal blReadOnly As Boolean = False, _
                                 Optional ByVal blViewOnly As Boolean = False, _
                                 Optional ByVal stConfigurationName As String = "", _
                                 Optional ByVal blIgnoreHiddenComponents As Boolean = False, _
                                 Optional ByVal blUseLightWeightDefault As Boolean = True, _
                                 Optional ByVal blLightWeight As Boolean = False, _
                                 Optional ByVal blSelective As Boolean = False, _
                                 Optional ByVal stDisplayState As String = "", _
                                 Optional ByVal blAutoMissingConfig As Boolean = False, _
                                 Optional ByVal blInteractiveComponentSelection As Boolean = False, _
                                 Optional ByVal oComponentList As Object = Nothing, _
                                 Optional ByVal stLanguage As String = "en") As ModelDoc2


        Try
            Dim swModel As ModelDoc2 = Nothing
            Dim swDocSpecs As DocumentSpecification
            Dim iDocType As swDocumentTypes_e
            Dim stErrors As String
            Dim stWarnings As String
            ' The document type comes from the file extension. An unknown extension gives
            ' swDocNONE, which is still handed to SolidWorks.
            iDocType = GetTypeDocByName(stPathName)
            ' A missing session is reported through stComments and a Nothing result rather than an
            ' exception.
            If swApp Is Nothing Then
                stComments = "SolidWorks object is nothing"
                Return Nothing
            End If

            ' GetOpenDocSpec returns a spec preset for this path. Each assignment below overrides
            ' one of its fields before OpenDoc7 uses it, and the same object later carries the
            ' Error and Warning results.
            swDocSpecs = CType(swApp.GetOpenDocSpec(stPathName), DocumentSpecification)
            swDocSpecs.DocumentType = iDocType
            swDocSpecs.Silent = blSilent
            swDocSpecs.ReadOnly = blReadOnly
            swDocSpecs.ViewOnly = blViewOnly
            swDocSpecs.ConfigurationName = stConfigurationName
            swDocSpecs.IgnoreHiddenComponents = blIgnoreHiddenComponents
            swDocSpecs.UseLightWeightDefault = blUseLightWeightDefault
            swDocSpecs.LightWeight = blLightWeight
            swDocSpecs.Selective = blSelective
            swDocSpecs.DisplayState = stDisplayState
            swDocSpecs.AutoMissingConfig = blAutoMissingConfig
            swDocSpecs.InteractiveComponentSelection = blInteractiveComponentSelection
            swDocSpecs.ComponentList = oComponentList

            ' Background processing is enabled only around the open, then turned off again whether
            ' or not the model loaded.
            swApp.EnableBackgroundProcessing = True
            swModel = swApp.OpenDoc7(swDocSpecs)
            If Not swModel Is Nothing Then
                'REBUILD and check dangling
                swModel.ForceRebuild3(False)
                ' The rebuild covers every level (ForceRebuild3 with False) and the view is
                ' redrawn before the wait, so the returned model reflects a full rebuild.
                swModel.GraphicsRedraw2()
                ' Polls every 100 ms until SolidWorks reports the background work for this path
                ' complete. The loop has no time limit, so the call blocks for as long as that
                ' takes.
                Do Until swApp.IsBackgroundProcessingCompleted(stPathName)
                    Thread.Sleep(100)
                Loop
            End If
            swApp.EnableBackgroundProcessing = False

            Dim swErrors As swFileLoadError_e
            Dim swWarnings As swFileLoadWarning_e

            ' Error and Warning are read from the spec after OpenDoc7 even when the model is
            ' Nothing, so a failed open still shows its reason in stComments.
            swErrors = swDocSpecs.Error
            swWarnings = swDocSpecs.Warning
            If swErrors <> 0 Then
                stErrors = ErrorOpeningFile(swErrors, stLanguage)
                ' Each report is one tab-indented line made of a tab, "Errors : ", the translated
                ' text and vbCrLf. Several flags inside the translated text are themselves
                ' separated by line breaks.
                stComments = stComments & vbTab & "Errors : " & stErrors & vbCrLf
            End If

            If swWarnings <> 0 Then
                stWarnings = WarningOpeningFile(swWarnings, stLanguage)
                stComments = stComments & vbTab & "Warnings : " & stWarnings & vbCrLf
            End If

            ' The log receives both the path and the comments, but only when there is something to
            ' report and a writer was supplied.
            If stComments <> "" AndAlso Not oLog Is Nothing Then
                oLog.WriteLine("Message to open the document:" & stPathName)
                oLog.WriteLine(stComments)
            End If

            Return (swModel)


        Catch ex As Exception
            ' Overwrites stComments rather than appending to it, and the error is logged whether
            ' or not oLog was supplied.
            stComments = "TryCatchErreur"
            ralreTia_WriteErrInLog(ex, Err)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Older-style open through OpenDoc6: the Boolean options are summed into one
    ''' swOpenDocOptions_e mask, and errors and warnings come back through ByRef variables. With the
    ''' defaults, the mask holds Silent plus LoadLightweight, because blSilent and
    ''' blUseLightWeightDefault default to True. On an exception the function returns Nothing.
    ''' </summary>
    Public Function OpenDocument1( _
                                  ByVal swApp As SldWorks, _
                                  ByVal stPathName As String, _
                                  Optional ByRef stComments As String = "", _
                                  Optional ByVal stConfigurationName As String = "", _
                                  Optional ByRef oLog As StreamWriter = Nothing, _
                                  Optional ByVal blSilent As Boolean = True, _
                                  Optional ByVal blReadOnly As Boolean = False, _
                                  Optional ByVal blViewOnly As Boolean = False, _
                                  Optional ByVal blLoadModel As Boolean = False, _
                                  Optional ByVal blLightWeight As Boolean = False, _
                                  Optional ByVal blDontLoadHiddenComponents As Boolean = False, _
                                  Optional ByVal blUseLightWeightDefault As Boolean = True, _
                                  Optional ByVal blAutoMissingConfig As Boolean = False, _
                                  Optional ByVal blRapidDraft As Boolean = False, _
                                  Optional ByVal stLanguage As String = "") As ModelDoc2
        Dim swErrors As swFileLoadError_e
        Dim swWarnings As swFileLoadWarning_e
        Try

            Dim swModel As ModelDoc2 = Nothing
            Dim stErrors As String
            Dim stWarnings As String
            Dim lngDocType As swDocumentTypes_e = GetTypeDocByName(stPathName)
            Dim lngOpenDocOptions As Integer = 0

            ' An empty language falls back to the stLangue given to the constructor.
            If stLanguage = "" Then stLanguage = stLangue

            If swApp Is Nothing Then
                stComments = "SolidWorks object is nothing"
                Return Nothing
            End If
            ' Each enum value is a distinct flag added at most once, so addition builds the same
            ' mask that Or would.
            If blSilent Then
                lngOpenDocOptions = lngOpenDocOptions + swOpenDocOptions_e.swOpenDocOptions_Silent
            End If
            If blReadOnly Then
                lngOpenDocOptions = lngOpenDocOptions + swOpenDocOptions_e.swOpenDocOptions_ReadOnly
            End If
            If blViewOnly Then
                lngOpenDocOptions = lngOpenDocOptions + swOpenDocOptions_e.swOpenDocOptions_ViewOnly
            End If
            If blAutoMissingConfig Then
                lngOpenDocOptions = lngOpenDocOptions + swOpenDocOptions_e.swOpenDocOptions_AutoMissingConfig
            End If
            ' blUseLightWeightDefault adds LoadLightweight while blLightWeight adds
            ' OverrideDefaultLoadLightweight, and both can be set at once.
            If blUseLightWeightDefault Then
                lngOpenDocOptions = lngOpenDocOptions + swOpenDocOptions_e.swOpenDocOptions_LoadLightweight
            End If
            If blDontLoadHiddenComponents Then
                lngOpenDocOptions = lngOpenDocOptions + swOpenDocOptions_e.swOpenDocOptions_DontLoadHiddenComponents
            End If
            If blLightWeight Then
                lngOpenDocOptions = lngOpenDocOptions + swOpenDocOptions_e.swOpenDocOptions_OverrideDefaultLoadLightweight
            End If
            If blLoadModel Then
                lngOpenDocOptions = lngOpenDocOptions + swOpenDocOptions_e.swOpenDocOptions_LoadModel
            End If
            If blRapidDraft Then
                lngOpenDocOptions = lngOpenDocOptions + swOpenDocOptions_e.swOpenDocOptions_RapidDraft
            End If
            swApp.EnableBackgroundProcessing = True
            ' OpenDoc6 writes swErrors and swWarnings through its ByRef arguments, and they are
            ' read below whether or not a model came back.
            swModel = swApp.OpenDoc6(stPathName, lngDocType, lngOpenDocOptions, stConfigurationName, swErrors, swWarnings)
            If Not swModel Is Nothing Then
                'REBUILD and check dangling
                swModel.ForceRebuild3(False)
                swModel.GraphicsRedraw2()
                Do Until swApp.IsBackgroundProcessingCompleted(stPathName)
                    Thread.Sleep(100)
                Loop
            End If
            swApp.EnableBackgroundProcessing = False

            If swErrors <> 0 Then
                stErrors = ErrorOpeningFile(swErrors, stLanguage)
                stComments = stComments & vbTab & "Errors : " & stErrors & vbCrLf
            End If

            If swWarnings <> 0 Then
                stWarnings = WarningOpeningFile(swWarnings, stLanguage)
                stComments = stComments & vbTab & "Warnings : " & stWarnings & vbCrLf
            End If

            If stComments <> "" AndAlso Not oLog Is Nothing Then
                oLog.WriteLine("Message to open the document:" & stPathName)
                oLog.WriteLine(stComments)
            End If

            Return (swModel)
        Catch ex As Exception
            ' Unlike OpenDocument, both the "TryCatchErreur" marker and the error log depend on
            ' oLog being supplied.
            If Not oLog Is Nothing Then
                stComments = "TryCatchErreur"
                ralreTia_WriteErrInLog(ex, Err)
            End If
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Like OpenDocument, except that a document already open in the session is returned directly.
    ''' The path is compared case-insensitively with each open document. On a match, stComments is
    ''' replaced by the AlreadyOpen warning text, and nothing is rebuilt or logged. An exception
    ''' sets stComments to "TryCatchErreur" and is logged only when oLog is supplied.
    ''' </summary>
    Public Function OpenDocument2( _
                                 ByVal swApp As SldWorks, _
                                 ByVal stPathName As String, _
                                 Optional ByRef stComments As String = "", _
                                 Optional ByRef oLog As StreamWriter = Nothing, _
                                 Optional ByVal blSilent As Boolean = True, _
                                 Optional ByVal blReadOnly As Boolean = False, _
                                 Optional ByVal blViewOnly As Boolean = False, _
                                 Optional ByVal stConfigurationName As String = "", _
                                 Optional ByVal blIgnoreHiddenComponents As Boolean = False, _
                                 Optional ByVal blUseLightWeightDefault As Boolean = True, _
                                 Optional ByVal blLightWeight As Boolean = False, _
                                 Optional ByVal blSelective As Boolean = False, _
                                 Optional ByVal stDisplayState As String = "", _
                                 Optional ByVal blAutoMissingConfig As Boolean = False, _
                                 Optional ByVal blInteractiveComponentSelection As Boolean = False, _
                                 Optional ByVal oComponentList As Object = Nothing, _
                                 Optional ByVal stLanguage As String = "en") As ModelDoc2


        Try
            Dim swModel As ModelDoc2 = Nothing
            Dim swDocSpecs As DocumentSpecification
            Dim iDocType As swDocumentTypes_e
            Dim stErrors As String
            Dim stWarnings As String
            iDocType = GetTypeDocByName(stPathName)
            If swApp Is Nothing Then
                stComments = "SolidWorks object is nothing"
                Return Nothing
            End If

            ' GetDocuments is called twice, once for the Nothing test and once for the loop.
            If swApp.GetDocuments IsNot Nothing Then
                For Each oDocument As ModelDoc2 In swApp.GetDocuments
                    ' ToLower on both sides makes the match case-insensitive, so C:\A.SLDPRT and
                    ' c:\a.sldprt count as the same document.
                    If oDocument.GetPathName.ToLower = stPathName.ToLower Then
                        ' This is an assignment rather than an append, so any text the caller
                        ' passed in stComments is discarded on this path.
                        stComments = WarningOpeningFile(swFileLoadWarning_e.swFileLoadWarning_AlreadyOpen, stLanguage)
                        Return oDocument
                    End If
                Next
            End If

            swDocSpecs = CType(swApp.GetOpenDocSpec(stPathName), DocumentSpecification)
            swDocSpecs.DocumentType = iDocType
            swDocSpecs.Silent = blSilent
            swDocSpecs.ReadOnly = blReadOnly
            swDocSpecs.ViewOnly = blViewOnly
            swDocSpecs.ConfigurationName = stConfigurationName
            swDocSpecs.IgnoreHiddenComponents = blIgnoreHiddenComponents
            swDocSpecs.UseLightWeightDefault = blUseLightWeightDefault
            swDocSpecs.LightWeight = blLightWeight
            swDocSpecs.Selective = blSelective
            swDocSpecs.DisplayState = stDisplayState
            swDocSpecs.AutoMissingConfig = blAutoMissingConfig
            swDocSpecs.InteractiveComponentSelection = blInteractiveComponentSelection
            swDocSpecs.ComponentList = oComponentList

            swApp.EnableBackgroundProcessing = True
            ' Here the OpenDoc7 result is cast explicitly to ModelDoc2; the rest of the open and
            ' reporting sequence matches OpenDocument.
            swModel = CType(swApp.OpenDoc7(swDocSpecs), ModelDoc2)
            If Not swModel Is Nothing Then
                'REBUILD and check dangling
                swModel.ForceRebuild3(False)
                swModel.GraphicsRedraw2()
                Do Until swApp.IsBackgroundProcessingCompleted(stPathName)
                    Thread.Sleep(100)
                Loop
            End If
            swApp.EnableBackgroundProcessing = False

            Dim swErrors As swFileLoadError_e
            Dim swWarnings As swFileLoadWarning_e

            swErrors = swDocSpecs.Error
            swWarnings = swDocSpecs.Warning
            If swErrors <> 0 Then
                stErrors = ErrorOpeningFile(swErrors, stLanguage)
                stComments = stComments & vbTab & "Errors : " & stErrors & vbCrLf
            End If

            If swWarnings <> 0 Then
                stWarnings = WarningOpeningFile(swWarnings, stLanguage)
                stComments = stComments & vbTab & "Warnings : " & stWarnings & vbCrLf
            End If

            If Not oLog Is Nothing Then
                If stComments <> "" Then
                    oLog.WriteLine("Message to open the document:" & stPathName)
                    oLog.WriteLine(stComments)
                End If
            End If

            Return (swModel)


        Catch ex As Exception
            stComments = "TryCatchErreur"
            If Not oLog Is Nothing Then
                ralreTia_WriteErrInLog(ex, Err)
            End If
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fills a ComboBox with one item per line of a properties.txt file. The file is looked for
    ''' first in the folder named by a SolidWorks string preference, then at stPathFile. If neither
    ''' file exists the combo is left untouched; otherwise its items are cleared and reloaded.
    ''' Exceptions are logged.
    ''' </summary>
    Public Sub AddListPropertiesInCombo(ByVal swApp As SldWorks, ByVal swfbCombo As ComboBox, Optional ByVal stPathFile As String = "")
        Dim t As String = ""
        Try
            If swApp IsNot Nothing Then
                ' Without a session, t stays empty, File.Exists fails, and stPathFile becomes the
                ' only candidate.
                t = IO.Path.Combine(swApp.GetUserPreferenceStringValue(25), "properties.txt")
            End If
            If Not File.Exists(t) Then
                t = stPathFile
            End If
            ' With the default empty stPathFile, File.Exists is False, and the method returns here
            ' before Clear, so existing items are kept when no file is found.
            If Not File.Exists(t) Then
                Return
            End If

            ' Cleared only after a readable file has been found, so a missing file never empties
            ' the combo.
            swfbCombo.Items.Clear()

            If File.Exists(t) Then
                ' Lines are read as UTF-8. ReadLine returns Nothing at end of file, which ends the
                ' loop, while empty lines are added as empty items.
                Using sr As New StreamReader(t, System.Text.Encoding.UTF8)
                    Dim line As String
                    Do
                        line = sr.ReadLine
                        If line IsNot Nothing Then
                            swfbCombo.Items.Add(line)
                        End If
                    Loop Until (line Is Nothing)
                    sr.Close()
                End Using
            End If
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup and reading as AddListPropertiesInCombo, but with blAddTolist True the existing
    ''' items are kept and the file's lines are appended after them, with no check for duplicates.
    ''' </summary>
    Public Sub AddListPropertiesInCombo2(ByVal swApp As SldWorks, ByVal swfbCombo As ComboBox, Optional ByVal stPathFile As String = "", Optional ByVal blAddTolist As Boolean = False)
        Dim t As String = ""
        Try
            If swApp IsNot Nothing Then
                t = IO.Path.Combine(swApp.GetUserPreferenceStringValue(25), "properties.txt")
            End If
            If Not File.Exists(t) Then
                t = stPathFile
            End If
            If Not File.Exists(t) Then
                Return
            End If

            ' Clear is skipped when appending, so items already in the list stay and identical
            ' lines from the file are added again.
            If blAddTolist = False Then swfbCombo.Items.Clear()

            If File.Exists(t) Then
                Using sr As New StreamReader(t, System.Text.Encoding.UTF8)
                    Dim line As String
                    Do
                        line = sr.ReadLine
                        If line IsNot Nothing Then
                            swfbCombo.Items.Add(line)
                        End If
                    Loop Until (line Is Nothing)
                    sr.Close()
                End Using
            End If
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
        End Try
    End Sub

#Region "KillSolidWorks : close SW if run by ralreTia"
    ''' <summary>
    ''' Ends SolidWorks processes. With blNoKillExistProcess True and a non-empty lstPIDOpen
    ''' snapshot, only SldWorks processes whose Id is absent from the snapshot are killed. Otherwise
    ''' the single process returned by GetProcessByName is killed, followed by helper processes by
    ''' name. If CreateNewSolidWorks found nothing running, the snapshot is empty and the second
    ''' branch is taken even when selective shutdown is requested.
    ''' </summary>
    Public Sub KillSolidWorks(ByVal blNoKillExistProcess As Boolean)
        Try
            ' AndAlso short-circuits, so Count is read only when the snapshot exists.
            If blNoKillExistProcess AndAlso lstPIDOpen IsNot Nothing AndAlso lstPIDOpen.Count > 0 Then
                'On ferme seulement les process absents de la liste initiale
                Dim _processes As List(Of Process)
                _processes = GetListIDProcess("SldWorks")
                For Each p As Process In _processes
                    ' Matching by process Id rather than by name tells apart sessions that share
                    ' the same executable name.
                    If lstPIDOpen.Find(Function(m1) m1.Id = p.Id) Is Nothing Then
                        ' Kill comes first; CloseMainWindow and Close then act on the same Process
                        ' object, and Close releases the resources that the Process component
                        ' holds.
                        p.Kill()
                        p.CloseMainWindow()
                        p.Close()
                    End If
                Next
            Else
                Dim suppr As Process
                ' GetProcessByName yields one process or Nothing, so this branch ends a single
                ' SldWorks process.
                suppr = GetProcessByName("SldWorks")
                If Not suppr Is Nothing Then
                    ' Only this branch writes to the log; the selective branch kills without
                    ' logging.
                    ralreTia_WriteInLog("Close SW process", False)
                    suppr.Kill()
                    suppr.CloseMainWindow()
                    suppr.Close()
                    ' Helper processes are killed by name only when a SldWorks process was found,
                    ' and each KillProcessByName call swallows its own failures.
                    KillProcessByName("solidworkslicensing")
                    KillProcessByName("SolidWorksLicTemp.0001")
                    KillProcessByName("sldexitapp")
                    KillProcessByName("sldimscheduler.0001")
                    KillProcessByName("sldboengine")
                    KillProcessByName("swvbaserver")
                End If

            End If
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Maps a file extension to a document type, ignoring case. .SLDPRT, .PRTDOT and .SLDLFP give
    ''' swDocPART; .SLDASM and .ASMDOT give swDocASSEMBLY; .SLDDRW and .DRWDOT give swDocDRAWING.
    ''' Anything else, including a path without an extension, gives swDocNONE. For example,
    ''' "x.SldAsm" upper-cases to ".SLDASM" and returns swDocASSEMBLY. A Nothing path throws in
    ''' ToUpper, and the Catch logs it and returns swDocNONE.
    ''' </summary>
    Private Function GetTypeDocByName(ByVal stPathName As String) As swDocumentTypes_e
        Try
            ' ToUpper is applied to the whole path before GetExtension, so the Case labels only
            ' need upper-case extensions.
            Select Case IO.Path.GetExtension(stPathName.ToUpper)
                Case ".SLDPRT", ".PRTDOT", ".SLDLFP" : Return swDocumentTypes_e.swDocPART
                Case ".SLDASM", ".ASMDOT" : Return swDocumentTypes_e.swDocASSEMBLY
                Case ".SLDDRW", ".DRWDOT" : Return swDocumentTypes_e.swDocDRAWING
                Case Else
                    'The file is not part/assembly/drawing file
                    Return swDocumentTypes_e.swDocNONE
            End Select
        Catch ex As Exception
            ralreTia_WriteErrInLog(ex, Err)
            Return swDocumentTypes_e.swDocNONE
        End Try
    End Function


    ''' <summary>
    ''' Kills every process whose name equals ProcessName, ignoring case. The empty Catch swallows
    ''' errors, so the first Kill that fails ends the scan silently, and any later matches keep
    ''' running.
    ''' </summary>
    Private Sub KillProcessByName(ByVal ProcessName As String)
        Try
            ' Scans every process on the machine and compares names in upper case, instead of
            ' using the exact-name lookup of GetProcessesByName.
            For Each p As Process In Process.GetProcesses()
                If p.ProcessName.ToUpper = ProcessName.ToUpper Then
                    p.Kill()
                End If
            Next
        Catch
        End Try
    End Sub


End Class
End Namespace
