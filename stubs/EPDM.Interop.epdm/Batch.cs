// Stand-in of the vault client's API (EPDM.Interop.epdm): the batch utilities over many files (get the
// latest copies, set variables, clear local copies).
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;

namespace EPDM.Interop.epdm
{
    // Gets the latest versions of the selected files and of the files they refer to.
    internal sealed class EdmBatchGet : IEdmBatchGet
    {
        readonly EdmVault5 vault;
        readonly List<int> selected = new List<int>();
        readonly List<int> tree = new List<int>();

        public EdmBatchGet(EdmVault5 vault) { this.vault = vault; }

        public void AddSelection(EdmVault5 poVault, ref EdmSelItem[] ppoSelection)
        {
            selected.AddRange(ppoSelection.Select(s => s.mlDocID));
        }

        public void CreateTree(int hParentWnd, EdmGetCmdFlags eFlags)
        {
            tree.Clear();
            foreach (int file in selected) Add(file);
        }

        void Add(int file)
        {
            if (tree.Contains(file) || vault.Store.Get("file", file) == null) return;
            tree.Add(file);
            foreach (XElement reference in new EdmFile(vault, file).References(0)) Add(Store.Int(reference, "file"));
        }

        public void GetFiles(int hParentWnd, object poCallback = null)
        {
            foreach (int file in tree)
            {
                object latest = null, own = null;
                new EdmFile(vault, file).GetFileCopy(hParentWnd, ref latest, ref own);
            }
        }
    }

    // Variables set on many files, written together; each refused value is reported.
    internal sealed class EdmBatchUpdate : IEdmBatchUpdate2
    {
        readonly EdmVault5 vault;
        readonly List<Tuple<int, int, object, string, int>> sets = new List<Tuple<int, int, object, string, int>>();

        public EdmBatchUpdate(EdmVault5 vault) { this.vault = vault; }

        public void SetVar(int lFileID, int lVariableID, ref object poValue, string bsConfiguration, int lEdmBatchFlags)
        {
            sets.Add(Tuple.Create(lFileID, lVariableID, poValue, bsConfiguration ?? "", lEdmBatchFlags));
        }

        // With EdmBatch_AllConfigurations the value goes to every configuration of the file.
        public int CommitUpdate(out EdmBatchError2[] ppoErrors, object poCallback = null)
        {
            Store store = vault.Store;
            List<EdmBatchError2> errors = new List<EdmBatchError2>();
            foreach (var set in sets)
            {
                EdmError? error = null;
                XElement file = store.Get("file", set.Item1);
                int lockedBy = Store.Int(file, "lockedby");
                if (file == null) error = EdmError.E_EDM_FILE_NOT_FOUND;
                else if (store.Get("variable", set.Item2) == null) error = EdmError.E_EDM_VARIABLE_NOT_FOUND;
                else if (lockedBy != 0 && lockedBy != vault.UserId) error = EdmError.E_EDM_FILE_LOCKED_BY_OTHER;
                if (error != null)
                {
                    errors.Add(new EdmBatchError2 { mlErrorCode = (int)error, mlFileID = set.Item1, mlVariableID = set.Item2 });
                    continue;
                }
                EdmFile edmFile = new EdmFile(vault, set.Item1);
                IEnumerable<string> configurations = (set.Item5 & (int)EdmBatchSetVarFieldsFlag.EdmBatch_AllConfigurations) != 0
                    ? Configurations(edmFile) : new[] { set.Item4 };
                foreach (string configuration in configurations) edmFile.SetValue(set.Item2, configuration, EdmVariable.Write(set.Item3));
            }
            sets.Clear();
            store.Save();
            ppoErrors = errors.ToArray();
            return errors.Count;
        }

        static IEnumerable<string> Configurations(EdmFile file)
        {
            EdmStrLst5 list = file.GetConfigurations();
            IEdmPos5 pos = list.GetHeadPosition();
            while (!pos.IsNull) yield return list.GetNext(pos);
        }
    }

    /// <summary>
    /// This stub has no members, unlike the vault API's IEdmBatchUnlock, which takes a selection of
    /// files, builds a tree of them and checks them all in together.
    /// </summary>
    internal sealed class EdmBatchUnlock : IEdmBatchUnlock { }

    // Removes the local copies of the files of some folders (those checked out are kept).
    internal sealed class EdmClearLocalCache : IEdmClearLocalCache
    {
        readonly EdmVault5 vault;
        readonly List<Tuple<int, bool>> folders = new List<Tuple<int, bool>>();

        public EdmClearLocalCache(EdmVault5 vault) { this.vault = vault; }

        public void AddFolder(int lFolderID, bool bRecursive) { folders.Add(Tuple.Create(lFolderID, bRecursive)); }

        public void CommitClear(object poCallback)
        {
            Store store = vault.Store;
            foreach (var folder in folders) Clear(store, folder.Item1, folder.Item2);
            folders.Clear();
        }

        void Clear(Store store, int folder, bool recursive)
        {
            foreach (XElement file in store.Files(folder).Where(f => Store.Int(f, "lockedby") == 0))
            {
                string local = store.FilePath(file);
                if (File.Exists(local)) File.Delete(local);
            }
            if (recursive) foreach (XElement sub in store.SubFolders(folder)) Clear(store, Store.Int(sub, "id"), true);
        }
    }
}
