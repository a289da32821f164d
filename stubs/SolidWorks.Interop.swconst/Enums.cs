// Stand-in of the CAD program's constants (the enums the callers name; values are this stand-in's own).
namespace SolidWorks.Interop.swconst
{
    public enum swCustomInfoType_e { swCustomInfoUnknown = 0, swCustomInfoText = 1, swCustomInfoDate = 2, swCustomInfoNumber = 3, swCustomInfoYesOrNo = 4 }

    public enum swDocTemplateTypes_e { swDocTemplateTypeNONE = 0, swDocTemplateTypePART = 1, swDocTemplateTypeASSEMBLY = 2, swDocTemplateTypeDRAWING = 3, swDocTemplateTypeInContext = 4 }

    public enum swDocumentTypes_e { swDocNONE = 0, swDocPART = 1, swDocASSEMBLY = 2, swDocDRAWING = 3 }

    public enum swDwgPaperSizes_e
    {
        swDwgPaperA4size = 1, swDwgPaperA4sizeVertical = 2, swDwgPaperA3size = 3, swDwgPaperA2size = 4,
        swDwgPaperA1size = 5, swDwgPaperA0size = 6, swDwgPapersUserDefined = 7
    }

    public enum swExportDataFileType_e { swExportPdfData = 1 }

    public enum swExportDataSheetsToExport_e { swExportData_ExportCurrentSheet = 1, swExportData_ExportAllSheets = 2 }

    public enum swFeatureError_e
    {
        swFeatureErrorNone = 0,
        swFeatureErrorExtrusionBadGeometricConditions, swFeatureErrorExtrusionBossContourInvalid,
        swFeatureErrorExtrusionBossContourOpenAndClosed, swFeatureErrorExtrusionCutContourInvalid,
        swFeatureErrorExtrusionCutContourOpenAndClosed, swFeatureErrorExtrusionDisjoint,
        swFeatureErrorExtrusionNoEndFound, swFeatureErrorExtrusionOpenCutContourInvalid,
        swFeatureErrorFeatureDeprecated, swFeatureErrorFeatureObsolete,
        swFeatureErrorFilletCannotExtend, swFeatureErrorFilletInvalidRadius, swFeatureErrorFilletModelGeometry,
        swFeatureErrorFilletNoEdge, swFeatureErrorFilletNoFace, swFeatureErrorFilletNoLoop,
        swFeatureErrorFilletRadiusEliminateElement, swFeatureErrorFilletRadiusTooBig,
        swFeatureErrorFilletRadiusTooBig2, swFeatureErrorFilletRadiusTooSmall,
        swFeatureErrorMateBroken, swFeatureErrorMateDanglingGeometry, swFeatureErrorMateEntityFailed,
        swFeatureErrorMateEntityNotLinear, swFeatureErrorMateFailedCreatingSurface, swFeatureErrorMateIlldefined,
        swFeatureErrorMateInvalidEdge, swFeatureErrorMateInvalidFace, swFeatureErrorMateOverdefined,
        swFeatureErrorMateUnknownTangent
    }

    // Bit flags: the callers decode them bit by bit.
    public enum swFileLoadError_e { swGenericError = 1, swFileNotFoundError = 2 }

    public enum swFileLoadWarning_e { swFileLoadWarning_AlreadyOpen = 128 }

    public enum swFileSaveError_e { swGenericSaveError = 1 }

    /// <summary>
    /// Empty here, so no warning can be named, unlike the real enum, which lists save warnings.
    /// </summary>
    public enum swFileSaveWarning_e { }

    public enum swOpenDocOptions_e
    {
        swOpenDocOptions_Silent = 1, swOpenDocOptions_ReadOnly = 2, swOpenDocOptions_ViewOnly = 4,
        swOpenDocOptions_AutoMissingConfig = 8, swOpenDocOptions_LoadLightweight = 16,
        swOpenDocOptions_DontLoadHiddenComponents = 32, swOpenDocOptions_OverrideDefaultLoadLightweight = 64,
        swOpenDocOptions_LoadModel = 128, swOpenDocOptions_RapidDraft = 256
    }

    public enum swRunMacroError_e
    {
        swRunMacroError_InvalidArg = 1, swRunMacroError_MacrosAreDisabled, swRunMacroError_NotInDesignMode,
        swRunMacroError_OnlyCodeModules, swRunMacroError_OutOfMemory, swRunMacroError_InvalidProcname,
        swRunMacroError_InvalidPropertyType, swRunMacroError_SuborfuncExpected, swRunMacroError_BadParmCount,
        swRunMacroError_BadVarType, swRunMacroError_UserInterrupt, swRunMacroError_Exception,
        swRunMacroError_Overflow, swRunMacroError_TypeMismatch, swRunMacroError_ParmNotOptional,
        swRunMacroError_UnknownLcid, swRunMacroError_Busy, swRunMacroError_ConnectionTerminated,
        swRunMacroError_CallRejected, swRunMacroError_CallFailed, swRunMacroError_Zombied,
        swRunMacroError_Invalidindex, swRunMacroError_NoPermission, swRunMacroError_Reverted,
        swRunMacroError_TooManyOpenFiles, swRunMacroError_DiskError, swRunMacroError_CantSave,
        swRunMacroError_OpenFileFailed
    }

    public enum swSaveAsOptions_e { swSaveAsOptions_Silent = 1, swSaveAsOptions_UpdateInactiveViews = 2 }

    public enum swSaveAsVersion_e { swSaveAsCurrentVersion = 0 }

    /// <summary>
    /// Empty here, so no summary field can be named, unlike the real enum, which lists fields such
    /// as title and author.
    /// </summary>
    public enum swSummInfoField_e { }

    /// <summary>
    /// Empty here, so no preference can be named; the preference methods accept any integer
    /// instead.
    /// </summary>
    public enum swUserPreferenceIntegerValue_e { }
}
