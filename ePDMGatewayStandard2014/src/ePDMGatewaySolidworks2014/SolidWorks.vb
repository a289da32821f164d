' Builds one instance of each helper (drawing, feature, part, assembly, application, model
' document, topology) after a password check. All helpers share the base class's translation
' XmlDocument and language code. The constructor order matters: Part is created before Assembly
' and Application before Modeldoc, because each later one receives the earlier. Logging goes to a
' supplied writer, to a new timestamped file under %Temp%, or nowhere. Close drops every helper
' reference.
Imports System.Xml
Imports ePDMGatewayStandard2014.ePDMGatewaySolidworks2014
Namespace ePDMGatewaySolidworks2014
#Disable Warning IDE1006    ' Naming Styles
    Public Class SolidWorks
        Inherits SolidWorksShared
        Public mcAssembly As ePDMGatewaySolidworks2014.Assembly = Nothing
        Public mcDrawing As ePDMGatewaySolidworks2014.Drawing = Nothing
        Public mcFeature As ePDMGatewaySolidworks2014.Feature = Nothing
        Public mcModeldoc As ePDMGatewaySolidworks2014.Modeldoc = Nothing
        Public mcPart As ePDMGatewaySolidworks2014.Part = Nothing
        Public mcSolidWorks As ePDMGatewaySolidworks2014.Application = Nothing
        Public mcTopology As ePDMGatewaySolidworks2014.Topology = Nothing
        Public stLibraryVersion As String = "2013"
#Enable Warning IDE1006    ' Naming Styles
        Sub New(ByVal stPassword As String, Optional ByVal oLogFile As System.IO.StreamWriter = Nothing, Optional ByVal stLogFile As String = "")
            ' The caller's password is compared with a value decrypted by the base class using its
            ' default key. A mismatch throws before any other state is set.
            If stPassword <> DecodingText("8tNNRjuGxDpcgS4WdklmpSA/vrb87T1/", "OL") Then
                Throw New Exception("An exception has occurred. Invalid password")
            End If

#Disable Warning IDE1006    ' Naming Styles
            ' GetManifestResourceStream returns Nothing if this resource name does not match an
            ' embedded resource, and the Load call below then fails.
            Me.Resource = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("ePDMGatewayStandard2014.NLSTraduction.xml")
            Me.stLangue = Me.GetLangageWindows()
            Me.xmlNLSDoc = New XmlDocument
            ' Helpers receive the document before it is loaded. It is the same object, so the Load
            ' below fills what they were given.
            Me.mcDrawing = New ePDMGatewaySolidworks2014.Drawing(Me.xmlNLSDoc, Me.stLangue)
            Me.mcFeature = New ePDMGatewaySolidworks2014.Feature(Me.xmlNLSDoc, Me.stLangue)
            Me.mcPart = New ePDMGatewaySolidworks2014.Part(Me.xmlNLSDoc, Me.stLangue)
            Me.mcAssembly = New Assembly(Me.xmlNLSDoc, Me.mcPart, Me.stLangue)
            Me.mcSolidWorks = New ePDMGatewaySolidworks2014.Application(Me.xmlNLSDoc, Me.stLangue)
            Me.mcModeldoc = New ePDMGatewaySolidworks2014.Modeldoc(Me.xmlNLSDoc, Me.mcSolidWorks, Me.stLangue)
            Me.mcTopology = New ePDMGatewaySolidworks2014.Topology(Me.xmlNLSDoc, Me.stLangue)
#Enable Warning IDE1006    ' Naming Styles

            Me.xmlNLSDoc.Load(Me.Resource)
            Me.pLogFile = oLogFile
            ' A supplied writer takes priority. The value "NO", in any letter case, disables
            ' logging and leaves pLogFile as Nothing, so base-class log writes return False. An
            ' empty name falls back to the product name.
            If Me.pLogFile Is Nothing AndAlso stLogFile.ToUpper() <> "NO" Then
                If stLogFile = "" Then
                    stLogFile = System.Windows.Forms.Application.ProductName
                End If
                ' If file creation fails, this returns Nothing and logging stays off with no error
                ' raised.
                Me.pLogFile = myCAD_CreateLogFile(stLogFile, Me.stLibraryVersion)
            End If

        End Sub

        Sub Close()
            Try
                Me.mcAssembly = Nothing
                Me.mcDrawing = Nothing
                Me.mcFeature = Nothing
                Me.mcModeldoc = Nothing
                Me.mcPart = Nothing
                Me.mcSolidWorks = Nothing
                Me.mcTopology = Nothing
                ' Clears every helper reference and forces a collection. Any exception is
                ' swallowed, and pLogFile is not touched.
                GC.Collect()
            Catch ex As Exception

            End Try


        End Sub
        Function myCAD_CreateLogFile(Optional ByVal stName As String = "", Optional ByVal stVersion As String = "") As System.IO.StreamWriter
            Try

                If stName = "" Then stName = System.Windows.Forms.Application.ProductName

                ' Produces "<name> yyyy-MM-dd HH.mm.ss.log"; the format already uses dots instead
                ' of colons.
                Dim stFileName As String = stName & " " & Format(Date.Now, "yyyy-MM-dd HH.mm.ss") & ".log"
                stFileName = stFileName.Replace(":", ".")
                ' This removes every capital Z in the whole file name, including the name part, so
                ' "Zeta" becomes "eta".
                stFileName = stFileName.Replace("Z", "")
                Dim stPath As String = System.IO.Path.Combine(Environment.GetEnvironmentVariable("Temp"), "myCADToolsLogFiles")
                If Not System.IO.Directory.Exists(stPath) Then
                    System.IO.Directory.CreateDirectory(stPath)
                End If
                Dim stFullFile As String = System.IO.Path.Combine(stPath, stFileName)
                ' Opening with append False creates the file or truncates an existing one. The
                ' writer is then closed and reopened below in append mode with AutoFlush on.
                Dim oLogFile As New System.IO.StreamWriter(stFullFile, False)

                Dim stTitle As String = stName
                If stVersion <> "" Then
                    stTitle = stTitle & " - v " & stVersion
                Else
                    ' Without a version, the title is padded with 10 spaces.
                    stTitle = stTitle & Space(10)
                End If
                Dim stDate As String = "Date : " & DateTime.Now.ToString & " "
                oLogFile.Close()
                oLogFile = New System.IO.StreamWriter(stFullFile, True) With {.AutoFlush = True}

                oLogFile.WriteLine(stTitle)
                oLogFile.WriteLine(stDate)
                ' The separator is twice the title length; "Gateway - v 2013" has 16 characters
                ' and gives 32 dashes.
                oLogFile.WriteLine(StrDup(Len(stTitle) * 2, "-"))
                Return oLogFile
            Catch ex As Exception
                Return Nothing
            End Try

        End Function


    End Class 'Fin classe
End Namespace 'Fin namespace
#Enable Warning IDE1006    ' Naming Styles
