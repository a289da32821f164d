' Helper routines for a SolidWorks drawing: moving between sheets, finding the part or assembly
' documents its views show, and classifying a sheet's paper size. They also locate views, measure
' tables, duplicate sheets and export table annotations to CSV files. Navigation relies on the
' active-sheet state held by SolidWorks: ActivateSheet and GetNextSheet change which sheet is
' current, and GetFirstView then walks only that sheet's views. For that reason the export and
' reference-collecting methods activate each sheet before reading its views.
' GetReferencedViewDocument resolves a view to its model, opening it silently when needed, and the
' reference-collecting methods call it. Errors are logged through ralreTia_WriteErrInLog and
' become Nothing, a default value or a partial result rather than an exception.
Imports System.IO

Namespace ePDMGatewaySolidworks2014
''' <summary>
''' Classe de gestion de plan SW
''' </summary>
Public Class Drawing
    Inherits SolidWorksShared

    ''' <summary>
    ''' No drawing is held by the instance; each method takes its document as a parameter.
    ''' </summary>
    Sub New(ByVal xmlDoc As Xml.XmlDocument, ByVal sLangue As String)
        xmlNLSDoc = xmlDoc
        stLangue = sLangue
    End Sub

    ''' <summary>
    ''' Procédure permettant d'activer la première mise en page
    ''' </summary>
    ''' <param name="swDraw">Document</param>
    Public Sub ActivateFirstSheet(ByRef swDraw As Global.SolidWorks.Interop.sldworks.DrawingDoc)
        Dim vSheetNames As Object
        Dim stSheetName As String

        Try
            vSheetNames = swDraw.GetSheetNames()
            ' Takes the first entry of the sheet name array; if there is none, the index throws
            ' and the error is only logged.
            stSheetName = CType(vSheetNames, String())(0)
            swDraw.ActivateSheet(stSheetName)

        Catch ex As Exception

            '' Log Err
            ralreTia_WriteErrInLog(ex, Err)

        End Try

    End Sub

    ''' <summary>
    ''' Procédure permettant d'activer une mise en page par son numéro
    ''' </summary>
    ''' <param name="swDraw">Document</param>
    ''' <param name="inCpte">Numéro de la mise en page</param>
    Public Function ActivateSheet(ByRef swDraw As Global.SolidWorks.Interop.sldworks.DrawingDoc, ByRef inCpte As Integer) As Global.SolidWorks.Interop.sldworks.Sheet
        Dim swSheet As Global.SolidWorks.Interop.sldworks.Sheet

        Try

            Dim vSheetNames As Object
            Dim stSheetName As String

            ' inCpte is 1-based: 1 activates the first name from GetSheetNames. A value above the
            ' sheet count returns Nothing at once; 0 or less makes the index below fail, which is
            ' logged and also gives Nothing.
            If (inCpte > swDraw.GetSheetCount) Then Return Nothing

            vSheetNames = swDraw.GetSheetNames()
            stSheetName = CType(vSheetNames, String())(inCpte - 1)
            swDraw.ActivateSheet(stSheetName)

            ' The sheet is read back after activation, so the result is whatever SolidWorks made
            ' current.
            swSheet = CType(swDraw.GetCurrentSheet(), Global.SolidWorks.Interop.sldworks.Sheet)

        Catch ex As Exception
            '' Log Err
            ralreTia_WriteErrInLog(ex, Err)
            swSheet = Nothing
        End Try

        Return swSheet

    End Function

    ''' <summary>
    ''' Procédure permettant de récupérer la mise en page suivante
    ''' </summary>
    ''' <param name="swDraw">Document</param>
    Public Function GetNextSheet(ByRef swDraw As Global.SolidWorks.Interop.sldworks.DrawingDoc) As Global.SolidWorks.Interop.sldworks.Sheet
        Dim swSheet As Global.SolidWorks.Interop.sldworks.Sheet

        Try
            Dim stSheetName As String

            ' The current name is saved to detect the end of the list: if SheetNext leaves the
            ' same sheet current, the names match and Nothing is returned.
            stSheetName = CType(swDraw.GetCurrentSheet(), Global.SolidWorks.Interop.sldworks.Sheet).GetName()
            swDraw.SheetNext()
            swSheet = CType(swDraw.GetCurrentSheet(), Global.SolidWorks.Interop.sldworks.Sheet)

            If swSheet.GetName = stSheetName Then Return Nothing
        Catch ex As Exception
            '' Log Err
            ralreTia_WriteErrInLog(ex, Err)
            swSheet = Nothing
        End Try

        Return swSheet

    End Function

    ''' <summary>
    ''' Procédure permettant de récupérer un document à partir d'une vue de mise en page
    ''' </summary>
    ''' <param name="g_swApp">Solidworks</param>
    ''' <param name="swView">Vue de mise en page</param>
    Public Function GetReferencedViewDocument(ByVal g_swApp As Global.SolidWorks.Interop.sldworks.SldWorks, ByVal swView As Global.SolidWorks.Interop.sldworks.View) As Global.SolidWorks.Interop.sldworks.ModelDoc2
        Dim swREfDraw As Global.SolidWorks.Interop.sldworks.ModelDoc2

        Try
            ' A model already loaded is used as is; the file is opened from the name stored in the
            ' view only when ReferencedDocument is Nothing.
            swREfDraw = swView.ReferencedDocument
            Dim stRefConfig As String = swView.ReferencedConfiguration

            If (swREfDraw Is Nothing) Then

                Dim intDocType As Global.SolidWorks.Interop.swconst.swDocumentTypes_e
                Dim intOpenDocErrors, intOpenDocWarnings As Integer

                Dim stRefDraw As String = swView.GetReferencedModelName
                ' The document type comes from the last three letters of the name in upper case: a
                ' name ending in .SLDPRT gives PRT and .SLDASM gives ASM; any other ending leaves
                ' intDocType at its default value.
                Dim stExt As String = UCase(Right(stRefDraw, 3))

                Select Case stExt
                    Case "PRT"
                        intDocType = Global.SolidWorks.Interop.swconst.swDocumentTypes_e.swDocPART
                    Case "ASM"
                        intDocType = Global.SolidWorks.Interop.swconst.swDocumentTypes_e.swDocASSEMBLY
                End Select

                ' The model is opened silently in the view's referenced configuration; if the open
                ' gives Nothing, the ShowConfiguration2 call below throws, and the method logs and
                ' returns Nothing.
                swREfDraw = g_swApp.OpenDoc6(stRefDraw, intDocType, Global.SolidWorks.Interop.swconst.swOpenDocOptions_e.swOpenDocOptions_Silent, stRefConfig, intOpenDocErrors, intOpenDocWarnings)

            End If

            ' Shows the configuration the view references, so the model matches what the drawing
            ' displays, whether it was already loaded or just opened.
            swREfDraw.ShowConfiguration2(stRefConfig)

        Catch ex As Exception

            '' Log Err
            ralreTia_WriteErrInLog(ex, Err)
            swREfDraw = Nothing

        End Try

        Return swREfDraw

    End Function

    ''' <summary>
    ''' Procédure permettant de récupérer la pièce ou l'assemblage associé à un plan
    ''' </summary>
    ''' <param name="g_swApp">Solidworks</param>
    ''' <param name="swDraw">Document</param>
    Public Function GetReferencedDrawDocument(ByVal g_swApp As Global.SolidWorks.Interop.sldworks.SldWorks, ByVal swDraw As Global.SolidWorks.Interop.sldworks.DrawingDoc, ByRef stConfiguration As String) As Global.SolidWorks.Interop.sldworks.ModelDoc2
        Dim swREfDraw As Global.SolidWorks.Interop.sldworks.ModelDoc2

        Dim swView As Global.SolidWorks.Interop.sldworks.View

        Try
            swView = CType(swDraw.GetFirstView(), Global.SolidWorks.Interop.sldworks.View)
            ' In the SolidWorks API the first entry from GetFirstView is the sheet itself, so this
            ' second entry is the first drawing view. Only that view's model is returned, and a
            ' sheet with no drawing views gives Nothing.
            swView = CType(swView.GetNextView(), Global.SolidWorks.Interop.sldworks.View)

            If swView Is Nothing Then Return Nothing

            swREfDraw = GetReferencedViewDocument(g_swApp, swView)

            If Not swREfDraw Is Nothing Then
                ' stConfiguration is written only on success; otherwise it keeps the value the
                ' caller passed in.
                stConfiguration = swView.ReferencedConfiguration
                Return swREfDraw
            End If

            Return Nothing

        Catch ex As Exception
            '' Log Err
            ralreTia_WriteErrInLog(ex, Err)
            swREfDraw = Nothing

        End Try

        Return swREfDraw

    End Function

    ''' <summary>
    ''' Procédure permettant de récupérer les pièces et assemblages associés à un plan
    ''' </summary>
    Public Function GetAllReferencedDrawDocument(ByVal g_swApp As Global.SolidWorks.Interop.sldworks.SldWorks, ByVal swDraw As Global.SolidWorks.Interop.sldworks.DrawingDoc) As Microsoft.VisualBasic.Collection
        Dim swREfDraw As Global.SolidWorks.Interop.sldworks.ModelDoc2
        Dim swSheet As Global.SolidWorks.Interop.sldworks.Sheet
        Dim swView As Global.SolidWorks.Interop.sldworks.View
        Dim stCurrentSheet As String
        Dim clReferences As New Microsoft.VisualBasic.Collection

        Try

            ' The active sheet's name is kept so it can be reactivated after the walk; if an
            ' exception ends the walk early, that step is skipped and another sheet may stay
            ' active.
            stCurrentSheet = CType(swDraw.GetCurrentSheet(), Global.SolidWorks.Interop.sldworks.Sheet).GetName()

            ActivateFirstSheet(swDraw)
            swSheet = CType(swDraw.GetCurrentSheet(), Global.SolidWorks.Interop.sldworks.Sheet)

            Do
                ' Here the first entry, the sheet itself, is resolved too, and the inner loop then
                ' goes through every view of the sheet.
                swView = CType(swDraw.GetFirstView(), Global.SolidWorks.Interop.sldworks.View)

                Do
                    If Not swView Is Nothing Then
                        swREfDraw = GetReferencedViewDocument(g_swApp, swView)
                        ' Keys are lower-cased full paths, so a model shown in several views or
                        ' sheets is added once, whatever the letter case of its path.
                        If (Not swREfDraw Is Nothing AndAlso Not clReferences.Contains(swREfDraw.GetPathName.ToLower)) Then
                            clReferences.Add(swREfDraw, swREfDraw.GetPathName.ToLower)
                        End If
                    End If
                    swView = CType(swView.GetNextView(), Global.SolidWorks.Interop.sldworks.View)
                Loop While Not swView Is Nothing

                ' GetNextSheet gives Nothing once SheetNext stays on the same sheet, which ends
                ' the outer loop after the last sheet.
                swSheet = GetNextSheet(swDraw)

            Loop While Not swSheet Is Nothing

            swDraw.ActivateSheet(stCurrentSheet)

        Catch ex As Exception
            '' Log Err
            ralreTia_WriteErrInLog(ex, Err)

        End Try

        Return clReferences

    End Function

    ''' <summary>
    ''' Procédure permettant de renvoyer le format du plan
    ''' </summary>
    ''' <param name="swSheet">Mise en page</param>
    Public Function GetFormat(ByVal swSheet As Global.SolidWorks.Interop.sldworks.Sheet) As Global.SolidWorks.Interop.swconst.swDwgPaperSizes_e

        Dim vProperties As Object
        Dim dProperties() As Double
        Dim intType As Long
        Dim dWidth As Double
        Dim dHeight As Double
        Dim dTolerance As Double = 2

        Try
            ' On exception the function ends without a Return, so the caller gets the enum's
            ' default value.
            vProperties = swSheet.GetProperties

            dProperties = CType(vProperties, Double())

            ' Index 0 holds the sheet's paper size code, and indexes 5 and 6 hold the width and
            ' height used by the fallback tests below.
            intType = dProperties(0)
            dWidth = dProperties(5)
            dHeight = dProperties(6)

            ' A standard A0–A4 code is returned directly; any other code falls through to matching
            ' by measured width and height.
            Select Case intType
                Case Global.SolidWorks.Interop.swconst.swDwgPaperSizes_e.swDwgPaperA4size
                    Return Global.SolidWorks.Interop.swconst.swDwgPaperSizes_e.swDwgPaperA4size

                Case Global.SolidWorks.Interop.swconst.swDwgPaperSizes_e.swDwgPaperA4sizeVertical
                    Return Global.SolidWorks.Interop.swconst.swDwgPaperSizes_e.swDwgPaperA4sizeVertical

                Case Global.SolidWorks.Interop.swconst.swDwgPaperSizes_e.swDwgPaperA3size
                    Return Global.SolidWorks.Interop.swconst.swDwgPaperSizes_e.swDwgPaperA3size

                Case Global.SolidWorks.Interop.swconst.swDwgPaperSizes_e.swDwgPaperA2size
                    Return Global.SolidWorks.Interop.swconst.swDwgPaperSizes_e.swDwgPaperA2size

                Case Global.SolidWorks.Interop.swconst.swDwgPaperSizes_e.swDwgPaperA1size
                    Return Global.SolidWorks.Interop.swconst.swDwgPaperSizes_e.swDwgPaperA1size

                Case Global.SolidWorks.Interop.swconst.swDwgPaperSizes_e.swDwgPaperA0size
                    Return Global.SolidWorks.Interop.swconst.swDwgPaperSizes_e.swDwgPaperA0size

            End Select

            '210
            If dWidth >= 210 - dTolerance AndAlso dWidth <= 210 + dTolerance Then
                ' Each test accepts a band of ±dTolerance around the nominal value, e.g. widths
                ' from 208 to 212 match 210; a width in that band gives portrait A4 whatever the
                ' height.
                Return Global.SolidWorks.Interop.swconst.swDwgPaperSizes_e.swDwgPaperA4sizeVertical
            End If

            '297
            If dWidth >= 297 - dTolerance AndAlso dWidth <= 297 + dTolerance Then
                ' Width near 297: a height near 210 gives landscape A4 and a height near 420 gives
                ' A3. Any other height returns Nothing, which for this enum return type is its
                ' default value, not the user-defined size.
                If dHeight >= 210 - dTolerance AndAlso dHeight <= 210 + dTolerance Then
                    Return Global.SolidWorks.Interop.swconst.swDwgPaperSizes_e.swDwgPaperA4size
                End If
                If dHeight >= 420 - dTolerance AndAlso dHeight <= 420 + dTolerance Then
                    Return Global.SolidWorks.Interop.swconst.swDwgPaperSizes_e.swDwgPaperA3size
                End If
                Return Nothing
            End If

            '420
            If dWidth >= 420 - dTolerance AndAlso dWidth <= 420 + dTolerance Then
                ' The following width bands each pair with two heights in the same way, e.g. width
                ' 421 and height 296 fall in 418..422 and 295..299 and give A3.
                If dHeight >= 297 - dTolerance AndAlso dHeight <= 297 + dTolerance Then
                    Return Global.SolidWorks.Interop.swconst.swDwgPaperSizes_e.swDwgPaperA3size
                End If
                If dHeight >= 594 - dTolerance AndAlso dHeight <= 594 + dTolerance Then
                    Return Global.SolidWorks.Interop.swconst.swDwgPaperSizes_e.swDwgPaperA2size
                End If
                Return Nothing
            End If

            '594
            If dWidth >= 594 - dTolerance AndAlso dWidth <= 594 + dTolerance Then
                If dHeight >= 420 - dTolerance AndAlso dHeight <= 420 + dTolerance Then
                    Return Global.SolidWorks.Interop.swconst.swDwgPaperSizes_e.swDwgPaperA2size
                End If
                If dHeight >= 840 - dTolerance AndAlso dHeight <= 840 + dTolerance Then
                    Return Global.SolidWorks.Interop.swconst.swDwgPaperSizes_e.swDwgPaperA1size
                End If
                Return Nothing
            End If

            '840
            If dWidth >= 840 - dTolerance AndAlso dWidth <= 840 + dTolerance Then
                If dHeight >= 594 - dTolerance AndAlso dHeight <= 594 + dTolerance Then
                    Return Global.SolidWorks.Interop.swconst.swDwgPaperSizes_e.swDwgPaperA1size
                End If
                If dHeight >= 1188 - dTolerance AndAlso dHeight <= 1188 + dTolerance Then
                    Return Global.SolidWorks.Interop.swconst.swDwgPaperSizes_e.swDwgPaperA0size
                End If
                Return Nothing
            End If

            '1188
            If dWidth >= 1188 - dTolerance AndAlso dWidth <= 1188 + dTolerance Then
                Return Global.SolidWorks.Interop.swconst.swDwgPaperSizes_e.swDwgPaperA0size
            End If

            ' Only a width outside every band reaches this line; a width inside a band with an
            ' unmatched height has already returned Nothing.
            Return Global.SolidWorks.Interop.swconst.swDwgPaperSizes_e.swDwgPapersUserDefined


        Catch ex As Exception

            '' Log Err
            ralreTia_WriteErrInLog(ex, Err)

        End Try

    End Function

    ''' <summary>
    ''' Procédure permettant de récupérer la dernière vue de la mise en page
    ''' </summary>
    ''' <param name="swDraw">Document</param>
    Public Function GetLastView(ByVal swDraw As Global.SolidWorks.Interop.sldworks.DrawingDoc) As Global.SolidWorks.Interop.sldworks.View

        Dim swView As Global.SolidWorks.Interop.sldworks.View
        Dim swLastView As Global.SolidWorks.Interop.sldworks.View

        Try
            swLastView = Nothing
            ' If GetFirstView gives Nothing, the GetNextView call throws, the error is logged and
            ' Nothing is returned. Because the first entry is the sheet itself, a sheet with no
            ' drawing views returns the sheet's own view.
            swView = CType(swDraw.GetFirstView(), Global.SolidWorks.Interop.sldworks.View)

            Do
                swLastView = swView
                swView = CType(swView.GetNextView(), Global.SolidWorks.Interop.sldworks.View)
            Loop While Not swView Is Nothing

            Return swLastView

        Catch ex As Exception

            '' Log Err
            ralreTia_WriteErrInLog(ex, Err)

        End Try
    End Function


    ''' <summary>
    ''' Procédure permettant de récupérer la hauteur et la longueur d'un tableau
    ''' </summary>
    ''' <param name="swTable">Tableau</param>
    Public Function GetTableAnnotationSize(ByRef swTable As Global.SolidWorks.Interop.sldworks.TableAnnotation) As Double()

        Dim dHeight As Double = 0
        Dim dWidth As Double = 0
        Dim inRows As Integer
        Dim inColumns As Integer
        Dim intCpte As Integer

        Try
            inRows = swTable.RowCount
            inColumns = swTable.ColumnCount

            ' Rows and columns are counted from 1 but indexed from 0 by the API, hence intCpte -
            ' 1; a table with no rows or columns gives {0, 0}.
            For intCpte = 1 To inRows
                dHeight = dHeight + swTable.GetRowHeight(intCpte - 1)
            Next

            For intCpte = 1 To inColumns
                dWidth = dWidth + swTable.GetColumnWidth(intCpte - 1)
            Next

            ' Width comes first and height second; on error Nothing is returned.
            Return New Double() {dWidth, dHeight}

        Catch ex As Exception

            '' Log Err
            ralreTia_WriteErrInLog(ex, Err)

        End Try

    End Function

    ''' <summary>
    ''' Procédure permettant de récupérer la vue située sous le point d'insertion
    ''' </summary>
    ''' <param name="swdoc">Document à gérer</param>
    Public Function Drawing_View_GetActiveViewByPickPoint(ByVal swdoc As Global.SolidWorks.Interop.sldworks.ModelDoc2) As Global.SolidWorks.Interop.sldworks.View

        Try

            If swdoc Is Nothing Then Return Nothing

            ' A document that is not a drawing fails this cast, and the exception is logged and
            ' turns into Nothing.
            Dim swDraw As Global.SolidWorks.Interop.sldworks.DrawingDoc = CType(swdoc, Global.SolidWorks.Interop.sldworks.DrawingDoc)

            ' The first two entries of the insertion point are its x and y, compared below with
            ' each view's outline.
            Dim vViewPickPoint As Double() = CType(swDraw.GetInsertionPoint(), Double())

            Dim swView As Global.SolidWorks.Interop.sldworks.View

            swView = CType(swDraw.GetFirstView(), Global.SolidWorks.Interop.sldworks.View)

            'Vue activée
            swView = CType(swView.GetNextView(), Global.SolidWorks.Interop.sldworks.View)

            ' Views are tested in sheet order and the first whose outline contains the point is
            ' returned, so where outlines overlap the earlier view wins.
            Do
                'N'a pas sélectionné une vue
                If (swView Is Nothing) Then
                    Return Nothing
                End If

                ' The outline is read as xmin, ymin, xmax, ymax. The tests are strict, so a point
                ' exactly on an edge counts as outside, e.g. x equal to xmin never matches.
                Dim vPickedView As Double() = CType(swView.GetOutline(), Double())

                'Test si le curseur (Txt Point d'application) est a l'interieur du gabarit
                If ((vPickedView(0) < vViewPickPoint(0)) AndAlso (vViewPickPoint(0) < vPickedView(2)) AndAlso (vPickedView(1) < vViewPickPoint(1)) AndAlso (vViewPickPoint(1) < vPickedView(3))) Then
                    Return swView
                Else 'prend prochaine vue
                    swView = CType(swView.GetNextView(), Global.SolidWorks.Interop.sldworks.View)
                End If

            Loop While Not swView Is Nothing


            Return Nothing

        Catch ex As Exception

            '' Log Err
            ralreTia_WriteErrInLog(ex, Err)
        End Try

    End Function

    ''' <summary>
    ''' Procédure permettant de dupliquer une page 
    ''' </summary>
    ''' <param name="swDraw">Document à gérer</param>
    ''' <param name="swSheet">Mise en page à dupliquer</param>
    ''' <param name="stNewName">Nouveau nom de la mise en page</param>
    Public Function DuplicateSheet(ByVal swDraw As Global.SolidWorks.Interop.sldworks.DrawingDoc, Optional ByVal swSheet As Global.SolidWorks.Interop.sldworks.Sheet = Nothing, Optional ByVal stNewName As String = "") As Global.SolidWorks.Interop.sldworks.Sheet

        Try

            ' Without a sheet argument the active sheet is duplicated.
            If swSheet Is Nothing Then swSheet = CType(swDraw.GetCurrentSheet(), Global.SolidWorks.Interop.sldworks.Sheet)
            Dim swModel As Global.SolidWorks.Interop.sldworks.ModelDoc2 = CType(swDraw, Global.SolidWorks.Interop.sldworks.ModelDoc2)


            ' The selection is cleared first so that only the named sheet is copied; SelectByID2
            ' with type SHEET selects it by name.
            swModel.ClearSelection2(True)
            swModel.Extension.SelectByID2(swSheet.GetName(), "SHEET", 0, 0, 0, False, 0, Nothing, 0)
            swModel.EditCopy()
            ' The copied sheet is pasted back into the same drawing as a new sheet.
            swDraw.PasteSheet(1, 2)

            ' Without a new name the source sheet is returned, not the pasted copy; with a name,
            ' whichever sheet is current after the paste is renamed and returned.
            If stNewName <> "" Then
                swSheet = CType(swDraw.GetCurrentSheet, Global.SolidWorks.Interop.sldworks.Sheet)
                swSheet.SetName(stNewName)
            End If

            Return swSheet

        Catch ex As Exception

            '' Log Err
            ralreTia_WriteErrInLog(ex, Err)

        End Try

        Return Nothing

    End Function


    ''' <summary>
    ''' Procédure permettant d'exporter les nomenclatures associées à un plan dans un dossier
    ''' </summary>
    ''' <param name="swDraw">Document à gérer</param>
    ''' <param name="stFolderName">Chemin du dossier</param>
    Public Function ExportBomTable(ByVal swDraw As Global.SolidWorks.Interop.sldworks.DrawingDoc, ByVal stFolderName As String) As Integer

        Dim intCount As Integer = 0

        Try

            Dim inSheets As Integer
            Dim inTables As Integer
            Dim stBomPNTable As String
            Dim stFileName As String

            Dim swSheet As Global.SolidWorks.Interop.sldworks.Sheet = Nothing
            Dim swView As Global.SolidWorks.Interop.sldworks.View = Nothing
            Dim vTableAnnotations As Array


            ' Files are named from the drawing's file name without folder or extension, e.g. a
            ' drawing saved as P100.SLDDRW gives P100.
            stFileName = IO.Path.GetFileNameWithoutExtension(CType(swDraw, Global.SolidWorks.Interop.sldworks.ModelDoc2).GetPathName())

            inSheets = swDraw.GetSheetCount

            For i = 1 To inSheets

                ' Each sheet is activated in turn because GetFirstView reads the current sheet
                ' only; the last sheet stays active afterwards.
                swSheet = Me.ActivateSheet(swDraw, i)

                swView = CType(swDraw.GetFirstView, Global.SolidWorks.Interop.sldworks.View)

                ' Prefix for this sheet's files, e.g. P100-Sheet1- inside stFolderName; the table
                ' number and .csv are appended, giving P100-Sheet1-1.csv, P100-Sheet1-2.csv and so
                ' on.
                stBomPNTable = IO.Path.Combine(stFolderName, stFileName & "-" & swSheet.GetName() & "-")

                ' Numbering restarts at 1 on every sheet and runs across all views of that sheet,
                ' so file names stay distinct only while sheet names differ.
                inTables = 1

                Do

                    ' The walk starts at the sheet itself, so tables placed directly on the sheet
                    ' are exported along with those in views.
                    vTableAnnotations = CType(swView.GetTableAnnotations, Array)

                    If Not vTableAnnotations Is Nothing Then

                        For Each obj As Global.SolidWorks.Interop.sldworks.TableAnnotation In vTableAnnotations
                            ' Every table annotation the view returns is written with ; as
                            ' separator, whatever kind of table it is.
                            obj.SaveAsText(stBomPNTable & inTables & ".csv", ";")
                            inTables = inTables + 1
                            ' The count rises for each save attempted, whether or not a file was
                            ' produced.
                            intCount = intCount + 1
                        Next

                    End If

                    swView = CType(swView.GetNextView, Global.SolidWorks.Interop.sldworks.View)

                Loop Until swView Is Nothing

            Next

            Return intCount

        Catch ex As Exception

            '' Log Err
            ralreTia_WriteErrInLog(ex, Err)

            ' After an exception the number of tables handled so far is returned, and the
            ' remaining sheets are not exported.
            Return intCount

        End Try


    End Function

    ''' <summary>
    ''' Procédure permettant d'exporter les nomenclatures associées à un plan dans un dossier
    ''' </summary>
    ''' <param name="swDraw">Document à gérer</param>
    ''' <param name="stFolderName">Chemin du dossier</param>
    ''' <param name="stCSVPathNames">Retour des chemins </param>
    Public Function ExportBomTable2(ByVal swDraw As Global.SolidWorks.Interop.sldworks.DrawingDoc, ByVal stFolderName As String, ByRef stCSVPathNames As ArrayList) As Integer

        Dim intCount As Integer = 0

        Try

            Dim inSheets As Integer
            Dim inTables As Integer
            Dim stBomPNTable As String
            Dim stFileName As String

            Dim swSheet As Global.SolidWorks.Interop.sldworks.Sheet = Nothing
            Dim swView As Global.SolidWorks.Interop.sldworks.View = Nothing
            Dim vTableAnnotations As Array


            stFileName = IO.Path.GetFileNameWithoutExtension(CType(swDraw, Global.SolidWorks.Interop.sldworks.ModelDoc2).GetPathName())

            inSheets = swDraw.GetSheetCount

            For i = 1 To inSheets

                swSheet = Me.ActivateSheet(swDraw, i)

                swView = CType(swDraw.GetFirstView, Global.SolidWorks.Interop.sldworks.View)

                stBomPNTable = IO.Path.Combine(stFolderName, stFileName & "-" & swSheet.GetName() & "-")

                inTables = 1

                Do

                    vTableAnnotations = CType(swView.GetTableAnnotations, Array)

                    If Not vTableAnnotations Is Nothing Then

                        For Each obj As Global.SolidWorks.Interop.sldworks.TableAnnotation In vTableAnnotations
                            obj.SaveAsText(stBomPNTable & inTables & ".csv", ";")

                            ' Only paths that exist after SaveAsText are added, while intCount
                            ' still rises for every table, so the count can exceed the number of
                            ' paths added. A file left from an earlier run under the same name
                            ' also passes this test.
                            If IO.File.Exists(stBomPNTable & inTables & ".csv") = True Then
                                ' stCSVPathNames must be an existing list; paths are appended to
                                ' whatever it already holds.
                                stCSVPathNames.Add(stBomPNTable & inTables & ".csv")
                            End If

                            inTables = inTables + 1
                            intCount = intCount + 1
                        Next

                    End If

                    swView = CType(swView.GetNextView, Global.SolidWorks.Interop.sldworks.View)

                Loop Until swView Is Nothing

            Next

            Return intCount

        Catch ex As Exception

            '' Log Err
            ralreTia_WriteErrInLog(ex, Err)

            ' On exception the partial count is returned, and stCSVPathNames keeps the paths added
            ' up to that point.
            Return intCount

        End Try


    End Function


End Class
End Namespace
