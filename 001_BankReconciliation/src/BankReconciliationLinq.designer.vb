Option Strict On
Option Explicit On


<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.CM20501")>  _
Public Class CM20501
	Implements Global.System.ComponentModel.INotifyPropertyChanging, Global.System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As Global.System.ComponentModel.PropertyChangingEventArgs = New Global.System.ComponentModel.PropertyChangingEventArgs(String.Empty)
	
	Private _CHEKBKID As String
	
	Private _CMRECNUM As Decimal
	
	Private _RECONUM As Decimal
	
	Private _DSTSQNUM As Integer
	
	Private _DSTINDX As Integer
	
	Private _TRXDATE As Date
	
	Private _CMTrxType As Short
	
	Private _TRXAMNT As Decimal
	
	Private _POSTED As Byte
	
	Private _DistRef As String
	
	Private _CMTrxNum As String
	
	Private _GLPOSTDT As Date
	
	Private _NOTEINDX As Decimal
	
	Private _CURNCYID As String
	
	Private _CURRNIDX As Short
	
	Private _RATETPID As String
	
	Private _EXGTBLID As String
	
	Private _XCHGRATE As Decimal
	
	Private _EXCHDATE As Date
	
	Private _TIME1 As Date
	
	Private _RTCLCMTD As Short
	
	Private _EXPNDATE As Date
	
	Private _DECPLCUR As Short
	
	Private _DENXRATE As Decimal
	
	Private _MCTRXSTT As Short
	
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CMRECNUM", DbType:="Decimal(19,5) NOT NULL")>  _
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DSTSQNUM", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
	Public Property DSTSQNUM() As Integer
		Get
			Return Me._DSTSQNUM
		End Get
		Set
			If ((Me._DSTSQNUM = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DSTSQNUM = value
				Me.SendPropertyChanged("DSTSQNUM")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DSTINDX", DbType:="Int NOT NULL")>  _
	Public Property DSTINDX() As Integer
		Get
			Return Me._DSTINDX
		End Get
		Set
			If ((Me._DSTINDX = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DSTINDX = value
				Me.SendPropertyChanged("DSTINDX")
			End If
		End Set
	End Property
	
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CMTrxType", DbType:="SmallInt NOT NULL")>  _
	Public Property CMTrxType() As Short
		Get
			Return Me._CMTrxType
		End Get
		Set
			If ((Me._CMTrxType = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._CMTrxType = value
				Me.SendPropertyChanged("CMTrxType")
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_POSTED", DbType:="TinyInt NOT NULL")>  _
	Public Property POSTED() As Byte
		Get
			Return Me._POSTED
		End Get
		Set
			If ((Me._POSTED = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._POSTED = value
				Me.SendPropertyChanged("POSTED")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DistRef", DbType:="Char(31) NOT NULL", CanBeNull:=false)>  _
	Public Property DistRef() As String
		Get
			Return Me._DistRef
		End Get
		Set
			If (String.Equals(Me._DistRef, value) = false) Then
				Me.SendPropertyChanging
				Me._DistRef = value
				Me.SendPropertyChanged("DistRef")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CMTrxNum", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
	Public Property CMTrxNum() As String
		Get
			Return Me._CMTrxNum
		End Get
		Set
			If (String.Equals(Me._CMTrxNum, value) = false) Then
				Me.SendPropertyChanging
				Me._CMTrxNum = value
				Me.SendPropertyChanged("CMTrxNum")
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CURRNIDX", DbType:="SmallInt NOT NULL")>  _
	Public Property CURRNIDX() As Short
		Get
			Return Me._CURRNIDX
		End Get
		Set
			If ((Me._CURRNIDX = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._CURRNIDX = value
				Me.SendPropertyChanged("CURRNIDX")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_RATETPID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property RATETPID() As String
		Get
			Return Me._RATETPID
		End Get
		Set
			If (String.Equals(Me._RATETPID, value) = false) Then
				Me.SendPropertyChanging
				Me._RATETPID = value
				Me.SendPropertyChanged("RATETPID")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EXGTBLID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property EXGTBLID() As String
		Get
			Return Me._EXGTBLID
		End Get
		Set
			If (String.Equals(Me._EXGTBLID, value) = false) Then
				Me.SendPropertyChanging
				Me._EXGTBLID = value
				Me.SendPropertyChanged("EXGTBLID")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_XCHGRATE", DbType:="Decimal(19,7) NOT NULL")>  _
	Public Property XCHGRATE() As Decimal
		Get
			Return Me._XCHGRATE
		End Get
		Set
			If ((Me._XCHGRATE = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._XCHGRATE = value
				Me.SendPropertyChanged("XCHGRATE")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EXCHDATE", DbType:="DateTime NOT NULL")>  _
	Public Property EXCHDATE() As Date
		Get
			Return Me._EXCHDATE
		End Get
		Set
			If ((Me._EXCHDATE = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._EXCHDATE = value
				Me.SendPropertyChanged("EXCHDATE")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TIME1", DbType:="DateTime NOT NULL")>  _
	Public Property TIME1() As Date
		Get
			Return Me._TIME1
		End Get
		Set
			If ((Me._TIME1 = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._TIME1 = value
				Me.SendPropertyChanged("TIME1")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_RTCLCMTD", DbType:="SmallInt NOT NULL")>  _
	Public Property RTCLCMTD() As Short
		Get
			Return Me._RTCLCMTD
		End Get
		Set
			If ((Me._RTCLCMTD = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._RTCLCMTD = value
				Me.SendPropertyChanged("RTCLCMTD")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EXPNDATE", DbType:="DateTime NOT NULL")>  _
	Public Property EXPNDATE() As Date
		Get
			Return Me._EXPNDATE
		End Get
		Set
			If ((Me._EXPNDATE = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._EXPNDATE = value
				Me.SendPropertyChanged("EXPNDATE")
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
				Me.SendPropertyChanging
				Me._DECPLCUR = value
				Me.SendPropertyChanged("DECPLCUR")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DENXRATE", DbType:="Decimal(19,7) NOT NULL")>  _
	Public Property DENXRATE() As Decimal
		Get
			Return Me._DENXRATE
		End Get
		Set
			If ((Me._DENXRATE = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DENXRATE = value
				Me.SendPropertyChanged("DENXRATE")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_MCTRXSTT", DbType:="SmallInt NOT NULL")>  _
	Public Property MCTRXSTT() As Short
		Get
			Return Me._MCTRXSTT
		End Get
		Set
			If ((Me._MCTRXSTT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._MCTRXSTT = value
				Me.SendPropertyChanged("MCTRXSTT")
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
	
	Public Event PropertyChanging As Global.System.ComponentModel.PropertyChangingEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
	
	Protected Overridable Sub SendPropertyChanging()
		If (Not (Me.PropertyChangingEvent) Is Nothing) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
		
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
		If (Not (Me.PropertyChangedEvent) Is Nothing) Then
			RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
		End If
		
	End Sub
End Class

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.CM00002")>  _
Public Class CM00002
	Implements Global.System.ComponentModel.INotifyPropertyChanging, Global.System.ComponentModel.INotifyPropertyChanged
	
	Private Shared emptyChangingEventArgs As Global.System.ComponentModel.PropertyChangingEventArgs = New Global.System.ComponentModel.PropertyChangingEventArgs(String.Empty)
	
	Private _CMRECNUM As Decimal
	
	Private _RECONUM As Decimal
	
	Private _CMTrxNum As String
	
	Private _CMTrxType As Short
	
	Private _CMLinkID As String
	
	Private _TRXDATE As Date
	
	Private _TRXAMNT As Decimal
	
	Private _clearedate As Date
	
	Private _ClrdAmt As Decimal
	
	Private _CURNCYID As String
	
	Private _paidtorcvdfrom As String
	
	Private _DSCRIPTN As String
	
	Private _DEPTYPE As Short
	
	Private _SOURCDOC As String
	
	Private _SRCDOCTYP As Short
	
	Private _SRCDOCNUM As String
	
	Private _UPDATED As Byte
	
	Private _RECONFLG As Byte
	
	Private _CHGFLAG As Byte
	
	Private _MARKED As Byte
	
	Private _USERID As String
	
	Private _CHEKBKID As String
	
	Private _DEX_ROW_ID As Integer
	
	Public Sub New()
		MyBase.New
	End Sub
	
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CMTrxNum", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
	Public Property CMTrxNum() As String
		Get
			Return Me._CMTrxNum
		End Get
		Set
			If (String.Equals(Me._CMTrxNum, value) = false) Then
				Me.SendPropertyChanging
				Me._CMTrxNum = value
				Me.SendPropertyChanged("CMTrxNum")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CMTrxType", DbType:="SmallInt NOT NULL")>  _
	Public Property CMTrxType() As Short
		Get
			Return Me._CMTrxType
		End Get
		Set
			If ((Me._CMTrxType = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._CMTrxType = value
				Me.SendPropertyChanged("CMTrxType")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CMLinkID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property CMLinkID() As String
		Get
			Return Me._CMLinkID
		End Get
		Set
			If (String.Equals(Me._CMLinkID, value) = false) Then
				Me.SendPropertyChanging
				Me._CMLinkID = value
				Me.SendPropertyChanged("CMLinkID")
			End If
		End Set
	End Property
	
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_paidtorcvdfrom", DbType:="Char(65) NOT NULL", CanBeNull:=false)>  _
	Public Property paidtorcvdfrom() As String
		Get
			Return Me._paidtorcvdfrom
		End Get
		Set
			If (String.Equals(Me._paidtorcvdfrom, value) = false) Then
				Me.SendPropertyChanging
				Me._paidtorcvdfrom = value
				Me.SendPropertyChanged("paidtorcvdfrom")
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
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DEPTYPE", DbType:="SmallInt NOT NULL")>  _
	Public Property DEPTYPE() As Short
		Get
			Return Me._DEPTYPE
		End Get
		Set
			If ((Me._DEPTYPE = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DEPTYPE = value
				Me.SendPropertyChanged("DEPTYPE")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SOURCDOC", DbType:="Char(11) NOT NULL", CanBeNull:=false)>  _
	Public Property SOURCDOC() As String
		Get
			Return Me._SOURCDOC
		End Get
		Set
			If (String.Equals(Me._SOURCDOC, value) = false) Then
				Me.SendPropertyChanging
				Me._SOURCDOC = value
				Me.SendPropertyChanged("SOURCDOC")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SRCDOCTYP", DbType:="SmallInt NOT NULL")>  _
	Public Property SRCDOCTYP() As Short
		Get
			Return Me._SRCDOCTYP
		End Get
		Set
			If ((Me._SRCDOCTYP = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._SRCDOCTYP = value
				Me.SendPropertyChanged("SRCDOCTYP")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SRCDOCNUM", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
	Public Property SRCDOCNUM() As String
		Get
			Return Me._SRCDOCNUM
		End Get
		Set
			If (String.Equals(Me._SRCDOCNUM, value) = false) Then
				Me.SendPropertyChanging
				Me._SRCDOCNUM = value
				Me.SendPropertyChanged("SRCDOCNUM")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_UPDATED", DbType:="TinyInt NOT NULL")>  _
	Public Property UPDATED() As Byte
		Get
			Return Me._UPDATED
		End Get
		Set
			If ((Me._UPDATED = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._UPDATED = value
				Me.SendPropertyChanged("UPDATED")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_RECONFLG", DbType:="TinyInt NOT NULL")>  _
	Public Property RECONFLG() As Byte
		Get
			Return Me._RECONFLG
		End Get
		Set
			If ((Me._RECONFLG = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._RECONFLG = value
				Me.SendPropertyChanged("RECONFLG")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CHGFLAG", DbType:="TinyInt NOT NULL", IsPrimaryKey:=true)>  _
	Public Property CHGFLAG() As Byte
		Get
			Return Me._CHGFLAG
		End Get
		Set
			If ((Me._CHGFLAG = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._CHGFLAG = value
				Me.SendPropertyChanged("CHGFLAG")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_MARKED", DbType:="TinyInt NOT NULL")>  _
	Public Property MARKED() As Byte
		Get
			Return Me._MARKED
		End Get
		Set
			If ((Me._MARKED = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._MARKED = value
				Me.SendPropertyChanged("MARKED")
			End If
		End Set
	End Property
	
	<Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_USERID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property USERID() As String
		Get
			Return Me._USERID
		End Get
		Set
			If (String.Equals(Me._USERID, value) = false) Then
				Me.SendPropertyChanging
				Me._USERID = value
				Me.SendPropertyChanged("USERID")
			End If
		End Set
	End Property
	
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
	
	Public Event PropertyChanging As Global.System.ComponentModel.PropertyChangingEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanging.PropertyChanging
	
	Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
	
	Protected Overridable Sub SendPropertyChanging()
		If (Not (Me.PropertyChangingEvent) Is Nothing) Then
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
		
	End Sub
	
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
		If (Not (Me.PropertyChangedEvent) Is Nothing) Then
			RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
		End If
		
	End Sub
End Class
