Imports System.Windows
Imports System.Windows.Input

''' <summary>
''' Banner across the top of the add-in's setup pages: the product title and version, a help button,
''' shown when mcShowHelp, that opens help topic mcHelpTitle in language mcLanguage, and the About
''' window on a click on the title.
''' </summary>
Public Class UserControlTitle

    Public Property mcTitle As String
        Get
            Return CStr(swclTitle.Content)
        End Get
        Set(value As String)
            swclTitle.Content = value
        End Set
    End Property

    Public Property mcVersion As String
        Get
            Return CStr(swclVersion.Content)
        End Get
        Set(value As String)
            swclVersion.Content = value
        End Set
    End Property

    ''' <summary>
    ''' Help-topic key, e.g. "OptionsExport"; the pages switch it when their mode changes.
    ''' </summary>
    Public Property mcHelpTitle As String = ""

    Public Property mcShowHelp As Boolean
        Get
            Return swcHelp.Visibility = Visibility.Visible
        End Get
        Set(value As Boolean)
            swcHelp.Visibility = If(value, Visibility.Visible, Visibility.Hidden)
        End Set
    End Property

    ''' <summary>
    ''' clmyCAD.e_Languages as an Integer (-1 Windows culture, 0 French, 1 English, 2 German).
    ''' </summary>
    Public Property mcLanguage As Integer = -1

    ''' <summary>
    ''' rdStandard follows the language of the banner last used.
    ''' </summary>
    Private Sub SetStandard()
        If rdStandard Is Nothing OrElse rdStandard.inLanguage <> mcLanguage Then
            rdStandard = New ePDMGatewayStandard2014.Standard("FARO2013", mcLanguage)
            rdStandard.mcmyCAD.LoadXml("NLSRdWpfTitle.xml")
        End If
    End Sub

    Private Sub swcHelp_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles swcHelp.Click
        SetStandard()
        rdStandard.mcmyCAD.ShowHelp("", mcHelpTitle)
    End Sub

    Private Sub swclTitle_MouseLeftButtonUp(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles swclTitle.MouseLeftButtonUp
        SetStandard()
        Dim oAbout As New swfAbout With {.ProductName = mcTitle, .ProductVersion = mcVersion, .SuiteName = mcTitle}
        oAbout.ShowDialog()
    End Sub
End Class
