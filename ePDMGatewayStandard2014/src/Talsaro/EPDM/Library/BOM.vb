' Turns one bill of materials, read from a vault file and configuration, into an XML node or CSV
' text: header properties, child components, and references to 2D and 3D PDF files. The first
' constructor supplies vault objects and sets the migration flag; the second leaves the file
' Nothing, so every export returns an empty result. The 2D PDF list walks the file's parent
' references for drawings, optionally keeping only those whose views use the configuration. It
' opens each drawing to count sheets, expands name templates through a field converter and keeps
' only files found in the vault or on disk. Lists are cached in fields that ToXML reuses; errors
' are logged through the Standard object and never rethrown.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml
Imports EPDM.Interop.epdm
Imports SolidWorks.Interop.swdocumentmgr
Imports ePDMGatewayStandard2014.Talsaro.Library
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Interop

Namespace Talsaro.EPDM.Library
    Public Class BOM
        Implements IEquatable(Of BOM)
        ''' <summary>
        ''' Header whose glProperties become FIELD elements in ToXML and trailing values in ToCSV,
        ''' while its glListPropertiesBOM feeds the PIECE line of ToCSVClipper.
        ''' </summary>
        Public biBomHeader As BOMHeader = New BOMHeader
        ''' <summary>
        ''' Child components, serialized in list order by the export methods; each one renders its
        ''' own XML node or text line, and Dispose disposes every one of them before clearing the
        ''' list.
        ''' </summary>
        Public glItemList As New List(Of BOMComponent)
        Public _PDFinfo As PDFInfo
        ''' <summary>
        ''' Stays Nothing when the second constructor is used; ToXML, ToCSV and ToCSVClipper test
        ''' this first and then produce Nothing or an empty string.
        ''' </summary>
        Private _Epdmfile As IEdmFile5
        Private _EpdmParentFolder As IEdmFolder5
        Private _ssConfiguration As String
        ''' <summary>
        ''' Zero means the current vault version: versionNumber resolves it through the file's
        ''' CurrentVersion, otherwise this value is returned as given.
        ''' </summary>
        Private _ssversion As Integer
        ''' <summary>
        ''' Cache filled by AttachedFiles; an empty list counts as not filled, so a BOM without 2D
        ''' PDFs repeats the whole drawing scan on every call.
        ''' </summary>
        Private _glAttachedFiles As List(Of AttachedFile)
        ''' <summary>
        ''' Cache filled by AttachedFiles3D with the same empty-means-retry rule as the 2D cache.
        ''' </summary>
        Private _glAttachedFiles3D As List(Of AttachedFile)
        ''' <summary>
        ''' Cache behind the default PDFFile property; once a non-Nothing file is stored, later
        ''' reads return it whatever arguments they pass.
        ''' </summary>
        Private _acAttachedFile As AttachedFile
        ''' <summary>
        ''' When True, ToXML, ToCSV and ToCSVClipper skip template expansion and use NameCutFolder
        ''' (and, in ToXML, Configuration) as the article identifiers.
        ''' </summary>
        Private _isWeldment As Boolean
        Private _stNameCutFolder As String

        Private _ePDMGatewayStandard As Standard
        Private _riedmVault As Global.EPDM.Interop.epdm.IEdmVault11
        ''' <summary>
        ''' Used in ToXML to look up the revision for the file ID and version when the migration
        ''' flag is set.
        ''' </summary>
        Public _ConfigConnection As clRequestSQL
        Private _ClassName As String
        Public Property ClassName As String
            Get
                Return _ClassName
            End Get
            Set(value As String)
                ' A "*" wildcard is stored as an empty string, so ToXML then writes Class=""
                ' rather than the asterisk; any other value, Nothing included, is kept as given.
                If value = "*" Then
                    _ClassName = ""
                Else
                    _ClassName = value
                End If
            End Set
        End Property
        Public Property IsWeldment As Boolean
            Get
                Return _isWeldment
            End Get
            Set(value As Boolean)
                _isWeldment = value
            End Set
        End Property

        Public Property NameCutFolder As String
            Get
                Return _stNameCutFolder
            End Get
            Set(value As String)
                _stNameCutFolder = value
            End Set
        End Property
        ''' <summary>
        ''' True only after the vault constructor; ToXML queries the revision and writes the
        ''' Version, Revision and IsRevision attributes only when it is set.
        ''' </summary>
        Private BlinfoMigration As Boolean
        Private _FileConverter As FieldConverter2

        ''' <summary>
        ''' Converter bound to the BOM's own file; GetPDFs3D and the non-weldment branch of ToXML
        ''' bind its matchEvaluatorFunction, so it is expected to be set before those calls.
        ''' </summary>
        Public Property FileConverter As FieldConverter2
            Get
                Return _FileConverter
            End Get
            Set(value As FieldConverter2)
                _FileConverter = value
            End Set
        End Property

        Public ReadOnly Property InfoMigrationExist As Boolean
            Get
                Return BlinfoMigration
            End Get
        End Property

        ''' <summary>
        ''' This constructor will have to be used when EPDM API is available
        ''' </summary>
        ''' <param name="v_Epdmfile">EPDM file of the assembly</param>
        ''' <param name="v_EpdmParentFolder">EPDM parent folder of the assembly</param>
        ''' <param name="v_ssConfiguration">Configuration (SW)</param>
        ''' <param name="v_ssversion">Version (EPDM)</param>
        ''' <param name="v_clPDFinfo">PDF information to export the PDF</param>
        ''' <param name="v_ePDMGatewayStandard">Information about the treatment</param>
        Public Sub New(ByVal riedmVault As Global.EPDM.Interop.epdm.IEdmVault11, ByVal v_Epdmfile As IEdmFile5, ByVal v_EpdmParentFolder As IEdmFolder5, ByVal v_ssConfiguration As String, ByVal v_ssversion As Integer, ByVal v_clPDFinfo As PDFInfo, ByVal v_ePDMGatewayStandard As Standard, ConfigConnection As clRequestSQL)
            ' Keeps the vault, file, folder and version, which the PDF lookups and ToXML read
            ' later; the ClassName setter applies its "*" rule to the initial empty value.
            Me._riedmVault = riedmVault
            Me._Epdmfile = v_Epdmfile
            Me._EpdmParentFolder = v_EpdmParentFolder
            Me._ssConfiguration = v_ssConfiguration
            Me._ssversion = v_ssversion
            Me._ePDMGatewayStandard = v_ePDMGatewayStandard
            Me._PDFinfo = v_clPDFinfo
            ClassName = ""
            Me._ConfigConnection = ConfigConnection
            ' Marks that vault data is available, turning on the revision attributes in ToXML.
            BlinfoMigration = True

        End Sub

        ''' <summary>
        ''' This constructor will have to be used when EPDM API is NOT available
        ''' </summary>
        ''' <param name="v_ssConfiguration">Configuration (SW)</param>
        ''' <param name="v_clPDFinfo">PDF information to export the PDF</param>
        Public Sub New(ByVal v_ssConfiguration As String, ByVal _ePDMGatewayStandard As Standard, ByVal v_clPDFinfo As PDFInfo, ConfigConnection As clRequestSQL)
            ' No file, folder, vault or version is stored here, so Epdmfile stays Nothing and the
            ' export methods return Nothing or an empty string for this instance.
            Me._ssConfiguration = v_ssConfiguration
            Me._ePDMGatewayStandard = _ePDMGatewayStandard
            Me._PDFinfo = v_clPDFinfo
            ClassName = ""
            Me._ConfigConnection = ConfigConnection

            BlinfoMigration = False
        End Sub

        ''' <summary>
        ''' Drops every reference and disposes the components; after it runs Epdmfile is Nothing, so
        ''' export methods return empty results. Any exception is swallowed, which leaves the
        ''' remaining steps undone.
        ''' </summary>
        Public Sub Dispose()
            Try
                Me.biBomHeader = Nothing
                Me._PDFinfo = Nothing
                Me._Epdmfile = Nothing
                Me._EpdmParentFolder = Nothing
                Me._ssConfiguration = Nothing
                Me._ssversion = Nothing
                Me._glAttachedFiles = Nothing
                Me._glAttachedFiles3D = Nothing
                Me._acAttachedFile = Nothing
                Me._ePDMGatewayStandard = Nothing
                Me._riedmVault = Nothing
                Me._ConfigConnection = Nothing
                Me._ClassName = Nothing
                ' Components are disposed while the list still exists; the list is then emptied
                ' and released.
                glItemList.ForEach(Function(a) a.Dispose)
                Me.glItemList.Clear()
                Me.glItemList = Nothing
            Catch ex As Exception

            End Try
        End Sub
        ''' <summary>
        ''' Computes the 2D PDF once through GetPDF and caches it; a Nothing result is not cached,
        ''' so the lookup runs again on the next read.
        ''' </summary>
        Default Public ReadOnly Property PDFFile(ByVal v_sPDFName As String, ByVal v_sPDFFolder As String) As AttachedFile
            Get
                If Me._acAttachedFile Is Nothing Then
                    Me._acAttachedFile = Me.GetPDF(v_sPDFName, v_sPDFFolder)
                End If
                Return Me._acAttachedFile
            End Get
        End Property


        ''' <summary>
        ''' Return List of 2D PDF of a BOM 
        ''' </summary>
        ''' <param name="stconfig">Configuration of the bom</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function AttachedFiles(ByVal stconfig As String) As List(Of AttachedFile)
            ' The configuration argument matters only when the cache is empty; a filled cache is
            ' returned even if a different configuration is passed later.
            If Me._glAttachedFiles Is Nothing OrElse Me._glAttachedFiles.Count = 0 Then
                Me._glAttachedFiles = Me.GetPDFs(stconfig)
            End If
            Return Me._glAttachedFiles
        End Function

        ''' <summary>
        ''' Retrun List of 3D PDF of bom 
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function AttachedFiles3D() As List(Of AttachedFile)
            ' Builds the single expected 3D PDF reference on first use and returns the cached list
            ' afterwards; an empty list triggers a new lookup each time.
            If Me._glAttachedFiles3D Is Nothing OrElse Me._glAttachedFiles3D.Count = 0 Then
                Me._glAttachedFiles3D = Me.GetPDFs3D()
            End If
            Return Me._glAttachedFiles3D
        End Function

        ''' <summary>
        ''' EPDM file
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Epdmfile() As IEdmFile5
            Get
                Return Me._Epdmfile
            End Get


        End Property

        ''' <summary>
        ''' Configuration of the BOM
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Configuration() As String
            Get
                Return Me._ssConfiguration
            End Get
        End Property

        ''' <summary>
        ''' Selected version of the BOM file
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property version() As Integer
            Get
                Return Me._ssversion
            End Get
        End Property
        ''' <summary>
        ''' get Current version  of the bom file  or selected version
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property versionNumber() As Integer
            Get
                ' A stored version of 0 is replaced by the file's current version, for example 0
                ' with CurrentVersion 5 gives 5, while a stored 3 gives 3; any failure reading the
                ' file, such as when it is Nothing, yields 0.
                If Me._ssversion = 0 Then
                    Try
                        Return Me._Epdmfile.CurrentVersion
                    Catch ex As Exception
                        Return 0
                    End Try


                Else
                    Return Me._ssversion
                End If

            End Get
        End Property

        ''' <summary>
        ''' BOM file parent folder
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property EpdmParentFolder() As IEdmFolder5
            Get
                Return Me._EpdmParentFolder
            End Get
        End Property

        ''' <summary>
        ''' Clone BOM  
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Clone() As BOM
            ' MemberwiseClone is shallow: the copy shares the header, glItemList, caches and vault
            ' objects with the original, so Dispose on either clears the list both of them use.
            Return CType(Me.MemberwiseClone(), BOM)
        End Function

        ''' <summary>
        ''' Get List of two 2D Dimension PDF of bom 
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetPDFs(ByVal stconfig As String) As List(Of AttachedFile)
            ' Result list filled one drawing at a time; it is returned as built so far both on
            ' success and after a logged error.
            Dim glPDF As New List(Of AttachedFile)
            Dim swDocPDF As SwDMDocument13 = Nothing
            Try
                For Each PDraw As Drawing In Me.GetDrawings(Me.Epdmfile, Me.EpdmParentFolder, stconfig)
                    ' A converter bound to the drawing rather than to the BOM file, so the |...|
                    ' placeholders in the 2D templates resolve against each drawing.
                    Dim objFieldConverter As FieldConverter2 = New FieldConverter2(PDraw.DrawingEpdmFile, PDraw.DrawingEpdmParentFolder, "@", Nothing, Me._ePDMGatewayStandard, False, Nothing, -1, False)
                    ' Gets a local copy of the drawing so the document manager can open it at the
                    ' folder's local path on the next line.
                    PDraw.DrawingEpdmFile.GetFileCopy(0, Nothing, Nothing, 1, "")

                    Dim warning As SwDmDocumentOpenError

                    ' Opened read-only only to count sheets; the document is closed before the
                    ' next drawing is handled.
                    swDocPDF = pswDataManager.GetDocument(IO.Path.Combine(PDraw.DrawingEpdmParentFolder.LocalPath, PDraw.DrawingEpdmFile.Name), SwDmDocumentType.swDmDocumentDrawing, True, warning)

                    ' A failed open raises an exception carrying a translated message, the path
                    ' and the open error code; the outer catch logs it and returns the PDFs
                    ' collected so far, skipping the remaining drawings.
                    If swDocPDF Is Nothing Then Throw New Exception(Me._ePDMGatewayStandard.mcmyCAD.Traduction2("msg101", "", "", "", "", "", "") & IO.Path.Combine(PDraw.DrawingEpdmParentFolder.LocalPath, PDraw.DrawingEpdmFile.Name) & "   -> err number " & warning)

                    ' Number of sheets, taken from the length of the sheet name array; it decides
                    ' between one PDF per drawing and one per sheet.
                    Dim cpt As Integer = DirectCast(swDocPDF.GetSheetNames, Array).Length
                    ' Variables are extracted once per drawing and the same list is attached to
                    ' every PDF reference made from that drawing.
                    Dim PDFVariables As List(Of Attribut) = objFieldConverter.ExtractAttributPDF(Me._PDFinfo.PDFVariablesData)
                    Dim PDFName As String
                    Dim PDFFolder As String
                    Dim newAttachedFile As AttachedFile
                    ' One PDF name when the drawing has a single sheet or per-sheet export is off;
                    ' for example, a three-sheet drawing with per-sheet export off still yields
                    ' just one expected file.
                    If cpt = 1 OrElse Me._PDFinfo.ExportOnePDFperSheet = False Then 'one sheet in drawing 
                        ' The pattern matches each |token| delimited by two pipes, and every match
                        ' is replaced by the converter's result; for a template "|A|-|B|" the two
                        ' tokens are replaced and "-" stays, then ".pdf" is appended.
                        PDFName = Regex.Replace(Me._PDFinfo.PDFName2D, "[|]{1}([^|]*)[|]{1}", AddressOf objFieldConverter.matchEvaluatorFunction) & ".pdf"
                        PDFFolder = Regex.Replace(Me._PDFinfo.PDFFolder2D, "[|]{1}([^|]*)[|]{1}", AddressOf objFieldConverter.matchEvaluatorFunction)
                        newAttachedFile = New AttachedFile(PDFName, PDFFolder, PDFVariables)
                        newAttachedFile.SourceFormat = "2D"

                        ' Full expected path; the reference is added only if this file exists in
                        ' the vault or on disk.
                        Dim strPathFil As String = IO.Path.Combine(PDFFolder, PDFName)

                        ' A folder that contains the vault root path followed by "\", compared
                        ' without case, is checked through the vault. Any other folder is checked
                        ' on disk. A lookup error counts as not found, so that PDF is silently left
                        ' out.
                        If Tools.IsPathInFolder(PDFFolder, Me._riedmVault.RootFolderPath) Then 'PDF  in Vault 

                            Try
                                If Me._riedmVault.GetFileFromPath(strPathFil, Nothing) IsNot Nothing Then
                                    glPDF.Add(newAttachedFile)
                                End If
                            Catch ex As Exception

                            End Try
                        Else 'PDF  not in Vault 

                            Try
                                If IO.File.Exists(strPathFil) Then
                                    glPDF.Add(newAttachedFile)
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    Else
                        'More than one sheet in drawing 
                        For index As Integer = 0 To cpt - 1
                            ' Sheet numbers are one-based and formatted "0#", so sheet 1 gives
                            ' "-01", sheet 12 gives "-12" and sheet 100 gives "-100"; with a
                            ' template expanding to "P100", sheet 2 expects "P100-02.pdf".
                            PDFName = Regex.Replace(Me._PDFinfo.PDFName2D, "[|]{1}([^|]*)[|]{1}", AddressOf objFieldConverter.matchEvaluatorFunction) & "-" & (index + 1).ToString("0#") & ".pdf"
                            ' The folder template is expanded again for each sheet, so every sheet
                            ' PDF of one drawing goes in the same folder.
                            PDFFolder = Regex.Replace(Me._PDFinfo.PDFFolder2D, "[|]{1}([^|]*)[|]{1}", AddressOf objFieldConverter.matchEvaluatorFunction)
                            newAttachedFile = New AttachedFile(PDFName, PDFFolder, PDFVariables)
                            newAttachedFile.SourceFormat = "2D"

                            Dim strPathFil As String = IO.Path.Combine(PDFFolder, PDFName)

                            ' Each sheet is checked on its own, so missing sheets are left out
                            ' while the sheets found are still listed.
                            If Tools.IsPathInFolder(PDFFolder, Me._riedmVault.RootFolderPath) Then 'PDF  in Vault 

                                Try
                                    If Me._riedmVault.GetFileFromPath(strPathFil, Nothing) IsNot Nothing Then
                                        glPDF.Add(newAttachedFile)
                                    End If
                                Catch ex As Exception

                                End Try
                            Else 'PDF  not in Vault 

                                Try
                                    If IO.File.Exists(strPathFil) Then
                                        glPDF.Add(newAttachedFile)
                                    End If
                                Catch ex As Exception

                                End Try
                            End If

                        Next
                    End If
                    ' Closed here on success, and the variable is cleared so the catch block does
                    ' not close this document a second time.
                    swDocPDF.CloseDoc()
                    swDocPDF = Nothing
                Next
                Return glPDF
            Catch ex As Exception
                ' Closes only the document that was open when the failure happened; earlier
                ' drawings were already closed in the loop.
                If swDocPDF IsNot Nothing Then swDocPDF.CloseDoc()
                Me._ePDMGatewayStandard.myCAD_WriteInLog("Error in GetPDFs", False)
                Me._ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
                Return glPDF
            End Try
        End Function

        ''' <summary>
        ''' Get Pdf of BOM 
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetPDFs3D() As List(Of AttachedFile)
            ' Expects exactly one 3D PDF for the BOM file itself, named from the 3D templates
            ' through FileConverter; the list holds that one reference if the file exists and is
            ' empty otherwise.
            Dim glPDF3D As New List(Of AttachedFile)
            Try

                Dim PDFName As String
                Dim PDFFolder As String
                Dim newAttachedFile As AttachedFile

                PDFName = Regex.Replace(Me._PDFinfo.PDFName3D, "[|]{1}([^|]*)[|]{1}", AddressOf Me.FileConverter.matchEvaluatorFunction) & ".pdf"
                PDFFolder = Regex.Replace(Me._PDFinfo.PDFFolder3D, "[|]{1}([^|]*)[|]{1}", AddressOf Me.FileConverter.matchEvaluatorFunction)
                ' No variable list is attached, and ToXML writes no FIELD children for 3D
                ' documents.
                newAttachedFile = New AttachedFile(PDFName, PDFFolder, Nothing)
                newAttachedFile.SourceFormat = "3D"

                Dim strPathFil As String = IO.Path.Combine(PDFFolder, PDFName)

                ' With the second constructor _riedmVault is Nothing, so this line throws and the
                ' outer catch logs the error and returns the empty list.
                If Tools.IsPathInFolder(PDFFolder, Me._riedmVault.RootFolderPath) Then 'PDF  in Vault 

                    Try
                        If Me._riedmVault.GetFileFromPath(strPathFil, Nothing) IsNot Nothing Then
                            glPDF3D.Add(newAttachedFile)
                        End If
                    Catch ex As Exception

                    End Try
                Else 'PDF  not in Vault 

                    Try
                        If IO.File.Exists(strPathFil) Then
                            glPDF3D.Add(newAttachedFile)
                        End If
                    Catch ex As Exception

                    End Try
                End If

                Return glPDF3D

            Catch ex As Exception
                Me._ePDMGatewayStandard.myCAD_WriteInLog("Error in GetPDFs3D", False)
                Me._ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
                Return glPDF3D
            End Try
        End Function

        ''' <summary>
        ''' Get 2D PDF , based on the name of the 2D pdf  and folder of 2d pdf 
        ''' </summary>
        ''' <param name="v_sPDFName">PDF name file</param>
        ''' <param name="v_sPDFFolder">PDF folder file</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetPDF(ByVal v_sPDFName As String, ByVal v_sPDFFolder As String) As AttachedFile
            ' Builds the 2D PDF reference from the first drawing GetDrawing finds, with names
            ' expanded against that drawing; unlike GetPDFs it does not check that the file exists
            ' and gives a single name without sheet numbers.
            Dim retvar As AttachedFile = Nothing
            Try
                'Get the 2D
                Dim Pdraw As Drawing = Me.GetDrawing(Me.Epdmfile, Me.EpdmParentFolder, Me._ssConfiguration)
                ' No drawing means the result stays Nothing, which PDFFile does not cache.
                If Not Pdraw Is Nothing Then
                    Dim objFieldConverter As FieldConverter2 = New FieldConverter2(Pdraw.DrawingEpdmFile, Pdraw.DrawingEpdmParentFolder, "@", Nothing, Me._ePDMGatewayStandard, False, Nothing, -1, False)
                    Dim strPDFname As String = Regex.Replace(Me._PDFinfo.PDFName2D, "[|]{1}([^|]*)[|]{1}", AddressOf objFieldConverter.matchEvaluatorFunction) & ".pdf"
                    Dim strPDFFolder As String = Regex.Replace(Me._PDFinfo.PDFFolder2D, "[|]{1}([^|]*)[|]{1}", AddressOf objFieldConverter.matchEvaluatorFunction)
                    retvar = New AttachedFile(strPDFname, strPDFFolder, Me._PDFinfo.PDFVariablesData)
                    retvar.SourceFormat = "2D"
                End If

            Catch ex As Exception
                Me._ePDMGatewayStandard.myCAD_WriteInLog("Error in GetPDF", False)
                Me._ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            End Try
            Return retvar

        End Function

        ''' <summary>
        ''' Returns the first parent reference of the file whose name ends with SLDDRW (compared in
        ''' upper case), or Nothing when none qualifies or an error is logged.
        ''' </summary>
        Private Function GetDrawing(ByVal v_riedmCurrentFile As IEdmFile5, ByVal v_riedmCurrentFileParentFolder As IEdmFolder5, ByVal stConfig As String) As Drawing
            Try
                Dim lRefPos As IEdmPos5
                Dim oEdmReference As IEdmReference7
                Dim oEdmRefParent As IEdmReference7

                'Get the SLDDRW file of the BOM

                oEdmReference = DirectCast(v_riedmCurrentFile.GetReferenceTree(v_riedmCurrentFileParentFolder.ID, 0), IEdmReference7)

                ' Starts iterating the parents of the file in the reference tree, that is, the
                ' documents that reference it, among which the drawings are picked.
                lRefPos = oEdmReference.GetFirstParentPosition2(0, False, 1)

                Do Until lRefPos.IsNull
                    'Get next parent reference
                    oEdmRefParent = DirectCast(oEdmReference.GetNextParent(lRefPos), IEdmReference7)

                    ' The name test has no dot, so "Frame.slddrw" matches; any name ending in
                    ' those letters in any case is treated as a drawing.
                    If oEdmRefParent.File.Name.ToUpper.EndsWith("SLDDRW") Then

                        ' When the configuration check is on, the drawing is copied locally and
                        ' opened; a drawing with no view of this configuration is skipped and the
                        ' loop moves to the next parent.
                        If Me._PDFinfo.CheckConfigInDrawing Then
                            oEdmRefParent.File.GetFileCopy(0, Nothing, Nothing, 1, "")
                            If Me.IsConfigIsUsedInDraw(oEdmRefParent.File.GetLocalPath(oEdmRefParent.FolderID), stConfig) Then
                                Return New Drawing(oEdmRefParent.File, oEdmRefParent.Folder)
                            Else
                                Continue Do
                            End If
                        End If
                        Return New Drawing(oEdmRefParent.File, oEdmRefParent.Folder)
                    End If
                Loop

            Catch ex As Exception
                Me._ePDMGatewayStandard.myCAD_WriteInLog("Error in GetDrawing", False)
                Me._ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            End Try
            Return Nothing
        End Function

        ''' <summary>
        ''' Like GetDrawing but collects every qualifying drawing in reference order; on error it
        ''' logs and returns Nothing rather than the partial list.
        ''' </summary>
        Private Function GetDrawings(ByVal v_riedmCurrentFile As IEdmFile5, ByVal v_riedmCurrentFileParentFolder As IEdmFolder5, ByVal stConfig As String) As List(Of Drawing)
            Dim glDrawing As New List(Of Drawing)
            Try

                'Get the SLDDRW file of the BOM
                Dim oEdmReference As IEdmReference7 = DirectCast(v_riedmCurrentFile.GetReferenceTree(v_riedmCurrentFileParentFolder.ID, 0), IEdmReference7)
                Dim lRefPos As IEdmPos5 = oEdmReference.GetFirstParentPosition2(0, False, 1)

                Do Until lRefPos.IsNull
                    'Get next parent reference
                    Dim oEdmRefParent As IEdmReference7 = DirectCast(oEdmReference.GetNextParent(lRefPos), IEdmReference7)

                    If oEdmRefParent.File.Name.ToUpper.EndsWith("SLDDRW") Then

                        ' Built before the check so the same object is added in both branches.
                        Dim tmpDrawing As Drawing = New Drawing(oEdmRefParent.File, oEdmRefParent.Folder)

                        ' With the check on, each candidate costs a local copy and a document open
                        ' through IsConfigIsUsedInDraw; with it off every drawing parent is kept.
                        If Me._PDFinfo.CheckConfigInDrawing Then
                            oEdmRefParent.File.GetFileCopy(0, Nothing, Nothing, 1, "")
                            If Me.IsConfigIsUsedInDraw(oEdmRefParent.File.GetLocalPath(oEdmRefParent.FolderID), stConfig) Then
                                glDrawing.Add(tmpDrawing)
                            End If
                        Else
                            glDrawing.Add(tmpDrawing)

                        End If

                    End If
                Loop
                Return glDrawing
            Catch ex As Exception
                Me._ePDMGatewayStandard.myCAD_WriteInLog("Error in GetDrawings", False)
                Me._ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' True when any view of the drawing at the given local path references the configuration,
        ''' compared without case, so "Default" matches "default"; an open failure or any error is
        ''' logged and gives False, which excludes that drawing.
        ''' </summary>
        Private Function IsConfigIsUsedInDraw(ByVal _PathFile As String, ByVal stConfiguration As String) As Boolean
            Dim swDocPDF As SwDMDocument13 = Nothing
            Try


                Dim warning As SwDmDocumentOpenError
                swDocPDF = pswDataManager.GetDocument(_PathFile, SwDmDocumentType.swDmDocumentDrawing, True, warning)
                If swDocPDF Is Nothing Then Throw New Exception(Me._ePDMGatewayStandard.mcmyCAD.Traduction2("msg101", "", "", "", "", "", "") & _PathFile & "   -> err number " & warning)

                ' Stops at the first matching view; drawings with many views are only scanned
                ' until a match.
                For Each objView As ISwDMView In DirectCast(swDocPDF.GetViews, Array)
                    If objView.ReferencedConfiguration.ToLower = stConfiguration.ToLower Then
                        Return True
                    End If
                Next
                Return False
            Catch ex As Exception
                Me._ePDMGatewayStandard.myCAD_WriteInLog("Error in isConfigIsUsedInDraw", False)
                Me._ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
                Return False
            Finally
                ' Runs for every exit path, including the early True, so the document is always
                ' closed.
                If swDocPDF IsNot Nothing Then
                    swDocPDF.CloseDoc()
                    swDocPDF = Nothing
                End If

            End Try


        End Function


        ''' <summary>
        ''' Export XML node representing this BOM
        ''' </summary>
        ''' <param name="v_MultiLevelMode"></param>
        ''' <param name="v_ssArticleIdent">Article identifier used in the EDMI table</param>
        ''' <param name="r_alxmlXMLMgt">Your XMLManagement</param>
        ''' <returns>return Node to be insert to  xml </returns>
        ''' <remarks></remarks>
        Public Function ToXML(ByVal v_MultiLevelMode As Boolean, ByVal v_ssArticleIdent As String, ByVal v_ssArticleConfigIdent As String, ByRef r_alxmlXMLMgt As XmlManagement) As System.Xml.XmlNode
            ' Returns Nothing when there is no file; if an error occurs after the root element is
            ' created, the partly built node is returned after the error is logged.
            Dim BomNode As System.Xml.XmlNode = Nothing
            Try
                If Not Me.Epdmfile Is Nothing Then
                    Dim FieldNode As System.Xml.XmlNode
                    Dim ItemsListNode As System.Xml.XmlNode
                    Dim biIdent As String
                    Dim biConfigIdent As String
                    ' Non-weldments expand the identifier templates against FileConverter;
                    ' weldments use the cut folder name and the configuration name directly.
                    If Me.IsWeldment = False Then
                        biIdent = Regex.Replace(v_ssArticleIdent, "[|]{1}([^|]*)[|]{1}", AddressOf Me.FileConverter.matchEvaluatorFunction)
                        biConfigIdent = Regex.Replace(v_ssArticleConfigIdent, "[|]{1}([^|]*)[|]{1}", AddressOf Me.FileConverter.matchEvaluatorFunction)
                    Else
                        biIdent = Me.NameCutFolder
                        biConfigIdent = Me.Configuration
                    End If

                    Dim strRevision As String
                    Dim isRevision As Boolean
                    ' The revision is fetched only when vault data is available; strRevision and
                    ' isRevision are read only under the same flag further down.
                    If Me.BlinfoMigration Then
                        ' Queried with the file ID as text and the resolved version, so a stored
                        ' version of 0 asks for the current one.
                        strRevision = Me._ConfigConnection.GetInfoRevisionbyVersion(Me.Epdmfile.ID.ToString, Me.versionNumber, isRevision)
                    End If


                    ' Multi-level mode writes a BOM_MULTI root and one-level mode a BOM_ONE_LEVEL
                    ' root; the attributes, fields, attachments and item list are otherwise built
                    ' the same way.
                    If v_MultiLevelMode = True Then
                        BomNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "BOM_MULTI", "")
                        r_alxmlXMLMgt.SetAttributeValue(BomNode, "", "name", Me.Epdmfile.Name)

                        ' Folder relative to the vault root: with root "C:\Vault" and folder
                        ' "C:\Vault\Parts\A" the attribute is "\Parts\A"; Replace is
                        ' case-sensitive, so a root spelled in different case is left in place.
                        r_alxmlXMLMgt.SetAttributeValue(BomNode, "", "Folder", Me.EpdmParentFolder.LocalPath.Replace(Me._riedmVault.RootFolder.LocalPath, ""))
                        r_alxmlXMLMgt.SetAttributeValue(BomNode, "", "Class", Me.ClassName)
                        If Me.BlinfoMigration Then
                            r_alxmlXMLMgt.SetAttributeValue(BomNode, "", "Version", Me.versionNumber.ToString)
                            r_alxmlXMLMgt.SetAttributeValue(BomNode, "", "Revision", strRevision)
                            r_alxmlXMLMgt.SetAttributeValue(BomNode, "", "IsRevision", isRevision.ToString)
                        End If


                        r_alxmlXMLMgt.SetAttributeValue(BomNode, "", "Configuration", Me.Configuration)

                        ' Two fixed char fields come first, the article identifier as Name and the
                        ' configuration identifier as CONFIG, followed by one FIELD per header
                        ' property.
                        FieldNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "FIELD", "")
                        r_alxmlXMLMgt.SetAttributeValue(FieldNode, "", "name", "Name")
                        r_alxmlXMLMgt.SetAttributeValue(FieldNode, "", "value", biIdent)
                        r_alxmlXMLMgt.SetAttributeValue(FieldNode, "", "type", "char")
                        BomNode.AppendChild(FieldNode)

                        FieldNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "FIELD", "")
                        r_alxmlXMLMgt.SetAttributeValue(FieldNode, "", "name", "CONFIG")
                        r_alxmlXMLMgt.SetAttributeValue(FieldNode, "", "value", biConfigIdent)
                        r_alxmlXMLMgt.SetAttributeValue(FieldNode, "", "type", "char")
                        BomNode.AppendChild(FieldNode)

                        ' Each property writes its ERP name, its vault value and its format as the
                        ' name, value and type attributes.
                        For Each BOMProperty As Attribut In biBomHeader.glProperties
                            FieldNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "FIELD", "")
                            r_alxmlXMLMgt.SetAttributeValue(FieldNode, "", "name", BOMProperty.ErpProperty)
                            r_alxmlXMLMgt.SetAttributeValue(FieldNode, "", "value", BOMProperty.EpdmProperty)
                            r_alxmlXMLMgt.SetAttributeValue(FieldNode, "", "type", BOMProperty.Format)
                            BomNode.AppendChild(FieldNode)
                        Next

                        '  BOM PDF list 
                        Dim AttachedDocumentsNode As System.Xml.XmlNode = Nothing

                        ' Fills or reuses the 2D cache for this BOM's configuration; assigning the
                        ' result back to the field leaves the cache unchanged.
                        If Me._PDFinfo.Attached2D Then
                            Me._glAttachedFiles = Me.AttachedFiles(Me.Configuration)
                            If Not Me._glAttachedFiles Is Nothing AndAlso Me._glAttachedFiles.Count <> 0 Then
                                AttachedDocumentsNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "ATTACHED_DOCUMENTS", "")
                                For Each PDFfile As AttachedFile In Me._glAttachedFiles
                                    Dim PDFFileNode As System.Xml.XmlNode
                                    PDFFileNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "DOCUMENT", "")
                                    r_alxmlXMLMgt.SetAttributeValue(PDFFileNode, "", "FileName", PDFfile.FileName)
                                    ' An empty PathPDF2D keeps each file's own folder; a non-empty
                                    ' one overrides the Directory of every 2D document.
                                    If Me._PDFinfo.PathPDF2D = "" Then
                                        r_alxmlXMLMgt.SetAttributeValue(PDFFileNode, "", "Directory", PDFfile.FilePath)
                                    Else
                                        r_alxmlXMLMgt.SetAttributeValue(PDFFileNode, "", "Directory", Me._PDFinfo.PathPDF2D)
                                    End If

                                    r_alxmlXMLMgt.SetAttributeValue(PDFFileNode, "", "SourceFormat", PDFfile.SourceFormat)
                                    AttachedDocumentsNode.AppendChild(PDFFileNode)
                                    ' 2D documents carry FIELD children built from the drawing's
                                    ' PDF variables, in the same name, value and type form as the
                                    ' BOM fields.
                                    If Not PDFfile.ListProperties Is Nothing Then
                                        For Each BOMAtt As Attribut In PDFfile.ListProperties
                                            Dim PDFProperty As Xml.XmlNode
                                            PDFProperty = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "FIELD", "")
                                            r_alxmlXMLMgt.SetAttributeValue(PDFProperty, "", "name", BOMAtt.ErpProperty)
                                            r_alxmlXMLMgt.SetAttributeValue(PDFProperty, "", "value", BOMAtt.EpdmProperty)
                                            r_alxmlXMLMgt.SetAttributeValue(PDFProperty, "", "type", BOMAtt.Format)
                                            PDFFileNode.AppendChild(PDFProperty)
                                        Next
                                    End If
                                Next

                            End If
                        End If

                        If Me._PDFinfo.Attached3D = True Then
                            '3D PDF 
                            Me._glAttachedFiles3D = Me.AttachedFiles3D()

                            If Not Me._glAttachedFiles3D Is Nothing AndAlso Me._glAttachedFiles3D.Count <> 0 Then
                                ' Reuses the element created for 2D files, so 2D and 3D documents
                                ' share one ATTACHED_DOCUMENTS element with the 2D entries first.
                                If AttachedDocumentsNode Is Nothing Then AttachedDocumentsNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "ATTACHED_DOCUMENTS", "")
                                For Each PDF3DFile As AttachedFile In Me._glAttachedFiles3D
                                    Dim PDFFileNode As System.Xml.XmlNode
                                    PDFFileNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "DOCUMENT", "")
                                    r_alxmlXMLMgt.SetAttributeValue(PDFFileNode, "", "FileName", PDF3DFile.FileName)
                                    If Me._PDFinfo.PathPDF3D = "" Then
                                        r_alxmlXMLMgt.SetAttributeValue(PDFFileNode, "", "Directory", PDF3DFile.FilePath)
                                    Else
                                        r_alxmlXMLMgt.SetAttributeValue(PDFFileNode, "", "Directory", Me._PDFinfo.PathPDF3D)
                                    End If
                                    r_alxmlXMLMgt.SetAttributeValue(PDFFileNode, "", "SourceFormat", PDF3DFile.SourceFormat)
                                    AttachedDocumentsNode.AppendChild(PDFFileNode)
                                Next

                            End If
                        End If
                        ' The attachment element is added only when at least one 2D or 3D file was
                        ' found.
                        If Not AttachedDocumentsNode Is Nothing Then BomNode.AppendChild(AttachedDocumentsNode)
                        ' BOM_ITEMS_LIST is appended as soon as the list has items, so it stays
                        ' empty if every component returns Nothing.
                        If Not Me.glItemList Is Nothing AndAlso Me.glItemList.Count <> 0 Then
                            ItemsListNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "BOM_ITEMS_LIST", "")
                            BomNode.AppendChild(ItemsListNode)
                            For index As Integer = 0 To Me.glItemList.Count - 1
                                ' Each component gets the raw identifier templates and the same
                                ' mode, and renders its own node.
                                Dim ComponentNode As System.Xml.XmlNode = Me.glItemList(index).ToXML(v_MultiLevelMode, v_ssArticleIdent, v_ssArticleConfigIdent, r_alxmlXMLMgt)
                                If Not ComponentNode Is Nothing Then ItemsListNode.AppendChild(ComponentNode)
                            Next
                        End If


                    Else
                        ' One-level branch; it differs from the multi-level one mainly in when
                        ' ATTACHED_DOCUMENTS is appended to the root.
                        BomNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "BOM_ONE_LEVEL", "")

                        r_alxmlXMLMgt.SetAttributeValue(BomNode, "", "name", Me.Epdmfile.Name)

                        ' Same vault-relative folder rule as in the multi-level branch.
                        r_alxmlXMLMgt.SetAttributeValue(BomNode, "", "Folder", Me.EpdmParentFolder.LocalPath.Replace(Me._riedmVault.RootFolder.LocalPath, ""))
                        r_alxmlXMLMgt.SetAttributeValue(BomNode, "", "Class", Me.ClassName)
                        If Me.BlinfoMigration Then
                            r_alxmlXMLMgt.SetAttributeValue(BomNode, "", "Version", Me.versionNumber.ToString)
                            r_alxmlXMLMgt.SetAttributeValue(BomNode, "", "Revision", strRevision)
                            r_alxmlXMLMgt.SetAttributeValue(BomNode, "", "IsRevision", isRevision.ToString)
                        End If


                        r_alxmlXMLMgt.SetAttributeValue(BomNode, "", "Configuration", Me.Configuration)


                        FieldNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "FIELD", "")
                        r_alxmlXMLMgt.SetAttributeValue(FieldNode, "", "name", "Name")
                        r_alxmlXMLMgt.SetAttributeValue(FieldNode, "", "value", biIdent)
                        r_alxmlXMLMgt.SetAttributeValue(FieldNode, "", "type", "char")
                        BomNode.AppendChild(FieldNode)

                        FieldNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "FIELD", "")
                        r_alxmlXMLMgt.SetAttributeValue(FieldNode, "", "name", "CONFIG")
                        r_alxmlXMLMgt.SetAttributeValue(FieldNode, "", "value", biConfigIdent)
                        r_alxmlXMLMgt.SetAttributeValue(FieldNode, "", "type", "char")
                        BomNode.AppendChild(FieldNode)

                        For Each BOMProperty As Attribut In Me.biBomHeader.glProperties
                            FieldNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "FIELD", "")
                            r_alxmlXMLMgt.SetAttributeValue(FieldNode, "", "name", BOMProperty.ErpProperty)
                            r_alxmlXMLMgt.SetAttributeValue(FieldNode, "", "value", BOMProperty.EpdmProperty)
                            r_alxmlXMLMgt.SetAttributeValue(FieldNode, "", "type", BOMProperty.Format)
                            BomNode.AppendChild(FieldNode)
                        Next

                        '  BOM PDF list 
                        Dim AttachedDocumentsNode As System.Xml.XmlNode = Nothing

                        ' The 2D documents are appended to the root right after they are built.
                        If Me._PDFinfo.Attached2D Then
                            Me._glAttachedFiles = Me.AttachedFiles(Me.Configuration)
                            If Not Me._glAttachedFiles Is Nothing AndAlso Me._glAttachedFiles.Count <> 0 Then
                                AttachedDocumentsNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "ATTACHED_DOCUMENTS", "")
                                For Each PDFfile As AttachedFile In Me._glAttachedFiles
                                    Dim PDFFileNode As System.Xml.XmlNode
                                    PDFFileNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "DOCUMENT", "")
                                    r_alxmlXMLMgt.SetAttributeValue(PDFFileNode, "", "FileName", PDFfile.FileName)
                                    If Me._PDFinfo.PathPDF2D = "" Then
                                        r_alxmlXMLMgt.SetAttributeValue(PDFFileNode, "", "Directory", PDFfile.FilePath)
                                    Else
                                        r_alxmlXMLMgt.SetAttributeValue(PDFFileNode, "", "Directory", Me._PDFinfo.PathPDF2D)
                                    End If
                                    r_alxmlXMLMgt.SetAttributeValue(PDFFileNode, "", "SourceFormat", PDFfile.SourceFormat)
                                    AttachedDocumentsNode.AppendChild(PDFFileNode)
                                    If Not PDFfile.ListProperties Is Nothing Then
                                        For Each BOMAtt As Attribut In PDFfile.ListProperties
                                            Dim PDFProperty As Xml.XmlNode
                                            PDFProperty = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "FIELD", "")
                                            r_alxmlXMLMgt.SetAttributeValue(PDFProperty, "", "name", BOMAtt.ErpProperty)
                                            r_alxmlXMLMgt.SetAttributeValue(PDFProperty, "", "value", BOMAtt.EpdmProperty)
                                            r_alxmlXMLMgt.SetAttributeValue(PDFProperty, "", "type", BOMAtt.Format)
                                            PDFFileNode.AppendChild(PDFProperty)
                                        Next
                                    End If
                                Next
                                ' Appended here when 2D files exist; the 3D block may append the
                                ' same node again.
                                BomNode.AppendChild(AttachedDocumentsNode)
                            End If
                        End If

                        If Me._PDFinfo.Attached3D = True Then
                            '3D PDF 
                            Me._glAttachedFiles3D = Me.AttachedFiles3D()
                            If Not Me._glAttachedFiles3D Is Nothing AndAlso Me._glAttachedFiles3D.Count <> 0 Then
                                ' Created only when no 2D documents were found; otherwise 3D
                                ' entries go into the node already placed on the root.
                                If AttachedDocumentsNode Is Nothing Then AttachedDocumentsNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "ATTACHED_DOCUMENTS", "")
                                For Each PDF3DFile As AttachedFile In Me._glAttachedFiles3D
                                    Dim PDFFileNode As System.Xml.XmlNode
                                    PDFFileNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "DOCUMENT", "")
                                    r_alxmlXMLMgt.SetAttributeValue(PDFFileNode, "", "FileName", PDF3DFile.FileName)
                                    If Me._PDFinfo.PathPDF3D = "" Then
                                        r_alxmlXMLMgt.SetAttributeValue(PDFFileNode, "", "Directory", PDF3DFile.FilePath)
                                    Else
                                        r_alxmlXMLMgt.SetAttributeValue(PDFFileNode, "", "Directory", Me._PDFinfo.PathPDF3D)
                                    End If
                                    r_alxmlXMLMgt.SetAttributeValue(PDFFileNode, "", "SourceFormat", PDF3DFile.SourceFormat)
                                    AttachedDocumentsNode.AppendChild(PDFFileNode)
                                Next
                                ' Appending a node already in the tree moves it instead of copying
                                ' it, so the root still has a single ATTACHED_DOCUMENTS element,
                                ' now after the fields.
                                BomNode.AppendChild(AttachedDocumentsNode)
                            End If
                        End If

                        ' Items follow the attachments, in list order; Nothing results from
                        ' components are dropped.
                        If Not Me.glItemList Is Nothing AndAlso Me.glItemList.Count <> 0 Then
                            ItemsListNode = r_alxmlXMLMgt.oXml.CreateNode(XmlNodeType.Element, "BOM_ITEMS_LIST", "")
                            BomNode.AppendChild(ItemsListNode)
                            For index As Integer = 0 To Me.glItemList.Count - 1
                                Dim ComponentNode As System.Xml.XmlNode = Me.glItemList(index).ToXML(v_MultiLevelMode, v_ssArticleIdent, v_ssArticleConfigIdent, r_alxmlXMLMgt)
                                If Not ComponentNode Is Nothing Then ItemsListNode.AppendChild(ComponentNode)
                            Next
                        End If

                    End If


                End If
            Catch ex As Exception
                ' Errors are logged and the node built so far, possibly Nothing, is still
                ' returned.
                Me._ePDMGatewayStandard.myCAD_WriteInLog("Error in ToXML", False)
                Me._ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            End Try

            Return BomNode
        End Function

        ''' <summary>
        ''' Export CSV lines representing this BOM
        ''' </summary>
        ''' <param name="v_MultiLevelMode"></param>
        ''' <param name="v_ssArticleIdent">Article identifier used in the EDMI table</param>
        ''' <param name="v_glBomCompCSVHeader">List of CSV header</param>
        ''' <param name="v_fcFieldConverter">Your FieldConverter</param>  
        Public Function ToCSVClipper(ByVal v_fcFieldConverter As FieldConverter2, ByVal v_MultiLevelMode As Boolean, ByVal v_ssArticleIdent As String, ByVal v_glBomCompCSVHeader As List(Of String), ByVal v_sbExportHeadLine As Boolean, ByVal stSeparateur As String, ByRef stFistName As List(Of String)) As String
            ' Builds a PIECE line for this BOM followed by one line per component; the text is
            ' empty when there is no file or when the file name is already in stFistName.
            Dim strResult As String = ""
            Try
                Dim biIdent As String
                Dim PDFFile As AttachedFile

                ' This BOM is always written at level "001" in multi-level mode.
                Dim stLevel As String = "001"

                strResult = ""
                If Not Me.Epdmfile Is Nothing Then
                    If Me.IsWeldment = False Then
                        biIdent = Regex.Replace(v_ssArticleIdent, "[|]{1}([^|]*)[|]{1}", AddressOf v_fcFieldConverter.matchEvaluatorFunction)
                    Else
                        biIdent = Me.NameCutFolder
                    End If

                    ' stFistName is shared across calls and passed on to the components, so a file
                    ' name already written yields no block; List.Find returns Nothing when the
                    ' name is absent.
                    If stFistName.Find(Function(M) M = Epdmfile.Name) Is Nothing Then
                        stFistName.Add(Epdmfile.Name)
                        If v_MultiLevelMode = True Then 'Multilevel mode
                            ' With ";" as separator, multi-level mode starts "PIECE;ABC;001;" and
                            ' one-level mode just "PIECE;", followed by each listed property value
                            ' and a separator.
                            strResult = strResult & "PIECE" & stSeparateur & biIdent & stSeparateur & stLevel & stSeparateur
                        Else
                            strResult = strResult & "PIECE" & stSeparateur
                        End If

                        For Each BOMProperty As Attribut In Me.biBomHeader.glListPropertiesBOM
                            strResult = strResult & BOMProperty.EpdmProperty & stSeparateur
                        Next


                        '  BOM PDF list 
                        PDFFile = Me.PDFFile(Me._PDFinfo.PDFName2D, Me._PDFinfo.PDFFolder2D)
                        If Not PDFFile Is Nothing Then
                            Try
                                ' The path is written only if the file exists on disk; FulPath is
                                ' "" when name or folder is empty, and File.Exists("") is False,
                                ' so nothing is appended then.
                                If IO.File.Exists(PDFFile.FulPath) Then
                                    strResult = strResult & PDFFile.FulPath
                                End If
                            Catch ex As Exception
                                ' The fallback message is used if building the detailed one fails,
                                ' so logging itself never ends the export.
                                Try
                                    Me._ePDMGatewayStandard.myCAD_WriteInLog("Erreur dans le nom du fichier PDF (" & PDFFile.FileName & ") à rechercher pour le document " & Me.biBomHeader.FileName, False)
                                Catch exx As Exception
                                    Me._ePDMGatewayStandard.myCAD_WriteInLog("Erreur dans le nom du fichier PDF à rechercher pour le document ", False)
                                End Try
                            End Try
                        End If

                        strResult = strResult & Environment.NewLine
                        If Not Me.glItemList Is Nothing AndAlso Me.glItemList.Count <> 0 Then
                            For Each Comp As BOMComponent In Me.glItemList

                                ' Each component line is built with the resolved identifier, the
                                ' raw template and the shared name list, then ended with a
                                ' newline.
                                strResult = strResult & Comp.ToASCII(biIdent, v_ssArticleIdent, v_MultiLevelMode, stSeparateur, stFistName)
                                strResult = strResult & Environment.NewLine

                            Next
                        End If


                    End If
                End If
            Catch ex As Exception
                ' On error the text built so far is returned.
                Me._ePDMGatewayStandard.myCAD_WriteInLog("Error in ToCVSClipper", False)
                Me._ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            End Try

            Return strResult
        End Function

        ''' <summary>
        ''' Export CSV lines representing this BOM
        ''' </summary>
        ''' <param name="v_MultiLevelMode"></param>
        ''' <param name="v_ssArticleIdent">Article identifier used in the EDMI table</param>
        ''' <param name="v_glBomCompCSVHeader">List of CSV header</param>
        ''' <param name="v_fcFieldConverter">Your FieldConverter</param>  
        Public Function ToCSV(ByVal v_fcFieldConverter As FieldConverter2, ByVal v_MultiLevelMode As Boolean, ByVal v_ssArticleIdent As String, ByVal v_glBomCompCSVHeader As List(Of String), ByVal v_sbExportHeadLine As Boolean, ByVal stSeparateur As String) As String
            ' First line: identifier, configuration and header values, each followed by the
            ' separator; then an optional heading and one line per component. With "," and one
            ' property "Steel" this gives "ABC,Default,Steel,".
            Dim strResult As String = ""
            Try
                Dim biIdent As String

                strResult = ""
                If Not Me.Epdmfile Is Nothing Then
                    If Me.IsWeldment = False Then
                        biIdent = Regex.Replace(v_ssArticleIdent, "[|]{1}([^|]*)[|]{1}", AddressOf v_fcFieldConverter.matchEvaluatorFunction)
                    Else
                        biIdent = Me.NameCutFolder
                    End If

                    strResult = strResult & biIdent & stSeparateur
                    strResult = strResult & Me.Configuration & stSeparateur

                    For Each BOMProperty As Attribut In Me.biBomHeader.glProperties
                        strResult = strResult & BOMProperty.EpdmProperty & stSeparateur
                    Next
                    strResult = strResult & Environment.NewLine


                    If Not Me.glItemList Is Nothing AndAlso Me.glItemList.Count <> 0 Then
                        Dim cPDFcsv As BOMComponent = Me.glItemList(0)


                        ' The heading is written only when asked for and only when components
                        ' exist; it lists the two fixed column titles followed by the given field
                        ' names.
                        If v_sbExportHeadLine = True Then
                            strResult = strResult & "Composé " & stSeparateur & " Composant " & stSeparateur
                            For Each fieldName As String In v_glBomCompCSVHeader
                                strResult = strResult & fieldName & stSeparateur
                            Next
                            strResult = strResult & Environment.NewLine
                        End If


                        ' Components are written in list order, each receiving the resolved
                        ' identifier and the raw template, one per line.
                        For index As Integer = 0 To Me.glItemList.Count - 1
                            cPDFcsv = Me.glItemList(index)
                            strResult = strResult & cPDFcsv.ToCSV(biIdent, v_ssArticleIdent, v_MultiLevelMode, stSeparateur)
                            strResult = strResult & Environment.NewLine
                        Next
                    End If


                End If
            Catch ex As Exception
                Me._ePDMGatewayStandard.myCAD_WriteInLog("Error in ToCSV", False)
                Me._ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            End Try

            Return strResult
        End Function

        ''' <summary>
        ''' Reference to one expected PDF file: file name, folder and optional variable list, plus
        ''' SourceFormat, which the PDF lookups set to "2D" or "3D" after construction and which
        ''' starts empty.
        ''' </summary>
        Public Class AttachedFile
            Private _ssFileName As String
            Private _ssFilePath As String
            Private _glProperties As List(Of Attribut)
            Public Property SourceFormat As String
            Sub New(ByVal v_ssFileName As String, ByVal v_ssFilePath As String, ByVal glProperties As List(Of Attribut))
                Me._ssFileName = v_ssFileName
                Me._ssFilePath = v_ssFilePath
                Me._glProperties = glProperties
                Me.SourceFormat = ""
            End Sub

            Public ReadOnly Property FileName() As String
                Get
                    Return Me._ssFileName
                End Get
            End Property
            Public ReadOnly Property FilePath() As String
                Get
                    Return Me._ssFilePath
                End Get
            End Property

            ''' <summary>
            ''' Combines folder and name only when both are non-empty, e.g. "C:\Out" and "A.pdf"
            ''' give "C:\Out\A.pdf"; otherwise it returns "".
            ''' </summary>
            Public ReadOnly Property FulPath() As String
                Get
                    If Me._ssFilePath <> "" AndAlso Me._ssFileName <> "" Then
                        Return IO.Path.Combine(Me._ssFilePath, Me._ssFileName)
                    Else
                        Return ""
                    End If
                End Get
            End Property

            Public ReadOnly Property ListProperties() As List(Of Attribut)
                Get
                    Return Me._glProperties
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Pairs a drawing file with its folder, which the 2D lookups need both to expand name
        ''' templates and to build the local path for opening.
        ''' </summary>
        Public Class Drawing
            Private _DrawingEpdmfile As IEdmFile5
            Private _DrawingEpdmParentFolder As IEdmFolder5
            Public Sub New(ByVal v_Epdmfile As IEdmFile5, ByVal v_EpdmParentFolder As IEdmFolder5)
                Me._DrawingEpdmfile = v_Epdmfile
                Me._DrawingEpdmParentFolder = v_EpdmParentFolder
            End Sub


            Public ReadOnly Property DrawingEpdmFile() As IEdmFile5
                Get
                    Return Me._DrawingEpdmfile
                End Get


            End Property

            Public ReadOnly Property DrawingEpdmParentFolder() As IEdmFolder5
                Get
                    Return Me._DrawingEpdmParentFolder
                End Get
            End Property
        End Class


        ''' <summary>
        ''' Two BOMs are equal when their vault files have the same ID; a Nothing argument gives
        ''' False and the same instance gives True. If this BOM or the other has no file, the error
        ''' is logged and the function returns False by default.
        ''' </summary>
        Public Overloads Function Equals(ByVal other As BOM) As Boolean Implements IEquatable(Of BOM).Equals
            Try
                If other Is Nothing Then Return False
                If Object.ReferenceEquals(Me, other) Then Return True

                Return Me._Epdmfile.ID.Equals(other.Epdmfile.ID)
            Catch ex As Exception
                Me._ePDMGatewayStandard.myCAD_WriteInLog("Error in Equals1", False)
                Me._ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            End Try
        End Function

        ''' <summary>
        ''' Combines the hash of the file name and of the file ID with Xor; a BOM without a file
        ''' hashes to 0, and a logged error also leaves the default 0.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Try
                Dim hashProductName As Integer = If(Me._Epdmfile Is Nothing, 0, Me._Epdmfile.Name.GetHashCode())
                Dim hashProductCode As Integer = If(Me._Epdmfile Is Nothing, 0, Me._Epdmfile.ID.GetHashCode())
                Return hashProductName Xor hashProductCode
            Catch ex As Exception
                Me._ePDMGatewayStandard.myCAD_WriteInLog("Error in GetHashCode", False)
                Me._ePDMGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            End Try

        End Function
    End Class


End Namespace
