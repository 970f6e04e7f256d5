-- A checkbook with one unposted reconciliation that balances: prior balance 1,000.00, a cleared
-- deposit 500.00, a cleared check 300.00, a cleared service charge 20.00 (an adjustment on the GP
-- side, a DEC line at the bank), one uncleared check 75.00; statement balance 1,180.00. The
-- auto-export report DepositsOverShort (compiled into the program) goes to @DEST@.
-- Its lines were cleared without links; the link
-- rows are the pairs as TWO_BankTrxMatching_TEMP holds them. A second checkbook SECOND has its own
-- reconciliation, work, link and import rows.
UPDATE DYNAMICS..SY01500 SET NOTEINDX = 41 WHERE INTERID = 'TWO'
GO
DELETE FROM MC40000
INSERT INTO MC40000 (FUNLCURR, FUNCRIDX) VALUES ('Z-US$', 1)
DELETE FROM GL00105
INSERT INTO GL00105 (ACTINDX, ACTNUMST) VALUES (10, '000-1100-00'), (11, '000-1200-00')
INSERT INTO CM00100 (CHEKBKID, DSCRIPTN, CURNCYID, BNKACTNM, ACTINDX, Last_Reconciled_Date, Last_Reconciled_Balance) VALUES
    ('FIRST', 'First National operating', 'Z-US$', '1234567', 10, '2024-01-01', 1000),
    ('SECOND', 'Second Bank payroll', 'Z-US$', '7654321', 11, '2024-01-01', 200)
INSERT INTO CM20500 (CHEKBKID, RECONUM, Recond, StmntDate, StmntBal, CUTOFDAT) VALUES
    ('FIRST', 5, 0, '2024-01-31', 1180, '2024-01-31'),
    ('SECOND', 6, 0, '2024-01-31', 150, '2024-01-31')
INSERT INTO CM20200 (CMRECNUM, CHEKBKID, CMTrxNum, CMTrxType, TRXDATE, TRXAMNT, paidtorcvdfrom, DSCRIPTN) VALUES
    (101, 'FIRST', 'D1001', 1, '2024-01-05', 500, 'Customer', 'Customer deposit'),
    (102, 'FIRST', '1002', 3, '2024-01-06', 300, 'Acme Supplies', 'Acme Supplies'),
    (103, 'FIRST', '1003', 3, '2024-01-20', 75, 'Office Co', 'Office supplies'),
    (201, 'SECOND', '2001', 3, '2024-01-10', 50, 'Payroll', 'Payroll')
INSERT INTO TWO_BankTrxRec_WORK (Import_ID, RECONUM, CMRECNUM, SEQNUMBR, CHEKBKID, TRXTYPE, DOCNUMBR, TRXDATE, DepAmt, TRXAMNT, DSCRIPTN, ClrdAmt, clearedate, RANKINGVALUE, LinkID, ACTINDX) VALUES
    ('', 5, 101, 101, 'FIRST', 1, 'D1001', '2024-01-05', 500, 0, 'Customer deposit', 500, '1900-01-01', 1, 0, 0),
    ('', 5, 102, 102, 'FIRST', 3, '1002', '2024-01-06', 0, 300, 'Acme Supplies', 300, '1900-01-01', 1, 0, 0),
    ('', 5, 103, 103, 'FIRST', 3, '1003', '2024-01-20', 0, 75, 'Office supplies', 0, '1900-01-01', 0, 0, 0),
    ('', 5, 0, 1, 'FIRST', 104, 'SVC0124', '2024-01-31', 0, 20, 'Service charge', 20, '1900-01-01', 1, 0, 7),
    ('', 6, 201, 201, 'SECOND', 3, '2001', '2024-01-10', 0, 50, 'Payroll', 50, '1900-01-01', 1, 1, 0)
INSERT INTO TWO_BankTrxImports_WORK (Import_ID, CHEKBKID, SEQNUMBR, TRXTYPESTRING, DOCNUMBR, TRXDATE, DepAmt, TRXAMNT, DSCRIPTN, LinkID, ReconStat, RANKINGVALUE) VALUES
    ('IMP1', 'FIRST', 1, 'DEP', 'D1001', '2024-01-05', 500, 0, 'Customer deposit', 0, 1, 1),
    ('IMP1', 'FIRST', 2, 'CHK', '1002', '2024-01-08', 0, 300, 'Acme Supplies', 0, 1, 1),
    ('IMP1', 'FIRST', 3, 'DEC', 'SVC0124', '2024-01-31', 0, 20, 'Service charge', 0, 1, 1),
    ('IMP2', 'SECOND', 1, 'CHK', '2001', '2024-01-12', 0, 50, 'Payroll', 1, 1, 1)
INSERT INTO TWO_BankTrxMatching_TEMP (LinkID, RECONUM, RCRDTYPE, GPSequenceNumber, BankSequenceNumber) VALUES
    (1, 5, 1, 101, 1), (2, 5, 1, 102, 2), (3, 5, 1, 1, 3), (1, 6, 1, 201, 1)
INSERT INTO TWO04905 (EmailDictionaryID, EmailCardID, RPRTNAME, Default_Report, DSCRIPTN, Email_Document, EmailDocumentFormat, EmailMessageID, Auto_Send_Email, Auto_Export, Crystal_Report_Type, Crystal_Source_File, Crystal_Destination_File) VALUES
    (7096, '*', 'DepositsOverShort', 0, 'Deposits over/short', 0, 4, '', 0, 1, 5, '', '@DEST@')
GO
