' Maps rows of dbo.TWO_BankTrxRec_HIST for LINQ to SQL. It has the columns of
' TWO_BankTrxImports_HIST, with TRXTYPE held as a Short in place of TRXTYPESTRING, plus
' VersionNumber, CMRECNUM, ClrdAmt, clearedate and ACTINDX. The key is Import_ID, RECONUM,
' VersionNumber and CMRECNUM, so SEQNUMBR, a key member in the import history class, is an
' ordinary column here. Every setter compares the new value with the stored one. If they differ,
' it raises PropertyChanging, stores the field and raises PropertyChanged, in that order; if they
' are equal it stays silent. Loading fills the Storage fields directly.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions
Imports System.ComponentModel



<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TWO_BankTrxRec_HIST")>  _
Public Class TWO_BankTrxRec_HIST
	Implements INotifyPropertyChanging, INotifyPropertyChanged
	
	''' <summary>
	''' One PropertyChangingEventArgs with an empty name is reused for every change on every object
	''' of this class. Listeners learn that something will change, but not which column.
	''' </summary>
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
	
	Private _Import_ID As String
	
	Private _RECONUM As Decimal
	
	Private _VersionNumber As String
	
	Private _CHEKBKID As String
	
	Private _CMRECNUM As Decimal
	
	Private _SEQNUMBR As Integer
	
	Private _TRXTYPE As Short
	
	Private _DOCNUMBR As String
	
	Private _TRXDATE As Date
	
	Private _DepAmt As Decimal
	
	Private _TRXAMNT As Decimal
	
	Private _DSCRIPTN As String
	
	Private _ClrdAmt As Decimal
	
	Private _clearedate As Date
	
	Private _RANKINGVALUE As Decimal
	
	Private _LinkID As Integer
	
	Private _ACTINDX As Integer
	
	Private _DEX_ROW_ID As Integer
	
	Public Sub New()
		MyBase.New
	End Sub
	
	''' <summary>
	''' Import_ID is one of four key members. Because the column is Char(21), SQL Server returns it
	''' padded with spaces to 21 characters, and an unpadded string assigned later compares as
	''' different.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Import_ID", DbType:="Char(21) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
	Public Property Import_ID() As String
		Get
			Return Me._Import_ID
		End Get
		Set
			' The ordinal String.Equals counts a case or trailing-space difference as a change but
			' treats Nothing and Nothing as equal. Only real differences reach the events.
			If (String.Equals(Me._Import_ID, value) = false) Then
				' The changing notice must come before the field is written, so a tracker sees the
				' object still holding its old value.
				Me.SendPropertyChanging
				Me._Import_ID = value
				Me.SendPropertyChanged("Import_ID")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_RECONUM", DbType:="Decimal(19,5) NOT NULL", IsPrimaryKey:=true)>  _
	Public Property RECONUM() As Decimal
		Get
			Return Me._RECONUM
		End Get
		Set
			If ((Me._RECONUM = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._RECONUM = value
				Me.SendPropertyChanged("RECONUM")
			End If
		End Set
	End Property
	
	''' <summary>
	''' VersionNumber is a string key member of the same fixed width as Import_ID. LINQ to SQL does
	''' not allow a key member of a tracked object to change, so it has to be set before the object
	''' is attached or inserted.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_VersionNumber", DbType:="Char(21) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
	Public Property VersionNumber() As String
		Get
			Return Me._VersionNumber
		End Get
		Set
			If (String.Equals(Me._VersionNumber, value) = false) Then
				Me.SendPropertyChanging
				Me._VersionNumber = value
				Me.SendPropertyChanged("VersionNumber")
			End If
		End Set
	End Property
	
	''' <summary>
	''' CHEKBKID is NOT NULL with CanBeNull false. A field left as Nothing at insert would send NULL
	''' and be refused.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CHEKBKID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property CHEKBKID() As String
		Get
			Return Me._CHEKBKID
		End Get
		Set
			If (String.Equals(Me._CHEKBKID, value) = false) Then
				Me.SendPropertyChanging
				Me._CHEKBKID = value
				Me.SendPropertyChanged("CHEKBKID")
			End If
		End Set
	End Property
	
	''' <summary>
	''' CMRECNUM is a Decimal key member compared by value, so 7 and 7.00000 name the same row. Only
	''' five digits after the point are kept.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CMRECNUM", DbType:="Decimal(19,5) NOT NULL", IsPrimaryKey:=true)>  _
	Public Property CMRECNUM() As Decimal
		Get
			Return Me._CMRECNUM
		End Get
		Set
			If ((Me._CMRECNUM = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._CMRECNUM = value
				Me.SendPropertyChanged("CMRECNUM")
			End If
		End Set
	End Property
	
	''' <summary>
	''' SEQNUMBR is not part of the key in this table, so several rows may carry the same SEQNUMBR.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SEQNUMBR", DbType:="Int NOT NULL")>  _
	Public Property SEQNUMBR() As Integer
		Get
			Return Me._SEQNUMBR
		End Get
		Set
			If ((Me._SEQNUMBR = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._SEQNUMBR = value
				Me.SendPropertyChanged("SEQNUMBR")
			End If
		End Set
	End Property
	
	''' <summary>
	''' TRXTYPE is a Short on a SmallInt column, limited to -32768 through 32767.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TRXTYPE", DbType:="SmallInt NOT NULL")>  _
	Public Property TRXTYPE() As Short
		Get
			Return Me._TRXTYPE
		End Get
		Set
			If ((Me._TRXTYPE = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._TRXTYPE = value
				Me.SendPropertyChanged("TRXTYPE")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DOCNUMBR", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
	Public Property DOCNUMBR() As String
		Get
			Return Me._DOCNUMBR
		End Get
		Set
			If (String.Equals(Me._DOCNUMBR, value) = false) Then
				Me.SendPropertyChanging
				Me._DOCNUMBR = value
				Me.SendPropertyChanged("DOCNUMBR")
			End If
		End Set
	End Property
	
	''' <summary>
	''' The default Date is earlier than any value a SQL Server DateTime column accepts. TRXDATE
	''' needs a real date before insert.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TRXDATE", DbType:="DateTime NOT NULL")>  _
	Public Property TRXDATE() As Date
		Get
			Return Me._TRXDATE
		End Get
		Set
			If ((Me._TRXDATE = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._TRXDATE = value
				Me.SendPropertyChanged("TRXDATE")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DepAmt", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property DepAmt() As Decimal
		Get
			Return Me._DepAmt
		End Get
		Set
			If ((Me._DepAmt = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DepAmt = value
				Me.SendPropertyChanged("DepAmt")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TRXAMNT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property TRXAMNT() As Decimal
		Get
			Return Me._TRXAMNT
		End Get
		Set
			If ((Me._TRXAMNT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._TRXAMNT = value
				Me.SendPropertyChanged("TRXAMNT")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DSCRIPTN", DbType:="Char(31) NOT NULL", CanBeNull:=false)>  _
	Public Property DSCRIPTN() As String
		Get
			Return Me._DSCRIPTN
		End Get
		Set
			If (String.Equals(Me._DSCRIPTN, value) = false) Then
				Me.SendPropertyChanging
				Me._DSCRIPTN = value
				Me.SendPropertyChanged("DSCRIPTN")
			End If
		End Set
	End Property
	
	''' <summary>
	''' The Decimal equality below ignores scale, so setting ClrdAmt from 10 to 10.00 raises no
	''' events. Digits beyond the fifth decimal place cannot be stored.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ClrdAmt", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ClrdAmt() As Decimal
		Get
			Return Me._ClrdAmt
		End Get
		Set
			If ((Me._ClrdAmt = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ClrdAmt = value
				Me.SendPropertyChanged("ClrdAmt")
			End If
		End Set
	End Property
	
	''' <summary>
	''' clearedate follows the same DateTime range rule as TRXDATE and must be set before the row is
	''' inserted.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_clearedate", DbType:="DateTime NOT NULL")>  _
	Public Property clearedate() As Date
		Get
			Return Me._clearedate
		End Get
		Set
			If ((Me._clearedate = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._clearedate = value
				Me.SendPropertyChanged("clearedate")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_RANKINGVALUE", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property RANKINGVALUE() As Decimal
		Get
			Return Me._RANKINGVALUE
		End Get
		Set
			If ((Me._RANKINGVALUE = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._RANKINGVALUE = value
				Me.SendPropertyChanged("RANKINGVALUE")
			End If
		End Set
	End Property
	
	''' <summary>
	''' LinkID is a plain column here, not a key member as in TWO_BankTrxMatching_TEMP.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_LinkID", DbType:="Int NOT NULL")>  _
	Public Property LinkID() As Integer
		Get
			Return Me._LinkID
		End Get
		Set
			If ((Me._LinkID = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._LinkID = value
				Me.SendPropertyChanged("LinkID")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ACTINDX", DbType:="Int NOT NULL")>  _
	Public Property ACTINDX() As Integer
		Get
			Return Me._ACTINDX
		End Get
		Set
			If ((Me._ACTINDX = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ACTINDX = value
				Me.SendPropertyChanged("ACTINDX")
			End If
		End Set
	End Property
	
	''' <summary>
	''' The database assigns DEX_ROW_ID through IDENTITY. IsDbGenerated keeps it out of inserts, and
	''' AutoSync.Always reloads it after each insert or update, overwriting anything set in code.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DEX_ROW_ID", AutoSync:=AutoSync.Always, DbType:="Int NOT NULL IDENTITY", IsDbGenerated:=true)>  _
	Public Property DEX_ROW_ID() As Integer
		Get
			Return Me._DEX_ROW_ID
		End Get
		Set
			If ((Me._DEX_ROW_ID = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DEX_ROW_ID = value
				Me.SendPropertyChanged("DEX_ROW_ID")
			End If
		End Set
	End Property
	
	Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
	
	Protected Overridable Sub SendPropertyChanging()
		' PropertyChangingEvent is the delegate field Visual Basic keeps for the event. Testing it
		' skips the raise when no handler is attached.
		If (Not (Me.PropertyChangingEvent) Is Nothing) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If (Not (Me.PropertyChangedEvent) Is Nothing) Then
			' Each call builds its own PropertyChangedEventArgs because it carries the changed
			' column's name.
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class
