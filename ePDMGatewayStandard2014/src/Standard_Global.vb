''' <summary>
''' Objects shared by the whole library. pswDataManager is the CAD document reader that BOM, Article
''' and the add-in open drawings and assemblies with; it is made once, on first use, through the
''' reader's class factory. The reader's licence key belongs to the installation and is not part of
''' this source: it is read from the setting PDMGATEWAY_DM_KEY (empty when unset).
''' </summary>
Public Module Standard_Global

    Public pswDataManager As Global.SolidWorks.Interop.swdocumentmgr.SwDMApplication =
        New Global.SolidWorks.Interop.swdocumentmgr.SwDMClassFactory().GetApplication(If(Environment.GetEnvironmentVariable("PDMGATEWAY_DM_KEY"), ""))

End Module
