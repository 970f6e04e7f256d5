Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports BankReconciliation

Namespace Global.TWO.EzBankRec.FileReader.BAL

    ''' <summary>One statement transaction (STMTTRN) of an OFX file; Type is the bank type code it maps to.</summary>
    Public Class OfxTransaction
        Public Property OfxType As String
        Public Property Type As String
        Public Property DatePosted As Date
        Public Property Amount As Decimal
        Public Property FitID As String
        Public Property CheckNumber As String
        Public Property Name As String
        Public Property Memo As String
    End Class

    ''' <summary>
    ''' Reads the statement transactions of an OFX file and writes them into the bank import work
    ''' table (and its history), as the delimited import does for the canonical file.
    ''' </summary>
    Public NotInheritable Class OfxController

        ' A tag and the text up to the next tag: OFX 1.x SGML leaves leaf elements unclosed.
        Private Shared ReadOnly TagPattern As New Regex("<(/?)([^>\s]+)>([^<]*)")

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The STMTTRN aggregates of an OFX 1.x (SGML) or 2.x (XML) file. TRNTYPE becomes the type
        ''' its mapping names (a type without one is CHK); DTPOSTED is read from its YYYYMMDD, any
        ''' time and zone dropped; TRNAMT is signed (a payment is negative).
        ''' </summary>
        Public Shared Function OfxReader(ByVal mappings As Dictionary(Of String, String), ByVal fileName As String) As List(Of OfxTransaction)
            Dim transactions As New List(Of OfxTransaction)
            Dim trx As OfxTransaction = Nothing
            For Each m As Match In TagPattern.Matches(File.ReadAllText(fileName))
                Dim closing = m.Groups(1).Value = "/"
                Dim tag = m.Groups(2).Value.ToUpperInvariant()
                Dim value = WebUtility.HtmlDecode(m.Groups(3).Value.Trim())
                If tag = "STMTTRN" Then
                    trx = If(closing, Nothing, New OfxTransaction)
                    If trx IsNot Nothing Then transactions.Add(trx)
                ElseIf trx IsNot Nothing AndAlso Not closing Then
                    Select Case tag
                        Case "TRNTYPE"
                            trx.OfxType = value
                            Dim mapped As String = Nothing
                            trx.Type = If(mappings IsNot Nothing AndAlso mappings.TryGetValue(value, mapped), mapped, "CHK")
                        Case "DTPOSTED"
                            trx.DatePosted = Date.ParseExact(value.Substring(0, 8), "yyyyMMdd", CultureInfo.InvariantCulture)
                        Case "TRNAMT"
                            trx.Amount = Decimal.Parse(value.Replace(","c, "."c), NumberStyles.Number, CultureInfo.InvariantCulture)
                        Case "FITID"
                            trx.FitID = value
                        Case "CHECKNUM"
                            trx.CheckNumber = value
                        Case "NAME"
                            trx.Name = value
                        Case "MEMO"
                            trx.Memo = value
                    End Select
                End If
            Next
            If transactions.Count = 0 Then
                Throw New InvalidDataException(String.Format("{0} holds no OFX statement transactions.", fileName))
            End If
            Return transactions
        End Function

        ''' <summary>
        ''' Writes the transactions after the checkbook's lines in TWO_BankTrxImports_WORK, all under
        ''' one Import_ID, and into TWO_BankTrxImports_HIST under the reconciliation's number. A deposit
        ''' goes to DepAmt, a payment to TRXAMNT; the document is the check number, else FITID; the
        ''' description is NAME, else MEMO. All lines are written or none.
        ''' </summary>
        Public Shared Sub OFXEbrWriter(ByVal conn As TWO.Connection.Connection, ByVal settings As OfxSettings, ByVal fileName As String,
                                       ByVal checkbookID As String, ByVal transactions As List(Of OfxTransaction), ByVal reconum As Integer)
            ' The same Import_ID as the delimited import gives its files.
            Dim importID As String = Now.ToString().Replace("/", "").Replace(".", "").Replace(":", "").Replace(" ", "")
            Using db As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(conn.SecuredConnectionString))
                conn.dbConnect(db)
                Dim seqnumbr = db.getNextBankImportsRecSeqnumber(checkbookID)
                For Each t In transactions
                    Dim docnumbr = Left(If(t.CheckNumber, If(t.FitID, String.Empty)), 21)
                    Dim dscriptn = Left(If(t.Name, If(t.Memo, String.Empty)), 31)
                    Dim depAmt = If(t.Amount > 0, t.Amount, 0D)
                    Dim trxAmnt = If(t.Amount < 0, -t.Amount, 0D)
                    db.TWO_BankTrxImports_WORKs.InsertOnSubmit(New TWO_BankTrxImports_WORK With {
                        .Import_ID = importID, .CHEKBKID = checkbookID, .SEQNUMBR = seqnumbr, .TRXTYPESTRING = t.Type,
                        .DOCNUMBR = docnumbr, .TRXDATE = t.DatePosted, .DepAmt = depAmt, .TRXAMNT = trxAmnt, .DSCRIPTN = dscriptn,
                        .LinkID = 0, .ReconStat = CByte(RowState.Unknown), .RANKINGVALUE = 0})
                    db.TWO_BankTrxImports_HISTs.InsertOnSubmit(New TWO_BankTrxImports_HIST With {
                        .Import_ID = importID, .CHEKBKID = checkbookID, .SEQNUMBR = seqnumbr, .RECONUM = reconum, .TRXTYPESTRING = t.Type,
                        .DOCNUMBR = docnumbr, .TRXDATE = t.DatePosted, .DepAmt = depAmt, .TRXAMNT = trxAmnt, .DSCRIPTN = dscriptn,
                        .LinkID = 0, .RANKINGVALUE = 0})
                    seqnumbr += 1
                Next
                db.SubmitChanges()
                db.Connection.Close()
            End Using
        End Sub

    End Class

End Namespace
