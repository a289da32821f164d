' Defines the serializable configuration of one gateway task and a generic manager that owns an
' instance of it. TaskConfigurationManagement(Of T) creates a new T in its constructor, so
' Configuration exposes the field defaults below until a caller replaces it. TaskConfigData groups
' settings for export, import, migration, PDF generation and document export. It nests its own
' enumerations and small value classes, so outside code refers to them through TaskConfigData.
' Many string defaults contain pipe-delimited tokens such as |I#Name|, and most list fields start
' as empty lists rather than Nothing.
Imports ePDMGatewayStandard2014.Talsaro.EPDM.Library
Imports System.Collections.Generic
Imports System.ComponentModel
Imports Talsaro.EPDM.DocPublication.Library

Public Class TaskConfigurationManagement(Of T As {TaskConfigData, New})
    Inherits LoadSaveConverter(Of T)

    Sub New()
        ' Constructing T here guarantees a non-Nothing configuration carrying every field
        ' initialiser of TaskConfigData right after the manager is created.
        _cdConfiguration = New T
    End Sub

    ''' <summary>
    ''' Define user configuration.
    ''' </summary>
    Property Configuration() As TaskConfigData
        Get
            Return _cdConfiguration
        End Get
        Set(ByVal Value As TaskConfigData)
            ' The setter is typed as the base TaskConfigData, so it accepts any TaskConfigData
            ' instance or Nothing, not only a T; after assigning Nothing, Configuration returns
            ' Nothing.
            _cdConfiguration = Value
        End Set
    End Property

End Class

#Region "Plugin Gateway"

''' <summary>
''' This class hold plugin configuration.
''' </summary>
<Serializable()>
Public Class TaskConfigData

    Public AddMenuEntry As Boolean = False
    Public Add3DreferencedOnDraw As Boolean
    Public AddToExistingFile As Boolean
    Public AskUser As Boolean
    Public NotificationWindows As Boolean
    Public NocheckArticle As Boolean
    ''' <summary>
    ''' File names are patterns made of literal text plus tokens. The article default is the literal
    ''' ART- followed by the |I#Name| token, the BOM default is BOM- followed by the same token, and
    ''' the folder default is plain text with no token.
    ''' </summary>
    Public ArticleFileName As String = "ART-|I#Name|"
    Public BomFileName As String = "BOM-|I#Name|"
    Public FolderFileName As String = "Folder"
    Public ExportDirectory As String
    Public ExportBomDirectory As String
    Public ExportedConfiguration As String = "Default"
    Public ExportedNomenclature As String
    Public ExportCutListFolder As Boolean
    Public ExportOnlyRevisedVersion As Boolean
    Public ExportOnlyLastVersion As Boolean
    Public ExportFileByDate As Boolean
    ''' <summary>
    ''' With no value assigned, this DateTime field holds DateTime.MinValue.
    ''' </summary>
    Public DateExportFile As DateTime
    Public ExportLink As Boolean

    Public ExportSQLUser As String
    Public ExportSQLPassword As String

    Public ExportRefBOMArticle As Boolean
    ''' <summary>
    ''' These variable lists start as empty lists, not Nothing, so a newly created configuration can
    ''' be enumerated without null checks. Each ExportData entry pairs an ERP field with a PDM
    ''' variable name, ID and type.
    ''' </summary>
    Public BOMHeaderSWVariables As New List(Of ExportData)
    Public UseDrawingSWVariables As Boolean
    Public ArticleVariables As New List(Of ExportData)
    Public FolderVariables As New List(Of ExportData)
    Public HeaderBomVariables As New List(Of ExportData)
    Public ComponentBomVariables As New List(Of ExportData)
    Public CutListBomVariables As New List(Of ExportData)
    Public SWBomVariables As New List(Of ExportData)
    Public PDFVariables As New List(Of ExportData)
    ''' <summary>
    ''' ListExportCondition holds ExportCondition objects, while the similarly named
    ''' ListExportConditions further down holds ExportData objects; keep the two apart when reading
    ''' or writing.
    ''' </summary>
    Public ListExportCondition As New List(Of ExportCondition)
    Public ListClasseArticle As New List(Of ClasseData)
    Public ListClasseFolder As New List(Of ClasseData)

    ''' <summary>
    ''' Without an initialiser this starts at XML (value 0), which is also the value of the aliases
    ''' Vault, TXT and Export.
    ''' </summary>
    Public ExportMode As eExportMode
    ''' <summary>
    ''' Format2015 (value 1) is the only member of eExportTypeXml not equal to 0; every alias equals
    ''' Format2012. Hence this default is the only distinct alternative to Format2012.
    ''' </summary>
    Public ExportTypeXml As eExportTypeXml = eExportTypeXml.Format2015
    Public ExportTypeCsv As eExportTypeCsv
    Public FormatEncodage As eFormatEncodage
    Public ListExportConditions As New List(Of ExportData)
    Public ExportMultiFiles As Boolean
    Public ExportHeadLine As Boolean
    Public MultiNiveau As Boolean
    Public BOMAsBuilt As Boolean
    Public PartOnly As Boolean
    Public XSLTArticleFile As String
    Public XSLTBOMFile As String
    ''' <summary>
    ''' Defaults to NammedConfig (value 1). NammedConfigFilter and eExportAll both equal
    ''' FiltredConfig (0), so a stored 0 cannot tell those three names apart.
    ''' </summary>
    Public teExportConfigType As eExportConfigType = eExportConfigType.NammedConfig
    Public AskUserConfig As Boolean
    Public MenuCmd As String = "PDM Gateway"
    Public MenuCmdHelpBar As String
    ''' <summary>
    ''' No initialiser, so this stays Nothing until a filter is assigned.
    ''' </summary>
    Public ConfigFilter As SWConfigFilter

    Public blNoUsedFilterBOMHeader As Boolean ' Specify Not Use Filters Configuration for data only in BomHeader
    'Article Properties
    Public NomenclatureType As eNomenclatureType = eNomenclatureType.Calculated
    ''' <summary>
    ''' Without an initialiser this is FirstTable (value 0), not None, which must be set explicitly
    ''' as -1.
    ''' </summary>
    Public TypeExportSWTableBOM As eTypeExportSWTableBOM
    Public NamedTableBOM As String
    Public ExportSWTableBOM3D As Boolean
    Public ExportSWTableBOM3DAllChangeState As Boolean
    Public NomExportConditionVar As String
    Public ArticleIdentifier As String = "|I#Name|"
    Public ArticleConfigIdent As String = "|I#Configuration|"
    Public UseExportFilter As Boolean
    Public IsConfigOrCustom As Boolean
    Public NotExportDefaultConfigIfNotCorresponding As Boolean
    Public UseClassArticle As Boolean
    Public UseClassFolder As Boolean
    Public ActivDocPublication As Boolean
    ''' <summary>
    ''' Starts as Nothing; it only refers to a publication configuration once one is assigned.
    ''' </summary>
    Public DocPubliTaskConfig As DocPublicationTaskConfigurationManagement(Of DocPublicationTaskConfigData)

    Public ApplyQteASMToComponant As Boolean
    Public ExportAllConfigurations As Boolean
    Public ExportAllVersions As Boolean
    ''' <summary>
    ''' Starts at 1000 rather than 0.
    ''' </summary>
    Public MigrationXMLCountItem As Integer = 1000
    Public MigrationExportXMLInProgress As Boolean

    Public ExportSWParent As Boolean ' Export SW parent

    'clipper
    Public Clipper_AddBrut As Boolean
    Public Clipper_VarQTEPoidsBrut As String
    Public Clipper_CheckPiece As Boolean
    Public Clipper_ForceRang As Boolean
    Public Clipper_VariableRang As String
    Public Clipper_VariablePiece As String
    Public Clipper_VariablePieceValue As String
    Public Clipper_VariableCondition As enconditionVar ' 0 = Egal, 1 = Different


    '------------------------------
    'Export/Import Migration
    Public MigrationStartExe As Boolean = False
    Public MigrationStartExePath As String = ""
    Public MigrationStartExeArg As String = ""
    ''' <summary>
    ''' Defaults to ForEachGeneratedFile, the zero member of enmStartExe.
    ''' </summary>
    Public MigrationStartExeType As enmStartExe
    ''' <summary>
    ''' Without an initialiser the success return code is 0.
    ''' </summary>
    Public MigrationStartExeReturnCodeSucess As Integer
    Public MigrationePDMUser As String
    Public MigrationePDMPassword As String
    '------------------------------
    ' PDF
    Public PDFName As String = "|I#Name|"
    ''' <summary>
    ''' Default PDF folder is a subfolder named PDF under the |I#absolutedirectory| token, joined
    ''' with a backslash.
    ''' </summary>
    Public PDFFolder As String = "|I#absolutedirectory|\PDF"

    'SW drawing refer array
    Public PDFGenerateFile As Boolean
    Public PDFExportInFolder As Boolean
    Public PDFOverWriteOldVersion As Boolean
    Public PDFSeparateSheet As Boolean
    Public PDFFolderExport As String
    Public PDFExportInfoInFile As Boolean
    Public PDFCheckConfig As Boolean
    '
    'SW Part - Assembly refer array
    Public PDFExport3D As Boolean
    Public PDFExport3D_PDF3D As Boolean
    Public PDFExport3D_OnlyHeader As Boolean

    Public PDFExport3D_PDFExportInFolder As Boolean
    Public PDFExport3D_PDFOverWriteOldVersion As Boolean
    ''' <summary>
    ''' Shares the same folder pattern as PDFFolder. In contrast, PDFExport3D_PPDFFolder below has
    ''' no initialiser and starts as Nothing.
    ''' </summary>
    Public PDFExport3D_PDFFolderExport As String = "|I#absolutedirectory|\PDF"
    Public PDFExport3D_PDFExportInfoInFile As Boolean
    Public PDFExport3D_PPDFName As String = "|I#Name|"
    Public PDFExport3D_PPDFFolder As String
    '
    Public stSeparateurCSV As String
    Public FilterFirstLevelBom As Boolean

    'GAT XSLT EXPORT XML  Creation Document PDF Publication
    Public UseXSLT As Boolean
    Public ListXSLT As New List(Of XSLTInfo)

    'REPONSE DES FICHIERS IMPORTS
    Public ImportUseReponseFile As Boolean
    Public ImportWaitReponseFile As Integer = 60 'Time in second to wait response
    Public ImportPathCheckFolder As String 'folder to control 
    Public ImportUseListVariables As Boolean
    Public ImportUseXSLTArt As Boolean
    Public ImportUseXSLTBOM As Boolean
    Public ImportListVariables As New List(Of ExportData)
    Public ImportNameXMLBOM As String
    Public ImportNameXMLArticle As String
    Public ImportPathXSLTArt As String 'folder XLSt
    Public ImportPathXSLTBOM As String 'folder XLSt
    Public ImportApplyAllConfiguration As Boolean
    ''' <summary>
    ''' Defaults to API (0), the same value as the alias AllOrUserCheckedOut.
    ''' </summary>
    Public ImportTypeModification As eTypeModificationImport 'SQL' API'
    Public Import_CheckInReplace As Boolean 'Check-in replace - require ImportApplyAllConfiguration
    Public ImportSQLName As String 'SQL User
    Public ImportSQLUser As String 'SQL User
    Public ImportSQLPassword As String 'SQL password

    ''' <summary>
    ''' NoSelection is -1, so the default is distinct from Export, which is 0 and shared with
    ''' Report.
    ''' </summary>
    Public Task_ToolsUsed As ToolsName = ToolsName.NoSelection

    Public TaskImport_ApplyXSLT As Boolean
    Public TaskImport_PathXSLT As String
    ''' <summary>
    ''' Import reuses the export enum, so only XML (0, the default) and CSV (1) are distinct here.
    ''' </summary>
    Public TaskImport_ImportMode As eExportMode
    Public TaskImport_stSeparateurCSV As String
    Public TaskImport_FormatCSVEncodage As eFormatEncodage
    Public TaskImport_TypeMode As eTypeModeImport
    Public TaskImport_ImportDirectory As String
    Public TaskImport_ListVariables As New List(Of ExportData)
    Public TaskImport_TypeModification As eTypeModificationImport 'SQL' API'
    Public TaskImport_CheckInReplace As Boolean 'Check-in replace - require TaskImport_ALlConfig
    Public TaskImport_OptionsConfiguration As eTypeOptionsConfiguration
    ''' <summary>
    ''' Defaults to FileNameWithExtention, because the explicit numbering gives that member 0 while
    ''' FileNameWithoutExtention is 1.
    ''' </summary>
    Public TaskImport_TypeSearch As eTypeSearch
    Public TaskImport_SearchCaseSensitive As Boolean
    Public TaskImport_NoMoveErrorFile As Boolean
    Public TaskImport_SearchInSpecificPath As Boolean
    Public TaskImport_SearchSpecificPathID As String
    Public TaskImport_SearchAttribut As String
    Public TaskImport_WorkFlows As String
    Public TaskImport_WorkFlowsStates As String
    Public TaskImport_WorkFlowsTransitionComment As String
    Public TaskImport_CreateArticle As Boolean
    Public TaskImport_TargetFolder As Boolean
    Public TaskImport_TargetFolderInXml As Boolean
    ''' <summary>
    ''' Template list entries are clTemplates objects; the list starts empty, not Nothing.
    ''' </summary>
    Public TaskImport_lstTemplates As New List(Of clTemplates)
    Public TaskImport_PathNewArticleID As String


    'Export Document
    Public TaskExportDoc_ListVariables As New List(Of ExportData)
    Public TaskExportDoc_ApplyXSLT As Boolean
    Public TaskExportDoc_PathXSLT As String
    Public TaskExportDoc_ExportVar As Boolean
    ''' <summary>
    ''' One-file export is on by default, and both the single-file and all-files name patterns
    ''' default to the |I#Name| token.
    ''' </summary>
    Public TaskExportDoc_ExportOne As Boolean = True
    Public TaskExportDoc_NameXmlOne As String = "|I#Name|"
    Public TaskExportDoc_NameXmlAll As String = "|I#Name|"
    Public TaskExportDoc_ExportAllVar As Boolean
    Public TaskExportDoc_Exportvdoc As Boolean
    Public TaskExportDoc_SeparatorList As String
    Public TaskExportDoc_VarList As String
    Public TaskExportDoc_VarDate As String
    Public TaskExportDoc_CheckListTechCenter As Boolean
    Public TaskExportDoc_CheckDateTechCenter As Boolean
    Public TaskExportDoc_ExportWindows As Boolean = True
    Public TaskExportDoc_VdocURI As String
    Public TaskExportDoc_VdocName As String
    Public TaskExportDoc_VdocPassWord As String
    Public TaskExportDoc_VdocFolderPre As String
    Public TaskExportDoc_WindFolderPre As String
    Public TaskExportDoc_WindFolderSync As String
    Public TaskExportDoc_WindShowDialogFolder As Boolean = True
    Public TaskExportDoc_WindSyncMode As Boolean
    ''' <summary>
    ''' The asterisk default for the extension filter is a wildcard pattern rather than a specific
    ''' extension.
    ''' </summary>
    Public TaskExportDoc_FilterExtension As String = "*"
    Public TaskExportDoc_UpdateVarStatus As Boolean
    Public TaskExportDoc_NameVarStatus As String
    ''' <summary>
    ''' Assigning Nothing explicitly matches the default a String field would have anyway.
    ''' </summary>
    Public TaskExportDoc_ValueVarStatusSucess As String = Nothing
    Public TaskExportDoc_ValueVarStatusEchec As String = Nothing
    ''' <summary>
    ''' Reference and description fields default to patterns built from the |I#NameWithExtension|
    ''' and |I#Name| tokens.
    ''' </summary>
    Public TaskExportDoc_VdocFieldReference As String = "|I#NameWithExtension|"
    Public TaskExportDoc_VdocFieldDescription As String = "|I#Name|"
    Public TaskExportDoc_VdocArchiveDoc As Boolean
    Public TaskExportDoc_VdocArchiveNumberDay As Integer
    Public TaskExportDoc_VdocFieldType As String = "general"
    ''' <summary>
    ''' Stored as Decimal with a default of 600.
    ''' </summary>
    Public TaskExportDoc_VdocTimeOut As Decimal = 600
    Public TaskExportDoc_VdocDateFormatPDM As String
    Public TaskExportDoc_PathDocSpace As String
    Public TaskExportDoc_ShowDialogPath As Boolean = True
    Public TaskExportDoc_EraseFile As Boolean
    Public TaskExportDoc_EraseFileNoReplaceMessage As Boolean
    Public TaskExportDoc_SendAlldependencies As Boolean = True
    Public TaskExportDoc_SearchOldFileNamed As Boolean
    Public TaskExportDoc_RenameFileNameWithExport As Boolean
    Public TaskExportDoc_NamedSearchOldFile As String
    Public TaskExportDoc_NamedRenameFileNameWithExport As String
    Public TaskExportDoc_CreateFolderAuto As Boolean
    Public TaskExportDoc_ShowConfirmForm As Boolean
    Public TaskExportDoc_VdocLevelRights As Integer
    Public TaskExportDoc_VdocActiveNotify As Boolean
    Public TaskExportDoc_VdocNotifyAllAuto As Boolean
    Public TaskExportDoc_VdocActiveRights As Boolean
    ''' <summary>
    ''' Unlike most lists in this class, VdocModel has no initialiser and is Nothing until assigned.
    ''' </summary>
    Public TaskExportDoc_VdocModel As List(Of String)
    Public TaskExportDoc_VdocDisableTFT As Boolean
    Public TaskExportDoc_VdocAction As Integer
    Public TaskExportDoc_VdocDefaultModel As String
    Public TaskExportDoc_PDF3D As Boolean
    Public TaskExportDoc_PDF2D As Boolean
    Public TaskExportDoc_PDF3DName As String
    Public TaskExportDoc_PDF2DName As String

    Public TaskExportDoc_UseClassArticle As Boolean
    Public TaskExportDoc_ListClasseArticle As New List(Of ClasseData)

    Public ExportAllArticles As Boolean  'Export All Articles in PDM

    Public TaskExportDoc_DeletePDMFile As Boolean
    Public Task_StartSchedulingList As Boolean
    Public Task_ListName As String
    Public Task_ListFileUsedVersionCheckDoublon As Boolean

    ''' <summary>
    ''' This list also has no initialiser, so it is Nothing on a fresh configuration and must be
    ''' created before items are added.
    ''' </summary>
    Public TaskExport_ListExportPDFAndElseOptions As List(Of ExportPDFAndElseOptions)

    ''' <summary>
    ''' Extension de la liste à remplacer
    ''' </summary>
    Public ExportListToReplaceExtension As String = ".prn;.txt;.csv;.xml;.html;.htm;.log;.ods;.docx;.xlsx;.xls;.out;.ps1;.cim"

    Public SOLIDWORKSBOMErrorIfnoBOM As Boolean
    Public TaskImport_PathModelPart As String
    Public TaskImport_PathModelASM As String
#Region "Enumerations"

    <Serializable()>
    Public Enum eNomenclatureType
        Calculated
        Nammed
        Wizard = Calculated
        PLAN = 2
    End Enum

    <Serializable()>
    Public Enum eFormatEncodage
        UTF8
        [ANSI]
        [Unicode]
        iso88591
    End Enum

    <Serializable()>
    Public Enum eExportTypeCsv
        Generique
        Clipper
        Generic = Generique
    End Enum

    <Serializable()>
    Public Enum eTypeSearch
        FileNameWithoutExtention = 1
        FileNameWithExtention = 0
        Attribut = 2
        IDPDM = 3
    End Enum

    <Serializable()>
    Public Enum eTypeOptionsConfiguration
        All
        This
        ResultSearch
    End Enum

    <Serializable()>
    Public Enum eTypeExportDocumentation
        Windows
        Vdoc
    End Enum

    <Serializable()>
    Public Enum eExportTypeXml
        Format2012
        Format2015
        Ancien_Format = Format2012
        XSLTDefinedByAddin = Format2012
        Attributes = Format2012
        epdmGtw2012 = Format2012
    End Enum

    <Serializable()>
    Public Enum eExportMode
        XML
        CSV
        Vault = XML
        TXT = XML
        Export = XML
    End Enum

    <Serializable()>
    Public Enum eTypeModificationImport
        API
        SQL
        AllOrUserCheckedOut = API
    End Enum

    <Serializable()>
    Public Enum eTypeModeImport
        ERP
        PDM
    End Enum

    <Serializable()>
    Public Enum eTypeExportSWTableBOM
        FirstTable
        NammedTable
        AllTable
        None = -1
    End Enum

    <Serializable()>
    Public Enum eNomenclatureExportConditionEnum
        ARTICLE_OUI
        ARTICLE_NON
        ARTICLE_FANTOME
        ARTICLE_UNITAIRE
    End Enum

    <Serializable()>
    Public Enum eExportConfigType
        FiltredConfig
        NammedConfig
        AllConfig
        NammedConfigFilter = FiltredConfig
        eExportAll = FiltredConfig
    End Enum

    <Serializable()>
    Public Enum enmStartExe
        ForEachGeneratedFile
        OneAtEnd
    End Enum

    <Serializable()>
    Public Enum enconditionVar
        Equal
        different
    End Enum

    <Serializable()>
    Public Enum TypeXSLT
        Article
        ArticleGlobal
        BOM
        Dossier
        DossierGlobal
    End Enum

    <Serializable()>
    Public Enum ToolsName
        NoSelection = -1
        Export
        Import
        Migration
        ExportDocument
        List
        Report = Export
    End Enum

#End Region

#Region "Structures"

    <Serializable()>
    Public Class ExportData

        Private _ssERPField As String
        Private _ssEPDMVar As String
        Private _ssEPDMVarID As Integer
        Private _ssFileType As String
        Private _ssClassArticle As String
        Private _ssVarType As String
        Private _ssEPDMVarType As String

        ''' <summary>
        ''' Argument order differs from property order: file type first, then ERP field, PDM
        ''' variable, ID, PDM variable type and finally article class; passing them positionally in
        ''' another order silently swaps values.
        ''' </summary>
        Sub New(v_ssFileType As String, v_ssERPField As String, v_ssEPDMVar As String, v_ssEPDMVarID As Integer, v_ssEPDMVarType As String, v_ssClassArticle As String)
            _ssERPField = v_ssERPField
            _ssEPDMVar = v_ssEPDMVar
            _ssFileType = v_ssFileType
            _ssClassArticle = v_ssClassArticle
            _ssEPDMVarID = v_ssEPDMVarID
            _ssEPDMVarType = v_ssEPDMVarType
        End Sub

        Property FileType() As String
            Get
                Return _ssFileType
            End Get
            Set(ByVal value As String)
                _ssFileType = value
            End Set
        End Property

        Property ERPField As String
            Get
                Return _ssERPField
            End Get
            Set(value As String)
                _ssERPField = value
            End Set
        End Property
        Property EPDMVar As String
            Get
                Return _ssEPDMVar
            End Get
            Set(value As String)
                _ssEPDMVar = value
            End Set
        End Property
        Property EPDMVarID As Integer
            Get
                Return _ssEPDMVarID
            End Get
            Set(value As Integer)
                _ssEPDMVarID = value
            End Set
        End Property
        Property ClassArticle As String
            Get
                Return _ssClassArticle
            End Get
            Set(value As String)
                _ssClassArticle = value
            End Set
        End Property

        Property ePDMVarType As String
            Get
                Return _ssEPDMVarType
            End Get
            Set(ByVal value As String)
                _ssEPDMVarType = value
            End Set
        End Property

    End Class

    <Serializable()>
    Public Class ClasseData
        Private _ssValue As String
        Private _ssEPDMVar As String
        Private _ssEPDMVarID As Integer
        Private _ssName As String

        Sub New(v_ssName As String, v_ssEPDMVar As String, v_ssEPDMVarID As Integer, v_ssValue As String)
            _ssValue = v_ssValue
            _ssEPDMVar = v_ssEPDMVar
            _ssName = v_ssName
            _ssEPDMVarID = v_ssEPDMVarID
        End Sub

        Property Name As String
            Get
                Return _ssName
            End Get
            Set(value As String)
                _ssName = value
            End Set
        End Property
        ReadOnly Property Value As String
            Get
                Return _ssValue
            End Get
        End Property
        ReadOnly Property EPDMVar As String
            Get
                Return _ssEPDMVar
            End Get
        End Property
        ReadOnly Property EPDMVarID As Integer
            Get
                Return _ssEPDMVarID
            End Get
        End Property
    End Class

    <Serializable()>
    Public Class XSLTInfo

        Private stTypeXml As TypeXSLT
        Private stTypeArticle As String
        Private stPathXSLT As String
        Private stCreateFileName As String

        Public ReadOnly Property TypeDocument As TypeXSLT
            Get
                Return stTypeXml
            End Get
        End Property

        Public ReadOnly Property TypeArticle As String
            Get
                Return stTypeArticle
            End Get
        End Property
        Public ReadOnly Property PathXslt As String
            Get
                Return stPathXSLT
            End Get
        End Property
        Public Property NameCreateFile As String
            Get
                Return stCreateFileName
            End Get
            Set(value As String)
                stCreateFileName = value
            End Set
        End Property

        Public Sub New(v_stTypeXml As TypeXSLT, v_stTypeArticle As String, v_stPathXSLT As String, v_stCreateFileName As String)
            stTypeXml = v_stTypeXml
            stTypeArticle = v_stTypeArticle
            stPathXSLT = v_stPathXSLT
            stCreateFileName = v_stCreateFileName
        End Sub

    End Class


    <Serializable()>
    Public Class SWConfigFilter
        Private _ssFilterVariable As String
        Private _ssFilterValue As String

        Private _iSelectedIndex As Integer

        Sub New(v_ssFilterVariable As String, v_ssFilterValue As String, v_iSelectedIndex As Integer)
            _ssFilterVariable = v_ssFilterVariable
            _ssFilterValue = v_ssFilterValue
            _iSelectedIndex = v_iSelectedIndex
        End Sub

        ReadOnly Property SelectedIndex() As Integer
            Get
                Return _iSelectedIndex
            End Get
        End Property

        ReadOnly Property FilterValue() As String
            Get
                Return _ssFilterValue
            End Get
        End Property

        ReadOnly Property FilterVariable() As String
            Get
                Return _ssFilterVariable
            End Get
        End Property
    End Class

    <Serializable()>
    Public Class ExportCondition

        Private _ssValueProperty As String
        Private _ssTypeArticle As Boolean
        Private _ssNameProperty As String

        ReadOnly Property NameProperty() As String
            Get
                Return _ssNameProperty
            End Get
        End Property

        ReadOnly Property ValueProperty() As String
            Get
                Return _ssValueProperty
            End Get
        End Property

        ReadOnly Property CheckedArticle() As Boolean
            Get
                Return _ssTypeArticle
            End Get
        End Property

        ''' <summary>
        ''' The third argument is an Integer stored in a Boolean field, so VB converts it: 0 becomes
        ''' False, and any other value, such as 1 or -1, becomes True.
        ''' </summary>
        Sub New(v_ssNameProperty As String, v_ssValueProperty As String, v_ssTypeArticle As Integer)
            _ssValueProperty = v_ssValueProperty
            _ssTypeArticle = v_ssTypeArticle
            _ssNameProperty = v_ssNameProperty
        End Sub
    End Class

#End Region

#Region "Multi Template"

    <Serializable()>
    Public Class clTemplates

        Public _sExt As String
        Public _sPath As String

        Public _sName As String

        ReadOnly Property Extension As String
            Get
                Return _sExt
            End Get
        End Property

        ReadOnly Property PathTemplate As String
            Get
                Return _sPath
            End Get
        End Property

        ReadOnly Property NameTemplate As String
            Get
                Return _sName
            End Get
        End Property

        Sub New(v_ssExt As String, v_ssPath As String, v_ssName As String)
            _sExt = v_ssExt
            _sPath = v_ssPath
            _sName = v_ssName
        End Sub

    End Class

#End Region

End Class

#End Region
