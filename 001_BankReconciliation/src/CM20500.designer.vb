Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions


<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.CM20500")>  _
Public Class CM20500
	Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = new System.ComponentModel.PropertyChangingEventArgs(String.Empty)
	
	Private _CHEKBKID As String
	
	Private _RECONUM As Decimal
	
	Private _Recond As Byte
	
	Private _StmntDate As Date
	
	Private _StmntBal As Decimal
	
	Private _CUTOFFBAL As Decimal
	
	Private _ClrdPay As Short
	
	Private _ClrdDep As Short
	
	Private _ClrePayAmt As Decimal
	
	Private _ClrdDepAmt As Decimal
	
	Private _Cleared_Difference As Decimal
	
	Private _OUTPAYTOT As Decimal
	
	Private _OUTDEPTOT As Decimal
	
	Private _IINADJTOT As Decimal
	
	Private _DECADJTOT As Decimal
	
	Private _ASOFBAL As Decimal
	
	Private _CUTOFDAT As Date
	
	Private _GLPOSTDT As Date
	
	Private _MDFUSRID As String
	
	Private _MODIFDT As Date
	
	Private _CURNCYID As String
	
	Private _NOTEINDX As Decimal
	
	Private _RCRDSTTS As Short
	
	Private _Reconcile_Messages As System.Data.Linq.Binary
	
	Private _AUDITTRAIL As String
	
	Private _DEX_ROW_ID As Integer
	
	Public Sub New()
		MyBase.New
	End Sub
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CHEKBKID", DbType:="Char(15) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Recond", DbType:="TinyInt NOT NULL")>  _
	Public Property Recond() As Byte
		Get
			Return Me._Recond
		End Get
		Set
			If ((Me._Recond = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._Recond = value
				Me.SendPropertyChanged("Recond")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_StmntDate", DbType:="DateTime NOT NULL")>  _
	Public Property StmntDate() As Date
		Get
			Return Me._StmntDate
		End Get
		Set
			If ((Me._StmntDate = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._StmntDate = value
				Me.SendPropertyChanged("StmntDate")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_StmntBal", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property StmntBal() As Decimal
		Get
			Return Me._StmntBal
		End Get
		Set
			If ((Me._StmntBal = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._StmntBal = value
				Me.SendPropertyChanged("StmntBal")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CUTOFFBAL", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property CUTOFFBAL() As Decimal
		Get
			Return Me._CUTOFFBAL
		End Get
		Set
			If ((Me._CUTOFFBAL = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._CUTOFFBAL = value
				Me.SendPropertyChanged("CUTOFFBAL")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ClrdPay", DbType:="SmallInt NOT NULL")>  _
	Public Property ClrdPay() As Short
		Get
			Return Me._ClrdPay
		End Get
		Set
			If ((Me._ClrdPay = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ClrdPay = value
				Me.SendPropertyChanged("ClrdPay")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ClrdDep", DbType:="SmallInt NOT NULL")>  _
	Public Property ClrdDep() As Short
		Get
			Return Me._ClrdDep
		End Get
		Set
			If ((Me._ClrdDep = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ClrdDep = value
				Me.SendPropertyChanged("ClrdDep")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ClrePayAmt", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ClrePayAmt() As Decimal
		Get
			Return Me._ClrePayAmt
		End Get
		Set
			If ((Me._ClrePayAmt = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ClrePayAmt = value
				Me.SendPropertyChanged("ClrePayAmt")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ClrdDepAmt", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ClrdDepAmt() As Decimal
		Get
			Return Me._ClrdDepAmt
		End Get
		Set
			If ((Me._ClrdDepAmt = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ClrdDepAmt = value
				Me.SendPropertyChanged("ClrdDepAmt")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Cleared_Difference", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property Cleared_Difference() As Decimal
		Get
			Return Me._Cleared_Difference
		End Get
		Set
			If ((Me._Cleared_Difference = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._Cleared_Difference = value
				Me.SendPropertyChanged("Cleared_Difference")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_OUTPAYTOT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property OUTPAYTOT() As Decimal
		Get
			Return Me._OUTPAYTOT
		End Get
		Set
			If ((Me._OUTPAYTOT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._OUTPAYTOT = value
				Me.SendPropertyChanged("OUTPAYTOT")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_OUTDEPTOT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property OUTDEPTOT() As Decimal
		Get
			Return Me._OUTDEPTOT
		End Get
		Set
			If ((Me._OUTDEPTOT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._OUTDEPTOT = value
				Me.SendPropertyChanged("OUTDEPTOT")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_IINADJTOT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property IINADJTOT() As Decimal
		Get
			Return Me._IINADJTOT
		End Get
		Set
			If ((Me._IINADJTOT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._IINADJTOT = value
				Me.SendPropertyChanged("IINADJTOT")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DECADJTOT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property DECADJTOT() As Decimal
		Get
			Return Me._DECADJTOT
		End Get
		Set
			If ((Me._DECADJTOT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DECADJTOT = value
				Me.SendPropertyChanged("DECADJTOT")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ASOFBAL", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ASOFBAL() As Decimal
		Get
			Return Me._ASOFBAL
		End Get
		Set
			If ((Me._ASOFBAL = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ASOFBAL = value
				Me.SendPropertyChanged("ASOFBAL")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CUTOFDAT", DbType:="DateTime NOT NULL")>  _
	Public Property CUTOFDAT() As Date
		Get
			Return Me._CUTOFDAT
		End Get
		Set
			If ((Me._CUTOFDAT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._CUTOFDAT = value
				Me.SendPropertyChanged("CUTOFDAT")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_GLPOSTDT", DbType:="DateTime NOT NULL")>  _
	Public Property GLPOSTDT() As Date
		Get
			Return Me._GLPOSTDT
		End Get
		Set
			If ((Me._GLPOSTDT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._GLPOSTDT = value
				Me.SendPropertyChanged("GLPOSTDT")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_MDFUSRID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property MDFUSRID() As String
		Get
			Return Me._MDFUSRID
		End Get
		Set
			If (String.Equals(Me._MDFUSRID, value) = false) Then
				Me.SendPropertyChanging
				Me._MDFUSRID = value
				Me.SendPropertyChanged("MDFUSRID")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_MODIFDT", DbType:="DateTime NOT NULL")>  _
	Public Property MODIFDT() As Date
		Get
			Return Me._MODIFDT
		End Get
		Set
			If ((Me._MODIFDT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._MODIFDT = value
				Me.SendPropertyChanged("MODIFDT")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CURNCYID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property CURNCYID() As String
		Get
			Return Me._CURNCYID
		End Get
		Set
			If (String.Equals(Me._CURNCYID, value) = false) Then
				Me.SendPropertyChanging
				Me._CURNCYID = value
				Me.SendPropertyChanged("CURNCYID")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_NOTEINDX", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property NOTEINDX() As Decimal
		Get
			Return Me._NOTEINDX
		End Get
		Set
			If ((Me._NOTEINDX = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._NOTEINDX = value
				Me.SendPropertyChanged("NOTEINDX")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_RCRDSTTS", DbType:="SmallInt NOT NULL")>  _
	Public Property RCRDSTTS() As Short
		Get
			Return Me._RCRDSTTS
		End Get
		Set
			If ((Me._RCRDSTTS = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._RCRDSTTS = value
				Me.SendPropertyChanged("RCRDSTTS")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Reconcile_Messages", DbType:="Binary(4) NOT NULL", CanBeNull:=false, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>  _
	Public Property Reconcile_Messages() As System.Data.Linq.Binary
		Get
			Return Me._Reconcile_Messages
		End Get
		Set
			If (Object.Equals(Me._Reconcile_Messages, value) = false) Then
				Me.SendPropertyChanging
				Me._Reconcile_Messages = value
				Me.SendPropertyChanged("Reconcile_Messages")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_AUDITTRAIL", DbType:="Char(13) NOT NULL", CanBeNull:=false)>  _
	Public Property AUDITTRAIL() As String
		Get
			Return Me._AUDITTRAIL
		End Get
		Set
			If (String.Equals(Me._AUDITTRAIL, value) = false) Then
				Me.SendPropertyChanging
				Me._AUDITTRAIL = value
				Me.SendPropertyChanged("AUDITTRAIL")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DEX_ROW_ID", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.Always, DbType:="Int NOT NULL IDENTITY", IsDbGenerated:=true)>  _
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
	
	Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
	
	Protected Overridable Sub SendPropertyChanging()
		If ((Not (Me.PropertyChangingEvent) Is Nothing)  _
					= true) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
		If ((Not (Me.PropertyChangedEvent) Is Nothing)  _
					= true) Then
			RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class
