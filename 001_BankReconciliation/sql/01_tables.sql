-- database: company
-- BankReconciliation's own tables, in each company database (CompanyDataDataContext).
-- Columns, types, keys and identities as the entity classes' Column attributes give them.
-- TWO04900, TWO04904 and TWO04905 are mapped here and by 003: they are defined once, in
-- 003_ECRViewer2010/sql/01_tables.sql.

-- TWO_BankRec_Trx_Type (CompanyData.vb)
CREATE TABLE dbo.TWO_BankRec_Trx_Types (
    DSCRIPTN      Char(31) NOT NULL,
    CMTrxType     SmallInt NOT NULL,
    TRXTYPESTRING Char(5) NOT NULL,
    DEX_ROW_ID    Int NOT NULL IDENTITY,
    PRIMARY KEY (TRXTYPESTRING)
)
GO

-- The type strings of bank lines (imported files, OFX, 004's formatter) and their CMTrxType.
INSERT INTO dbo.TWO_BankRec_Trx_Types (DSCRIPTN, CMTrxType, TRXTYPESTRING) VALUES
    ('Deposit', 1, 'DEP'),
    ('Receipt', 2, 'REC'),
    ('Check', 3, 'CHK'),
    ('Withdrawal', 4, 'WDL'),
    ('Increase Adjustment', 5, 'INC'),
    ('Decrease Adjustment', 6, 'DEC'),
    ('Transfer', 7, 'XFR')
GO

-- TWO_Import_HDR (EzBankRecDB.designer.vb)
CREATE TABLE dbo.TWO03503 (
    Import_ID         Char(21) NOT NULL,
    RCRDTYPE          SmallInt NOT NULL,
    DTAPTHNM          Char(255) NOT NULL,
    eConnect_Pathname Char(255) NOT NULL,
    Data_Source_Type  SmallInt NOT NULL,
    SkipHeader        TinyInt NOT NULL,
    xmlEORMarker      Char(31) NOT NULL,
    DEX_ROW_ID        Int NOT NULL IDENTITY,
    PRIMARY KEY (Import_ID, RCRDTYPE)
)
GO

-- TWO_Import_MSTR (TWO_Import_MSTR.vb)
CREATE TABLE dbo.TWO03502 (
    Import_ID           Char(21) NOT NULL,
    RCRDTYPE            SmallInt NOT NULL,
    FieldName           Char(79) NOT NULL,
    Field_Number        SmallInt NOT NULL,
    FieldStatus         SmallInt NOT NULL,
    Translated          SmallInt NOT NULL,
    STRNG132            Char(133) NOT NULL,
    Node_ID             Int NOT NULL,
    Node_Type           SmallInt NOT NULL,
    Node_Name           Char(31) NOT NULL,
    Node_Parent_Name    Char(31) NOT NULL,
    Node_Depth          Int NOT NULL,
    DEX_ROW_ID          Int NOT NULL IDENTITY,
    Field_Physical_Name char(31) NOT NULL,
    DataType            SmallInt NOT NULL,
    PRIMARY KEY (Import_ID, RCRDTYPE, FieldName)
)
GO

-- TWO_Virtual_Tables_MSTR (TWO_Virtual_Tables_MSTR.vb)
CREATE TABLE dbo.TWO_Virtual_Tables_MSTR (
    ALIASNAME             Char(15) NOT NULL,
    TABLDESC              Char(51) NOT NULL,
    DTAPTHNM              Char(255) NOT NULL,
    Data_Source_Type      SmallInt NOT NULL,
    SkipHeader            TinyInt NOT NULL,
    Data_Source_Name      Char(41) NOT NULL,
    Use_Nt_Authentication TinyInt NOT NULL,
    Login                 Char(81) NOT NULL,
    PASSWORD              Char(15) NOT NULL,
    Allow_Duplicates      TinyInt NOT NULL,
    TABLTECH              Char(79) NOT NULL,
    DEX_ROW_TS            DateTime NOT NULL,
    DEX_ROW_ID            Int NOT NULL IDENTITY,
    SQL_Statement         Text NOT NULL,
    PRIMARY KEY (ALIASNAME)
)
GO

-- TWO_Virtual_Tables_Field (TWO_Virtual_Tables_Field.vb)
CREATE TABLE dbo.TWO_Virtual_Tables_Field (
    ALIASNAME  Char(15) NOT NULL,
    SEQNUMBR   Int NOT NULL,
    FIELDNAM   Char(31) NOT NULL,
    DEX_ROW_ID Int NOT NULL IDENTITY,
    PRIMARY KEY (ALIASNAME, SEQNUMBR)
)
GO

-- TWO_Tolerances_MSTR (EzBankRecDB.designer.vb)
CREATE TABLE dbo.TWO_Tolerances_MSTR (
    TRXTYPESTRING            Char(5) NOT NULL,
    INT_BankDaysTolerance    SmallInt NOT NULL,
    DLR_BankAmountTolerance  Decimal(19,5) NOT NULL,
    Bank_String_Match        SmallInt NOT NULL,
    Bank_Matching_Rank       SmallInt NOT NULL,
    Bank_Matching_Rank_Numer SmallInt NOT NULL,
    Bank_Matching_Rank_Date  SmallInt NOT NULL,
    DEX_ROW_ID               Int NOT NULL IDENTITY,
    PRIMARY KEY (TRXTYPESTRING)
)
GO

-- TWO_Tolerance_Field (EzBankRecDB.designer.vb)
CREATE TABLE dbo.TWO_Tolerance_Fields (
    Import_ID              Char(21) NOT NULL,
    TRXTYPESTRING          Char(5) NOT NULL,
    RCRDTYPE               SmallInt NOT NULL,
    SEQNUMBR               Int NOT NULL,
    Bank_GP_Field_Name     Char(31) NOT NULL,
    Bank_Bank_Field_Number SmallInt NOT NULL,
    RANKINGVALUE           Decimal(19,5) NOT NULL,
    DEX_ROW_ID             Int NOT NULL IDENTITY,
    TXTFIELD               Text NOT NULL,
    PRIMARY KEY (Import_ID, TRXTYPESTRING, RCRDTYPE, SEQNUMBR)
)
GO

-- TWO_BankTrxImports_WORK (TWO_BankTrxImports_WORK.vb)
CREATE TABLE dbo.TWO_BankTrxImports_WORK (
    Import_ID     Char(21) NOT NULL,
    CHEKBKID      Char(15) NOT NULL,
    SEQNUMBR      Int NOT NULL,
    TRXTYPESTRING Char(5) NOT NULL,
    DOCNUMBR      Char(21) NOT NULL,
    TRXDATE       DateTime NOT NULL,
    DepAmt        Decimal(19,5) NOT NULL,
    TRXAMNT       Decimal(19,5) NOT NULL,
    DSCRIPTN      Char(31) NOT NULL,
    LinkID        Int NOT NULL,
    ReconStat     SmallInt NOT NULL,
    RANKINGVALUE  Decimal(19,5) NOT NULL,
    DEX_ROW_ID    Int NOT NULL IDENTITY,
    PRIMARY KEY (Import_ID, SEQNUMBR)
)
GO

-- TWO_BankTrxImports_HIST (TWO_BankTrxImports_HIST.vb)
CREATE TABLE dbo.TWO_BankTrxImports_HIST (
    Import_ID     Char(21) NOT NULL,
    CHEKBKID      Char(15) NOT NULL,
    SEQNUMBR      Int NOT NULL,
    RECONUM       Decimal(19,5) NOT NULL,
    TRXTYPESTRING Char(5) NOT NULL,
    DOCNUMBR      Char(21) NOT NULL,
    TRXDATE       DateTime NOT NULL,
    DepAmt        Decimal(19,5) NOT NULL,
    TRXAMNT       Decimal(19,5) NOT NULL,
    DSCRIPTN      Char(31) NOT NULL,
    RANKINGVALUE  Decimal(19,5) NOT NULL,
    LinkID        Int NOT NULL,
    DEX_ROW_ID    Int NOT NULL IDENTITY,
    PRIMARY KEY (Import_ID, SEQNUMBR)
)
GO

-- xTWO_BankTrxImports_OPEN (xTWO_BankTrxImports_OPEN.vb)
CREATE TABLE dbo.TWO_BankTrxImports_OPEN (
    Import_ID     Char(21) NOT NULL,
    CHEKBKID      Char(15) NOT NULL,
    SEQNUMBR      Int NOT NULL,
    TRXTYPESTRING Char(5) NOT NULL,
    DOCNUMBR      Char(21) NOT NULL,
    TRXDATE       DateTime NOT NULL,
    DepAmt        Decimal(19,5) NOT NULL,
    TRXAMNT       Decimal(19,5) NOT NULL,
    DSCRIPTN      Char(31) NOT NULL,
    RANKINGVALUE  Decimal(19,5) NOT NULL,
    LinkID        Int NOT NULL,
    DEX_ROW_ID    Int NOT NULL IDENTITY,
    PRIMARY KEY (Import_ID, SEQNUMBR)
)
GO

-- TWO_BankTrxRec_WORK (TWO_BankTrxRec_WORK.vb)
CREATE TABLE dbo.TWO_BankTrxRec_WORK (
    Import_ID    Char(21) NOT NULL,
    RECONUM      Decimal(19,5) NOT NULL,
    CMRECNUM     Decimal(19,5) NOT NULL,
    SEQNUMBR     Int NOT NULL,
    CHEKBKID     Char(15) NOT NULL,
    TRXTYPE      SmallInt NOT NULL,
    DOCNUMBR     Char(21) NOT NULL,
    TRXDATE      DateTime NOT NULL,
    DepAmt       Decimal(19,5) NOT NULL,
    TRXAMNT      Decimal(19,5) NOT NULL,
    DSCRIPTN     Char(31) NOT NULL,
    ClrdAmt      Decimal(19,5) NOT NULL,
    clearedate   DateTime NOT NULL,
    RANKINGVALUE Decimal(19,5) NOT NULL,
    LinkID       Int NOT NULL,
    ACTINDX      Int NOT NULL,
    DEX_ROW_ID   Int NOT NULL IDENTITY,
    PRIMARY KEY (Import_ID, CMRECNUM)
)
GO

-- TWO_BankTrxRec_HIST (TWO_BankTrxRec_HIST.vb)
CREATE TABLE dbo.TWO_BankTrxRec_HIST (
    Import_ID     Char(21) NOT NULL,
    RECONUM       Decimal(19,5) NOT NULL,
    VersionNumber Char(21) NOT NULL,
    CHEKBKID      Char(15) NOT NULL,
    CMRECNUM      Decimal(19,5) NOT NULL,
    SEQNUMBR      Int NOT NULL,
    TRXTYPE       SmallInt NOT NULL,
    DOCNUMBR      Char(21) NOT NULL,
    TRXDATE       DateTime NOT NULL,
    DepAmt        Decimal(19,5) NOT NULL,
    TRXAMNT       Decimal(19,5) NOT NULL,
    DSCRIPTN      Char(31) NOT NULL,
    ClrdAmt       Decimal(19,5) NOT NULL,
    clearedate    DateTime NOT NULL,
    RANKINGVALUE  Decimal(19,5) NOT NULL,
    LinkID        Int NOT NULL,
    ACTINDX       Int NOT NULL,
    DEX_ROW_ID    Int NOT NULL IDENTITY,
    PRIMARY KEY (Import_ID, RECONUM, VersionNumber, CMRECNUM)
)
GO

-- TWO_BankTrxMatching_TEMP (TWO_BankTrxMatching_TEMP.vb)
CREATE TABLE dbo.TWO_BankTrxMatching_TEMP (
    LinkID             Int NOT NULL,
    RECONUM            Decimal(19,5) NOT NULL,
    RCRDTYPE           SmallInt NOT NULL,
    GPSequenceNumber   Decimal(19,5) NOT NULL,
    BankSequenceNumber Decimal(19,5) NOT NULL,
    DEX_ROW_ID         Int NOT NULL IDENTITY,
    PRIMARY KEY (LinkID, RECONUM, GPSequenceNumber, BankSequenceNumber)
)
GO

-- TWO_Activity_MSTR (EzBankRecLinq.vb)
CREATE TABLE dbo.TWO_Activity_MSTR (
    WINTYPE    SmallInt NOT NULL,
    USERID     Char(15) NOT NULL,
    CMPANYID   SmallInt NOT NULL,
    WINDSPNM   Char(53) NOT NULL,
    ACTIVITY   Char(51) NOT NULL,
    DEX_ROW_ID Int NOT NULL IDENTITY,
    PRIMARY KEY (WINTYPE)
)
GO

-- TWO03500 (EzBankRecLinq.vb)
CREATE TABLE dbo.TWO03500 (
    SITENAME                   Char(81) NOT NULL,
    PRODID                     SmallInt NOT NULL,
    REGNKEYS_1                 Char(23) NOT NULL,
    REGNKEYS_2                 Char(23) NOT NULL,
    REGNKEYS_3                 Char(23) NOT NULL,
    REGNKEYS_4                 Char(23) NOT NULL,
    REGNKEYS_5                 Char(23) NOT NULL,
    Registration_Keys_Advanc_1 Char(23) NOT NULL,
    Registration_Keys_Advanc_2 Char(23) NOT NULL,
    Registration_Keys_Advanc_3 Char(23) NOT NULL,
    Registration_Keys_Advanc_4 Char(23) NOT NULL,
    Registration_Keys_Advanc_5 Char(23) NOT NULL,
    DEX_ROW_ID                 Int NOT NULL IDENTITY,
    PRIMARY KEY (SITENAME, PRODID)
)
GO

-- TWO_Window_Settings_MSTR (EzBankRecLinq.vb)
CREATE TABLE dbo.TWO_Window_Settings_MSTR (
    WINNAME       Char(79) NOT NULL,
    FORMNAME      Char(79) NOT NULL,
    USERID        Char(15) NOT NULL,
    FIELDNAM      Char(31) NOT NULL,
    Field_Setting Char(61) NOT NULL,
    DEX_ROW_ID    Int NOT NULL IDENTITY,
    PRIMARY KEY (WINNAME, FORMNAME, USERID, FIELDNAM)
)
GO

