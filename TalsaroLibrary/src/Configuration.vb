''' <summary>
''' The settings of a program: the XML of its configuration file, the &lt;program&gt;.config found
''' beside the calling assembly as Trace finds it, read through the Xml methods (FindNode,
''' FindNodes).
''' </summary>
Public Class Configuration
    Inherits Xml

    ''' <summary>
    ''' Throws ArgumentNullException when no configuration file is found.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        OpenFile(Trace.FindTraceConfig(Nothing))
    End Sub

End Class
