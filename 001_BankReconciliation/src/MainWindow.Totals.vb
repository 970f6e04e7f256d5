' Fills the reconciliation form's count and amount fields for deposits and checks from one list
' view, then recomputes the differences between the two sides. SetTotals reads four helper
' results: cleared counts, selected counts, cleared totals and selected totals. Each result is a
' sequence of transaction-type and value pairs, and SetTotals writes the deposit and check entries
' into the GP or BK fields.
Imports System.Data.SqlClient
Imports EvtaNex.EzBankRec.DataModel
Imports EvtaNex.EzBankRec.Common
Imports BankReconciliation.ControlConstants
Imports EvtaNex.EzBankRec.BankFormatter
Imports EvtaNex.EzBankRec.CommonReports
Imports EvtaNex.EzBankRec.FileReader
Imports BankReconciliation.ColumnSorter
Imports DevComponents.DotNetBar

Partial Friend Class MainWindow
#Region "Window Functions"
  ''' <summary>
  ''' Only the side named by isGPListView is refreshed; the other side's fields keep whatever values
  ''' they already hold. A caller updating both sides must call this once per list view.
  ''' </summary>
  Friend Sub SetTotals(ByVal listview As DragNDrop.DragAndDropListView, ByVal mainform As frmBankRec, ByVal isGPListView As Boolean)
    Try
      If isGPListView = True Then
        ' SingleOrDefault gives 0 when a helper returns no pair for the type, so an empty list
        ' view shows zero counts and totals. It throws if more than one pair carries the same key.
        mainform.txtClearedItemCountDepGP.Value = (From t As KeyValuePair(Of CMTrxType, Decimal) In ClearedItemsCount(listview) Where t.Key = CMTrxType.Deposit Select t.Value).SingleOrDefault
        mainform.txtClearedItemCountPmtsGP.Value = (From t As KeyValuePair(Of CMTrxType, Decimal) In ClearedItemsCount(listview) Where t.Key = CMTrxType.Check Select t.Value).SingleOrDefault
        mainform.txtSelectedItemCountDepGP.Value = (From t As KeyValuePair(Of CMTrxType, Decimal) In SelectedItemsCount(listview) Where t.Key = CMTrxType.Deposit Select t.Value).SingleOrDefault
        mainform.txtSelectedItemCountPmtsGP.Value = (From t As KeyValuePair(Of CMTrxType, Decimal) In SelectedItemsCount(listview) Where t.Key = CMTrxType.Check Select t.Value).SingleOrDefault
        mainform.txtClearedTotalsPmtsGP.Value = (From t As KeyValuePair(Of CMTrxType, Decimal) In ClearedItemsTotal(listview) Where t.Key = CMTrxType.Check Select t.Value).SingleOrDefault
        mainform.txtClearedTotalsDepGP.Value = (From t As KeyValuePair(Of CMTrxType, Decimal) In ClearedItemsTotal(listview) Where t.Key = CMTrxType.Deposit Select t.Value).SingleOrDefault
        mainform.txtSelectedItemTotalsPmtsGP.Value = (From t As KeyValuePair(Of CMTrxType, Decimal) In SelectedItemsTotal(listview) Where t.Key = CMTrxType.Check Select t.Value).SingleOrDefault
        mainform.txtSelectedItemTotalsDepGP.Value = (From t As KeyValuePair(Of CMTrxType, Decimal) In SelectedItemsTotal(listview) Where t.Key = CMTrxType.Deposit Select t.Value).SingleOrDefault
      Else
        ' Bank fields follow the same pattern as the GP branch above, just assigned in a different
        ' order, so each field still gets the value for its own type.
        mainform.txtClearedItemCountPmtBK.Value = (From t As KeyValuePair(Of CMTrxType, Decimal) In ClearedItemsCount(listview) Where t.Key = CMTrxType.Check Select t.Value).SingleOrDefault
        mainform.txtClearedItemCountDepBK.Value = (From t As KeyValuePair(Of CMTrxType, Decimal) In ClearedItemsCount(listview) Where t.Key = CMTrxType.Deposit Select t.Value).SingleOrDefault
        mainform.txtSelectedItemCountPmtBK.Value = (From t As KeyValuePair(Of CMTrxType, Decimal) In SelectedItemsCount(listview) Where t.Key = CMTrxType.Check Select t.Value).SingleOrDefault
        mainform.txtSelectedItemCountDepBK.Value = (From t As KeyValuePair(Of CMTrxType, Decimal) In SelectedItemsCount(listview) Where t.Key = CMTrxType.Deposit Select t.Value).SingleOrDefault
        mainform.txtClearedTotalsDepBK.Value = (From t As KeyValuePair(Of CMTrxType, Decimal) In ClearedItemsTotal(listview) Where t.Key = CMTrxType.Deposit Select t.Value).SingleOrDefault
        mainform.txtClearedTotalsPmtBK.Value = (From t As KeyValuePair(Of CMTrxType, Decimal) In ClearedItemsTotal(listview) Where t.Key = CMTrxType.Check Select t.Value).SingleOrDefault
        mainform.txtSelectedItemTotalsDepBK.Value = (From t As KeyValuePair(Of CMTrxType, Decimal) In SelectedItemsTotal(listview) Where t.Key = CMTrxType.Deposit Select t.Value).SingleOrDefault
        mainform.txtSelectedItemTotalsPmtBK.Value = (From t As KeyValuePair(Of CMTrxType, Decimal) In SelectedItemsTotal(listview) Where t.Key = CMTrxType.Check Select t.Value).SingleOrDefault
      End If
      ' Differences are always GP minus bank and always use both sides' current field values. For
      ' example, 1,500.00 in GP cleared payments against 1,200.00 in bank cleared payments gives
      ' 300.00, and a GP total lower than the bank total gives a negative result.
      mainform.txtPaymentsDifference.Value = mainform.txtClearedTotalsPmtsGP.Value - mainform.txtClearedTotalsPmtBK.Value
      mainform.txtDepositsDifference.Value = mainform.txtClearedTotalsDepGP.Value - mainform.txtClearedTotalsDepBK.Value
    Catch ex As Exception
      Throw ex
    End Try
  End Sub 'SetTotals
#End Region 'Window Functions
End Class
