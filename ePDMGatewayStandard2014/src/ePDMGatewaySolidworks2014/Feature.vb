' Looks up features in a SolidWorks model by type name or by feature name, and turns a feature
' error code into a fixed English text. Both lookups call FeatureByPositionReverse starting at
' index 0. They therefore scan from the end of the feature tree toward its start and stop at the
' first hit. When a lookup throws, the exception and the VB Err object are passed to
' myCAD_WriteErrInLog, and the caller gets Nothing instead of an error.
#Region " Imports "

Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports Microsoft.VisualBasic.ErrObject
Imports System.Xml


#End Region

Namespace ePDMGatewaySolidworks2014

Public Class Feature
    Inherits SolidWorksShared


#Region " Constructor "

    ''' <summary>
    ''' Stores the NLS XML document and the language code in the fields inherited from
    ''' SolidWorksShared. Nothing else is prepared, so the lookups can run right after construction.
    ''' </summary>
    Public Sub New(ByVal xmlDoc As XmlDocument, ByVal sLangue As String)
        xmlNLSDoc = xmlDoc
        stLangue = sLangue
    End Sub

#End Region

    ''' <summary>
    ''' Returns the feature whose GetTypeName equals strType. When several match, it takes the one
    ''' nearest the end of the tree, because reverse index 0 is the last feature. For example, with
    ''' three "RefPlane" features, the last of them in tree order is returned. Returns Nothing when
    ''' none match, when the document has no features, or when the calls throw.
    ''' </summary>
    Public Function GetFeatureByType(ByVal swDocLoc As ModelDoc2, ByVal strType As String) As Global.SolidWorks.Interop.sldworks.Feature


        Try

            Dim swFeature As Global.SolidWorks.Interop.sldworks.Feature

            ' GetFeatureCount bounds the loop, so reverse index i runs from 0 (the last feature)
            ' to count-1 (the first feature). A count of 0 skips the loop and falls through to
            ' Nothing.
            For i = 0 To swDocLoc.GetFeatureCount - 1

                swFeature = swDocLoc.FeatureByPositionReverse(i)
                If swFeature.GetTypeName = strType Then
                    Return swFeature
                End If
            Next i

            Return Nothing
        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Uses the same reverse scan as GetFeatureByType but compares each feature's Name with stName.
    ''' A name that appears more than once therefore resolves to the occurrence nearest the end of
    ''' the tree.
    ''' </summary>
    Public Function GetFeatureByName(ByVal swDocLoc As ModelDoc2, ByVal stName As String) As Global.SolidWorks.Interop.sldworks.Feature
        Try

            Dim swFeature As Global.SolidWorks.Interop.sldworks.Feature

            For i = 0 To swDocLoc.GetFeatureCount - 1

                swFeature = swDocLoc.FeatureByPositionReverse(i)
                If swFeature.Name = stName Then
                    Return swFeature
                End If
            Next i

            Return Nothing
        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Maps each listed swFeatureError_e value to a fixed English phrase through a single Select
    ''' Case. swFeatureErrorNone still yields a text, so a caller can display the result without
    ''' checking for success first.
    ''' </summary>
    Public Function GetErrorFeature(ByVal inFeatureError As swFeatureError_e, Optional ByVal stLanguage As String = "en") As String
        Select Case inFeatureError

            Case swFeatureError_e.swFeatureErrorExtrusionBadGeometricConditions
                Return "Feature Error Extrusion Bad Geometric Conditions"
            Case swFeatureError_e.swFeatureErrorExtrusionBossContourInvalid
                Return "Feature Error Extrusion Boss Contour Invalid"
            Case swFeatureError_e.swFeatureErrorExtrusionBossContourOpenAndClosed
                Return "Feature Error Extrusion Boss Contour Open And Closed"
            Case swFeatureError_e.swFeatureErrorExtrusionCutContourInvalid
                Return "Feature Error Extrusion Cut Contour Invalid"
            Case swFeatureError_e.swFeatureErrorExtrusionCutContourOpenAndClosed
                Return "Feature Error Extrusion Cut Contour Open And Closed"
            Case swFeatureError_e.swFeatureErrorExtrusionDisjoint
                Return "Feature Error Extrusion Disjoint"
            Case swFeatureError_e.swFeatureErrorExtrusionNoEndFound
                Return "Feature Error Extrusion No End Found"
            Case swFeatureError_e.swFeatureErrorExtrusionOpenCutContourInvalid
                Return "Feature Error Extrusion Open Cut Contour Invalid"
            Case swFeatureError_e.swFeatureErrorFeatureDeprecated
                Return "Feature Error Feature Deprecated"
            Case swFeatureError_e.swFeatureErrorFeatureObsolete
                Return "Feature Error Feature Obsolete"
            Case swFeatureError_e.swFeatureErrorFilletCannotExtend
                Return "Feature Error Fillet Cannot Extend"
            Case swFeatureError_e.swFeatureErrorFilletInvalidRadius
                Return "Feature eError Fillet Invalid Radius"
            Case swFeatureError_e.swFeatureErrorFilletModelGeometry
                Return "Feature Error Fillet Model Geometry"
            Case swFeatureError_e.swFeatureErrorFilletNoEdge
                Return "Feature Error Fillet No Edge"
            Case swFeatureError_e.swFeatureErrorFilletNoFace
                Return "Feature Error Fillet No Face"
            Case swFeatureError_e.swFeatureErrorFilletNoLoop
                Return "Feature Error Fillet No Loop"
            Case swFeatureError_e.swFeatureErrorFilletRadiusEliminateElement
                Return "Feature Error Fillet Radius Eliminate Element"
            Case swFeatureError_e.swFeatureErrorFilletRadiusTooBig
                Return "Feature Error Fillet Radius Too Big"
            Case swFeatureError_e.swFeatureErrorFilletRadiusTooBig2
                Return "Feature Error Fillet Radius Too Big2"
            Case swFeatureError_e.swFeatureErrorFilletRadiusTooSmall
                Return "Feature Error Fillet Radius Too Small"
            Case swFeatureError_e.swFeatureErrorMateBroken
                Return "Feature Error Mate Broken"
            Case swFeatureError_e.swFeatureErrorMateDanglingGeometry
                Return "Feature Error Mate Dangling Geometry"
            Case swFeatureError_e.swFeatureErrorMateEntityFailed
                Return "Feature Error Mate Entity Failed"
            Case swFeatureError_e.swFeatureErrorMateEntityNotLinear
                Return "Feature Error Mate Entity Not Linear"
            Case swFeatureError_e.swFeatureErrorMateFailedCreatingSurface
                Return "Feature Error Mate Failed Creating Surface"
            Case swFeatureError_e.swFeatureErrorMateIlldefined
                Return "Feature Error Mate Ill defined"
            Case swFeatureError_e.swFeatureErrorMateInvalidEdge
                Return "Feature Error Mate Invalid Edge"
            Case swFeatureError_e.swFeatureErrorMateInvalidFace
                Return "Feature Error Mate Invalid Face"
            Case swFeatureError_e.swFeatureErrorMateOverdefined
                Return "Feature Error Mate Overdefined"
            Case swFeatureError_e.swFeatureErrorMateUnknownTangent
                Return "Feature Error Mate Unknown Tangent"
            Case swFeatureError_e.swFeatureErrorNone
                Return "Feature Error None"
            ' Any code without its own Case falls here and gets this generic text rather than an
            ' empty string, so callers always receive something printable.
            Case Else
                Return "Feature Error Unknown"

        End Select
    End Function
End Class

End Namespace
