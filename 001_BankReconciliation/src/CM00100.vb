' Maps one row of the SQL Server table dbo.CM00100 onto a LINQ to SQL entity, with one private
' field and one column-mapped property for each column. LINQ to SQL fills the fields directly
' through each Storage name when it reads rows, so loading raises no events. After that, every
' property setter follows the same steps: it compares the new value with the field, raises
' PropertyChanging, assigns the field, and then raises PropertyChanged with the property's name. A
' DataContext that tracks the object relies on the PropertyChanging notification to copy the
' original values before the first edit, and it uses those values to build the UPDATE when changes
' are submitted.
#Region "CM00100"

''' <summary>
''' The TableAttribute ties the class to the table, and each ColumnAttribute below ties a property
''' to a column of the same name. A member with no ColumnAttribute is not persisted. No column is
''' marked IsVersion, so an update relies on the original values that LINQ to SQL kept for the
''' mapped columns rather than on a row-version column.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute([Name]:="dbo.CM00100")>
Public Class CM00100
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' One shared, read-only instance serves every PropertyChanging notification. Its property name
    ''' is String.Empty, so handlers learn that the object is about to change but not which member.
    ''' This also avoids creating a new args object on each set.
    ''' </summary>
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)

    ''' <summary>
    ''' String fields start as Nothing. Their columns are NOT NULL and marked CanBeNull False, so a
    ''' new object needs a value in each string property before it is inserted.
    ''' </summary>
    Private _CHEKBKID As String

    Private _DSCRIPTN As String

    Private _BANKID As String

    Private _CURNCYID As String

    ''' <summary>
    ''' Integer, Short, Byte and Decimal fields start at 0, and that is a valid value for their NOT
    ''' NULL columns even when no one sets them.
    ''' </summary>
    Private _ACTINDX As Integer

    Private _BNKACTNM As String

    Private _NXTCHNUM As String

    Private _Next_Deposit_Number As String

    Private _INACTIVE As Byte

    Private _DYDEPCLR As Short

    Private _XCDMCHPW As String

    Private _MXCHDLR As Decimal

    Private _DUPCHNUM As Byte

    Private _OVCHNUM1 As Byte

    Private _LOCATNID As String

    Private _NOTEINDX As Decimal

    Private _CMUSRDF1 As String

    Private _CMUSRDF2 As String

    ''' <summary>
    ''' A Date field starts at Date.MinValue, which is below the range that SQL Server's DateTime
    ''' type accepts. Each Date property therefore has to be given a real value before the row is
    ''' written.
    ''' </summary>
    Private _Last_Reconciled_Date As Date

    Private _Last_Reconciled_Balance As Decimal

    Private _CURRBLNC As Decimal

    Private _CREATDDT As Date

    Private _MODIFDT As Date

    Private _Recond As Byte

    Private _Reconcile_In_Progress As Decimal

    Private _Deposit_In_Progress As String

    Private _CHBKPSWD As String

    Private _CURNCYPD As String

    Private _CRNCYRCD As String

    Private _ADPVADLR As Decimal

    Private _ADPVAPWD As String

    Private _DYCHTCLR As Short

    Private _CMPANYID As Short

    Private _CHKBKTYP As Short

    Private _DDACTNUM As String

    Private _DDINDNAM As String

    Private _DDTRANS As String

    Private _PaymentRateTypeID As String

    Private _DepositRateTypeID As String

    Private _CashInTransAcctIdx As Integer

    ''' <summary>
    ''' This field is filled by LINQ to SQL from the database after an insert, not by callers.
    ''' </summary>
    Private _DEX_ROW_ID As Integer

    ''' <summary>
    ''' LINQ to SQL needs a public parameterless constructor to create instances when it reads rows.
    ''' It then fills the fields through their Storage names.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' CHEKBKID is the only primary key member, so LINQ to SQL uses it for identity tracking and
    ''' for the WHERE clause of updates and deletes. It does not allow the key of a tracked object
    ''' to change, so moving a row to a new key means deleting it and inserting a new one.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CHEKBKID", DbType:="Char(15) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)>
    Public Property CHEKBKID() As String
        Get
            Return Me._CHEKBKID
        End Get
        Set(ByVal value As String)
            ' String.Equals is ordinal and case-sensitive. For example, "ab" and "AB" count as
            ' different, and so do "ab" and "ab " with a trailing space. Nothing and String.Empty
            ' also differ, while setting Nothing on a field that is already Nothing raises no
            ' events.
            If (String.Equals(Me._CHEKBKID, value) = False) Then
                ' PropertyChanging must fire before the field is assigned, so that a tracking
                ' DataContext copies the old value. If the two steps were swapped, the copy would
                ' already hold the new value and the change could go undetected.
                Me.SendPropertyChanging()
                Me._CHEKBKID = value
                ' The name passed here must match the property name exactly, because binding and
                ' change listeners look the property up by this string.
                Me.SendPropertyChanged("CHEKBKID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Char(n) is fixed-length in SQL Server, so a stored value comes back padded with spaces to n
    ''' characters. For example, "Main" in Char(31) reads back as "Main" followed by 27 spaces. A
    ''' value longer than n is rejected by the server on insert or update.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DSCRIPTN", DbType:="Char(31) NOT NULL", CanBeNull:=False)>
    Public Property DSCRIPTN() As String
        Get
            Return Me._DSCRIPTN
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._DSCRIPTN, value) = False) Then
                Me.SendPropertyChanging()
                Me._DSCRIPTN = value
                Me.SendPropertyChanged("DSCRIPTN")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_BANKID", DbType:="Char(15) NOT NULL", CanBeNull:=False)>
    Public Property BANKID() As String
        Get
            Return Me._BANKID
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._BANKID, value) = False) Then
                Me.SendPropertyChanging()
                Me._BANKID = value
                Me.SendPropertyChanged("BANKID")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CURNCYID", DbType:="Char(15) NOT NULL", CanBeNull:=False)>
    Public Property CURNCYID() As String
        Get
            Return Me._CURNCYID
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CURNCYID, value) = False) Then
                Me.SendPropertyChanging()
                Me._CURNCYID = value
                Me.SendPropertyChanged("CURNCYID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Int maps to Integer with the same range, so any Integer value fits. The setter does no range
    ''' or meaning check of its own.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ACTINDX", DbType:="Int NOT NULL")>
    Public Property ACTINDX() As Integer
        Get
            Return Me._ACTINDX
        End Get
        Set(ByVal value As Integer)
            ' Value-type properties compare with =, so setting the same number again raises no
            ' events and leaves the object unchanged in tracking.
            If ((Me._ACTINDX = value) = False) Then
                Me.SendPropertyChanging()
                Me._ACTINDX = value
                Me.SendPropertyChanged("ACTINDX")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_BNKACTNM", DbType:="Char(15) NOT NULL", CanBeNull:=False)>
    Public Property BNKACTNM() As String
        Get
            Return Me._BNKACTNM
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._BNKACTNM, value) = False) Then
                Me.SendPropertyChanging()
                Me._BNKACTNM = value
                Me.SendPropertyChanged("BNKACTNM")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Char(21) lets a value hold up to 21 characters. Shorter values read back padded with spaces,
    ''' so a later ordinal compare against the unpadded text reports a change.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_NXTCHNUM", DbType:="Char(21) NOT NULL", CanBeNull:=False)>
    Public Property NXTCHNUM() As String
        Get
            Return Me._NXTCHNUM
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._NXTCHNUM, value) = False) Then
                Me.SendPropertyChanging()
                Me._NXTCHNUM = value
                Me.SendPropertyChanged("NXTCHNUM")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Next_Deposit_Number", DbType:="Char(21) NOT NULL", CanBeNull:=False)>
    Public Property Next_Deposit_Number() As String
        Get
            Return Me._Next_Deposit_Number
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Next_Deposit_Number, value) = False) Then
                Me.SendPropertyChanging()
                Me._Next_Deposit_Number = value
                Me.SendPropertyChanged("Next_Deposit_Number")
            End If
        End Set
    End Property

    ''' <summary>
    ''' TinyInt maps to Byte, range 0 to 255. A caller that converts an Integer such as 256 to Byte
    ''' gets an overflow exception before the setter ever runs.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_INACTIVE", DbType:="TinyInt NOT NULL")>
    Public Property INACTIVE() As Byte
        Get
            Return Me._INACTIVE
        End Get
        Set(ByVal value As Byte)
            If ((Me._INACTIVE = value) = False) Then
                Me.SendPropertyChanging()
                Me._INACTIVE = value
                Me.SendPropertyChanged("INACTIVE")
            End If
        End Set
    End Property

    ''' <summary>
    ''' SmallInt maps to Short, range -32768 to 32767.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DYDEPCLR", DbType:="SmallInt NOT NULL")>
    Public Property DYDEPCLR() As Short
        Get
            Return Me._DYDEPCLR
        End Get
        Set(ByVal value As Short)
            If ((Me._DYDEPCLR = value) = False) Then
                Me.SendPropertyChanging()
                Me._DYDEPCLR = value
                Me.SendPropertyChanged("DYDEPCLR")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_XCDMCHPW", DbType:="Char(11) NOT NULL", CanBeNull:=False)>
    Public Property XCDMCHPW() As String
        Get
            Return Me._XCDMCHPW
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._XCDMCHPW, value) = False) Then
                Me.SendPropertyChanging()
                Me._XCDMCHPW = value
                Me.SendPropertyChanged("XCDMCHPW")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Decimal(19,5) keeps at most five digits after the point and fourteen before it. The
    ''' in-memory Decimal can carry more digits than the column stores, so a reread value can differ
    ''' from what was set.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_MXCHDLR", DbType:="Decimal(19,5) NOT NULL")>
    Public Property MXCHDLR() As Decimal
        Get
            Return Me._MXCHDLR
        End Get
        Set(ByVal value As Decimal)
            ' Decimal = ignores trailing zeros, so replacing 12.5 with 12.50000 counts as equal
            ' and raises nothing.
            If ((Me._MXCHDLR = value) = False) Then
                Me.SendPropertyChanging()
                Me._MXCHDLR = value
                Me.SendPropertyChanged("MXCHDLR")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DUPCHNUM", DbType:="TinyInt NOT NULL")>
    Public Property DUPCHNUM() As Byte
        Get
            Return Me._DUPCHNUM
        End Get
        Set(ByVal value As Byte)
            If ((Me._DUPCHNUM = value) = False) Then
                Me.SendPropertyChanging()
                Me._DUPCHNUM = value
                Me.SendPropertyChanged("DUPCHNUM")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_OVCHNUM1", DbType:="TinyInt NOT NULL")>
    Public Property OVCHNUM1() As Byte
        Get
            Return Me._OVCHNUM1
        End Get
        Set(ByVal value As Byte)
            If ((Me._OVCHNUM1 = value) = False) Then
                Me.SendPropertyChanging()
                Me._OVCHNUM1 = value
                Me.SendPropertyChanged("OVCHNUM1")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_LOCATNID", DbType:="Char(15) NOT NULL", CanBeNull:=False)>
    Public Property LOCATNID() As String
        Get
            Return Me._LOCATNID
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._LOCATNID, value) = False) Then
                Me.SendPropertyChanging()
                Me._LOCATNID = value
                Me.SendPropertyChanged("LOCATNID")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_NOTEINDX", DbType:="Decimal(19,5) NOT NULL")>
    Public Property NOTEINDX() As Decimal
        Get
            Return Me._NOTEINDX
        End Get
        Set(ByVal value As Decimal)
            If ((Me._NOTEINDX = value) = False) Then
                Me.SendPropertyChanging()
                Me._NOTEINDX = value
                Me.SendPropertyChanged("NOTEINDX")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CMUSRDF1", DbType:="Char(21) NOT NULL", CanBeNull:=False)>
    Public Property CMUSRDF1() As String
        Get
            Return Me._CMUSRDF1
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CMUSRDF1, value) = False) Then
                Me.SendPropertyChanging()
                Me._CMUSRDF1 = value
                Me.SendPropertyChanged("CMUSRDF1")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CMUSRDF2", DbType:="Char(21) NOT NULL", CanBeNull:=False)>
    Public Property CMUSRDF2() As String
        Get
            Return Me._CMUSRDF2
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CMUSRDF2, value) = False) Then
                Me.SendPropertyChanging()
                Me._CMUSRDF2 = value
                Me.SendPropertyChanged("CMUSRDF2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The DateTime column stores time only to about 1/300 of a second, while Date keeps
    ''' 100-nanosecond ticks. A value with finer detail therefore reads back slightly different from
    ''' what was assigned.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Last_Reconciled_Date", DbType:="DateTime NOT NULL")>
    Public Property Last_Reconciled_Date() As Date
        Get
            Return Me._Last_Reconciled_Date
        End Get
        Set(ByVal value As Date)
            ' Date = compares ticks only and ignores Kind, so a Local and a Utc value with the
            ' same ticks count as equal and raise no change.
            If ((Me._Last_Reconciled_Date = value) = False) Then
                Me.SendPropertyChanging()
                Me._Last_Reconciled_Date = value
                Me.SendPropertyChanged("Last_Reconciled_Date")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Last_Reconciled_Balance", DbType:="Decimal(19,5) NOT NULL")>
    Public Property Last_Reconciled_Balance() As Decimal
        Get
            Return Me._Last_Reconciled_Balance
        End Get
        Set(ByVal value As Decimal)
            If ((Me._Last_Reconciled_Balance = value) = False) Then
                Me.SendPropertyChanging()
                Me._Last_Reconciled_Balance = value
                Me.SendPropertyChanged("Last_Reconciled_Balance")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CURRBLNC", DbType:="Decimal(19,5) NOT NULL")>
    Public Property CURRBLNC() As Decimal
        Get
            Return Me._CURRBLNC
        End Get
        Set(ByVal value As Decimal)
            If ((Me._CURRBLNC = value) = False) Then
                Me.SendPropertyChanging()
                Me._CURRBLNC = value
                Me.SendPropertyChanged("CURRBLNC")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CREATDDT", DbType:="DateTime NOT NULL")>
    Public Property CREATDDT() As Date
        Get
            Return Me._CREATDDT
        End Get
        Set(ByVal value As Date)
            If ((Me._CREATDDT = value) = False) Then
                Me.SendPropertyChanging()
                Me._CREATDDT = value
                Me.SendPropertyChanged("CREATDDT")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_MODIFDT", DbType:="DateTime NOT NULL")>
    Public Property MODIFDT() As Date
        Get
            Return Me._MODIFDT
        End Get
        Set(ByVal value As Date)
            If ((Me._MODIFDT = value) = False) Then
                Me.SendPropertyChanging()
                Me._MODIFDT = value
                Me.SendPropertyChanged("MODIFDT")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Recond", DbType:="TinyInt NOT NULL")>
    Public Property Recond() As Byte
        Get
            Return Me._Recond
        End Get
        Set(ByVal value As Byte)
            If ((Me._Recond = value) = False) Then
                Me.SendPropertyChanging()
                Me._Recond = value
                Me.SendPropertyChanged("Recond")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This Decimal(19,5) property follows the same rules as the other decimal columns: it defaults
    ''' to 0 and its equality check ignores trailing zeros.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Reconcile_In_Progress", DbType:="Decimal(19,5) NOT NULL")>
    Public Property Reconcile_In_Progress() As Decimal
        Get
            Return Me._Reconcile_In_Progress
        End Get
        Set(ByVal value As Decimal)
            If ((Me._Reconcile_In_Progress = value) = False) Then
                Me.SendPropertyChanging()
                Me._Reconcile_In_Progress = value
                Me.SendPropertyChanged("Reconcile_In_Progress")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Deposit_In_Progress", DbType:="Char(21) NOT NULL", CanBeNull:=False)>
    Public Property Deposit_In_Progress() As String
        Get
            Return Me._Deposit_In_Progress
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Deposit_In_Progress, value) = False) Then
                Me.SendPropertyChanging()
                Me._Deposit_In_Progress = value
                Me.SendPropertyChanged("Deposit_In_Progress")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The rules of the Char(15) type apply here. The server pads stored values to 15 characters
    ''' and rejects longer ones.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CHBKPSWD", DbType:="Char(15) NOT NULL", CanBeNull:=False)>
    Public Property CHBKPSWD() As String
        Get
            Return Me._CHBKPSWD
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CHBKPSWD, value) = False) Then
                Me.SendPropertyChanging()
                Me._CHBKPSWD = value
                Me.SendPropertyChanged("CHBKPSWD")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CURNCYPD", DbType:="Char(15) NOT NULL", CanBeNull:=False)>
    Public Property CURNCYPD() As String
        Get
            Return Me._CURNCYPD
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CURNCYPD, value) = False) Then
                Me.SendPropertyChanging()
                Me._CURNCYPD = value
                Me.SendPropertyChanged("CURNCYPD")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CRNCYRCD", DbType:="Char(15) NOT NULL", CanBeNull:=False)>
    Public Property CRNCYRCD() As String
        Get
            Return Me._CRNCYRCD
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CRNCYRCD, value) = False) Then
                Me.SendPropertyChanging()
                Me._CRNCYRCD = value
                Me.SendPropertyChanged("CRNCYRCD")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ADPVADLR", DbType:="Decimal(19,5) NOT NULL")>
    Public Property ADPVADLR() As Decimal
        Get
            Return Me._ADPVADLR
        End Get
        Set(ByVal value As Decimal)
            If ((Me._ADPVADLR = value) = False) Then
                Me.SendPropertyChanging()
                Me._ADPVADLR = value
                Me.SendPropertyChanged("ADPVADLR")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ADPVAPWD", DbType:="Char(11) NOT NULL", CanBeNull:=False)>
    Public Property ADPVAPWD() As String
        Get
            Return Me._ADPVAPWD
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ADPVAPWD, value) = False) Then
                Me.SendPropertyChanging()
                Me._ADPVAPWD = value
                Me.SendPropertyChanged("ADPVAPWD")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DYCHTCLR", DbType:="SmallInt NOT NULL")>
    Public Property DYCHTCLR() As Short
        Get
            Return Me._DYCHTCLR
        End Get
        Set(ByVal value As Short)
            If ((Me._DYCHTCLR = value) = False) Then
                Me.SendPropertyChanging()
                Me._DYCHTCLR = value
                Me.SendPropertyChanged("DYCHTCLR")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CMPANYID", DbType:="SmallInt NOT NULL")>
    Public Property CMPANYID() As Short
        Get
            Return Me._CMPANYID
        End Get
        Set(ByVal value As Short)
            If ((Me._CMPANYID = value) = False) Then
                Me.SendPropertyChanging()
                Me._CMPANYID = value
                Me.SendPropertyChanged("CMPANYID")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CHKBKTYP", DbType:="SmallInt NOT NULL")>
    Public Property CHKBKTYP() As Short
        Get
            Return Me._CHKBKTYP
        End Get
        Set(ByVal value As Short)
            If ((Me._CHKBKTYP = value) = False) Then
                Me.SendPropertyChanging()
                Me._CHKBKTYP = value
                Me.SendPropertyChanged("CHKBKTYP")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DDACTNUM", DbType:="Char(17) NOT NULL", CanBeNull:=False)>
    Public Property DDACTNUM() As String
        Get
            Return Me._DDACTNUM
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._DDACTNUM, value) = False) Then
                Me.SendPropertyChanging()
                Me._DDACTNUM = value
                Me.SendPropertyChanged("DDACTNUM")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DDINDNAM", DbType:="Char(23) NOT NULL", CanBeNull:=False)>
    Public Property DDINDNAM() As String
        Get
            Return Me._DDINDNAM
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._DDINDNAM, value) = False) Then
                Me.SendPropertyChanging()
                Me._DDINDNAM = value
                Me.SendPropertyChanged("DDINDNAM")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Char(3) holds at most three characters. A longer value fails only when changes are
    ''' submitted, not here in the setter.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DDTRANS", DbType:="Char(3) NOT NULL", CanBeNull:=False)>
    Public Property DDTRANS() As String
        Get
            Return Me._DDTRANS
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._DDTRANS, value) = False) Then
                Me.SendPropertyChanging()
                Me._DDTRANS = value
                Me.SendPropertyChanged("DDTRANS")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PaymentRateTypeID", DbType:="Char(15) NOT NULL", CanBeNull:=False)>
    Public Property PaymentRateTypeID() As String
        Get
            Return Me._PaymentRateTypeID
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._PaymentRateTypeID, value) = False) Then
                Me.SendPropertyChanging()
                Me._PaymentRateTypeID = value
                Me.SendPropertyChanged("PaymentRateTypeID")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DepositRateTypeID", DbType:="Char(15) NOT NULL", CanBeNull:=False)>
    Public Property DepositRateTypeID() As String
        Get
            Return Me._DepositRateTypeID
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._DepositRateTypeID, value) = False) Then
                Me.SendPropertyChanging()
                Me._DepositRateTypeID = value
                Me.SendPropertyChanged("DepositRateTypeID")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CashInTransAcctIdx", DbType:="Int NOT NULL")>
    Public Property CashInTransAcctIdx() As Integer
        Get
            Return Me._CashInTransAcctIdx
        End Get
        Set(ByVal value As Integer)
            If ((Me._CashInTransAcctIdx = value) = False) Then
                Me.SendPropertyChanging()
                Me._CashInTransAcctIdx = value
                Me.SendPropertyChanged("CashInTransAcctIdx")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DEX_ROW_ID is an IDENTITY column filled by the server and is not the key. IsDbGenerated
    ''' leaves it out of INSERT statements. AutoSync Always makes LINQ to SQL read the new value
    ''' back into the field after each insert and update.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DEX_ROW_ID", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.Always, DbType:="Int NOT NULL IDENTITY", IsDbGenerated:=True)>
    Public Property DEX_ROW_ID() As Integer
        Get
            Return Me._DEX_ROW_ID
        End Get
        Set(ByVal value As Integer)
            ' The setter stays public and raises change events like the others. The read-back
            ' after a submit, however, writes through the Storage field and bypasses this setter.
            If ((Me._DEX_ROW_ID = value) = False) Then
                Me.SendPropertyChanging()
                Me._DEX_ROW_ID = value
                Me.SendPropertyChanged("DEX_ROW_ID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A tracking DataContext subscribes to this event. Callers may add their own handlers as well.
    ''' </summary>
    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' SendPropertyChanging is Overridable, so a subclass can add work before each change. An
    ''' override that does not call this base method stops the PropertyChanging notification.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        ' PropertyChangingEvent is the hidden delegate field that Visual Basic creates for the
        ' event. It is Nothing when no handler is attached, and in that case nothing is raised.
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the changing event, this builds a new PropertyChangedEventArgs on each call so that
    ''' it can carry the specific property name. It is called only after the field already holds the
    ''' new value, so handlers that read the property see the update.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

#End Region
