Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web.Security
Imports System.Xml

''' <summary>
''' Acts as the HTTP client between the gateway and a document server, exchanging small XML or
''' query-string messages over HttpWebRequest. The constructor stores the server base URL and
''' credentials, then authenticates at once; the key token it gets back is appended as
''' _AuthenticationKey to every other request. Most replies are read through GetStatusResult, which
''' takes the status, message and detail attributes of a /response element; which local variable
''' receives the message and which the detail depends on the argument order at each call site. The
''' server version is fetched lazily through Version, and MajorVersion chooses between newer
''' endpoints (major 9 and up) and older flow-module commands. Tree methods fill WinForms nodes with
''' libraries and folders and keep each protocol-uri in the node's Tag for later requests, while
''' most methods log failures and return "", False, an empty list or Nothing rather than throw.
''' </summary>
Friend Class ClVdoc
    ''' <summary>
    ''' Base URL of the server, always ending in "/" after the constructor runs, so each endpoint
    ''' path can be concatenated directly onto it.
    ''' </summary>
    Private stServer As String
    ''' <summary>
    ''' Key returned by Authentification. It is concatenated unescaped into every later query string
    ''' and stays Nothing until authentication succeeds.
    ''' </summary>
    Private stkeyToken As String
    ''' <summary>
    ''' Supplies logging (myCAD_WriteInLog, myCAD_WriteErrInLog), translated messages
    ''' (mcmyCAD.Traduction2) and string helpers (mcStrings) to every method.
    ''' </summary>
    Private myPDMStandard As ePDMGatewayStandard2014.Standard
    ''' <summary>
    ''' Cache filled by the first read of Version. A failed lookup stores "0.0.0", which is not
    ''' empty, so the server is not asked again.
    ''' </summary>
    Private _TechCenterVersion As String
    Private _stlogin As String
    Private _stPassword As String
    ''' <summary>
    ''' Request timeout in seconds, held as a string and converted implicitly wherever it is
    ''' compared with 0 or multiplied by 1000. A value of 0 leaves each request on its default
    ''' HttpWebRequest timeout.
    ''' </summary>
    Private _timeOut As String
    ''' <summary>
    ''' Lazy getter: the first read triggers a network call, and later reads return the cached
    ''' value, including the "0.0.0" fallback.
    ''' </summary>
    Public ReadOnly Property Version As String
        Get
            If String.IsNullOrEmpty(_TechCenterVersion) Then
                _TechCenterVersion = GetTechCenterVersion()
            End If
            Return _TechCenterVersion
        End Get
    End Property
    ''' <summary>
    ''' Returns the text before the first dot of the version, for example "9.3.0" gives "9". The
    ''' result is a string that callers compare with numbers through VB conversion; an unknown
    ''' version gives "0", so it counts as older than 9.
    ''' </summary>
    Public ReadOnly Property MajorVersion As String
        Get
            Dim st As String

            ' Reading Version here, rather than the field, makes sure the cache is filled before
            ' _TechCenterVersion is split below.
            If String.IsNullOrEmpty(Version) Then
                st = 0
            Else
                Try
                    st = _TechCenterVersion.Split(".")(0)
                Catch ex As Exception
                    st = 0
                End Try

            End If
            Return st
        End Get
    End Property
    ''' <summary>
    ''' Returns the second dot-separated part, for example "9.3.0" gives "3". A version with no dot,
    ''' such as "9", makes index 1 out of range, and the Catch turns that into "0".
    ''' </summary>
    Public ReadOnly Property MinorVersion As String
        Get
            Dim st As String
            If String.IsNullOrEmpty(Version) Then
                st = 0
            Else
                Try
                    st = _TechCenterVersion.Split(".")(1)
                Catch ex As Exception
                    st = 0
                End Try
            End If
            Return st
        End Get
    End Property
#Region "Token"
    ''' <summary>
    ''' timeOut is in seconds and 0 means no override. Because authentication runs inside the
    ''' constructor, building an instance needs a reachable server, and any failure reaches the
    ''' caller as the translated exception from Authentification.
    ''' </summary>
    Public Sub New(_stServer As String, stlogin As String, stPassword As String, _myPDMStandard As ePDMGatewayStandard2014.Standard, Optional timeOut As Integer = 0)

        Try
            ' Both ServicePointManager settings apply to the whole process, so every later
            ' HttpWebRequest in the application is affected, not only those made by this class.
            System.Net.ServicePointManager.Expect100Continue = True
            System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
            stServer = _stServer
            ' Adds the trailing slash that the relative paths such as "navigation/flow?..." rely
            ' on. For example, a base ending in "/app" becomes "/app/"; without this step the
            ' paths would run into the last segment.
            If Right(stServer, 1) <> "/" Then
                stServer &= "/"
            End If
            myPDMStandard = _myPDMStandard
            _stlogin = stlogin
            _stPassword = stPassword
            _timeOut = timeOut
            ' Must run last, because it reads stServer, the credentials, _timeOut and
            ' myPDMStandard, all of which are set just above.
            Authentification()
        Catch ex As Exception
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Posts an authenticate document carrying the escaped login and password, then reads the key
    ''' attribute of /authenticate/body/token into stkeyToken. It is public, so it can be called
    ''' again later to replace the token. Every failure is logged and rethrown as a generic
    ''' translated exception ("msg236" with the server URL), and the original exception text
    ''' survives only in the log.
    ''' </summary>
    Public Function Authentification()
        Try
            myPDMStandard.myCAD_WriteInLog("Get Authentification Sysaza Process", False)
            Dim myHttpWebRequest As HttpWebRequest
            myHttpWebRequest = WebRequest.Create(stServer & "navigation/flow?module=portal&cmd=authenticate")
            myHttpWebRequest.Method = "POST"
            myHttpWebRequest.UserAgent = "PDM Gateway"
            Dim strequest As String
            ' The timeout="30" attribute inside the body is fixed and separate from _timeOut,
            ' which only limits the HTTP request. Escaping keeps a quote or ampersand in a
            ' credential from breaking the attribute, for example a"b is sent as a&quot;b.
            strequest = "<?xml version=""1.0"" encoding=""UTF-8"" ?><authenticate><header login=""" & replaceSpecialCharXML(_stlogin) & """ password=""" & replaceSpecialCharXML(_stPassword) & """ timeout=""30"" /></authenticate>"

            Dim byteData As Byte() = Encoding.UTF8.GetBytes(strequest)
            myHttpWebRequest.ContentLength = byteData.Length
            ' _timeOut is converted from seconds to milliseconds here, for example 20 becomes
            ' 20000 ms.
            If _timeOut <> 0 Then
                myHttpWebRequest.Timeout = _timeOut * 1000
            End If
            Dim postStream As Stream = myHttpWebRequest.GetRequestStream()
            postStream.Write(byteData, 0, byteData.Length)
            postStream.Close()
            Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
            postStream = myHttpWebResponse.GetResponseStream()
            Dim myStreamReader As New StreamReader(postStream)
            Dim st As String = myStreamReader.ReadToEnd()

            Dim xdDoc As New XmlDocument
            xdDoc.LoadXml(st)

            Try

                ' When the reply has no token element, SelectSingleNode returns Nothing and
                ' reading .Attributes throws, which lands in the Catch below.
                stkeyToken = xdDoc.SelectSingleNode("/authenticate/body/token").Attributes("key").Value
                myPDMStandard.myCAD_WriteInLog("Authentification Sysaza Process OK", False)

            Catch ex As Exception
                myPDMStandard.myCAD_WriteInLog("1- Authentification Sysaza Process error " & ex.Message, False)
                ' This exception is raised inside the outer Try. The Finally first closes the
                ' reader and the response, then the outer Catch logs a second "2-" line and throws
                ' again. A missing token therefore produces both a "1-" and a "2-" log entry.
                Throw New Exception(myPDMStandard.mcmyCAD.Traduction2("msg236", stServer, "", "", "", "", ""))
            Finally
                ' Cleanup in the Finally runs on both the success and the failure path of token
                ' extraction.
                myStreamReader.Close()
                postStream.Close()
                myHttpWebResponse.Close()
            End Try

        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("2- Authentification Sysaza Process error " & ex.Message, False)
            Throw New Exception(myPDMStandard.mcmyCAD.Traduction2("msg236", stServer, "", "", "", "", ""))
        End Try
    End Function

    ''' <summary>
    ''' GETs the version endpoint and keeps the part of the version attribute before the first "-",
    ''' for example "9.3.0-RC2" gives "9.3.0". Any failure (network, missing element or attribute)
    ''' returns "0.0.0". _timeOut is not applied to this request.
    ''' </summary>
    Public Function GetTechCenterVersion() As String
        Try
            Dim myHttpWebRequest As HttpWebRequest
            myHttpWebRequest = WebRequest.Create(stServer & "navigation/techcenter/version?&_AuthenticationKey=" & stkeyToken)
            myHttpWebRequest.UserAgent = "PDM Gateway"
            Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
            Dim xmlDoc As XmlDocument = New XmlDocument()
            xmlDoc.Load(myHttpWebResponse.GetResponseStream())
            myHttpWebResponse.Close()


            ' Split("-")(0) always exists, so a version without a suffix is returned unchanged.
            Return xmlDoc.SelectSingleNode("/response").Attributes("version").Value.Split("-")(0)
        Catch ex As Exception
            Return "0.0.0"
        End Try
    End Function
    ''' <summary>
    ''' Asks the topicurl endpoint for the "explorer" topic and returns the url attribute of
    ''' /response. Any failure is logged and gives "".
    ''' </summary>
    Public Function GetURLExplorer() As String
        Try
            Dim myHttpWebRequest As HttpWebRequest
            myHttpWebRequest = WebRequest.Create(stServer & "navigation/techcenter/topicurl?_AuthenticationKey=" & stkeyToken & "=&techCenterTopic=explorer")
            myHttpWebRequest.UserAgent = "PDM Gateway"
            Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
            Dim xmlDoc As XmlDocument = New XmlDocument()
            xmlDoc.Load(myHttpWebResponse.GetResponseStream())
            myHttpWebResponse.Close()
            Return xmlDoc.SelectSingleNode("/response").Attributes("url").Value


        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("error in GetURLExplorer", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Same request as GetURLExplorer but with the "my-search" topic. Any failure is logged and
    ''' gives "".
    ''' </summary>
    Public Function GetURLSearch() As String
        Try
            Dim myHttpWebRequest As HttpWebRequest
            myHttpWebRequest = WebRequest.Create(stServer & "navigation/techcenter/topicurl?_AuthenticationKey=" & stkeyToken & "=&techCenterTopic=my-search")
            myHttpWebRequest.UserAgent = "PDM Gateway"
            Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
            Dim xmlDoc As XmlDocument = New XmlDocument()
            xmlDoc.Load(myHttpWebResponse.GetResponseStream())
            myHttpWebResponse.Close()
            Return xmlDoc.SelectSingleNode("/response").Attributes("url").Value


        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("error in GetURLSearch", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Sends no techCenterTopic parameter, unlike the two methods above, and returns the url
    ''' attribute of the reply, or "" on failure.
    ''' </summary>
    Public Function GetURLWorkplace() As String
        Try
            Dim myHttpWebRequest As HttpWebRequest
            myHttpWebRequest = WebRequest.Create(stServer & "navigation/techcenter/topicurl?_AuthenticationKey=" & stkeyToken)
            myHttpWebRequest.UserAgent = "PDM Gateway"
            Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
            Dim xmlDoc As XmlDocument = New XmlDocument()
            xmlDoc.Load(myHttpWebResponse.GetResponseStream())
            myHttpWebResponse.Close()
            Return xmlDoc.SelectSingleNode("/response").Attributes("url").Value


        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("error in GetURLExplorer", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Reads the text of the option element whose key is versioningEnabled and converts it with
    ''' CBool, so "true" gives True. A missing node, or text that CBool cannot convert, lands in the
    ''' Catch and gives False.
    ''' </summary>
    Public Function IsVersioningEnable() As Boolean
        Try
            Dim myHttpWebRequest As HttpWebRequest
            myHttpWebRequest = WebRequest.Create(stServer & "navigation/techcenter/options?&_AuthenticationKey=" & stkeyToken)
            myHttpWebRequest.UserAgent = "PDM Gateway"
            Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
            Dim xmlDoc As XmlDocument = New XmlDocument()
            xmlDoc.Load(myHttpWebResponse.GetResponseStream())
            myHttpWebResponse.Close()
            ' The XPath has no leading slash but is evaluated from the document node, so it
            ' matches a root element named options.
            Return CBool(xmlDoc.SelectSingleNode("options/option[@key='versioningEnabled']").InnerText)
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region
#Region "navigation"
#Region "Espace Documentaire"

    ''' <summary>
    ''' Loads the folders of the library whose protocol-uri is stored in onNewode.Tag and adds them
    ''' under that node through AddSubFolder. The request and XML parsing sit outside any Try, so
    ''' network or parse errors reach the caller. The method returns False only when the loop that
    ''' builds the tree throws.
    ''' </summary>
    Public Function AddExistingFolderTotree(ByVal onNewode As TreeNode, ByVal intLevel As Integer, ByVal levelRight As Integer) As Boolean

        Dim myHttpWebRequest As HttpWebRequest
        myHttpWebRequest = WebRequest.Create(stServer & "navigation/flow?module=library&cmd=view&_AuthenticationKey=" & stkeyToken)
        myHttpWebRequest.Method = "POST"
        myHttpWebRequest.UserAgent = "PDM Gateway"
        Dim strequest As String
        Dim stURI As String = onNewode.Tag
        ' The scope element is library here, whereas AddFolderTotree scopes on a folder. The
        ' maxlevel parameter carries intLevel, and the callers in this class pass 0.
        strequest = "<?xml version=""1.0"" encoding=""UTF-8""?><view xmlns:vw1=""http://www.talsaro.com/vdoc/view""><header><scopes><library protocol-uri=""" & stURI & """ /></scopes><configuration><param name=""maxlevel"" value=""" & intLevel & """ /></configuration><definition class=""com.talsaro.vdoc.sdk.interfaces.IFolder"" ></definition></header></view>"


        Dim byteData As Byte() = Encoding.UTF8.GetBytes(strequest)
        myHttpWebRequest.ContentLength = byteData.Length
        If _timeOut <> 0 Then
            myHttpWebRequest.Timeout = _timeOut * 1000
        End If
        Dim postStream As Stream = myHttpWebRequest.GetRequestStream()
        postStream.Write(byteData, 0, byteData.Length)
        postStream.Close()
        Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
        postStream = myHttpWebResponse.GetResponseStream()
        Dim myStreamReader As New StreamReader(postStream)
        Dim st As String = myStreamReader.ReadToEnd()
        Dim xmlDoc As New XmlDocument
        xmlDoc.LoadXml(st)
        Try

            ' Only folders directly under the body are read here; deeper levels come from the
            ' nested folder elements that AddSubFolder walks.
            For Each subnode As XmlNode In xmlDoc.SelectNodes("/view/body/folder")
                AddSubFolder(onNewode, subnode, levelRight)
            Next
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("Error in AddExistingFolderTotree", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            ' There is no Finally, so the streams are closed by hand on this failure path and
            ' again on the normal path below.
            myStreamReader.Close()
            postStream.Close()
            myHttpWebResponse.Close()
            Return False
        End Try

        myStreamReader.Close()
        postStream.Close()
        myHttpWebResponse.Close()
        Return True
    End Function


    ''' <summary>
    ''' Same as AddExistingFolderTotree, but the scope is the folder in onNewode.Tag, no maxlevel is
    ''' sent and _timeOut is not applied. Its outer Try turns any network or parse error into False.
    ''' </summary>
    Public Function AddFolderTotree(ByVal onNewode As TreeNode, ByVal levelRight As Integer) As Boolean


        Dim myHttpWebRequest As HttpWebRequest
        myHttpWebRequest = WebRequest.Create(stServer & "navigation/flow?module=library&cmd=view&_AuthenticationKey=" & stkeyToken)
        Try
            myHttpWebRequest.Method = "POST"
            myHttpWebRequest.UserAgent = "PDM Gateway"

            Dim strequest As String
            Dim stURI As String = onNewode.Tag
            strequest = "<?xml version=""1.0"" encoding=""UTF-8""?><view xmlns:vw1=""http://www.talsaro.com/vdoc/view""><header><scopes><folder protocol-uri=""" & stURI & """ /></scopes><definition class=""com.talsaro.vdoc.sdk.interfaces.IFolder"" /></header></view>"


            Dim byteData As Byte() = Encoding.UTF8.GetBytes(strequest)
            myHttpWebRequest.ContentLength = byteData.Length
            Dim postStream As Stream = myHttpWebRequest.GetRequestStream()
            postStream.Write(byteData, 0, byteData.Length)
            postStream.Close()
            Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
            postStream = myHttpWebResponse.GetResponseStream()
            Dim myStreamReader As New StreamReader(postStream)
            Dim st As String = myStreamReader.ReadToEnd()
            Dim xmlDoc As New XmlDocument
            xmlDoc.LoadXml(st)
            Try
                For Each subnode As XmlNode In xmlDoc.SelectNodes("/view/body/folder")
                    AddSubFolder(onNewode, subnode, levelRight)
                Next
            Catch ex As Exception
                myPDMStandard.myCAD_WriteInLog("Error in AddFolderTotree", False)
                myPDMStandard.myCAD_WriteErrInLog(ex, Err)
                myStreamReader.Close()
                postStream.Close()
                myHttpWebResponse.Close()
                Return False
            End Try

            myStreamReader.Close()
            postStream.Close()
            myHttpWebResponse.Close()
            Return True
        Catch
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Adds one tree node per folder element, using the folder name as both key and text, and
    ''' stores protocol-uri in Tag for later requests. It then recurses into nested folder elements.
    ''' Errors are logged and swallowed per node: a missing name means no node and no subtree, and a
    ''' missing protocol-uri leaves the node without a Tag and skips its children.
    ''' </summary>
    Private Sub AddSubFolder(ByVal onNewode As TreeNode, ByVal oNode As XmlNode, ByVal LevelRight As Integer)
        Try
            Dim myNewNode As TreeNode
            myNewNode = onNewode.Nodes.Add(oNode.Attributes("name").Value, oNode.Attributes("name").Value, 2, 2)
            ' TreeNode.Level is the zero-based depth. For example, a folder added under a library
            ' node that sits at depth 1 has Level 2, and with LevelRight = 2 it gets image index 6
            ' instead of 2. A LevelRight of -1 never matches.
            If myNewNode.Level = LevelRight Then
                myNewNode.SelectedImageIndex = 6
                myNewNode.ImageIndex = 6
            End If
            myNewNode.Tag = oNode.Attributes("protocol-uri").Value
            For Each subnode As XmlNode In oNode.SelectNodes("folder")
                AddSubFolder(myNewNode, subnode, LevelRight)
            Next
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("Error in AddSubFolder", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Lists every library (ILibrary definition) as a child node with image index 1 and its
    ''' protocol-uri in Tag. When blTraverse is True, each library's folders are loaded through
    ''' AddExistingFolderTotree. All exceptions are logged and swallowed, so the caller gets no
    ''' failure signal.
    ''' </summary>
    Public Sub AddAllEspaceDocumentaire(ByVal onNewode As TreeNode, ByVal blTraverse As Boolean, ByVal levelRight As Integer)
        Dim myHttpWebRequest As HttpWebRequest
        myHttpWebRequest = WebRequest.Create(stServer & "navigation/flow?module=library&cmd=view&_AuthenticationKey=" & stkeyToken)
        Try
            ' Val("9") is 9. On major version 9 and up the caller's levelRight is replaced by the
            ' server's level, which may be -1 if that lookup fails. An unknown version reads as 0
            ' and keeps the caller's value.
            If Val(MajorVersion) >= 9 Then
                levelRight = GetRightLevel()
            End If
            myHttpWebRequest.Method = "POST"
            myHttpWebRequest.UserAgent = "PDM Gateway"


            Dim strequest As String
            strequest = "<?xml version=""1.0"" encoding=""UTF-8""?><view xmlns:vw1=""http://www.talsaro.com/vdoc/view""><header><definition class=""com.talsaro.vdoc.sdk.interfaces.ILibrary"" /></header></view>"
            Dim byteData As Byte() = Encoding.UTF8.GetBytes(strequest)
            myHttpWebRequest.ContentLength = byteData.Length
            If _timeOut <> 0 Then
                myHttpWebRequest.Timeout = _timeOut * 1000
            End If
            Dim postStream As Stream = myHttpWebRequest.GetRequestStream()
            postStream.Write(byteData, 0, byteData.Length)
            postStream.Close()
            Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
            postStream = myHttpWebResponse.GetResponseStream()
            Dim myStreamReader As New StreamReader(postStream)
            Dim st As String = myStreamReader.ReadToEnd()
            Dim xmlDoc As New XmlDocument
            xmlDoc.LoadXml(st)
            Try

                ' Any exception in this loop, including one thrown by AddExistingFolderTotree,
                ' stops the remaining libraries, but execution still reaches the stream closing
                ' below.
                For Each subnode As XmlNode In xmlDoc.SelectNodes("/view/body/library")
                    Dim myNewNode As TreeNode
                    myNewNode = onNewode.Nodes.Add(subnode.Attributes("name").Value, subnode.Attributes("name").Value, 1, 1)
                    myNewNode.Tag = subnode.Attributes("protocol-uri").Value
                    If blTraverse Then
                        AddExistingFolderTotree(myNewNode, 0, levelRight)
                    End If
                Next
            Catch ex As Exception
                myPDMStandard.myCAD_WriteInLog("Error in AddAllEspaceDocumentaire", False)
                myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            End Try

            myStreamReader.Close()
            postStream.Close()
            myHttpWebResponse.Close()

        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("Error in AddAllEspaceDocumentaire-2", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Fetches all libraries and adds only those whose protocol-uri equals stId as root nodes of
    ''' the TreeView, each with its folders loaded. No match adds nothing. Unlike
    ''' AddAllEspaceDocumentaire, levelRight is used exactly as passed, errors in the loop are
    ''' swallowed silently, and request errors reach the caller.
    ''' </summary>
    Public Sub AddEspaceDocumentaireByID(ByVal onNewode As TreeView, ByVal stId As String, ByVal levelRight As Integer)


        Dim myHttpWebRequest As HttpWebRequest
        myHttpWebRequest = WebRequest.Create(stServer & "navigation/flow?module=library&cmd=view&_AuthenticationKey=" & stkeyToken)
        myHttpWebRequest.Method = "POST"
        myHttpWebRequest.UserAgent = "PDM Gateway"
        Dim strequest As String
        strequest = "<?xml version=""1.0"" encoding=""UTF-8""?><view xmlns:vw1=""http://www.talsaro.com/vdoc/view""><header><definition class=""com.talsaro.vdoc.sdk.interfaces.ILibrary"" /></header></view>"
        Dim byteData As Byte() = Encoding.UTF8.GetBytes(strequest)
        myHttpWebRequest.ContentLength = byteData.Length
        If _timeOut <> 0 Then
            myHttpWebRequest.Timeout = _timeOut * 1000
        End If
        Dim postStream As Stream = myHttpWebRequest.GetRequestStream()
        postStream.Write(byteData, 0, byteData.Length)
        postStream.Close()
        Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
        postStream = myHttpWebResponse.GetResponseStream()
        Dim myStreamReader As New StreamReader(postStream)
        Dim st As String = myStreamReader.ReadToEnd()
        Dim xmlDoc As New XmlDocument
        xmlDoc.LoadXml(st)
        Try

            For Each subnode As XmlNode In xmlDoc.SelectNodes("/view/body/library")
                If subnode.Attributes("protocol-uri").Value = stId Then
                    Dim myNewNode As TreeNode
                    myNewNode = onNewode.Nodes.Add(subnode.Attributes("name").Value, subnode.Attributes("name").Value, 1, 1)
                    myNewNode.Tag = subnode.Attributes("protocol-uri").Value
                    AddExistingFolderTotree(myNewNode, 0, levelRight)
                End If
            Next
        Catch

        End Try

        myStreamReader.Close()
        postStream.Close()
        myHttpWebResponse.Close()


    End Sub
    ''' <summary>
    ''' Posts a view scoped to one folder with the IFile definition and returns the resource
    ''' elements directly under the body. A folder with no files gives an empty list, and a request
    ''' or parse failure gives Nothing, so callers must tell the two apart. The returned nodes still
    ''' belong to the loaded XmlDocument.
    ''' </summary>
    Public Function GetFilesByFolder(ByVal stUriFolder As String) As List(Of XmlNode)
        Dim grpLstNode As List(Of XmlNode)
        Try

            Dim myHttpWebRequest As HttpWebRequest
            myHttpWebRequest = WebRequest.Create(stServer & "navigation/flow?module=library&cmd=view&_AuthenticationKey=" & stkeyToken)
            myHttpWebRequest.Method = "POST"
            myHttpWebRequest.UserAgent = "PDM Gateway"
            Dim strequest As String
            strequest = "<?xml version=""1.0"" encoding=""UTF-8""?><view xmlns:vw1=""http://www.talsaro.com/vdoc/view""><header><scopes><folder protocol-uri=""" & stUriFolder & """ /></scopes><definition class=""com.talsaro.vdoc.sdk.interfaces.IFile"" /></header></view>"
            Dim byteData As Byte() = Encoding.UTF8.GetBytes(strequest)
            myHttpWebRequest.ContentLength = byteData.Length
            If _timeOut <> 0 Then
                myHttpWebRequest.Timeout = _timeOut * 1000
            End If
            Dim postStream As Stream = myHttpWebRequest.GetRequestStream()

            postStream.Write(byteData, 0, byteData.Length)
            postStream.Close()
            Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
            postStream = myHttpWebResponse.GetResponseStream()
            Dim myStreamReader As New StreamReader(postStream)
            Dim st As String = myStreamReader.ReadToEnd()
            Dim xmlDoc As New XmlDocument
            xmlDoc.LoadXml(st)
            grpLstNode = New List(Of XmlNode)
            Try
                For Each subnode As XmlNode In xmlDoc.SelectNodes("/view/body/resource")
                    grpLstNode.Add(subnode)
                Next
            Catch
            End Try

            myStreamReader.Close()
            postStream.Close()
            myHttpWebResponse.Close()

            Return grpLstNode
        Catch ex As Exception

            myPDMStandard.myCAD_WriteInLog("Error in AddAllEspaceDocumentaire-2", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Returns the name of the library whose protocol-uri equals stId. The loop does not stop at
    ''' the first match, so with duplicates the last one wins. No match, or any error, gives "".
    ''' </summary>
    Public Function GetEspaceDocumentaireByID(ByVal stId As String) As String
        Dim myHttpWebRequest As HttpWebRequest
        myHttpWebRequest = WebRequest.Create(stServer & "navigation/flow?module=library&cmd=view&_AuthenticationKey=" & stkeyToken)
        Dim stName As String = ""
        Try
            myHttpWebRequest.Method = "POST"
            myHttpWebRequest.UserAgent = "PDM Gateway"
            Dim strequest As String
            strequest = "<?xml version=""1.0"" encoding=""UTF-8""?><view xmlns:vw1=""http://www.talsaro.com/vdoc/view""><header><definition class=""com.talsaro.vdoc.sdk.interfaces.ILibrary"" /></header></view>"
            Dim byteData As Byte() = Encoding.UTF8.GetBytes(strequest)
            myHttpWebRequest.ContentLength = byteData.Length
            If _timeOut <> 0 Then
                myHttpWebRequest.Timeout = _timeOut * 1000
            End If
            Dim postStream As Stream = myHttpWebRequest.GetRequestStream()
            postStream.Write(byteData, 0, byteData.Length)
            postStream.Close()
            Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
            postStream = myHttpWebResponse.GetResponseStream()
            Dim myStreamReader As New StreamReader(postStream)
            Dim st As String = myStreamReader.ReadToEnd()
            Dim xmlDoc As New XmlDocument
            xmlDoc.LoadXml(st)
            Try
                For Each subnode As XmlNode In xmlDoc.SelectNodes("/view/body/library")
                    If subnode.Attributes("protocol-uri").Value = stId Then
                        stName = subnode.Attributes("name").Value
                    End If
                Next
            Catch

            End Try

            myStreamReader.Close()
            postStream.Close()
            myHttpWebResponse.Close()
            Return stName
        Catch
            Return ""
        End Try
    End Function
#End Region
#Region "Create Folder"
    ''' <summary>
    ''' Posts a delete for one IFile with deleteFromTrash="true". Here the message attribute goes to
    ''' stMessage and the detail attribute to stStatut, so the return value is the reply's detail
    ''' text, or "" on exception. On a non-success status, the translated "msg247" text with the
    ''' file name and the server message is always logged, and shown in a MessageBox only when
    ''' blShowMsg is True.
    ''' </summary>
    Public Function DeleteFile(ByVal stNameFile As String, ByVal stUriFile As String, ByVal blShowMsg As Boolean) As String
        Try
            Dim myHttpWebRequest As HttpWebRequest
            myHttpWebRequest = WebRequest.Create(stServer & "navigation/flow?module=library&cmd=delete&_AuthenticationKey=" & stkeyToken)
            Dim stStatut As String = ""
            Dim stMessage As String = ""
            myHttpWebRequest.Method = "POST"
            myHttpWebRequest.UserAgent = "PDM Gateway"
            Dim strequest As String
            strequest = "<?xml version=""1.0"" encoding=""UTF-8""?><delete><header /><body><resource class=""com.talsaro.vdoc.sdk.interfaces.IFile""><header protocol-uri=""" & stUriFile & """ deleteFromTrash=""true"" /></resource></body></delete>"
            Dim byteData As Byte() = Encoding.UTF8.GetBytes(strequest)
            myHttpWebRequest.ContentLength = byteData.Length
            If _timeOut <> 0 Then
                myHttpWebRequest.Timeout = _timeOut * 1000
            End If
            Dim postStream As Stream = myHttpWebRequest.GetRequestStream()
            postStream.Write(byteData, 0, byteData.Length)
            postStream.Close()
            Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
            If GetStatusResult(myHttpWebResponse.GetResponseStream(), stMessage, stStatut) = False Then
                If blShowMsg Then
                    MessageBox.Show(myPDMStandard.mcmyCAD.Traduction2("msg247", stNameFile, "", "", "", "", "") & stMessage, "PDM Gateway", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                myPDMStandard.myCAD_WriteInLog(vbTab & myPDMStandard.mcmyCAD.Traduction2("msg247", stNameFile, "", "", "", "", "") & stMessage, False)
            End If
            myHttpWebResponse.Close()
            Return stStatut
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("Error in DeleteFile", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Creates a folder directly under a library, with the name, description and parent URI all
    ''' XML-escaped. As in DeleteFile, the returned string is the reply's detail attribute. A
    ''' non-success status is logged with "msg237", the folder name and the message, and an
    ''' exception gives "".
    ''' </summary>
    Public Function CreateFolderToEspaceDocumentaire(ByVal stprotocoluri As String, ByVal stNewFolder As String, ByVal stNewFolderDescription As String) As String
        Try
            Dim myHttpWebRequest As HttpWebRequest
            myHttpWebRequest = WebRequest.Create(stServer & "navigation/flow?module=library&cmd=create&_AuthenticationKey=" & stkeyToken)
            Dim stStatut As String = ""
            Dim stMessage As String = ""
            myHttpWebRequest.Method = "POST"
            myHttpWebRequest.UserAgent = "PDM Gateway"

            Dim strequest As String
            strequest = "<?xml version=""1.0"" encoding=""UTF-8""?><create><header /><body><resource class=""com.talsaro.vdoc.sdk.interfaces.IFolder""><header name=""" & replaceSpecialCharXML(stNewFolder) & """ description=""" & replaceSpecialCharXML(stNewFolderDescription) & """ ><library protocol-uri=""" & replaceSpecialCharXML(stprotocoluri) & """ /></header></resource></body></create>"
            Dim byteData As Byte() = Encoding.UTF8.GetBytes(strequest)
            myHttpWebRequest.ContentLength = byteData.Length
            If _timeOut <> 0 Then
                myHttpWebRequest.Timeout = _timeOut * 1000
            End If
            Dim postStream As Stream = myHttpWebRequest.GetRequestStream()
            postStream.Write(byteData, 0, byteData.Length)
            postStream.Close()
            Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
            If GetStatusResult(myHttpWebResponse.GetResponseStream(), stMessage, stStatut) = False Then
                myPDMStandard.myCAD_WriteInLog(vbTab & myPDMStandard.mcmyCAD.Traduction2("msg237", "", "", "", "", "", "") & stNewFolder & ": " & stMessage, False)
            End If
            myHttpWebResponse.Close()
            Return stStatut
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("Error in CreateFolderToEspaceDocumentaire", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Identical to CreateFolderToEspaceDocumentaire except that the parent is given as a folder
    ''' element, so the new folder is created inside another folder.
    ''' </summary>
    Public Function CreateSubFolder(ByVal stprotocoluri As String, ByVal stNewFolder As String, ByVal stNewFolderDescription As String) As String
        Try
            Dim myHttpWebRequest As HttpWebRequest
            myHttpWebRequest = WebRequest.Create(stServer & "navigation/flow?module=library&cmd=create&_AuthenticationKey=" & stkeyToken)
            Dim stStatut As String = ""
            Dim stMessage As String = ""
            myHttpWebRequest.Method = "POST"
            myHttpWebRequest.UserAgent = "PDM Gateway"
            Dim strequest As String
            strequest = "<?xml version=""1.0"" encoding=""UTF-8""?><create><header /><body><resource class=""com.talsaro.vdoc.sdk.interfaces.IFolder""><header name=""" & replaceSpecialCharXML(stNewFolder) & """ description=""" & replaceSpecialCharXML(stNewFolderDescription) & """ ><folder protocol-uri=""" & replaceSpecialCharXML(stprotocoluri) & """ /></header></resource></body></create>"
            Dim byteData As Byte() = Encoding.UTF8.GetBytes(strequest)
            myHttpWebRequest.ContentLength = byteData.Length
            If _timeOut <> 0 Then
                myHttpWebRequest.Timeout = _timeOut * 1000
            End If
            Dim postStream As Stream = myHttpWebRequest.GetRequestStream()
            postStream.Write(byteData, 0, byteData.Length)
            postStream.Close()
            Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
            If GetStatusResult(myHttpWebResponse.GetResponseStream(), stMessage, stStatut) = False Then
                myPDMStandard.myCAD_WriteInLog(vbTab & myPDMStandard.mcmyCAD.Traduction2("msg237", "", "", "", "", "", "") & stNewFolder & ": " & stMessage, False)
            End If
            myHttpWebResponse.Close()
            Return stStatut
        Catch ex As Exception

            myPDMStandard.myCAD_WriteInLog("Error in CreateSubFolder", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Dispatches the upload. sendZip chooses the 3D converter endpoint, which also fills
    ''' IDConverted; otherwise the plain io upload runs, which can set TokenError. timeOut is in
    ''' seconds and may be fractional, and both paths return a GUID string, or "" on failure.
    ''' </summary>
    Public Function CreateDocument(ByVal stPath As String, ByVal timeOut As Decimal, ByRef TokenError As Boolean, ByVal sendZip As Boolean, ByRef IDConverted As String) As String
        Try


            If sendZip Then
                Return CreateDocumentAndConverter3D(stPath, timeOut, TokenError, IDConverted)
            Else
                Return CreateDocument2(stPath, timeOut, TokenError)
            End If
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("Error in CreateDocument", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Posts the raw bytes of the file with a "zip" Content-Encoding header and the file name in
    ''' the query. It reads the converted-id and GUID response headers into IDConverted and the
    ''' return value. The Finally deletes the file at stPath on success and failure alike, so
    ''' callers must pass a file they no longer need.
    ''' </summary>
    Private Function CreateDocumentAndConverter3D(ByVal stPath As String, ByVal timeOut As Decimal, ByRef TokenError As Boolean, ByRef IDConverted As String) As String
        Try


            Dim myHttpWebRequest As HttpWebRequest
            myHttpWebRequest = WebRequest.Create(stServer & "navigation/converter3D?file-name=" & Path.GetFileName(stPath) & "&_AuthenticationKey=" & stkeyToken)
            Dim stGUID As String = ""
            myHttpWebRequest.Method = "POST"
            myHttpWebRequest.UserAgent = "PDM Gateway"
            myHttpWebRequest.Headers.Add(HttpRequestHeader.ContentEncoding, "zip")
            Dim byteData As Byte() = File.ReadAllBytes(stPath)

            myHttpWebRequest.ContentLength = byteData.Length
            ' timeOut 120.5 becomes 120500 ms, and a non-zero _timeOut then replaces it, for
            ' example 30 gives 30000 ms. So the instance-wide setting wins over the per-call
            ' value.
            myHttpWebRequest.Timeout = Convert.ToInt32(timeOut * 1000)
            If _timeOut <> 0 Then
                myHttpWebRequest.Timeout = _timeOut * 1000
            End If

            Dim postStream As Stream = myHttpWebRequest.GetRequestStream()
            ' Allows writing the request body to take up to 10 * 60 * 1000 = 600000 ms, which is
            ' ten minutes.
            postStream.WriteTimeout = 10 * 60 * 1000
            postStream.Write(byteData, 0, byteData.Length)
            postStream.Close()
            Try
                ' If the response fails, IDConverted keeps its incoming value, the error is logged
                ' with "msg238", and "" is returned as the GUID.
                Dim response As WebResponse = myHttpWebRequest.GetResponse()
                IDConverted = response.Headers("converted-id")
                stGUID = response.Headers("GUID")
                response.Close()
                myHttpWebRequest = Nothing
            Catch ex As Exception
                myPDMStandard.myCAD_WriteInLog(vbTab & myPDMStandard.mcmyCAD.Traduction2("msg238", "", "", "", "", "", "") & ex.Message, False)
            End Try

            Return stGUID
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("Error in CreateDocumentAndConverter3D", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return ""

        Finally
            Try
                IO.File.Delete(stPath)
            Catch ex As Exception

            End Try


        End Try

    End Function
    ''' <summary>
    ''' Uploads the file bytes to the io module without deleting the file afterwards. In this call
    ''' the message attribute lands in stStatut and the detail attribute in stMessage, so on success
    ''' the GUID is the reply's detail attribute. The timeout rules match the zip path, and response
    ''' errors are logged with "msg238" and give "".
    ''' </summary>
    Private Function CreateDocument2(ByVal stPath As String, ByVal timeOut As Decimal, ByRef TokenError As Boolean) As String
        Try


            Dim myHttpWebRequest As HttpWebRequest
            myHttpWebRequest = WebRequest.Create(stServer & "navigation/flow?module=io&cmd=upload&_AuthenticationKey=" & stkeyToken)
            Dim stGUID As String = ""
            Dim stStatut As String = ""
            Dim stMessage As String = ""
            myHttpWebRequest.Method = "POST"
            myHttpWebRequest.UserAgent = "PDM Gateway"
            Dim byteData As Byte() = File.ReadAllBytes(stPath)

            myHttpWebRequest.ContentLength = byteData.Length
            myHttpWebRequest.Timeout = Convert.ToInt32(timeOut * 1000)
            If _timeOut <> 0 Then
                myHttpWebRequest.Timeout = _timeOut * 1000
            End If

            Dim postStream As Stream = myHttpWebRequest.GetRequestStream()
            postStream.WriteTimeout = 10 * 60 * 1000
            postStream.Write(byteData, 0, byteData.Length)
            postStream.Close()

            Try
                Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
                If GetStatusResult(myHttpWebResponse.GetResponseStream(), stStatut, stMessage) = True Then
                    stGUID = stMessage
                Else
                    ' On failure, a message that mentions the current key (compared
                    ' case-insensitively) sets TokenError. This is the only place in the class
                    ' that sets it.
                    If stStatut.ToLower.Contains(stkeyToken.ToLower) Then
                        TokenError = True
                    End If
                    myPDMStandard.myCAD_WriteInLog(vbTab & myPDMStandard.mcmyCAD.Traduction2("msg238", "", "", "", "", "", "") & stStatut, False)
                    stGUID = ""
                End If
                myHttpWebResponse.Close()
                myHttpWebRequest = Nothing
            Catch ex As Exception
                myPDMStandard.myCAD_WriteInLog(vbTab & myPDMStandard.mcmyCAD.Traduction2("msg238", "", "", "", "", "", "") & ex.Message, False)
            End Try

            Return stGUID
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("Error in CreateDocument", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Tries the attribute-upload endpoint first. Only when that returns "" and the major version
    ''' is below 9 does it fall back to the older create command; for example, version "8.5" falls
    ''' back while "9.1" returns "" as is. An unknown version reads as "0", so it also falls back.
    ''' AddAllDependencies is passed in AddDocument2's SendZip position.
    ''' </summary>
    Public Function AddDocument(ByVal stKey As String, ByVal stURI As String, ByVal stNameFile As String, ByVal stDescription As String, ByVal stType As String, ByVal lstVariable As List(Of String()), ByVal lstValCollectionName As List(Of String), ByVal stSeparator As String, ByVal archiveDate As String, ByVal AddAllDependencies As Boolean, ByVal IdConverted As String) As String
        Dim stGUID As String = AddDocument2(stKey, stURI, stNameFile, stDescription, stType, lstVariable, lstValCollectionName, stSeparator, archiveDate, AddAllDependencies, IdConverted)
        If stGUID = "" AndAlso MajorVersion < 9 Then
            myPDMStandard.myCAD_WriteInLog("AddDocumentOldVersion", False)
            Return AddDocumentOldVersion(stKey, stURI, stNameFile, stDescription, stType, lstVariable)
        Else
            Return stGUID
        End If
    End Function
    ''' <summary>
    ''' Fills the AddFile resource template by replacing |Name|, |Description|, |Folder|, |Key|,
    ''' |Type| and |Properties|, then posts it to UploadAttributes. Each variable array is read as
    ''' (0) name, (1) value and (2) element type. The return value is the reply's detail attribute,
    ''' whatever the status; an exception gives "".
    ''' </summary>
    Private Function AddDocument2(ByVal stKey As String, ByVal stURI As String, ByVal stNameFile As String, ByVal stDescription As String, ByVal stType As String, ByVal lstVariable As List(Of String()), ByVal lstValCollection As List(Of String), ByVal stSepartorCollection As String, ByVal ArchiveDate As String, ByVal SendZip As Boolean, ByVal ConvertedID As String) As String
        Try
            Dim myHttpWebRequest As HttpWebRequest
            myHttpWebRequest = WebRequest.Create(stServer & "navigation/UploadAttributes?_AuthenticationKey=" & stkeyToken)

            Dim stGUID As String = ""
            Dim stStatut As String = ""
            Dim stMessage As String = ""
            Dim stPropertie As String = ""
            myHttpWebRequest.Method = "POST"
            myHttpWebRequest.UserAgent = "PDM Gateway"
            ' The converted-id and real-file-name headers are added only when SendZip is True and
            ' ConvertedID is not Nothing, which links this upload to a prior
            ' CreateDocumentAndConverter3D result.
            If SendZip AndAlso Not ConvertedID Is Nothing Then
                myHttpWebRequest.Headers.Add("converted-id", ConvertedID)
                myHttpWebRequest.Headers.Add("real-file-name", stNameFile)
            End If

            Dim strequest As String = My.Resources.AddFile
            strequest = strequest.Replace("|Name|", replaceSpecialCharXML(stNameFile))
            strequest = strequest.Replace("|Description|", replaceSpecialCharXML(stDescription))
            Dim strFolder As String = ""
            ' URIs containing "datastore" (compared case-insensitively) are treated as libraries
            ' and all others as folders. AddDocumentOldVersion uses the same rule.
            If stURI.ToLower.Contains("datastore") Then
                strFolder = "<library protocol-uri=""" & stURI & """ />"
            Else
                strFolder = "<folder protocol-uri=""" & stURI & """ />"
            End If
            strequest = strequest.Replace("|Folder|", strFolder)
            strequest = strequest.Replace("|Key|", stKey)
            strequest = strequest.Replace("|Type|", stType)
            ' Every document is tagged with fromepdm=true, and archivedate is added only when a
            ' non-empty date string is given.
            stPropertie = "<string name=""fromepdm"" value=""true"" />"
            If Not String.IsNullOrEmpty(ArchiveDate) Then
                stPropertie &= "<date name=""archivedate"" value=""" & ArchiveDate & """ />"
            End If
            If Not lstVariable Is Nothing Then
                For Each myvariable As String() In lstVariable
                    ' A variable becomes a collection when its value is not blank and
                    ' lstValCollection has an entry whose lowercased, diacritic-free form equals
                    ' the variable name lowercased, diacritic-free and stripped of
                    ' non-alphanumerics. For example, "Ref-Client" is compared as "refclient", so
                    ' the list entry "RefClient" matches but "ref client" does not.
                    If myvariable(1).Trim <> "" AndAlso lstValCollection.Exists(Function(m As String) myPDMStandard.mcStrings.RemoveDiacritics(m.ToLower) = Regex.Replace(myPDMStandard.mcStrings.RemoveDiacritics(myvariable(0).ToLower), "[^A-Za-z0-9]", "")) Then
                        myPDMStandard.myCAD_WriteInLog(vbTab & myPDMStandard.mcmyCAD.Traduction2("msg284", "", "", "", "", "", "") & Regex.Replace(myPDMStandard.mcStrings.RemoveDiacritics(myvariable(0)), "[^A-Za-z0-9]", ""), False)
                        stPropertie &= "<collection name=""" & Regex.Replace(myPDMStandard.mcStrings.RemoveDiacritics(myvariable(0)), "[^A-Za-z0-9]", "") & """>" & vbCrLf
                        ' Each non-empty piece returned by splitting the value on
                        ' stSepartorCollection becomes an escaped string element inside the
                        ' collection.
                        For Each stvalueCollection As String In myPDMStandard.mcStrings.Split(myvariable(1), stSepartorCollection)
                            If Not String.IsNullOrEmpty(stvalueCollection) Then
                                stPropertie &= "<string value=""" & replaceSpecialCharXML(stvalueCollection) & """ />" & vbCrLf
                            End If

                        Next
                        stPropertie &= "</collection>" & vbCrLf
                    Else
                        ' In the plain case the element name comes from myvariable(2), the
                        ' attribute name is the normalized name (for example "Part No." gives
                        ' "PartNo"), and the value is XML-escaped.
                        stPropertie &= "<" & replaceSpecialCharXML(myvariable(2)) & " name=""" & Regex.Replace(myPDMStandard.mcStrings.RemoveDiacritics(myvariable(0)), "[^A-Za-z0-9]", "") & """ value=""" & replaceSpecialCharXML(myvariable(1)) & """ />" & vbCrLf
                    End If
                Next

            End If

            strequest = strequest.Replace("|Properties|", stPropertie)
            Dim byteData As Byte() = Encoding.UTF8.GetBytes(strequest)
            myHttpWebRequest.ContentLength = byteData.Length
            If _timeOut <> 0 Then
                myHttpWebRequest.Timeout = _timeOut * 1000
            End If
            Dim postStream As Stream = myHttpWebRequest.GetRequestStream()
            postStream.Write(byteData, 0, byteData.Length)
            postStream.Close()
            Try
                ' Writes the full request body to a timestamped file under the Temp folder. Any
                ' failure, such as the PDMGatewayLogFiles directory not existing, is swallowed so
                ' the upload still proceeds.
                Dim dirLogTemp As String = Path.Combine(Environment.GetEnvironmentVariable("Temp"), "PDMGatewayLogFiles")
                Dim stlogfile As String = "SendXMLAddDocument2 " & Format(Date.Now, "yyyy-MM-dd HH.mm.ss") & ".log"
                stlogfile = stlogfile.Replace(":", ".")
                stlogfile = stlogfile.Replace("Z", "")
                Dim myStreamWriterlogfile As New System.IO.StreamWriter(IO.Path.Combine(dirLogTemp, stlogfile), True)
                myStreamWriterlogfile.WriteLine(strequest)
                myStreamWriterlogfile.Flush()
                myStreamWriterlogfile.Close()
            Catch ex As Exception

            End Try


            Dim myHttpWebResponse As HttpWebResponse = myHttpWebRequest.GetResponse()
            ' The message attribute lands in stStatut, which is logged, and the detail attribute
            ' lands in stMessage, which is returned.
            If GetStatusResult(myHttpWebResponse.GetResponseStream(), stStatut, stMessage) = False Then
                myPDMStandard.myCAD_WriteInLog(vbTab & myPDMStandard.mcmyCAD.Traduction2("msg239", stKey, stURI, "", "", "", "") & stStatut, False)
            Else
                myPDMStandard.myCAD_WriteInLog(vbTab & "Add Document OK -> " & stStatut, False)
            End If
            myHttpWebResponse.Close()
            Return stMessage
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("Error in AddDocument", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Builds the create request inline for servers older than 9. The header references the
    ''' uploaded content by GUID (stKey) and names the resource definition from stType, and the body
    ''' carries fromepdm plus each variable. Compared with AddDocument2, variable names are only
    ''' escaped, not normalized, and there are no collections, archive date or converted id. It
    ''' returns the detail attribute, or "" on exception.
    ''' </summary>
    Private Function AddDocumentOldVersion(ByVal stKey As String, ByVal stURI As String, ByVal stNameFile As String, ByVal stDescription As String, ByVal stType As String, ByVal lstVariable As List(Of String())) As String
        Try
            Dim myHttpWebRequest As HttpWebRequest
            myHttpWebRequest = WebRequest.Create(stServer & "navigation/flow?module=library&cmd=create&_AuthenticationKey=" & stkeyToken)
            Dim stStatut As String = ""
            Dim stMessage As String = ""
            myHttpWebRequest.Method = "POST"
            myHttpWebRequest.UserAgent = "PDM Gateway"
            Dim strequest As String = "<?xml version=""1.0"" encoding=""UTF-8""?><create><header /><body><resource class=""com.talsaro.vdoc.sdk.interfaces.IFile"">"
            strequest &= "<header reference=""" & replaceSpecialCharXML(stNameFile) & """ description=""" & replaceSpecialCharXML(stDescription) & """  >"
            If stURI.ToLower.Contains("datastore") Then
                strequest &= "<library protocol-uri=""" & stURI & """ />"
            Else
                strequest &= "<folder protocol-uri=""" & stURI & """ />"

            End If
            strequest &= "<resource-definition name=""" & replaceSpecialCharXML(stType) & """ />"
            strequest &= "<attachments>" & "<file>" & "<content name=""" & replaceSpecialCharXML(stNameFile) & """ guid=""" & stKey & """ />"
            strequest &= "</file></attachments></header>"
            strequest &= "<body>"
            strequest &= "<string name=""fromepdm"" value=""true"" />"
            If Not lstVariable Is Nothing Then
                For Each myvariable As String() In lstVariable
                    strequest &= "<" & replaceSpecialCharXML(myvariable(2)) & " name=""" & replaceSpecialCharXML(myvariable(0)) & """ value=""" & replaceSpecialCharXML(myvariable(1)) & """ />"

                Next
            End If
            strequest &= "</body></resource></body></create>"
            Dim byteData As Byte() = Encoding.UTF8.GetBytes(strequest)
            myHttpWebRequest.ContentLength = byteData.Length
            If _timeOut <> 0 Then
                myHttpWebRequest.Timeout = _timeOut * 1000
            End If
            Dim postStream As Stream = myHttpWebRequest.GetRequestStream()
            postStream.Write(byteData, 0, byteData.Length)
            postStream.Close()
            Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
            If GetStatusResult(myHttpWebResponse.GetResponseStream(), stStatut, stMessage) = False Then
                myPDMStandard.myCAD_WriteInLog(vbTab & myPDMStandard.mcmyCAD.Traduction2("msg239", stKey, stURI, "", "", "", "") & stStatut, False)
            End If
            myHttpWebResponse.Close()

            Return stMessage
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("Error in AddDocument", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' SecurityElement.Escape replaces &lt;, &gt;, ", ' and &amp; with their XML entities, for
    ''' example "A&amp;B" becomes "A&amp;amp;B". This makes values safe inside both the attributes
    ''' and the text of the request bodies.
    ''' </summary>
    Private Function replaceSpecialCharXML(ByVal stXML As String) As String
        Return System.Security.SecurityElement.Escape(stXML)
    End Function
    ''' <summary>
    ''' Parses the stream as XML and reads the /response element. The message attribute overwrites
    ''' stMessage ("" if absent), and the detail attribute is appended to stdetail, which is set to
    ''' "" when it is Nothing. It returns True only when status is exactly "success", compared
    ''' case-sensitively. Unparsable XML or a missing status attribute is logged and gives False,
    ''' with the ByRef values possibly already set. The stream is left for the caller to close with
    ''' the response.
    ''' </summary>
    Private Function GetStatusResult(ByVal oStream As Stream, ByRef stMessage As String, ByRef stdetail As String) As Boolean
        Try
            Dim xmlDoc As XmlDocument = New XmlDocument()
            xmlDoc.Load(oStream)
            Dim xdnode As XmlNode = xmlDoc.SelectSingleNode("/response")
            If Not xdnode.Attributes("message") Is Nothing Then
                stMessage = xdnode.Attributes("message").Value
            Else
                stMessage = ""
            End If
            If Not xdnode.Attributes("detail") Is Nothing Then
                stdetail &= xdnode.Attributes("detail").Value
            Else
                If stdetail Is Nothing Then
                    stdetail = ""
                End If
            End If
            If xdnode.Attributes("status").Value = "success" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("Error in GetStatusResult", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function
#End Region
#Region "Users"
    ''' <summary>
    ''' Posts the GetUsers resource template to the directory module and builds one users object per
    ''' user element. An element missing any of its five attributes is skipped silently, and any
    ''' request failure gives an empty list rather than Nothing.
    ''' </summary>
    Public Function GetAllusers() As List(Of users)
        Try
            Dim myHttpWebRequest As HttpWebRequest
            myHttpWebRequest = WebRequest.Create(stServer & "navigation/flow?module=directory&cmd=view&_AuthenticationKey=" & stkeyToken)
            myHttpWebRequest.Method = "POST"
            myHttpWebRequest.UserAgent = "PDM Gateway"

            Dim strequest As String = My.Resources.GetUsers
            Dim byteData As Byte() = Encoding.UTF8.GetBytes(strequest)
            myHttpWebRequest.ContentLength = byteData.Length
            If _timeOut <> 0 Then
                myHttpWebRequest.Timeout = _timeOut * 1000
            End If
            Dim postStream As Stream = myHttpWebRequest.GetRequestStream()
            postStream.Write(byteData, 0, byteData.Length)
            postStream.Close()
            postStream = myHttpWebRequest.GetResponse.GetResponseStream()
            Dim myStreamReader As New StreamReader(postStream)
            Dim st As String = myStreamReader.ReadToEnd()
            Dim xmlDoc As New XmlDocument
            xmlDoc.LoadXml(st)
            Dim grpLstUsers As New List(Of users)
            Try
                For Each _node As XmlNode In xmlDoc.SelectNodes("/view/body/user")
                    Try
                        grpLstUsers.Add(New users With {.id = _node.Attributes("id").Value, .externalid = _node.Attributes("external-id").Value, .login = _node.Attributes("login").Value, .firsname = _node.Attributes("first-name").Value, .lastname = _node.Attributes("last-name").Value})
                    Catch ex As Exception

                    End Try

                Next
            Catch

            End Try
            Return grpLstUsers
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("Error in GetAllusers", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return New List(Of users)
        End Try
    End Function

    ''' <summary>
    ''' Major version 9 and up uses the query-string createUser endpoint; older or unknown versions
    ''' ("0") use the XML create command. The password actually sent is derived from Pass and is
    ''' neither returned nor stored by either path.
    ''' </summary>
    Public Function CreateUser(ByVal login As String, ByVal Pass As String, ByVal firstName As String, ByVal LastName As String, ByVal email As String, Optional ByVal SendMailToUser As Boolean = True) As String
        Try
            If MajorVersion >= 9 Then
                Return CreateUser3(login, Pass, firstName, LastName, email, SendMailToUser)
            Else
                Return CreateUser2(login, Pass, firstName, LastName, email, SendMailToUser)
            End If

        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("Error in CreateUser", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' The email is sent as both login and email, the login parameter appears only in the failure
    ''' log, the language is fixed to fr, and every value is URI-escaped with Nothing treated as "".
    ''' The return value is the reply's detail attribute.
    ''' </summary>
    Private Function CreateUser3(ByVal login As String, ByVal Pass As String, ByVal firstName As String, ByVal LastName As String, ByVal email As String, Optional ByVal SendMailToUser As Boolean = True) As String
        Try


            ' Membership.GeneratePassword(10, 6) gives 10 characters, at least 6 of them
            ' non-alphanumeric, and the "A1!" suffix adds an uppercase letter, a digit and a
            ' symbol whatever the generator produced. For example, Pass "abc" gives a 16-character
            ' password.
            Dim stPassword As String = Pass & Membership.GeneratePassword(10, 6) & "A1!"
            stPassword = Uri.EscapeDataString(stPassword)

            Dim stEmail As String = Uri.EscapeDataString(If(email, ""))
            Dim strparam As String = "firstName=" & Uri.EscapeDataString(If(firstName, "")) & "&lastName=" & Uri.EscapeDataString(If(LastName, "")) & "&email=" & stEmail & "&login=" & stEmail & "&pwd=" & stPassword & "&language=fr"
            Dim myHttpWebRequest As HttpWebRequest = WebRequest.Create(stServer & "navigation/createUser?" & strparam & "&_AuthenticationKey=" & stkeyToken)
            Dim stStatut As String = "", stMessage As String = ""
            myHttpWebRequest.UserAgent = "PDM Gateway"
            If _timeOut <> 0 Then
                myHttpWebRequest.Timeout = _timeOut * 1000
            End If
            Dim myHttpWebResponse As System.Net.WebResponse = myHttpWebRequest.GetResponse()
            If GetStatusResult(myHttpWebResponse.GetResponseStream(), stStatut, stMessage) = False Then
                myPDMStandard.myCAD_WriteInLog(vbTab & "Impossible de créer un utilisateur " & login & " " & stStatut, False)
            End If
            myHttpWebResponse.Close()
            Return stMessage
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("Error in CreateUser", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Fills the CreateUser resource template with the XML-escaped login, password, names and email
    ''' and a fixed organization URI, then posts it to the directory module. On success, when
    ''' SendMailToUser is True, an account-creation notification is sent to the email. The return
    ''' value is the reply's detail attribute.
    ''' </summary>
    Private Function CreateUser2(ByVal login As String, ByVal Pass As String, ByVal firstName As String, ByVal LastName As String, ByVal email As String, Optional ByVal SendMailToUser As Boolean = True) As String

        Try


            ' The password is built the same way as in CreateUser3, but it is XML-escaped later
            ' instead of URI-escaped.
            Dim stPassword As String = Pass & Membership.GeneratePassword(10, 6) & "A1!"
            Dim myHttpWebRequest As HttpWebRequest
            myHttpWebRequest = WebRequest.Create(stServer & "navigation/flow?module=directory&cmd=create&_AuthenticationKey=" & stkeyToken)
            Dim stStatut As String = "", stMessage As String = ""
            myHttpWebRequest.Method = "POST"
            myHttpWebRequest.UserAgent = "PDM Gateway"


            Dim strequest As String = My.Resources.CreateUser
            strequest = strequest.Replace("|login|", replaceSpecialCharXML(login))
            strequest = strequest.Replace("|password|", replaceSpecialCharXML(stPassword))
            strequest = strequest.Replace("|firstName|", replaceSpecialCharXML(firstName))
            strequest = strequest.Replace("|lastName|", replaceSpecialCharXML(LastName))
            strequest = strequest.Replace("|email|", replaceSpecialCharXML(email))
            strequest = strequest.Replace("|organization|", "uri://vdoc/organization/1")
            Dim byteData As Byte() = Encoding.UTF8.GetBytes(strequest)
            myHttpWebRequest.ContentLength = byteData.Length
            If _timeOut <> 0 Then
                myHttpWebRequest.Timeout = _timeOut * 1000
            End If
            Dim postStream As Stream = myHttpWebRequest.GetRequestStream()
            postStream.Write(byteData, 0, byteData.Length)
            postStream.Close()
            Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()

            If GetStatusResult(myHttpWebResponse.GetResponseStream(), stStatut, stMessage) = False Then
                myPDMStandard.myCAD_WriteInLog(vbTab & "Impossible de créer un utilisateur " & login & " " & stStatut, False)
            Else
                If SendMailToUser Then
                    SendMessageNotify(email, New List(Of String), enTypeMessage.accountCreation)
                End If

            End If
            myHttpWebResponse.Close()
            Return stMessage
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog("Error in CreateUser", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function
#End Region
#Region "Messages"
    ''' <summary>
    ''' Servers below major version 9, including an unknown version, get an empty list without any
    ''' request. Otherwise, each notificationTemplate element becomes an object, and a template
    ''' missing any of its title, message, subject or reference children is skipped. Failures give
    ''' an empty list.
    ''' </summary>
    Public Function GetTemplatesNotify() As List(Of notificationTemplate)
        Try

            If MajorVersion < 9 Then
                Return New List(Of notificationTemplate)
            End If
            Dim myHttpWebRequest As HttpWebRequest
            myHttpWebRequest = WebRequest.Create(stServer & "navigation/getTemplates?&_AuthenticationKey=" & stkeyToken)
            myHttpWebRequest.UserAgent = "PDM Gateway"
            Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
            Dim xmlDoc As XmlDocument = New XmlDocument()
            xmlDoc.Load(myHttpWebResponse.GetResponseStream())
            myHttpWebResponse.Close()
            Dim templates As List(Of notificationTemplate) = New List(Of notificationTemplate)

            For Each mynode As XmlNode In xmlDoc.SelectNodes("/notificationTemplates/notificationTemplate")
                Try

                    Dim myTemplate As notificationTemplate = New notificationTemplate
                    myTemplate.title = mynode.SelectSingleNode("title").InnerText
                    myTemplate.message = mynode.SelectSingleNode("message").InnerText
                    myTemplate.subject = mynode.SelectSingleNode("subject").InnerText
                    myTemplate.reference = mynode.SelectSingleNode("reference").InnerText
                    templates.Add(myTemplate)


                Catch
                End Try
            Next


            Return templates
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog(vbTab & "error in GetTemplatesNotify", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return New List(Of notificationTemplate)
        End Try
    End Function

    ''' <summary>
    ''' GETs the default email message for the given language, which is inserted unescaped, and
    ''' returns the raw body. The body is decoded with Encoding.Default, which is the system ANSI
    ''' code page on .NET Framework, not UTF-8.
    ''' </summary>
    Public Function GetMessageNotify(ByVal language As String) As String
        Try

            Dim myHttpWebRequest As HttpWebRequest
            myHttpWebRequest = WebRequest.Create(stServer & "navigation/defaultMessageEmail?language=" & language & "&_AuthenticationKey=" & stkeyToken)
            myHttpWebRequest.UserAgent = "PDM Gateway"
            Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()

            Dim myStreamReader As StreamReader = New StreamReader(myHttpWebResponse.GetResponseStream(), System.Text.Encoding.Default)


            Return myStreamReader.ReadToEnd
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog(vbTab & "error in GetMessageNotify", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Chooses the type parameter and log prefix used by SendMessageNotify.
    ''' </summary>
    Public Enum enTypeMessage
        normal = 0
        Notification = 1
        accountCreation = 2
    End Enum
    ''' <summary>
    ''' Builds a sendEmail GET whose recipients value is mailList as given, unescaped, while subject
    ''' and message are URI-escaped and language is added only when non-empty. An empty mailList, or
    ''' a Notification with no file URIs, returns "" without any request.
    ''' </summary>
    Public Function SendMessageNotify(ByVal mailList As String, ByVal lstURIFiles As List(Of String), ByVal enmtypeMsg As enTypeMessage, Optional ByVal Language As String = "", Optional ByVal message As String = "", Optional ByVal subject As String = "") As String
        Try
            If mailList = "" Then
                Return ""
            End If

            Dim stlstfiles As String = ""
            Dim FirstFile As Boolean = True
            Dim stURL As String = $"{stServer}navigation/sendEmail?&recipients={mailList}&_AuthenticationKey={stkeyToken}"
            If Language <> "" Then
                stURL &= "&language=" & Language
            End If
            If subject <> "" Then
                stURL &= "&subject=" & Uri.EscapeDataString(subject)
            End If
            If message <> "" Then
                stURL &= "&message=" & Uri.EscapeDataString(message)
            End If
            Dim stType As String
            Select Case enmtypeMsg
                Case enTypeMessage.normal
                    stURL &= "&type=normal"
                    stType = "Send notification --> "
                Case enTypeMessage.Notification
                    stURL &= "&type=notification"
                    stType = "Send documents notification --> "
                    ' A Notification must refer to at least one document. For example, the URIs
                    ' {"u1", "u2"} are joined into protocols-uri=u1;u2.
                    If lstURIFiles.Count = 0 Then
                        Return ""
                    Else
                        For Each stURI As String In lstURIFiles
                            If FirstFile Then
                                FirstFile = False
                                stlstfiles = stURI
                            Else
                                stlstfiles &= ";" & stURI
                            End If
                        Next

                    End If
                    stURL &= "&protocols-uri=" & stlstfiles

                Case enTypeMessage.accountCreation
                    stURL &= "&type=accountCreation"
                    stType = "Send account creation notification --> "
            End Select


            Dim myHttpWebRequest As HttpWebRequest
            myHttpWebRequest = WebRequest.Create(stURL)
            Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
            myHttpWebRequest.UserAgent = "PDM Gateway"
            Dim myStreamReader As StreamReader = New StreamReader(myHttpWebResponse.GetResponseStream())
            stType &= myStreamReader.ReadToEnd
            myHttpWebResponse.Close()
            myPDMStandard.myCAD_WriteInLog(vbTab & stType, False)
            Return stType
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog(vbTab & myPDMStandard.mcmyCAD.Traduction2("msg297", "", "", "", "", "", ""), False)
            myPDMStandard.myCAD_WriteInLog(vbTab & "error in SendMessageNotify", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Plain holder filled by GetTemplatesNotify, with one property per child element of the same
    ''' name.
    ''' </summary>
    Public Class notificationTemplate
        Public Property reference As String
        Public Property message As String
        Public Property subject As String
        Public Property title As String
    End Class

#End Region
#Region "Groups"
    ''' <summary>
    ''' Reads the security level from the reply's detail attribute and converts it with Val: "3"
    ''' gives 3 and non-numeric text gives 0. A failed status or an exception gives -1, which no
    ''' TreeNode.Level ever equals, so AddSubFolder then marks no folder.
    ''' </summary>
    Public Function GetRightLevel() As Integer
        Try

            Dim myHttpWebRequest As HttpWebRequest
            myHttpWebRequest = WebRequest.Create(stServer & "navigation/getSecurityLevel?&_AuthenticationKey=" & stkeyToken)

            Dim stStatut As String = "", stMessage As String = ""
            myHttpWebRequest.UserAgent = "PDM Gateway"
            Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
            Dim blresult As Boolean = GetStatusResult(myHttpWebResponse.GetResponseStream(), stStatut, stMessage)
            myHttpWebResponse.Close()
            If blresult Then
                Return Val(stMessage)
            Else
                Return -1
            End If

        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog(vbTab & "error in AddRightToFolder", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' GETs the readers view of a path under DefaultOrganization/, escaping only spaces; for
    ''' example, "Projet A/Plans" becomes "Projet%20A/Plans". One Groups entry is built per group
    ''' element, with its child elements as users, and a final pseudo-group named "Utilisateur sans
    ''' groupe" holds the top-level user elements. Errors from the request or parsing, which sit
    ''' before the Try, reach the caller.
    ''' </summary>
    Public Function GetRights(ByVal stPath As String, getInherith As Boolean) As List(Of Groups)
        Dim myHttpWebRequest As HttpWebRequest
        Dim stUrl As String = stServer & "navigation/datastore/readers/xml?path=DefaultOrganization/" & stPath.Replace(" ", "%20") & "&_AuthenticationKey=" & stkeyToken
        If getInherith Then
            stUrl &= "&withInheritedPermissions=true"
        End If
        myHttpWebRequest = WebRequest.Create(stUrl)
        If _timeOut <> 0 Then
            myHttpWebRequest.Timeout = _timeOut * 1000
        End If
        myHttpWebRequest.UserAgent = "PDM Gateway"
        Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
        Dim myStreamResult As Stream = myHttpWebResponse.GetResponseStream()
        Dim myReader As StreamReader = New StreamReader(myStreamResult)
        Dim resultxml As String = myReader.ReadToEnd()
        myHttpWebResponse.Close()
        Dim xmlDoc As New XmlDocument
        xmlDoc.LoadXml(resultxml)
        Dim grplst As New List(Of Groups)

        Try
            For Each nodegrp As XmlNode In xmlDoc.SelectNodes("/view/body/group")
                Try
                    ' A group element missing any of id, name, protocol-uri, right or entity is
                    ' skipped entirely, while a member missing an attribute is skipped alone.
                    Dim mygrp As New Groups With {.id = nodegrp.Attributes("id").Value, .name = nodegrp.Attributes("name").Value, .protocol_uri = nodegrp.Attributes("protocol-uri").Value, .right = nodegrp.Attributes("right").Value, .entity = nodegrp.Attributes("entity").Value}
                    For Each nodeuser As XmlNode In nodegrp.ChildNodes()
                        Try
                            mygrp.users.Add(New users With {.id = nodeuser.Attributes("id").Value, .externalid = nodeuser.Attributes("external-id").Value, .login = nodeuser.Attributes("login").Value, .firsname = nodeuser.Attributes("first-name").Value, .lastname = nodeuser.Attributes("last-name").Value, .SetRight = nodeuser.Attributes("right").Value})
                        Catch ex As Exception

                        End Try
                    Next
                    grplst.Add(mygrp)
                Catch ex As Exception

                End Try
            Next
            Dim NORoleGroup As New Groups With {.name = "Utilisateur sans groupe"}
            For Each nodeuser As XmlNode In xmlDoc.SelectNodes("/view/body/user")
                Try
                    NORoleGroup.users.Add(New users With {.id = nodeuser.Attributes("id").Value, .externalid = nodeuser.Attributes("external-id").Value, .login = nodeuser.Attributes("login").Value, .firsname = nodeuser.Attributes("first-name").Value, .lastname = nodeuser.Attributes("last-name").Value, .SetRight = nodeuser.Attributes("right").Value})
                Catch

                End Try

            Next
            ' The pseudo-group is appended last even when it has no users, so a successful result
            ' is never an empty list.
            grplst.Add(NORoleGroup)
            Return grplst
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog(vbTab & "error in GetRights", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)

        End Try
    End Function
    ''' <summary>
    ''' Calls GetRights with inherited permissions on. It keeps users of groups whose entity is
    ''' "FILES" only when another group with the same protocol_uri has entity "FOLDERS". Users are
    ''' deduplicated by login, and a ReadWrite entry replaces an earlier Read one; for example, a
    ''' user listed as Read in one group and ReadWrite in another ends up once, as ReadWrite.
    ''' Failures give Nothing.
    ''' </summary>
    Public Function GetUsersRightFileAndFolder(ByVal stPath As String, getInherith As Boolean) As List(Of users)
        Try
            Dim grp = GetRights(stPath, True)
            Dim mylstUserFile As New List(Of users)
            If Not grp Is Nothing Then
                For Each mygrp As Groups In grp
                    If mygrp.entity = "FILES" Then
                        If grp.Exists(Function(m As Groups) m.protocol_uri = mygrp.protocol_uri AndAlso m.entity = "FOLDERS") = True Then
                            For Each myUser As users In mygrp.users
                                Dim _userExist As users = mylstUserFile.Find(Function(m As users) m.login = myUser.login)
                                If _userExist Is Nothing Then
                                    mylstUserFile.Add(myUser)
                                ElseIf myUser.Levelrights = users.rights.ReadWrite AndAlso _userExist.Levelrights = users.rights.Read Then
                                    mylstUserFile.Remove(_userExist)
                                    mylstUserFile.Add(myUser)
                                End If
                            Next
                        End If
                    End If
                Next
            End If

            Return mylstUserFile

        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog(vbTab & "error in GetUsersRightFileAndFolder", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Sent as "R"/"RW" by AddRightToFolder and as "read"/"read_write" by CreateGroupRightAuto.
    ''' </summary>
    Public Enum enmright
        Read = 0
        ReadWrite = 1
    End Enum
    ''' <summary>
    ''' Mapped by AddRightToFolder to the entity values "object", "files" and "folders".
    ''' </summary>
    Public Enum enmEntity
        Thisobject = 0
        files = 1
        folder = 2
    End Enum
    ''' <summary>
    ''' Sends the group URI, the folder URI, the right and the entity unescaped in an
    ''' updateGroupRights GET. It returns True only for a "success" status and otherwise logs
    ''' "msg288" with the folder URI and the server message.
    ''' </summary>
    Public Function AddRightToFolder(ByVal URIFolder As String, ByVal GroupURI As String, ByVal enrigtht As enmright, ByVal entity As enmEntity) As Boolean
        Try
            Dim stRight As String = ""
            Dim stEntity As String = ""
            If enrigtht = enmright.Read Then
                stRight = "R"
            Else
                stRight = "RW"
            End If

            Select Case entity
                Case enmEntity.files
                    stEntity = "files"
                Case enmEntity.folder
                    stEntity = "folders"
                Case enmEntity.Thisobject
                    stEntity = "object"
            End Select


            Dim myHttpWebRequest As HttpWebRequest
            myHttpWebRequest = WebRequest.Create(stServer & "navigation/updateGroupRights?group-uri=" & GroupURI & "&folders-uri=" & URIFolder & "&right=" & stRight & "&entity=" & stEntity & "&_AuthenticationKey=" & stkeyToken)

            Dim stStatut As String = "", stMessage As String = ""
            If _timeOut <> 0 Then
                myHttpWebRequest.Timeout = _timeOut * 1000
            End If
            myHttpWebRequest.UserAgent = "PDM Gateway"
            Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()

            Dim statusResult As Boolean = GetStatusResult(myHttpWebResponse.GetResponseStream(), stStatut, stMessage)
            If Not statusResult Then
                myPDMStandard.myCAD_WriteInLog(vbTab & myPDMStandard.mcmyCAD.Traduction2("msg288", "", "", "", "", "", "") & URIFolder & " -->  " & stStatut, False)

            End If
            myHttpWebResponse.Close()
            Return statusResult
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog(vbTab & "error in AddRightToFolder", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds the server-side group name by removing diacritics, dropping every character outside
    ''' A–Z, a–z and 0–9, and prefixing "GTW". For example, "Team B-2" gives "GTWTeamB2".
    ''' </summary>
    Public Function GetNameGroup(ByVal name As String) As String
        name = Regex.Replace(myPDMStandard.mcStrings.RemoveDiacritics(name), "[^A-Za-z0-9]", "")
        Return "GTW" + name
    End Function
    ''' <summary>
    ''' Finds a free name by appending a counter while IsGroupExist reports the name as taken. For
    ''' example, if "GTWTeamB2" exists it tries "GTWTeamB21", then "GTWTeamB22". The label gets the
    ''' same suffix, so an empty label becomes "1" after one collision. It returns the reply's
    ''' detail attribute on success and "" on a failed status.
    ''' </summary>
    Public Function CreateGroup(ByVal name As String, Optional ByVal label As String = "", Optional Orga As String = "") As String
        Try
            Dim num As Integer = 0
            Dim IDofGroup As String = ""
            name = GetNameGroup(name)
            Dim stName As String = name
            Dim stlabel As String = label
            ' IsGroupExist returns False on any exception, so a network failure ends this loop
            ' instead of spinning.
            Do While IsGroupExist(name, IDofGroup)
                num += 1
                name = stName & num
                label = stlabel & num
            Loop

            Dim stURL As String = stServer & "navigation/createGroup?name=" & name & "&_AuthenticationKey=" & stkeyToken
            If label <> "" Then
                ' Only spaces in the label are escaped, and the name needs no escaping because
                ' GetNameGroup left only letters and digits.
                stURL &= "&label=" & label.Replace(" ", "%20")
            End If

            Try
                Dim myHttpWebRequest As HttpWebRequest
                myHttpWebRequest = WebRequest.Create(stURL)
                Dim stStatut As String = "", stMessage As String = ""
                If _timeOut <> 0 Then
                    myHttpWebRequest.Timeout = _timeOut * 1000
                End If
                myHttpWebRequest.UserAgent = "PDM Gateway"
                Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
                If GetStatusResult(myHttpWebResponse.GetResponseStream(), stStatut, stMessage) = False Then
                    myPDMStandard.myCAD_WriteInLog(vbTab & myPDMStandard.mcmyCAD.Traduction2("msg287", "", "", "", "", "", "") & name & " -->  " & stStatut, False)
                    Return ""
                Else
                    myHttpWebResponse.Close()
                    Return stMessage
                End If
            Catch ex As Exception
                ' After a failed request, the name is checked once more, so a group that exists
                ' under the final name still yields its ID.
                If IsGroupExist(name, IDofGroup) Then
                    Return IDofGroup
                End If
                myPDMStandard.myCAD_WriteInLog(vbTab & myPDMStandard.mcmyCAD.Traduction2("msg287", "", "", "", "", "", "") & name & " -->  " & ex.Message, False)
            End Try

        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog(vbTab & "error in CreateGroup", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Asks the server to create a group tied to a folder with the given right, without passing a
    ''' name. It returns the reply's detail attribute on success, "" on a failed status, and logs
    ''' "msg287" with the folder URI on either kind of failure.
    ''' </summary>
    Public Function CreateGroupRightAuto(ByVal uriFolder As String, ByVal right As enmright) As String
        Try

            Dim stRight As String
            If right = enmright.ReadWrite Then
                stRight = "read_write"
            Else
                stRight = "read"
            End If
            Dim stURL As String = stServer & "navigation/createGroup?folder-uri=" & uriFolder & "&right=" & stRight & "&_AuthenticationKey=" & stkeyToken

            Try
                Dim myHttpWebRequest As HttpWebRequest
                myHttpWebRequest = WebRequest.Create(stURL)
                Dim stStatut As String = "", stMessage As String = ""
                If _timeOut <> 0 Then
                    myHttpWebRequest.Timeout = _timeOut * 1000
                End If
                myHttpWebRequest.UserAgent = "PDM Gateway"
                Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
                If GetStatusResult(myHttpWebResponse.GetResponseStream(), stStatut, stMessage) = False Then
                    myPDMStandard.myCAD_WriteInLog(vbTab & myPDMStandard.mcmyCAD.Traduction2("msg287", "", "", "", "", "", "") & uriFolder & " -->  " & stStatut, False)
                    Return ""
                Else
                    myHttpWebResponse.Close()
                    Return stMessage
                End If
            Catch ex As Exception
                myPDMStandard.myCAD_WriteInLog(vbTab & myPDMStandard.mcmyCAD.Traduction2("msg287", "", "", "", "", "", "") & uriFolder & " -->  " & ex.Message, False)
            End Try

        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog(vbTab & "error in CreateGroup", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Normalizes the name the same way as GetNameGroup but without adding the prefix, so callers
    ''' pass names that already carry "GTW". IDGroup receives the reply's detail attribute whatever
    ''' the status, and it is left unchanged when an exception gives False.
    ''' </summary>
    Public Function IsGroupExist(ByVal name As String, ByRef IDGroup As String) As Boolean
        Try
            name = Regex.Replace(myPDMStandard.mcStrings.RemoveDiacritics(name), "[^A-Za-z0-9]", "")
            Dim myHttpWebRequest As HttpWebRequest
            myHttpWebRequest = WebRequest.Create(stServer & "navigation/checkIfExistGroup?name=" & name & "&_AuthenticationKey=" & stkeyToken)

            Dim stStatut As String = "", stMessage As String = ""
            If _timeOut <> 0 Then
                myHttpWebRequest.Timeout = _timeOut * 1000
            End If
            myHttpWebRequest.UserAgent = "PDM Gateway"
            Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()
            Dim Result As Boolean = GetStatusResult(myHttpWebResponse.GetResponseStream(), stStatut, stMessage)
            IDGroup = stMessage
            myHttpWebResponse.Close()


            Return Result
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds one user URI from each user's id and joins them with ";" into protocols-uri; for
    ''' example, ids 12 and 40 give two entries separated by one semicolon. The flag is False only
    ''' while the first user is written, which keeps a leading separator out. An empty list sends
    ''' the parameter with no value. The method returns True only for a "success" status.
    ''' </summary>
    Public Function AddUserToGroup(ByVal groupURI As String, ByVal users As List(Of users)) As Boolean
        Try
            Dim st As String = stServer & "navigation/addMembersToGroup?group-uri=" & groupURI & "&_AuthenticationKey=" & stkeyToken
            Dim stUsers As String = "&protocols-uri="
            Dim fist As Boolean = False
            For Each user As users In users
                If fist Then
                    stUsers &= ";" & "uri://vdoc/user/" & user.id
                Else
                    stUsers &= "uri://vdoc/user/" & user.id
                End If
                If Not fist Then
                    fist = True
                End If
            Next
            st &= stUsers
            Dim myHttpWebRequest As HttpWebRequest
            myHttpWebRequest = WebRequest.Create(st)

            Dim stStatut As String = "", stMessage As String = ""

            myHttpWebRequest.UserAgent = "PDM Gateway"
            Dim myHttpWebResponse As WebResponse = myHttpWebRequest.GetResponse()

            Dim statusResult As Boolean = GetStatusResult(myHttpWebResponse.GetResponseStream(), stStatut, stMessage)
            If Not statusResult Then
                myPDMStandard.myCAD_WriteInLog(vbTab & myPDMStandard.mcmyCAD.Traduction2("msg286", "", "", "", "", "", "") & groupURI & " -->  " & stStatut, False)

            End If
            myHttpWebResponse.Close()
            Return statusResult
        Catch ex As Exception
            myPDMStandard.myCAD_WriteInLog(vbTab & "error in AddUserToGroup", False)
            myPDMStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function
#End Region
End Class
