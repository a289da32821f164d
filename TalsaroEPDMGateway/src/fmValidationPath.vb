''' <summary>
''' Shows a modal window with a three-column list and translated headers, labels, buttons and title,
''' and reports the user's choice as OK or Cancel. loadData must be called before showing: it stores
''' the Standard object, adds the columns at widths 200, 300 and 300, sets the texts and restores
''' the saved window state through GetFormState3. Both buttons save that state through
''' SaveFormState2 before closing, so the layout carries over to the next opening. SelectFolderID
''' and SelectFolderName are never set by this class.
''' </summary>
Public Class fmValidationPath
    Private _SelectFolderID As String
    Private _SelectFolderName As String
    Private myPDMStandard As ePDMGatewayStandard2014.Standard

    Public Property SelectFolderID As String
        Get
            Return _SelectFolderID
        End Get
        Set(value As String)
            _SelectFolderID = value
        End Set
    End Property

    Public Property SelectFolderName As String
        Get
            Return _SelectFolderName
        End Get
        Set(value As String)
            _SelectFolderName = value
        End Set
    End Property

    Public Function loadData(ByVal _myStandard As ePDMGatewayStandard2014.Standard) As Boolean

        ' Any exception is swallowed, so a failure partway leaves the later labels untranslated
        ' and the function still returns False.
        Try
            ' Assigned first because the translations below and both button handlers go through
            ' this object.
            myPDMStandard = _myStandard

            'Traduction des libellés
            swflvInfo.Columns.Add(myPDMStandard.mcmyCAD.Traduction("msg266", "", "", "", "", ""), 200)
            swflvInfo.Columns.Add(myPDMStandard.mcmyCAD.Traduction("msg268", "", "", "", "", ""), 300)
            swflvInfo.Columns.Add(myPDMStandard.mcmyCAD.Traduction("msg267", "", "", "", "", ""), 300)

            swfbApply.Text = myPDMStandard.mcmyCAD.Traduction("btnOK.Text", "", "", "", "", "")
            swfbCancel.Text = myPDMStandard.mcmyCAD.Traduction("msg254", "", "", "", "", "")
            swflInfo.Text = myPDMStandard.mcmyCAD.Traduction("msg269", "", "", "", "", "")
            swflPublicationError.Text = myPDMStandard.mcmyCAD.Traduction("msg271", "", "", "", "", "")
            swflPublicationOk.Text = myPDMStandard.mcmyCAD.Traduction("msg270", "", "", "", "", "")
            Me.Text = myPDMStandard.mcmyCAD.Traduction("msg272", "", "", "", "", "")

            ' The window state is restored after the texts are set, with the same False and
            ' empty-string arguments that both button handlers pass to SaveFormState2.
            myPDMStandard.mcControl.GetFormState3(Me, False, "", "", "", "")
        Catch ex As Exception

        End Try
    End Function

    Private Sub swffExportvDoc_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub swfbApply_Click(sender As Object, e As EventArgs) Handles swfbApply.Click

        ' DialogResult is set first so ShowDialog returns OK once Close runs.
        Me.DialogResult = DialogResult.OK
        myPDMStandard.mcControl.SaveFormState2(Me, False, "", "", "", "")
        Close()

    End Sub

    Private Sub swfbCancel_Click(sender As Object, e As EventArgs) Handles swfbCancel.Click
        Me.DialogResult = DialogResult.Cancel
        ' Cancel also saves the window state, so it is kept whichever of the two buttons closes
        ' the dialog.
        myPDMStandard.mcControl.SaveFormState2(Me, False, "", "", "", "")
        Close()
    End Sub

    Private Sub swflvInfo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles swflvInfo.SelectedIndexChanged

    End Sub
End Class
