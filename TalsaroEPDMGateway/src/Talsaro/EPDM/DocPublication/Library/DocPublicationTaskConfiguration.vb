' Configuration model for a document publication task: which configurations and sheets to export,
' in which format, where output files go and which variables to map. DocPublicationTaskConfigData
' carries the settings as public fields. DocPublicationTaskConfigurationManagement wraps one
' instance of a concrete subtype T on top of the inherited load/save converter. All types are
' marked serializable so the whole settings graph, including nested variable pairs and enums, can
' be persisted.
Imports Talsaro.EPDM.Gateway
Namespace Global.Talsaro.EPDM.DocPublication.Library

    <Serializable()>
    Public Class DocPublicationTaskConfigurationManagement(Of T As {DocPublicationTaskConfigData, New})
        Inherits Global.ePDMGatewayStandard2014.Talsaro.EPDM.Library.LoadSaveConverter(Of T)

        ''' <summary>
        ''' Starts with a fresh T so Configuration is not Nothing right after construction.
        ''' </summary>
        Public Sub New()
            _cdConfiguration = New T()
        End Sub

        ''' <summary>
        ''' Exposed as the base type; the setter casts to T and throws InvalidCastException if given
        ''' a different DocPublicationTaskConfigData subtype.
        ''' </summary>
        Public Property Configuration() As DocPublicationTaskConfigData
            Get
                Return _cdConfiguration
            End Get
            Set(ByVal value As DocPublicationTaskConfigData)
                _cdConfiguration = CType(value, T)
            End Set
        End Property

    End Class

    <Serializable()>
    Public Class DocPublicationTaskConfigData

        Public RunOnExplorer As Boolean
        Public tasGenrationMethode As eTaskGenerateMethode
        Public PDFFileName As String
        Public PDFDirectory As String
        Public SecondaryPDFDirectory As String
        Public NammedConfig As String
        Public NammedSheet As String
        Public AddMenuEntry As Boolean
        Public OverWriteOldVersion As Boolean
        Public tgVariables As List(Of EpdmVariable)
        Public tcConfigType As ConfigType
        Public tstSheetType As SheetType
        Public CloseDoc As Boolean
        Public tefExportFormat As ExportFormat
        Public SeparateSheet As Boolean
        Public TaskName As String

        ''' <summary>
        ''' Fields not set here keep their defaults: the enums start at AllConfig, AllSheet and Pdf,
        ''' strings are Nothing and flags False.
        ''' </summary>
        Public Sub New()
            RunOnExplorer = False
            tgVariables = New List(Of EpdmVariable)
            tasGenrationMethode = eTaskGenerateMethode.SolidWorks
            AddMenuEntry = False
            RunOnExplorer = False
        End Sub

        <Serializable()>
        Public Class EpdmVariable

            Private _ssSource As String
            Private _ssDestination As String

            Public ReadOnly Property Source() As String
                Get
                    Return _ssSource
                End Get
            End Property

            Public ReadOnly Property Destination() As String
                Get
                    Return _ssDestination
                End Get
            End Property

            Public Sub New(ByVal v_ssSource As String, ByVal v_ssDestination As String)
                _ssSource = v_ssSource
                _ssDestination = v_ssDestination
            End Sub

        End Class

        ''' <summary>
        ''' The explicit numbers are what serialized settings store, so renumbering these enums
        ''' changes how saved configurations read back.
        ''' </summary>
        <Serializable()>
        Public Enum ConfigType As Integer
            AllConfig = 0
            ActiveConfig = 1
            NammedConfig = 2
        End Enum

        <Serializable()>
        Public Enum ExportFormat As Integer
            Pdf = 0
            Tif = 1
            Igs = 2
            Dxf = 3
            Dwg = 4
            Jpg = 5
        End Enum

        <Serializable()>
        Public Enum SheetType As Integer
            AllSheet = 0
            LastActiveSheet = 1
            NammedSheet = 2
        End Enum

    End Class

End Namespace
