-- database: company
-- The next note index of a company (CompanyDataDataContext.two_sp_getNextNoteIDX / ...IDX2).
-- The ERP keeps it per company in NOTEINDX of SY01500 in the system database DYNAMICS. Each call
-- returns the stored value and leaves it one higher, as copyAdjustmentsToGP does by hand
-- (a stored 41 returns 41 and leaves 42). A company not in SY01500 gives 0 and changes nothing.

-- @dbID: the company's ID (SY01500.CMPANYID).
CREATE PROCEDURE dbo.two_sp_getNextNoteIDX
    @dbID int
AS
BEGIN
    DECLARE @noteIndex int
    SET @noteIndex = 0
    SELECT @noteIndex = NOTEINDX FROM DYNAMICS.dbo.SY01500 WHERE CMPANYID = @dbID
    UPDATE DYNAMICS.dbo.SY01500 SET NOTEINDX = NOTEINDX + 1 WHERE CMPANYID = @dbID
    RETURN @noteIndex
END
GO

-- The same for the company whose database the procedure is called in (SY01500.INTERID).
CREATE PROCEDURE dbo.two_sp_getNextNoteIDX2
AS
BEGIN
    DECLARE @noteIndex int
    SET @noteIndex = 0
    SELECT @noteIndex = NOTEINDX FROM DYNAMICS.dbo.SY01500 WHERE INTERID = DB_NAME()
    UPDATE DYNAMICS.dbo.SY01500 SET NOTEINDX = NOTEINDX + 1 WHERE INTERID = DB_NAME()
    RETURN @noteIndex
END
GO
