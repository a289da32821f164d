Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents

''' <summary>
''' What the banner and the About window share: the library's Standard, made by the banner for its
''' language, and the LoadRtf extension the About window loads its licence agreement with.
''' </summary>
Friend Module RdWpfTitleShared
    Friend rdStandard As ePDMGatewayStandard2014.Standard

    <Extension>
    Friend Sub LoadRtf(ByVal rtbBox As RichTextBox, ByVal oStream As Stream)
        Dim oRange As New TextRange(rtbBox.Document.ContentStart, rtbBox.Document.ContentEnd)
        oRange.Load(oStream, DataFormats.Rtf)
    End Sub
End Module
