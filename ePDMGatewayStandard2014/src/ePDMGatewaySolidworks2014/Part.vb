' Recolours SolidWorks parts through their material property array, reports whether a model has a
' bend state, and refreshes cut-list data by toggling the flat-pattern features. The cut-list
' refresh runs in a fixed order: collect each flat pattern with its suppression state, suppress
' them all, toggle each one on and off, then restore each recorded state. Each method catches its
' own exceptions and writes them to the error log of SolidWorksShared instead of throwing.
Imports System.Diagnostics.Process
Imports System.Drawing
Imports System.Linq
Imports System.Net.Mime.MediaTypeNames
Imports System.Runtime.InteropServices.Marshal
Imports System.Xml
Imports EPDM.Interop.epdm
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

Namespace ePDMGatewaySolidworks2014
Public Class Part
    Inherits SolidWorksShared

    ''' <summary>
    ''' Only stores its arguments; nothing is checked here.
    ''' </summary>
    Public Sub New(ByVal xmlDoc As XmlDocument, sLangue As String)
        xmlNLSDoc = xmlDoc
        stLangue = sLangue
    End Sub

    ''' <summary>
    ''' Scales each byte component to the 0–1 range SolidWorks expects, so (255, 128, 0) becomes
    ''' 1.0, about 0.502 and 0.0. A non-Nothing oColor overrides the byte arguments and must be a
    ''' System.Drawing.Color, or the cast throws and the method logs and returns False.
    ''' </summary>
    Public Function ChangePartColor(swPartDoc As PartDoc, Optional btRed As Byte = 0, Optional btGreen As Byte = 0, Optional btBlue As Byte = 0, Optional oColor As Object = Nothing) As Boolean
        Try
            Dim vM As Double()
            Dim oRed As Double
            Dim oGreen As Double
            Dim oBlue As Double

            ' Reading the current array first means only entries 0–2 change and the other material
            ' values are kept. The change applies only when the array is assigned back below.
            vM = swPartDoc.MaterialPropertyValues
            ' VB's / gives a Double, so 128 / 255 stays about 0.502 instead of truncating to 0.
            oRed = btRed / 255
            oGreen = btGreen / 255
            oBlue = btBlue / 255

            If oColor IsNot Nothing Then
                Dim oAddInColor As Color

                oAddInColor = CType(oColor, Color)
                oRed = oAddInColor.R / 255
                oGreen = oAddInColor.G / 255
                oBlue = oAddInColor.B / 255
            End If

            vM(0) = oRed
            vM(1) = oGreen
            vM(2) = oBlue

            swPartDoc.MaterialPropertyValues = vM
            Return True

        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' GetBendState returns a bend-state value, and any nonzero value converts to True. An
    ''' exception is logged and yields False.
    ''' </summary>
    Public Function IsSheetMetal(ByVal swDoc As ModelDoc2) As Boolean
        Try
            If swDoc.GetBendState Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Nothing, from a failed scan, or an empty list leaves the model untouched. The three calls
    ''' below depend on each other's order, because the reset step restores the states captured
    ''' before suppression.
    ''' </summary>
    Public Sub UpdateCutListProperties(ByVal swDoc As ModelDoc2)
        Try
            Dim clFlat As ArrayList

            clFlat = GetAllFlatPatternInColl(swDoc)

            If clFlat IsNot Nothing Then
                If clFlat.Count = 0 Then Exit Sub
                SuppressAllFlatPattern(clFlat)
                UpateAllFlatPattern(clFlat)
                ResetAllFlatPattern(clFlat)
            End If

        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    ''' <summary>
    ''' One entry per flat pattern, with its suppression state captured before any changes are made.
    ''' </summary>
    Private Structure ListFlatPattern
        Public swFeature As Global.SolidWorks.Interop.sldworks.Feature
        Public blSuppress() As Boolean
    End Structure

    Private Function GetAllFlatPatternInColl(ByVal swmodel As ModelDoc2) As ArrayList
        Dim clFlat As New ArrayList
        Dim oFlat As ListFlatPattern
        Dim swFeat As Global.SolidWorks.Interop.sldworks.Feature

        Try
            ' FeatureByPositionReverse(0) is the last feature, so the scan walks up the tree and
            ' stops at the origin. Features above the origin are never examined.
            For i As Integer = 0 To swmodel.GetFeatureCount() - 1
                swFeat = swmodel.FeatureByPositionReverse(i)

                If swFeat.GetTypeName2 = "OriginProfileFeature" Then Exit For

                If swFeat.GetTypeName2 = "FlatPattern" Then
                    ' Option 1 asks for this configuration only, so element 0 of the returned
                    ' array is the active configuration's state. The structure is a value type, so
                    ' Add stores a separate copy on each pass even though oFlat is reused.
                    oFlat.blSuppress = swFeat.IsSuppressed2(1, Nothing)
                    oFlat.swFeature = swFeat
                    clFlat.Add(oFlat)
                End If
            Next
            Return clFlat
        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
            Return Nothing
        End Try
    End Function

    Private Sub SuppressAllFlatPattern(ByVal clFlat As ArrayList)
        Dim Flat As ListFlatPattern

        Try
            For Each Flat In clFlat
                ' Action 0 suppresses the feature in the active configuration (second argument 1).
                Flat.swFeature.SetSuppression2(0, 1, Nothing)
            Next
        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub UpateAllFlatPattern(ByVal clFlat As ArrayList)
        Dim Flat As ListFlatPattern
        Dim myFlat As Global.SolidWorks.Interop.sldworks.Feature

        Try
            For Each Flat In clFlat
                myFlat = Flat.swFeature
                ' Unsuppresses and then re-suppresses each pattern, leaving it suppressed for the
                ' reset step.
                myFlat.SetSuppression2(1, 1, Nothing)
                myFlat.SetSuppression2(0, 1, Nothing)
            Next
        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

    Private Sub ResetAllFlatPattern(ByVal clFlat As ArrayList)
        Dim Flat As ListFlatPattern
        Dim myFlat As Global.SolidWorks.Interop.sldworks.Feature

        Try
            For Each Flat In clFlat
                myFlat = Flat.swFeature
                ' Puts back the state recorded by GetAllFlatPatternInColl: 1 unsuppresses a
                ' pattern that was active, 0 keeps a suppressed one suppressed.
                If Flat.blSuppress(0) = False Then
                    myFlat.SetSuppression2(1, 1, Nothing)
                Else
                    myFlat.SetSuppression2(0, 1, Nothing)
                End If
            Next
        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
        End Try
    End Sub

End Class
End Namespace
