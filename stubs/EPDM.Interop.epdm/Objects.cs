// Stand-in of the vault client's API (EPDM.Interop.epdm): positions, string lists, users, variables,
// workflows, cards, dictionaries and folders of the file-system vault (Store.cs).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Xml.Linq;

namespace EPDM.Interop.epdm
{
    // A position in a list taken when the enumeration starts; GetNext... moves it on.
    internal sealed class EdmPos : IEdmPos5
    {
        readonly IList<object> items;
        int index;

        public EdmPos(IEnumerable<object> items) { this.items = items.ToList(); }

        public bool IsNull { get { return index >= items.Count; } }

        public object Next()
        {
            if (IsNull) throw new InvalidOperationException("The position is past the last item.");
            return items[index++];
        }
    }

    public class EdmStrLst5 : IEdmStrLst5
    {
        readonly List<string> items;

        internal EdmStrLst5(IEnumerable<string> items) { this.items = items.ToList(); }

        public int Count { get { return items.Count; } }
        public IEdmPos5 GetHeadPosition() { return new EdmPos(items); }
        public string GetNext(IEdmPos5 poPos) { return (string)((EdmPos)poPos).Next(); }
    }

    // An object of vault.xml, found again by its id on every use.
    internal abstract class EdmElement
    {
        protected readonly EdmVault5 Vault;
        readonly string kind;
        readonly int id;

        protected EdmElement(EdmVault5 vault, string kind, int id) { Vault = vault; this.kind = kind; this.id = id; }

        protected Store Store { get { return Vault.Store; } }

        protected XElement El
        {
            get
            {
                XElement element = Store.Get(kind, id);
                if (element == null) throw new InvalidOperationException("The " + kind + " " + id + " is no longer in the vault.");
                return element;
            }
        }

        public int ID { get { return id; } }
        public virtual string Name { get { return Store.Str(El, "name"); } }
    }

    internal sealed class EdmUser : EdmElement, IEdmUser6
    {
        public EdmUser(EdmVault5 vault, int id) : base(vault, "user", id) { }
    }

    internal sealed class EdmState : EdmElement, IEdmState5
    {
        public EdmState(EdmVault5 vault, int id) : base(vault, "state", id) { }
    }

    internal sealed class EdmWorkflow : EdmElement, IEdmWorkflow6
    {
        public EdmWorkflow(EdmVault5 vault, int id) : base(vault, "workflow", id) { }

        public IEdmPos5 GetFirstStatePosition() { return new EdmPos(El.Elements("state").Select(s => (object)new EdmState(Vault, Store.Int(s, "id")))); }
        public IEdmState5 GetNextState(IEdmPos5 poPos) { return (IEdmState5)((EdmPos)poPos).Next(); }
    }

    internal sealed class EdmVariable : EdmElement, IEdmVariable5
    {
        public EdmVariable(EdmVault5 vault, int id) : base(vault, "variable", id) { }

        public int Flags { get { return Store.Int(El, "flags"); } }
        public EdmVariableType VariableType { get { return (EdmVariableType)Enum.Parse(typeof(EdmVariableType), Store.Str(El, "type")); } }

        // A stored value as the variable's type.
        internal static object Read(EdmVariableType type, string text)
        {
            CultureInfo inv = CultureInfo.InvariantCulture;
            int i; double d; DateTime t;
            switch (type)
            {
                case EdmVariableType.EdmVar_Integer: return int.TryParse(text, NumberStyles.Integer, inv, out i) ? (object)i : text;
                case EdmVariableType.EdmVar_Real: return double.TryParse(text, NumberStyles.Float, inv, out d) ? (object)d : text;
                case EdmVariableType.EdmVar_Date: return DateTime.TryParse(text, inv, DateTimeStyles.None, out t) ? (object)t : text;
                case EdmVariableType.EdmVar_YesNo: return text == "1" || Store.Same(text, "true");
                default: return text;
            }
        }

        internal static string Write(object value)
        {
            if (value is bool) return (bool)value ? "1" : "0";
            return Convert.ToString(value, CultureInfo.InvariantCulture) ?? "";
        }
    }

    internal sealed class EdmCardControl : IEdmCardControl5
    {
        public EdmCardControl(int variableId) { VariableID = variableId; }
        public int VariableID { get; private set; }
    }

    internal sealed class EdmCard : EdmElement, IEdmCard6
    {
        public EdmCard(EdmVault5 vault, int id) : base(vault, "card", id) { }

        public IEdmPos5 GetFirstControlPosition() { return new EdmPos(El.Elements("control").Select(c => (object)new EdmCardControl(Store.Int(c, "variable")))); }
        public IEdmCardControl5 GetNextControl(IEdmPos5 poPos) { return (IEdmCardControl5)((EdmPos)poPos).Next(); }

        internal static XElement ForExtension(Store store, string extension)
        {
            return store.All("card").FirstOrDefault(c => Store.Same(Store.Str(c, "extension"), extension.TrimStart('.')));
        }
    }

    internal sealed class EdmDictionary : IEdmDictionary5
    {
        readonly EdmVault5 vault;
        readonly string name;

        public EdmDictionary(EdmVault5 vault, string name) { this.vault = vault; this.name = name; }

        XElement El
        {
            get
            {
                XElement dictionary = vault.Store.All("dictionary").FirstOrDefault(d => Store.Str(d, "name") == name);
                if (dictionary == null) throw new InvalidOperationException("The dictionary " + name + " was removed.");
                return dictionary;
            }
        }

        XElement Entry(string key) { return El.Elements("entry").FirstOrDefault(e => Store.Str(e, "key") == key); }

        public void Refresh() { vault.Store.Doc.ToString(); }

        public void RemoveDictionary() { El.Remove(); vault.Store.Save(); }

        public bool StringGetAt(string bsKey, out string pbsValue)
        {
            XElement entry = Entry(bsKey);
            pbsValue = entry == null ? null : entry.Value;
            return entry != null;
        }

        public IEdmPos5 StringGetFirstPosition() { return new EdmPos(El.Elements("entry").Select(e => (object)new KeyValuePair<string, string>(Store.Str(e, "key"), e.Value))); }

        public void StringGetNextAssoc(IEdmPos5 poPos, out string pbsKey, out string pbsValue)
        {
            KeyValuePair<string, string> entry = (KeyValuePair<string, string>)((EdmPos)poPos).Next();
            pbsKey = entry.Key;
            pbsValue = entry.Value;
        }

        public void StringRemoveAt(string bsKey)
        {
            XElement entry = Entry(bsKey);
            if (entry == null) return;
            entry.Remove();
            vault.Store.Save();
        }

        public void StringSetAt(string bsKey, string bsValue)
        {
            XElement entry = Entry(bsKey);
            if (entry == null) El.Add(new XElement("entry", new XAttribute("key", bsKey), bsValue));
            else entry.Value = bsValue ?? "";
            vault.Store.Save();
        }
    }

    internal sealed class EdmFolder : EdmElement, IEdmFolder6, IEdmEnumeratorVariable5
    {
        public EdmFolder(EdmVault5 vault, int id) : base(vault, "folder", id) { }

        // Folder card variables, read and set through the folder itself: one <value var> per
        // variable under the folder element (no configuration, no version), written at once.
        public bool GetVar(string bsVarName, string bsCfgName, out object poValue)
        {
            XElement variable = Store.Named("variable", bsVarName);
            XElement value = variable == null ? null : El.Elements("value").FirstOrDefault(v => Store.Int(v, "var") == Store.Int(variable, "id"));
            poValue = value == null ? null : EdmVariable.Read(new EdmVariable(Vault, Store.Int(variable, "id")).VariableType, value.Value);
            return value != null;
        }

        /// <summary>
        /// This stub stores the value at once for the whole folder. It ignores the configuration
        /// name and bOnlyIfPartOfCard, and it defines a variable that is not yet in the vault. In
        /// the client, bOnlyIfPartOfCard limits the write to variables that are on the card.
        /// </summary>
        public void SetVar(string bsVarName, string bsCfgName, ref object poValue, bool bOnlyIfPartOfCard = false)
        {
            int variable = Store.Int(Vault.DefineVariable(bsVarName, poValue), "id");
            XElement value = El.Elements("value").FirstOrDefault(v => Store.Int(v, "var") == variable);
            if (value == null) El.Add(new XElement("value", new XAttribute("var", variable), EdmVariable.Write(poValue)));
            else value.Value = EdmVariable.Write(poValue);
            Store.Save();
        }

        /// <summary>
        /// Empty here because SetVar already saves. In the client, values set through the variable
        /// enumerator are held until Flush, or the release of the enumerator, writes them to the
        /// vault.
        /// </summary>
        public void Flush() { }

        public string LocalPath { get { return Store.FolderPath(El); } }
        public string Path { get { return LocalPath; } }

        public IEdmFolder5 ParentFolder
        {
            get { int parent = Store.Int(El, "parent"); return parent == 0 ? null : new EdmFolder(Vault, parent); }
        }

        // The file is copied into the folder and stays checked out to the user until UnlockFile.
        public int AddFile(int hParentWnd, string bsSrcPath, string bsNewName = "", int lEdmAddFlags = 0)
        {
            string source = Store.Clean(bsSrcPath);
            string name = string.IsNullOrEmpty(bsNewName) ? System.IO.Path.GetFileName(source) : bsNewName;
            if (GetFile(name) != null) throw new InvalidOperationException("The file " + name + " is already in " + LocalPath + ".");
            string target = System.IO.Path.Combine(LocalPath, name);
            Directory.CreateDirectory(LocalPath);
            if (!Store.Same(source, target)) File.Copy(source, target, true);
            else if (!File.Exists(target)) throw new FileNotFoundException("No file to add.", source);
            XElement firstState = Store.All("workflow").Elements("state").FirstOrDefault();
            XElement file = Store.Add("file", new XAttribute("folder", ID), new XAttribute("name", name),
                new XAttribute("lockedby", Vault.UserId), new XAttribute("computer", Environment.MachineName), new XAttribute("lockpath", target),
                new XAttribute("state", Store.Int(firstState, "id")), new XAttribute("local", 0));
            Store.Save();
            return Store.Int(file, "id");
        }

        public IEdmFolder5 AddFolder(int hParentWnd, string bsName, object poData = null)
        {
            if (Store.SubFolders(ID).Any(f => Store.Same(Store.Str(f, "name"), bsName))) throw new InvalidOperationException("The folder " + bsName + " is already in " + LocalPath + ".");
            XElement folder = Store.Add("folder", new XAttribute("parent", ID), new XAttribute("name", bsName));
            Directory.CreateDirectory(Store.FolderPath(folder));
            Store.Save();
            return new EdmFolder(Vault, Store.Int(folder, "id"));
        }

        public void DeleteFile(int hParentWnd, int lFileID, bool bDeleteLocal)
        {
            XElement file = Store.Files(ID).FirstOrDefault(f => Store.Int(f, "id") == lFileID);
            if (file == null) throw new ArgumentException("No file " + lFileID + " in " + LocalPath + ".");
            int lockedBy = Store.Int(file, "lockedby");
            if (lockedBy != 0 && lockedBy != Vault.UserId) throw new InvalidOperationException(Store.Str(file, "name") + " is checked out by another user.");
            string local = Store.FilePath(file);
            string data = System.IO.Path.GetDirectoryName(Store.VersionData(lFileID, 0));
            file.Remove();
            Store.Save();
            if (Directory.Exists(data)) Directory.Delete(data, true);
            if (bDeleteLocal && File.Exists(local)) File.Delete(local);
        }

        public IEdmFile5 GetFile(string bsFileName)
        {
            XElement file = Store.Files(ID).FirstOrDefault(f => Store.Same(Store.Str(f, "name"), bsFileName));
            return file == null ? null : new EdmFile(Vault, Store.Int(file, "id"));
        }

        public IEdmPos5 GetFirstFilePosition() { return new EdmPos(Store.Files(ID).Select(f => (object)new EdmFile(Vault, Store.Int(f, "id")))); }
        public IEdmFile5 GetNextFile(IEdmPos5 poPos) { return (IEdmFile5)((EdmPos)poPos).Next(); }
        public IEdmPos5 GetFirstSubFolderPosition() { return new EdmPos(Store.SubFolders(ID).Select(f => (object)new EdmFolder(Vault, Store.Int(f, "id")))); }
        public IEdmFolder5 GetNextSubFolder(IEdmPos5 poPos) { return (IEdmFolder5)((EdmPos)poPos).Next(); }

        // Data cards are kept per file extension; 0 / null when the extension has none.
        public int GetCardID(string bsExtension) { return Store.Int(EdmCard.ForExtension(Store, bsExtension), "id"); }

        public IEdmCard5 GetCard(string bsExtension)
        {
            XElement card = EdmCard.ForExtension(Store, bsExtension);
            return card == null ? null : new EdmCard(Vault, Store.Int(card, "id"));
        }
    }
}
