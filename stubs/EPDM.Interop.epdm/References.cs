// Stand-in of the vault client's API (EPDM.Interop.epdm): references between files. They are read
// from the stand-in CAD files through the document reader (stubs/SolidWorks.Interop.swdocumentmgr)
// at check-in and kept with the version; a reference tree walks them.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using SolidWorks.Interop.swdocumentmgr;

namespace EPDM.Interop.epdm
{
    internal sealed class CadReferences
    {
        internal sealed class Reference { public string Path, Configuration; public int Count; }

        public string[] Configurations = new string[0];
        public List<Reference> References = new List<Reference>();

        // An assembly's components (summed per file and configuration), a drawing's models; nothing
        // for a file that is not a stand-in CAD file.
        public static CadReferences Read(string path)
        {
            CadReferences read = new CadReferences();
            SwDmDocumentType type;
            switch (System.IO.Path.GetExtension(path).ToLowerInvariant())
            {
                case ".sldprt": type = SwDmDocumentType.swDmDocumentPart; break;
                case ".sldasm": type = SwDmDocumentType.swDmDocumentAssembly; break;
                case ".slddrw": type = SwDmDocumentType.swDmDocumentDrawing; break;
                default: return read;
            }
            SwDmDocumentOpenError error;
            SwDMDocument15 document = new SwDMClassFactory().GetApplication("").GetDocument(path, type, true, out error);
            if (document == null) return read;
            read.Configurations = document.ConfigurationManager.GetConfigurationNames();
            foreach (var component in document.GetComponents().GroupBy(c => new { Path = c.PathName.ToLowerInvariant(), c.ConfigurationName }))
                read.References.Add(new Reference { Path = component.First().PathName, Configuration = component.Key.ConfigurationName, Count = component.Sum(c => c.Quantity) });
            foreach (string model in document.GetAllExternalReferences().Where(p => !read.References.Any(r => Store.Same(r.Path, p))))
                read.References.Add(new Reference { Path = model, Configuration = "", Count = 1 });
            document.CloseDoc();
            return read;
        }
    }

    // A node of a reference tree: a file (or a path not in the vault) as used by its parent.
    internal sealed class EdmReference : IEdmReference10
    {
        readonly EdmVault5 vault;
        readonly int fileId;

        public EdmReference(EdmVault5 vault, int fileId, string path, string configuration, int count, int version)
        {
            this.vault = vault;
            this.fileId = fileId;
            FoundPath = path;
            RefConfiguration = configuration;
            RefCount = count;
            VersionRef = version;
        }

        EdmFile EdmFile { get { return fileId == 0 || vault.Store.Get("file", fileId) == null ? null : new EdmFile(vault, fileId); } }

        public IEdmFile5 File { get { return EdmFile; } }
        public int FileID { get { return EdmFile == null ? 0 : fileId; } }

        public IEdmFolder5 Folder
        {
            get
            {
                if (EdmFile != null) return new EdmFolder(vault, Store.Int(vault.Store.Get("file", fileId), "folder"));
                return vault.GetFolderFromPath(System.IO.Path.GetDirectoryName(FoundPath));
            }
        }

        public int FolderID { get { IEdmFolder5 folder = Folder; return folder == null ? 0 : folder.ID; } }
        public string FoundPath { get; private set; }
        public string Name { get { return System.IO.Path.GetFileName(FoundPath); } }
        public string FileName { get { return Name; } }
        public string GetName() { return FoundPath; }
        public string LockPath { get { return EdmFile != null && EdmFile.IsLocked ? EdmFile.LockPath : FoundPath; } }
        public string RefConfiguration { get; private set; }
        public int RefCount { get; private set; }
        public int VersionRef { get; private set; }
        public EdmFileType FileType { get { return EdmFile.TypeOf(FoundPath); } }

        // Children: the references stored with the version asked, else this node's version (as built)
        // or the file's latest.
        IEdmPos5 Children(bool asBuilt, int version)
        {
            EdmFile file = EdmFile;
            if (file == null) return new EdmPos(Enumerable.Empty<object>());
            if (version <= 0) version = asBuilt && VersionRef > 0 ? VersionRef : file.CurrentVersion;
            return new EdmPos(file.References(version).Select(r => (object)new EdmReference(vault, Store.Int(r, "file"), Store.Str(r, "path"),
                Store.Str(r, "config"), Store.Int(r, "count"), Store.Int(r, "version"))));
        }

        // Parents: files whose latest version (or, with all versions, any version) refers to this one.
        IEdmPos5 Parents(bool allVersions)
        {
            List<object> parents = new List<object>();
            foreach (XElement file in vault.Store.All("file"))
            {
                EdmFile parent = new EdmFile(vault, Store.Int(file, "id"));
                int latest = parent.CurrentVersion;
                foreach (XElement version in parent.Versions.Where(v => allVersions || Store.Int(v, "no") == latest))
                    foreach (XElement used in version.Elements("ref").Where(r => fileId != 0 && Store.Int(r, "file") == fileId))
                        parents.Add(new EdmReference(vault, parent.ID, parent.LocalPath, Store.Str(used, "config"), Store.Int(used, "count"), Store.Int(version, "no")));
            }
            return new EdmPos(parents);
        }

        /// <summary>
        /// These overloads ignore the project name, the top flag, the reference flags and the
        /// configuration, so the references of every configuration come back. The client can narrow
        /// the children to the configuration asked for.
        /// </summary>
        public IEdmPos5 GetFirstChildPosition(string bsProjectName, bool bTop, bool bAsBuilt, int lVersion) { return Children(bAsBuilt, lVersion); }
        public IEdmPos5 GetFirstChildPosition2(string bsProjectName, bool bTop, bool bAsBuilt, int lEdmRefFlags, int lVersion) { return Children(bAsBuilt, lVersion); }
        public IEdmPos5 GetFirstChildPosition3(string bsProjectName, bool bTop, bool bAsBuilt, int lEdmRefFlags, string bsConfiguration, int lVersion) { return Children(bAsBuilt, lVersion); }
        public IEdmPos5 GetFirstChildPosition4(ref string pbsProjectName, bool bTop, bool bAsBuilt, bool bRefsOnly, int lEdmRefFlags, string bsConfiguration, int lVersion) { return Children(bAsBuilt, lVersion); }
        public IEdmPos5 GetFirstParentPosition(int lVersion, bool bAllVersions) { return Parents(bAllVersions); }
        public IEdmPos5 GetFirstParentPosition2(int lVersion, bool bAllVersions, int lEdmRefFlags) { return Parents(bAllVersions); }
        public IEdmReference5 GetNextChild(IEdmPos5 poPos) { return (IEdmReference5)((EdmPos)poPos).Next(); }
        public IEdmReference5 GetNextParent(IEdmPos5 poPos) { return (IEdmReference5)((EdmPos)poPos).Next(); }
    }
}
