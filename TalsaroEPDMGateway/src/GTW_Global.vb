' Holds the gateway's fixed product name, language-resource name and build constants, plus a
' shared internal task counter.
Imports System

Public Class GTW_Global
    Public Const PRODUCT_NAME As String = "PDM Gateway"
    Public Const NLS_RESSOURCE As String = "RD_myPDMtools.NLSePDMGateway.xml"
    Public Const PRODUCT_VERSIONDATE As Integer = 20260919
    Public Const myCADmarket As Boolean = False
    Friend Shared Property InternalTaskCounter() As Integer
End Class
