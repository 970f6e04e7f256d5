Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.CM20200")>  _
Public Class CM20200
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    Private _CMRECNUM As Decimal
    
    Private _sRecNum As String
    
    Private _RCRDSTTS As Short
    
    Private _CHEKBKID As String
    
    Private _CMTrxNum As String
    
    Private _CMTrxType As Short
    
    Private _TRXDATE As Date
    
    Private _GLPOSTDT As Date
    
    Private _TRXAMNT As Decimal
    
    Private _CURNCYID As String
    
    Private _CMLinkID As String
    
    Private _paidtorcvdfrom As String
    
    Private _DSCRIPTN As String
    
    Private _Recond As Byte
    
    Private _RECONUM As Decimal
    
    Private _ClrdAmt As Decimal
    
    Private _clearedate As Date
    
    Private _VOIDED As Byte
    
    Private _VOIDDATE As Date
    
    Private _VOIDPDATE As Date
    
    Private _VOIDDESC As String
    
    Private _NOTEINDX As Decimal
    
    Private _AUDITTRAIL As String
    
    Private _DEPTYPE As Short
    
    Private _SOURCDOC As String
    
    Private _SRCDOCTYP As Short
    
    Private _SRCDOCNUM As String
    
    Private _POSTEDDT As Date
    
    Private _PTDUSRID As String
    
    Private _MODIFDT As Date
    
    Private _MDFUSRID As String
    
    Private _USERDEF1 As String
    
    Private _USERDEF2 As String
    
    Private _ORIGAMT As Decimal
    
    Private _Checkbook_Amount As Decimal
    
    Private _RATETPID As String
    
    Private _EXGTBLID As String
    
    Private _XCHGRATE As Decimal
    
    Private _EXCHDATE As Date
    
    Private _TIME1 As Date
    
    Private _RTCLCMTD As Short
    
    Private _EXPNDATE As Date
    
    Private _CURRNIDX As Short
    
    Private _DECPLCUR As Short
    
    Private _DENXRATE As Decimal
    
    Private _MCTRXSTT As Short
    
    Private _Xfr_Record_Number As Decimal
    
    Private _EFTFLAG As Byte
    
    Private _VNDCHKNM As String
    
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
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_sRecNum", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
    Public Property sRecNum() As String
        Get
            Return Me._sRecNum
        End Get
        Set
            If (String.Equals(Me._sRecNum, value) = false) Then
                Me.SendPropertyChanging
                Me._sRecNum = value
                Me.SendPropertyChanged("sRecNum")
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
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_VOIDED", DbType:="TinyInt NOT NULL")>  _
    Public Property VOIDED() As Byte
        Get
            Return Me._VOIDED
        End Get
        Set
            If ((Me._VOIDED = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._VOIDED = value
                Me.SendPropertyChanged("VOIDED")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_VOIDDATE", DbType:="DateTime NOT NULL")>  _
    Public Property VOIDDATE() As Date
        Get
            Return Me._VOIDDATE
        End Get
        Set
            If ((Me._VOIDDATE = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._VOIDDATE = value
                Me.SendPropertyChanged("VOIDDATE")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_VOIDPDATE", DbType:="DateTime NOT NULL")>  _
    Public Property VOIDPDATE() As Date
        Get
            Return Me._VOIDPDATE
        End Get
        Set
            If ((Me._VOIDPDATE = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._VOIDPDATE = value
                Me.SendPropertyChanged("VOIDPDATE")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_VOIDDESC", DbType:="Char(31) NOT NULL", CanBeNull:=false)>  _
    Public Property VOIDDESC() As String
        Get
            Return Me._VOIDDESC
        End Get
        Set
            If (String.Equals(Me._VOIDDESC, value) = false) Then
                Me.SendPropertyChanging
                Me._VOIDDESC = value
                Me.SendPropertyChanged("VOIDDESC")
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
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_POSTEDDT", DbType:="DateTime NOT NULL")>  _
    Public Property POSTEDDT() As Date
        Get
            Return Me._POSTEDDT
        End Get
        Set
            If ((Me._POSTEDDT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._POSTEDDT = value
                Me.SendPropertyChanged("POSTEDDT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PTDUSRID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property PTDUSRID() As String
        Get
            Return Me._PTDUSRID
        End Get
        Set
            If (String.Equals(Me._PTDUSRID, value) = false) Then
                Me.SendPropertyChanging
                Me._PTDUSRID = value
                Me.SendPropertyChanged("PTDUSRID")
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
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_USERDEF1", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
    Public Property USERDEF1() As String
        Get
            Return Me._USERDEF1
        End Get
        Set
            If (String.Equals(Me._USERDEF1, value) = false) Then
                Me.SendPropertyChanging
                Me._USERDEF1 = value
                Me.SendPropertyChanged("USERDEF1")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_USERDEF2", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
    Public Property USERDEF2() As String
        Get
            Return Me._USERDEF2
        End Get
        Set
            If (String.Equals(Me._USERDEF2, value) = false) Then
                Me.SendPropertyChanging
                Me._USERDEF2 = value
                Me.SendPropertyChanged("USERDEF2")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORIGAMT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORIGAMT() As Decimal
        Get
            Return Me._ORIGAMT
        End Get
        Set
            If ((Me._ORIGAMT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORIGAMT = value
                Me.SendPropertyChanged("ORIGAMT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Checkbook_Amount", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property Checkbook_Amount() As Decimal
        Get
            Return Me._Checkbook_Amount
        End Get
        Set
            If ((Me._Checkbook_Amount = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._Checkbook_Amount = value
                Me.SendPropertyChanged("Checkbook_Amount")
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
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Xfr_Record_Number", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property Xfr_Record_Number() As Decimal
        Get
            Return Me._Xfr_Record_Number
        End Get
        Set
            If ((Me._Xfr_Record_Number = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._Xfr_Record_Number = value
                Me.SendPropertyChanged("Xfr_Record_Number")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EFTFLAG", DbType:="TinyInt NOT NULL")>  _
    Public Property EFTFLAG() As Byte
        Get
            Return Me._EFTFLAG
        End Get
        Set
            If ((Me._EFTFLAG = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._EFTFLAG = value
                Me.SendPropertyChanged("EFTFLAG")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_VNDCHKNM", DbType:="Char(65) NOT NULL", CanBeNull:=false)>  _
    Public Property VNDCHKNM() As String
        Get
            Return Me._VNDCHKNM
        End Get
        Set
            If (String.Equals(Me._VNDCHKNM, value) = false) Then
                Me.SendPropertyChanging
                Me._VNDCHKNM = value
                Me.SendPropertyChanged("VNDCHKNM")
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
    
    Public Event PropertyChanging As PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Overridable Sub SendPropertyChanging() 
        If ((Not (Me.PropertyChangingEvent) Is Nothing)  _
                    = true) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
        
    End Sub
    
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String) 
        If ((Not (Me.PropertyChangedEvent) Is Nothing)  _
                    = true) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
        
    End Sub
End Class
