-- Components of one version of an assembly that are excluded from the BOM or suppressed, per
-- configuration of the assembly. The add-in puts the document id and the version number in
-- place of the two markers on the DECLARE lines; the query itself uses only the variables.
-- Columns, in this order: component document id, referenced version of the component, number
-- of instances excluded from the BOM, number of instances suppressed, assembly configuration,
-- component configuration, folder id of the component.
SET NOCOUNT ON;
DECLARE @DocumentID int = [DocumentID];
DECLARE @RevNr int = [RevNr];

SELECT  x.XRefDocument AS DocumentID,
        x.XRefRevNr AS RefVersion,
        SUM(CASE WHEN x.ExcludeFromBOM = 1 THEN x.RefCount ELSE 0 END) AS ExcludedCount,
        SUM(CASE WHEN x.Suppressed = 1 THEN x.RefCount ELSE 0 END) AS SuppressedCount,
        pc.ConfigurationName AS Configuration,
        cc.ConfigurationName AS ComponentConfiguration,
        x.XRefProjectID AS FolderID
FROM    XRefs x
        INNER JOIN DocumentConfiguration pc ON pc.ConfigurationID = x.ConfigurationID
        LEFT JOIN DocumentConfiguration cc ON cc.ConfigurationID = x.XRefConfigurationID
WHERE   x.DocumentID = @DocumentID
        AND x.RevNr = @RevNr
        AND (x.ExcludeFromBOM = 1 OR x.Suppressed = 1)
GROUP BY x.XRefDocument, x.XRefRevNr, pc.ConfigurationName, cc.ConfigurationName, x.XRefProjectID;
