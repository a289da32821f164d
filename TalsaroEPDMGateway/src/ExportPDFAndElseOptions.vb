''' <summary>
''' This is the element type of TaskExport_ListExportPDFAndElseOptions. No field has an initializer,
''' so a new entry starts with every switch False and every name and folder Nothing.
''' </summary>
Public Class ExportPDFAndElseOptions
    ''' <summary>
    ''' Type de document afin de savoir du quels Export Pdf est sur le même fichier ou pas
    ''' </summary>

    Public ProcessType As enmtypeDoc
    Public ExtentionToCheck As String
    Public FileName As String
    Public Folder As String
    Public PDFFileName As String
    Public PDFFolder As String
    Public GenerateFile As Boolean
    Public ExportInFolder As Boolean
    Public PDFOverWriteOldVersion As Boolean
    Public DeletePDMFileAfterExport As Boolean
    Public PDFSeparateSheet As Boolean
    Public ExportInfoInXMLFile As Boolean
    Public PDFCheckConfig As Boolean
    Public PDFExport3D_OnlyHeader As Boolean ' SW part-Assembly refer array
    Public PDFExport3D_Export3D As Boolean ' SW part-Assembly refer array
End Class
