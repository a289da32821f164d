Imports System.Collections.Generic

Namespace Talsaro.EPDM.Library


''' <summary>
''' Holds PDF output settings fixed by the constructor; only the two path properties can be changed
''' afterwards.
''' </summary>
Public Class PDFInfo
	Private _sPDFName3D As String
	Private _sPDFFolder3D As String
	Private _sPDFName As String
	Private _sPDFFolder As String
	Private _lstPDFVariablesData As List(Of Attribut)
	''' <summary>
	''' Despite the s prefix, these two fields are Boolean flags.
	''' </summary>
	Private _sAttached2D As Boolean
	Private _sAttached3D As Boolean
	Private _sPathPDF2D As String
	Private _sPathPDF3D As String
	Private _CheckConfigInDrawing As Boolean
	Private _ExportOnePDFperSheet As Boolean

	''' <summary>
	''' The parameter order differs from the field order: the 2D name and folder come first, then
	''' the 3D ones. The list is stored by reference, so later changes the caller makes to it show
	''' through PDFVariablesData.
	''' </summary>
	Public Sub New(sPDFName As String, sPDFFolder As String, sPDFName3D As String, sPDFFolder3D As String, lstPDFVariablesData As List(Of Attribut), sAttached2D As Boolean, sAttached3D As Boolean, sPathPDF2D As String, sPathPDF3D As String, CheckConfigInDrawing as Boolean, ExportOnePerSheet As Boolean)
		Me._sPDFName3D = sPDFName3D
		Me._sPDFFolder3D = sPDFFolder3D
		Me._sPDFName = sPDFName
		Me._sPDFFolder = sPDFFolder
		Me._lstPDFVariablesData = lstPDFVariablesData
		Me._sAttached2D = sAttached2D
		Me._sAttached3D = sAttached3D
		Me._sPathPDF2D = sPathPDF2D
		Me._sPathPDF3D = sPathPDF3D
		Me._CheckConfigInDrawing = CheckConfigInDrawing
		Me._ExportOnePDFperSheet = ExportOnePerSheet
	End Sub
	
	Public ReadOnly Property CheckConfigInDrawing () As Boolean
		Get
			Return _CheckConfigInDrawing
		End Get
	End Property
	
	Public ReadOnly Property ExportOnePDFperSheet () As Boolean
		Get
			Return _ExportOnePDFperSheet
		End Get
	End Property

	
	''' <summary>
	''' Unlike the other values, both paths have setters, so they can be filled in after
	''' construction.
	''' </summary>
	Public Property PathPDF2D() As String
		Get
			Return _sPathPDF2D
		End Get
		Set
			_sPathPDF2D = Value
		End Set
	End Property
	
	Public Property PathPDF3D() As String
		Get
			Return _sPathPDF3D
		End Get
		Set
			_sPathPDF3D = Value
		End Set
	End Property
	
	Public ReadOnly Property Attached2D() As Boolean
		Get
			Return _sAttached2D
		End Get
	End Property
	
	Public ReadOnly Property Attached3D() As Boolean
		Get
			Return _sAttached3D
		End Get
	End Property

	Public ReadOnly Property PDFName3D() As String
		Get
			Return _sPDFName3D
		End Get
	End Property

	Public ReadOnly Property PDFFolder3D() As String
		Get
			Return _sPDFFolder3D
		End Get
	End Property

	''' <summary>
	''' Returns _sPDFName, the field that holds the 2D name even though it has no 2D suffix.
	''' </summary>
	Public ReadOnly Property PDFName2D() As String
		Get
			Return _sPDFName
		End Get
	End Property

	Public ReadOnly Property PDFFolder2D() As String
		Get
			Return _sPDFFolder
		End Get
	End Property

	''' <summary>
	''' ReadOnly only stops the reference from being replaced; callers get the same list instance
	''' and can still change its contents.
	''' </summary>
	Public ReadOnly Property PDFVariablesData() As List(Of Attribut)
		Get
			Return _lstPDFVariablesData
		End Get
	End Property

End Class
End Namespace
