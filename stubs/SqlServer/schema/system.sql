-- database: system
-- Stand-in for the ERP's system database (DYNAMICS): its tables as the project's entity classes map them
-- (columns and types from their Column attributes; every column but the key has a
-- default ('', 0, 1900-01-01) so that seed rows name only what they need; only the tables the code reads), and the ERP
-- procedure smGetNextNoteIndex. Loaded by scripts/sqlserver.sh into the system database.

-- SY01500 (002 SY01500.vb; 001 CompanyDataDataContext.NextNumbers.vb raw SQL)
CREATE TABLE dbo.SY01500 (
  LSTUSRED Char(15) NOT NULL DEFAULT '',
  CREATDDT DateTime NOT NULL DEFAULT '1900-01-01',
  MODIFDT DateTime NOT NULL DEFAULT '1900-01-01',
  CMPANYID SmallInt NOT NULL,
  CMPNYNAM Char(65) NOT NULL DEFAULT '',
  TAXEXMT1 Char(25) NOT NULL DEFAULT '',
  TAXEXMT2 Char(25) NOT NULL DEFAULT '',
  TAXREGTN Char(25) NOT NULL DEFAULT '',
  COPTXSCH Char(15) NOT NULL DEFAULT '',
  COSTXSCH Char(15) NOT NULL DEFAULT '',
  LOCATNNM Char(31) NOT NULL DEFAULT '',
  ADRCNTCT Char(61) NOT NULL DEFAULT '',
  ADDRESS1 Char(61) NOT NULL DEFAULT '',
  ADDRESS2 Char(61) NOT NULL DEFAULT '',
  ADDRESS3 Char(61) NOT NULL DEFAULT '',
  CITY Char(35) NOT NULL DEFAULT '',
  COUNTY Char(61) NOT NULL DEFAULT '',
  STATE Char(29) NOT NULL DEFAULT '',
  ZIPCODE Char(11) NOT NULL DEFAULT '',
  PHONE1 Char(21) NOT NULL DEFAULT '',
  PHONE2 Char(21) NOT NULL DEFAULT '',
  PHONE3 Char(21) NOT NULL DEFAULT '',
  FAXNUMBR Char(21) NOT NULL DEFAULT '',
  USESCRTY TinyInt NOT NULL DEFAULT 0,
  UDCOSTR1 Char(31) NOT NULL DEFAULT '',
  UDCOSTR2 Char(31) NOT NULL DEFAULT '',
  CMPCNTRY Char(61) NOT NULL DEFAULT '',
  NOTEINDX Decimal(19,5) NOT NULL DEFAULT 0,
  PPSFRNUM Char(25) NOT NULL DEFAULT '',
  PPSTAXRT SmallInt NOT NULL DEFAULT 0,
  PPSVNDID Char(15) NOT NULL DEFAULT '',
  VATMODE TinyInt NOT NULL DEFAULT 0,
  LOCATNID Char(15) NOT NULL DEFAULT '',
  INTERID Char(5) NOT NULL DEFAULT '',
  ACSEGSEP Char(1) NOT NULL DEFAULT '',
  SECOPTS Binary(4) NOT NULL DEFAULT 0x00,
  DisplayRegisteredPalette TinyInt NOT NULL DEFAULT 0,
  Company_Options Binary(4) NOT NULL DEFAULT 0x00,
  Vets100CompanyNumber Char(21) NOT NULL DEFAULT '',
  TYPEOFBUSINESS Char(31) NOT NULL DEFAULT '',
  DUNS_Number Char(21) NOT NULL DEFAULT '',
  SICNUMBER Char(15) NOT NULL DEFAULT '',
  GOVCRPID Char(31) NOT NULL DEFAULT '',
  BRNCHNMBR Char(21) NOT NULL DEFAULT '',
  DFLTTXDTLID Char(15) NOT NULL DEFAULT '',
  PurchasesTaxDetailID Char(15) NOT NULL DEFAULT '',
  CCode Char(7) NOT NULL DEFAULT '',
  IVTRFDOCFMT SmallInt NOT NULL DEFAULT 0,
  WORKFLOWENABLED TinyInt NOT NULL DEFAULT 0,
  CrmCredentialsMethod SmallInt NOT NULL DEFAULT 0,
  CrmOrganizationName Char(255) NOT NULL DEFAULT '',
  CrmServiceUrl Char(255) NOT NULL DEFAULT '',
  DEX_ROW_ID Int NOT NULL IDENTITY,
  PRIMARY KEY (CMPANYID)
)
GO

-- SY03500 (001 SY03500.vb)
CREATE TABLE dbo.SY03500 (
  SITENAME Char(81) NOT NULL,
  REGNKEYS_1 Char(23) NOT NULL DEFAULT '',
  REGNKEYS_2 Char(23) NOT NULL DEFAULT '',
  REGNKEYS_3 Char(23) NOT NULL DEFAULT '',
  REGNKEYS_4 Char(23) NOT NULL DEFAULT '',
  REGNKEYS_5 Char(23) NOT NULL DEFAULT '',
  SiteAccountNumber Int NOT NULL DEFAULT 0,
  DEX_ROW_ID Int NOT NULL IDENTITY,
  PRIMARY KEY (SITENAME)
)
GO

-- MC40200 (001 MC40200.vb)
CREATE TABLE dbo.MC40200 (
  CURNCYID Char(15) NOT NULL,
  CURRNIDX SmallInt NOT NULL DEFAULT 0,
  NOTEINDX Decimal(19,5) NOT NULL DEFAULT 0,
  CRNCYDSC Char(31) NOT NULL DEFAULT '',
  CRNCYSYM Char(3) NOT NULL DEFAULT '',
  CNYSYMAR_1 SmallInt NOT NULL DEFAULT 0,
  CNYSYMAR_2 SmallInt NOT NULL DEFAULT 0,
  CNYSYMAR_3 SmallInt NOT NULL DEFAULT 0,
  CYSYMPLC SmallInt NOT NULL DEFAULT 0,
  INCLSPAC TinyInt NOT NULL DEFAULT 0,
  NEGSYMBL SmallInt NOT NULL DEFAULT 0,
  NGSMAMPC SmallInt NOT NULL DEFAULT 0,
  NEGSMPLC SmallInt NOT NULL DEFAULT 0,
  DECSYMBL SmallInt NOT NULL DEFAULT 0,
  DECPLCUR SmallInt NOT NULL DEFAULT 0,
  THOUSSYM SmallInt NOT NULL DEFAULT 0,
  CURTEXT_1 Char(25) NOT NULL DEFAULT '',
  CURTEXT_2 Char(25) NOT NULL DEFAULT '',
  CURTEXT_3 Char(25) NOT NULL DEFAULT '',
  ISOCURRC Char(3) NOT NULL DEFAULT '',
  CURLNGID SmallInt NOT NULL DEFAULT 0,
  DEX_ROW_ID Int NOT NULL IDENTITY,
  PRIMARY KEY (CURNCYID)
)
GO

-- SY04907 (003 EmailFields.vb)
CREATE TABLE dbo.SY04907 (
  EmailSeriesID SmallInt NOT NULL,
  EmailDocumentID SmallInt NOT NULL,
  Field_DictID SmallInt NOT NULL,
  FIELDNAM Char(31) NOT NULL,
  AdditionalFields TinyInt NOT NULL DEFAULT 0,
  HistoryTable Char(31) NOT NULL DEFAULT '',
  OpenTable Char(31) NOT NULL DEFAULT '',
  WorkTable Char(31) NOT NULL DEFAULT '',
  HistOpenColumn Char(31) NOT NULL DEFAULT '',
  WorkColumn Char(31) NOT NULL DEFAULT '',
  Condition Char(51) NOT NULL DEFAULT '',
  DEX_ROW_ID Int NOT NULL IDENTITY,
  PRIMARY KEY (EmailSeriesID, EmailDocumentID, Field_DictID, FIELDNAM)
)
GO

-- smGetNextNoteIndex (the ERP's procedure; 001 CompanyDataDataContext.NextNumbers.vb getNextNoteIndex calls it in the
-- system database with the company's CMPANYID and its session ID). It hands out the company's next note
-- index from SY01500.NOTEINDX and leaves the stored value one higher, as the product's own
-- two_sp_getNextNoteIDX does. An unknown company gives index 0 and error state 1.
CREATE PROCEDURE dbo.smGetNextNoteIndex
    @I_sCompanyID smallint,
    @I_iSQLSessionID int,
    @O_mNoteIndex numeric(19,5) OUTPUT,
    @O_iErrorState int OUTPUT
AS
BEGIN
    SELECT @O_mNoteIndex = 0, @O_iErrorState = 0
    SELECT @O_mNoteIndex = NOTEINDX FROM SY01500 WHERE CMPANYID = @I_sCompanyID
    IF @@ROWCOUNT = 0
    BEGIN
        SELECT @O_iErrorState = 1
        RETURN 1
    END
    UPDATE SY01500 SET NOTEINDX = NOTEINDX + 1 WHERE CMPANYID = @I_sCompanyID
    RETURN 0
END
GO
