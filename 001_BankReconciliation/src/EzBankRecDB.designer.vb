Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TWO03503")>  _
Public Class TWO_Import_HDR
	Implements INotifyPropertyChanging, INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
	
	Private _Import_ID As String
	
	Private _RCRDTYPE As Short
	
	Private _DTAPTHNM As String
	
	Private _eConnect_Pathname As String
	
	Private _Data_Source_Type As Short
	
	Private _SkipHeader As Byte
	
	Private _xmlEORMarker As String
	
	Private _DEX_ROW_ID As Integer
	
	Public Sub New()
		MyBase.New
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Import_ID", DbType:="Char(21) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
	Public Property Import_ID() As String
		Get
			Return Me._Import_ID
		End Get
		Set
			If String.Equals(Me._Import_ID, value) = false Then
				Me.SendPropertyChanging
				Me._Import_ID = value
				Me.SendPropertyChanged("Import_ID")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_RCRDTYPE", DbType:="SmallInt NOT NULL", IsPrimaryKey:=true)>  _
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DTAPTHNM", DbType:="Char(255) NOT NULL", CanBeNull:=false)>  _
	Public Property DTAPTHNM() As String
		Get
			Return Me._DTAPTHNM
		End Get
		Set
			If String.Equals(Me._DTAPTHNM, value) = false Then
				Me.SendPropertyChanging
				Me._DTAPTHNM = value
				Me.SendPropertyChanged("DTAPTHNM")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_eConnect_Pathname", DbType:="Char(255) NOT NULL", CanBeNull:=false)>  _
	Public Property eConnect_Pathname() As String
		Get
			Return Me._eConnect_Pathname
		End Get
		Set
			If String.Equals(Me._eConnect_Pathname, value) = false Then
				Me.SendPropertyChanging
				Me._eConnect_Pathname = value
				Me.SendPropertyChanged("eConnect_Pathname")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Data_Source_Type", DbType:="SmallInt NOT NULL")>  _
	Public Property Data_Source_Type() As Short
		Get
			Return Me._Data_Source_Type
		End Get
		Set
			If ((Me._Data_Source_Type = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._Data_Source_Type = value
				Me.SendPropertyChanged("Data_Source_Type")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SkipHeader", DbType:="TinyInt NOT NULL")>  _
	Public Property SkipHeader() As Byte
		Get
			Return Me._SkipHeader
		End Get
		Set
			If ((Me._SkipHeader = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._SkipHeader = value
				Me.SendPropertyChanged("SkipHeader")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_xmlEORMarker", DbType:="Char(31) NOT NULL", CanBeNull:=false)>  _
	Public Property xmlEORMarker() As String
		Get
			Return Me._xmlEORMarker
		End Get
		Set
			If String.Equals(Me._xmlEORMarker, value) = false Then
				Me.SendPropertyChanging
				Me._xmlEORMarker = value
				Me.SendPropertyChanged("xmlEORMarker")
			End If
		End Set
	End Property
	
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
		If (Not (Me.PropertyChangingEvent) Is Nothing) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
		If (Not (Me.PropertyChangedEvent) Is Nothing) Then
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TWO_Tolerances_MSTR")>  _
Public Class TWO_Tolerances_MSTR
	Implements INotifyPropertyChanging, INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
	
	Private _TRXTYPESTRING As String
	
	Private _INT_BankDaysTolerance As Short
	
	Private _DLR_BankAmountTolerance As Decimal
	
	Private _Bank_String_Match As Short
	
	Private _Bank_Matching_Rank As Short
	
	Private _Bank_Matching_Rank_Numer As Short
	
	Private _Bank_Matching_Rank_Date As Short
	
	Private _DEX_ROW_ID As Integer
	
	Public Sub New()
		MyBase.New
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TRXTYPESTRING", DbType:="Char(5) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
	Public Property TRXTYPESTRING() As String
		Get
			Return Me._TRXTYPESTRING
		End Get
		Set
			If String.Equals(Me._TRXTYPESTRING, value) = false Then
				Me.SendPropertyChanging
				Me._TRXTYPESTRING = value
				Me.SendPropertyChanged("TRXTYPESTRING")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_INT_BankDaysTolerance", DbType:="SmallInt NOT NULL")>  _
	Public Property INT_BankDaysTolerance() As Short
		Get
			Return Me._INT_BankDaysTolerance
		End Get
		Set
			If ((Me._INT_BankDaysTolerance = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._INT_BankDaysTolerance = value
				Me.SendPropertyChanged("INT_BankDaysTolerance")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DLR_BankAmountTolerance", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property DLR_BankAmountTolerance() As Decimal
		Get
			Return Me._DLR_BankAmountTolerance
		End Get
		Set
			If ((Me._DLR_BankAmountTolerance = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DLR_BankAmountTolerance = value
				Me.SendPropertyChanged("DLR_BankAmountTolerance")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Bank_String_Match", DbType:="SmallInt NOT NULL")>  _
	Public Property Bank_String_Match() As Short
		Get
			Return Me._Bank_String_Match
		End Get
		Set
			If ((Me._Bank_String_Match = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._Bank_String_Match = value
				Me.SendPropertyChanged("Bank_String_Match")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Bank_Matching_Rank", DbType:="SmallInt NOT NULL")>  _
	Public Property Bank_Matching_Rank() As Short
		Get
			Return Me._Bank_Matching_Rank
		End Get
		Set
			If ((Me._Bank_Matching_Rank = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._Bank_Matching_Rank = value
				Me.SendPropertyChanged("Bank_Matching_Rank")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Bank_Matching_Rank_Numer", DbType:="SmallInt NOT NULL")>  _
	Public Property Bank_Matching_Rank_Numer() As Short
		Get
			Return Me._Bank_Matching_Rank_Numer
		End Get
		Set
			If ((Me._Bank_Matching_Rank_Numer = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._Bank_Matching_Rank_Numer = value
				Me.SendPropertyChanged("Bank_Matching_Rank_Numer")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Bank_Matching_Rank_Date", DbType:="SmallInt NOT NULL")>  _
	Public Property Bank_Matching_Rank_Date() As Short
		Get
			Return Me._Bank_Matching_Rank_Date
		End Get
		Set
			If ((Me._Bank_Matching_Rank_Date = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._Bank_Matching_Rank_Date = value
				Me.SendPropertyChanged("Bank_Matching_Rank_Date")
			End If
		End Set
	End Property
	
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
		If (Not (Me.PropertyChangingEvent) Is Nothing) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
		If (Not (Me.PropertyChangedEvent) Is Nothing) Then
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TWO_Tolerance_Fields")>  _
Public Class TWO_Tolerance_Field
	Implements INotifyPropertyChanging, INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
	
	Private _Import_ID As String
	
	Private _TRXTYPESTRING As String
	
	Private _RCRDTYPE As Short
	
	Private _SEQNUMBR As Integer
	
	Private _Bank_GP_Field_Name As String
	
	Private _Bank_Bank_Field_Number As Short
	
	Private _RANKINGVALUE As Decimal
	
	Private _DEX_ROW_ID As Integer
	
	Private _TXTFIELD As String
	
	Public Sub New()
		MyBase.New
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Import_ID", DbType:="Char(21) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
	Public Property Import_ID() As String
		Get
			Return Me._Import_ID
		End Get
		Set
			If String.Equals(Me._Import_ID, value) = false Then
				Me.SendPropertyChanging
				Me._Import_ID = value
				Me.SendPropertyChanged("Import_ID")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TRXTYPESTRING", DbType:="Char(5) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
	Public Property TRXTYPESTRING() As String
		Get
			Return Me._TRXTYPESTRING
		End Get
		Set
			If String.Equals(Me._TRXTYPESTRING, value) = false Then
				Me.SendPropertyChanging
				Me._TRXTYPESTRING = value
				Me.SendPropertyChanged("TRXTYPESTRING")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_RCRDTYPE", DbType:="SmallInt NOT NULL", IsPrimaryKey:=true)>  _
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Bank_GP_Field_Name", DbType:="Char(31) NOT NULL", CanBeNull:=false)>  _
	Public Property Bank_GP_Field_Name() As String
		Get
			Return Me._Bank_GP_Field_Name
		End Get
		Set
			If String.Equals(Me._Bank_GP_Field_Name, value) = false Then
				Me.SendPropertyChanging
				Me._Bank_GP_Field_Name = value
				Me.SendPropertyChanged("Bank_GP_Field_Name")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Bank_Bank_Field_Number", DbType:="SmallInt NOT NULL")>  _
	Public Property Bank_Bank_Field_Number() As Short
		Get
			Return Me._Bank_Bank_Field_Number
		End Get
		Set
			If ((Me._Bank_Bank_Field_Number = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._Bank_Bank_Field_Number = value
				Me.SendPropertyChanged("Bank_Bank_Field_Number")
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TXTFIELD", DbType:="Text NOT NULL", CanBeNull:=false, UpdateCheck:=UpdateCheck.Never)>  _
	Public Property TXTFIELD() As String
		Get
			Return Me._TXTFIELD
		End Get
		Set
			If String.Equals(Me._TXTFIELD, value) = false Then
				Me.SendPropertyChanging
				Me._TXTFIELD = value
				Me.SendPropertyChanged("TXTFIELD")
			End If
		End Set
	End Property
	
	Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
	
	Protected Overridable Sub SendPropertyChanging()
		If (Not (Me.PropertyChangingEvent) Is Nothing) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
		If (Not (Me.PropertyChangedEvent) Is Nothing) Then
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class
