' Helpers around a SolidWorks ModelDoc2: checking and listing configurations, finding the nth
' reference plane, reading and writing custom and summary properties, mapping file extensions to
' document types, and opening or closing documents through the SldWorks application. Each method
' catches its own exceptions and hands them with the VB Err object to myCAD_WriteErrInLog. It then
' returns a neutral value such as False, Nothing, an empty string or an empty array.
' GetDocumentFromPath relies on GetTypeDocByName to choose which document type to hide while
' opening, and on the Application object given to the constructor to perform the open.
Imports Microsoft.VisualBasic.ErrObject
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports ePDMInteropeEdrwLib
Imports System.IO

Namespace ePDMGatewaySolidworks2014

Public Class Modeldoc
    Inherits SolidWorksShared

#Region " Constructor "
    Private mcSolidWorks As Application
	''' <summary>
	''' Keeps the Application object for GetDocumentFromPath, and stores the NLS document and
	''' language in the inherited fields.
	''' </summary>
	Public Sub New(ByVal xmlDoc As Xml.XmlDocument, ByVal oSolidWorks As Application, ByVal sLangue As String)
		xmlNLSDoc = xmlDoc
		mcSolidWorks = oSolidWorks
		stLangue = sLangue
	End Sub

#End Region

    ''' <summary>
    ''' Returns False for Nothing, for drawings and other types that are neither part nor assembly,
    ''' and on error. For example, "Default" matches a configuration named "DEFAULT" because both
    ''' sides are lower-cased.
    ''' </summary>
    Public Function ConfigurationExist(ByVal swModelDoc As ModelDoc2, ByVal ConfigurationName As String) As Boolean
        Try
            If swModelDoc Is Nothing Then
                Return False
            End If

            Dim modelType As Integer = swModelDoc.GetType
            Dim varArray As Array

            'Having to Loop through the configuration so that we can check for case (varArray.Contains(ConfigurationName) doesn't care about casing)
            If modelType = swDocumentTypes_e.swDocPART OrElse modelType = swDocumentTypes_e.swDocASSEMBLY Then
                varArray = swModelDoc.GetConfigurationNames()
                For Each ConfigName In varArray
                    If CStr(ConfigName).ToLower = ConfigurationName.ToLower Then Return True
                Next ConfigName

                Return False
            Else
                Return False
            End If

        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Walks the tree forward from FirstFeature, counting features of type "RefPlane", and returns
    ''' the one whose 1-based count equals inNumber. For example, inNumber=3 returns the third
    ''' reference plane in tree order. Values below 1 return Nothing at once, and if there are fewer
    ''' planes the loop ends after the last feature and Nothing is returned.
    ''' </summary>
    Public Function GetPlanNumber(ByVal swModelDoc As ModelDoc2, ByVal inNumber As Integer) As Global.SolidWorks.Interop.sldworks.Feature
        Try

            If Not inNumber >= 1 Then Return Nothing

            Dim currFeature As Global.SolidWorks.Interop.sldworks.Feature

            currFeature = swModelDoc.FirstFeature

            Dim compteur As Integer = 0

            Do
                If currFeature.GetTypeName() = "RefPlane" Then
                    compteur += 1
                    If compteur = inNumber Then
                        Return currFeature
                    End If
                End If
                currFeature = CType(currFeature.GetNextFeature, Global.SolidWorks.Interop.sldworks.Feature)
            Loop Until currFeature Is Nothing

        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Drawings and other types are given an empty array, the same as a Nothing document, so
    ''' callers can loop over the result without a null check.
    ''' </summary>
    Public Function GetConfigurationNames(ByVal swModelDoc As ModelDoc2) As String()
		Try
			If swModelDoc Is Nothing Then
				Return New String() {}
			End If
			Dim modelType As Integer = swModelDoc.GetType
			If Not modelType = swDocumentTypes_e.swDocPART AndAlso Not modelType = swDocumentTypes_e.swDocASSEMBLY Then
				Return New String() {}
			End If
			Return swModelDoc.GetConfigurationNames()
		Catch ex As Exception
			myCAD_WriteErrInLog(ex, Err)
			Return New String() {}
        End Try
    End Function

    ''' <summary>
    ''' An empty stConfiguration targets the document-level custom properties rather than a named
    ''' configuration.
    ''' </summary>
    Public Function SetProperty(ByVal swModelDoc As ModelDoc2, ByVal stName As String, ByVal stValue As String, Optional ByVal stConfiguration As String = "", Optional ByVal lgType As swCustomInfoType_e = swCustomInfoType_e.swCustomInfoText) As Boolean
        Try
            Dim bl As Boolean

            ' AddCustomInfo3 returns False when the property cannot be added, for instance when it
            ' already exists. The fallback below then overwrites the value through CustomInfo2.
            bl = swModelDoc.AddCustomInfo3(stConfiguration, stName, lgType, stValue)
            ' Marks the document as modified so the new value is kept on the next save.
            swModelDoc.SetSaveFlag()

            If Not bl Then
                swModelDoc.CustomInfo2(stConfiguration, stName) = stValue
                ' Success is confirmed by reading the value back, so a write that did not take
                ' effect still leaves bl False.
                If stValue = swModelDoc.CustomInfo2(stConfiguration, stName) Then bl = True
            End If

            Return bl
        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes one summary information field and reports True only if reading that field back gives
    ''' the same text.
    ''' </summary>
    Public Function SetWindowsProperty(ByVal swModelDoc As ModelDoc2, ByVal inType As swSummInfoField_e, ByVal stValue As String) As Boolean
        Try
            swModelDoc.SummaryInfo(inType) = stValue
            Return stValue = swModelDoc.SummaryInfo(inType)
        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
        End Try
        Return False
    End Function

    Public Function GetWindowsProperty(ByVal swModelDoc As ModelDoc2, ByVal inType As swSummInfoField_e) As String
        Try
            Return swModelDoc.SummaryInfo(inType)
        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Decides the type from the upper-cased extension alone, so "bracket.sldprt" and
    ''' "BRACKET.SLDPRT" both give swDocPART. Any unlisted extension, or a name without one, gives
    ''' swDocNONE.
    ''' </summary>
    Public Function GetTypeDocByName(ByVal stPathName As String) As swDocumentTypes_e

        Try
            Select Case Path.GetExtension(stPathName.ToUpper)
                Case ".SLDPRT", ".PRTDOT", ".SLDLFP" : Return swDocumentTypes_e.swDocPART
                Case ".SLDASM", ".ASMDOT" : Return swDocumentTypes_e.swDocASSEMBLY
                Case ".SLDDRW", ".DRWDOT" : Return swDocumentTypes_e.swDocDRAWING
            End Select

            Return swDocumentTypes_e.swDocNONE

        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
        End Try
        Return swDocumentTypes_e.swDocNONE
    End Function

    ''' <summary>
    ''' Works as the reverse of GetTypeDocByName for the three main types only. A part still yields
    ''' ".SLDPRT" even if it was opened from a .PRTDOT, and any other type yields an empty string.
    ''' </summary>
    Public Function GetExtentionByTypeDoc(ByVal swLocDoc As ModelDoc2) As String

        Try
            Select Case swLocDoc.GetType
                Case swDocumentTypes_e.swDocPART
                    Return ".SLDPRT"
                Case swDocumentTypes_e.swDocASSEMBLY
                    Return ".SLDASM"
                Case swDocumentTypes_e.swDocDRAWING
                    Return ".SLDDRW"
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
            Return ""
        End Try

    End Function

	''' <summary>
	''' The members carry flag-like values 1, 2 and 4, but CloseAllDoc compares them with Select
	''' Case on exact values. A combination such as 6 therefore matches no case and closes nothing.
	''' CloseDocumentsWithNoSavePrompt has the same value as AllDoc.
	''' </summary>
	Enum e_CloseDoc
		AllDoc = 1
		OnlyVisibleDoc = 2
		OnlyHidedDoc = 4
		CloseDocumentsWithNoSavePrompt = AllDoc
	End Enum

	''' <summary>
	''' Works in two passes. It first walks the GetNext chain and gathers the matching documents
	''' into a collection, and only then closes them, so no document is closed while the chain is
	''' still being followed.
	''' </summary>
	Public Sub CloseAllDoc(ByVal g_swApp As SldWorks, Optional ByVal lgTypeDoc As e_CloseDoc = e_CloseDoc.AllDoc, Optional ByVal blSave As Boolean = False)
		Try
			Dim swDocLoc As ModelDoc2
			Dim dt As New Collection
			Dim stPathName As String
			swDocLoc = g_swApp.GetFirstDocument()
			If swDocLoc Is Nothing Then Exit Sub

			Do While Not swDocLoc Is Nothing
				Select Case lgTypeDoc
					Case e_CloseDoc.AllDoc
						dt.Add(swDocLoc)
					Case e_CloseDoc.OnlyHidedDoc
						If swDocLoc.Visible = False Then dt.Add(swDocLoc)
					Case e_CloseDoc.OnlyVisibleDoc
						If swDocLoc.Visible = True Then dt.Add(swDocLoc)
				End Select
				swDocLoc = swDocLoc.GetNext()
			Loop

			For Each swDocLoc In dt
				stPathName = swDocLoc.GetPathName
				' When blSave is True, only documents that already have a path are saved,
				' silently. A new document has an empty path and is closed without saving.
				If stPathName <> "" And blSave Then swDocLoc.Save3(CInt(swSaveAsOptions_e.swSaveAsOptions_Silent), Nothing, Nothing)
				' CloseDoc is given the path when there is one, and otherwise the window title,
				' which is the only name a never-saved document has.
				If stPathName <> "" Then g_swApp.CloseDoc(stPathName) Else g_swApp.CloseDoc(swDocLoc.GetTitle)
			Next
		Catch ex As Exception
			myCAD_WriteErrInLog(ex, Err)
		End Try
	End Sub

    ''' <summary>
    ''' Compares each custom property name of the given configuration with stPropertyName and stops
    ''' at the first match. An empty configuration name checks the document-level properties.
    ''' </summary>
    Public Function IsPropertyExist(ByVal swModelDoc As ModelDoc2, ByVal stConfiguration As String, ByVal stPropertyName As String) As Boolean
        Try
            For Each element As String In CType(swModelDoc.GetCustomInfoNames2(stConfiguration), String())
                If element = stPropertyName Then Return True
            Next
            Return False
        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
        End Try
    End Function

    ''' <summary>
    ''' When blAllProperties is True, the stName argument is ignored because it is reused as the
    ''' loop variable, and every custom property of the configuration is deleted. The return value
    ''' then reflects only the last deletion, and it stays False when there were no properties to
    ''' delete.
    ''' </summary>
    Public Function DeleteProperty(ByVal swModelDoc As ModelDoc2, ByVal stName As String, Optional ByVal stConfiguration As String = "", Optional ByVal blAllProperties As Boolean = False) As Boolean
        Try
            Dim bl As Boolean

            If Not blAllProperties Then
                bl = swModelDoc.DeleteCustomInfo2(stConfiguration, stName)
            Else
                Dim arrPN As Array
                arrPN = swModelDoc.GetCustomInfoNames2(stConfiguration)

                For Each stName In arrPN
                    bl = swModelDoc.DeleteCustomInfo2(stConfiguration, stName)
                Next

            End If

            Return bl
        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' swApp.DocumentVisible(False, type) hides documents of the type derived from the file
    ''' extension, so the file opens without a window. Visibility for that type is switched back on
    ''' after the open. The open itself goes through the Application object given to the
    ''' constructor, with "en" as the last argument.
    ''' </summary>
    Public Function GetDocumentFromPath(ByRef swApp As SldWorks, ByVal stPathName As String, Optional ByRef swComments As String = "") As ModelDoc2
        Try
            swApp.DocumentVisible(False, CInt(GetTypeDocByName(stPathName)))
            GetDocumentFromPath = mcSolidWorks.OpenDocument2(swApp, stPathName, swComments, Nothing, True, False, False, "", False, True, False, False, "", False, False, Nothing, "en")
            swApp.DocumentVisible(True, CInt(GetTypeDocByName(stPathName)))
        Catch ex As Exception
            myCAD_WriteErrInLog(ex, Err)
            Return Nothing
        End Try

    End Function

End Class

End Namespace
