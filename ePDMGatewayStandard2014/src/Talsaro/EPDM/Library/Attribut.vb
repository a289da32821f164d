' Holds one mapping between a SW PDM property name and an SQL field, together with a format
' string, as a plain data object.
Namespace Talsaro.EPDM.Library

Public Class Attribut
    Private ssEpdmProperty As String 'Stocke le nom de la propriété dans SW PDM
    Private ssErpProperty As String 'Stocke le champs sql à récupérer
    Private ssFileExt As String
    ''' <summary>
    ''' Set only in the constructor, so the format cannot change after creation.
    ''' </summary>
    Private ssFormat As String

    ''' <summary>
    ''' Both property names stay writable after construction, unlike Format.
    ''' </summary>
    Public Property EpdmProperty() As String
        Get
            Return ssEpdmProperty
        End Get
        Set(ByVal Value As String)
            ssEpdmProperty = Value
        End Set
    End Property
    Public Property ErpProperty() As String
        Get
            Return ssErpProperty
        End Get
        Set(ByVal Value As String)
            ssErpProperty = Value
        End Set
    End Property

    Public ReadOnly Property FileExt() As String
        Get
            Return ssFileExt
        End Get
    End Property

    Public ReadOnly Property Format() As String
        Get
            Return ssFormat
        End Get
    End Property

    ''' <summary>
    ''' Takes the SQL field first and the PDM property second, so callers that swap them silently
    ''' invert the mapping.
    ''' </summary>
    Public Sub New(ByVal v_ssErpProperty As String, _
                   ByVal v_ssEpdmProperty As String, ByVal Format As String)


        ssEpdmProperty = v_ssEpdmProperty
        ssErpProperty = v_ssErpProperty
        ssFormat = Format
    End Sub
End Class

End Namespace
