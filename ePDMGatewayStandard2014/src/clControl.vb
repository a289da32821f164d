''' <summary>
''' Provides Windows Forms helpers for finding controls and tree nodes, showing message boxes, and
''' saving and restoring where a form sits on screen. The form-state methods read and write
''' "FormState" settings through the clmyCAD object passed to the constructor. Keys are built as
''' form name &amp; Indice &amp; a property suffix, and Version, ProductName and XmlPathFolder are
''' passed through unchanged. GetFormState2/3 and SaveFormState2 use GetAllControls to walk every
''' nested control for splitters and SelectFilesAndFolders controls. GetAllNodes drives the
''' recursive GetAllSubNodes. Most methods log exceptions with ralreTia_WriteErrInLog and return a
''' neutral result instead of throwing.
''' </summary>
Public Class clControl

  Inherits StandardShared

  ''' <summary>
  ''' Settings store used by every Get/SaveFormState method and assigned only in the constructor, so
  ''' it must be set before those calls or each one ends in its logged exception path.
  ''' </summary>
  Private mcmyCAD As clmyCAD

  Public Sub New(ByVal omyCAD As clmyCAD)
    mcmyCAD = omyCAD
  End Sub

  ''' <summary>
  ''' Looks only at the direct children of oControl, not nested ones, and returns the first whose
  ''' Name equals stName; returns Nothing when none matches or on error.
  ''' </summary>
  Public Function GetControlByName(ByVal stName As String, ByVal oControl As System.Windows.Forms.Control) As System.Windows.Forms.Control
    Try
      For Each octrl As System.Windows.Forms.Control In oControl.Controls
        If octrl.Name = stName Then Return octrl
      Next
      Return Nothing
    Catch ex As Exception
      ralreTia_WriteErrInLog(ex, Err)
      Return Nothing
    End Try
  End Function

  ''' <summary>
  ''' Fills clAllNodes, cleared first, depth-first with each node before its children. lgNiveauMax
  ''' -1 means unlimited; traced through GetAllSubNodes starting at level 1, 0 keeps only root nodes
  ''' and 1 keeps roots plus their direct children. intImageindex -1 takes every node, otherwise
  ''' only nodes with that ImageIndex, but a non-matching node's children are still searched.
  ''' Returns False on error, with the list possibly partly filled.
  ''' </summary>
  Public Function GetAllNodes(ByVal oTreeView As System.Windows.Forms.TreeView, ByRef clAllNodes As List(Of System.Windows.Forms.TreeNode), Optional ByVal lgNiveauMax As Long = -1, Optional ByVal intImageindex As Integer = -1) As Boolean
    Try
      clAllNodes.Clear()
      For Each ot As System.Windows.Forms.TreeNode In oTreeView.Nodes
        If intImageindex = -1 Then
          clAllNodes.Add(ot)
        Else
          If ot.ImageIndex = intImageindex Then clAllNodes.Add(ot)
        End If
        ' Children of root nodes are checked against lgNiveauMax as level 1.
        GetAllSubNodes(ot, clAllNodes, 1, lgNiveauMax, intImageindex)
      Next
      Return True
    Catch ex As Exception
      ralreTia_WriteErrInLog(ex, Err)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Restores position, size, TopMost and WindowState from values written by SaveFormState with the
  ''' same Indice. Indice lets one form keep several separate states, since every key is
  ''' thisForm.Name &amp; Indice &amp; ".Left" and so on.
  ''' </summary>
  Public Sub GetFormState(ByVal thisForm As System.Windows.Forms.Form, Optional ByVal Indice As String = "", Optional ByVal Version As String = "", Optional ByVal ProductName As String = "", Optional ByVal XmlPathFolder As String = "")
    Try

      Dim thisScreen As Rectangle = Screen.PrimaryScreen.Bounds
      ' The default centres the form on the primary screen: a screen 1920 wide and a form 800 wide
      ' give (1920-800)/2 = 560.
      Dim mcLeft As Integer = mcmyCAD.GetXMLSetting("FormState", thisForm.Name & Indice & ".Left", ((thisScreen.Width - thisForm.Width) / 2), Version, ProductName, XmlPathFolder)
      Dim mcTop As Integer = mcmyCAD.GetXMLSetting("FormState", thisForm.Name & Indice & ".Top", ((thisScreen.Height - thisForm.Height) / 2), Version, ProductName, XmlPathFolder)
      Dim mcWidth As Integer = mcmyCAD.GetXMLSetting("FormState", thisForm.Name & Indice & ".Width", thisForm.Width, Version, ProductName, XmlPathFolder)
      Dim mcHeight As Integer = mcmyCAD.GetXMLSetting("FormState", thisForm.Name & Indice & ".Height", thisForm.Height, Version, ProductName, XmlPathFolder)
      Dim mcTopMost As Boolean = mcmyCAD.GetXMLSetting("FormState", thisForm.Name & Indice & ".TopMost", thisForm.TopMost, Version, ProductName, XmlPathFolder)

      'pour eviter que la fenetre sorte de l'écran
      If mcLeft + mcWidth > thisScreen.Width Then mcLeft = thisScreen.Width - mcWidth
      ' As with Left: a saved top of 900 and height of 400 on a 1080-high screen gives 1300 >
      ' 1080, so top becomes 680.
      If mcTop + mcHeight > thisScreen.Height Then mcTop = thisScreen.Height - mcHeight
      ' Runs after the right/bottom clamp, so a form larger than the screen keeps its left/top
      ' edge visible: width 2000 on a 1920 screen gives left -80, then 0.
      If mcLeft < 0 Then mcLeft = 0
      If mcTop < 0 Then mcTop = 0

      thisForm.Left = mcLeft
      thisForm.Top = mcTop
      thisForm.Width = mcWidth
      thisForm.Height = mcHeight
      thisForm.TopMost = mcTopMost
      ' Set after the bounds, so a saved Maximized state keeps the bounds just applied as the
      ' form's normal bounds. The default 0 is FormWindowState.Normal.
      thisForm.WindowState = mcmyCAD.GetXMLSetting("FormState", thisForm.Name & Indice & ".WindowState", 0, Version, ProductName, XmlPathFolder)

    Catch ex As Exception
      ralreTia_WriteErrInLog(ex, Err)
    End Try
  End Sub

  ''' <summary>
  ''' Same restore as GetFormState. When blInternalControls is True, it also restores each
  ''' SplitContainer's SplitterDistance and the mcExpand member of each control whose runtime type
  ''' name is SelectFilesAndFolders, as written by SaveFormState2.
  ''' </summary>
  Public Sub GetFormState2(ByVal thisForm As System.Windows.Forms.Form, Optional ByVal blInternalControls As Boolean = False, Optional ByVal Indice As String = "", Optional ByVal Version As String = "", Optional ByVal ProductName As String = "", Optional ByVal XmlPathFolder As String = "")
    Try

      Dim thisScreen As Rectangle = Screen.PrimaryScreen.Bounds
      Dim mcLeft As Integer = mcmyCAD.GetXMLSetting("FormState", thisForm.Name & Indice & ".Left", ((thisScreen.Width - thisForm.Width) / 2), Version, ProductName, XmlPathFolder)
      Dim mcTop As Integer = mcmyCAD.GetXMLSetting("FormState", thisForm.Name & Indice & ".Top", ((thisScreen.Height - thisForm.Height) / 2), Version, ProductName, XmlPathFolder)
      Dim mcWidth As Integer = mcmyCAD.GetXMLSetting("FormState", thisForm.Name & Indice & ".Width", thisForm.Width, Version, ProductName, XmlPathFolder)
      Dim mcHeight As Integer = mcmyCAD.GetXMLSetting("FormState", thisForm.Name & Indice & ".Height", thisForm.Height, Version, ProductName, XmlPathFolder)
      Dim mcTopMost As Boolean = mcmyCAD.GetXMLSetting("FormState", thisForm.Name & Indice & ".TopMost", thisForm.TopMost, Version, ProductName, XmlPathFolder)

      'pour eviter que la fenetre sorte de l'écran
      If mcLeft + mcWidth > thisScreen.Width Then mcLeft = thisScreen.Width - mcWidth
      If mcTop + mcHeight > thisScreen.Height Then mcTop = thisScreen.Height - mcHeight
      If mcLeft < 0 Then mcLeft = 0
      If mcTop < 0 Then mcTop = 0

      thisForm.Left = mcLeft
      thisForm.Top = mcTop
      thisForm.Width = mcWidth
      thisForm.Height = mcHeight
      thisForm.TopMost = mcTopMost
      thisForm.WindowState = mcmyCAD.GetXMLSetting("FormState", thisForm.Name & Indice & ".WindowState", 0, Version, ProductName, XmlPathFolder)

      If blInternalControls Then

        Dim clAllControls As New Collection
        GetAllControls(thisForm, clAllControls)

        For Each oCtrl As System.Windows.Forms.Control In clAllControls

          ' Matching uses the exact runtime type name, so a class derived from SplitContainer
          ' under another name is skipped. Keys use only the control's own Name, so two nested
          ' controls with the same Name share one setting.
          Select Case oCtrl.GetType.Name
            Case "SplitContainer"
              Dim oSplitcontainer As System.Windows.Forms.SplitContainer = CType(oCtrl, System.Windows.Forms.SplitContainer)
              oSplitcontainer.SplitterDistance = mcmyCAD.GetXMLSetting("FormState", thisForm.Name & Indice & "." & oSplitcontainer.Name & ".SplitterDistance", oSplitcontainer.SplitterDistance, Version, ProductName, XmlPathFolder)
            Case "SelectFilesAndFolders"
              ' Late binding through Object reaches mcExpand without a compile-time reference to
              ' the control's type; this requires Option Strict Off.
              Dim oSelect As Object = oCtrl
              oSelect.mcExpand = CBool(mcmyCAD.GetXMLSetting("FormState", thisForm.Name & Indice & "." & oCtrl.Name & ".mcExpand", oSelect.mcExpand, Version, ProductName, XmlPathFolder))
          End Select

        Next

      End If

    Catch ex As Exception
      ralreTia_WriteErrInLog(ex, Err)
    End Try
  End Sub

  ''' <summary>
  ''' Same as GetFormState2 except that the on-screen clamp applies only with a single screen.
  ''' </summary>
  Public Sub GetFormState3(ByVal thisForm As System.Windows.Forms.Form, Optional ByVal blInternalControls As Boolean = False, Optional ByVal Indice As String = "", Optional ByVal Version As String = "", Optional ByVal ProductName As String = "", Optional ByVal XmlPathFolder As String = "")
    Try

      Dim thisScreen As Rectangle = Screen.PrimaryScreen.Bounds
      Dim mcLeft As Integer = mcmyCAD.GetXMLSetting("FormState", thisForm.Name & Indice & ".Left", ((thisScreen.Width - thisForm.Width) / 2), Version, ProductName, XmlPathFolder)
      Dim mcTop As Integer = mcmyCAD.GetXMLSetting("FormState", thisForm.Name & Indice & ".Top", ((thisScreen.Height - thisForm.Height) / 2), Version, ProductName, XmlPathFolder)
      Dim mcWidth As Integer = mcmyCAD.GetXMLSetting("FormState", thisForm.Name & Indice & ".Width", thisForm.Width, Version, ProductName, XmlPathFolder)
      Dim mcHeight As Integer = mcmyCAD.GetXMLSetting("FormState", thisForm.Name & Indice & ".Height", thisForm.Height, Version, ProductName, XmlPathFolder)
      Dim mcTopMost As Boolean = mcmyCAD.GetXMLSetting("FormState", thisForm.Name & Indice & ".TopMost", thisForm.TopMost, Version, ProductName, XmlPathFolder)

      'Si Multi-ecran, l'ecran enregistre peut se trouver en dehors de l'espace de l'ecran principal
      If Screen.AllScreens.Length = 1 Then
        'pour eviter que la fenetre sorte de l'écran
        If mcLeft + mcWidth > thisScreen.Width Then mcLeft = thisScreen.Width - mcWidth
        If mcTop + mcHeight > thisScreen.Height Then mcTop = thisScreen.Height - mcHeight
        If mcLeft < 0 Then mcLeft = 0
        If mcTop < 0 Then mcTop = 0
      End If

      ' With several screens the saved position is applied unclamped, so a window on a monitor
      ' left of or above the primary one keeps its negative coordinates.
      thisForm.Left = mcLeft
      thisForm.Top = mcTop
      thisForm.Width = mcWidth
      thisForm.Height = mcHeight
      thisForm.TopMost = mcTopMost
      thisForm.WindowState = mcmyCAD.GetXMLSetting("FormState", thisForm.Name & Indice & ".WindowState", 0, Version, ProductName, XmlPathFolder)

      If blInternalControls Then

        Dim clAllControls As New Collection
        GetAllControls(thisForm, clAllControls)

        For Each oCtrl As System.Windows.Forms.Control In clAllControls

          Select Case oCtrl.GetType.Name
            Case "SplitContainer"
              Dim oSplitcontainer As System.Windows.Forms.SplitContainer = CType(oCtrl, System.Windows.Forms.SplitContainer)
              oSplitcontainer.SplitterDistance = mcmyCAD.GetXMLSetting("FormState", thisForm.Name & Indice & "." & oSplitcontainer.Name & ".SplitterDistance", oSplitcontainer.SplitterDistance, Version, ProductName, XmlPathFolder)
            Case "SelectFilesAndFolders"
              Dim oSelect As Object = oCtrl
              oSelect.mcExpand = CBool(mcmyCAD.GetXMLSetting("FormState", thisForm.Name & Indice & "." & oCtrl.Name & ".mcExpand", oSelect.mcExpand, Version, ProductName, XmlPathFolder))
          End Select

        Next

      End If

    Catch ex As Exception
      ralreTia_WriteErrInLog(ex, Err)
    End Try
  End Sub

  ''' <summary>
  ''' Always writes WindowState, but writes bounds and TopMost only in the Normal state, so closing
  ''' a maximized or minimized form keeps the last normal bounds for GetFormState.
  ''' </summary>
  Public Sub SaveFormState(ByVal thisForm As System.Windows.Forms.Form, Optional ByVal Indice As String = "", Optional ByVal Version As String = "", Optional ByVal ProductName As String = "", Optional ByVal XmlPathFolder As String = "")
    Try
      Dim mcWindowState As Integer = thisForm.WindowState
      mcmyCAD.SaveXMLSetting("FormState", thisForm.Name & Indice & ".WindowState", CStr(mcWindowState), Version, ProductName, XmlPathFolder)
      If mcWindowState = FormWindowState.Normal Then
        mcmyCAD.SaveXMLSetting("FormState", thisForm.Name & Indice & ".Left", thisForm.Left, Version, ProductName, XmlPathFolder)
        mcmyCAD.SaveXMLSetting("FormState", thisForm.Name & Indice & ".Top", thisForm.Top, Version, ProductName, XmlPathFolder)
        mcmyCAD.SaveXMLSetting("FormState", thisForm.Name & Indice & ".Width", thisForm.Width, Version, ProductName, XmlPathFolder)
        mcmyCAD.SaveXMLSetting("FormState", thisForm.Name & Indice & ".Height", thisForm.Height, Version, ProductName, XmlPathFolder)
        mcmyCAD.SaveXMLSetting("FormState", thisForm.Name & Indice & ".TopMost", thisForm.TopMost, Version, ProductName, XmlPathFolder)
      End If
    Catch ex As Exception
      ralreTia_WriteErrInLog(ex, Err)
    End Try
  End Sub

  ''' <summary>
  ''' Writes bounds and TopMost in every window state, unlike SaveFormState. When blInternalControls
  ''' is True it also writes SplitterDistance and mcExpand under the keys GetFormState2/3 read back.
  ''' </summary>
  Public Sub SaveFormState2(ByVal thisForm As System.Windows.Forms.Form, Optional ByVal blInternalControls As Boolean = False, Optional ByVal Indice As String = "", Optional ByVal Version As String = "", Optional ByVal ProductName As String = "", Optional ByVal XmlPathFolder As String = "")
    Try
      Dim mcWindowState As Integer = thisForm.WindowState
      mcmyCAD.SaveXMLSetting("FormState", thisForm.Name & Indice & ".WindowState", CStr(mcWindowState), Version, ProductName, XmlPathFolder)
      mcmyCAD.SaveXMLSetting("FormState", thisForm.Name & Indice & ".Left", thisForm.Left, Version, ProductName, XmlPathFolder)
      mcmyCAD.SaveXMLSetting("FormState", thisForm.Name & Indice & ".Top", thisForm.Top, Version, ProductName, XmlPathFolder)
      mcmyCAD.SaveXMLSetting("FormState", thisForm.Name & Indice & ".Width", thisForm.Width, Version, ProductName, XmlPathFolder)
      mcmyCAD.SaveXMLSetting("FormState", thisForm.Name & Indice & ".Height", thisForm.Height, Version, ProductName, XmlPathFolder)
      mcmyCAD.SaveXMLSetting("FormState", thisForm.Name & Indice & ".TopMost", thisForm.TopMost, Version, ProductName, XmlPathFolder)
      If blInternalControls Then
        Dim clAllControls As New Collection
        GetAllControls(thisForm, clAllControls)
        For Each octrl As System.Windows.Forms.Control In clAllControls
          Select Case octrl.GetType.Name
            Case "SplitContainer"
              Dim oSplitcontainer As System.Windows.Forms.SplitContainer = CType(octrl, System.Windows.Forms.SplitContainer)
              mcmyCAD.SaveXMLSetting("FormState", thisForm.Name & Indice & "." & oSplitcontainer.Name & ".SplitterDistance", oSplitcontainer.SplitterDistance, Version, ProductName, XmlPathFolder)
            Case "SelectFilesAndFolders"
              Dim oSelect As Object = octrl
              mcmyCAD.SaveXMLSetting("FormState", thisForm.Name & Indice & "." & octrl.Name & ".mcExpand", oSelect.mcExpand, Version, ProductName, XmlPathFolder)
          End Select
        Next
      End If
    Catch ex As Exception
      ralreTia_WriteErrInLog(ex, Err)
    End Try
  End Sub

  ''' <summary>
  ''' Walks depth-first, adding each parent before its children, and appends to clAllControls
  ''' without clearing it, so callers pass a new Collection. On error the walk stops and the
  ''' collection keeps what was gathered so far.
  ''' </summary>
  Public Sub GetAllControls(ByRef oParentControl As System.Windows.Forms.Control, ByRef clAllControls As Collection)
    Try
      For Each oCtrl As System.Windows.Forms.Control In oParentControl.Controls
        clAllControls.Add(oCtrl)
        If oCtrl.Controls.Count > 0 Then GetAllControls(oCtrl, clAllControls)
      Next
    Catch ex As Exception
      ralreTia_WriteErrInLog(ex, Err)
    End Try
  End Sub

  ''' <summary>
  ''' Returns the button clicked, or DialogResult.None, the type's default, if an exception was
  ''' logged. oForm's TopMost is cleared while the box is shown so a topmost form cannot cover it,
  ''' then restored. An empty Title falls back to Application.ProductName.
  ''' </summary>
  Public Function ShowMessage(ByVal Text As String, ByVal Buttons As System.Windows.Forms.MessageBoxButtons, ByVal Icons As System.Windows.Forms.MessageBoxIcon, Optional ByVal oForm As System.Windows.Forms.Form = Nothing, Optional ByVal Title As String = "") As System.Windows.Forms.DialogResult
    Try

      Dim blTopMost As Boolean
      If Not oForm Is Nothing Then
        blTopMost = oForm.TopMost
        oForm.TopMost = False
      End If

      If Title = "" Then Title = System.Windows.Forms.Application.ProductName

      Dim dlgR As System.Windows.Forms.DialogResult
      dlgR = System.Windows.Forms.MessageBox.Show(Text, Title, Buttons, Icons)

      If Not oForm Is Nothing Then oForm.TopMost = blTopMost

      'Si on n'utilise pas Nothing en parametre, message devient modal et on perd le thread
      Return dlgR

    Catch ex As Exception
      ralreTia_WriteErrInLog(ex, Err)
    End Try
  End Function

  ''' <summary>
  ''' lgNiveau is the level of oParentTreeNode's children, and the entry check stops the descent
  ''' below lgNiveauMax. Exceptions are caught without logging, which ends this branch with the
  ''' nodes gathered so far.
  ''' </summary>
  Private Sub GetAllSubNodes(ByRef oParentTreeNode As System.Windows.Forms.TreeNode, ByRef clAllNodes As List(Of System.Windows.Forms.TreeNode), ByVal lgNiveau As Long, ByVal lgNiveauMax As Long, ByVal intImageindex As Integer)
    Try
      If lgNiveauMax <> -1 AndAlso lgNiveau > lgNiveauMax Then Return
      For Each ot As System.Windows.Forms.TreeNode In oParentTreeNode.Nodes
        If intImageindex = -1 Then
          clAllNodes.Add(ot)
        Else
          If ot.ImageIndex = intImageindex Then clAllNodes.Add(ot)
        End If
        If ot.Nodes.Count > 0 Then
          ' Incrementing before the call and decrementing after it keeps lgNiveau at this level
          ' for the next sibling.
          lgNiveau += 1
          GetAllSubNodes(ot, clAllNodes, lgNiveau, lgNiveauMax, intImageindex)
          lgNiveau -= 1
        End If
      Next
    Catch ex As Exception
    End Try
  End Sub

End Class
