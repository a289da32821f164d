' Builds lists of vault files to process, starting from a list of FileAndParent entries, either
' through a checkable tree dialog or with no UI at all. AddFileToRebuild adds one root node per
' input file to the form's TreeView. AddDepedencies then recursively nests each file's references
' under that node, and ExtractDrawings can add parent drawings beside them. A shared list of file
' IDs keeps any referenced file from being added twice across all roots, and the blSubFile flag
' records whether any child was added, which decides whether the dialog is shown. Results are
' gathered by walking checked nodes and reading the FileAndParent stored in each Tag, while
' Add3DreferencedOnDraw builds a flat, ID-deduplicated list without UI.
Imports System.Windows.Forms
Imports Talsaro.EPDM.Gateway.ePDMGatewayStandard2014
Imports Talsaro.EPDM.Gateway.ePDMGatewayStandard2014.StandardShared
Imports System.Collections.Generic
Imports EPDM.Interop.epdm
Imports System.IO
Imports Talsaro.EPDM.Gateway.Addins_ePDMGateway

Friend Class ClDependencies
    ''' <summary>
    ''' Reset to False at the start of each pass and set to True by AddDepedencies or
    ''' ExtractDrawings as soon as any child node is added; AddFileToRebuild reads it after the tree
    ''' is built to choose between returning silently and showing the dialog.
    ''' </summary>
    Private blSubFile As Boolean
    ''' <summary>
    ''' Shared helper object supplying translations, XML settings, logging and tree utilities to
    ''' every method here.
    ''' </summary>
    Private EpdmGatewayStandard As ePDMGatewayStandard2014.Standard
    Sub New(ByVal _EpdmGatewayStandard As ePDMGatewayStandard2014.Standard)
        EpdmGatewayStandard = _EpdmGatewayStandard
    End Sub

    ''' <summary>
    ''' Returns the FileAndParent of every checked node, Nothing when the user cancels, and also
    ''' Nothing after a logged error, because the Catch ends the function without a Return.
    ''' </summary>
    Public Function AddFileToRebuild(ByVal listFileToCheck As List(Of FileAndParent), ByVal blMigration2015 As Boolean) As List(Of FileAndParent)
        Using swffAddFile As New swffAddFileArticle
            EpdmGatewayStandard.mcmyCAD.TraductionsForm(swffAddFile, swffAddFile, Nothing)
            Try
                blSubFile = False
                Dim oListAdded As New List(Of Integer)
                ' The saved checkbox value must be restored before the tree is filled, because it
                ' is passed down as ocheck and sets the initial check state of every child node.
                swffAddFile.swfcbCheckChild.Checked = EpdmGatewayStandard.mcmyCAD.GetXMLSetting("ListArt", "swfcbCheckChild.Checked", swffAddFile.swfcbCheckChild.Checked, "", "", "")
                ' oListAdded is shared by all roots, so a part referenced by two input assemblies
                ' appears only under the first one; the lambda's return value is ignored.
                Call listFileToCheck.ForEach(Function(m1) Me.AddFileInTreeNode(m1, swffAddFile.swftvListDoc, blMigration2015, oListAdded, swffAddFile.swfcbCheckChild.Checked))
                ' With no child added the tree holds only roots, so every root is checked and
                ' returned in input order without bothering the user.
                If blSubFile = False Then
                    Dim lgsFileNameInvert As New List(Of FileAndParent)
                    For Each oNode As TreeNode In swffAddFile.swftvListDoc.Nodes
                        oNode.Checked = True
                        GetFileChecked(oNode, lgsFileNameInvert)
                    Next
                    Return lgsFileNameInvert
                Else
                    ' Only the roots are forced to checked here; child nodes keep the state
                    ' AddDepedencies or ExtractDrawings gave them until the user changes it.
                    For Each oNode As TreeNode In swffAddFile.swftvListDoc.Nodes
                        oNode.Checked = True
                    Next
                    If swffAddFile.ShowDialog() = DialogResult.OK Then
                        ' The checkbox state is saved on OK and on cancel alike, so the user's
                        ' choice carries over to the next call.
                        EpdmGatewayStandard.mcmyCAD.SaveXMLSetting("ListArt", "swfcbCheckChild.Checked", swffAddFile.swfcbCheckChild.Checked, "", "", "")
                        Dim lgsFileNameInvert As New List(Of FileAndParent)
                        ' GetFileChecked descends into every node whatever its parent's state, so
                        ' a checked child under a root the user unchecked is still returned.
                        For Each oNode As TreeNode In swffAddFile.swftvListDoc.Nodes
                            GetFileChecked(oNode, lgsFileNameInvert)
                        Next
                        Return lgsFileNameInvert
                    Else
                        EpdmGatewayStandard.mcmyCAD.SaveXMLSetting("ListArt", "swfcbCheckChild.Checked", swffAddFile.swfcbCheckChild.Checked, "", "", "")
                        ' Cancel yields Nothing rather than an empty list, letting callers tell an
                        ' aborted dialog from an empty selection.
                        Return Nothing
                    End If
                End If
            Catch ex As Exception
                EpdmGatewayStandard.myCAD_WriteInLog("Error in AddFileToRebuild", False)
                EpdmGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Non-UI variant: each input file once, each immediately followed by the not-yet-seen parts
    ''' and assemblies its drawing references. Two drawings citing the same part give that part
    ''' once, after the first drawing.
    ''' </summary>
    Public Function Add3DreferencedOnDraw(ByVal listFileToCheck As List(Of FileAndParent), ByVal blMigration2015 As Boolean) As List(Of FileAndParent)
        Try
            blSubFile = False
            Dim oListAdded As New List(Of Integer)
            Dim oListFileInfo As New List(Of Addins_ePDMGateway.FileAndParent)
            Call listFileToCheck.ForEach(Function(m1) Me.Add3DToDraw(m1, oListAdded, oListFileInfo))
            Return oListFileInfo
        Catch ex As Exception
            EpdmGatewayStandard.myCAD_WriteInLog("Error in AddFileToRebuild", False)
            EpdmGatewayStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Function

    ''' <summary>
    ''' Pre-order depth-first walk: a node is added before its children, and nodes without a Tag are
    ''' skipped. Each recursive call has its own Try, so an error in one child's subtree is logged
    ''' and its siblings are still visited.
    ''' </summary>
    Private Sub GetFileChecked(oNode As TreeNode, ByRef lgsFileName As List(Of FileAndParent))
        Try
            If oNode.Checked AndAlso Not oNode.Tag Is Nothing Then
                lgsFileName.Add(DirectCast(oNode.Tag, FileAndParent))
            End If
            For Each oChild As TreeNode In oNode.Nodes
                GetFileChecked(oChild, lgsFileName)
            Next
        Catch ex As Exception
            EpdmGatewayStandard.myCAD_WriteInLog("Error in GetFileChecked", False)
            EpdmGatewayStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub
    ''' <summary>
    ''' Collects the leaves of the whole tree, adds each checked leaf, then climbs from every leaf
    ''' through GetNodeParentChecked; tags are read as EdmFileInfo here rather than FileAndParent.
    ''' </summary>
    Private Sub GetFileCheckedInvert(oTreeView As TreeView, ByRef lgsFileName As List(Of Global.EPDM.Interop.epdm.EdmFileInfo))
        Try
            Dim ChildNodes As New List(Of TreeNode)
            EpdmGatewayStandard.mcControl.GetAllNodes(oTreeView, ChildNodes, -1, -1)
            If Not ChildNodes Is Nothing Then
                Dim NodesWithoutChildren As List(Of TreeNode) = Nothing

                ' Trouver les nodes sans enfants
                NodesWithoutChildren = ChildNodes.FindAll(Function(m1) m1.Nodes.Count = 0)

                ' Ajout des fichiers cochés à liste fichier + ajout des parents dans la liste
                For Each childNode As TreeNode In NodesWithoutChildren

                    ' Only leaves are tested directly; inner nodes enter the list only through the
                    ' parent rule below.
                    If childNode.Checked AndAlso Not childNode.Tag Is Nothing Then
                        lgsFileName.Add(DirectCast(childNode.Tag, Global.EPDM.Interop.epdm.EdmFileInfo))
                    End If
                    GetNodeParentChecked(childNode, lgsFileName)
                Next
            End If
        Catch ex As Exception
            EpdmGatewayStandard.myCAD_WriteInLog("Error in GetFileChecked", False)
            EpdmGatewayStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' Climbs from onode to the root, adding the current node whenever its parent is checked.
    ''' Example: leaf L, unchecked, under checked B under unchecked root A: at L the parent B is
    ''' checked so L is added; at B the parent A is unchecked; at A there is no parent and the climb
    ''' stops.
    ''' </summary>
    Private Sub GetNodeParentChecked(onode As TreeNode, ByRef lgsFileName As List(Of Global.EPDM.Interop.epdm.EdmFileInfo))
        Try
            Dim oNodeParent As TreeNode = onode.Parent
            If Not oNodeParent Is Nothing Then
                If oNodeParent.Checked AndAlso Not onode.Tag Is Nothing Then
                    lgsFileName.Add(DirectCast(onode.Tag, Global.EPDM.Interop.epdm.EdmFileInfo))
                End If
                GetNodeParentChecked(oNodeParent, lgsFileName)
            End If
        Catch ex As Exception
            EpdmGatewayStandard.myCAD_WriteInLog("Error in GetFileChecked", False)
            EpdmGatewayStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub
    ''' <summary>
    ''' Adds one root node keyed and labelled by file name with its FileAndParent as Tag, nests its
    ''' references beneath it, expands it and checks it. Declared without a return type, it returns
    ''' Object, which the ForEach caller ignores.
    ''' </summary>
    Private Function AddFileInTreeNode(ByVal edmFileInfo As FileAndParent, ByVal oTreenodes As TreeView, ByVal blMigration2015 As Boolean, ByVal olist As List(Of Integer), ocheck As Boolean)
        Dim currentFile As Global.EPDM.Interop.epdm.IEdmFile5 = edmFileInfo.EpdmFile
        Dim parentFolder As Global.EPDM.Interop.epdm.IEdmFolder5 = edmFileInfo.ParentFolder
        Dim lgsReference As New List(Of Global.EPDM.Interop.epdm.IEdmReference5)
        Dim stPathRef As String
        Dim imageIndex As Integer
        Dim oNode As TreeNode
        Try
            imageIndex = ImageFile(edmFileInfo.EpdmFile.Name)
            oNode = oTreenodes.Nodes.Add(currentFile.Name, currentFile.Name, imageIndex, imageIndex)
            oNode.Tag = edmFileInfo
            ' A root whose icon is PartDep stops here, checked but with no references added
            ' beneath it.
            If imageIndex = eIcons.PartDep Then
                oNode.Checked = True
                Exit Function
            End If
            If currentFile Is Nothing = False Then
                ' The reference tree is opened in the context of the parent folder given with the
                ' file, and its local path is passed down unchanged through every recursion level.
                Dim ref As Global.EPDM.Interop.epdm.IEdmReference7 = currentFile.GetReferenceTree(edmFileInfo.ParentFolder.ID, 0)
                stPathRef = currentFile.GetLocalPath(edmFileInfo.ParentFolder.ID)
                AddDepedencies(ref, oNode, stPathRef, blMigration2015, olist, ocheck)
                ' Expanded so that the whole dependency tree is visible when the dialog opens.
                oNode.ExpandAll()
                oNode.Checked = True
            End If
        Catch ex As Exception
            EpdmGatewayStandard.myCAD_WriteInLog("Error in AddFileInTreeNode", False)
            EpdmGatewayStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Function

    ''' <summary>
    ''' Appends the file if its ID is new and, when it is a drawing, appends the parts and
    ''' assemblies its reference tree lists. The inner Try means a failure while reading references
    ''' still leaves the drawing itself in the list.
    ''' </summary>
    Private Function Add3DToDraw(edmFileInfo As FileAndParent, ByVal olist As List(Of Integer), ByRef gfileList As List(Of FileAndParent))
        Dim currentFile As Global.EPDM.Interop.epdm.IEdmFile5 = edmFileInfo.EpdmFile
        Dim parentFolder As Global.EPDM.Interop.epdm.IEdmFolder5 = edmFileInfo.ParentFolder
        Dim lgsReference As New List(Of Global.EPDM.Interop.epdm.IEdmReference5)
        Dim stPathRef As String
        Dim stpath3D As String
        Try
            If currentFile Is Nothing = False Then
                If olist.Exists(Function(m As Integer) m = currentFile.ID) = False Then
                    olist.Add(currentFile.ID)
                    gfileList.Add(edmFileInfo)
                End If
                ' The name is lower-cased before taking the extension, so "Plan.SLDDRW" is treated
                ' as a drawing too.
                If System.IO.Path.GetExtension(currentFile.Name.ToLower) = ".slddrw" Then
                    Dim ref As Global.EPDM.Interop.epdm.IEdmReference7 = currentFile.GetReferenceTree(edmFileInfo.ParentFolder.ID, 0)
                    stPathRef = Nothing
                    Try
                        Dim epos As Global.EPDM.Interop.epdm.IEdmPos5 = ref.GetFirstChildPosition2(stPathRef, True, True, 15, 0)
                        Do Until epos.IsNull
                            Dim fileD As Global.EPDM.Interop.epdm.IEdmReference7 = ref.GetNextChild(epos)
                            If fileD.Folder Is Nothing = False Then
                                Dim oFileInfo As New FileAndParent(fileD.File, fileD.Folder)
                                stpath3D = System.IO.Path.GetExtension(fileD.FoundPath)
                                ' Only parts and assemblies are kept; any other referenced type,
                                ' such as a sheet format, is skipped, judged by the extension of
                                ' FoundPath.
                                If stpath3D.ToLower = ".sldprt" Or stpath3D.ToLower = ".sldasm" Then
                                    If fileD.Folder Is Nothing = False Then
                                        If olist.Exists(Function(m As Integer) m = fileD.FileID) = False Then
                                            olist.Add(fileD.FileID)
                                            gfileList.Add(oFileInfo)
                                        End If
                                    End If
                                End If
                            End If
                        Loop
                    Catch ex As Exception
                        EpdmGatewayStandard.myCAD_WriteInLog("Error in AddWhereUsed", False)
                        EpdmGatewayStandard.myCAD_WriteErrInLog(ex, Err)
                    End Try
                End If
            End If
        Catch ex As Exception
            EpdmGatewayStandard.myCAD_WriteInLog("Error in Add3DToDraw", False)
            EpdmGatewayStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Function

    ''' <summary>
    ''' Depth-first recursion over a file's references. A child is marked in olist before its own
    ''' references are walked, which ends cycles: root A references B and B references A, so A is
    ''' nested once under B, and B, already listed, is not nested again under that A.
    ''' </summary>
    Private Sub AddDepedencies(ByVal ref As Global.EPDM.Interop.epdm.IEdmReference7, ByVal onode As TreeNode, stPathRef As String, ByVal blMigration2015 As Boolean, ByVal olist As List(Of Integer), ocheck As Boolean)
        Dim stpath As String
        Dim stPathChild As String = Nothing
        Dim imageIndex As Integer
        Try
            Dim epos As Global.EPDM.Interop.epdm.IEdmPos5 = ref.GetFirstChildPosition2(stPathChild, True, True, 15, 0)
            Do Until epos.IsNull
                Dim fileD As Global.EPDM.Interop.epdm.IEdmReference7 = ref.GetNextChild(epos)
                stpath = System.IO.Path.GetExtension(fileD.FoundPath)
                ' References without a folder get no node.
                If fileD.Folder Is Nothing = False Then
                    If olist.Exists(Function(m As Integer) m = fileD.FileID) = False Then
                        olist.Add(fileD.FileID)
                        imageIndex = ImageFile(fileD.FoundPath)
                        Dim strFileName As String
                        Dim oFileInfo As New FileAndParent(fileD.File, fileD.Folder)
                        Dim onodereference As TreeNode
                        ' A checked-out file's label gets a translated text and the locking user's
                        ' name appended, so the node key and text differ from the bare file name.
                        If fileD.File.IsLocked = True Then
                            strFileName = fileD.File.Name & EpdmGatewayStandard.mcmyCAD.Traduction2("PDMRebuild.msg029", "", "", "", "", "", "") & fileD.File.LockedByUser.Name
                        Else
                            strFileName = fileD.File.Name
                        End If
                        blSubFile = True
                        onodereference = onode.Nodes.Add(strFileName, strFileName, imageIndex, imageIndex)
                        onodereference.Tag = oFileInfo
                        ' Example: ocheck True starts every child unchecked so the user opts in;
                        ' ocheck False starts them all checked.
                        onodereference.Checked = Not ocheck
                        Dim ref1 As Global.EPDM.Interop.epdm.IEdmReference7 = fileD.File.GetReferenceTree(fileD.FolderID, 0)
                        ' The child's own reference tree is opened in the child's folder, not the
                        ' root's, and the same olist is passed down so deduplication spans the
                        ' whole tree.
                        AddDepedencies(ref1, onodereference, stPathRef, blMigration2015, olist, ocheck)
                        If blMigration2015 = True Then
                            ' In migration mode, drawings that use this child are added beside its
                            ' own references under the same node.
                            ExtractDrawings(fileD.File, fileD.Folder, onodereference, olist)
                        End If
                    End If
                End If
            Loop
        Catch ex As Exception
            EpdmGatewayStandard.myCAD_WriteInLog("Error in AddWhereUsed", False)
            EpdmGatewayStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub
    ''' <summary>
    ''' Lower-cases the extension, so matching ignores case: "Bracket.SLDPRT" gives ".sldprt" and
    ''' Part (0). A name with no extension or an unlisted one gives Autre (18). The result is used
    ''' as both image and selected-image index of tree nodes.
    ''' </summary>
    Overloads Function ImageFile(ByVal stpath As String) As Integer
        Dim stExt As String = LCase(System.IO.Path.GetExtension(stpath))

        Select Case stExt
            Case ".sldprt"
                Return eIcons.Part
            Case ".prtdot"
                Return eIcons.Part
            Case ".prt"
                Return eIcons.Part
            Case ".sldasm"
                Return eIcons.Assembly
            Case ".asmdot"
                Return eIcons.Assembly
            Case ".slddrw"
                Return eIcons.Drawing
            Case ".drwdot"
                Return eIcons.Drawing
            Case ".easm"
                Return eIcons.EASM
            Case ".eprt"
                Return eIcons.EPRT
            Case ".edrw"
                Return eIcons.EDRW
            Case ".stl"
                Return eIcons.STL
            Case ".swstd"
                Return eIcons.swstd
            Case ".sldreg"
                Return eIcons.sldreg
            Case ".ini"
                Return eIcons.Ini
            Case ".txt"
                Return eIcons.txt
            Case ".log"
                Return eIcons.txt
            Case ".csv"
                Return eIcons.txt
            Case ".prn"
                Return eIcons.txt
            Case ".pdf"
                Return eIcons.pdf
            Case ".dll"
                Return eIcons.Dll
            Case ".bat"
                Return eIcons.Bat
            Case ".htm"
                Return eIcons.IE7
            Case ".html"
                Return eIcons.IE7
            Case ".mht"
                Return eIcons.IE7
            Case ".xml"
                Return eIcons.IE7
            Case ".gif"
                Return eIcons.Image
            Case ".jpg"
                Return eIcons.Image
            Case ".png"
                Return eIcons.Image
            Case ".ico"
                Return eIcons.Image
            Case ".msp"
                Return eIcons.Image
            Case ".img"
                Return eIcons.Image
            Case ".jp2"
                Return eIcons.Image
            Case ".jpc"
                Return eIcons.Image
            Case ".pcx"
                Return eIcons.Image
            Case ".psd"
                Return eIcons.Image
            Case ".pxr"
                Return eIcons.Image
            Case ".tga"
                Return eIcons.Image
            Case ".wbm"
                Return eIcons.Image
            Case ".wmf"
                Return eIcons.Image
            Case ".bmp"
                Return eIcons.Image
            Case ".rle"
                Return eIcons.Image
            Case ".tiff"
                Return eIcons.Image
            Case ".tif"
                Return eIcons.Image

            Case ".mdb"
                Return eIcons.Mdb
            Case ".pps"
                Return eIcons.pps
            Case ".ppt"
                Return eIcons.pps
            Case ".pptx"
                Return eIcons.pps
            Case ".potx"
                Return eIcons.pps
            Case ".pot"
                Return eIcons.pps
            Case ".ppsx"
                Return eIcons.pps
            Case ".doc"
                Return eIcons.word
            Case ".rtf"
                Return eIcons.word
            Case ".docx"
                Return eIcons.word
            Case ".dotx"
                Return eIcons.word
            Case ".dot"
                Return eIcons.word
            Case ".wps"
                Return eIcons.word

            Case ".xls"
                Return eIcons.xls
            Case ".xlsx"
                Return eIcons.xls
            Case ".xltx"
                Return eIcons.xls
            Case ".xlt"
                Return eIcons.xls
            Case ".zip"
                Return eIcons.Zip
            Case ".rar"
                Return eIcons.Zip
            Case ".mp3"
                Return eIcons.Musique
            Case ".mpg"
                Return eIcons.Musique
            Case ".asf"
                Return eIcons.Musique
            Case ".wma"
                Return eIcons.Musique
            Case ".wmv"
                Return eIcons.Musique
            Case ".avi"
                Return eIcons.Musique
            Case ".mpeg"
                Return eIcons.Musique
            Case ".midi"
                Return eIcons.Musique
            Case ".aiff"
                Return eIcons.Musique
            Case ".au"
                Return eIcons.Musique
            Case ".reg"
                Return eIcons.reg
        End Select
        Return eIcons.Autre
    End Function

    ''' <summary>
    ''' Values are passed straight to TreeNode image indexes, so each must match the position of its
    ''' picture in the tree's image list; renumbering one would show the wrong icon.
    ''' </summary>
    Enum eIcons
        Part = 0
        PartSuppr = 1
        PartDep = 2
        PartNoFound = 3
        Assembly = 4
        AssemblySuppr = 5
        AssemblyDep = 6
        AssemblyNoFound = 7
        Drawing = 8
        DrawingDet = 9
        FolderClosed = 10
        FolderOpen = 11
        File = 12
        PropertyIcon = 13
        FolderEmpty = 14
        NoTopMost = 15
        TopMost = 16
        TooboxPart = 17
        Autre = 18
        Bat = 19
        Dll = 20
        EASM = 21
        EDRW = 22
        EPRT = 23
        IE7 = 24
        Image = 25
        Ini = 26
        Mdb = 27
        Musique = 28
        pdf = 29
        pps = 30
        STL = 31
        swstd = 32
        txt = 33
        word = 34
        xls = 35
        Zip = 36
        reg = 37
        sldreg = 38
        VirtualComponentAssembly = 39
        VirtualComponentPart = 40
    End Enum

    ''' <summary>
    ''' Adds each drawing found among this file's parent references as a checked child of onode.
    ''' A drawing whose ID is already in oListTreeIDs, the IDs of the tree, is not added again.
    ''' Returns True when the walk ends, and False after a logged error.
    ''' </summary>
    Private Function ExtractDrawings(ByVal v_riedmCurrentFile As Global.EPDM.Interop.epdm.IEdmFile5, ByVal v_riedmCurrentFileParentFolder As Global.EPDM.Interop.epdm.IEdmFolder5, onode As TreeNode, oListTreeIDs As List(Of Integer)) As Boolean
        Dim oParentRef As Global.EPDM.Interop.epdm.IEdmReference9
        Dim oParentFileRef As Global.EPDM.Interop.epdm.IEdmReference9
        Try
            oParentRef = v_riedmCurrentFile.GetReferenceTree(v_riedmCurrentFileParentFolder.ID, 0)

            ' Walks the files that reference this one, its parents, instead of its children.
            Dim epos As Global.EPDM.Interop.epdm.IEdmPos5 = oParentRef.GetFirstParentPosition2(0, False, 15)
            Do Until epos.IsNull
                oParentFileRef = oParentRef.GetNextParent(epos)
                ' The extension is lower-cased before comparison, and the check on oListTreeIDs
                ' keeps a drawing used by two children from appearing twice in the tree.
                If System.IO.Path.GetExtension(oParentFileRef.FoundPath).ToLower = ".slddrw" AndAlso oListTreeIDs.Contains(oParentFileRef.FileID) = False Then
                    oListTreeIDs.Add(oParentFileRef.FileID)
                    Dim oFileInfo As New FileAndParent(oParentFileRef.File, oParentFileRef.Folder)
                    Dim strFileName As String
                    ' The lock label uses the "msg030" text key, whereas AddDepedencies uses
                    ' "PDMRebuild.msg029".
                    If oParentFileRef.File.IsLocked = True Then
                        strFileName = oParentFileRef.File.Name & EpdmGatewayStandard.mcmyCAD.Traduction2("msg030", "", "", "", "", "", "") & oParentFileRef.File.LockedByUser.Name
                    Else
                        strFileName = oParentFileRef.File.Name
                    End If
                    blSubFile = True
                    Dim oNodeDrawing As TreeNode = onode.Nodes.Add(strFileName, strFileName, eIcons.Drawing, eIcons.Drawing)
                    oNodeDrawing.Tag = oFileInfo
                    ' Drawing nodes ignore the ocheck setting, always start checked, and get no
                    ' children of their own.
                    oNodeDrawing.Checked = True
                End If
            Loop
            Return True
        Catch ex As System.Exception
            EpdmGatewayStandard.myCAD_WriteInLog("Error in ExtractLinkParentOneLevelMigration", False)
            EpdmGatewayStandard.myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Builds a where-used tree by recursing upward through the parents of each file, keeping only
    ''' parts, assemblies and drawings; every node starts checked, and stUser and stPathRef are only
    ''' passed along. No ID list is kept here, so a file used in two places appears under each.
    ''' </summary>
    Private Sub AddWhereUsed(ByVal ref As Global.EPDM.Interop.epdm.IEdmReference7, ByVal onode As TreeNode, ByVal stUser As String, stPathRef As String)
        Try
            Dim imageIndex As Integer
            Dim stPath As String
            Dim epos As Global.EPDM.Interop.epdm.IEdmPos5 = ref.GetFirstParentPosition2(0, False, 15)
            Do Until epos.IsNull
                Dim fileD As Global.EPDM.Interop.epdm.IEdmReference7 = ref.GetNextParent(epos)
                stPath = System.IO.Path.GetExtension(fileD.FoundPath)
                ' Parents of any other type are neither shown nor climbed through, so the
                ' recursion stops at them.
                If stPath.ToLower = ".sldprt" Or stPath.ToLower = ".sldasm" Or stPath.ToLower = ".slddrw" Then
                    imageIndex = ImageFile(fileD.FoundPath)
                    Dim strFileName As String
                    Dim oFileInfo As New FileAndParent(fileD.File, fileD.Folder)
                    Dim onodereference As TreeNode
                    If fileD.File.IsLocked = True Then
                        strFileName = fileD.File.Name & EpdmGatewayStandard.mcmyCAD.Traduction2("msg030", "", "", "", "", "", "") & fileD.File.LockedByUser.Name
                    Else
                        strFileName = fileD.File.Name
                    End If
                    onodereference = onode.Nodes.Add(strFileName, strFileName, imageIndex, imageIndex)
                    onodereference.Tag = oFileInfo
                    onodereference.Checked = True
                    Dim ref1 As Global.EPDM.Interop.epdm.IEdmReference7 = fileD.File.GetReferenceTree(fileD.FolderID, 0)
                    ' The parent's own reference tree is opened in its folder before recursing one
                    ' level further up.
                    AddWhereUsed(ref1, onodereference, stUser, stPathRef)
                End If
            Loop
        Catch ex As Exception
            EpdmGatewayStandard.myCAD_WriteInLog("Error in AddWhereUsed", False)
            EpdmGatewayStandard.myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub
End Class
