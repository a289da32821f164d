// Stand-in of the vault client's API (EPDM.Interop.epdm), written from this project's callers:
// the interfaces, numbered versions inheriting in order, with the members the callers use.
using System;
using System.Runtime.InteropServices;

namespace EPDM.Interop.epdm
{
    public interface IEdmPos5 { bool IsNull { get; } }

    public interface IEdmObject5 { int ID { get; } string Name { get; } }

    public interface IEdmStrLst5
    {
        IEdmPos5 GetHeadPosition();
        string GetNext(IEdmPos5 poPos);
    }

    public interface IEdmAddIn5
    {
        void GetAddInInfo(ref EdmAddInInfo poInfo, IEdmVault5 poVault, IEdmCmdMgr5 poCmdMgr);
        void OnCmd(ref EdmCmd poCmd, ref EdmCmdData[] ppoData);
    }

    public interface IEdmCmdMgr5
    {
        void AddCmd(int lCmdID, string bsMenuString, int lEdmMenuFlags, string bsStatusBarHelp = "", string bsToolTip = "");
        void AddHook(EdmCmdType eCmdType);
    }

    public interface IEdmVault5
    {
        string Name { get; }
        string RootFolderPath { get; }
        bool IsLoggedIn { get; }
        void LoginAuto(string bsVaultName, int hParentWnd);
        IEdmSearch5 CreateSearch();
        IEdmFile5 GetFileFromPath(string bsPath, out IEdmFolder5 ppoRetParentFolder);
        IEdmFolder5 GetFolderFromPath(string bsPath);
        void GetVersion(out int plMajor, out int plMinor);
    }
    public interface IEdmVault7 : IEdmVault5 { IEdmObject5 GetObject(EdmObjectType eType, int lObjectID); }
    public interface IEdmVault8 : IEdmVault7 { }
    public interface IEdmVault10 : IEdmVault8 { }
    public interface IEdmVault11 : IEdmVault10
    {
        IEdmFolder5 RootFolder { get; }
        EdmStrLst5 BrowseForFile(int hParentWnd, int lEdmBrowseFlags, string bsFilter, string bsDefaultExtension, string bsDefaultFileName, string bsDefaultFolder, string bsCaption);
        IEdmFolder5 BrowseForFolder(int hParentWnd, string bsCaption);
        IEdmFolder5 BrowseForFolder2(int hParentWnd, string bsCaption, object poStartFolder, int lFlags);
        object CreateUtility(EdmUtility eType);
        IEdmDictionary5 GetDictionary(string bsName, bool bCreate);
        void GetErrorString(int hCode, out string pbsName, out string pbsDescription);
    }
    public interface IEdmVault12 : IEdmVault11
    {
        void Login(string bsUserName, string bsPassword, string bsVaultName);
        void GetVaultViews(out Array ppoViews, bool bOnlyLoggedIn);
    }

    public interface IEdmUser5 : IEdmObject5 { }
    public interface IEdmUser6 : IEdmUser5 { }

    public interface IEdmUserMgr5
    {
        IEdmUser5 GetLoggedInUser();
        IEdmPos5 GetFirstLoggedInUserPosition(string bsUserName);
        void GetNextLoggedInUser(IEdmPos5 poPos, out string pbsUserName, out string pbsComputerName, out string pbsDeviceName, ref object poReserved);
    }
    public interface IEdmUserMgr7 : IEdmUserMgr5
    {
        IEdmPos5 GetFirstUserPosition();
        IEdmUser5 GetNextUser(IEdmPos5 poPos);
    }

    public interface IEdmVariable5 : IEdmObject5
    {
        int Flags { get; }
        EdmVariableType VariableType { get; }
    }
    public interface IEdmVariableMgr5
    {
        IEdmPos5 GetFirstVariablePosition();
        IEdmVariable5 GetNextVariable(IEdmPos5 poPos);
        IEdmVariable5 GetVariable(string bsName);
    }

    public interface IEdmState5 : IEdmObject5 { }
    public interface IEdmWorkflow6 : IEdmObject5
    {
        IEdmPos5 GetFirstStatePosition();
        IEdmState5 GetNextState(IEdmPos5 poPos);
    }
    public interface IEdmWorkflowMgr6
    {
        IEdmPos5 GetFirstWorkflowPosition();
        IEdmWorkflow6 GetNextWorkflow(IEdmPos5 poPos);
    }

    public interface IEdmVersion5
    {
        int VersionNo { get; }
        string Comment { get; }
        DateTime FileDate { get; }
        IEdmUser5 User { get; }
    }
    public interface IEdmEnumeratorVersion5
    {
        IEdmPos5 GetFirstVersionPosition();
        IEdmVersion5 GetNextVersion(IEdmPos5 poPos);
        IEdmVersion5 GetVersion(int lVersionNo);
    }

    public interface IEdmEnumeratorVariable5
    {
        bool GetVar(string bsVarName, string bsCfgName, out object poValue);
        void SetVar(string bsVarName, string bsCfgName, ref object poValue, bool bOnlyIfPartOfCard = false);
        void Flush();
    }
    public interface IEdmEnumeratorVariable9 : IEdmEnumeratorVariable5 { }
    public interface IEdmEnumeratorVariable10 : IEdmEnumeratorVariable9
    {
        bool GetVar2(string bsVarName, string bsCfgName, int lFolderID, out object poValue);
    }

    public interface IEdmFile5 : IEdmObject5
    {
        EdmObjectType ObjectType { get; }
        int CurrentVersion { get; }
        IEdmState5 CurrentState { get; }
        EdmFileType FileType { get; }
        bool IsLocked { get; }
        IEdmUser5 LockedByUser { get; }
        int LockedByUserID { get; }
        string LockedOnComputer { get; }
        string LockPath { get; }
        string GetLocalPath(int lFolderID);
        int GetLocalVersionNo(object poFolderOrID);
        void GetFileCopy(int hParentWnd, [Optional] ref object poVersionNo, [Optional] ref object poPathOrFolderID, int lEdmGetFlags = 0, string bsNewName = "");
        void LockFile(int lParentFolderID, int hParentWnd = 0, int lEdmLockFlags = 0);
        void UnlockFile(int hParentWnd, string bsComment, int lEdmUnlockFlags = 0, object poReserved = null);
        void ChangeState(int lStateID, int lParentFolderID, string bsComment, int hParentWnd, int lEdmStateFlags);
        EdmStrLst5 GetConfigurations(object poVersion = null);
        IEdmEnumeratorVariable5 GetEnumeratorVariable(string bsCfgName);
        IEdmReference5 GetReferenceTree(int lParentFolderID, int lVersion = 0);
        void Refresh();
    }
    public interface IEdmFile6 : IEdmFile5 { }
    public interface IEdmFile7 : IEdmFile6 { }
    public interface IEdmFile8 : IEdmFile7
    {
        EdmBomView GetComputedBOM(string bsLayoutName, int lVersion, string bsConfiguration, int lEdmBomFlags);
        void GetDerivedBOMs(out Array ppoBoms);
    }

    public interface IEdmFolder5 : IEdmObject5
    {
        string LocalPath { get; }
        string Path { get; }
        IEdmFolder5 ParentFolder { get; }
        int AddFile(int hParentWnd, string bsSrcPath, string bsNewName = "", int lEdmAddFlags = 0);
        IEdmFolder5 AddFolder(int hParentWnd, string bsName, object poData = null);
        void DeleteFile(int hParentWnd, int lFileID, bool bDeleteLocal);
        IEdmFile5 GetFile(string bsFileName);
        IEdmPos5 GetFirstFilePosition();
        IEdmFile5 GetNextFile(IEdmPos5 poPos);
        IEdmPos5 GetFirstSubFolderPosition();
        IEdmFolder5 GetNextSubFolder(IEdmPos5 poPos);
        int GetCardID(string bsExtension);
        IEdmCard5 GetCard(string bsExtension);
    }
    public interface IEdmFolder6 : IEdmFolder5 { }

    public interface IEdmCardControl5 { int VariableID { get; } }
    public interface IEdmCard5 { int ID { get; } }
    public interface IEdmCard6 : IEdmCard5
    {
        IEdmPos5 GetFirstControlPosition();
        IEdmCardControl5 GetNextControl(IEdmPos5 poPos);
    }

    public interface IEdmReference5
    {
        IEdmFile5 File { get; }
        IEdmFolder5 Folder { get; }
        string FoundPath { get; }
        int VersionRef { get; }
        IEdmPos5 GetFirstChildPosition(string bsProjectName, bool bTop, bool bAsBuilt, int lVersion);
        IEdmPos5 GetFirstParentPosition(int lVersion, bool bAllVersions);
        IEdmReference5 GetNextChild(IEdmPos5 poPos);
        IEdmReference5 GetNextParent(IEdmPos5 poPos);
    }
    public interface IEdmReference7 : IEdmReference5
    {
        int FileID { get; }
        int FolderID { get; }
        IEdmPos5 GetFirstChildPosition2(string bsProjectName, bool bTop, bool bAsBuilt, int lEdmRefFlags, int lVersion);
        IEdmPos5 GetFirstParentPosition2(int lVersion, bool bAllVersions, int lEdmRefFlags);
    }
    public interface IEdmReference9 : IEdmReference7
    {
        string Name { get; }
        string LockPath { get; }
        string RefConfiguration { get; }
        int RefCount { get; }
        IEdmPos5 GetFirstChildPosition3(string bsProjectName, bool bTop, bool bAsBuilt, int lEdmRefFlags, string bsConfiguration, int lVersion);
    }
    public interface IEdmReference10 : IEdmReference9
    {
        string FileName { get; }
        EdmFileType FileType { get; }
        string GetName();
        IEdmPos5 GetFirstChildPosition4(ref string pbsProjectName, bool bTop, bool bAsBuilt, bool bRefsOnly, int lEdmRefFlags, string bsConfiguration, int lVersion);
    }

    public interface IEdmSearchResult5
    {
        int ID { get; }
        string Name { get; }
        string Path { get; }
        int LockedByUserID { get; }
        string LockedByUserName { get; }
    }
    public interface IEdmSearch5
    {
        string FileName { get; set; }
        bool FindFiles { get; set; }
        bool FindFolders { get; set; }
        bool Recursive { get; set; }
        int StartFolderID { get; set; }
        void AddVariable(ref object poVariable, ref object poValue);
        void Clear();
        IEdmSearchResult5 GetFirstResult();
        IEdmSearchResult5 GetNextResult();
    }
    public interface IEdmSearch6 : IEdmSearch5 { void SetToken(EdmSearchToken eToken, object oValue); }

    public interface IEdmDictionary5
    {
        void Refresh();
        void RemoveDictionary();
        bool StringGetAt(string bsKey, out string pbsValue);
        IEdmPos5 StringGetFirstPosition();
        void StringGetNextAssoc(IEdmPos5 poPos, out string pbsKey, out string pbsValue);
        void StringRemoveAt(string bsKey);
        void StringSetAt(string bsKey, string bsValue);
    }

    public interface IEdmBatchGet
    {
        void AddSelection(EdmVault5 poVault, ref EdmSelItem[] ppoSelection);
        void CreateTree(int hParentWnd, EdmGetCmdFlags eFlags);
        void GetFiles(int hParentWnd, object poCallback = null);
    }
    /// <summary>
    /// This has no members here, unlike the vault API's IEdmBatchUnlock, which adds a selection,
    /// builds a tree and checks the files in.
    /// </summary>
    public interface IEdmBatchUnlock { }
    public interface IEdmBatchUpdate2
    {
        void SetVar(int lFileID, int lVariableID, ref object poValue, string bsConfiguration, int lEdmBatchFlags);
        int CommitUpdate(out EdmBatchError2[] ppoErrors, object poCallback = null);
    }
    public interface IEdmClearLocalCache
    {
        void AddFolder(int lFolderID, bool bRecursive);
        void CommitClear(object poCallback);
    }

    public interface IEdmBomCell
    {
        int GetTreeLevel();
        string GetPathName();
        void GetVar(int lVariableID, EdmBomColumnType eColumnType, ref object poValue, ref object poComputedValue, string bsConfiguration, ref bool pbReadOnly);
    }
    public interface IEdmBomView { void GetRows(out Array ppoRows); }
    public interface IEdmBom : IEdmObject5 { IEdmBomView GetView(int lVersion); }
    public interface IEdmBomMgr { void GetBomLayouts(out EdmBomLayout[] ppoLayouts); }

    public interface IEdmTaskProperties
    {
        string TaskName { get; }
        int TaskFlags { get; set; }
        object GetValEx(string bsValName);
        void SetValEx(string bsValName, object oValue);
        void GetSetupPages(out EdmTaskSetupPage[] ppoPages);
        void SetSetupPages(EdmTaskSetupPage[] ppoPages);
        void SetMenuCmds(EdmTaskMenuCmd[] ppoCmds);
    }

    public interface IEdmTaskInstance
    {
        string TaskName { get; }
        string TaskGUID { get; }
        object GetValEx(string bsValName);
        void SetValEx(string bsValName, object oValue);
        EdmTaskStatus GetStatus();
        void SetStatus(EdmTaskStatus eStatus, int lHResult = 0, string bsCustomMsg = "", object poNextTaskVars = null, string bsExtraInfo = "");
        void SetProgressRange(int lMax, int lPos, string bsDocStr);
        void SetProgressPos(int lPos, string bsDocStr);
    }
}
