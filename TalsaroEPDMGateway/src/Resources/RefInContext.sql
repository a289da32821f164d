-- In-context references of one version of a document: the files it was modelled against.
-- The add-in puts the document id and the version number in place of the two markers on the
-- DECLARE lines; the query itself uses only the variables.
-- Columns, in this order: document id, referenced document id, referenced version,
-- configuration, referenced file name, folder id of the referenced file.
SET NOCOUNT ON;
DECLARE @DocumentID int = [DocumentID];
DECLARE @RevNr int = [RevNr];

SELECT  x.DocumentID,
        x.XRefDocument AS RefDocumentID,
        x.XRefRevNr AS RefVersion,
        c.ConfigurationName AS Configuration,
        d.Filename AS RefFileName,
        x.XRefProjectID AS FolderID
FROM    XRefs x
        INNER JOIN Documents d ON d.DocumentID = x.XRefDocument
        LEFT JOIN DocumentConfiguration c ON c.ConfigurationID = x.ConfigurationID
WHERE   x.DocumentID = @DocumentID
        AND x.RevNr = @RevNr
        AND x.InContext = 1;
