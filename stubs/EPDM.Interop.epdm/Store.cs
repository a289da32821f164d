// Stand-in of the vault client's API (EPDM.Interop.epdm): the file-system vault behind it.
// Vault NAME is the folder $PDM_VAULT_ROOT/NAME; its files are real files there. The metadata lives
// in NAME/.vault/: vault.xml holds every object as one element (format below), and data/<file id>/<n>
// holds the content of version n of a file, stored at check-in.
//   <vault next="(next id)">
//     <user id name computer device loggedin="true|false"/>
//     <folder id parent="(0 for the root)" name> <value var="(variable id)">text</value> </folder>   (folder card values)
//     <file id folder name lockedby="(user id, 0)" computer lockpath state="(state id)" local="(version of the local copy)">
//       <version no date user comment> <config name/> <ref file="(id, 0 when not in the vault)" path config count version/> </version>
//       <value var="(variable id)" config="(@ or a configuration)" version="n">text</value>
//     </file>
//     <variable id name type="(EdmVariableType)" flags/>
//     <workflow id name> <state id name/> </workflow>        (the first state is given to new files)
//     <card id extension> <control variable="(variable id)"/> </card>
//     <bomlayout name/>   <bom id file name configuration/>  (named BOMs of a file)
//     <dictionary name> <entry key>value</entry> </dictionary>
//     <task name flags> <value name>text</value> </task>
//     <taskinstance guid task status> <value name>text</value> </taskinstance>
//   </vault>
// One Store per vault folder and process; it reloads vault.xml when another process wrote it.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Xml.Linq;

namespace EPDM.Interop.epdm
{
    internal sealed class Store
    {
        static readonly Dictionary<string, Store> open = new Dictionary<string, Store>(StringComparer.OrdinalIgnoreCase);

        public readonly string Name, Root, Meta;
        XDocument doc;
        DateTime loaded;

        Store(string name, string root)
        {
            Name = name;
            Root = root;
            Meta = System.IO.Path.Combine(root, ".vault");
        }

        // The vault NAME under $PDM_VAULT_ROOT, made on first use with its root folder and a workflow.
        public static Store Open(string name)
        {
            string vaults = Environment.GetEnvironmentVariable("PDM_VAULT_ROOT");
            if (string.IsNullOrEmpty(vaults)) throw new InvalidOperationException("PDM_VAULT_ROOT is not set: it names the folder holding the vaults.");
            if (string.IsNullOrEmpty(name) || name.IndexOfAny(System.IO.Path.GetInvalidFileNameChars()) >= 0) throw new ArgumentException("Not a vault name: " + name);
            string root = System.IO.Path.GetFullPath(System.IO.Path.Combine(vaults, name));
            lock (open)
            {
                Store store;
                if (!open.TryGetValue(root, out store)) open[root] = store = new Store(name, root);
                if (!File.Exists(store.XmlPath))
                {
                    Directory.CreateDirectory(store.Meta);
                    new DirectoryInfo(store.Meta).Attributes |= FileAttributes.Hidden;
                    store.doc = new XDocument(new XElement("vault", new XAttribute("next", 1)));
                    store.Save();
                    store.Add("folder", new XAttribute("parent", 0), new XAttribute("name", name));
                    XElement workflow = store.Add("workflow", new XAttribute("name", "Default Workflow"));
                    store.AddTo(workflow, "state", new XAttribute("name", "Work in progress"));
                    store.Save();
                }
                return store;
            }
        }

        public static string[] VaultNames()
        {
            string vaults = Environment.GetEnvironmentVariable("PDM_VAULT_ROOT");
            if (string.IsNullOrEmpty(vaults) || !Directory.Exists(vaults)) return new string[0];
            return Directory.GetDirectories(vaults).Where(d => File.Exists(System.IO.Path.Combine(d, ".vault", "vault.xml")))
                .Select(d => System.IO.Path.GetFileName(d)).ToArray();
        }

        string XmlPath { get { return System.IO.Path.Combine(Meta, "vault.xml"); } }

        public XElement Doc
        {
            get
            {
                DateTime written = File.GetLastWriteTimeUtc(XmlPath);
                if (doc == null || written != loaded) { doc = XDocument.Load(XmlPath); loaded = written; }
                return doc.Root;
            }
        }

        public void Save()
        {
            doc.Save(XmlPath);
            loaded = File.GetLastWriteTimeUtc(XmlPath);
        }

        int NextId()
        {
            int id = (int)Doc.Attribute("next");
            Doc.SetAttributeValue("next", id + 1);
            return id;
        }

        public XElement Add(string kind, params object[] content) { return AddTo(Doc, kind, content); }

        public XElement AddTo(XElement parent, string kind, params object[] content)
        {
            XElement element = new XElement(kind, new XAttribute("id", NextId()), content);
            parent.Add(element);
            return element;
        }

        public IEnumerable<XElement> All(string kind) { return Doc.Descendants(kind); }

        public XElement Get(string kind, int id)
        {
            return All(kind).FirstOrDefault(e => Int(e, "id") == id);
        }

        public XElement Named(string kind, string name)
        {
            return All(kind).FirstOrDefault(e => Same(Str(e, "name"), name));
        }

        public static string Str(XElement e, string name) { XAttribute a = e == null ? null : e.Attribute(name); return a == null ? "" : a.Value; }

        public static int Int(XElement e, string name)
        {
            int value;
            return int.TryParse(Str(e, name), NumberStyles.Integer, CultureInfo.InvariantCulture, out value) ? value : 0;
        }

        public static bool Same(string a, string b) { return string.Equals(a, b, StringComparison.OrdinalIgnoreCase); }

        // Folders and files: local paths, and lookups by path (either separator, any case).
        public XElement RootFolder { get { return All("folder").First(f => Int(f, "parent") == 0); } }

        public string FolderPath(XElement folder)
        {
            int parent = Int(folder, "parent");
            return parent == 0 ? Root : System.IO.Path.Combine(FolderPath(Get("folder", parent)), Str(folder, "name"));
        }

        public string FilePath(XElement file) { return System.IO.Path.Combine(FolderPath(Get("folder", Int(file, "folder"))), Str(file, "name")); }

        public IEnumerable<XElement> SubFolders(int folder) { return All("folder").Where(f => Int(f, "parent") == folder); }

        public IEnumerable<XElement> Files(int folder) { return All("file").Where(f => Int(f, "folder") == folder); }

        public XElement FolderAt(string path)
        {
            string[] parts = Relative(path);
            if (parts == null) return null;
            XElement folder = RootFolder;
            foreach (string part in parts)
            {
                folder = SubFolders(Int(folder, "id")).FirstOrDefault(f => Same(Str(f, "name"), part));
                if (folder == null) return null;
            }
            return folder;
        }

        public XElement FileAt(string path)
        {
            string[] parts = Relative(path);
            if (parts == null || parts.Length == 0) return null;
            XElement folder = FolderAt(System.IO.Path.GetDirectoryName(Clean(path)));
            return folder == null ? null : Files(Int(folder, "id")).FirstOrDefault(f => Same(Str(f, "name"), parts[parts.Length - 1]));
        }

        public static string Clean(string path)
        {
            return System.IO.Path.GetFullPath(path.Replace('\\', System.IO.Path.DirectorySeparatorChar).TrimEnd(System.IO.Path.DirectorySeparatorChar));
        }

        // The path's names below the vault root; null when it is not inside the vault.
        string[] Relative(string path)
        {
            if (string.IsNullOrEmpty(path)) return null;
            string full = Clean(path);
            if (Same(full, Root)) return new string[0];
            if (!full.StartsWith(Root + System.IO.Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase)) return null;
            return full.Substring(Root.Length + 1).Split(System.IO.Path.DirectorySeparatorChar);
        }

        public string VersionData(int file, int version)
        {
            return System.IO.Path.Combine(Meta, "data", file.ToString(CultureInfo.InvariantCulture), version.ToString(CultureInfo.InvariantCulture));
        }
    }
}
