' Maps rows of dbo.TWO_BankTrxMatching_TEMP for LINQ to SQL; each row holds LinkID, RECONUM,
' RCRDTYPE and two Decimal sequence numbers. Every setter compares the new value with the stored
' one. If they differ, it raises PropertyChanging, stores the field and raises PropertyChanged; if
' they are equal it does none of these. Loading from the table fills the Storage fields directly,
' without events.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions
Imports System.ComponentModel



<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TWO_BankTrxMatching_TEMP")>  _
Public Class TWO_BankTrxMatching_TEMP
	Implements INotifyPropertyChanging, INotifyPropertyChanged
	
	''' <summary>
	''' Shared by all objects of this class. The PropertyChanging argument names no property, so one
	''' instance serves every setter.
	''' </summary>
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
	
	Private _LinkID As Integer
	
	Private _RECONUM As Decimal
	
	Private _RCRDTYPE As Short
	
	Private _GPSequenceNumber As Decimal
	
	Private _BankSequenceNumber As Decimal
	
	Private _DEX_ROW_ID As Integer
	
	Public Sub New()
		MyBase.New
	End Sub
	
	''' <summary>
	''' The key has four members: LinkID, RECONUM, GPSequenceNumber and BankSequenceNumber. Two rows
	''' may share a LinkID as long as one of the other three differs. Once an object is tracked,
	''' none of these four may change.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_LinkID", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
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
	''' RCRDTYPE is a Short mapped to SmallInt, so it holds values from -32768 to 32767 only.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_RCRDTYPE", DbType:="SmallInt NOT NULL")>  _
	Public Property RCRDTYPE() As Short
		Get
			Return Me._RCRDTYPE
		End Get
		Set
			If ((Me._RCRDTYPE = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._RCRDTYPE = value
				Me.SendPropertyChanged("RCRDTYPE")
			End If
		End Set
	End Property
	
	''' <summary>
	''' A Decimal key compares by value, so 3 and 3.00000 identify the same row. At most five digits
	''' after the point survive storage, so 2.123456 cannot be kept exactly.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_GPSequenceNumber", DbType:="Decimal(19,5) NOT NULL", IsPrimaryKey:=true)>  _
	Public Property GPSequenceNumber() As Decimal
		Get
			Return Me._GPSequenceNumber
		End Get
		Set
			If ((Me._GPSequenceNumber = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._GPSequenceNumber = value
				Me.SendPropertyChanged("GPSequenceNumber")
			End If
		End Set
	End Property
	
	''' <summary>
	''' BankSequenceNumber follows the same rules as GPSequenceNumber above: it is a Decimal(19,5)
	''' key member compared by value.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_BankSequenceNumber", DbType:="Decimal(19,5) NOT NULL", IsPrimaryKey:=true)>  _
	Public Property BankSequenceNumber() As Decimal
		Get
			Return Me._BankSequenceNumber
		End Get
		Set
			If ((Me._BankSequenceNumber = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._BankSequenceNumber = value
				Me.SendPropertyChanged("BankSequenceNumber")
			End If
		End Set
	End Property
	
	''' <summary>
	''' This value comes from the IDENTITY column and is copied back after every insert or update
	''' because of AutoSync.Always. It is not part of the key, so rows are not identified by it.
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
		' The check reads the hidden delegate field behind PropertyChanging. It is Nothing while
		' no handler is attached, and then no event is raised.
		If (Not (Me.PropertyChangingEvent) Is Nothing) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If (Not (Me.PropertyChangedEvent) Is Nothing) Then
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class
