' Fills an About window from three properties that the caller sets before showing it. Text, suite
' version, license text and layout are chosen by a case-insensitive match on SuiteName. The Loaded
' handler reads the installed suite version from the 64-bit machine registry, formats it and
' stores it in stSuiteVersion, which the enhancement button later passes to the request service.
' Escape and the close button share one close path, and a left click anywhere drags the window.
' Most handlers write exceptions to the shared log rather than raising them.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.IO
Imports ePDMGatewayStandard2014

Public Class swfAbout
    ''' <summary>
    ''' The placeholder defaults show until the caller assigns real values. They must be set before
    ''' the window loads, because the Loaded handler copies them once.
    ''' </summary>
    Public Property ProductName As String = "ProductName"
    Public Property ProductVersion As String = "v####.##.##"
    Public Property SuiteName As String = "SuiteName"

    ''' <summary>
    ''' Keeps its placeholder unless the registry lookup returns a non-empty version. It is also
    ''' sent with enhancement requests.
    ''' </summary>
    Private stSuiteVersion As String = "SP##.##.##"

    Private Sub swfAbout_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Try
            swclTitle2.Content = ProductName
            swclVersion3.Content = ProductVersion

            swclSuite2.Content = SuiteName
            ' The suite name label is filled, then hidden for every suite.
            swclSuite2.Visibility = Visibility.Hidden

            Dim swStudioInfo As String = String.Empty

            ' Both sides are uppercased, so the match ignores case. Only the first two cases read
            ' the registry, so any other name leaves swStudioInfo empty.
            Select Case SuiteName.ToUpper
                Case "myCADtools".ToUpper
                    swStudioInfo = rdStandard.mcRegister.GetValue(clRegister.e_RootRegistry.LocalMachine64, "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\{3C1CA269-FF34-489C-B697-95231630D4B5}", "DisplayVersion")
                Case "SolidWatch".ToUpper
                    swStudioInfo = rdStandard.mcRegister.GetValue(clRegister.e_RootRegistry.LocalMachine64, "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\{0B8B95B5-0A9A-48C2-AD7B-07A1BC0E2A04}", "DisplayVersion")

                    swclSuite2.Foreground = New SolidColorBrush(Color.FromRgb(45, 45, 45))
                Case Else
                    swclSuite2.Foreground = New SolidColorBrush(Color.FromRgb(45, 45, 45))
            End Select

            ' An empty result, from an unmatched suite or an empty registry value, keeps the
            ' placeholder version.
            If swStudioInfo <> String.Empty Then
                stSuiteVersion = Service.FormatSPVersion(swStudioInfo)
            End If

            swclSuiteVersion3.Content = stSuiteVersion

            ' Loads the license text from an embedded RTF resource. The second and third cases
            ' share one resource, and any other suite name leaves the agreement box unloaded.
            Select Case SuiteName.ToUpper
                Case "myCADtools".ToUpper
                    Dim myStream As Stream = Nothing
                    myStream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("RD.Controls.RdWpfTitle.Contrat de licence abonnement myCADtools version setup Talsaro 02032015.rtf")
                    Me.swcLicenseAgreement.LoadRtf(myStream)
                Case "SolidWatch".ToUpper
                    Dim myStream As Stream = Nothing
                    myStream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("RD.Controls.RdWpfTitle.Contrat de licence perpétuelle version setup Talsaro 02032015.rtf")
                    Me.swcLicenseAgreement.LoadRtf(myStream)
                Case "PDM Gateway".ToUpper
                    Dim myStream As Stream = Nothing
                    myStream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("RD.Controls.RdWpfTitle.Contrat de licence perpétuelle version setup Talsaro 02032015.rtf")
                    Me.swcLicenseAgreement.LoadRtf(myStream)
            End Select
            'myCADtools
            'SolidWatch
            Select Case SuiteName.ToUpper
                ' These captions come from the translation lookup by key. The serial text is a
                ' format string that takes the serial value as its argument.
                Case "myCADtools".ToUpper
                    swcEnhancement.Content = rdStandard.mcmyCAD.Traduction("msg013", "", "", "", "", "")
                    swcRegistration.Content = rdStandard.mcmyCAD.Traduction("msg037", "", "", "", "", "")
                    swcClose.Content = rdStandard.mcmyCAD.Traduction("frmLogFiles.swfbClose.Text", "", "", "", "", "")
                    swcSWSerial.Content = String.Format(rdStandard.mcmyCAD.Traduction("msg016", "", "", "", "", ""), Service.GetSolidWorksSerial())
                    swcLicense.Content = rdStandard.mcmyCAD.Traduction("msg023", "", "", "", "", "")
                Case "SolidWatch".ToUpper
                    swcEnhancement.Content = rdStandard.mcmyCAD.Traduction("msg013", "", "", "", "", "")
                    swcRegistration.Content = rdStandard.mcmyCAD.Traduction("msg037", "", "", "", "", "")
                    swcClose.Content = rdStandard.mcmyCAD.Traduction("frmLogFiles.swfbClose.Text", "", "", "", "", "")

                    swcSWSerial.Content = String.Format(rdStandard.mcmyCAD.Traduction("msg016", "", "", "", "", ""), Service.GetSolidWorksSerial())
                    swcLicense.Content = rdStandard.mcmyCAD.Traduction("msg023", "", "", "", "", "")
                ' For this suite, registration, serial, immatriculation and suite version are
                ' hidden. The license label then takes the serial's margin, and the agreement box
                ' moves to 5 units below the immatriculation label's top, filling the freed space.
                Case "PDM Gateway".ToUpper
                    swcEnhancement.Content = rdStandard.mcmyCAD.Traduction("msg013", "", "", "", "", "")
                    swcRegistration.Visibility = Visibility.Hidden
                    swcClose.Content = rdStandard.mcmyCAD.Traduction("frmLogFiles.swfbClose.Text", "", "", "", "", "")
                    swclSuiteVersion3.Visibility = Visibility.Hidden
                    swcSWSerial.Visibility = Visibility.Hidden
                    swcImmatriculation.Visibility = Visibility.Hidden
                    swcLicense.Margin = swcSWSerial.Margin
                    swcLicenseAgreement.Margin = New Thickness(swcLicenseAgreement.Margin.Left, swcImmatriculation.Margin.Top + 5, swcLicenseAgreement.Margin.Right, swcLicenseAgreement.Margin.Bottom)
            End Select
        Catch ex As Exception
            ' Any failure skips the remaining setup, so controls not yet reached keep their
            ' designer values.
            rdStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub swcClose_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles swcClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            rdStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub ToolWindow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.Key
                Case Key.Escape
                    ' Reuses the button handler, so Escape and Close behave the same. Nothing is
                    ' passed for the event args, which that handler does not read.
                    Call swcClose_Click(swcClose, Nothing)
            End Select
        Catch ex As Exception
            rdStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub ToolWindow_MouseLeftButtonDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Me.MouseLeftButtonDown
        Try
            ' DragMove throws if the left button is no longer pressed, and that exception is
            ' caught and logged here.
            Me.DragMove()
        Catch ex As Exception
            rdStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub swcEnhancement_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles swcEnhancement.Click
        ' Passes the suite version as resolved at load, which is either the formatted registry
        ' value or the placeholder.
        Service.CreateRequest(ProductName, ProductVersion, SuiteName, stSuiteVersion)
    End Sub

    Private Sub swcRegistration_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles swcRegistration.Click
        Service.RegistrationsShow(SuiteName, False)
    End Sub

End Class
