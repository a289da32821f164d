// Stand-in of the vault client's API (EPDM.Interop.epdm), written from this project's callers:
// the enums and the field records (structs) they read and write.
namespace EPDM.Interop.epdm
{
    /// <summary>
    /// Only three flag values are defined in this stub; the library's enum names more batch
    /// options.
    /// </summary>
    public enum EdmBatchSetVarFieldsFlag { EdmBatch_ThisConfiguration = 0, EdmBatch_AllConfigurations = 1, EdmBatch_CreateNewValue = 2 }

    public enum EdmBomColumnType
    {
        EdmBomCol_Variable = 0, EdmBomColumn_FileName = 1, EdmBomColumn_State = 3, EdmBomColumn_Quantity = 11,
        EdmBomColumn_RefCount = 12, EdmBomColumn_Configuration = 21, EdmBomColumn_ConfigurationName = 22,
        EdmBomColumn_ID = 23, EdmBomColumn_VirtualFileID = 24
    }

    public enum EdmBomFlag { EdmBf_AsBuilt = 1 }

    public enum EdmCmdType
    {
        EdmCmd_Menu = 1, EdmCmd_TaskSetup = 2, EdmCmd_TaskSetupButton = 3, EdmCmd_TaskLaunch = 4,
        EdmCmd_TaskLaunchButton = 5, EdmCmd_TaskRun = 6, EdmCmd_TaskDetails = 7
    }

    public enum EdmFileType
    {
        // The callers compare with 1 for a model that has configurations (part or assembly) and 2 for a drawing.
        EdmFType_Document = 0, EdmFileType_SolidWorks_Part = 1, EdmFileType_SolidWorks_Assembly = 1, EdmFileType_PartDrawing = 1,
        EdmFileType_SolidWorks_Drawing = 2, EdmFileType_Drawing = 2, EdmFileType_2D_Drawing = 6
    }

    public enum EdmGetCmdFlags { Egcf_Nothing = 0 }

    public enum EdmHistoryType
    {
        EdmHis_File_Version = 1, EdmHis_File_State, EdmHis_File_Label, EdmHis_File_Revision, EdmHis_File_Rollback,
        EdmHis_File_Move, EdmHis_File_Rename, EdmHis_File_Share, EdmHis_File_Delete, EdmHis_File_Undelete,
        EdmHis_File_ColdStore, EdmHis_File_ColdStoreRestore, EdmHis_Folder_Create, EdmHis_Folder_Delete,
        EdmHis_Folder_Undelete, EdmHis_Folder_Move, EdmHis_Folder_Rename, EdmHis_Folder_CardData
    }

    /// <summary>
    /// This enum has no members in this stub, while the library's EdmMenuFlags names the menu
    /// flags; callers here pass plain numbers instead.
    /// </summary>
    public enum EdmMenuFlags { }

    public enum EdmObjectType { EdmObject_File = 1, EdmObject_Folder = 2, EdmObject_Variable = 3, EdmObject_BOM = 4 }

    public enum EdmSearchToken { Edmstok_FindFiles = 1, Edmstok_FindFolders = 2 }

    public enum EdmTaskStatus { EdmTaskStat_Running = 1, EdmTaskStat_CancelPending, EdmTaskStat_Cancelled, EdmTaskStat_DoneOK, EdmTaskStat_DoneFailed }

    public enum EdmUtility { EdmUtil_BatchGet = 1, EdmUtil_BatchUpdate, EdmUtil_BatchUnlock, EdmUtil_ClearLocalCache, EdmUtil_BomMgr }

    public enum EdmVariableType { EdmVar_Text = 1, EdmVar_Integer, EdmVar_Real, EdmVar_Date, EdmVar_YesNo }

    public struct EdmAddInInfo
    {
        public string mbsAddInName, mbsCompany, mbsDescription;
        public int mlAddInVersion, mlRequiredVersionMajor, mlRequiredVersionMinor;
    }

    public struct EdmCmd
    {
        public EdmCmdType meCmdType;
        public int mlCmdID, mlParentWnd;
        public bool mbCancel;
        public string mbsComment;
        public object mpoExtra, mpoVault;
    }

    public struct EdmCmdData
    {
        public string mbsStrData1, mbsStrData2, mbsStrData3;
        public int mlLongData1, mlLongData2, mlLongData3;
        public int mlObjectID1, mlObjectID2, mlObjectID3, mlObjectID4;
        public object mpoExtra;
    }

    public struct EdmTaskSetupPage
    {
        public string mbsPageName;
        public int mlPageHwnd;
        public object mpoPageImpl;
    }

    public struct EdmTaskMenuCmd
    {
        public string mbsMenuString, mbsStatusBarHelp;
        public int mlCmdID, mlEdmMenuFlags;
    }

    public struct EdmSelItem { public int mlDocID, mlProjID; }

    public struct EdmBatchError2 { public int mlErrorCode, mlFileID, mlVariableID; }

    public struct EdmBomColumn { public string mbsCaption; public EdmBomColumnType meType; public int mlVariableID; }

    public struct EdmBomLayout { public string mbsLayoutName; }

    public struct EdmBomInfo { public int mlBomID; public string mbsBomName; }

    public struct EdmViewInfo { public string mbsVaultName, mbsVaultPath; }

    /// <summary>
    /// Only the entry type is kept in this stub; the library's history item also carries fields
    /// such as the user, the date and the comment.
    /// </summary>
    public struct EdmHistoryItem { public EdmHistoryType meType; }

    public struct EdmFileInfo { }

    public struct EdmFolderData { }
}

namespace EPDM.Interop.EPDMResultCode
{
}
