// Stand-in of the CAD program's API: the types and members the callers in ePDMGatewayStandard2014
// and TalsaroEPDMGateway use.
// The working classes are in SldWorksClass.cs, Documents.cs and Drawings.cs.
using System.Runtime.CompilerServices;

namespace SolidWorks.Interop.sldworks
{
    /// <summary>
    /// Array results are typed arrays here, while the real interop declares most array-valued
    /// members, such as GetDocuments and GetConfigurationNames, as returning object, so callers
    /// there must cast.
    /// </summary>
    public interface SldWorks
    {
        ModelDoc2 ActivateDoc(string Name);
        ModelDoc2 ActiveDoc { get; }
        bool CloseDoc(string Name);
        bool CommandInProgress { get; set; }
        void DocumentVisible(bool visible, int type);
        bool EnableBackgroundProcessing { get; set; }
        void ExitApp();
        int FrameHeight { get; set; }
        int FrameWidth { get; set; }
        string GetCurrentLanguage();
        string[] GetDocumentDependencies2(string document, bool traverse, bool searchFolders, bool addReadOnlyInfo);
        ModelDoc2[] GetDocuments();
        string GetExecutablePath();
        ExportPdfData GetExportFileData(int fileType);
        ModelDoc2 GetFirstDocument();
        DocumentSpecification GetOpenDocSpec(string fileName);
        int GetUserPreferenceIntegerValue(int preference);
        string GetUserPreferenceStringValue(int preference);
        bool IsBackgroundProcessingCompleted(string fileName);
        int LoadAddIn(string fileName);
        ModelDoc2 OpenDoc6(string fileName, int type, int options, string configuration, ref int errors, ref int warnings);
        ModelDoc2 OpenDoc7(DocumentSpecification specification);
        string RevisionNumber();
        bool SetUserPreferenceIntegerValue(int preference, int value);
        bool TaskPaneIsPinned { get; set; }
        bool UserControl { get; set; }
        bool UserControlBackground { get; set; }
        bool Visible { get; set; }
    }

    public interface DocumentSpecification
    {
        string FileName { get; set; }
        int DocumentType { get; set; }
        string ConfigurationName { get; set; }
        string DisplayState { get; set; }
        bool AutoMissingConfig { get; set; }
        object ComponentList { get; set; }
        bool IgnoreHiddenComponents { get; set; }
        bool InteractiveComponentSelection { get; set; }
        bool LightWeight { get; set; }
        bool ReadOnly { get; set; }
        bool Selective { get; set; }
        bool Silent { get; set; }
        bool UseLightWeightDefault { get; set; }
        bool ViewOnly { get; set; }
        int Error { get; set; }
        int Warning { get; set; }
    }

    // Parameterized properties are indexers here; each interface can name one, hence the base interface.
    public interface ModelDocSummaryInfo
    {
        [IndexerName("SummaryInfo")]
        string this[int field] { get; set; }
    }

    public interface ModelDoc2 : ModelDocSummaryInfo
    {
        [IndexerName("CustomInfo2")]
        string this[string configuration, string name] { get; set; }
        bool AddCustomInfo3(string configuration, string name, int type, string value);
        bool DeleteCustomInfo2(string configuration, string name);
        string[] GetCustomInfoNames2(string configuration);
        void SetSaveFlag();
        bool Save3(int options, ref int errors, ref int warnings);
        // The document type (swDocumentTypes_e) as an Integer, as the callers compare it.
        int GetType();
        string GetPathName();
        string GetTitle();
        bool Visible { get; set; }
        ModelDoc2 GetNext();
        ModelDocExtension Extension { get; }
        string[] GetConfigurationNames();
        Configuration GetActiveConfiguration();
        bool ShowConfiguration2(string name);
        Feature FirstFeature();
        Feature FeatureByPositionReverse(int position);
        int GetFeatureCount();
        int GetBendState();
        void ClearSelection2(bool all);
        void EditCopy();
        bool ForceRebuild3(bool topOnly);
        void GraphicsRedraw2();
        bool SetFeatureManagerWidth(int width);
        void ShowNamedView2(string name, int id);
        void ViewZoomtofit2();
    }

    public interface ModelDocExtension
    {
        bool SaveAs(string name, int version, int options, object exportData, ref int errors, ref int warnings);
        bool SelectByID2(string name, string type, double x, double y, double z, bool append, int mark, object callout, int selectOption);
    }

    public interface PartDoc
    {
        double[] MaterialPropertyValues { get; set; }
    }

    public interface AssemblyDoc
    {
        Component2[] GetComponents(bool topLevelOnly);
    }

    public interface DrawingDoc
    {
        bool ActivateSheet(string name);
        Sheet GetCurrentSheet();
        View GetFirstView();
        double[] GetInsertionPoint();
        int GetSheetCount();
        string[] GetSheetNames();
        void PasteSheet(int insertOption, int renameOption);
        void SheetNext();
    }

    public interface Configuration
    {
        Component2 GetRootComponent();
    }

    public interface Component2
    {
        Component2[] GetChildren();
        ModelDoc2 GetModelDoc();
        bool IsVirtual();
        double[] MaterialPropertyValues { get; set; }
    }

    public interface Feature
    {
        Feature GetNextFeature();
        string GetTypeName();
        string GetTypeName2();
        bool[] IsSuppressed2(int configurationOption, object configurationNames);
        string Name { get; }
        bool SetSuppression2(int state, int configurationOption, object configurationNames);
    }

    public interface Sheet
    {
        string GetName();
        void SetName(string name);
        double[] GetProperties();
    }

    public interface View
    {
        View GetNextView();
        double[] GetOutline();
        string GetReferencedModelName();
        string ReferencedConfiguration { get; }
        ModelDoc2 ReferencedDocument { get; }
        TableAnnotation[] GetTableAnnotations();
    }

    public interface TableAnnotation
    {
        int RowCount { get; }
        int ColumnCount { get; }
        double GetColumnWidth(int column);
        double GetRowHeight(int row);
        bool SaveAsText(string fileName, string separator);
    }

    public interface ExportPdfData
    {
        bool ExportAs3D { get; set; }
        bool SetSheets(int which, object sheets);
    }
}
