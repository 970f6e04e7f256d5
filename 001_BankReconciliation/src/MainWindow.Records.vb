' Provides the record-level operations behind the bank reconciliation window. These include
' unlinking matched entries across the GP and bank list views, finding, reserving and saving the
' open reconciliation header, resetting link and import work rows, and reading company names. Each
' database method clones ConnCls into its own connection, builds a data context from the unsecured
' connection string, and calls dbConnect before querying. The header methods share
' CM20500WindowBuffer: CheckForExistingImport loads it, ReserveReconciliation clears its totals
' and refills it after an insert, and SaveBankRecHeader copies the form into it before writing.
' Every method catches and rethrows, so callers receive the exceptions raised here, including the
' nested types below.
Imports EvtaNex
Imports EvtaNex.EzBankRec
Imports BankReconciliation.DataAccess
Imports EvtaNex.EzBankRec.DataModel
Imports BankReconciliation.DragNDrop
Imports BankReconciliation.BNK
Imports EvtaNex.EzBankRec.Common.Enums
Imports EvtaNex.EzBankRec.Common.Util
Imports CompanyData
Imports System.Data.Linq
Imports BankReconciliation.BankRec
Imports GPCompany
Imports EvtaNex.EzBankRec.Common
Imports EvtaNex.EzBankRec.Common.Exceptions
Imports EvtaNex.EzBankRec.Common.Interfaces

Partial Friend Class MainWindow

    ''' <summary>
    ''' Raised by SaveBankRecHeader with the handler's ErrorMessage when a read, update or insert
    ''' does not return Success.
    ''' </summary>
    Private Class myException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    ''' <summary>
    ''' ArgumentException whose optional parm becomes the parameter name; it defaults to an empty
    ''' string.
    ''' </summary>
    Private Class myDataException
        Inherits ArgumentException

        Public Sub New(message As String, Optional parm As String = "")
            MyBase.New(message, parm)
        End Sub
    End Class

    ''' <summary>
    ''' Forwards each constructor to the library MatchingException, including the overloads that
    ''' carry a Decimal difference. UnMatchLinkedRecords throws it when the two selections do not
    ''' form a single matching link.
    ''' </summary>
    Public Class MatchingException
        Inherits EzBankRec.Common.Exceptions.MatchingException

        Public Sub New()
        End Sub

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(message As String, difference As Decimal)
            MyBase.New(message, difference)
        End Sub

        Public Sub New(message As String, inner As Exception)
            MyBase.New(message, inner)
        End Sub

        Public Sub New(message As String, difference As Decimal, inner As Exception)
            MyBase.New(message, difference, inner)
        End Sub
    End Class

    ''' <summary>
    ''' Signals that link IDs could not be read from a list view selection.
    ''' </summary>
    Public Class LinkingException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub

        Public Sub New(message As String, exception As Exception)
            MyBase.New(message, exception)
        End Sub
    End Class

    ''' <summary>
    ''' Reads the link IDs of the selected items in both list views. It unlinks only when each side
    ''' refers to a single link and the two match. Then every item in either list that carries that
    ''' link is cleared, not just the selected ones, and its cleared amount is written back.
    ''' </summary>
    Public Sub UnMatchLinkedRecords(frm As frmBankRec, checkbookid As String)
        Try
            Dim GPListView = frm.DragNDropListViewGP
            Dim BankListview = frm.DragAndDropListViewBank

            Dim LinkIDsGP As IEnumerable(Of Integer) =
                GPListView.SelectedItems.Cast(Of ListViewItem)().Select(Function(l) l).GetLinkIDs()
            Dim LinkIDsBank As IEnumerable(Of Integer) =
                BankListview.SelectedItems.Cast(Of ListViewItem)().Select(Function(l) l).GetLinkIDs()

            ' A Nothing result from GetLinkIDs means a selection gave no usable link, so the
            ' method stops before changing any item.
            If LinkIDsGP Is Nothing OrElse LinkIDsBank Is Nothing Then
                Throw New LinkingException(Messages.LinkError)
            End If

            ' For example, GP selection {7} with bank selection {7} proceeds, while {7, 9} on
            ' either side, or {7} against {8}, falls through to the MatchingException.
            If Not LinkIDsGP.IsMultiLinkIDs() AndAlso Not LinkIDsBank.IsMultiLinkIDs() AndAlso
                LinkIDsGP.LinkIDsMatch(LinkIDsBank) Then

                ' The check handlers are detached so that unmarking GP items and unchecking bank
                ' items does not fire the form's check events inside the loops. The Finally block
                ' reattaches all four even when an update throws.
                GPListView.RemoveLVCheckedHandler(frm)
                GPListView.RemoveLVCheckHandler(frm)
                BankListview.RemoveLVCheckedHandler(frm)
                BankListview.RemoveLVCheckHandler(frm)

                Try
                ' update parent GP item to None
                For Each lvitem In
                    GPListView.Items.Cast(Of ListViewItem)().Where(Function(l) {l}.GetLinkIDs() IsNot Nothing AndAlso {l}.GetLinkIDs().LinkIDsMatch(LinkIDsGP))
                    ' Each GP item sharing the link is unmarked and gets its cleared amount
                    ' updated on a fresh connection clone. Take(1).SingleOrDefault() passes the
                    ' first link ID, or 0 when the sequence is empty.
                    lvitem.UnMarkGPListViewItem()
                    '  update GLTrxAmount
                    DataAccessHelper.UpdateGPClearedAmounts(CType(ConnCls.Clone(), Connection), lvitem, LinkIDsGP.Take(1).SingleOrDefault(), checkbookid)
                Next

                'update Bank parent item to None
                For Each lvitem In
                    BankListview.Items.Cast(Of ListViewItem)().Where(Function(l) {l}.GetLinkIDs() IsNot Nothing AndAlso {l}.GetLinkIDs().LinkIDsMatch(LinkIDsBank))
                    ' The bank loop also passes the first GP link ID. The LinkIDsMatch check above
                    ' is what ties that ID to these bank items.
                    lvitem.Checked = False
                    'update BankTrxAmount
                    DataAccessHelper.UpdateBKClearedAmounts(CType(ConnCls.Clone(), Connection), lvitem, LinkIDsGP.Take(1).SingleOrDefault(), checkbookid)
                Next

                Finally
                GPListView.AddLVCheckedHandler(frm)
                GPListView.AddLVCheckHandler(frm)
                BankListview.AddLVCheckedHandler(frm)
                BankListview.AddLVCheckHandler(frm)
                End Try

            Else
                Throw New MatchingException(Messages.MatchError)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Returns RECONUM of the open reconciliation for the trimmed checkbook ID, and throws
    ''' ApplicationException when none exists. The existence check runs first so that
    ''' SingleOrDefault is not dereferenced on an empty result. SingleOrDefault still throws if more
    ''' than one open row comes back.
    ''' </summary>
    Friend Function getReconum(nCheckbookID As String) As Decimal
        Try

            Using conn = CType(ConnCls.Clone(), Connection)
                Dim reconum As Decimal = 0

                Using dbContext = New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(conn.SecuredConnectionString))
                    conn.dbConnect(dbContext)
                    If dbContext.existsActiveReconciliation(nCheckbookID.Trim(), ReconciledState.OpenRec) Then
                        reconum =
                            dbContext.getActiveReconciliation(nCheckbookID.Trim(), ReconciledState.OpenRec).SingleOrDefault().RECONUM
                    Else
                        Throw New ApplicationException("No open reconciliation found.")
                    End If

                    dbContext.Connection.Close()
                    Return reconum
                End Using
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Looks up the CM20500 header for the checkbook with Recond 0. When it is found, the cutoff
    ''' balance for nCutOffDate is recalculated and the record is updated. When it is missing, a new
    ''' header is built and inserted. Both paths return True, and any other read result or a failed
    ''' write throws with the handler's ErrorMessage.
    ''' </summary>
    Friend Function ReserveReconciliation(nCheckBookID As String, nCutOffDate As DateTime) As Boolean
        Try
            Using conn = CType(ConnCls.Clone(), Connection)
                Using dbContext = New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(conn.SecuredConnectionString))
                    conn.dbConnect(dbContext)
                    Using myAccess As New CM20500Handler() With {.ConnCls = CType(Me.ConnCls.Clone(), Connection)}
                        '
                        ' Check to see if a Master Record already exists in the CM20500 table.
                        '
                        myAccess.Action = CM20500Handler.Actions.ReadRecord
                        myAccess.CM20500FieldBuffer.CHEKBKID = nCheckBookID
                        myAccess.CM20500FieldBuffer.Recond = 0
                        ' These window buffer totals are zeroed before the read on both paths. An
                        ' existing header therefore also leaves the window buffer with zero
                        ' totals, because the Success branch never reloads it.
                        CM20500WindowBuffer.ClrdDep = 0
                        CM20500WindowBuffer.ClrdDepAmt = 0
                        CM20500WindowBuffer.ClrdPay = 0
                        CM20500WindowBuffer.ClrePayAmt = 0
                        CM20500WindowBuffer.IINADJTOT = 0
                        CM20500WindowBuffer.DECADJTOT = 0
                        CM20500WindowBuffer.CUTOFFBAL = 0
                        CM20500WindowBuffer.OUTDEPTOT = 0
                        CM20500WindowBuffer.OUTPAYTOT = 0
                        Dim nextReconNumber As Integer


                        Select Case myAccess.ReadRecord()
                            Case CM20500Handler.Results.Success
                                ' Only the cutoff balance is recomputed; every other field keeps
                                ' the value that was read.
                                myAccess.CM20500FieldBuffer.CUTOFFBAL = myAccess.calculateCutoffBalance(nCutOffDate)
                                '
                                ' There's already a master record for this Bank Code
                                ' So, we need to update what is really not a "master"
                                ' record. For the moment, we're going to leave it alone.
                                '
                                myAccess.Action = CM20500Handler.Actions.UpdateRecord
                                If myAccess.UpdateRecord() <> CM20500Handler.Results.Success Then
                                    Throw New Exception(myAccess.ErrorMessage)
                                End If
                                Return True
                            Case CM20500Handler.Results.Missing

                                '
                                ' Save the Current data so that when the 
                                ' New Adjustment displays, it's populated
                                ' correctly.
                                '

                                myAccess.getNextReconID(nextReconNumber)
                                ' RECONUM and the fields set after this call are assigned once the
                                ' copy is done, so whatever cloneBuffers placed in them is
                                ' replaced.
                                cloneBuffers(CM20500WindowBuffer, myAccess.CM20500FieldBuffer)

                                myAccess.CM20500FieldBuffer.RECONUM = nextReconNumber

                                ' Create a new note
                                ' note number.
                                myAccess.CM20500FieldBuffer.NOTEINDX = getNextNoteIndex()
                                ' Mark it as "Open".
                                myAccess.CM20500FieldBuffer.RCRDSTTS = 40
                                ' Add the default user ID
                                myAccess.CM20500FieldBuffer.MDFUSRID = conn.User.Trim()
                                ' Now.Date keeps the date and drops the time of day.
                                myAccess.CM20500FieldBuffer.MODIFDT = Now.Date
                                myAccess.CM20500FieldBuffer.CUTOFFBAL = myAccess.calculateCutoffBalance(nCutOffDate)
                                myAccess.Action = CM20500Handler.Actions.InsertRecord

                                If myAccess.InsertRecord() <> CM20500Handler.Results.Success Then
                                    Throw New Exception(myAccess.ErrorMessage)
                                End If

                                ' The arguments run in the reverse order of the earlier
                                ' cloneBuffers call. This carries the inserted values, including
                                ' the new RECONUM and cutoff balance, between the field buffer and
                                ' the window buffer.
                                cloneBuffers(myAccess.CM20500FieldBuffer, CM20500WindowBuffer)

                                Return (True)
                            ' Results other than Success or Missing are read failures.
                            Case Else
                                Throw New Exception(myAccess.ErrorMessage)
                        End Select
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    ''' <summary>
    ''' Determine if there is an active (open) bank reconciliation in process. If there is,
    ''' pull the details
    ''' </summary>
    ''' <param name="nCheckBookID">Check Book ID</param>
    Friend Function CheckForExistingImport(nCheckBookID As String, sender As Object, statusbar As StatusBar) As Boolean
        Try

            ' The brackets let the keyword Continue serve as a variable name.
            Dim [Continue] = False

            Using conn = CType(ConnCls.Clone(), Connection)
                Using dbContext = New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(conn.SecuredConnectionString))
                    conn.dbConnect(dbContext)
                    '
                    ' Check to see if a Master Record already exists in the CM20500 table.
                    '
                    If dbContext.existsActiveReconciliation(nCheckBookID, ReconciledState.OpenRec) Then
                        ' When a reconciliation is open, the window buffer is replaced with the
                        ' stored header and copied into the main window's controls. The sender
                        ' must be a frmBankRec, or CType throws an InvalidCastException.
                        CM20500WindowBuffer =
                            dbContext.getActiveReconciliation(nCheckBookID, ReconciledState.OpenRec).SingleOrDefault()
                        copyFromWindowBufferToWindows(CM20500WindowBuffer, CType(sender, frmBankRec), WindowNames.MainWindow)
                        [Continue] = True
                    Else
                        ' With no open reconciliation the buffer and window stay as they were, and
                        ' False is returned.
                        [Continue] = False
                    End If

                    dbContext.Connection.Close()

                    Return [Continue]
                End Using
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Delegates to the data context, passing the trimmed database name and the cloned connection
    ''' itself.
    ''' </summary>
    Public Function getNextNoteIndex() As Integer
        Try

            Using conn = CType(ConnCls.Clone(), Connection)
                Using dbcontext =
                         New CompanyDataDataContext(
                             Authentication.Security.ConvertToUnsecureString(conn.SecuredConnectionString))
                    conn.dbConnect(dbcontext)
                    Return dbcontext.getNextNoteIndex(conn.Database.Trim(), conn)
                End Using
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Copies the form's values into the window buffer first, so the record read, update or insert
    ''' uses what is on screen. The read keys on the buffer's checkbook ID with Recond 0. The method
    ''' only returns True; any unsuccessful handler result throws myException.
    ''' </summary>
    Friend Function SaveBankRecHeader(sender As Object) As Boolean
        Try

            copyFromWindowToWindowBuffer(CM20500WindowBuffer, CType(sender, frmBankRec), WindowNames.MainWindow)

            Using db As New CM20500Handler() With {.ConnCls = CType(Me.ConnCls.Clone(), Connection)}

            db.Action = CM20500Handler.Actions.ReadRecord
            db.CM20500FieldBuffer.CHEKBKID = CM20500WindowBuffer.CHEKBKID
            db.CM20500FieldBuffer.Recond = 0

            db.Action = CM20500Handler.Actions.ReadRecord

            Select Case db.ReadRecord()
                Case CM20500Handler.Results.Success
                    ' On Success the read record is overwritten from the window buffer before
                    ' the update. The Missing branch makes the same copy before the insert.
                    db.copyToTableBuffer(CM20500WindowBuffer)
                    db.Action = CM20500Handler.Actions.UpdateRecord
                    If db.UpdateRecord() <> CM20500Handler.Results.Success Then
                        Throw (New myException(db.ErrorMessage))
                    End If
                Case CM20500Handler.Results.Missing
                    ' Insert Record
                    db.copyToTableBuffer(CM20500WindowBuffer)
                    db.Action = CM20500Handler.Actions.InsertRecord

                    If db.InsertRecord() <> CM20500Handler.Results.Success Then
                        Throw (New myException(db.ErrorMessage))
                    End If
                Case Else
                    Throw (New myException(db.ErrorMessage))
            End Select
            End Using

            Return (True)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Works on the checkbook chosen in ddlCheckbookID. It removes the link records of its open
    ''' reconciliation, then resets each import work row for that checkbook to an unlinked state.
    ''' </summary>
    Friend Sub deleteAllBankTrxTable(sender As frmBankRec)
        Try
            Using conn = CType(ConnCls.Clone(), Connection)
                '
                ' Cleanup Work File
                '
                Using dbcontext =
                         New CompanyDataDataContext(
                             Authentication.Security.ConvertToUnsecureString(conn.SecuredConnectionString))
                    conn.dbConnect(dbcontext)

                    ' With no open reconciliation, SingleOrDefault yields the default value of
                    ' RECONUM, and the link check below runs with that value.
                    Dim nReconum =
                            dbcontext.getActiveReconciliation(CStr(sender.ddlCheckbookID.SelectedItem), ReconciledState.OpenRec).Select(Function(r) r.RECONUM).SingleOrDefault()

                    If dbcontext.existsReconLinkRecords(nReconum) Then
                        ' deleteLinkRecords takes the number converted with CInt. A False return
                        ' is reported as a DataException naming the recon number.
                        If Not dbcontext.deleteLinkRecords(CInt(nReconum)) Then
                            Throw New DataException("Error when attempting to remove linked records from linked records table for recon number: " & CStr(nReconum))
                        End If
                    End If

                    If dbcontext.existsBankTrxImportsWork(CStr(sender.ddlCheckbookID.SelectedItem)) Then
                        '
                        ' Clean up record from the Bank Transaction Import table
                        '

                        For Each record In dbcontext.getBankTrxImportsWork(CStr(sender.ddlCheckbookID.SelectedItem))
                            ' Each row goes back to RowState.Unknown with LinkID 0. SubmitChanges
                            ' runs inside the loop, so rows handled before a failure are already
                            ' saved.
                            record.ReconStat = CByte(RowState.Unknown)
                            record.LinkID = 0
                            dbcontext.SubmitChanges()
                        Next
                    End If

                    dbcontext.Connection.Close()
                End Using
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the activity text from existsActivity for this checkbook, or Nothing when it is null
    ''' or empty. An empty string result is turned into Nothing. existsActivity is called a second
    ''' time to produce the returned value.
    ''' </summary>
    Friend Function existsCheckbookActivity(nCheckbookID As String) As String
        Try
            Using conn = CType(ConnCls.Clone(), Connection)
                Using dbcontext =
                         New CompanyDataDataContext(
                             Authentication.Security.ConvertToUnsecureString(conn.SecuredConnectionString))
                    conn.dbConnect(dbcontext)

                    If Not String.IsNullOrEmpty(dbcontext.existsActivity(WindowType.BankReconciliation, nCheckbookID)) Then
                        Return (dbcontext.existsActivity(WindowType.BankReconciliation, nCheckbookID))
                    End If
                    Return (Nothing)
                End Using
            End Using
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ' existsMarkedCM20200Records
    ' 
    ' Purpose: See if there are any records that are linked or partially linked.
    '
    Friend Function existsMarkedCM20200Records(nCheckbookID As String) As Boolean
        ' Stays False unless an open reconciliation exists and the data context reports marked
        ' CM20200 records for its RECONUM.
        Dim nResultBuffer As Boolean = False
        Try

            Using conn = CType(ConnCls.Clone(), Connection)
                Using dbContext = New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(conn.SecuredConnectionString))
                    conn.dbConnect(dbContext)
                    '
                    ' Check to see if a Master Record already exists in the CM20500 table.
                    '
                    If dbContext.existsActiveReconciliation(nCheckbookID.Trim(), ReconciledState.OpenRec) Then
                        ' The open reconciliation's RECONUM scopes the marked-record query,
                        ' together with the trimmed checkbook ID.
                        Dim reconum = dbContext.getActiveReconciliation(nCheckbookID.Trim(), ReconciledState.OpenRec).SingleOrDefault().RECONUM

                        If dbContext.existsMarkedCM20200Records(nCheckbookID.Trim(), reconum) Then
                            nResultBuffer = True
                        Else
                            nResultBuffer = False
                        End If

                    Else
                        nResultBuffer = False
                    End If

                    dbContext.Connection.Close()
                End Using
            End Using

            Return nResultBuffer

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Fills a CompanyCls on a cloned connection and returns its Name.
    ''' </summary>
    Public Function getCompanyName() As String
        Try
            Dim cm = New CompanyCls() With {.ConnCls = CType(Me.ConnCls.Clone(), Connection)}

            cm.Populate()

            Return (cm.Name)

        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the trimmed CMPNYNAM of each SY01500 row as an array typed as Array.
    ''' </summary>
    Public Function FillCompanyList() As Array
        Try
            Dim myList = New List(Of String)()

            Using Conn = CType(ConnCls.Clone(), Connection)
                ' The clone's Database is switched to SysDatabase before the context is built, so
                ' SY01500s is read from the system database. The company database held by ConnCls
                ' is not changed.
                Conn.Database = ConnCls.SysDatabase

                Using dbcontext = New DynamicsDataContext(
                    Authentication.Security.ConvertToUnsecureString(Conn.SecuredConnectionString))
                    Conn.dbConnect(dbcontext)
                    myList.Clear()

                    ' Clear runs on a list that is still empty here, so the result holds exactly
                    ' the queried names.
                    myList.AddRange((From c In dbcontext.SY01500s Select c.CMPNYNAM.Trim()).ToArray())

                    dbcontext.Connection.Close()
                End Using
            End Using

            Return myList.ToArray()
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Holds per-item values for list view checks: payment and deposit amounts, sequence number,
    ''' link ID and item index. Each property only reads and writes its backing field.
    ''' </summary>
    Friend Class ListViewValidation
        Public Property PmtAmount As Decimal
            Get
                Return _pmtamount
            End Get
            Set(value As Decimal)
                _pmtamount = value
            End Set
        End Property

        Public Property DepAmount As Decimal
            Get
                Return _depamount
            End Get
            Set(value As Decimal)
                _depamount = value
            End Set
        End Property

        Public Property SequenceNumber As Integer
            Get
                Return _sequencenumber
            End Get
            Set(value As Integer)
                _sequencenumber = value
            End Set
        End Property
        ''' <summary>
        ''' Backing field of ItemIndex; it is declared among the properties rather than with the
        ''' other fields below.
        ''' </summary>
        Private _itemindex As Integer

        Public Property LinkID As Integer
            Get
                Return _linkid
            End Get
            Set(value As Integer)
                _linkid = value
            End Set
        End Property
        Private _depamount As Decimal
        Private _pmtamount As Decimal
        Private _sequencenumber As Integer
        Private _linkid As Integer

        Public Property ItemIndex As Integer
            Get
                Return _itemindex
            End Get
            Set(value As Integer)
                _itemindex = value
            End Set
        End Property

    End Class
End Class
