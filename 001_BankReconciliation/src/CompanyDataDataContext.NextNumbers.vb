' Extends the LINQ to SQL data context with helpers that look up existing rows and work out the
' next free identifier for reconciliation data: import history, note indexes, link IDs, document
' numbers, history versions and sequence numbers. Most helpers first call an existence check and
' throw when nothing would match, then query the mapped tables. The note index helper works on a
' separate cloned connection and a stored procedure instead of the context's tables. The document
' number helper reads and advances a stored counter and saves it right away through SubmitChanges.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq
Imports System.Linq.Expressions
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.SqlTypes
Imports System.Data.Common
Imports EvtaNex

Partial Public Class CompanyDataDataContext
    Inherits System.Data.Linq.DataContext

    Public Function getBankTrxImportHistByImportID(ByVal nImportID As String, ByVal nCheckbookID As String) As IEnumerable(Of TWO_BankTrxImports_HIST)

        Dim _result As IEnumerable(Of TWO_BankTrxImports_HIST)
        Try
            ' The existence check runs now, but the query below is deferred and only runs against
            ' the database when the caller enumerates the result.
            If Not existsBankTrxImportsHistByImportID(nImportID.Trim, nCheckbookID.Trim) Then
                Throw New ApplicationException("This would result in an empty record set")
            End If
            _result = (From r In Me.TWO_BankTrxImports_HISTs _
                         Where r.Import_ID = nImportID.Trim AndAlso _
                         r.CHEKBKID = nCheckbookID.Trim _
                         Select r)

        Catch ex As Exception
            Throw ex
        End Try

        Return _result
    End Function

    Function getNextNoteIndex(ByVal nCompanyDatabase As String, ByVal nConnClass As Connection) As Integer
        Dim _nextNoteIndex As Integer
        Try
            ' Works on a clone of the connection settings, so switching the database below leaves
            ' the caller's connection object unchanged.
            Using _connClone As Connection = DirectCast(nConnClass.Clone, Connection)
                Using _connection As SqlConnection = Sql.SqlHelper.CreateSqlConnection(_connClone, True, False)
                    If _connection.State = ConnectionState.Closed Then _connection.Open()
                    ' The company lookup and the stored procedure are run against the system
                    ' database, not the company database.
                    _connection.ChangeDatabase(nConnClass.SysDatabase)
                    ' The procedure call needs the server session ID of this same open connection,
                    ' so the command further down must reuse it.
                    Dim _iSqlSessionId As Integer = Sql.SqlHelper.SqlExecuteQuery(Of Integer)(_connection, _connection.State, _connClone.SysDatabase, "SELECT @@SPID", 30).SingleOrDefault
                    ' Single quotes in the database name are doubled so the name stays one string
                    ' literal inside the built SQL.
                    Dim _sCompanyId As Integer = Sql.SqlHelper.SqlExecuteQuery(Of Integer)(_connection, _connection.State, nConnClass.SysDatabase, String.Format("SELECT CMPANYID FROM SY01500 WHERE INTERID = '{0}'", nCompanyDatabase.Trim.Replace("'", "''")), 30).SingleOrDefault
                    ' With no session ID the procedure is skipped and 0 is returned as "no index".
                    If _iSqlSessionId = 0 Then Return 0
                    Dim strSpName As String = "smGetNextNoteIndex"
                    Using _command As SqlCommand = _connection.CreateCommand
                        _command.CommandText = strSpName
                        _command.CommandType = CommandType.StoredProcedure

                        Dim parmCompanyId As SqlParameter = _command.Parameters.AddWithValue("@I_sCompanyID", _sCompanyId)
                        Dim parmSQLSessionId As SqlParameter = _command.Parameters.AddWithValue("@I_iSQLSessionID", _iSqlSessionId)
                        Dim parmNewIndex As SqlParameter = _command.Parameters.AddWithValue("@O_mNoteIndex", 0)
                        Dim parmResultCode As SqlParameter = _command.Parameters.AddWithValue("@O_iErrorState", SqlDbType.Text)
                        _command.Parameters.AddWithValue("@result", 0).Direction = ParameterDirection.ReturnValue
                        parmNewIndex.Direction = ParameterDirection.Output
                        parmCompanyId.Direction = ParameterDirection.Input
                        parmResultCode.Direction = ParameterDirection.Output
                        parmSQLSessionId.Direction = ParameterDirection.Input
                        _command.ExecuteNonQuery()
                        ' The new index is read only from the output parameter; the return value
                        ' and error state are registered but not checked.
                        _nextNoteIndex = CType(parmNewIndex.Value, Integer)
                        Return _nextNoteIndex
                    End Using
                End Using
            End Using


        Catch ex As NullReferenceException
            _nextNoteIndex = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Marked obsolete with error set to True, so any call to it fails to compile.
    ''' </summary>
    <Obsolete("Use the DataModel.Max()", True)> _
    Function getNextBankTrxRecSeqnumber(ByVal nCheckbookID As String, ByVal nReconNum As Decimal) As Integer
        Dim _temp As Integer 'Verifies temp bank agains CM Trx
        Dim _hist As Integer
        Dim _cmTrx As Integer = 0 'Verifies CM against all 

        Try
            '+++++++++++++VERIFY AGAINST CM TRX
            If (From t In Me.CM20501s Where t.CHEKBKID = nCheckbookID.Trim AndAlso t.RECONUM = nReconNum Select t.DSTSQNUM).Count > 0 Then
                ' The next CM number is one SEQUENCE_NUMBER step past the highest distribution
                ' sequence for this checkbook and reconciliation.
                _cmTrx = (From t In Me.CM20501s Where t.CHEKBKID = nCheckbookID.Trim AndAlso t.RECONUM = nReconNum Select t.DSTSQNUM).Max + SEQUENCE_NUMBER
            Else
                _cmTrx = SEQUENCE_NUMBER
            End If
            '++++++++++++++VERIFY AGAINS TEMP Bank
            If existsBankTrxRecords(nCheckbookID.Trim, nReconNum) Then
                If getBankTrxRecords(nCheckbookID.Trim, nReconNum).Where(Function(t) t.TRXTYPE < 101).Count > 0 Then
                    ' Left at 0 when rows exist but none has TRXTYPE below 101.
                    _temp = Convert.ToInt32(getBankTrxRecords(nCheckbookID.Trim, nReconNum).Where(Function(t) t.TRXTYPE < 101).Select(Function(t) t.CMRECNUM).Max)
                End If
            Else
                _temp = 0
            End If

            If existsBankTrxRecords(nCheckbookID, nReconNum) Then
                If getBankTrxRecords(nCheckbookID.Trim, nReconNum).Where(Function(t) t.TRXTYPE >= 101).Count > 0 Then
                    _hist = getBankTrxRecords(nCheckbookID.Trim, nReconNum).Where(Function(t) t.TRXTYPE >= 101).Select(Function(t) t.SEQNUMBR).Max + SEQUENCE_NUMBER
                Else
                    _hist = 1
                End If
            Else
                _hist = 1
            End If

            ' The result is the largest of three candidates: the highest CMRECNUM of TRXTYPE below
            ' 101 plus one step, the highest history SEQNUMBR plus one step (or 1), and the CM
            ' candidate.
            _hist = Math.Max(_temp + SEQUENCE_NUMBER, _hist)
            Return Math.Max(_hist, _cmTrx)

        Catch ex As Exception
            Throw ex
        End Try
    End Function


    Function getNextLinkID(ByVal nReconum As Integer) As Integer
        Try
            If existsReconLinkRecords(nReconum) Then
                ' One above the highest link ID for this reconciliation: with links 1, 2 and 5 the
                ' next is 6, so gaps are not reused.
                Return (From l In Me.TWO_BankTrxMatching_TEMPs Where l.RECONUM = nReconum Select l.LinkID).Max + 1
            Else
                Return 1
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Function getNextReconDocumentNumber(ByVal nCMTrxType As Short) As String
        Dim _nextNumber As Integer
        Dim _docAbrev As String
        Try
            If Not existsCMTrxType(nCMTrxType) Then
                Throw New Exception("This would result in an empty data set.")
            End If
            Dim _setupKey As Decimal
            _setupKey = 0.00000
            If existsCMSetup(_setupKey) AndAlso existsCMTrxType(nCMTrxType) Then
                _docAbrev = (From t In getCMTrxType(nCMTrxType) Select t.DOCABREV.Trim).SingleOrDefault
                _nextNumber = 0
                ' Each matching setup row hands out its current NXTNUM and is advanced and saved
                ' at once; with several rows the value from the last one is used.
                For Each _cmSetup In From c In getCMSetup(_setupKey) Select c
                    _nextNumber = _cmSetup.NXTNUM
                    _cmSetup.NXTNUM += 1
                    Me.SubmitChanges()
                Next

                ' The number is zero-padded so abbreviation plus digits make 12 characters: "BT"
                ' with 57 gives "BT0000000057". A longer number is not cut.
                Return _docAbrev.Trim & CType(_nextNumber, String).PadLeft(12 - _docAbrev.Trim.Length, "0"c)
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Function getNextHistoryReconVersion(ByVal nCheckbookID As String, ByVal nReconum As Decimal) As String
        Try
            If Not existsBankTrxRecords(nCheckbookID, nReconum) Then
                Throw New ApplicationException("This would result in an empty record set.")
            End If
            ' The existence guard checks bank transaction records, while the version is taken from
            ' the history table, so this can still be empty.
            Dim _versionNumber As String = (From h In Me.TWO_BankTrxRec_HISTs Where h.CHEKBKID = nCheckbookID.Trim AndAlso h.RECONUM = nReconum Select h.VersionNumber).Max

            If String.IsNullOrEmpty(_versionNumber) Then
                ' With no version yet stored, the starting VERSION_NUMBER is returned instead of
                ' an incremented one.
                Return VERSION_NUMBER
            End If
            _versionNumber = [Shared].Common.IncrementDecrementStringValue(_versionNumber, True)
            Return _versionNumber

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Function existsCM20200(ByVal _cmrecnum As Decimal)
        Return (From r In Me.CM20200s _
                                Where r.CMRECNUM = _cmrecnum _
                                Select r.CMRECNUM).Count > 0
    End Function

    Function getCM20200PaidToRcvdFrom(ByVal _cmrecnum As Decimal) As String
        If existsCM20200(_cmrecnum) Then
            ' SingleOrDefault throws if more than one row shares this CMRECNUM.
            Return (From r In Me.CM20200s _
                            Where r.CMRECNUM = _cmrecnum _
                            Select r.paidtorcvdfrom).SingleOrDefault
        Else
            Throw New DataException("Recordset would result in empty recordset")
        End If
    End Function
End Class
