-- database: company
-- ECRViewer2010's own tables, in each company database (its CompanyDataDataContext).
-- Columns, types, keys and identities as the entity classes' Column attributes give them.
-- TWO04900, TWO04904 and TWO04905 are also mapped by 001_BankReconciliation (which loads this
-- file too): each is defined here once and holds the columns of both mappings. A column that
-- only one of the two maps has a default, so that a row inserted through the other still fits.

-- TWO_SOP_CrystalBatch (dbDataContext.vb)
CREATE TABLE dbo.TWO_SOP_CrystalBatch (
    BACHNUMB   Char(15) NOT NULL,
    BCHSOURC   Char(15) NOT NULL,
    SOPNUMBE   Char(21) NOT NULL,
    SOPTYPE    SmallInt NOT NULL,
    CUSTNMBR   Char(15) NOT NULL,
    DTAPTHNM   Char(255) NOT NULL,
    DEX_ROW_ID Int NOT NULL IDENTITY,
    PRIMARY KEY (BACHNUMB, BCHSOURC, SOPNUMBE, SOPTYPE, CUSTNMBR)
)
GO

-- SMTP setup: TWO_Email_SETP (003 TWO_Email_SETP.vb, password as SMTP_Password) and
-- TWO_CrystalDocuments_SETP and ..._2015 (001 clsDataLINQ.vb, password as SMTP_Password1)
CREATE TABLE dbo.TWO04900 (
    SETUPKEY           SmallInt NOT NULL,
    CB_UseSMTP         TinyInt NOT NULL,
    SMTP_eMailAddress  Char(61) NOT NULL,
    SMTP_EnableSSL     TinyInt NOT NULL,
    SMTP_Password      Binary(32) NOT NULL DEFAULT 0x00,
    SMTP_Password1     Char(31) NOT NULL DEFAULT '',
    SMTP_PortID        Char(7) NOT NULL,
    SMTP_ServerID      Char(81) NOT NULL,
    SMTP_UserID        Char(61) NOT NULL,
    RG_eInvoiceBilling SmallInt NOT NULL,
    DEX_ROW_ID         Int NOT NULL IDENTITY,
    PRIMARY KEY (SETUPKEY)
)
GO

-- TWO_CrystalRpt_SETP (003 TWO_CrystalRpt_SETP.vb) and TWO_Crystal_Reports_MSTR (001
-- TWO_Crystal_Reports_MSTR.designer.vb), the same columns
CREATE TABLE dbo.TWO04904 (
    RPRTNAME            Char(31) NOT NULL,
    Crystal_Report_Type SmallInt NOT NULL,
    Crystal_Source_File Char(255) NOT NULL,
    DSCRIPTN            Char(31) NOT NULL,
    Default_Output_Type SmallInt NOT NULL,
    DEX_ROW_ID          Int NOT NULL IDENTITY,
    PRIMARY KEY (RPRTNAME)
)
GO

-- TWO_CrystalRpt_MSTR (003 TWO_CrystalRpt_MSTR.vb) and TWO_Crystal_Documents_MSTRs (001
-- TWO_Crystal_Documents_MSTRs.designer.vb, which adds the addresses and Auto_Export)
CREATE TABLE dbo.TWO04905 (
    EmailDictionaryID        SmallInt NOT NULL,
    EmailFromAddress         Char(255) NOT NULL DEFAULT '',
    EmailCardID              Char(25) NOT NULL,
    RPRTNAME                 Char(31) NOT NULL,
    Default_Report           TinyInt NOT NULL,
    DSCRIPTN                 Char(31) NOT NULL,
    Email_Document           TinyInt NOT NULL,
    EmailDocumentFormat      SmallInt NOT NULL,
    EmailMessageID           Char(25) NOT NULL,
    Auto_Send_Email          TinyInt NOT NULL,
    Auto_Export              TinyInt NOT NULL DEFAULT 0,
    Crystal_Report_Type      SmallInt NOT NULL,
    Crystal_Source_File      Char(255) NOT NULL,
    Crystal_Destination_File Char(255) NOT NULL,
    DEX_ROW_ID               Int NOT NULL IDENTITY,
    EmailToAddress           Text NOT NULL DEFAULT '',
    EmailBccAddress          Text NOT NULL DEFAULT '',
    EmailCcAddress           Text NOT NULL DEFAULT '',
    PRIMARY KEY (EmailDictionaryID, EmailCardID, RPRTNAME)
)
GO
