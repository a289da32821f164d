Imports Talsaro.EPDM.Gateway
Namespace Global.Talsaro.EPDM.DocPublication.Library
    ''' <summary>
    ''' Values are numbered explicitly; renumbering changes what already stored numbers mean.
    ''' </summary>
    <Serializable()> _
    Public Enum eTaskGenerateMethode
        SolidWorks = 0
        Word = 1
        Excel = 2
    End Enum
End Namespace

''' <summary>
''' Only Article is numbered; the rest follow as 1 to 4, so inserting a member renumbers those
''' after it.
''' </summary>
Public Enum TypeXSLT2012
    Article = 0
    BOMMono
    BOMMulti
    BOMMultiPartOnly
    None
    ModifiedEpdm = Article
End Enum
Friend Enum BOM_TYPE
    eArticle_OUI = 0
    eArticle_NON = 1
    eArticle_FANTOME = 2
    eArticle_UNITAIRE = 3
End Enum

<Serializable()>
Public Enum eTaskActionState
    Validation = 1
    Obsolete = 2
End Enum

<Serializable()> _
Public Enum enmtypeDoc
    SW2D = 0
    SW3D = 1
    All = 2
End Enum

''' <summary>
''' Check-in flags the imports hand to UnlockFile: ECheckin_SameState keeps the state, and adding
''' ECheckin_ReplaceLocal also replaces the local copy.
''' </summary>
Friend Enum ECheckinOption
    ECheckin_Default = 0
    ECheckin_SameState = 44
    ECheckin_ReplaceLocal = 64
End Enum

''' <summary>
''' TaskExportDoc_VdocAction: index of the action chosen on ucTaskExportDocOptions.
''' </summary>
Friend Enum enuVdocAction
    ExportDataSheet = 1
End Enum
