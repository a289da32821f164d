// Stand-in of the vault client's API (EPDM.Interop.epdm): files of the file-system vault (Store.cs),
// with their versions, check-out and check-in, states, configurations and variables.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Xml.Linq;

namespace EPDM.Interop.epdm
{
    internal sealed class EdmFile : EdmElement, IEdmFile8, IEdmEnumeratorVersion5
    {
        public EdmFile(EdmVault5 vault, int id) : base(vault, "file", id) { }

        public EdmObjectType ObjectType { get { return EdmObjectType.EdmObject_File; } }

        internal IEnumerable<XElement> Versions { get { return El.Elements("version"); } }

        public int CurrentVersion { get { return Versions.Select(v => Store.Int(v, "no")).DefaultIfEmpty(0).Max(); } }

        internal XElement Version(int no) { return Versions.FirstOrDefault(v => Store.Int(v, "no") == no); }

        public IEdmState5 CurrentState
        {
            get { int state = Store.Int(El, "state"); return Store.Get("state", state) == null ? null : new EdmState(Vault, state); }
        }

        public EdmFileType FileType { get { return TypeOf(Name); } }

        internal static EdmFileType TypeOf(string name)
        {
            switch (System.IO.Path.GetExtension(name).ToLowerInvariant())
            {
                case ".sldprt": return EdmFileType.EdmFileType_SolidWorks_Part;
                case ".sldasm": return EdmFileType.EdmFileType_SolidWorks_Assembly;
                case ".slddrw": return EdmFileType.EdmFileType_SolidWorks_Drawing;
                case ".dwg": case ".dxf": return EdmFileType.EdmFileType_2D_Drawing;
                default: return EdmFileType.EdmFType_Document;
            }
        }

        public int LockedByUserID { get { return Store.Int(El, "lockedby"); } }
        public bool IsLocked { get { return LockedByUserID != 0; } }
        public IEdmUser5 LockedByUser { get { return IsLocked ? new EdmUser(Vault, LockedByUserID) : null; } }
        public string LockedOnComputer { get { return IsLocked ? Store.Str(El, "computer") : ""; } }
        public string LockPath { get { return IsLocked ? Store.Str(El, "lockpath") : ""; } }

        internal string LocalPath { get { return Store.FilePath(El); } }

        /// <summary>
        /// The folder ID is ignored and the one path kept for the file is returned. In the vault
        /// API, GetLocalPath gives the file's path in the folder asked for, which differs for a
        /// file shared into several folders.
        /// </summary>
        public string GetLocalPath(int lFolderID) { return LocalPath; }

        // The version held in the local copy; -1 when there is none.
        public int GetLocalVersionNo(object poFolderOrID) { return File.Exists(LocalPath) ? Store.Int(El, "local") : -1; }

        // Version: Nothing, 0 or "" for the latest. Path: Nothing or a folder ID for the file's own
        // folder, else a folder or file path. The local copy of a file checked out is left as it is.
        public void GetFileCopy(int hParentWnd, ref object poVersionNo, ref object poPathOrFolderID, int lEdmGetFlags = 0, string bsNewName = "")
        {
            int version = CurrentVersion;
            int asked;
            if (poVersionNo != null && int.TryParse(Convert.ToString(poVersionNo, CultureInfo.InvariantCulture), out asked) && asked > 0) version = asked;
            if (version > CurrentVersion) throw new ArgumentException(Name + " has no version " + version + ".");
            string target = LocalPath;
            string path = poPathOrFolderID as string;
            if (!string.IsNullOrEmpty(path))
            {
                target = Store.Clean(path);
                if (Directory.Exists(target)) target = System.IO.Path.Combine(target, string.IsNullOrEmpty(bsNewName) ? Name : bsNewName);
            }
            bool own = Store.Same(target, LocalPath);
            if (own && IsLocked && File.Exists(target)) return;
            string source = version == 0 ? LocalPath : Store.VersionData(ID, version);
            if (Store.Same(source, target)) return;
            Directory.CreateDirectory(System.IO.Path.GetDirectoryName(target));
            File.Copy(source, target, true);
            if (own) { El.SetAttributeValue("local", version); Store.Save(); }
        }

        // Check-out: the latest version is fetched first.
        public void LockFile(int lParentFolderID, int hParentWnd = 0, int lEdmLockFlags = 0)
        {
            if (IsLocked && LockedByUserID != Vault.UserId) throw new InvalidOperationException(Name + " is checked out by " + LockedByUser.Name + ".");
            if (IsLocked) return;
            if (CurrentVersion > 0 && (GetLocalVersionNo(null) != CurrentVersion))
            {
                object latest = null, own = null;
                GetFileCopy(hParentWnd, ref latest, ref own);
            }
            El.SetAttributeValue("lockedby", Vault.UserId);
            El.SetAttributeValue("computer", Environment.MachineName);
            El.SetAttributeValue("lockpath", LocalPath);
            Store.Save();
        }

        // Check-in: a new version is stored when the content or a variable changed (or none exists yet),
        // with the configurations and references read from the file.
        public void UnlockFile(int hParentWnd, string bsComment, int lEdmUnlockFlags = 0, object poReserved = null)
        {
            if (!IsLocked || LockedByUserID != Vault.UserId) throw new InvalidOperationException(Name + " is not checked out by you.");
            string local = LocalPath;
            if (!File.Exists(local)) throw new FileNotFoundException("The local copy is missing.", local);
            int current = CurrentVersion, next = current + 1;
            bool changed = current == 0 || !File.ReadAllBytes(local).SequenceEqual(File.ReadAllBytes(Store.VersionData(ID, current)))
                || El.Elements("value").Any(v => Store.Int(v, "version") == next);
            if (changed)
            {
                string data = Store.VersionData(ID, next);
                Directory.CreateDirectory(System.IO.Path.GetDirectoryName(data));
                File.Copy(local, data, true);
                CadReferences cad = CadReferences.Read(local);
                XElement version = new XElement("version", new XAttribute("no", next),
                    new XAttribute("date", DateTime.Now.ToString("o", CultureInfo.InvariantCulture)),
                    new XAttribute("user", Vault.UserId), new XAttribute("comment", bsComment ?? ""),
                    cad.Configurations.Select(c => new XElement("config", new XAttribute("name", c))),
                    cad.References.Select(r => Reference(r)));
                El.Add(version);
                El.SetAttributeValue("local", next);
            }
            El.SetAttributeValue("lockedby", 0);
            El.SetAttributeValue("computer", null);
            El.SetAttributeValue("lockpath", null);
            Store.Save();
        }

        XElement Reference(CadReferences.Reference reference)
        {
            XElement file = Store.FileAt(reference.Path);
            int fileId = Store.Int(file, "id");
            return new XElement("ref", new XAttribute("file", fileId), new XAttribute("path", reference.Path),
                new XAttribute("config", reference.Configuration), new XAttribute("count", reference.Count),
                new XAttribute("version", file == null ? 0 : new EdmFile(Vault, fileId).CurrentVersion));
        }

        /// <summary>
        /// The stub sets any state the vault holds directly and ignores the comment, folder, window
        /// and flags. The vault API moves a file only along a workflow transition to the target
        /// state and records the comment in the file's history.
        /// </summary>
        public void ChangeState(int lStateID, int lParentFolderID, string bsComment, int hParentWnd, int lEdmStateFlags)
        {
            if (Store.Get("state", lStateID) == null) throw new ArgumentException("No state " + lStateID + " in the vault.");
            if (IsLocked) throw new InvalidOperationException(Name + " is checked out.");
            El.SetAttributeValue("state", lStateID);
            Store.Save();
        }

        /// <summary>
        /// Nothing is reloaded here: the call only renders the store's XML and drops the result.
        /// The vault API's Refresh reloads the file's cached data from the vault database.
        /// </summary>
        public void Refresh() { Store.Doc.ToString(); }

        // "@" (the file itself) and the configurations of the version asked (the latest by default).
        public EdmStrLst5 GetConfigurations(object poVersion = null)
        {
            int version = poVersion == null ? 0 : Convert.ToInt32(poVersion, CultureInfo.InvariantCulture);
            if (version <= 0) version = CurrentVersion;
            IEnumerable<string> names = version == 0 ? CadReferences.Read(LocalPath).Configurations
                : VersionOrFail(version).Elements("config").Select(c => Store.Str(c, "name"));
            return new EdmStrLst5(new[] { "@" }.Concat(names));
        }

        internal XElement VersionOrFail(int version)
        {
            XElement element = Version(version);
            if (element == null) throw new ArgumentException(Name + " has no version " + version + ".");
            return element;
        }

        // The references of a version (the latest by default), as stored at its check-in.
        internal IEnumerable<XElement> References(int version)
        {
            if (version <= 0) version = CurrentVersion;
            XElement element = Version(version);
            return element == null ? Enumerable.Empty<XElement>() : element.Elements("ref");
        }

        public IEdmReference5 GetReferenceTree(int lParentFolderID, int lVersion = 0)
        {
            return new EdmReference(Vault, ID, LocalPath, "", 1, lVersion > 0 ? lVersion : CurrentVersion);
        }

        public IEdmEnumeratorVariable5 GetEnumeratorVariable(string bsCfgName) { return new EdmEnumeratorVariable(Vault, ID); }

        // Variables: a value is kept per variable, configuration and version. Values set while the
        // file is checked out belong to the version the check-in will make.
        internal int WorkVersion { get { return IsLocked ? CurrentVersion + 1 : CurrentVersion; } }

        // A file whose type has no configurations (neither a model nor a drawing) takes "" (the API's
        // name) and "@" (GetConfigurations' name) for the same values.
        bool SameConfiguration(string stored, string asked)
        {
            if (Store.Same(stored, asked)) return true;
            bool none = FileType != EdmFileType.EdmFileType_SolidWorks_Part && FileType != EdmFileType.EdmFileType_SolidWorks_Drawing;
            return none && (stored == "" || stored == "@") && (asked == "" || asked == "@");
        }

        internal XElement Value(int variable, string configuration, int version)
        {
            if (version <= 0) version = WorkVersion;
            return El.Elements("value").Where(v => Store.Int(v, "var") == variable && SameConfiguration(Store.Str(v, "config"), configuration) && Store.Int(v, "version") <= version)
                .OrderBy(v => Store.Int(v, "version")).LastOrDefault();
        }

        internal void SetValue(int variable, string configuration, string text)
        {
            int version = WorkVersion;
            XElement value = El.Elements("value").FirstOrDefault(v => Store.Int(v, "var") == variable && SameConfiguration(Store.Str(v, "config"), configuration) && Store.Int(v, "version") == version);
            if (value == null) El.Add(new XElement("value", new XAttribute("var", variable), new XAttribute("config", configuration), new XAttribute("version", version), text));
            else value.Value = text;
        }

        public EdmBomView GetComputedBOM(string bsLayoutName, int lVersion, string bsConfiguration, int lEdmBomFlags)
        {
            return EdmBomView.Computed(Vault, this, lVersion, bsConfiguration, (lEdmBomFlags & (int)EdmBomFlag.EdmBf_AsBuilt) != 0, true);
        }

        public void GetDerivedBOMs(out Array ppoBoms)
        {
            ppoBoms = Store.All("bom").Where(b => Store.Int(b, "file") == ID)
                .Select(b => new EdmBomInfo { mlBomID = Store.Int(b, "id"), mbsBomName = Store.Str(b, "name") }).ToArray();
        }

        public IEdmPos5 GetFirstVersionPosition() { return new EdmPos(Versions.Select(v => (object)new EdmVersion(Vault, ID, Store.Int(v, "no")))); }
        public IEdmVersion5 GetNextVersion(IEdmPos5 poPos) { return (IEdmVersion5)((EdmPos)poPos).Next(); }
        public IEdmVersion5 GetVersion(int lVersionNo) { VersionOrFail(lVersionNo); return new EdmVersion(Vault, ID, lVersionNo); }
    }

    internal sealed class EdmVersion : IEdmVersion5
    {
        readonly EdmVault5 vault;
        readonly EdmFile file;

        public EdmVersion(EdmVault5 vault, int file, int no) { this.vault = vault; this.file = new EdmFile(vault, file); VersionNo = no; }

        XElement El { get { return file.VersionOrFail(VersionNo); } }

        public int VersionNo { get; private set; }
        public string Comment { get { return Store.Str(El, "comment"); } }
        public DateTime FileDate { get { return DateTime.Parse(Store.Str(El, "date"), CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind); } }
        public IEdmUser5 User { get { return new EdmUser(vault, Store.Int(El, "user")); } }
    }

    // Values read and set through a file; SetVar is kept until Flush or CloseFile(True).
    internal sealed class EdmEnumeratorVariable : IEdmEnumeratorVariable10
    {
        readonly EdmVault5 vault;
        readonly EdmFile file;
        readonly List<Tuple<string, string, object>> pending = new List<Tuple<string, string, object>>();

        public EdmEnumeratorVariable(EdmVault5 vault, int file) { this.vault = vault; this.file = new EdmFile(vault, file); }

        public bool GetVar(string bsVarName, string bsCfgName, out object poValue)
        {
            XElement variable = vault.Store.Named("variable", bsVarName);
            XElement value = variable == null ? null : file.Value(Store.Int(variable, "id"), bsCfgName ?? "", 0);
            poValue = value == null ? null : EdmVariable.Read(new EdmVariable(vault, Store.Int(variable, "id")).VariableType, value.Value);
            return value != null;
        }

        public bool GetVar2(string bsVarName, string bsCfgName, int lFolderID, out object poValue) { return GetVar(bsVarName, bsCfgName, out poValue); }

        public void SetVar(string bsVarName, string bsCfgName, ref object poValue, bool bOnlyIfPartOfCard = false)
        {
            if (bOnlyIfPartOfCard)
            {
                XElement card = EdmCard.ForExtension(vault.Store, System.IO.Path.GetExtension(file.Name));
                XElement variable = vault.Store.Named("variable", bsVarName);
                if (card == null || variable == null || !card.Elements("control").Any(c => Store.Int(c, "variable") == Store.Int(variable, "id"))) return;
            }
            pending.Add(Tuple.Create(bsVarName, bsCfgName ?? "", poValue));
        }

        public void Flush()
        {
            foreach (var set in pending)
                file.SetValue(Store.Int(vault.DefineVariable(set.Item1, set.Item3), "id"), set.Item2, EdmVariable.Write(set.Item3));
            pending.Clear();
            vault.Store.Save();
        }

        // Reached late-bound by the callers: ends the enumerator, writing or dropping what was set.
        public void CloseFile(bool bFlush)
        {
            if (bFlush) Flush();
            else pending.Clear();
        }
    }
}
