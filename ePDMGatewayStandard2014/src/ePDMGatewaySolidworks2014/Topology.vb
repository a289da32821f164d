Imports System.Xml
Namespace ePDMGatewaySolidworks2014
    ''' <summary>
    ''' Topology helper of the SolidWorks facade. It shares the facade's translation document and
    ''' language like the other helpers; the facade's callers use none of its own functions yet.
    ''' </summary>
    Public Class Topology
        Inherits SolidWorksShared

        Public Sub New(ByVal xmlDoc As XmlDocument, ByVal sLangue As String)
            xmlNLSDoc = xmlDoc
            stLangue = sLangue
        End Sub

    End Class
End Namespace
