' Maps each row of the dbo.MC40200 table to one object for LINQ to SQL. Each column becomes one
' property, and its ColumnAttribute carries the SQL type, nullability and any key or identity
' settings. Every property setter follows the same sequence: skip if the new value equals the
' stored one, call the column's OnXChanging hook, raise PropertyChanging, write the backing field,
' raise PropertyChanged with the property name, then call OnXChanged. The partial hook methods
' have empty declarations here, so they do nothing unless another part of this partial class
' supplies a body. The two events let a DataContext track edits and let bound controls refresh.
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.MC40200")>  _
Partial Public Class MC40200
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
#Region "Extensibility Method Definitions"
	Partial Private Sub OnLoaded()
    End Sub
	Partial Private Sub OnValidate(action As System.Data.Linq.ChangeAction)
    End Sub
	Partial Private Sub OnCreated()
    End Sub
	Partial Private Sub OnCURNCYIDChanging(value As String)
    End Sub
	Partial Private Sub OnCURNCYIDChanged()
    End Sub
	Partial Private Sub OnCURRNIDXChanging(value As Short)
    End Sub
	Partial Private Sub OnCURRNIDXChanged()
    End Sub
	Partial Private Sub OnNOTEINDXChanging(value As Decimal)
    End Sub
	Partial Private Sub OnNOTEINDXChanged()
    End Sub
	Partial Private Sub OnCRNCYDSCChanging(value As String)
    End Sub
	Partial Private Sub OnCRNCYDSCChanged()
    End Sub
	Partial Private Sub OnCRNCYSYMChanging(value As String)
    End Sub
	Partial Private Sub OnCRNCYSYMChanged()
    End Sub
	Partial Private Sub OnCNYSYMAR_1Changing(value As Short)
    End Sub
	Partial Private Sub OnCNYSYMAR_1Changed()
    End Sub
	Partial Private Sub OnCNYSYMAR_2Changing(value As Short)
    End Sub
	Partial Private Sub OnCNYSYMAR_2Changed()
    End Sub
	Partial Private Sub OnCNYSYMAR_3Changing(value As Short)
    End Sub
	Partial Private Sub OnCNYSYMAR_3Changed()
    End Sub
	Partial Private Sub OnCYSYMPLCChanging(value As Short)
    End Sub
	Partial Private Sub OnCYSYMPLCChanged()
    End Sub
	Partial Private Sub OnINCLSPACChanging(value As Byte)
    End Sub
	Partial Private Sub OnINCLSPACChanged()
    End Sub
	Partial Private Sub OnNEGSYMBLChanging(value As Short)
    End Sub
	Partial Private Sub OnNEGSYMBLChanged()
    End Sub
	Partial Private Sub OnNGSMAMPCChanging(value As Short)
    End Sub
	Partial Private Sub OnNGSMAMPCChanged()
    End Sub
	Partial Private Sub OnNEGSMPLCChanging(value As Short)
    End Sub
	Partial Private Sub OnNEGSMPLCChanged()
    End Sub
	Partial Private Sub OnDECSYMBLChanging(value As Short)
    End Sub
	Partial Private Sub OnDECSYMBLChanged()
    End Sub
	Partial Private Sub OnDECPLCURChanging(value As Short)
    End Sub
	Partial Private Sub OnDECPLCURChanged()
    End Sub
	Partial Private Sub OnTHOUSSYMChanging(value As Short)
    End Sub
	Partial Private Sub OnTHOUSSYMChanged()
    End Sub
	Partial Private Sub OnCURTEXT_1Changing(value As String)
    End Sub
	Partial Private Sub OnCURTEXT_1Changed()
    End Sub
	Partial Private Sub OnCURTEXT_2Changing(value As String)
    End Sub
	Partial Private Sub OnCURTEXT_2Changed()
    End Sub
	Partial Private Sub OnCURTEXT_3Changing(value As String)
    End Sub
	Partial Private Sub OnCURTEXT_3Changed()
    End Sub
	Partial Private Sub OnISOCURRCChanging(value As String)
    End Sub
	Partial Private Sub OnISOCURRCChanged()
    End Sub
	Partial Private Sub OnCURLNGIDChanging(value As Short)
    End Sub
	Partial Private Sub OnCURLNGIDChanged()
    End Sub
	Partial Private Sub OnDEX_ROW_IDChanging(value As Integer)
    End Sub
	Partial Private Sub OnDEX_ROW_IDChanged()
    End Sub
#End Region
	
	''' <summary>
	''' One shared instance is passed on every PropertyChanging raise, so no arguments object is
	''' allocated per set. Because its property name is String.Empty, a listener learns only that
	''' something on this object is about to change, not which column.
	''' </summary>
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
	
	''' <summary>
	''' Each ColumnAttribute names its field through Storage. When LINQ to SQL loads a row it writes
	''' these fields directly, so the setters, hooks and events do not run during materialization.
	''' </summary>
	Private _CURNCYID As String
	
	Private _CURRNIDX As Short
	
	Private _NOTEINDX As Decimal
	
	Private _CRNCYDSC As String
	
	Private _CRNCYSYM As String
	
	Private _CNYSYMAR_1 As Short
	
	Private _CNYSYMAR_2 As Short
	
	Private _CNYSYMAR_3 As Short
	
	Private _CYSYMPLC As Short
	
	Private _INCLSPAC As Byte
	
	Private _NEGSYMBL As Short
	
	Private _NGSMAMPC As Short
	
	Private _NEGSMPLC As Short
	
	Private _DECSYMBL As Short
	
	Private _DECPLCUR As Short
	
	Private _THOUSSYM As Short
	
	Private _CURTEXT_1 As String
	
	Private _CURTEXT_2 As String
	
	Private _CURTEXT_3 As String
	
	Private _ISOCURRC As String
	
	Private _CURLNGID As Short
	
	''' <summary>
	''' Filled by the database on insert; see the DEX_ROW_ID mapping below.
	''' </summary>
	Private _DEX_ROW_ID As Integer
	
	''' <summary>
	''' OnCreated runs for every new instance, including those LINQ to SQL builds when loading rows,
	''' and it runs before any field is populated.
	''' </summary>
	Public Sub New()
		MyBase.New
		OnCreated
	End Sub
	
	''' <summary>
	''' IsPrimaryKey makes this the one column LINQ to SQL uses to match objects to rows. Char(15)
	''' is fixed width, so values read back from the table are padded with trailing spaces to 15
	''' characters.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CURNCYID", DbType:="Char(15) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
	Public Property CURNCYID() As String
		Get
			Return Me._CURNCYID
		End Get
		Set
			' String.Equals is ordinal and accepts Nothing on either side. Nothing against Nothing
			' counts as equal and does nothing, while Nothing against an empty string counts as a
			' change. Padding matters too: assigning "AB" where the loaded value is "AB" plus 13
			' spaces raises both events and marks the row modified.
			If (String.Equals(Me._CURNCYID, value) = false) Then
				Me.OnCURNCYIDChanging(value)
				' PropertyChanging goes out before the field is overwritten, so a change tracker
				' listening to it can still read and keep the old value. Raising it after the
				' assignment would lose the original.
				Me.SendPropertyChanging
				Me._CURNCYID = value
				' The string must match the property name exactly, because PropertyChanged
				' listeners such as data bindings look the property up by this name.
				Me.SendPropertyChanged("CURNCYID")
				Me.OnCURNCYIDChanged
			End If
		End Set
	End Property
	
	''' <summary>
	''' SmallInt maps to Short, so values are limited to -32768 through 32767 on both sides.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CURRNIDX", DbType:="SmallInt NOT NULL")>  _
	Public Property CURRNIDX() As Short
		Get
			Return Me._CURRNIDX
		End Get
		Set
			' Value-type fields compare with =, so reassigning the current number raises nothing.
			' As far as change tracking is concerned, the object stays unmodified.
			If ((Me._CURRNIDX = value)  _
						= false) Then
				Me.OnCURRNIDXChanging(value)
				Me.SendPropertyChanging
				Me._CURRNIDX = value
				Me.SendPropertyChanged("CURRNIDX")
				Me.OnCURRNIDXChanged
			End If
		End Set
	End Property
	
	''' <summary>
	''' Decimal(19,5) holds at most 14 digits before the point and 5 after it.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_NOTEINDX", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property NOTEINDX() As Decimal
		Get
			Return Me._NOTEINDX
		End Get
		Set
			' Decimal equality ignores trailing zeros, so setting 2.50000 over a stored 2.5 counts
			' as no change and raises no events.
			If ((Me._NOTEINDX = value)  _
						= false) Then
				Me.OnNOTEINDXChanging(value)
				Me.SendPropertyChanging
				Me._NOTEINDX = value
				Me.SendPropertyChanged("NOTEINDX")
				Me.OnNOTEINDXChanged
			End If
		End Set
	End Property
	
	''' <summary>
	''' CanBeNull:=false mirrors the NOT NULL column, so a Nothing left in this property is sent as
	''' NULL and refused by the database on insert or update.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CRNCYDSC", DbType:="Char(31) NOT NULL", CanBeNull:=false)>  _
	Public Property CRNCYDSC() As String
		Get
			Return Me._CRNCYDSC
		End Get
		Set
			If (String.Equals(Me._CRNCYDSC, value) = false) Then
				Me.OnCRNCYDSCChanging(value)
				Me.SendPropertyChanging
				Me._CRNCYDSC = value
				Me.SendPropertyChanged("CRNCYDSC")
				Me.OnCRNCYDSCChanged
			End If
		End Set
	End Property
	
	''' <summary>
	''' Char(3) pads shorter values to three characters in the table. This affects the String.Equals
	''' guard in the setter the same way as for CURNCYID.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CRNCYSYM", DbType:="Char(3) NOT NULL", CanBeNull:=false)>  _
	Public Property CRNCYSYM() As String
		Get
			Return Me._CRNCYSYM
		End Get
		Set
			If (String.Equals(Me._CRNCYSYM, value) = false) Then
				Me.OnCRNCYSYMChanging(value)
				Me.SendPropertyChanging
				Me._CRNCYSYM = value
				Me.SendPropertyChanged("CRNCYSYM")
				Me.OnCRNCYSYMChanged
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CNYSYMAR_1", DbType:="SmallInt NOT NULL")>  _
	Public Property CNYSYMAR_1() As Short
		Get
			Return Me._CNYSYMAR_1
		End Get
		Set
			If ((Me._CNYSYMAR_1 = value)  _
						= false) Then
				Me.OnCNYSYMAR_1Changing(value)
				Me.SendPropertyChanging
				Me._CNYSYMAR_1 = value
				Me.SendPropertyChanged("CNYSYMAR_1")
				Me.OnCNYSYMAR_1Changed
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CNYSYMAR_2", DbType:="SmallInt NOT NULL")>  _
	Public Property CNYSYMAR_2() As Short
		Get
			Return Me._CNYSYMAR_2
		End Get
		Set
			If ((Me._CNYSYMAR_2 = value)  _
						= false) Then
				Me.OnCNYSYMAR_2Changing(value)
				Me.SendPropertyChanging
				Me._CNYSYMAR_2 = value
				Me.SendPropertyChanged("CNYSYMAR_2")
				Me.OnCNYSYMAR_2Changed
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CNYSYMAR_3", DbType:="SmallInt NOT NULL")>  _
	Public Property CNYSYMAR_3() As Short
		Get
			Return Me._CNYSYMAR_3
		End Get
		Set
			If ((Me._CNYSYMAR_3 = value)  _
						= false) Then
				Me.OnCNYSYMAR_3Changing(value)
				Me.SendPropertyChanging
				Me._CNYSYMAR_3 = value
				Me.SendPropertyChanged("CNYSYMAR_3")
				Me.OnCNYSYMAR_3Changed
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CYSYMPLC", DbType:="SmallInt NOT NULL")>  _
	Public Property CYSYMPLC() As Short
		Get
			Return Me._CYSYMPLC
		End Get
		Set
			If ((Me._CYSYMPLC = value)  _
						= false) Then
				Me.OnCYSYMPLCChanging(value)
				Me.SendPropertyChanging
				Me._CYSYMPLC = value
				Me.SendPropertyChanged("CYSYMPLC")
				Me.OnCYSYMPLCChanged
			End If
		End Set
	End Property
	
	''' <summary>
	''' TinyInt maps to Byte, giving 0 through 255. Byte is unsigned, unlike the Short columns
	''' around it.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_INCLSPAC", DbType:="TinyInt NOT NULL")>  _
	Public Property INCLSPAC() As Byte
		Get
			Return Me._INCLSPAC
		End Get
		Set
			If ((Me._INCLSPAC = value)  _
						= false) Then
				Me.OnINCLSPACChanging(value)
				Me.SendPropertyChanging
				Me._INCLSPAC = value
				Me.SendPropertyChanged("INCLSPAC")
				Me.OnINCLSPACChanged
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_NEGSYMBL", DbType:="SmallInt NOT NULL")>  _
	Public Property NEGSYMBL() As Short
		Get
			Return Me._NEGSYMBL
		End Get
		Set
			If ((Me._NEGSYMBL = value)  _
						= false) Then
				Me.OnNEGSYMBLChanging(value)
				Me.SendPropertyChanging
				Me._NEGSYMBL = value
				Me.SendPropertyChanged("NEGSYMBL")
				Me.OnNEGSYMBLChanged
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_NGSMAMPC", DbType:="SmallInt NOT NULL")>  _
	Public Property NGSMAMPC() As Short
		Get
			Return Me._NGSMAMPC
		End Get
		Set
			If ((Me._NGSMAMPC = value)  _
						= false) Then
				Me.OnNGSMAMPCChanging(value)
				Me.SendPropertyChanging
				Me._NGSMAMPC = value
				Me.SendPropertyChanged("NGSMAMPC")
				Me.OnNGSMAMPCChanged
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_NEGSMPLC", DbType:="SmallInt NOT NULL")>  _
	Public Property NEGSMPLC() As Short
		Get
			Return Me._NEGSMPLC
		End Get
		Set
			If ((Me._NEGSMPLC = value)  _
						= false) Then
				Me.OnNEGSMPLCChanging(value)
				Me.SendPropertyChanging
				Me._NEGSMPLC = value
				Me.SendPropertyChanged("NEGSMPLC")
				Me.OnNEGSMPLCChanged
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DECSYMBL", DbType:="SmallInt NOT NULL")>  _
	Public Property DECSYMBL() As Short
		Get
			Return Me._DECSYMBL
		End Get
		Set
			If ((Me._DECSYMBL = value)  _
						= false) Then
				Me.OnDECSYMBLChanging(value)
				Me.SendPropertyChanging
				Me._DECSYMBL = value
				Me.SendPropertyChanged("DECSYMBL")
				Me.OnDECSYMBLChanged
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DECPLCUR", DbType:="SmallInt NOT NULL")>  _
	Public Property DECPLCUR() As Short
		Get
			Return Me._DECPLCUR
		End Get
		Set
			If ((Me._DECPLCUR = value)  _
						= false) Then
				Me.OnDECPLCURChanging(value)
				Me.SendPropertyChanging
				Me._DECPLCUR = value
				Me.SendPropertyChanged("DECPLCUR")
				Me.OnDECPLCURChanged
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_THOUSSYM", DbType:="SmallInt NOT NULL")>  _
	Public Property THOUSSYM() As Short
		Get
			Return Me._THOUSSYM
		End Get
		Set
			If ((Me._THOUSSYM = value)  _
						= false) Then
				Me.OnTHOUSSYMChanging(value)
				Me.SendPropertyChanging
				Me._THOUSSYM = value
				Me.SendPropertyChanged("THOUSSYM")
				Me.OnTHOUSSYMChanged
			End If
		End Set
	End Property
	
	''' <summary>
	''' The three CURTEXT columns share the same Char(25) NOT NULL mapping and the same padding
	''' behaviour on read.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CURTEXT_1", DbType:="Char(25) NOT NULL", CanBeNull:=false)>  _
	Public Property CURTEXT_1() As String
		Get
			Return Me._CURTEXT_1
		End Get
		Set
			If (String.Equals(Me._CURTEXT_1, value) = false) Then
				Me.OnCURTEXT_1Changing(value)
				Me.SendPropertyChanging
				Me._CURTEXT_1 = value
				Me.SendPropertyChanged("CURTEXT_1")
				Me.OnCURTEXT_1Changed
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CURTEXT_2", DbType:="Char(25) NOT NULL", CanBeNull:=false)>  _
	Public Property CURTEXT_2() As String
		Get
			Return Me._CURTEXT_2
		End Get
		Set
			If (String.Equals(Me._CURTEXT_2, value) = false) Then
				Me.OnCURTEXT_2Changing(value)
				Me.SendPropertyChanging
				Me._CURTEXT_2 = value
				Me.SendPropertyChanged("CURTEXT_2")
				Me.OnCURTEXT_2Changed
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CURTEXT_3", DbType:="Char(25) NOT NULL", CanBeNull:=false)>  _
	Public Property CURTEXT_3() As String
		Get
			Return Me._CURTEXT_3
		End Get
		Set
			If (String.Equals(Me._CURTEXT_3, value) = false) Then
				Me.OnCURTEXT_3Changing(value)
				Me.SendPropertyChanging
				Me._CURTEXT_3 = value
				Me.SendPropertyChanged("CURTEXT_3")
				Me.OnCURTEXT_3Changed
			End If
		End Set
	End Property
	
	''' <summary>
	''' Char(3) NOT NULL, with the same padding and Nothing rules as CRNCYSYM.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ISOCURRC", DbType:="Char(3) NOT NULL", CanBeNull:=false)>  _
	Public Property ISOCURRC() As String
		Get
			Return Me._ISOCURRC
		End Get
		Set
			If (String.Equals(Me._ISOCURRC, value) = false) Then
				Me.OnISOCURRCChanging(value)
				Me.SendPropertyChanging
				Me._ISOCURRC = value
				Me.SendPropertyChanged("ISOCURRC")
				Me.OnISOCURRCChanged
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CURLNGID", DbType:="SmallInt NOT NULL")>  _
	Public Property CURLNGID() As Short
		Get
			Return Me._CURLNGID
		End Get
		Set
			If ((Me._CURLNGID = value)  _
						= false) Then
				Me.OnCURLNGIDChanging(value)
				Me.SendPropertyChanging
				Me._CURLNGID = value
				Me.SendPropertyChanged("CURLNGID")
				Me.OnCURLNGIDChanged
			End If
		End Set
	End Property
	
	''' <summary>
	''' IsDbGenerated with IDENTITY means the database assigns this number on insert and LINQ to SQL
	''' leaves it out of the INSERT. AutoSync.Always reads it back into the field after each insert
	''' and update; because that write goes through Storage, it raises no change events.
	''' </summary>
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DEX_ROW_ID", AutoSync:=AutoSync.Always, DbType:="Int NOT NULL IDENTITY", IsDbGenerated:=true)>  _
	Public Property DEX_ROW_ID() As Integer
		Get
			Return Me._DEX_ROW_ID
		End Get
		Set
			' Setting this in code still runs the full hook and event sequence. On insert, though,
			' the database rather than this value decides the number.
			If ((Me._DEX_ROW_ID = value)  _
						= false) Then
				Me.OnDEX_ROW_IDChanging(value)
				Me.SendPropertyChanging
				Me._DEX_ROW_ID = value
				Me.SendPropertyChanged("DEX_ROW_ID")
				Me.OnDEX_ROW_IDChanged
			End If
		End Set
	End Property
	
	''' <summary>
	''' Raised by SendPropertyChanging just before a column field is written, always with an empty
	''' property name.
	''' </summary>
	Public Event PropertyChanging As PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
	
	''' <summary>
	''' Raised by SendPropertyChanged after a column field is written, carrying that property's
	''' name.
	''' </summary>
	Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
	
	''' <summary>
	''' PropertyChangingEvent is the delegate field Visual Basic creates behind the PropertyChanging
	''' event. It is Nothing while no handler is attached, and then the raise is skipped.
	''' Overridable lets a derived class change notification while every setter keeps calling
	''' through here.
	''' </summary>
	Protected Overridable Sub SendPropertyChanging()
		If ((Not (Me.PropertyChangingEvent) Is Nothing)  _
					= true) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	''' <summary>
	''' Unlike the changing side, this builds new arguments on each call so the property name
	''' reaches handlers. For example, changing CURRNIDX from 0 to 1 delivers "CURRNIDX" here after
	''' the field already holds 1.
	''' </summary>
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		If ((Not (Me.PropertyChangedEvent) Is Nothing)  _
					= true) Then
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class
