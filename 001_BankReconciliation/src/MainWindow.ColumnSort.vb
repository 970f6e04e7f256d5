' Declares identifiers for the transaction columns on MainWindow, plus a plain record holding one
' column's header text, sort sequence number, current sort direction and column index.
Imports Configurator
Imports System.Data.SqlClient
Imports DevComponents.DotNetBar
Imports System.Xml.Serialization
Imports System.Data.Linq
Imports TWUT = EvtaNex.Transactions
Imports EvtaNex.Shared.ControlExtensions
Imports EzBankRec.DataModel.Controllers
Imports EzBankRec.DataModel
Imports DevComponents.DotNetBar.SuperGrid
Imports EvtaNex.Shared.DataGridViewExtensions
Imports EzBankRec.BankFormatter

Partial Class MainWindow

#Region " Enumerations "
    ''' <summary>
    ''' Members take values from 0 in declaration order, so TrxFlag is 0 and TrxLinkID is 10;
    ''' reordering them changes every value after the moved member.
    ''' </summary>
    Public Enum ColumnHeaderNames
        TrxFlag
        TrxType
        TrxCMRecNum
        TrxDate
        TrxDocNumber
        TrxDescription
        TrxDepositAmount
        TrxPmtAmount
        TrxMarked
        TrxSeqNumber
        TrxLinkID
    End Enum
#End Region 'Enumerations

End Class

Class ColumnSort
    Public Property HeaderName As String
    Public Property SortSequence As Short
    Public Property CurrentSortState As System.Windows.Forms.SortOrder
    Public Property ColumnNumber As Integer
End Class
