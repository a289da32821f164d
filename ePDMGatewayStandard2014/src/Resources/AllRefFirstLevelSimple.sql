-- Files that one file references directly, at the file's latest version (clRequestSQL.GetAllReferencesFirstLevel).
-- Columns: 0 the referencing file (not read), 1 the referenced file, 2 a folder of the referenced file.
-- [DocumentID] is replaced with the file's ID before the query runs.
SELECT DISTINCT X.DocumentID,
       X.XRefDocument,
       (SELECT TOP 1 ProjectID FROM DocumentsInProjects WHERE DocumentID = X.XRefDocument) AS FolderID
FROM XRefs X
WHERE X.DocumentID = [DocumentID]
  AND X.RevNr = (SELECT MAX(RevNr) FROM XRefs WHERE DocumentID = [DocumentID])
