// Stand-in of the CAD document reader: the types and members its callers use, plus the component and
// reference list the vault stand-in reads. The working classes are in Reader.cs.
namespace SolidWorks.Interop.swdocumentmgr
{
    public enum SwDmDocumentType { swDmDocumentUnknown = 0, swDmDocumentPart = 1, swDmDocumentAssembly = 2, swDmDocumentDrawing = 3 }
    public enum SwDmDocumentOpenError { swDmDocumentOpenErrorNone = 0, swDmDocumentOpenErrorFail = 1 }
    public enum SwDmCustomInfoType { swDmCustomInfoUnknown = 0, swDmCustomInfoText = 1, swDmCustomInfoDate = 2, swDmCustomInfoNumber = 3, swDmCustomInfoYesOrNo = 4 }
    public enum SwDmTableType { swDmTableTypeBOM = 1, swDmTableTypeBOMHidden = 2 }
    public enum SwDmTableHeaderStyle { SwDmTableHeaderStyleTop = 0, SwDmTableHeaderStyleBottom = 1 }
    public enum SwDmTableError { swDmTableErrorNone = 0 }

    public interface SwDMApplication
    {
        // Null, with the error, when the file is missing, not a stand-in CAD file, or not of docType.
        SwDMDocument15 GetDocument(string FullPathName, SwDmDocumentType docType, bool allowReadOnly, out SwDmDocumentOpenError result);
    }

    public interface SwDMDocument13
    {
        void CloseDoc();
        string[] GetSheetNames();
        string[] GetTableNames(SwDmTableType tableType);
        SwDMTable3 GetTable(string tableName);
        ISwDMView[] GetViews();
    }

    public interface SwDMDocument15 : SwDMDocument13
    {
        string FullName { get; }
        SwDMConfigurationMgr ConfigurationManager { get; }
        // The cut list kept at file level (older files); null when there is none.
        SwDMCutListItem2[] GetCutListItems2();
        string[] GetCustomPropertyNames();
        string GetCustomPropertyValue2(string name, out SwDmCustomInfoType type, out string link);
        // Full paths of the files this one refers to: an assembly's components, a drawing's view models.
        string[] GetAllExternalReferences();
        // An assembly's components (virtual ones excepted), one per component line of the file.
        SwDMComponent[] GetComponents();
    }

    public interface SwDMConfigurationMgr
    {
        string[] GetConfigurationNames();
        SwDMConfiguration16 GetConfigurationByName(string name);
    }

    public interface SwDMConfiguration16
    {
        string[] GetCustomPropertyNames();
        string GetCustomPropertyValue2(string name, out SwDmCustomInfoType type, out string link);
        // Null when the configuration has no cut list.
        SwDMCutListItem2[] GetCutListItems();
    }

    public interface SwDMCutListItem2
    {
        string Name { get; }
        int Quantity { get; }
        string[] GetCustomPropertyNames();
        string GetCustomPropertyValue2(string name, out SwDmCustomInfoType type, out string link);
    }

    public interface ISwDMView
    {
        string ReferencedConfiguration { get; }
    }

    public interface SwDMTable3
    {
        int GetRowCount();
        int GetColumnCount();
        SwDmTableHeaderStyle GetHeaderStyle();
        bool IsTitleVisible();
        void GetCellText(int row, int column, out string text);
        string ReferencedDocumentName(out SwDmTableError error);
    }

    public interface SwDMComponent
    {
        string PathName { get; }
        string ConfigurationName { get; }
        int Quantity { get; }
    }
}
