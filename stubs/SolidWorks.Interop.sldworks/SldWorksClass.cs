// Stand-in of the CAD program: a plain in-process host that opens stand-in CAD files (read by the
// document reader's CadFile), keeps the open documents, and saves them as CAD files or PDFs.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Xml.Linq;
using SolidWorks.Interop.swconst;
using SolidWorks.Interop.swdocumentmgr;

namespace SolidWorks.Interop.sldworks
{
    [ComVisible(true)]
    [ProgId("SldWorks.Application")]
    public class SldWorksClass : SldWorks
    {
        readonly List<ModelDocument> documents = new List<ModelDocument>();
        readonly Dictionary<int, int> integerPreferences = new Dictionary<int, int>();
        readonly Dictionary<int, bool> visibleByType = new Dictionary<int, bool>();
        ModelDocument active;

        // The sheet copied by EditCopy, for DrawingDoc.PasteSheet.
        internal XElement Clipboard;

        public bool CommandInProgress { get; set; }
        public bool EnableBackgroundProcessing { get; set; }
        public int FrameHeight { get; set; }
        public int FrameWidth { get; set; }
        public bool TaskPaneIsPinned { get; set; }
        public bool UserControl { get; set; }
        public bool UserControlBackground { get; set; }
        public bool Visible { get; set; }

        public ModelDoc2 ActiveDoc { get { return active; } }

        internal IList<ModelDocument> Documents { get { return documents; } }

        ModelDocument Find(string name)
        {
            return documents.FirstOrDefault(d => string.Equals(d.GetPathName(), name, StringComparison.OrdinalIgnoreCase))
                ?? documents.FirstOrDefault(d => string.Equals(Path.GetFileName(d.GetPathName()), name, StringComparison.OrdinalIgnoreCase));
        }

        public ModelDoc2 ActivateDoc(string Name)
        {
            ModelDocument document = Find(Name);
            if (document != null) active = document;
            return document;
        }

        public bool CloseDoc(string Name)
        {
            ModelDocument document = Find(Name);
            if (document == null) return false;
            documents.Remove(document);
            if (active == document) active = documents.LastOrDefault();
            return true;
        }

        /// <summary>
        /// The documents are dropped and the window is hidden, but the object stays usable, unlike
        /// the real call, which shuts the program down.
        /// </summary>
        public void ExitApp()
        {
            documents.Clear();
            active = null;
            Visible = false;
        }

        public void DocumentVisible(bool visible, int type) { visibleByType[type] = visible; }

        /// <summary>
        /// Always gives "english", whatever language is set, unlike the real program, which reports
        /// its current interface language.
        /// </summary>
        public string GetCurrentLanguage() { return "english"; }

        public string GetExecutablePath() { return Path.GetDirectoryName(typeof(SldWorksClass).Assembly.Location); }

        // The stand-in's own version, in the program's "major.minor.candidate" form.
        public string RevisionNumber() { return "30.0.0"; }

        /// <summary>
        /// This only loads the assembly by reflection and gives 0 or 1; no add-in is registered or
        /// connected, unlike the real program.
        /// </summary>
        public int LoadAddIn(string fileName)
        {
            try
            {
                System.Reflection.Assembly.LoadFrom(fileName);
                return 0;
            }
            catch (Exception)
            {
                return 1;
            }
        }

        public int GetUserPreferenceIntegerValue(int preference)
        {
            int value;
            return integerPreferences.TryGetValue(preference, out value) ? value : 0;
        }

        public bool SetUserPreferenceIntegerValue(int preference, int value)
        {
            integerPreferences[preference] = value;
            return true;
        }

        /// <summary>
        /// The preference is ignored and the result is always empty, unlike the real program, which
        /// returns that setting's value.
        /// </summary>
        public string GetUserPreferenceStringValue(int preference) { return ""; }

        // Everything runs in the caller's thread: nothing is ever left in the background.
        public bool IsBackgroundProcessingCompleted(string fileName) { return true; }

        public string[] GetDocumentDependencies2(string document, bool traverse, bool searchFolders, bool addReadOnlyInfo)
        {
            List<string> found = new List<string>();
            AddDependencies(document, traverse, found);
            return found.ToArray();
        }

        static void AddDependencies(string document, bool traverse, List<string> found)
        {
            SwDmDocumentOpenError error;
            CadFile file = CadFile.Load(document, out error);
            if (file == null) return;
            foreach (string reference in file.References())
            {
                if (found.Contains(reference, StringComparer.OrdinalIgnoreCase)) continue;
                found.Add(reference);
                if (traverse) AddDependencies(reference, true, found);
            }
        }

        public ModelDoc2[] GetDocuments() { return documents.ToArray<ModelDoc2>(); }

        public ModelDoc2 GetFirstDocument() { return documents.FirstOrDefault(); }

        internal ModelDoc2 NextDocument(ModelDocument document)
        {
            int index = documents.IndexOf(document);
            return index >= 0 && index + 1 < documents.Count ? documents[index + 1] : null;
        }

        /// <summary>
        /// The file type is ignored: a PDF export object comes back for any value.
        /// </summary>
        public ExportPdfData GetExportFileData(int fileType) { return new PdfExportData(); }

        public DocumentSpecification GetOpenDocSpec(string fileName) { return new DocumentSpec { FileName = fileName }; }

        /// <summary>
        /// Only FileName, DocumentType and ConfigurationName of the specification are used;
        /// ReadOnly, Silent, LightWeight and the other flags have no effect, since the options
        /// passed on are always 0.
        /// </summary>
        public ModelDoc2 OpenDoc7(DocumentSpecification specification)
        {
            int errors = 0, warnings = 0;
            ModelDoc2 document = OpenDoc6(specification.FileName, specification.DocumentType, 0, specification.ConfigurationName, ref errors, ref warnings);
            specification.Error = errors;
            specification.Warning = warnings;
            return document;
        }

        public ModelDoc2 OpenDoc6(string fileName, int type, int options, string configuration, ref int errors, ref int warnings)
        {
            ModelDocument document = Load(fileName, type, configuration, ref errors, ref warnings);
            if (document != null) active = document;
            return document;
        }

        // Opens the file into the program (or finds it open) without making it the active document.
        internal ModelDocument Load(string fileName, int type, string configuration, ref int errors, ref int warnings)
        {
            errors = 0;
            warnings = 0;
            ModelDocument document = Find(fileName ?? "");
            if (document != null)
            {
                warnings = (int)swFileLoadWarning_e.swFileLoadWarning_AlreadyOpen;
            }
            else
            {
                SwDmDocumentOpenError error;
                CadFile file = CadFile.Load(fileName, out error);
                if (file == null || (type != (int)swDocumentTypes_e.swDocNONE && type != (int)file.Type))
                {
                    errors = (int)(File.Exists(fileName) ? swFileLoadError_e.swGenericError : swFileLoadError_e.swFileNotFoundError);
                    return null;
                }
                document = ModelDocument.Create(this, file);
                bool visible;
                document.Visible = !visibleByType.TryGetValue((int)file.Type, out visible) || visible;
                documents.Add(document);
            }
            if (!string.IsNullOrEmpty(configuration)) document.ShowConfiguration2(configuration);
            return document;
        }
    }

    internal sealed class DocumentSpec : DocumentSpecification
    {
        public string FileName { get; set; }
        public int DocumentType { get; set; }
        public string ConfigurationName { get; set; }
        public string DisplayState { get; set; }
        public bool AutoMissingConfig { get; set; }
        public object ComponentList { get; set; }
        public bool IgnoreHiddenComponents { get; set; }
        public bool InteractiveComponentSelection { get; set; }
        public bool LightWeight { get; set; }
        public bool ReadOnly { get; set; }
        public bool Selective { get; set; }
        public bool Silent { get; set; }
        public bool UseLightWeightDefault { get; set; }
        public bool ViewOnly { get; set; }
        public int Error { get; set; }
        public int Warning { get; set; }
    }

    internal sealed class PdfExportData : ExportPdfData
    {
        public bool ExportAs3D { get; set; }
        public bool CurrentSheetOnly { get; private set; }

        /// <summary>
        /// The sheets argument is ignored; only the choice between the current sheet and all sheets
        /// is kept.
        /// </summary>
        public bool SetSheets(int which, object sheets)
        {
            CurrentSheetOnly = which == (int)swExportDataSheetsToExport_e.swExportData_ExportCurrentSheet;
            return true;
        }
    }
}
