// Stand-in of the vault client's API (EPDM.Interop.epdm), written from this project's callers:
// the classes the callers create or name directly.
using System;

namespace EPDM.Interop.epdm
{
    public class EdmVault5 : IEdmVault12, IEdmUserMgr7, IEdmVariableMgr5, IEdmWorkflowMgr6
    {
        public string Name => throw new NotImplementedException();
        public string RootFolderPath => throw new NotImplementedException();
        public bool IsLoggedIn => throw new NotImplementedException();
        public IEdmFolder5 RootFolder => throw new NotImplementedException();
        public void LoginAuto(string bsVaultName, int hParentWnd) => throw new NotImplementedException();
        public void Login(string bsUserName, string bsPassword, string bsVaultName) => throw new NotImplementedException();
        public void GetVaultViews(out Array ppoViews, bool bOnlyLoggedIn) => throw new NotImplementedException();
        public IEdmSearch5 CreateSearch() => throw new NotImplementedException();
        public IEdmFile5 GetFileFromPath(string bsPath, out IEdmFolder5 ppoRetParentFolder) => throw new NotImplementedException();
        public IEdmFolder5 GetFolderFromPath(string bsPath) => throw new NotImplementedException();
        public void GetVersion(out int plMajor, out int plMinor) => throw new NotImplementedException();
        public IEdmObject5 GetObject(EdmObjectType eType, int lObjectID) => throw new NotImplementedException();
        public EdmStrLst5 BrowseForFile(int hParentWnd, int lEdmBrowseFlags, string bsFilter, string bsDefaultExtension, string bsDefaultFileName, string bsDefaultFolder, string bsCaption) => throw new NotImplementedException();
        public IEdmFolder5 BrowseForFolder(int hParentWnd, string bsCaption) => throw new NotImplementedException();
        public IEdmFolder5 BrowseForFolder2(int hParentWnd, string bsCaption, object poStartFolder, int lFlags) => throw new NotImplementedException();
        public object CreateUtility(EdmUtility eType) => throw new NotImplementedException();
        public IEdmDictionary5 GetDictionary(string bsName, bool bCreate) => throw new NotImplementedException();
        public void GetErrorString(int hCode, out string pbsName, out string pbsDescription) => throw new NotImplementedException();
        public IEdmUser5 GetLoggedInUser() => throw new NotImplementedException();
        public IEdmPos5 GetFirstLoggedInUserPosition(string bsUserName) => throw new NotImplementedException();
        public void GetNextLoggedInUser(IEdmPos5 poPos, out string pbsUserName, out string pbsComputerName, out string pbsDeviceName, ref object poReserved) => throw new NotImplementedException();
        public IEdmPos5 GetFirstUserPosition() => throw new NotImplementedException();
        public IEdmUser5 GetNextUser(IEdmPos5 poPos) => throw new NotImplementedException();
        public IEdmPos5 GetFirstVariablePosition() => throw new NotImplementedException();
        public IEdmVariable5 GetNextVariable(IEdmPos5 poPos) => throw new NotImplementedException();
        public IEdmVariable5 GetVariable(string bsName) => throw new NotImplementedException();
        public IEdmPos5 GetFirstWorkflowPosition() => throw new NotImplementedException();
        public IEdmWorkflow6 GetNextWorkflow(IEdmPos5 poPos) => throw new NotImplementedException();
    }

    public class EdmVault5Class : EdmVault5 { }

    public class EdmStrLst5 : IEdmStrLst5
    {
        public int Count => throw new NotImplementedException();
        public IEdmPos5 GetHeadPosition() => throw new NotImplementedException();
        public string GetNext(IEdmPos5 poPos) => throw new NotImplementedException();
    }

    public class EdmBomView : IEdmBomView
    {
        public void GetRows(out Array ppoRows) => throw new NotImplementedException();
    }

    public class EdmBomCell : IEdmBomCell
    {
        public int GetTreeLevel() => throw new NotImplementedException();
        public string GetPathName() => throw new NotImplementedException();
        public void GetVar(int lVariableID, EdmBomColumnType eColumnType, ref object poValue, ref object poComputedValue, string bsConfiguration, ref bool pbReadOnly) => throw new NotImplementedException();
    }
}
