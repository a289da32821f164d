' Walks and edits the component tree of a SolidWorks assembly. A recursive traversal gathers
' components under the active configuration's root component, and the public methods build on it
' to recolour parts, measure the tree's depth and count virtual components. ChangeAssemblyColor
' hands each part component to two helpers: the Part instance given to the constructor recolours
' the part document, and ChangeComponentColor recolours the component instance. The public methods
' catch their own exceptions and log them through ralreTia_WriteErrInLog. They then return False,
' -1, Nothing or a partial collection instead of throwing.
Imports System.Runtime.InteropServices

Namespace ePDMGatewaySolidworks2014
''' <summary>
''' Classe de gestion d'un assemblage SW
''' </summary>
Public Class Assembly
    Inherits SolidWorksShared

    ''' <summary>
    ''' ChangeAssemblyColor uses this part helper to recolour the part documents behind components,
    ''' so it must be set by the constructor before that method runs.
    ''' </summary>
    Private mcPart As Part

    ''' <summary>
    ''' Also fills the XML and language fields declared in SolidWorksShared.
    ''' </summary>
    Sub New(ByVal xmlDoc As Xml.XmlDocument, ByVal oPart As Part, ByVal sLangue As String)
        mcPart = oPart
        xmlNLSDoc = xmlDoc
        stLangue = sLangue
    End Sub


#Region "MacroGetInformations"


#End Region

#Region "Propriétés"
    ''' <summary>
    ''' Procédure permettant de changer la couleur des composants 
    ''' </summary>
    ''' <param name="swAssemblyDoc">Document</param>
    ''' <param name="btRed">0 à 255</param>
    ''' <param name="btGreen">0 à 255</param>
    ''' <param name="btBlue">0 à 255</param>
    ''' <param name="blSubLevel">True : Va dans un niveau plus bas / False sinon</param>
    Public Function ChangeAssemblyColor(ByVal swAssemblyDoc As Global.SolidWorks.Interop.sldworks.AssemblyDoc, Optional ByVal btRed As Byte = 0, Optional ByVal btGreen As Byte = 0, Optional ByVal btBlue As Byte = 0, Optional ByVal blSubLevel As Boolean = False, Optional ByVal oColor As Object = Nothing) As Boolean

        Try
            ' Passing False keeps only the first level under the root: subassemblies are returned
            ' but their own children are not, so parts nested inside a subassembly are not
            ' recoloured.
            Dim clComposants As Microsoft.VisualBasic.Collection = Me.GetComponentsInCollection(CType(swAssemblyDoc, Global.SolidWorks.Interop.sldworks.ModelDoc2), False)

            For Each swCompsant As Global.SolidWorks.Interop.sldworks.Component2 In clComposants

                Dim mDoc As Global.SolidWorks.Interop.sldworks.ModelDoc2 = CType(swCompsant.GetModelDoc, Global.SolidWorks.Interop.sldworks.ModelDoc2)

                ' Only components whose model is loaded and is a part are handled; subassembly
                ' components and components whose GetModelDoc gives Nothing are skipped.
                If (Not mDoc Is Nothing AndAlso mDoc.GetType = Global.SolidWorks.Interop.swconst.swDocumentTypes_e.swDocPART) Then
                    ' The part document is coloured first, then the component instance, so the
                    ' part file and its appearance in this assembly get the same colour.
                    mcPart.ChangePartColor(CType(mDoc, Global.SolidWorks.Interop.sldworks.PartDoc), btRed, btGreen, btBlue, oColor)
                    ChangeComponentColor(swCompsant, btRed, btGreen, btBlue, oColor)
                End If

            Next

            Return True

        Catch ex As Exception

            '' Log Err
            ralreTia_WriteErrInLog(ex, Err)

            Return False

        End Try

    End Function

    Public Function GetComponentsInCollection(ByVal swAssemblyDoc As Global.SolidWorks.Interop.sldworks.ModelDoc2, ByVal blSubLevel As Boolean) As Microsoft.VisualBasic.Collection

        Dim clComponentList As New Microsoft.VisualBasic.Collection()

        Dim swRootComp As Global.SolidWorks.Interop.sldworks.Component2

        Try

            ' A non-assembly document gives Nothing rather than an empty collection, so callers
            ' must check for Nothing before iterating.
            If swAssemblyDoc.GetType <> Global.SolidWorks.Interop.swconst.swDocumentTypes_e.swDocASSEMBLY Then Return Nothing

            swRootComp = CType(CType(swAssemblyDoc.GetActiveConfiguration(), Global.SolidWorks.Interop.sldworks.Configuration).GetRootComponent(), Global.SolidWorks.Interop.sldworks.Component2)

            ' Starting at level 1 lets TraverseComponent add the root's direct children even when
            ' blSubLevel is False; deeper levels are added only when blSubLevel is True.
            TraverseComponent(swRootComp, clComponentList, blSubLevel, 1)

        Catch ex As Exception
            '' Log Err
            ralreTia_WriteErrInLog(ex, Err)

            ' On error the components gathered before the failure are still returned, so a
            ' non-empty result does not prove the walk finished.
            Return clComponentList
        End Try

        Return clComponentList

    End Function


    Public Function GetAssemblyLevelCount(ByVal swAssemblyDoc As Global.SolidWorks.Interop.sldworks.ModelDoc2) As Integer

        Try
            ' Starts at 0 so the root counts as level 0: root → A → B yields 2, a root with only
            ' direct children yields 1, and a root with no children yields 0.
            Dim inLevel As Integer

            If swAssemblyDoc.GetType <> Global.SolidWorks.Interop.swconst.swDocumentTypes_e.swDocASSEMBLY Then Return -1

            Dim swRootComp As Global.SolidWorks.Interop.sldworks.Component2 = CType(CType(swAssemblyDoc.GetActiveConfiguration(), Global.SolidWorks.Interop.sldworks.Configuration).GetRootComponent(), Global.SolidWorks.Interop.sldworks.Component2)
            Dim clComponentList As New Microsoft.VisualBasic.Collection()

            ' blSubLevel True walks every depth; the filled collection is discarded and only the
            ' deepest level written back into inLevel is used.
            Me.TraverseComponent(swRootComp, clComponentList, True, inLevel)

            Return inLevel

        Catch ex As Exception
            '' Log Err
            ralreTia_WriteErrInLog(ex, Err)
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Procédure permettant de changer la couleur d'un composant
    ''' </summary>
    ''' <param name="swComponent">Composant</param>
    ''' <param name="btRed">0 à 255</param>
    ''' <param name="btGreen">0 à 255</param>
    ''' <param name="btBlue">0 à 255</param>
    Public Function ChangeComponentColor(ByVal swComponent As Global.SolidWorks.Interop.sldworks.Component2, Optional ByVal btRed As Byte = 0, Optional ByVal btGreen As Byte = 0, Optional ByVal btBlue As Byte = 0, Optional ByVal oColor As Object = Nothing) As Boolean

        Try
            ' The first three entries of this array hold the red, green and blue fractions; the
            ' remaining entries are written back unchanged.
            Dim dMaterialProperties As Double() = CType(swComponent.MaterialPropertyValues, Double())

            ' Bytes are scaled to 0..1 by floating division, e.g. 128 / 255 ≈ 0.502 and 255 / 255
            ' = 1.
            Dim dRed As Double = btRed / 255
            Dim dGreen As Double = btGreen / 255
            Dim dBlue As Double = btBlue / 255

            ' A supplied oColor overrides the byte arguments; a value that is not a
            ' System.Drawing.Color makes the cast throw, and the method logs and returns False.
            If Not oColor Is Nothing Then

                Dim clrColor As System.Drawing.Color = CType(oColor, System.Drawing.Color)
                dRed = clrColor.R / 255
                dGreen = clrColor.G / 255
                dBlue = clrColor.B / 255
            End If

            dMaterialProperties(0) = dRed
            dMaterialProperties(1) = dGreen
            dMaterialProperties(2) = dBlue

            ' Assigning the array back is what applies the new colour to the component.
            swComponent.MaterialPropertyValues = dMaterialProperties

            Return True

        Catch ex As Exception

            '' Log Err
            ralreTia_WriteErrInLog(ex, Err)

            Return False
        End Try


    End Function


    ''' <summary>
    ''' Procédure permettant de récupérer le nombre de composant virtuel
    ''' </summary>
    ''' <param name="swThisDoc">Document à gérer</param>
    Public Function GetVirtualComponentsCount(ByRef swThisDoc As Global.SolidWorks.Interop.sldworks.ModelDoc2, Optional TopOnly As Boolean = True) As Integer
        Dim intCount As Integer = 0


        Try

            ' -1 is returned both for a non-assembly document and on error, so it cannot be
            ' confused with a count.
            If swThisDoc.GetType <> Global.SolidWorks.Interop.swconst.swDocumentTypes_e.swDocASSEMBLY Then Return -1

            Dim vComponents As Array
            ' TopOnly True asks only for top-level components, while False also includes nested
            ' ones, so the count depends on it.
            vComponents = CType(CType(swThisDoc, Global.SolidWorks.Interop.sldworks.AssemblyDoc).GetComponents(TopOnly), Array)

            For Each ichild In vComponents

                If CType(ichild, Global.SolidWorks.Interop.sldworks.Component2).IsVirtual Then
                    intCount = intCount + 1
                End If

            Next

            Return intCount

        Catch ex As Exception

            '' Log Err
            ralreTia_WriteErrInLog(ex, Err)

            Return -1
        End Try


    End Function


#End Region

#Region "Methodes"

    ''' <summary>
    ''' Depth-first walk that adds each child before walking into it, so parents always come before
    ''' their children in the collection. inLevel comes in as swComponent's level and goes out as the
    ''' deepest level walked under it.
    ''' </summary>
    Private Sub TraverseComponent(ByRef swComponent As Global.SolidWorks.Interop.sldworks.Component2, ByRef clComponents As Microsoft.VisualBasic.Collection, ByVal blSubLevel As Boolean, ByRef inLevel As Integer)

        Dim vChildComp As Array
        vChildComp = CType(swComponent.GetChildren(), Array)
        ' The incoming level is copied because inLevel is overwritten with the deepest child level
        ' as children are walked, while the filter below must keep using this component's own
        ' level.
        Dim inComponentLevel As Integer = inLevel

        For Each swChildComp As Global.SolidWorks.Interop.sldworks.Component2 In vChildComp

            ' With blSubLevel False, children are added only at level 1, so a walk started at 1
            ' yields just the direct children and one started at 0 yields nothing.
            If blSubLevel = True Or inComponentLevel = 1 Then
                clComponents.Add(swChildComp)
                Dim inChildLevel As Integer = inComponentLevel + 1
                TraverseComponent(swChildComp, clComponents, blSubLevel, inChildLevel)
                If inChildLevel > inLevel Then inLevel = inChildLevel
            End If

        Next
    End Sub

#End Region

End Class
End Namespace
