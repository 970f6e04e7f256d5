Namespace Global.TWO.EzBankRec.DataModel.Models

''' <summary>
''' Holds one reconciliation's settings with no checks, so callers must set the account,
''' reconciliation number, ending balance and both cutoff dates. Nothing here reads or writes the
''' database. The data model's names (CheckBookID, AccountNumber, ReconNumber, BankBalance,
''' CutOffDate = the GP cutoff, StatementDate = the bank cutoff, CheckBookBalance) read and write
''' the same values.
''' </summary>
Public Class Reconciliation
    Private _cutoffDateGP As Date
    Private _cutoffDateBank As Date
    Private _bankendingBalance As Decimal
    Private _reconum As Decimal
    Private _accountnumber As String
    Public Property CheckBookID As String
    Public Property CheckBookBalance As Decimal
    Public Property AccountNumber() As String
        Get
            Return _accountnumber
        End Get
        Set(ByVal value As String)
            _accountnumber = value
        End Set
    End Property
    Public Property ReconNumber() As Integer
        Get
            Return CInt(_reconum)
        End Get
        Set(ByVal value As Integer)
            _reconum = value
        End Set
    End Property
    Public Property BankBalance() As Decimal
        Get
            Return _bankendingBalance
        End Get
        Set(ByVal value As Decimal)
            _bankendingBalance = value
        End Set
    End Property
    Public Property CutOffDate() As Date
        Get
            Return _cutoffDateGP
        End Get
        Set(ByVal value As Date)
            _cutoffDateGP = value
        End Set
    End Property
    Public Property StatementDate() As Date
        Get
            Return _cutoffDateBank
        End Get
        Set(ByVal value As Date)
            _cutoffDateBank = value
        End Set
    End Property
    Public Property CheckbookAccountNumber() As String
        Get
            Return _accountnumber
        End Get
        Set(ByVal value As String)
            _accountnumber = value
        End Set
    End Property
    Public Property Reconum() As Decimal
        Get
            Return _reconum
        End Get
        Set(ByVal value As Decimal)
            _reconum = value
        End Set
    End Property
    Public Property BankEndingBalance() As Decimal
        Get
            Return _bankendingBalance
        End Get
        Set(ByVal value As Decimal)
            _bankendingBalance = value
        End Set
    End Property
    Public Property CutoffDateBank() As Date
        Get
            Return _cutoffDateBank
        End Get
        Set(ByVal value As Date)
            _cutoffDateBank = value
        End Set
    End Property
    Public Property CutoffDateGP() As Date
        Get
            Return _cutoffDateGP
        End Get
        Set(ByVal value As Date)
            _cutoffDateGP = value
        End Set
    End Property

End Class

End Namespace
