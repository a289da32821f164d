' Lets a user view and edit an ExportPDFAndElseOptions object through form controls. loadData
' keeps a reference to the object and copies each option into a control. StoreData then writes the
' controls back into that same object and returns it, so loadData has to run first.
' swfcbType_SelectedIndexChanged reacts to the type selection and to the generate checkbox by
' switching tabs and by showing or enabling the 2D or 3D option panels.
Partial Public Class frmAttachedFiles

    ''' <summary>
    ''' Set only by loadData; StoreData changes and returns this same instance rather than a new
    ''' one.
    ''' </summary>
    Private Attachedoptions As ExportPDFAndElseOptions
    ''' <summary>
    ''' Handles both the type list and the generate checkbox, so the panels' enabled state follows
    ''' the checkbox whichever control changes; an index outside 0 to 2 leaves everything as it was.
    ''' </summary>
    Private Sub swfcbType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles swfcbType.SelectedIndexChanged, swfcbGeneratePDF.CheckedChanged
        Select Case swfcbType.SelectedIndex
            Case 0
                tbOptions.SelectedTab = TabPage1
                p2DOptions.Visible = True
                p3DOptions.Visible = False
                p2DOptions.Enabled = swfcbGeneratePDF.Checked
                p3DOptions.Enabled = swfcbGeneratePDF.Checked
            Case 1
                tbOptions.SelectedTab = TabPage1
                p2DOptions.Visible = False
                p3DOptions.Visible = True
                p2DOptions.Enabled = swfcbGeneratePDF.Checked
                p3DOptions.Enabled = swfcbGeneratePDF.Checked
            ' The third type only switches to TabPage2 and leaves the panels' visibility and
            ' enabled state unchanged.
            Case 2
                tbOptions.SelectedTab = TabPage2
        End Select
    End Sub

    Private Sub frmAttachedFiles_Load(sender As Object, e As EventArgs) Handles Me.Load
    End Sub

    Public Function loadData(ByVal _Attachedoptions As ExportPDFAndElseOptions) As Boolean
        Me.Attachedoptions = _Attachedoptions
        ' Setting the index raises the change handler, and the next line's Checked assignment
        ' raises it again when the value differs, so the panels end in step with the loaded
        ' options.
        swfcbType.SelectedIndex = Attachedoptions.ProcessType
        swfcbGeneratePDF.Checked = Attachedoptions.GenerateFile
        swfcbSearchPDF.Checked = Not Attachedoptions.GenerateFile
        ucfPDFName.TextValue = Attachedoptions.PDFFileName
        ucfPDFFolder.TextValue = Attachedoptions.PDFFolder
        ucfName.TextValue = Attachedoptions.FileName
        ucfFolder.TextValue = Attachedoptions.Folder
        swftExtentionToCheck.Text = Attachedoptions.ExtentionToCheck
        swfExportInXML.Checked = Attachedoptions.ExportInfoInXMLFile
        swfExportInXML.Checked = Attachedoptions.ExportInfoInXMLFile
        swfcbExportOutOfVault.Checked = Attachedoptions.ExportInFolder
        swfcbOverWriteOldVersion.Checked = Attachedoptions.PDFOverWriteOldVersion
        swfcbPDFCheckConfig.Checked = Attachedoptions.PDFCheckConfig
        swfcbGenerateMultiSheet.Checked = Attachedoptions.PDFSeparateSheet
        swfcbSaveFormatPDF3D.Checked = Attachedoptions.PDFExport3D_Export3D
        swfcbSave3DPDFHeader.Checked = Attachedoptions.PDFExport3D_OnlyHeader
        swfcbDeleteFile.Checked = Attachedoptions.DeletePDMFileAfterExport
        Return True
    End Function

    Public Function StoreData() As ExportPDFAndElseOptions
        Attachedoptions.ProcessType = swfcbType.SelectedIndex
        Attachedoptions.GenerateFile = swfcbGeneratePDF.Checked
        ' This later assignment decides the stored value: GenerateFile ends as the opposite of the
        ' search checkbox, so a checked search box gives False whatever swfcbGeneratePDF shows.
        Attachedoptions.GenerateFile = Not swfcbSearchPDF.Checked
        Attachedoptions.PDFFileName = ucfPDFName.TextValue
        Attachedoptions.PDFFolder = ucfPDFFolder.TextValue
        Attachedoptions.FileName = ucfName.TextValue
        Attachedoptions.Folder = ucfFolder.TextValue
        Attachedoptions.ExtentionToCheck = swftExtentionToCheck.Text
        Attachedoptions.ExportInfoInXMLFile = swfExportInXML.Checked
        Attachedoptions.ExportInFolder = swfcbExportOutOfVault.Checked
        Attachedoptions.PDFOverWriteOldVersion = swfcbOverWriteOldVersion.Checked
        Attachedoptions.PDFCheckConfig = swfcbPDFCheckConfig.Checked
        Attachedoptions.PDFSeparateSheet = swfcbGenerateMultiSheet.Checked
        Attachedoptions.PDFExport3D_Export3D = swfcbSaveFormatPDF3D.Checked
        Attachedoptions.PDFExport3D_OnlyHeader = swfcbSave3DPDFHeader.Checked
        Attachedoptions.DeletePDMFileAfterExport = swfcbDeleteFile.Checked
        Return Attachedoptions
    End Function

End Class
