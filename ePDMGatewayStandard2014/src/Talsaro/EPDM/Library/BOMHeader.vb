' Holds four lists of Attribut mappings and a file name, and builds a deep copy whose lists hold
' new Attribut objects, so editing the copy leaves the source unchanged.
Imports EPDM.Interop.epdm
Imports System.Windows.Forms


Namespace Talsaro.EPDM.Library
    Public Class BOMHeader

        Public glProperties As New List(Of Attribut)
        Public glCompProperties As New List(Of Attribut)
        Public glListPropertiesBOM As New List(Of Attribut)
        Public glListPropertiesCOMP As New List(Of Attribut)
        Public FileName As String

        ''' <summary>
        ''' Each list is rebuilt in source order from ErpProperty, EpdmProperty and Format; if any
        ''' step throws, the exception is dropped and the partly filled copy is returned.
        ''' </summary>
        Public Function Clone() As BOMHeader
            Dim output As New BOMHeader
            Try
                For Each att As Attribut In glProperties
                    output.glProperties.Add(New Attribut(att.ErpProperty, att.EpdmProperty, att.Format))
                Next

                For Each att As Attribut In glCompProperties
                    output.glCompProperties.Add(New Attribut(att.ErpProperty, att.EpdmProperty, att.Format))
                Next

                For Each att As Attribut In glListPropertiesBOM
                    output.glListPropertiesBOM.Add(New Attribut(att.ErpProperty, att.EpdmProperty, att.Format))
                Next

                For Each att As Attribut In glListPropertiesCOMP
                    output.glListPropertiesCOMP.Add(New Attribut(att.ErpProperty, att.EpdmProperty, att.Format))
                Next
                ' A Nothing FileName stays Nothing in the copy instead of reaching String.Copy.
                If FileName IsNot Nothing Then output.FileName = String.Copy(FileName)
            Catch ex As Exception
            End Try
            Return output
        End Function

    End Class

End Namespace
