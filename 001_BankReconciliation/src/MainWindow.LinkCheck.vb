Imports System.Xml.XPath
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices

Imports EvtaNex
Imports EvtaNex.EzBankRec.Common
Imports EvtaNex.EzBankRec.DataModel
Imports EvtaNex.CustomControls
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar.Rendering
Imports System.Resources
Imports System.Threading
Imports System.Linq.Expressions
Imports EvtaNex.EzBankRec
Imports EvtaNex.EzBankRec.ConfigProcessor
Imports EvtaNex.GPAddIn.Controls

Partial Friend Class MainWindow

    Inherits RibbonForm

    ''' <summary>
    ''' For one checkbook and reconciliation number, drops temporary match rows that name a bank line the
    ''' checkbook no longer has, bank-only rows whose bank line does not carry their link ID (one-sided
    ''' ledger rows, bank sequence number 0, stay) and rows whose bank
    ''' line and ledger record carry different link IDs, then zeroes the link fields of the linked bank lines
    ''' and ledger records whose link no temporary match row of the reconciliation carries any more;
    ''' lines of intact links keep theirs. Returns True on success; any failure is rethrown.
    ''' </summary>
    Friend Function CheckLinkRecords(nCheckbookID As String, nReconNum As Decimal) As Boolean

        Try

            Try

                Using conn As Connection = DirectCast(ConnCls.Clone, Connection)

                    Using _db As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(conn.SecuredConnectionString))

                        _db.CommandTimeout = conn.TimeOut
                        conn.dbConnect(_db)

                        ' Rows naming a bank line the checkbook no longer has, and bank-only rows (ledger sequence
                        ' number 0) whose bank line does not carry their link ID (a Reload or an import replaced
                        ' the lines), are dropped; one-sided ledger rows (bank sequence number 0) stay.
                        _db.TWO_BankTrxMatching_TEMPs.DeleteAllOnSubmit(
                            _db.TWO_BankTrxMatching_TEMPs.Where(Function(l) l.RECONUM = nReconNum AndAlso l.BankSequenceNumber <> 0).ToList() _
                               .Where(Function(l) Not If(_db.getBankTrxImportsWork(nCheckbookID, CInt(l.BankSequenceNumber)), New TWO_BankTrxImports_WORK() {}) _
                                                      .Any(Function(b) l.GPSequenceNumber <> 0 OrElse b.LinkID = l.LinkID)))
                        _db.SubmitChanges()

                        If _db.existsBankTrxImportsWork(nCheckbookID.Trim) AndAlso
                           _db.existsBankTrxRecords(nCheckbookID.Trim, nReconNum) Then

                            ' This count covers temporary match rows of every reconciliation
                            ' number, not only nReconNum.
                            If _db.TWO_BankTrxMatching_TEMPs.Select(Function(l) l.LinkID).Count > 0 Then

                                Dim gpLinks = (From l In _db.TWO_BankTrxMatching_TEMPs
                                               Where l.RECONUM = nReconNum
                                               Select l).Join(_db.getBankTrxRecords(nCheckbookID.Trim, nReconNum),
                                                              Function(l) l.GPSequenceNumber,
                                                              Function(gp) gp.CMRECNUM,
                                                              Function(l, gp) New With {l.LinkID, .GPSeq = gp.CMRECNUM, .GPLink = gp.LinkID})

                                ' SEQNUMBR is converted to Decimal so that it joins against
                                ' BankSequenceNumber.
                                Dim bkLinks = (From l In _db.TWO_BankTrxMatching_TEMPs
                                               Where l.RECONUM = nReconNum
                                               Select l).Join(_db.getBankTrxImportsWork(nCheckbookID.Trim),
                                                              Function(l) l.BankSequenceNumber,
                                                              Function(bk) CDec(bk.SEQNUMBR),
                                                              Function(l, bk) New With {l.LinkID, .BKSeq = bk.SEQNUMBR, .BKLink = bk.LinkID})

                                ' Pairs the ledger side and the bank side that share a temporary
                                ' LinkID. A pair whose BKLink and GPLink differ points at two
                                ' different records.
                                Dim keyLinks = gpLinks.Join(bkLinks,
                                                            Function(g) g.LinkID,
                                                            Function(b) b.LinkID,
                                                            Function(g, b) New With {b.LinkID, b.BKLink, b.BKSeq, g.GPLink, g.GPSeq})

                                If keyLinks.Count > 0 Then

                                    ' Only mismatched pairs are deleted. Rows whose two sides
                                    ' agree stay in the temporary table.
                                    For Each resetLinkID In keyLinks.Where(Function(_reset) _reset.BKLink <> _reset.GPLink) _
                                                                    .Select(Function(_reset) _reset.LinkID)
                                        Dim candidates = _db.TWO_BankTrxMatching_TEMPs.Where(Function(l) l.LinkID = resetLinkID And l.RECONUM = nReconNum)
                                        If candidates.Count > 0 Then
                                            _db.TWO_BankTrxMatching_TEMPs.DeleteAllOnSubmit(candidates)
                                            ' Each link's deletion is saved on its own, so
                                            ' deletions already submitted remain if a later one
                                            ' fails.
                                            _db.SubmitChanges()
                                        End If
                                    Next

                                End If

                            End If

                        End If

                        ' This reset runs even when the cleanup above was skipped because either
                        ' side had no records.
                        If _db.existsBankTrxImportsWork(nCheckbookID.Trim) Then

                            ' Lines with a broken link are reset. Distinct on SEQNUMBR resets each
                            ' sequence number once, even when several rows share it.
                            For Each bk In _db.getBankTrxImportsWork(nCheckbookID.Trim) _
                                              .Where(Function(r) r.LinkID <> 0) _
                                              .Select(Function(r) r) _
                                              .Where(AddressOf _db.existsBankTrxImportsWork) _
                                              .Select(Function(b) New With {b.SEQNUMBR}).Distinct

                                For Each i In _db.getBankTrxImportsWork(nCheckbookID.Trim, bk.SEQNUMBR)
                                    i.LinkID = 0
                                    i.RANKINGVALUE = 0
                                    i.ReconStat = CByte(RowState.Unknown)
                                    ' Every row is saved as soon as it changes, not once at the
                                    ' end.
                                    _db.SubmitChanges()
                                Next

                            Next

                        End If
                        If _db.existsBankTrxRecords(nCheckbookID, nReconNum) Then

                            ' Only ledger records with TRXTYPE below 101 and a nonzero, broken link
                            ' are reset.
                            For Each g In _db.getBankTrxRecords(nCheckbookID, nReconNum) _
                                             .Where(Function(r) r.TRXTYPE < 101 And r.LinkID <> 0) _
                                             .Select(Function(r) r) _
                                             .Where(AddressOf _db.existsBankTrxRecords) _
                                             .Select(Function(l) New With {l.CMRECNUM}).Distinct

                                For Each k In _db.getBankTrxRecords(nCheckbookID.Trim, g.CMRECNUM, True)

                                    k.LinkID = 0
                                    k.RANKINGVALUE = 0
                                    ' Cleared date and amount are reset along with the link, so no
                                    ' value from the earlier match stays on the record.
                                    k.clearedate = #1/1/1900#
                                    k.ClrdAmt = 0

                                    _db.SubmitChanges()

                                Next

                            Next

                        End If

                        _db.Connection.Close()

                    End Using

                End Using

                Return True

            Catch ex As Exception
                Throw ex
            End Try

        Catch ex As Exception
            Throw ex
        End Try

    End Function

End Class
