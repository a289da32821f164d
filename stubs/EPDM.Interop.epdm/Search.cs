// Stand-in of the vault client's API (EPDM.Interop.epdm): searching the file-system vault (Store.cs)
// by name (SQL LIKE patterns: % any text, _ one character, [..] one of; * is taken as %), by folder and by
// variable values.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml.Linq;

namespace EPDM.Interop.epdm
{
    internal sealed class EdmSearch : IEdmSearch6
    {
        readonly EdmVault5 vault;
        readonly List<KeyValuePair<string, string>> variables = new List<KeyValuePair<string, string>>();
        IEnumerator<IEdmSearchResult5> results;

        public EdmSearch(EdmVault5 vault) { this.vault = vault; Clear(); }

        public string FileName { get; set; }
        public bool FindFiles { get; set; }
        public bool FindFolders { get; set; }
        public bool Recursive { get; set; }
        public int StartFolderID { get; set; }

        public void AddVariable(ref object poVariable, ref object poValue)
        {
            variables.Add(new KeyValuePair<string, string>(Convert.ToString(poVariable), Convert.ToString(poValue)));
        }

        /// <summary>
        /// Only the two find tokens are handled in this stub, and any other token throws. The
        /// client's EdmSearchToken has many more, such as the name and recursion tokens, and
        /// SetToken accepts them.
        /// </summary>
        public void SetToken(EdmSearchToken eToken, object oValue)
        {
            bool on = Convert.ToBoolean(oValue);
            if (eToken == EdmSearchToken.Edmstok_FindFiles) FindFiles = on;
            else if (eToken == EdmSearchToken.Edmstok_FindFolders) FindFolders = on;
            else throw new ArgumentException("Unknown search token " + eToken);
        }

        public void Clear()
        {
            FileName = "";
            FindFiles = true;
            FindFolders = false;
            Recursive = true;
            StartFolderID = 0;
            variables.Clear();
            results = null;
        }

        public IEdmSearchResult5 GetFirstResult()
        {
            results = Find().GetEnumerator();
            return GetNextResult();
        }

        public IEdmSearchResult5 GetNextResult()
        {
            if (results == null) throw new InvalidOperationException("GetFirstResult starts a search.");
            return results.MoveNext() ? results.Current : null;
        }

        IEnumerable<IEdmSearchResult5> Find()
        {
            Store store = vault.Store;
            Regex name = Like(string.IsNullOrEmpty(FileName) ? "%" : FileName);
            var criteria = variables.Select(v => new { Variable = store.Named("variable", v.Key), Value = Like(v.Value) }).ToList();
            XElement start = StartFolderID == 0 ? store.RootFolder : store.Get("folder", StartFolderID);
            if (start == null) yield break;
            foreach (XElement folder in Folders(store, start))
            {
                int folderId = Store.Int(folder, "id");
                if (FindFolders && folder != start && variables.Count == 0 && name.IsMatch(Store.Str(folder, "name")))
                    yield return new EdmSearchResult(folderId, store.FolderPath(folder), 0, "");
                if (!FindFiles) continue;
                foreach (XElement file in store.Files(folderId).ToList())
                {
                    EdmFile edmFile = new EdmFile(vault, Store.Int(file, "id"));
                    if (!name.IsMatch(edmFile.Name)) continue;
                    if (!criteria.All(c => c.Variable != null && HasValue(store, edmFile, Store.Int(c.Variable, "id"), c.Value))) continue;
                    IEdmUser5 locker = edmFile.LockedByUser;
                    yield return new EdmSearchResult(edmFile.ID, edmFile.LocalPath, edmFile.LockedByUserID, locker == null ? "" : locker.Name);
                }
            }
        }

        IEnumerable<XElement> Folders(Store store, XElement folder)
        {
            yield return folder;
            if (!Recursive) yield break;
            foreach (XElement sub in store.SubFolders(Store.Int(folder, "id")).ToList())
                foreach (XElement below in Folders(store, sub)) yield return below;
        }

        // A value of the variable in any configuration, at the latest version, matches.
        static bool HasValue(Store store, EdmFile file, int variable, Regex pattern)
        {
            XElement fileElement = store.Get("file", file.ID);
            return fileElement.Elements("value").Where(v => Store.Int(v, "var") == variable).Select(v => Store.Str(v, "config")).Distinct(StringComparer.OrdinalIgnoreCase)
                .Select(c => file.Value(variable, c, 0)).Any(v => v != null && pattern.IsMatch(v.Value));
        }

        internal static Regex Like(string pattern)
        {
            StringBuilder regex = new StringBuilder("^");
            for (int i = 0; i < pattern.Length; i++)
            {
                char c = pattern[i];
                int close = c == '[' ? pattern.IndexOf(']', i + 1) : -1;
                if (c == '%' || c == '*') regex.Append(".*");
                else if (c == '_') regex.Append('.');
                else if (close > i + 1) { regex.Append('[').Append(pattern.Substring(i + 1, close - i - 1).Replace("\\", "\\\\")).Append(']'); i = close; }
                else regex.Append(Regex.Escape(c.ToString()));
            }
            return new Regex(regex.Append('$').ToString(), RegexOptions.IgnoreCase | RegexOptions.Singleline);
        }
    }

    internal sealed class EdmSearchResult : IEdmSearchResult5
    {
        public EdmSearchResult(int id, string path, int lockedBy, string lockedByName)
        {
            ID = id;
            Path = path;
            Name = System.IO.Path.GetFileName(path);
            LockedByUserID = lockedBy;
            LockedByUserName = lockedByName;
        }

        public int ID { get; private set; }
        public string Name { get; private set; }
        public string Path { get; private set; }
        public int LockedByUserID { get; private set; }
        public string LockedByUserName { get; private set; }
    }
}
