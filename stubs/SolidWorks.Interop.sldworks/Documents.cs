// Stand-in of the CAD program's documents: a stand-in CAD file opened in SldWorksClass, with its
// custom properties, configurations and components; saved as a CAD file or as a PDF (PdfFile).
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using SolidWorks.Interop.swconst;
using SolidWorks.Interop.swdocumentmgr;

namespace SolidWorks.Interop.sldworks
{
    internal abstract class ModelDocument : ModelDoc2, ModelDocExtension
    {
        protected readonly SldWorksClass app;
        protected readonly CadFile file;
        readonly Dictionary<int, string> summary = new Dictionary<int, string>();
        string activeConfiguration;
        XElement selection;

        protected ModelDocument(SldWorksClass app, CadFile file)
        {
            this.app = app;
            this.file = file;
            activeConfiguration = file.Configurations.Select(c => CadFile.Attr(c, "name")).FirstOrDefault() ?? "";
        }

        public static ModelDocument Create(SldWorksClass app, CadFile file)
        {
            switch (file.Type)
            {
                case SwDmDocumentType.swDmDocumentDrawing: return new DrawingDocument(app, file);
                case SwDmDocumentType.swDmDocumentAssembly: return new AssemblyDocument(app, file);
                default: return new PartDocument(app, file);
            }
        }

        int ModelDoc2.GetType() { return (int)file.Type; }

        public string GetPathName() { return file.PathName; }

        public string GetTitle() { return Path.GetFileName(file.PathName); }

        public bool Visible { get; set; }

        public ModelDoc2 GetNext() { return app.NextDocument(this); }

        public ModelDocExtension Extension { get { return this; } }

        // Custom properties: the configuration "" is the file level.
        XElement PropertyOwner(string configuration)
        {
            return string.IsNullOrEmpty(configuration) ? file.Root : file.Configuration(configuration);
        }

        public string this[string configuration, string name]
        {
            get
            {
                XElement owner = PropertyOwner(configuration);
                XElement property = owner == null ? null : CadFile.Property(owner, name);
                return property == null ? "" : property.Value;
            }
            set { AddOrSet(configuration, name, (int)swCustomInfoType_e.swCustomInfoText, value, true); }
        }

        public string this[int field]
        {
            get { string value; return summary.TryGetValue(field, out value) ? value : ""; }
            set { summary[field] = value; }
        }

        public bool AddCustomInfo3(string configuration, string name, int type, string value)
        {
            return AddOrSet(configuration, name, type, value, false);
        }

        bool AddOrSet(string configuration, string name, int type, string value, bool replace)
        {
            XElement owner = PropertyOwner(configuration);
            if (owner == null) return false;
            XElement property = CadFile.Property(owner, name);
            if (property != null && !replace) return false;
            if (property == null)
            {
                property = new XElement("property", new XAttribute("name", name), new XAttribute("type", CadFile.PropertyTypeName(type)));
                owner.Add(property);
            }
            property.Value = value ?? "";
            return true;
        }

        public bool DeleteCustomInfo2(string configuration, string name)
        {
            XElement owner = PropertyOwner(configuration);
            XElement property = owner == null ? null : CadFile.Property(owner, name);
            if (property == null) return false;
            property.Remove();
            return true;
        }

        public string[] GetCustomInfoNames2(string configuration)
        {
            XElement owner = PropertyOwner(configuration);
            return owner == null ? new string[0] : CadFile.PropertyNames(owner);
        }

        /// <summary>
        /// Does nothing in this stub, whereas SolidWorks marks the document as modified.
        /// </summary>
        public void SetSaveFlag() { }

        /// <summary>
        /// The options are ignored and the file is always written to its own path with no errors or
        /// warnings reported, while SolidWorks can fail a save and report why.
        /// </summary>
        public bool Save3(int options, ref int errors, ref int warnings)
        {
            errors = 0;
            warnings = 0;
            file.Save(file.PathName);
            return true;
        }

        public string[] GetConfigurationNames()
        {
            return file.Configurations.Select(c => CadFile.Attr(c, "name")).ToArray();
        }

        public Configuration GetActiveConfiguration() { return new ConfigurationItem(this); }

        public bool ShowConfiguration2(string name)
        {
            XElement configuration = file.Configuration(name);
            if (configuration == null) return false;
            activeConfiguration = CadFile.Attr(configuration, "name");
            return true;
        }

        internal virtual Component2 RootComponent() { return null; }

        // The stand-in file format holds no feature tree and no geometry.
        public Feature FirstFeature() { return null; }
        public Feature FeatureByPositionReverse(int position) { return null; }
        public int GetFeatureCount() { return 0; }
        public int GetBendState() { return 0; }
        public bool ForceRebuild3(bool topOnly) { return true; }
        public void GraphicsRedraw2() { }
        public bool SetFeatureManagerWidth(int width) { return true; }
        public void ShowNamedView2(string name, int id) { }
        public void ViewZoomtofit2() { }

        public void ClearSelection2(bool all) { selection = null; }

        /// <summary>
        /// Only sheets are found here, by name. The coordinates, append, mark and callout arguments
        /// are ignored and each call replaces the selection, while SolidWorks selects entities of
        /// any type and can append.
        /// </summary>
        public bool SelectByID2(string name, string type, double x, double y, double z, bool append, int mark, object callout, int selectOption)
        {
            selection = string.Equals(type, "SHEET", StringComparison.OrdinalIgnoreCase)
                ? file.Sheets.FirstOrDefault(s => CadFile.Attr(s, "name") == name)
                : null;
            return selection != null;
        }

        public void EditCopy()
        {
            if (selection != null) app.Clipboard = new XElement(selection);
        }

        // Saving with a CAD extension writes the document; with .pdf, a PDF naming it and its pages.
        public bool SaveAs(string name, int version, int options, object exportData, ref int errors, ref int warnings)
        {
            errors = 0;
            warnings = 0;
            string extension = Path.GetExtension(name).ToLowerInvariant();
            if (extension == ".pdf")
            {
                PdfExportData pdf = exportData as PdfExportData;
                PdfFile.Write(name, PdfPages(pdf != null && pdf.CurrentSheetOnly));
                return true;
            }
            if (extension == Path.GetExtension(file.PathName).ToLowerInvariant())
            {
                file.Save(name);
                return true;
            }
            // Any extension other than .pdf or the document's own fails here, while SolidWorks
            // also exports formats such as STEP or DXF.
            errors = (int)swFileSaveError_e.swGenericSaveError;
            return false;
        }

        // One page per sheet (drawings), else one page naming the document and its configuration.
        protected virtual IEnumerable<PdfFile.Page> PdfPages(bool currentSheetOnly)
        {
            string text = Path.GetFileName(file.PathName) + (activeConfiguration == "" ? "" : " - " + activeConfiguration);
            return new[] { new PdfFile.Page(text, 297, 210) };
        }

        // Colour (red, green, blue) then ambient, diffuse, specular, shininess, transparency, emission.
        internal static double[] DefaultMaterial()
        {
            return new[] { 0.8, 0.8, 0.8, 1, 1, 0.5, 0.3, 0, 0 };
        }
    }

    internal sealed class PartDocument : ModelDocument, PartDoc
    {
        public PartDocument(SldWorksClass app, CadFile file) : base(app, file) { MaterialPropertyValues = DefaultMaterial(); }

        public double[] MaterialPropertyValues { get; set; }
    }

    internal sealed class AssemblyDocument : ModelDocument, AssemblyDoc
    {
        public AssemblyDocument(SldWorksClass app, CadFile file) : base(app, file) { }

        internal override Component2 RootComponent() { return new ComponentItem(app, file, null); }

        public Component2[] GetComponents(bool topLevelOnly)
        {
            List<Component2> found = new List<Component2>();
            AddComponents(RootComponent(), topLevelOnly, found);
            return found.ToArray();
        }

        static void AddComponents(Component2 parent, bool topLevelOnly, List<Component2> found)
        {
            foreach (Component2 child in parent.GetChildren())
            {
                found.Add(child);
                if (!topLevelOnly) AddComponents(child, false, found);
            }
        }
    }

    internal sealed class ConfigurationItem : Configuration
    {
        readonly ModelDocument document;

        public ConfigurationItem(ModelDocument document) { this.document = document; }

        public Component2 GetRootComponent() { return document.RootComponent(); }
    }

    // A component instance: one per unit of a component line's quantity. The root component stands
    // for the assembly itself (element null).
    internal sealed class ComponentItem : Component2
    {
        readonly SldWorksClass app;
        readonly CadFile owner;
        readonly XElement component;

        public ComponentItem(SldWorksClass app, CadFile owner, XElement component)
        {
            this.app = app;
            this.owner = owner;
            this.component = component;
            MaterialPropertyValues = ModelDocument.DefaultMaterial();
        }

        public double[] MaterialPropertyValues { get; set; }

        string PathName { get { return component == null ? owner.PathName : owner.Resolve(CadFile.Attr(component, "path")); } }

        public bool IsVirtual() { return component != null && CadFile.BoolAttr(component, "virtual"); }

        public Component2[] GetChildren()
        {
            CadFile file = owner;
            if (component != null)
            {
                SwDmDocumentOpenError error;
                file = CadFile.Load(PathName, out error);
            }
            if (file == null || file.Type != SwDmDocumentType.swDmDocumentAssembly) return new Component2[0];
            return file.Components
                .SelectMany(c => Enumerable.Repeat(c, Math.Max(0, CadFile.IntAttr(c, "quantity", 1))))
                .Select(c => (Component2)new ComponentItem(app, file, c)).ToArray();
        }

        // The component's model, loaded into the program as the program does for an open assembly.
        public ModelDoc2 GetModelDoc()
        {
            int errors = 0, warnings = 0;
            return app.Load(PathName, (int)swDocumentTypes_e.swDocNONE, component == null ? "" : CadFile.Attr(component, "configuration"), ref errors, ref warnings);
        }
    }
}
