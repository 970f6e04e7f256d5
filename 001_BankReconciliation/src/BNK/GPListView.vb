' Supports the bank reconciliation form, which has two drag-and-drop list views: one for GP rows
' and one for bank rows. Extension methods read and write list view subitems by column name, and
' rows that share a link ID form a linked group. Marking and unmarking set a row's check state and
' image. The form's check handlers can be detached and reattached around programmatic changes.
' DataAccessHelper and DataAccessExtensions then store links in a matching table and push each
' row's marked state to the GP work records or the bank import work records. Each database call
' clones the supplied Connection and opens its own data context, so the caller's connection is
' never disposed here.
Imports System.Data.Linq
Imports System.Data.SqlClient
Imports EvtaNex
Imports EzBankRec.Extensions

Namespace BNK

#Region " Messages "
    ''' <summary>
    ''' Holds user-facing message text shared by the reconciliation screens.
    ''' </summary>
    Public Class Messages

        Public Shared MatchError As String = "Totals do not equal, matching not allowed."
        Public Shared LinkError As String = "Linking error."

    End Class
#End Region

#Region " ListView Extensions "
    Module ListviewExtensions

        <Runtime.CompilerServices.Extension()>
        Public Function GetLinkIDs(lvi As IEnumerable(Of ListViewItem)) As IEnumerable(Of Integer)
            ' Parses each item's TrxLinkID subitem and drops duplicates, so items spread over one
            ' link ID give a one-element list. Materialising with ToList fixes the result at call
            ' time.
            Return lvi.Select(Function(l) [Shared].Common.ToInt(l.SubItems(MainWindow.ColumnHeaderNames.TrxLinkID.ToString).Text)).Distinct.ToList
        End Function

        <Runtime.CompilerServices.Extension()>
        Public Function GetAtLeastOnItemIndexFromListViews(lv1 As DragNDrop.DragAndDropListView, lv2 As DragNDrop.DragAndDropListView) As Integer

            ' Uses the second selected item, SelectedItems(1), and only when more than one item is
            ' selected. A single selection in either view falls through to 0.
            If lv1.SelectedItems.Count > 1 Then
                Return lv1.SelectedItems(1).Index
            ElseIf lv2.SelectedItems.Count > 1 Then
                Return lv2.SelectedItems(1).Index
            Else
                Return 0
            End If

        End Function

        <Runtime.CompilerServices.Extension()>
        Public Sub MarkGPListViewItem(ByRef lvi As ListViewItem)
            If lvi IsNot Nothing Then
                ' Rows whose type parses to 101 or higher are adjustment types and keep their
                ' current check and image.
                If Not lvi.SubItems(MainWindow.ColumnHeaderNames.TrxType.ToString).Text.Trim.ToTrxTypesGPLV.IsAdjustmentType Then

                    ' Setting Checked raises the list view's ItemCheck and ItemChecked events. The
                    ' Remove/Add handler helpers below let callers detach the form's handlers
                    ' around such programmatic changes.
                    lvi.Checked = True

                    lvi.ImageIndex = EvtaNex.eImageIndex.Reconed
                    lvi.Text = CStr(EvtaNex.eImageIndex.Reconed)

                End If
            End If

        End Sub

        <Runtime.CompilerServices.Extension()>
        Public Sub UnMarkGPListViewItem(ByRef lvi As ListViewItem)
            If lvi IsNot Nothing Then
                ' Adjustment rows (type 101 and up) are left untouched when unmarking, mirroring
                ' MarkGPListViewItem.
                If Not lvi.SubItems(MainWindow.ColumnHeaderNames.TrxType.ToString).Text.Trim.ToTrxTypesGPLV.IsAdjustmentType Then

                    ' Only the check state and image are reset here; the item's Text set by
                    ' MarkGPListViewItem is not changed back.
                    lvi.Checked = False

                    lvi.ImageIndex = EvtaNex.eImageIndex.UnReconed

                End If
            End If

        End Sub

        <Runtime.CompilerServices.Extension()>
        Public Sub RemoveLVCheckHandler(lv As DragNDrop.DragAndDropListView, frm As frmBankRec)

            ' Picks the handler by comparing control names with the form's two list views. A list
            ' view with any other name is left unchanged. This applies to all four handler
            ' helpers.
            If lv.Name = frmBankRec.DragNDropListViewGP.Name Then
                RemoveHandler lv.ItemCheck, AddressOf frm.DragNDropListViewGP_ItemCheck
            ElseIf lv.Name = frmBankRec.DragAndDropListViewBank.Name Then
                RemoveHandler lv.ItemCheck, AddressOf frm.DragAndDropListViewBank_ItemCheck
            End If
        End Sub

        <Runtime.CompilerServices.Extension()>
        Public Sub RemoveLVCheckedHandler(lv As DragNDrop.DragAndDropListView, frm As frmBankRec)

            If lv.Name = frmBankRec.DragNDropListViewGP.Name Then
                RemoveHandler lv.ItemChecked, AddressOf frm.DragNDropListViewGP_ItemChecked
            ElseIf lv.Name = frmBankRec.DragAndDropListViewBank.Name Then
                RemoveHandler lv.ItemChecked, AddressOf frm.DragAndDropListViewBank_ItemChecked
            End If
        End Sub

        <Runtime.CompilerServices.Extension()>
        Public Sub AddLVCheckHandler(lv As DragNDrop.DragAndDropListView, frm As frmBankRec)

            If lv.Name = frmBankRec.DragNDropListViewGP.Name Then
                AddHandler lv.ItemCheck, AddressOf frm.DragNDropListViewGP_ItemCheck
            ElseIf lv.Name = frmBankRec.DragAndDropListViewBank.Name Then
                AddHandler lv.ItemCheck, AddressOf frm.DragAndDropListViewBank_ItemCheck
            End If
        End Sub

        <Runtime.CompilerServices.Extension()>
        Public Sub AddLVCheckedHandler(lv As DragNDrop.DragAndDropListView, frm As frmBankRec)

            If lv.Name = frmBankRec.DragNDropListViewGP.Name Then
                AddHandler lv.ItemChecked, AddressOf frm.DragNDropListViewGP_ItemChecked
            ElseIf lv.Name = frmBankRec.DragAndDropListViewBank.Name Then
                AddHandler lv.ItemChecked, AddressOf frm.DragAndDropListViewBank_ItemChecked
            End If
        End Sub

        <Runtime.CompilerServices.Extension()>
        Public Sub ColorListSubItems(lvItems As IEnumerable(Of ListViewItem),
                                     nColorList As List(Of Integer),
                                     nLinkID As Integer,
                                     nColor As System.Drawing.Color)
            ' The list is cleared first, so afterwards it holds only the indexes of the items
            ' coloured in this call.
            nColorList.Clear()
            For Each lvi As ListViewItem In lvItems
                ' Writes the link ID with thousands grouping, so 1234 is shown as 1,234 under a
                ' culture that groups with commas.
                lvi.SubItems(MainWindow.ColumnHeaderNames.TrxLinkID.ToString).Text = String.Format("{0:#,##0}", nLinkID)
                nColorList.Add(lvi.Index)
                lvi.BackColor = nColor
                ' Each subitem gets the colour too, so the whole row shows it, not only the first
                ' column.
                For Each subItem As ListViewItem.ListViewSubItem In lvi.SubItems
                    subItem.BackColor = nColor
                Next
            Next

        End Sub

        ''' <summary>
        ''' <list type="bullet">  
        ''' <item>Colors the currently selected items</item>
        ''' <item>Increases the font of the linked items, these items also contain the currently selected items whose color is modified in previous method call </item>
        ''' </list>
        ''' </summary>
        ''' <param name="nListview">The listview control the selections reside in</param>
        ''' <param name="lvLinkedItems">List view items containing a range of linked items.</param>
        ''' <param name="nColor"></param>
        <Runtime.CompilerServices.Extension()>
        Public Sub ColorFocusedSelections(nListview As DragNDrop.DragAndDropListView,
                                          lvLinkedItems As IEnumerable(Of ListViewItem),
                                          nColor As System.Drawing.Color)


            ' Joins the selected items to the linked items on the TrxSeqNumber column, parsed as
            ' Integer. Only selected rows that appear in the linked set yield an index. A
            ' non-numeric sequence text throws during the cast.
            Dim SelectedIndicies = From sel As ListViewItem In nListview.SelectedItems.Cast(Of Object)()
                                   Join col In lvLinkedItems
                                   On CType(sel.SubItems(MainWindow.ColumnHeaderNames.TrxSeqNumber.ToString).Text, Integer) _
                                   Equals CType(col.SubItems(MainWindow.ColumnHeaderNames.TrxSeqNumber.ToString).Text, Integer)
                                   Select col.Index

            Dim lst = SelectedIndicies.ToList

            ' Walks the selection again and bolds each subitem, at 8 points in its existing font
            ' family, for rows found by the join.
            For Each itm As ListViewItem In From _itm As ListViewItem In nListview.SelectedItems.Cast(Of Object)() Select _itm
                If lst.Contains(itm.Index) Then
                    For Each lvsi As ListViewItem.ListViewSubItem In itm.SubItems
                        Dim nsize As Single = 8.0F
                        lvsi.Font = New System.Drawing.Font(lvsi.Font.FontFamily,
                                                                    nsize,
                                                                    System.Drawing.FontStyle.Bold)

                    Next
                End If
            Next

        End Sub

        <Runtime.CompilerServices.Extension()>
        Public Function GetLinkedLVItems(ByVal linkID As Integer,
                                         lv As DragNDrop.DragAndDropListView) As IEnumerable(Of ListViewItem)
            ' Returns a lazy sequence: the list view is filtered each time the result is
            ' enumerated. Every item's TrxLinkID text must convert to Integer or enumeration
            ' throws.
            Return lv.Items.Cast(Of Object).Select(Function(lvi) CType(lvi, ListViewItem)).Where(Function(lvi) CType(lvi.SubItems(MainWindow.ColumnHeaderNames.TrxLinkID.ToString).Text, Integer) = linkID).Select(Function(lvi) lvi)
        End Function

        <Runtime.CompilerServices.Extension()>
        Public Function IsAdjustmentType(ByVal type As Short) As Boolean

            ' 101 is the first adjustment type value, so 100 returns False and 101 returns True.
            If type >= 101 Then
                Return True
            Else
                Return False
            End If

        End Function

        <Runtime.CompilerServices.Extension()>
        Public Function IsAdjustmentType(ByVal type As GPListView.TrxTypesGPLV) As Boolean

            ' Same threshold as the Short overload, compared on the enum's underlying value.
            If type >= 101 Then
                Return True
            Else
                Return False
            End If

        End Function

        <Runtime.CompilerServices.Extension()>
        Public Sub SetLinkIDofSelectedItems(ByVal linkID As Integer, lv As DragNDrop.DragAndDropListView)

            'Set the link id
            For Each lvi As ListViewItem In lv.SelectedItems

                ' Nothing for an Integer is 0, so only selected rows whose parsed link ID is 0
                ' receive linkID. Rows already linked keep their existing ID.
                If [Shared].Common.ToInt(lvi.SubItems(MainWindow.ColumnHeaderNames.TrxLinkID.ToString).Text) = Nothing Then
                    lvi.SubItems(MainWindow.ColumnHeaderNames.TrxLinkID.ToString).Text = linkID.ToString("#,##0")
                End If

            Next

        End Sub

        <Runtime.CompilerServices.Extension()>
        Public Function IsMultiLinkIDs(ByVal l As IEnumerable(Of Integer)) As Boolean

            ' An empty list or a single ID both return False; only two or more distinct-looking
            ' entries count as multiple.
            If l.Count > 1 Then Return True
            Return False

        End Function

        <Runtime.CompilerServices.Extension()>
        Public Function LinkIDsMatch(l1 As IEnumerable(Of Integer), l2 As IEnumerable(Of Integer)) As Boolean

            ' Checks one direction only: l1 {1} against l2 {1, 2} returns True, while l1 {1, 2}
            ' against l2 {1} returns False.
            If l1.Except(l2).Count > 0 Then Return False

            Return True

        End Function

        <Runtime.CompilerServices.Extension()>
        Public Function ToTrxTypesGPLV(ByVal lvtype As String) As GPListView.TrxTypesGPLV
            ' Enum.Parse accepts either a member name or a numeric string and throws
            ' ArgumentException for text that matches neither.
            Return [Enum].Parse(GetType(GPListView.TrxTypesGPLV), lvtype)
        End Function

    End Module
#End Region

#Region " DataAccess Extension "
    ''' <summary>
    ''' Data-access helpers that work on a cloned Connection and a CompanyData context.
    ''' </summary>
    Module DataAccessExtensions
        <Runtime.CompilerServices.Extension()>
        Public Function ConvertTrxTypeStr(nTrxTypeStr As String, connCls As Connection) As Short
            Try
                ' The clone is disposed at the end of the Using block, leaving the caller's
                ' connection untouched.
                Using tmpConn = CType(connCls.Clone, Connection)
                    Using cdb As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(tmpConn.SecuredConnectionString))
                        tmpConn.dbConnect(cdb)
                        If cdb.existsBankTrxType(nTrxTypeStr) Then
                            ' SingleOrDefault throws if the lookup returns more than one row.
                            Return cdb.getBankTrxType(nTrxTypeStr).SingleOrDefault.CMTrxType.ToDravonixBankTrxType.ToTrxType
                        Else
                            ' Nothing converts to 0 for a Short, so an unknown type string returns
                            ' 0.
                            Return Nothing
                        End If

                    End Using
                End Using
            Catch ex As Exception
                Throw ex
            End Try

        End Function

        <Runtime.CompilerServices.Extension()>
        Public Function LogWrite(ByVal parm As String)
            ' Appends parm as a single line to a fixed text file, opening and closing the writer
            ' on every call.
            Dim sw As New IO.StreamWriter("i:\temp\drag.txt", True)
            sw.WriteLine(parm)

            sw.Close()
            sw.Dispose()
        End Function

        ''' <summary>
        ''' Records a GP-to-bank link in the matching table. It takes Decimal keys, and linkId and
        ''' reconNum are converted with CInt.
        ''' </summary>
        Public Sub LinkRecords(ByVal connClass As Connection,
                               ByVal linkId As Decimal,
                               ByVal reconNum As Decimal,
                               ByVal gpSequenceNumber As Decimal,
                               ByVal bankSequenceNumber As Decimal)

            Using tmpConn As Connection = CType(connClass.Clone, Connection)
                Using cdb As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(tmpConn.SecuredConnectionString))

                    cdb.Connection.Open()
                    ' Switches the opened connection to the clone's database before any query
                    ' runs.
                    cdb.Connection.ChangeDatabase(tmpConn.Database)

                    ' An existing identical link ends the method without inserting, so repeated
                    ' calls add no duplicate row. The Using blocks still dispose the context and
                    ' connection on this exit.
                    If cdb.existsLinkRecords(CInt(linkId), CInt(reconNum), gpSequenceNumber, bankSequenceNumber) Then
                        Exit Sub
                    End If

                    ' CInt rounds to the nearest even integer, so a linkId of 2.5 is stored as 2.
                    Dim bnkTrx As New TWO_BankTrxMatching_TEMP With {.LinkID = CInt(linkId),
                                                                    .RECONUM = reconNum,
                                                                    .GPSequenceNumber = gpSequenceNumber,
                                                                    .BankSequenceNumber = bankSequenceNumber,
                                                                    .RCRDTYPE = 0}

                    cdb.TWO_BankTrxMatching_TEMPs.InsertOnSubmit(bnkTrx)
                    cdb.SubmitChanges()

                    cdb.Connection.Close()

                End Using
            End Using

        End Sub

    End Module
#End Region

#Region " DataAccessHelper "
    ''' <summary>
    ''' Shared database routines that write link rows and cleared state for GP and bank list view
    ''' items.
    ''' </summary>
    Public Class DataAccessHelper

        ''' <summary>
        ''' Same behaviour as the module's LinkRecords, but it takes Integer keys, so no rounding
        ''' happens before the insert.
        ''' </summary>
        Public Shared Sub LinkRecords(ByVal connClass As Connection,
                                  ByVal linkId As Integer,
                                  ByVal reconNum As Integer,
                                  ByVal gpSequenceNumber As Integer,
                                  ByVal bankSequenceNumber As Integer)

            Using tmpConn As Connection = CType(connClass.Clone, Connection)
                Using cdb As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(tmpConn.SecuredConnectionString))

                    cdb.Connection.Open()
                    cdb.Connection.ChangeDatabase(tmpConn.Database)

                    ' Skips the insert when this exact link already exists.
                    If cdb.existsLinkRecords(linkId, reconNum, gpSequenceNumber, bankSequenceNumber) Then
                        Exit Sub
                    End If

                    Dim bnkTrx As New TWO_BankTrxMatching_TEMP With {.LinkID = linkId,
                                                                    .RECONUM = reconNum,
                                                                    .GPSequenceNumber = gpSequenceNumber,
                                                                    .BankSequenceNumber = bankSequenceNumber,
                                                                    .RCRDTYPE = 0}

                    cdb.TWO_BankTrxMatching_TEMPs.InsertOnSubmit(bnkTrx)
                    cdb.SubmitChanges()

                    cdb.Connection.Close()

                End Using
            End Using

        End Sub

        ''' <summary>
        ''' Pushes a GP row's marked state to its TWO_BankTrxRec_WORK record, located by checkbook
        ''' and CM record number.
        ''' </summary>
        Public Shared Sub UpdateGPClearedAmounts(connClass As Connection,
                                                 lvi As ListViewItem,
                                                 linkID As Integer,
                                                 checkbookid As String)

            Using tmpConn As Connection = CType(connClass.Clone, Connection)

                ' Reads the row's values from its subitems. Each CType throws if the cell text
                ' does not convert, before any database work starts.
                Dim co = New With
                    {.LinkID = CType(lvi.SubItems(MainWindow.ColumnHeaderNames.TrxLinkID.ToString).Text, Integer),
                     .CMRecordeNumber = CType(lvi.SubItems(MainWindow.ColumnHeaderNames.TrxCMRecNum.ToString).Text, Decimal),
                     .DepAmount = CType(lvi.SubItems(MainWindow.ColumnHeaderNames.TrxDepositAmount.ToString).Text, Decimal),
                     .PmtAmount = CType(lvi.SubItems(MainWindow.ColumnHeaderNames.TrxPmtAmount.ToString).Text, Decimal),
                     .Marked = lvi.Checked}

                Using cdb As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(tmpConn.SecuredConnectionString))
                    tmpConn.dbConnect(cdb)

                    ' This new instance is replaced by the fetched record when one exists;
                    ' otherwise nothing is saved.
                    Dim bt As New TWO_BankTrxRec_WORK


                    ''check existence
                    If cdb.existsBankTrxRecords(checkbookid, co.CMRecordeNumber, True) Then

                        ' SingleOrDefault requires at most one matching work record.
                        bt = cdb.getBankTrxRecords(checkbookid, co.CMRecordeNumber, True).SingleOrDefault

                        If co.Marked Then
                            ' The cleared amount is deposit plus payment. A row showing deposit
                            ' 150.00 and payment 0 clears 150.00.
                            bt.ClrdAmt = co.DepAmount + co.PmtAmount
                            bt.clearedate = Now.Date
                            ' 5 marks the record as linked, per the original inline note.
                            bt.RANKINGVALUE = 5      '(LINKED RCRD)
                        Else
                            ' Only non-adjustment types (below 101) lose their cleared amount and
                            ' get the 1/1/1900 date. Adjustment records keep both but still lose
                            ' the ranking value.
                            If bt.TRXTYPE < 101 Then
                                bt.ClrdAmt = Nothing
                                bt.clearedate = #1/1/1900#
                            End If
                            bt.RANKINGVALUE = Nothing
                        End If

                        ' Commits only the changes made to the fetched record.
                        cdb.SubmitChanges()

                    End If

                    cdb.Connection.Close()

                End Using
            End Using

        End Sub

        ''' <summary>
        ''' Pushes a bank row's marked state to its TWO_BankTrxImports_WORK record, located by
        ''' checkbook and the row's sequence number.
        ''' </summary>
        Public Shared Sub UpdateBKClearedAmounts(connClass As Connection,
                                                 lvi As ListViewItem,
                                                 linkID As Integer,
                                                 checkbookid As String)

            Using tmpConn As Connection = CType(connClass.Clone, Connection)

                ' Parses the row's subitems up front. A non-numeric sequence number or amount
                ' throws here.
                Dim co = New With
                    {.LinkID = CType(lvi.SubItems(MainWindow.ColumnHeaderNames.TrxLinkID.ToString).Text, Integer),
                     .SequenceNumber = CType(lvi.SubItems(MainWindow.ColumnHeaderNames.TrxSeqNumber.ToString).Text, Integer),
                     .DepAmount = CType(lvi.SubItems(MainWindow.ColumnHeaderNames.TrxDepositAmount.ToString).Text, Decimal),
                     .PmtAmount = CType(lvi.SubItems(MainWindow.ColumnHeaderNames.TrxPmtAmount.ToString).Text, Decimal),
                     .Marked = lvi.Checked}

                Using cdb As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(tmpConn.SecuredConnectionString))
                    tmpConn.dbConnect(cdb)

                    Dim bkt As New TWO_BankTrxImports_WORK

                    'check existence
                    If cdb.existsBankTrxImportsWork(checkbookid, co.SequenceNumber) Then

                        ' SingleOrDefault requires at most one import work row for this checkbook
                        ' and sequence.
                        bkt = cdb.getBankTrxImportsWork(checkbookid, co.SequenceNumber).SingleOrDefault

                        If co.Marked Then
                            ' Marked rows become Cleared with ranking 5, the same ranking the GP
                            ' side uses for linked records.
                            bkt.ReconStat = CByte(RowState.Cleared)
                            bkt.RANKINGVALUE = 5
                        Else
                            ' Unmarked rows revert to the Unknown state with no ranking value.
                            bkt.ReconStat = CByte(RowState.Unknown)
                            bkt.RANKINGVALUE = Nothing
                        End If

                        cdb.SubmitChanges()

                    End If

                    cdb.Connection.Close()

                End Using
            End Using

        End Sub

    End Class
#End Region

End Namespace
