' Asks for a name for the template file at _sPathTemplate and rejects a name already used in
' column 2 of the caller's template ListView. The constructor receives the path, that list, the
' item being edited (or Nothing for a new entry) and the object that supplies display texts. Load
' shows the file name, and OK closes with DialogResult.OK only after IsAlreadyDefined finds no
' clash.
Imports System.IO
Public Class frmTemplateName

    Private _sPathTemplate As String
    Private _swflvTemplates As ListView
    Private _LVitemSelected As ListViewItem
    Private _ePDMGStandard As ePDMGatewayStandard2014.Standard

    Private Sub swfbOK_Click(sender As Object, e As EventArgs) Handles swfbOK.Click

        ' On a clash, the warning is shown and the method exits without setting DialogResult, so
        ' the dialog stays open for another name.
        If IsAlreadyDefined(swftbNameTemplate.Text, _LVitemSelected) Then
            MessageBox.Show("'" & swftbNameTemplate.Text & "': " & _ePDMGStandard.mcmyCAD.Traduction2("ucTaskImportAvanced.msg007", "", "", "", "", "", ""),
                            "PDM Gateway", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Exit Sub
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub swfbCancel_Click(sender As Object, e As EventArgs) Handles swfbCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmTemplateName_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The template's file name, without its folder, is passed as the first argument when
        ' fetching the text for key frmTemplateName.upFile.Text.
        upFile.Text = _ePDMGStandard.mcmyCAD.Traduction2("frmTemplateName.upFile.Text", Path.GetFileName(_sPathTemplate), "", "", "", "", "")
        swftbNameTemplate.Focus()
    End Sub

    Public Sub New(sPathTemplate As String, swflvTemplates As ListView, LVitemSelected As ListViewItem, ePDMGStandard As ePDMGatewayStandard2014.Standard)
        InitializeComponent()
        _sPathTemplate = sPathTemplate
        _swflvTemplates = swflvTemplates
        _LVitemSelected = LVitemSelected
        _ePDMGStandard = ePDMGStandard
    End Sub

    ''' <summary>
    ''' When editing, rows whose column-2 text equals the edited item's current name are skipped, so
    ''' keeping the same name is allowed. For example, with names A and B while editing A, typing A
    ''' returns False and typing B returns True. The skip is by text, so any other row sharing that
    ''' name is skipped too. Every row needs at least three subitems.
    ''' </summary>
    Private Function IsAlreadyDefined(sNameTemplate As String, LVitemSelected As ListViewItem) As Boolean
        If LVitemSelected IsNot Nothing Then
            For Each Item As ListViewItem In _swflvTemplates.Items
                If Not Item.SubItems(2).Text = LVitemSelected.SubItems(2).Text Then
                    If Item.SubItems(2).Text = sNameTemplate Then
                        Return True
                    End If
                End If
            Next
        Else
            ' A new entry clashes with any row whose column-2 text matches.
            For Each Item As ListViewItem In _swflvTemplates.Items
                If Item.SubItems(2).Text = sNameTemplate Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function

End Class
