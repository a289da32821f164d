-- Drawings that reference one file (clRequestSQL.GetAllReferencesDrawing).
-- Columns: 0 the drawing, 1 a folder of the drawing.
-- [DocumentID] is replaced with the file's ID before the query runs.
SELECT DISTINCT X.DocumentID,
       (SELECT TOP 1 ProjectID FROM DocumentsInProjects WHERE DocumentID = X.DocumentID) AS FolderID
FROM XRefs X
INNER JOIN Documents D ON D.DocumentID = X.DocumentID
WHERE X.XRefDocument = [DocumentID]
  AND D.Filename LIKE '%.SLDDRW'
