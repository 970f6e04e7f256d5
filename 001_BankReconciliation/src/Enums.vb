''' <summary>
''' Values are set explicitly and are not contiguous (Black is 12), so don't renumber or loop
''' over them as a range.
''' </summary>
Public Enum FlagImages
    Checkered = 0
    Red = 1
    Orange = 2
    Yellow = 3
    Blue = 4
    Green = 5
    Black = 12
End Enum

''' <summary>
''' These values overlap FlagImages (5 is Green here and Blue there), so the two enums can't be
''' swapped for each other.
''' </summary>
Public Enum BallImages
    Blue = 5
    Green = 6
    RedX = 7
    Orange = 8
    Purple = 9
    Red = 10
    Yellow = 11
End Enum

''' <summary>
''' A set of windows names used by the reconciliation
''' </summary>
Public Enum WindowNames
    ToleranceSetup
    ExtendedToleranceSetup
    ImportBankTrxs
    MainWindow
End Enum

''' <summary>
''' CM transaction types
''' </summary>
Public Enum CMTrxType
    Deposit = 1
    Reciept = 2
    Check = 3
    Withdrawal = 4
    IncAdjustment = 5
    DecAdjustment = 6
    Transfer = 7
    ''' <summary>
    ''' Reconciliation adjustment types start at 101, leaving a gap after the standard types 1
    ''' to 7.
    ''' </summary>
    ReconInterestAdjustment = 101
    ReconOtherIncAdjustment = 102
    ReconOtherDecAdjustment = 103
    ReconServiceAdjustment = 104
End Enum

Public Enum BankToleranceRecordTypes
    MasterRecord
    ExtendedRecord
End Enum

Public Enum BankToleranceStringMatchTypes
    None
    Exact
    Contains
    Any
End Enum

Public Enum ProductID
    BankReconcile = 7096
End Enum

Public Enum WindowType
    BankReconciliation = 1
End Enum

Friend Enum Databases
    DYNAMICS
End Enum

Public Enum TableNames
    BanKRecWork
    BankImportWork
End Enum

''' <summary>
''' The technicall names of tables in different databases.
''' </summary>
Public Enum TableTechnicleNames
    TWO_BankTrxImports_HIST
    TWO_BankTrxImports_WORK
    TWO_BankTrxImports_OPEN
    TWO_BankTrxRec_WORK
    CM20500
    CM20200
End Enum

''' <summary>
''' ComVisible(False) keeps this interface out of the COM type library.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Interface IStringEnumeration

    Overloads Function ToString() As String

End Interface

Public Enum TrxTypes
    Deposit
    Checks
End Enum

''' <summary>
''' ToString on an enum returns the member name, so each name's spelling and case is the text
''' produced. Renaming a member changes that text.
''' </summary>
Public Enum BankTechnicalFieldNames
    Constant
    Import_ID
    CHEKBKID
    SEQNUMBR
    TRXTYPESTRING
    DOCNUMBR
    TRXDATE
    DepAmt
    TRXAMNT
    DSCRIPTN
    ReconStat
    DEX_ROW_ID
End Enum

Public Enum GPTechnicalFieldNames
    Constant
    Import_ID
    RECONUM
    CHEKBKID
    SEQNUMBR
    TRXTYPE
    DOCNUMBR
    TRXDATE
    DepAmt
    TRXAMNT
    DSCRIPTN
    ClrdAmt
    cleaardate
    RANKINGVALUE
    DEX_ROW_ID
End Enum

Public Enum ListViewSelection
    Both
    GP
    Bank
End Enum

Public Enum EmailSource

    CustomerMaster
    ShiptoAddress
    BillingAddress
    StatementAddress
    CustomerMasterEmailSettings

End Enum

Public Enum ReportTypes

    None

    SopDocument

    SopHistoricalDocument

    ReceivablesStatement

    PurchaseOrder

    BankReconciliation

    AdjustmentsReport

    MarkedTransactions

    OutstandingTransactions

    LinkedTransactions

    BankTransactions

    BankMiscReport1

    BankMiscReport2

End Enum

''' <summary>
''' Backed by Int16, so NotReconciled is 0 and Reconciled is 1.
''' </summary>
Public Enum ReconciledState As Int16

    NotReconciled

    Reconciled

    ''' <summary>
    ''' The other names the code gives an open (not yet reconciled or posted) reconciliation or
    ''' transaction; Recond is 0 for each.
    ''' </summary>
    Active = NotReconciled
    OpenRec = NotReconciled
    Ongoing = NotReconciled
    Unreconciled = NotReconciled
    Unposted = NotReconciled

End Enum

''' <summary>
''' ReconStat of an imported bank line: Unknown (not cleared) or Cleared.
''' </summary>
Public Enum RowState As Byte
    Unknown = 0
    Cleared = 1
End Enum

Public Enum ListviewItemsState

    Constructed
    Destroyed

End Enum

Public Enum FilterTypes

    All
    Marked
    Unmarked
    UnLinked

End Enum

Public Enum FieldType

    GP
    Bank

End Enum

Public Enum ddlImportTypes

    BNKREC_IMPORTS_WORK = 22200

End Enum

Public Enum AdjustmentEntryWindowHandletypes

    AccountLookup

End Enum

''' <summary>
''' Columns of the AccountLookup grid and of CompanyData.AccountLookupTable.
''' </summary>
Friend Enum ALColumnNames

    ACTNUMST
    ACTDESCR
    ACTINDX

End Enum
