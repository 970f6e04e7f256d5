' Seeds default bank-reconciliation tolerance rows and queries the imported bank transaction work
' table, as part of CompanyDataDataContext. initToleranceSetup goes through each import ID that
' has no tolerance setup. For every transaction type it adds a default master row where that type
' lacks one, then makes sure the import ID and type pair has its three match fields through
' createToleranceMasterFields, which writes each row with createToleranceMasterField. Inserts run
' inside TransactionScopes and are submitted on this context, so any other pending changes on it
' are saved with them. The remaining methods are existence tests and deferred queries over
' TWO_BankTrxImports_WORKs, keyed by checkbook, sequence, link ID or import ID.
Imports System.Data.SqlClient
Imports System.Data.Linq.SqlClient
Imports EvtaNex.Logging


Partial Public Class CompanyDataDataContext
    Inherits System.Data.Linq.DataContext

    ''' <summary>
    '''  Initializes those accounts with an EZ BankRec trx tolerance setup
    ''' </summary>
    ''' <param name="importid">Import ID </param>
    ''' <returns></returns>
    Public Function initToleranceSetup(importid As String, nListOfImportIDs As List(Of String), myConnCls As TWO.Connection.Connection) As Integer
        Try
            ' A second context is built from the connection class's secured string, connected, and
            ' switched to this context's database name; the loop below reads and writes through
            ' Me.
            Using _cdb = New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(myConnCls.SecuredConnectionString))
                myConnCls.dbConnect(_cdb)

                _cdb.Connection.ChangeDatabase(Me.Connection.Database)

                For Each nImportID In nListOfImportIDs

                    ' Import IDs are trimmed for lookups, and any ID that already has a tolerance
                    ' setup is skipped entirely.
                    If Not Me.existsToleranceSetup(nImportID.Trim) Then
                        Dim _TrxTypes = From t In Me.TWO_BankRec_Trx_Types
                                        Select t
                        For Each _Trx In _TrxTypes
                            ' Master existence is tested by transaction type alone, so one master
                            ' row per type serves every import ID, while field rows are keyed by
                            ' import ID and type.
                            If Me.existsToleranceMaster(_Trx.TRXTYPESTRING.Trim) Then
                            Else
                                Using lTransSCope As New System.Transactions.TransactionScope()
                                    Dim _nTolMSTR As New TWO_Tolerances_MSTR
                                    ' Table defaults are loaded first so the explicit tolerance
                                    ' and rank values below override them.
                                    Utilities.loadTblDefaults(_nTolMSTR)

                                    _nTolMSTR.TRXTYPESTRING = _Trx.TRXTYPESTRING.Trim
                                    _nTolMSTR.INT_BankDaysTolerance = 0
                                    _nTolMSTR.DLR_BankAmountTolerance = 0
                                    _nTolMSTR.Bank_String_Match = 1
                                    _nTolMSTR.Bank_Matching_Rank = 3
                                    _nTolMSTR.Bank_Matching_Rank_Date = 3
                                    _nTolMSTR.Bank_Matching_Rank_Numer = 3


                                    ' The insert is only queued; createToleranceMasterField calls
                                    ' SubmitChanges on this same context, so the master row and
                                    ' the first field row are written together inside this scope.
                                    Me.TWO_Tolerances_MSTRs.InsertOnSubmit(_nTolMSTR)
                                    If Not Me.existsToleranceMasterFields(nImportID.Trim, _Trx.TRXTYPESTRING.Trim, BankToleranceRecordTypes.MasterRecord) Then
                                        Try
                                            Me.createToleranceMasterFields(nImportID.Trim, _Trx.TRXTYPESTRING.Trim, 0)
                                        Catch ex As Exception
                                            ' Disposing the scope without Complete rolls back the
                                            ' master row and any field rows written so far before
                                            ' the error propagates.
                                            lTransSCope.Dispose()
                                            Throw ex
                                        End Try
                                    End If

                                    MyBase.SubmitChanges()

                                    lTransSCope.Complete()
                                End Using
                            End If

                            ' Reached also for types whose master already existed, so every type
                            ' ends with field rows for this import ID.
                            If Not Me.existsToleranceMasterFields(nImportID.Trim, _Trx.TRXTYPESTRING.Trim, BankToleranceRecordTypes.MasterRecord) Then
                                createToleranceMasterFields(nImportID, _Trx.TRXTYPESTRING.Trim, 0)
                            End If
                        Next
                    End If
                Next
            End Using

            ' Returns 0 on success; every failure arrives as an exception instead.
            Return 0
        Catch ex As System.ApplicationException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Makes sure the date, amount and document-number match fields exist for one import ID, type
    ''' and record type within one transaction; fields already stored are left as they are.
    ''' </summary>
    Public Sub createToleranceMasterFields(nImportID As String, nTrxType As String, nToleranceType As Integer)
        Try
            Using lTransSCope As New System.Transactions.TransactionScope()
                Dim nTheList As New List(Of String) From {"TRX Date", "TRX Amount", "Document Number"}
                Dim nSequence As Integer = 0
                Dim nGPFieldName As String = String.Empty
                Dim nBankFieldNumber_Virtual As Integer = 0
                Dim nFallBackNumber As Short = 1

                For Each nEntry In nTheList
                    ' The sequence advances even for skipped entries, so each entry's sequence
                    ' depends only on its position: the third entry always gets 3 ×
                    ' SEQUENCE_NUMBER.
                    nSequence += SEQUENCE_NUMBER
                    If Not Me.existsToleranceMasterField(nImportID, nTrxType.Trim, nToleranceType, nSequence) Then
                        ' GENERIC uses the entry text as the GP field name and numbers only the
                        ' fields it creates: if only "Document Number" is missing, it gets bank
                        ' field 1.
                        If nImportID = "GENERIC" Then
                            nGPFieldName = nEntry.Trim
                            nBankFieldNumber_Virtual = nFallBackNumber
                            nFallBackNumber += 1
                        Else
                            ' Entry text maps to a GP field name, which maps to a virtual field
                            ' number; a missed key makes TryGetValue set Nothing or 0, which
                            ' createToleranceMasterField rejects with an ArgumentException,
                            ' rolling back the whole scope.
                            getMappingFields(nImportID, ddlImportTypes.BNKREC_IMPORTS_WORK).TryGetValue(nEntry.Trim, nGPFieldName)
                            getImportIDVirtualFieldsDic(nImportID, ddlImportTypes.BNKREC_IMPORTS_WORK).TryGetValue(nGPFieldName, nBankFieldNumber_Virtual)
                        End If

                        If Me.createToleranceMasterField(nImportID, nTrxType, nToleranceType, nSequence, nGPFieldName, nBankFieldNumber_Virtual) <> 0 Then
                            lTransSCope.Dispose()
                            Throw New ApplicationException("Error saving Tolerance Field Record")
                        End If
                    End If
                Next

                ' With the default Required option, this scope joins one already open in
                ' initToleranceSetup, so the rows commit only when the outer scope completes.
                lTransSCope.Complete()
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function createToleranceMasterField(nImportID As String, nTrxType As String, nToleranceType As Integer,
                                               nSequence As Integer, nGpFieldName As String, nBankFieldNumber As Integer) As Integer
        Try

            ' For an Integer, Nothing equals 0, so this test rejects only zero; negative numbers
            ' pass.
            If nBankFieldNumber = 0 OrElse nBankFieldNumber = Nothing Then
                Throw New ArgumentException("Bank Field Number is invalid.", "nBankFieldNumber")
            End If

            If String.IsNullOrEmpty(nGpFieldName) Then
                Throw New ArgumentException("GP Fieldname cannot be empty", "nGpFieldName")
            End If

            If String.IsNullOrEmpty(nTrxType) Then
                Throw New ArgumentException("Transaction Type cannot be empty", "nTrxType")
            End If

            ' As with the field number, only a zero sequence is rejected here.
            If nSequence = 0 OrElse nSequence = Nothing Then
                Throw New ArgumentException("Sequence # is out of range", "nSequence")
            End If

            If nBankFieldNumber <> 0 AndAlso nBankFieldNumber <> Nothing Then
                ' nImportID is stored unvalidated and untrimmed, while the GP field name is
                ' trimmed.
                Dim nInsert As New TWO_Tolerance_Field
                nInsert.Import_ID = nImportID
                nInsert.TRXTYPESTRING = nTrxType
                nInsert.Bank_GP_Field_Name = nGpFieldName.Trim
                nInsert.RCRDTYPE = nToleranceType
                nInsert.SEQNUMBR = nSequence
                nInsert.Bank_Bank_Field_Number = nBankFieldNumber

                nInsert.TXTFIELD = String.Empty
                Me.TWO_Tolerance_Fields.InsertOnSubmit(nInsert)

                ' Submits at once, together with any other changes queued on this context, such as
                ' the master row from initToleranceSetup.
                Me.SubmitChanges()
            End If

            Return 0

        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' 'BankTrxImports_WORK TABLE
    ''' </summary>
    ''' <param name="nCheckbookID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function existsBankTrxImportsWork(ByVal nCheckbookID As String) As Boolean
        ' Take 1 stops the count at one row, making this a cheap existence test; only the argument
        ' is trimmed, not the column.
        If (From b In Me.TWO_BankTrxImports_WORKs
         Where b.CHEKBKID = nCheckbookID.Trim Select b.CHEKBKID Take 1).Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same test, narrowed to one sequence number within the checkbook.
    ''' </summary>
    Public Function existsBankTrxImportsWork(ByVal nCheckbookID As String, ByVal nSequenceNumber As Integer) As Boolean
        If (From b In Me.TWO_BankTrxImports_WORKs
         Where b.CHEKBKID = nCheckbookID.Trim AndAlso b.SEQNUMBR = nSequenceNumber Select b.CHEKBKID Take 1).Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' True when the bank line's link is broken: no TWO_BankTrxMatching_TEMP row of its checkbook's
    ''' open reconciliation carries its LinkID (CheckLinkRecords resets such lines).
    ''' </summary>
    Public Function existsBankTrxImportsWork(ByVal nRecord As TWO_BankTrxImports_WORK) As Boolean
        ' nRecord and its CHEKBKID must be non-null; only reconciliations of that checkbook still
        ' in the Unreconciled state are searched.
        Return (From l In Me.TWO_BankTrxMatching_TEMPs Join r In Me.CM20500s On l.RECONUM Equals r.RECONUM
                Where r.CHEKBKID = nRecord.CHEKBKID.Trim AndAlso r.Recond = ReconciledState.Unreconciled AndAlso l.LinkID = nRecord.LinkID
                Select l.LinkID Take 1).Count = 0
    End Function

    Public Function getBankTrxImportsWork(ByVal nCheckbookID As String) As IEnumerable(Of TWO_BankTrxImports_WORK)
        Logger.WriteLine(String.Format("Starting - {0} Class {1}", Reflection.MethodInfo.GetCurrentMethod.Name, Reflection.MethodInfo.GetCurrentMethod.DeclaringType))

        ' Testing first turns an empty result into an exception; otherwise the query runs a second
        ' time when the caller enumerates it.
        If Me.existsBankTrxImportsWork(nCheckbookID) Then
            ' The query is deferred, so this context must still be open when the caller enumerates
            ' it.
            Return (From b In Me.TWO_BankTrxImports_WORKs
                    Where b.CHEKBKID = nCheckbookID.Trim
                    Select b)
        Else
            Throw New Exception("There where no records found for the query.  Null exception would insue.")
        End If
    End Function

    Public Function getBankTrxImportsWork(ByVal nCheckbookID As String, ByVal nSequenceNumber As Integer) As IEnumerable(Of TWO_BankTrxImports_WORK)

        If Me.existsBankTrxImportsWork(nCheckbookID, nSequenceNumber) Then
            Return (From b In Me.TWO_BankTrxImports_WORKs
                    Where b.CHEKBKID = nCheckbookID.Trim AndAlso b.SEQNUMBR = nSequenceNumber
                    Select b)
        Else
            ' Unlike the checkbook-only overload, a miss returns Nothing, so callers must test for
            ' it before enumerating.
            Return Nothing
        End If


    End Function

    ''' <summary>
    ''' Existence test for one link ID within a checkbook; getBankTrxImportsWorkByLinkID relies on
    ''' it.
    ''' </summary>
    Public Function existsBankTrxImportsWorkByLinkID(ByVal nCheckbookID As String, ByVal nLinkID As Integer) As Boolean
        Try
            If (From t In Me.TWO_BankTrxImports_WORKs
                Where t.CHEKBKID = nCheckbookID.Trim AndAlso t.LinkID = nLinkID
                Select t.LinkID Take 1).Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function getBankTrxImportsWorkByLinkID(ByVal nCheckbookID As String, ByVal nLinkID As Integer) As IEnumerable(Of TWO_BankTrxImports_WORK)
        Try
            ' An empty match raises an ApplicationException rather than returning an empty
            ' sequence.
            If Not Me.existsBankTrxImportsWorkByLinkID(nCheckbookID.Trim, nLinkID) Then

                Throw New ApplicationException("This would result in an emptye result set.")
            End If

            ' Deferred like the other getters; rows are fetched only on enumeration.
            Return (From t In Me.TWO_BankTrxImports_WORKs
                    Where t.CHEKBKID = nCheckbookID.Trim AndAlso t.LinkID = nLinkID
                    Select t)

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Matches on import ID across all checkbooks, trimming only the argument.
    ''' </summary>
    Public Function existsBankTrxImportsWorkByImportID(ByVal nImportID As String) As Boolean
        If (From b In Me.TWO_BankTrxImports_WORKs
         Where b.Import_ID = nImportID.Trim Select b.Import_ID Take 1).Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Narrows the import ID test to one sequence number.
    ''' </summary>
    Public Function existsBankTrxImportsWorkByImportID(ByVal nImportID As String, ByVal nSequenceNumber As Integer) As Boolean
        If (From b In Me.TWO_BankTrxImports_WORKs
         Where b.Import_ID = nImportID.Trim AndAlso b.SEQNUMBR = nSequenceNumber Select b.Import_ID Take 1).Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

End Class
