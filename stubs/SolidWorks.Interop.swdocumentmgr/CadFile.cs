// Stand-in CAD file format, and the one parser of it (used by this reader and by the CAD program stand-in).
// A stand-in CAD file is an XML file carrying the CAD extension (.sldprt, .sldasm, .slddrw). Its root is
// <part>, <assembly> or <drawing> and holds, in any order:
//   <property name="N" type="text|date|number|yesorno" link="expression">value</property>   file-level
//   <configuration name="C"> <property .../> <cutitem .../> </configuration>
//   <component path="p.sldprt" configuration="C" quantity="2" virtual="false"/>
//   <sheet name="Sheet1" width="420" height="297"> <view model="p.sldprt" configuration="C"/> <table .../> </sheet>
//   <table name="BOM1" header="top|bottom" title="text" hidden="false" model="p.sldasm">
//       <column>ITEM NO.</column> ... <row><cell>1</cell> ...</row> </table>
//   <cutitem name="Cut-List-Item1" quantity="2"> <property .../> </cutitem>   (file-level: older cut list)
// Paths are absolute or relative to the file's folder; backslashes are read as folder separators.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;

namespace SolidWorks.Interop.swdocumentmgr
{
    internal sealed class CadFile
    {
        public string PathName { get; private set; }
        public XDocument Xml { get; private set; }
        public SwDmDocumentType Type { get; private set; }
        public XElement Root { get { return Xml.Root; } }

        // Reads a stand-in CAD file; null (with the reason) when it is missing or not in the format.
        public static CadFile Load(string pathName, out SwDmDocumentOpenError error)
        {
            error = SwDmDocumentOpenError.swDmDocumentOpenErrorFail;
            if (string.IsNullOrEmpty(pathName)) return null;
            string fullPath = Path.GetFullPath(Separators(pathName));
            if (!File.Exists(fullPath)) return null;
            XDocument xml;
            try { xml = XDocument.Load(fullPath); }
            catch (System.Xml.XmlException) { return null; }
            SwDmDocumentType type = TypeOf(xml.Root.Name.LocalName);
            if (type == SwDmDocumentType.swDmDocumentUnknown) return null;
            error = SwDmDocumentOpenError.swDmDocumentOpenErrorNone;
            return new CadFile { PathName = fullPath, Xml = xml, Type = type };
        }

        static SwDmDocumentType TypeOf(string rootName)
        {
            switch (rootName)
            {
                case "part": return SwDmDocumentType.swDmDocumentPart;
                case "assembly": return SwDmDocumentType.swDmDocumentAssembly;
                case "drawing": return SwDmDocumentType.swDmDocumentDrawing;
                default: return SwDmDocumentType.swDmDocumentUnknown;
            }
        }

        public void Save(string pathName)
        {
            Xml.Save(Path.GetFullPath(Separators(pathName)));
        }

        public static string Attr(XElement element, string name, string fallback = "")
        {
            XAttribute attribute = element.Attribute(name);
            return attribute == null ? fallback : attribute.Value;
        }

        public static int IntAttr(XElement element, string name, int fallback)
        {
            int value;
            return int.TryParse(Attr(element, name), out value) ? value : fallback;
        }

        public static bool BoolAttr(XElement element, string name)
        {
            return string.Equals(Attr(element, name), "true", StringComparison.OrdinalIgnoreCase);
        }

        static string Separators(string pathName)
        {
            return Path.DirectorySeparatorChar == '\\' ? pathName : pathName.Replace('\\', Path.DirectorySeparatorChar);
        }

        // A path written in the file, made full against the file's folder.
        public string Resolve(string pathName)
        {
            if (string.IsNullOrEmpty(pathName)) return "";
            return Path.GetFullPath(Path.Combine(Path.GetDirectoryName(PathName), Separators(pathName)));
        }

        public IEnumerable<XElement> Configurations { get { return Root.Elements("configuration"); } }

        public XElement Configuration(string name)
        {
            return Configurations.FirstOrDefault(c => string.Equals(Attr(c, "name"), name, StringComparison.OrdinalIgnoreCase));
        }

        public IEnumerable<XElement> Components { get { return Root.Elements("component"); } }
        public IEnumerable<XElement> Sheets { get { return Root.Elements("sheet"); } }
        public IEnumerable<XElement> Views { get { return Sheets.SelectMany(s => s.Elements("view")); } }
        public IEnumerable<XElement> Tables { get { return Root.Descendants("table"); } }

        public XElement Table(string name)
        {
            return Tables.FirstOrDefault(t => Attr(t, "name") == name);
        }

        public static string Title(XElement table) { return Attr(table, "title"); }

        public static bool HeaderAtBottom(XElement table) { return Attr(table, "header") == "bottom"; }

        // A table's rows as shown, top to bottom: with the header on top, the title (if any), the header
        // and the rows in order; with the header at the bottom, the rows in reverse, the header, the title.
        public static List<string[]> TableRows(XElement table)
        {
            string[] header = table.Elements("column").Select(c => c.Value).ToArray();
            List<string[]> rows = table.Elements("row").Select(r => r.Elements("cell").Select(c => c.Value).ToArray()).ToList();
            int columns = rows.Select(r => r.Length).DefaultIfEmpty(0).Max();
            columns = Math.Max(columns, header.Length);
            List<string[]> shown = new List<string[]>();
            if (Title(table) != "") shown.Add(new[] { Title(table) });
            shown.Add(header);
            shown.AddRange(rows);
            if (HeaderAtBottom(table)) shown.Reverse();
            return shown.Select(r => Enumerable.Range(0, columns).Select(i => i < r.Length ? r[i] : "").ToArray()).ToList();
        }

        // The files this one refers to: an assembly's components, a drawing's view models.
        public string[] References()
        {
            IEnumerable<string> paths = Type == SwDmDocumentType.swDmDocumentDrawing
                ? Views.Select(v => Attr(v, "model"))
                : Components.Where(c => !BoolAttr(c, "virtual")).Select(c => Attr(c, "path"));
            return paths.Where(p => p != "").Select(Resolve).Distinct(StringComparer.OrdinalIgnoreCase).ToArray();
        }

        // Custom properties of an owner element (the root, a configuration or a cut-list item).
        public static string[] PropertyNames(XElement owner)
        {
            return owner.Elements("property").Select(p => Attr(p, "name")).ToArray();
        }

        public static XElement Property(XElement owner, string name)
        {
            return owner.Elements("property").FirstOrDefault(p => string.Equals(Attr(p, "name"), name, StringComparison.OrdinalIgnoreCase));
        }

        public static SwDmCustomInfoType PropertyType(XElement property)
        {
            switch (Attr(property, "type", "text").ToLowerInvariant())
            {
                case "text": return SwDmCustomInfoType.swDmCustomInfoText;
                case "date": return SwDmCustomInfoType.swDmCustomInfoDate;
                case "number": return SwDmCustomInfoType.swDmCustomInfoNumber;
                case "yesorno": return SwDmCustomInfoType.swDmCustomInfoYesOrNo;
                default: return SwDmCustomInfoType.swDmCustomInfoUnknown;
            }
        }

        public static string PropertyTypeName(int type)
        {
            switch ((SwDmCustomInfoType)type)
            {
                case SwDmCustomInfoType.swDmCustomInfoDate: return "date";
                case SwDmCustomInfoType.swDmCustomInfoNumber: return "number";
                case SwDmCustomInfoType.swDmCustomInfoYesOrNo: return "yesorno";
                default: return "text";
            }
        }
    }
}
