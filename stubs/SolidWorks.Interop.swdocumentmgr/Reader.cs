// Stand-in of the CAD document reader: the working classes behind Interfaces.cs, reading CadFile.
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;

namespace SolidWorks.Interop.swdocumentmgr
{
    public class SwDMClassFactory
    {
        // The key is the caller's: it is taken as given and not judged.
        public SwDMApplication GetApplication(string licenseKey)
        {
            return new DMApplication();
        }
    }

    internal sealed class DMApplication : SwDMApplication
    {
        public SwDMDocument15 GetDocument(string FullPathName, SwDmDocumentType docType, bool allowReadOnly, out SwDmDocumentOpenError result)
        {
            CadFile file = CadFile.Load(FullPathName, out result);
            if (file != null && file.Type != docType)
            {
                result = SwDmDocumentOpenError.swDmDocumentOpenErrorFail;
                file = null;
            }
            return file == null ? null : new DMDocument(file);
        }
    }

    // Custom properties held by one element of the file (the root, a configuration, a cut-list item).
    internal abstract class DMPropertyOwner
    {
        protected abstract XElement Owner { get; }

        public string[] GetCustomPropertyNames()
        {
            return CadFile.PropertyNames(Owner);
        }

        public string GetCustomPropertyValue2(string name, out SwDmCustomInfoType type, out string link)
        {
            XElement property = CadFile.Property(Owner, name);
            type = property == null ? SwDmCustomInfoType.swDmCustomInfoUnknown : CadFile.PropertyType(property);
            link = property == null ? "" : CadFile.Attr(property, "link", property.Value);
            return property == null ? "" : property.Value;
        }

        protected static SwDMCutListItem2[] CutList(XElement owner)
        {
            SwDMCutListItem2[] items = owner.Elements("cutitem").Select(i => (SwDMCutListItem2)new DMCutListItem(i)).ToArray();
            return items.Length == 0 ? null : items;
        }
    }

    internal sealed class DMDocument : DMPropertyOwner, SwDMDocument15, SwDMConfigurationMgr
    {
        CadFile file;

        public DMDocument(CadFile file) { this.file = file; }

        protected override XElement Owner { get { return file.Root; } }

        public string FullName { get { return file.PathName; } }

        public SwDMConfigurationMgr ConfigurationManager { get { return this; } }

        public void CloseDoc() { }

        public string[] GetSheetNames()
        {
            return file.Sheets.Select(s => CadFile.Attr(s, "name")).ToArray();
        }

        public string[] GetTableNames(SwDmTableType tableType)
        {
            bool hidden = tableType == SwDmTableType.swDmTableTypeBOMHidden;
            return file.Tables.Where(t => CadFile.BoolAttr(t, "hidden") == hidden).Select(t => CadFile.Attr(t, "name")).ToArray();
        }

        public SwDMTable3 GetTable(string tableName)
        {
            XElement table = file.Table(tableName);
            return table == null ? null : new DMTable(file, table);
        }

        public ISwDMView[] GetViews()
        {
            return file.Views.Select(v => (ISwDMView)new DMView(v)).ToArray();
        }

        public SwDMCutListItem2[] GetCutListItems2() { return CutList(file.Root); }

        public string[] GetAllExternalReferences() { return file.References(); }

        public SwDMComponent[] GetComponents()
        {
            return file.Components.Where(c => !CadFile.BoolAttr(c, "virtual")).Select(c => (SwDMComponent)new DMComponent(file, c)).ToArray();
        }

        public string[] GetConfigurationNames()
        {
            return file.Configurations.Select(c => CadFile.Attr(c, "name")).ToArray();
        }

        public SwDMConfiguration16 GetConfigurationByName(string name)
        {
            XElement configuration = file.Configuration(name);
            return configuration == null ? null : new DMConfiguration(configuration);
        }
    }

    internal sealed class DMConfiguration : DMPropertyOwner, SwDMConfiguration16
    {
        readonly XElement configuration;

        public DMConfiguration(XElement configuration) { this.configuration = configuration; }

        protected override XElement Owner { get { return configuration; } }

        public SwDMCutListItem2[] GetCutListItems() { return CutList(configuration); }
    }

    internal sealed class DMCutListItem : DMPropertyOwner, SwDMCutListItem2
    {
        readonly XElement item;

        public DMCutListItem(XElement item) { this.item = item; }

        protected override XElement Owner { get { return item; } }

        public string Name { get { return CadFile.Attr(item, "name"); } }

        public int Quantity { get { return CadFile.IntAttr(item, "quantity", 1); } }
    }

    internal sealed class DMView : ISwDMView
    {
        readonly XElement view;

        public DMView(XElement view) { this.view = view; }

        public string ReferencedConfiguration { get { return CadFile.Attr(view, "configuration"); } }
    }

    internal sealed class DMComponent : SwDMComponent
    {
        readonly CadFile file;
        readonly XElement component;

        public DMComponent(CadFile file, XElement component) { this.file = file; this.component = component; }

        public string PathName { get { return file.Resolve(CadFile.Attr(component, "path")); } }

        public string ConfigurationName { get { return CadFile.Attr(component, "configuration"); } }

        public int Quantity { get { return CadFile.IntAttr(component, "quantity", 1); } }
    }

    internal sealed class DMTable : SwDMTable3
    {
        readonly CadFile file;
        readonly XElement table;
        readonly List<string[]> rows;

        public DMTable(CadFile file, XElement table)
        {
            this.file = file;
            this.table = table;
            rows = CadFile.TableRows(table);
        }

        public int GetRowCount() { return rows.Count; }

        public int GetColumnCount() { return rows.Count == 0 ? 0 : rows[0].Length; }

        public SwDmTableHeaderStyle GetHeaderStyle()
        {
            return CadFile.HeaderAtBottom(table) ? SwDmTableHeaderStyle.SwDmTableHeaderStyleBottom : SwDmTableHeaderStyle.SwDmTableHeaderStyleTop;
        }

        public bool IsTitleVisible() { return CadFile.Title(table) != ""; }

        public void GetCellText(int row, int column, out string text)
        {
            text = row >= 0 && row < rows.Count && column >= 0 && column < rows[row].Length ? rows[row][column] : "";
        }

        public string ReferencedDocumentName(out SwDmTableError error)
        {
            error = SwDmTableError.swDmTableErrorNone;
            return file.Resolve(CadFile.Attr(table, "model"));
        }
    }
}
