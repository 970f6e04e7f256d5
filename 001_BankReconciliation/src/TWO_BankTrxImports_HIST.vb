' Maps each row of the dbo.TWO_BankTrxImports_HIST table to an object for LINQ to SQL, with one
' property per column. A DataContext fills objects by writing the Storage fields directly, then
' follows later edits through the PropertyChanging and PropertyChanged events that the setters
' raise. Each setter compares the new value with the stored one. If they differ, it raises
' PropertyChanging, assigns the field and raises PropertyChanged, in that order; if they are equal
' it does nothing. The key is Import_ID together with SEQNUMBR, and the database fills DEX_ROW_ID.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions
Imports System.ComponentModel



<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TWO_BankTrxImports_HIST")>  _
Public Class TWO_BankTrxImports_HIST
	Implements INotifyPropertyChanging, INotifyPropertyChanged
	
	''' <summary>
	''' One instance is shared by every PropertyChanging call on every object of this class, because
	''' it carries no property name. Handlers therefore cannot tell which column is about to change.
	''' </summary>
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
	
	Private _Import_ID As String
	
	Private _CHEKBKID As String
	
	Private _SEQNUMBR As Integer
	
	Private _RECONUM As Decimal
	
	Private _TRXTYPESTRING As String
	
	Private _DOCNUMBR As String
	
	Private _TRXDATE As Date
	
	Private _DepAmt As Decimal
	
	Private _TRXAMNT As Decimal
	
	Private _DSCRIPTN As String
	
	Private _RANKINGVALUE As Decimal
	
	Private _LinkID As Integer
	
	Private _DEX_ROW_ID As Integer
	
	Public Sub New()
		MyBase.New
	End Sub
	
	''' <summary>
	''' Storage names the private field, so rows read from the table go straight into _Import_ID
	''' without running this setter or raising events. Char(21) is fixed width and SQL Server pads
	''' stored values with trailing spaces, so a value read back can be longer than the one first
	''' assigned.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Import_ID", DbType:="Char(21) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
	Public Property Import_ID() As String
		Get
			Return Me._Import_ID
		End Get
		Set
			' String.Equals compares ordinally and treats two Nothing values as equal. Assigning
			' Nothing to an unset field therefore raises nothing, while a value that differs only
			' in letter case or trailing spaces counts as a change.
			If (String.Equals(Me._Import_ID, value) = false) Then
				' This is raised before the assignment so a change tracker can still see the old
				' state. Raising it after the field is written would make the new value look like
				' the original.
				Me.SendPropertyChanging
				Me._Import_ID = value
				Me.SendPropertyChanged("Import_ID")
			End If
		End Set
	End Property
	
	''' <summary>
	''' The column is NOT NULL and CanBeNull is false, so CHEKBKID must hold a string before the row
	''' is inserted. A field left as Nothing would be sent as NULL and refused by the table.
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
	''' SEQNUMBR forms the key together with Import_ID, and that pair identifies the object inside
	''' the DataContext. LINQ to SQL does not accept a change to a key member of an object it
	''' already tracks, so set both before attaching or inserting.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SEQNUMBR", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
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
	''' Decimal(19,5) keeps five digits after the point, so a value such as 1.234567 cannot be
	''' stored exactly. The comparison below ignores scale: changing 1.5 to 1.50 raises no events.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_RECONUM", DbType:="Decimal(19,5) NOT NULL")>  _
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TRXTYPESTRING", DbType:="Char(5) NOT NULL", CanBeNull:=false)>  _
	Public Property TRXTYPESTRING() As String
		Get
			Return Me._TRXTYPESTRING
		End Get
		Set
			If (String.Equals(Me._TRXTYPESTRING, value) = false) Then
				Me.SendPropertyChanging
				Me._TRXTYPESTRING = value
				Me.SendPropertyChanged("TRXTYPESTRING")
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
	''' The default Date value lies before the earliest value a SQL Server DateTime column can hold.
	''' TRXDATE must therefore be given a real date before the row is inserted.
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
	
	''' <summary>
	''' DEX_ROW_ID comes from an IDENTITY column. IsDbGenerated leaves it out of inserts, and
	''' AutoSync.Always copies the stored value back into _DEX_ROW_ID after each insert or update,
	''' so a value set here beforehand is not what the table keeps.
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
		' PropertyChangingEvent is the delegate field that Visual Basic creates behind the
		' PropertyChanging event. It is Nothing until a handler is attached, so with no listener
		' nothing is raised.
		If (Not (Me.PropertyChangingEvent) Is Nothing) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		' A new PropertyChangedEventArgs is built on each call because it carries the name of the
		' column that changed, unlike the shared empty argument used before the change.
		If (Not (Me.PropertyChangedEvent) Is Nothing) Then
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class
