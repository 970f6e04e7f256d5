-- database: system
-- Stand-in for the ERP's system database (DYNAMICS): its tables as the project's entity classes map them
-- (columns and types from their Column attributes; only the tables the code reads), and the ERP
-- procedure smGetNextNoteIndex. Loaded by scripts/sqlserver.sh into the system database.

-- SY01500 (002 SY01500.vb; 001 CompanyDataDataContext.4.vb raw SQL)
CREATE TABLE dbo.SY01500 (
  LSTUSRED Char(15) NOT NULL,
  CREATDDT DateTime NOT NULL,
  MODIFDT DateTime NOT NULL,
  CMPANYID SmallInt NOT NULL,
  CMPNYNAM Char(65) NOT NULL,
  TAXEXMT1 Char(25) NOT NULL,
  TAXEXMT2 Char(25) NOT NULL,
  TAXREGTN Char(25) NOT NULL,
  COPTXSCH Char(15) NOT NULL,
  COSTXSCH Char(15) NOT NULL,
  LOCATNNM Char(31) NOT NULL,
  ADRCNTCT Char(61) NOT NULL,
  ADDRESS1 Char(61) NOT NULL,
  ADDRESS2 Char(61) NOT NULL,
  ADDRESS3 Char(61) NOT NULL,
  CITY Char(35) NOT NULL,
  COUNTY Char(61) NOT NULL,
  STATE Char(29) NOT NULL,
  ZIPCODE Char(11) NOT NULL,
  PHONE1 Char(21) NOT NULL,
  PHONE2 Char(21) NOT NULL,
  PHONE3 Char(21) NOT NULL,
  FAXNUMBR Char(21) NOT NULL,
  USESCRTY TinyInt NOT NULL,
  UDCOSTR1 Char(31) NOT NULL,
  UDCOSTR2 Char(31) NOT NULL,
  CMPCNTRY Char(61) NOT NULL,
  NOTEINDX Decimal(19,5) NOT NULL,
  PPSFRNUM Char(25) NOT NULL,
  PPSTAXRT SmallInt NOT NULL,
  PPSVNDID Char(15) NOT NULL,
  VATMODE TinyInt NOT NULL,
  LOCATNID Char(15) NOT NULL,
  INTERID Char(5) NOT NULL,
  ACSEGSEP Char(1) NOT NULL,
  SECOPTS Binary(4) NOT NULL,
  DisplayRegisteredPalette TinyInt NOT NULL,
  Company_Options Binary(4) NOT NULL,
  Vets100CompanyNumber Char(21) NOT NULL,
  TYPEOFBUSINESS Char(31) NOT NULL,
  DUNS_Number Char(21) NOT NULL,
  SICNUMBER Char(15) NOT NULL,
  GOVCRPID Char(31) NOT NULL,
  BRNCHNMBR Char(21) NOT NULL,
  DFLTTXDTLID Char(15) NOT NULL,
  PurchasesTaxDetailID Char(15) NOT NULL,
  CCode Char(7) NOT NULL,
  IVTRFDOCFMT SmallInt NOT NULL,
  WORKFLOWENABLED TinyInt NOT NULL,
  CrmCredentialsMethod SmallInt NOT NULL,
  CrmOrganizationName Char(255) NOT NULL,
  CrmServiceUrl Char(255) NOT NULL,
  DEX_ROW_ID Int NOT NULL IDENTITY,
  PRIMARY KEY (CMPANYID)
)
GO

-- SY03500 (001 SY03500.vb)
CREATE TABLE dbo.SY03500 (
  SITENAME Char(81) NOT NULL,
  REGNKEYS_1 Char(23) NOT NULL,
  REGNKEYS_2 Char(23) NOT NULL,
  REGNKEYS_3 Char(23) NOT NULL,
  REGNKEYS_4 Char(23) NOT NULL,
  REGNKEYS_5 Char(23) NOT NULL,
  SiteAccountNumber Int NOT NULL,
  DEX_ROW_ID Int NOT NULL IDENTITY,
  PRIMARY KEY (SITENAME)
)
GO

-- MC40200 (001 MC40200.vb)
CREATE TABLE dbo.MC40200 (
  CURNCYID Char(15) NOT NULL,
  CURRNIDX SmallInt NOT NULL,
  NOTEINDX Decimal(19,5) NOT NULL,
  CRNCYDSC Char(31) NOT NULL,
  CRNCYSYM Char(3) NOT NULL,
  CNYSYMAR_1 SmallInt NOT NULL,
  CNYSYMAR_2 SmallInt NOT NULL,
  CNYSYMAR_3 SmallInt NOT NULL,
  CYSYMPLC SmallInt NOT NULL,
  INCLSPAC TinyInt NOT NULL,
  NEGSYMBL SmallInt NOT NULL,
  NGSMAMPC SmallInt NOT NULL,
  NEGSMPLC SmallInt NOT NULL,
  DECSYMBL SmallInt NOT NULL,
  DECPLCUR SmallInt NOT NULL,
  THOUSSYM SmallInt NOT NULL,
  CURTEXT_1 Char(25) NOT NULL,
  CURTEXT_2 Char(25) NOT NULL,
  CURTEXT_3 Char(25) NOT NULL,
  ISOCURRC Char(3) NOT NULL,
  CURLNGID SmallInt NOT NULL,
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
  AdditionalFields TinyInt NOT NULL,
  HistoryTable Char(31) NOT NULL,
  OpenTable Char(31) NOT NULL,
  WorkTable Char(31) NOT NULL,
  HistOpenColumn Char(31) NOT NULL,
  WorkColumn Char(31) NOT NULL,
  Condition Char(51) NOT NULL,
  DEX_ROW_ID Int NOT NULL IDENTITY,
  PRIMARY KEY (EmailSeriesID, EmailDocumentID, Field_DictID, FIELDNAM)
)
GO

-- smGetNextNoteIndex (the ERP's procedure; 001 CompanyDataDataContext.4.vb getNextNoteIndex calls it in the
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
