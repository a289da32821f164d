// Stand-in of the vault client's API (EPDM.Interop.epdm): the vault object (login, lookups, users,
// variables, workflows, utilities) over the file-system vault of Store.cs.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;

namespace EPDM.Interop.epdm
{
    public class EdmVault5 : IEdmVault12, IEdmUserMgr7, IEdmVariableMgr5, IEdmWorkflowMgr6
    {
        Store store;
        int userId;

        internal Store Store { get { if (store == null) throw new InvalidOperationException("The vault is not logged in."); return store; } }
        internal int UserId { get { return userId; } }

        public string Name { get { return Store.Name; } }
        public string RootFolderPath { get { return Store.Root; } }
        public bool IsLoggedIn { get { return store != null; } }
        public IEdmFolder5 RootFolder { get { return new EdmFolder(this, Store.Int(Store.RootFolder, "id")); } }

        // The user is taken as given (no password is kept); the vault is made on first login.
        public void Login(string bsUserName, string bsPassword, string bsVaultName)
        {
            if (string.IsNullOrEmpty(bsUserName)) throw new ArgumentException("A user name is needed to log in.");
            Store opened = Store.Open(bsVaultName);
            XElement user = opened.Named("user", bsUserName) ?? opened.Add("user", new XAttribute("name", bsUserName));
            user.SetAttributeValue("computer", Environment.MachineName);
            user.SetAttributeValue("device", Environment.MachineName);
            user.SetAttributeValue("loggedin", "true");
            opened.Save();
            store = opened;
            userId = Store.Int(user, "id");
        }

        /// <summary>
        /// The window handle is ignored and no dialog is shown: the current Windows user logs in
        /// with an empty password, unlike the client, which may ask for credentials.
        /// </summary>
        public void LoginAuto(string bsVaultName, int hParentWnd) { Login(Environment.UserName, "", bsVaultName); }

        public void GetVaultViews(out Array ppoViews, bool bOnlyLoggedIn)
        {
            ppoViews = Store.VaultNames().Where(n => !bOnlyLoggedIn || (store != null && Store.Same(n, store.Name)))
                .Select(n => new EdmViewInfo { mbsVaultName = n, mbsVaultPath = System.IO.Path.Combine(Environment.GetEnvironmentVariable("PDM_VAULT_ROOT"), n) })
                .ToArray();
        }

        // The stand-in's own version, from its assembly.
        public void GetVersion(out int plMajor, out int plMinor)
        {
            Version version = typeof(EdmVault5).Assembly.GetName().Version;
            plMajor = version.Major;
            plMinor = version.Minor;
        }

        public IEdmFolder5 GetFolderFromPath(string bsPath)
        {
            XElement folder = Store.FolderAt(bsPath);
            return folder == null ? null : new EdmFolder(this, Store.Int(folder, "id"));
        }

        public IEdmFile5 GetFileFromPath(string bsPath, out IEdmFolder5 ppoRetParentFolder)
        {
            XElement file = Store.FileAt(bsPath);
            ppoRetParentFolder = file == null ? null : new EdmFolder(this, Store.Int(file, "folder"));
            return file == null ? null : new EdmFile(this, Store.Int(file, "id"));
        }

        public IEdmObject5 GetObject(EdmObjectType eType, int lObjectID)
        {
            switch (eType)
            {
                case EdmObjectType.EdmObject_File:
                    if (Store.Get("file", lObjectID) != null) return new EdmFile(this, lObjectID);
                    break;
                case EdmObjectType.EdmObject_Folder:
                    if (Store.Get("folder", lObjectID) != null) return new EdmFolder(this, lObjectID);
                    break;
                case EdmObjectType.EdmObject_Variable:
                    if (Store.Get("variable", lObjectID) != null) return new EdmVariable(this, lObjectID);
                    break;
                case EdmObjectType.EdmObject_BOM:
                    if (Store.Get("bom", lObjectID) != null) return new EdmBom(this, lObjectID);
                    break;
            }
            // A missing object, or an object type not handled above, gives ArgumentException in
            // this stub, unlike the client, which reports it as a COM error.
            throw new ArgumentException("No " + eType + " with the ID " + lObjectID + " in the vault " + Name + ".");
        }

        public IEdmSearch5 CreateSearch() { return new EdmSearch(this); }

        public object CreateUtility(EdmUtility eType)
        {
            switch (eType)
            {
                case EdmUtility.EdmUtil_BatchGet: return new EdmBatchGet(this);
                case EdmUtility.EdmUtil_BatchUpdate: return new EdmBatchUpdate(this);
                case EdmUtility.EdmUtil_BatchUnlock: return new EdmBatchUnlock();
                case EdmUtility.EdmUtil_ClearLocalCache: return new EdmClearLocalCache(this);
                case EdmUtility.EdmUtil_BomMgr: return new EdmBomMgr(this);
                // Only these five utilities exist in this stub; any other EdmUtility value throws,
                // although the library offers more utilities.
                default: throw new ArgumentException("Unknown utility " + eType);
            }
        }

        public IEdmDictionary5 GetDictionary(string bsName, bool bCreate)
        {
            XElement dictionary = Store.All("dictionary").FirstOrDefault(d => Store.Str(d, "name") == bsName);
            if (dictionary == null && !bCreate) return null;
            if (dictionary == null)
            {
                Store.Doc.Add(new XElement("dictionary", new XAttribute("name", bsName)));
                Store.Save();
            }
            return new EdmDictionary(this, bsName);
        }

        public void GetErrorString(int hCode, out string pbsName, out string pbsDescription)
        {
            // The codes are this stub's own small EdmError values, not the client's HRESULTs; an
            // unknown code such as 7 gives the name "E_7".
            pbsName = Enum.IsDefined(typeof(EdmError), hCode) ? ((EdmError)hCode).ToString() : "E_" + hCode;
            pbsDescription = EdmErrors.Describe((EdmError)hCode);
        }

        // Dialogs over the vault folder (the caption and filter given; the flags are not read).
        public EdmStrLst5 BrowseForFile(int hParentWnd, int lEdmBrowseFlags, string bsFilter, string bsDefaultExtension, string bsDefaultFileName, string bsDefaultFolder, string bsCaption)
        {
            using (OpenFileDialog dialog = new OpenFileDialog())
            {
                dialog.Multiselect = true;
                dialog.Title = bsCaption;
                if (!string.IsNullOrEmpty(bsFilter)) dialog.Filter = bsFilter;
                dialog.DefaultExt = bsDefaultExtension;
                dialog.FileName = bsDefaultFileName;
                dialog.InitialDirectory = string.IsNullOrEmpty(bsDefaultFolder) ? RootFolderPath : bsDefaultFolder;
                return dialog.ShowDialog() == DialogResult.OK ? new EdmStrLst5(dialog.FileNames) : null;
            }
        }

        public IEdmFolder5 BrowseForFolder(int hParentWnd, string bsCaption) { return BrowseForFolder2(hParentWnd, bsCaption, null, 0); }

        public IEdmFolder5 BrowseForFolder2(int hParentWnd, string bsCaption, object poStartFolder, int lFlags)
        {
            using (FolderBrowserDialog dialog = new FolderBrowserDialog())
            {
                dialog.Description = bsCaption;
                IEdmFolder5 start = poStartFolder as IEdmFolder5;
                // The window handle and lFlags are ignored; a plain WinForms folder dialog opens
                // at the given folder or at the vault root, and a folder outside the vault gives
                // null.
                dialog.SelectedPath = start == null ? RootFolderPath : start.LocalPath;
                return dialog.ShowDialog() == DialogResult.OK ? GetFolderFromPath(dialog.SelectedPath) : null;
            }
        }

        // Users: every user who logged in once; the logged-in ones with their computer.
        public IEdmUser5 GetLoggedInUser() { return IsLoggedIn ? new EdmUser(this, userId) : null; }

        public IEdmPos5 GetFirstLoggedInUserPosition(string bsUserName)
        {
            return new EdmPos(Store.All("user").Where(u => Store.Str(u, "loggedin") == "true" && (bsUserName == "" || Store.Same(Store.Str(u, "name"), bsUserName))).ToList());
        }

        public void GetNextLoggedInUser(IEdmPos5 poPos, out string pbsUserName, out string pbsComputerName, out string pbsDeviceName, ref object poReserved)
        {
            XElement user = (XElement)((EdmPos)poPos).Next();
            pbsUserName = Store.Str(user, "name");
            pbsComputerName = Store.Str(user, "computer");
            pbsDeviceName = Store.Str(user, "device");
        }

        public IEdmPos5 GetFirstUserPosition() { return new EdmPos(Store.All("user").Select(u => (object)new EdmUser(this, Store.Int(u, "id"))).ToList()); }

        public IEdmUser5 GetNextUser(IEdmPos5 poPos) { return (IEdmUser5)((EdmPos)poPos).Next(); }

        // Variables: defined on first SetVar of a new name.
        public IEdmPos5 GetFirstVariablePosition() { return new EdmPos(Store.All("variable").Select(v => (object)new EdmVariable(this, Store.Int(v, "id"))).ToList()); }

        public IEdmVariable5 GetNextVariable(IEdmPos5 poPos) { return (IEdmVariable5)((EdmPos)poPos).Next(); }

        public IEdmVariable5 GetVariable(string bsName)
        {
            XElement variable = Store.Named("variable", bsName);
            return variable == null ? null : new EdmVariable(this, Store.Int(variable, "id"));
        }

        internal XElement DefineVariable(string name, object value)
        {
            XElement variable = Store.Named("variable", name);
            if (variable != null) return variable;
            // Unlike the client, where setting an unknown variable does not create it, a new name
            // becomes a variable here, typed by its first value: 2.5 gives EdmVar_Real, true gives
            // EdmVar_YesNo, a string or any other type gives EdmVar_Text.
            EdmVariableType type = value is bool ? EdmVariableType.EdmVar_YesNo : value is DateTime ? EdmVariableType.EdmVar_Date
                : value is int || value is short || value is long ? EdmVariableType.EdmVar_Integer
                : value is double || value is float || value is decimal ? EdmVariableType.EdmVar_Real : EdmVariableType.EdmVar_Text;
            return Store.Add("variable", new XAttribute("name", name), new XAttribute("type", type), new XAttribute("flags", 0));
        }

        public IEdmPos5 GetFirstWorkflowPosition() { return new EdmPos(Store.All("workflow").Select(w => (object)new EdmWorkflow(this, Store.Int(w, "id"))).ToList()); }

        public IEdmWorkflow6 GetNextWorkflow(IEdmPos5 poPos) { return (IEdmWorkflow6)((EdmPos)poPos).Next(); }
    }

    public class EdmVault5Class : EdmVault5 { }

    // Error codes of batch updates, read back through GetErrorString.
    internal enum EdmError { E_EDM_FILE_NOT_FOUND = 1, E_EDM_VARIABLE_NOT_FOUND, E_EDM_FILE_LOCKED_BY_OTHER }

    internal static class EdmErrors
    {
        public static string Describe(EdmError code)
        {
            switch (code)
            {
                case EdmError.E_EDM_FILE_NOT_FOUND: return "The file is not in the vault.";
                case EdmError.E_EDM_VARIABLE_NOT_FOUND: return "The variable is not defined in the vault.";
                case EdmError.E_EDM_FILE_LOCKED_BY_OTHER: return "The file is checked out by another user.";
                default: return "Unknown error " + (int)code + ".";
            }
        }
    }
}
