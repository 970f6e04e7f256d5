-- database: system
-- ECRViewerHost's template fields in DYNAMICS (SY04907): where each {%FIELD%} of series 1, document 7,
-- dictionary 1 is read, as "select <column> from <table> <Condition> @ControlID" (an open document:
-- OpenTable and HistOpenColumn; Char columns come back padded, so OpenTable is never empty).
INSERT INTO SY04907 (EmailSeriesID, EmailDocumentID, Field_DictID, FIELDNAM, HistoryTable, OpenTable, WorkTable, HistOpenColumn, WorkColumn, Condition)
VALUES (1, 7, 1, 'Document Number', 'SOP30200', 'SOP10100', 'SOP10100', 'SOPNUMBE', 'SOPNUMBE', 'WHERE SOPNUMBE =')
GO
INSERT INTO SY04907 (EmailSeriesID, EmailDocumentID, Field_DictID, FIELDNAM, HistoryTable, OpenTable, WorkTable, HistOpenColumn, WorkColumn, Condition)
VALUES (1, 7, 1, 'Customer Name', 'SOP30200', 'SOP10100', 'SOP10100', 'CUSTNAME', 'CUSTNAME', 'WHERE SOPNUMBE =')
GO
INSERT INTO SY04907 (EmailSeriesID, EmailDocumentID, Field_DictID, FIELDNAM, HistoryTable, OpenTable, WorkTable, HistOpenColumn, WorkColumn, Condition)
VALUES (1, 7, 1, 'Document Date', 'SOP30200', 'SOP10100', 'SOP10100', 'DOCDATE', 'DOCDATE', 'WHERE SOPNUMBE =')
GO
INSERT INTO SY04907 (EmailSeriesID, EmailDocumentID, Field_DictID, FIELDNAM, HistoryTable, OpenTable, WorkTable, HistOpenColumn, WorkColumn, Condition)
VALUES (1, 7, 1, 'Salesperson ID', 'SOP30200', 'SOP10100', 'SOP10100', 'SLPRSNID', 'SLPRSNID', 'WHERE SOPNUMBE =')
GO
