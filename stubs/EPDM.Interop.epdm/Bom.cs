// Stand-in of the vault client's API (EPDM.Interop.epdm): bills of materials built from the references
// kept with the versions and from the variables of the files (computed BOMs, named BOMs, layouts).
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;

namespace EPDM.Interop.epdm
{
    public class EdmBomView : IEdmBomView
    {
        readonly List<EdmBomCell> rows = new List<EdmBomCell>();

        EdmBomView() { }

        // The file's row at level 0 (when withRoot) and below it its references, level by level; a
        // child is read at the version it was used in (as built) or at its latest.
        internal static EdmBomView Computed(EdmVault5 vault, EdmFile file, int version, string configuration, bool asBuilt, bool withRoot)
        {
            EdmBomView view = new EdmBomView();
            if (version <= 0) version = file.CurrentVersion;
            if (withRoot) view.rows.Add(new EdmBomCell(vault, file.ID, file.LocalPath, configuration, 1, version, 0));
            view.AddChildren(vault, file, version, asBuilt, withRoot ? 1 : 0, new HashSet<int> { file.ID });
            return view;
        }

        void AddChildren(EdmVault5 vault, EdmFile file, int version, bool asBuilt, int level, HashSet<int> above)
        {
            foreach (XElement reference in file.References(version))
            {
                int childId = Store.Int(reference, "file");
                EdmFile child = childId == 0 || vault.Store.Get("file", childId) == null ? null : new EdmFile(vault, childId);
                int childVersion = child == null ? 0 : asBuilt ? Store.Int(reference, "version") : child.CurrentVersion;
                rows.Add(new EdmBomCell(vault, child == null ? 0 : childId, Store.Str(reference, "path"), Store.Str(reference, "config"), Store.Int(reference, "count"), childVersion, level));
                if (child != null && above.Add(childId))
                {
                    AddChildren(vault, child, childVersion, asBuilt, level + 1, above);
                    above.Remove(childId);
                }
            }
        }

        public void GetRows(out Array ppoRows) { ppoRows = rows.Cast<object>().ToArray(); }
    }

    public class EdmBomCell : IEdmBomCell
    {
        readonly EdmVault5 vault;
        readonly int fileId, count, version, level;
        readonly string path, configuration;

        internal EdmBomCell(EdmVault5 vault, int fileId, string path, string configuration, int count, int version, int level)
        {
            this.vault = vault;
            this.fileId = fileId;
            this.path = path;
            this.configuration = configuration;
            this.count = count;
            this.version = version;
            this.level = level;
        }

        public int GetTreeLevel() { return level; }
        public string GetPathName() { return path; }

        // A column of the row, or (EdmBomCol_Variable) the row file's variable in the row's
        // configuration at the row's version; Nothing when the row has no such value.
        public void GetVar(int lVariableID, EdmBomColumnType eColumnType, ref object poValue, ref object poComputedValue, string bsConfiguration, ref bool pbReadOnly)
        {
            EdmFile file = fileId == 0 ? null : new EdmFile(vault, fileId);
            object value;
            switch (eColumnType)
            {
                case EdmBomColumnType.EdmBomCol_Variable:
                    XElement stored = file == null ? null : file.Value(lVariableID, configuration, version);
                    value = stored == null ? null : EdmVariable.Read(new EdmVariable(vault, lVariableID).VariableType, stored.Value);
                    break;
                case EdmBomColumnType.EdmBomColumn_FileName: value = System.IO.Path.GetFileName(path); break;
                case EdmBomColumnType.EdmBomColumn_State: value = file == null || file.CurrentState == null ? null : file.CurrentState.Name; break;
                case EdmBomColumnType.EdmBomColumn_Configuration:
                case EdmBomColumnType.EdmBomColumn_ConfigurationName: value = configuration; break;
                case EdmBomColumnType.EdmBomColumn_Quantity:
                case EdmBomColumnType.EdmBomColumn_RefCount: value = count; break;
                case EdmBomColumnType.EdmBomColumn_ID:
                case EdmBomColumnType.EdmBomColumn_VirtualFileID: value = file == null ? null : (object)fileId; break;
                default: throw new ArgumentException("Unknown BOM column " + eColumnType);
            }
            poValue = value;
            poComputedValue = value;
            pbReadOnly = eColumnType != EdmBomColumnType.EdmBomCol_Variable;
        }
    }

    // A named BOM of a file: its references below it, from level 0, in the kept configuration.
    internal sealed class EdmBom : EdmElement, IEdmBom
    {
        public EdmBom(EdmVault5 vault, int id) : base(vault, "bom", id) { }

        public IEdmBomView GetView(int lVersion)
        {
            return EdmBomView.Computed(Vault, new EdmFile(Vault, Store.Int(El, "file")), lVersion, Store.Str(El, "configuration"), true, false);
        }
    }

    internal sealed class EdmBomMgr : IEdmBomMgr
    {
        readonly EdmVault5 vault;

        public EdmBomMgr(EdmVault5 vault) { this.vault = vault; }

        public void GetBomLayouts(out EdmBomLayout[] ppoLayouts)
        {
            ppoLayouts = vault.Store.All("bomlayout").Select(l => new EdmBomLayout { mbsLayoutName = Store.Str(l, "name") }).ToArray();
        }
    }
}
