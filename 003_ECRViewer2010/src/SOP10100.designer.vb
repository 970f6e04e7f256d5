Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions


<Table(Name:="dbo.SOP10100")>  _
Friend Class SOP10100
    Implements INotifyPropertyChanging, INotifyPropertyChanged
    
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    Private _SOPTYPE As Short
    
    Private _SOPNUMBE As String
    
    Private _ORIGTYPE As Short
    
    Private _ORIGNUMB As String
    
    Private _DOCID As String
    
    Private _DOCDATE As Date
    
    Private _GLPOSTDT As Date
    
    Private _QUOTEDAT As Date
    
    Private _QUOEXPDA As Date
    
    Private _ORDRDATE As Date
    
    Private _INVODATE As Date
    
    Private _BACKDATE As Date
    
    Private _RETUDATE As Date
    
    Private _ReqShipDate As Date
    
    Private _FUFILDAT As Date
    
    Private _ACTLSHIP As Date
    
    Private _DISCDATE As Date
    
    Private _DUEDATE As Date
    
    Private _REPTING As Byte
    
    Private _TRXFREQU As Short
    
    Private _TIMEREPD As Short
    
    Private _TIMETREP As Short
    
    Private _DYSTINCR As Short
    
    Private _DTLSTREP As Date
    
    Private _DSTBTCH1 As String
    
    Private _DSTBTCH2 As String
    
    Private _USDOCID1 As String
    
    Private _USDOCID2 As String
    
    Private _DISCFRGT As Decimal
    
    Private _ORDAVFRT As Decimal
    
    Private _DISCMISC As Decimal
    
    Private _ORDAVMSC As Decimal
    
    Private _DISAVAMT As Decimal
    
    Private _ORDAVAMT As Decimal
    
    Private _DISCRTND As Decimal
    
    Private _ORDISRTD As Decimal
    
    Private _DISTKNAM As Decimal
    
    Private _ORDISTKN As Decimal
    
    Private _DSCPCTAM As Short
    
    Private _DSCDLRAM As Decimal
    
    Private _ORDDLRAT As Decimal
    
    Private _DISAVTKN As Decimal
    
    Private _ORDATKN As Decimal
    
    Private _PYMTRMID As String
    
    Private _PRCLEVEL As String
    
    Private _LOCNCODE As String
    
    Private _BCHSOURC As String
    
    Private _BACHNUMB As String
    
    Private _CUSTNMBR As String
    
    Private _CUSTNAME As String
    
    Private _CSTPONBR As String
    
    Private _PROSPECT As Short
    
    Private _MSTRNUMB As Integer
    
    Private _PCKSLPNO As String
    
    Private _PICTICNU As String
    
    Private _MRKDNAMT As Decimal
    
    Private _ORMRKDAM As Decimal
    
    Private _PRBTADCD As String
    
    Private _PRSTADCD As String
    
    Private _CNTCPRSN As String
    
    Private _ShipToName As String
    
    Private _ADDRESS1 As String
    
    Private _ADDRESS2 As String
    
    Private _ADDRESS3 As String
    
    Private _CITY As String
    
    Private _STATE As String
    
    Private _ZIPCODE As String
    
    Private _CCode As String
    
    Private _COUNTRY As String
    
    Private _PHNUMBR1 As String
    
    Private _PHNUMBR2 As String
    
    Private _PHONE3 As String
    
    Private _FAXNUMBR As String
    
    Private _COMAPPTO As Short
    
    Private _COMMAMNT As Decimal
    
    Private _OCOMMAMT As Decimal
    
    Private _CMMSLAMT As Decimal
    
    Private _ORCOSAMT As Decimal
    
    Private _NCOMAMNT As Decimal
    
    Private _ORNCMAMT As Decimal
    
    Private _SHIPMTHD As String
    
    Private _TRDISAMT As Decimal
    
    Private _ORTDISAM As Decimal
    
    Private _TRDISPCT As Short
    
    Private _SUBTOTAL As Decimal
    
    Private _ORSUBTOT As Decimal
    
    Private _REMSUBTO As Decimal
    
    Private _OREMSUBT As Decimal
    
    Private _EXTDCOST As Decimal
    
    Private _OREXTCST As Decimal
    
    Private _FRTAMNT As Decimal
    
    Private _ORFRTAMT As Decimal
    
    Private _MISCAMNT As Decimal
    
    Private _ORMISCAMT As Decimal
    
    Private _TXENGCLD As Byte
    
    Private _TAXEXMT1 As String
    
    Private _TAXEXMT2 As String
    
    Private _TXRGNNUM As String
    
    Private _TAXSCHID As String
    
    Private _TXSCHSRC As Short
    
    Private _BSIVCTTL As Byte
    
    Private _FRTSCHID As String
    
    Private _FRTTXAMT As Decimal
    
    Private _ORFRTTAX As Decimal
    
    Private _FRGTTXBL As Short
    
    Private _MSCSCHID As String
    
    Private _MSCTXAMT As Decimal
    
    Private _ORMSCTAX As Decimal
    
    Private _MISCTXBL As Short
    
    Private _BKTFRTAM As Decimal
    
    Private _ORBKTFRT As Decimal
    
    Private _BKTMSCAM As Decimal
    
    Private _ORBKTMSC As Decimal
    
    Private _BCKTXAMT As Decimal
    
    Private _OBTAXAMT As Decimal
    
    Private _TXBTXAMT As Decimal
    
    Private _OTAXTAMT As Decimal
    
    Private _TAXAMNT As Decimal
    
    Private _ORTAXAMT As Decimal
    
    Private _ECTRX As Byte
    
    Private _DOCAMNT As Decimal
    
    Private _ORDOCAMT As Decimal
    
    Private _PYMTRCVD As Decimal
    
    Private _ORPMTRVD As Decimal
    
    Private _DEPRECVD As Decimal
    
    Private _ORDEPRVD As Decimal
    
    Private _CODAMNT As Decimal
    
    Private _ORCODAMT As Decimal
    
    Private _ACCTAMNT As Decimal
    
    Private _ORACTAMT As Decimal
    
    Private _SALSTERR As String
    
    Private _SLPRSNID As String
    
    Private _UPSZONE As String
    
    Private _TIMESPRT As Short
    
    Private _PSTGSTUS As Short
    
    Private _VOIDSTTS As Short
    
    Private _ALLOCABY As Short
    
    Private _NOTEINDX As Decimal
    
    Private _CURNCYID As String
    
    Private _CURRNIDX As Short
    
    Private _RATETPID As String
    
    Private _EXGTBLID As String
    
    Private _XCHGRATE As Decimal
    
    Private _DENXRATE As Decimal
    
    Private _EXCHDATE As Date
    
    Private _TIME1 As Date
    
    Private _RTCLCMTD As Short
    
    Private _MCTRXSTT As Short
    
    Private _TRXSORCE As String
    
    Private _SOPHDRE1 As Binary
    
    Private _SOPHDRE2 As Binary
    
    Private _SOPLNERR As Binary
    
    Private _SOPHDRFL As Binary
    
    Private _SOPMCERR As Binary
    
    Private _COMMNTID As String
    
    Private _REFRENCE As String
    
    Private _POSTEDDT As Date
    
    Private _PTDUSRID As String
    
    Private _USER2ENT As String
    
    Private _CREATDDT As Date
    
    Private _MODIFDT As Date
    
    Private _Tax_Date As Date
    
    Private _APLYWITH As Byte
    
    Private _WITHHAMT As Decimal
    
    Private _SHPPGDOC As Byte
    
    Private _CORRCTN As Byte
    
    Private _SIMPLIFD As Byte
    
    Private _CORRNXST As Byte
    
    Private _DOCNCORR As String
    
    Private _SEQNCORR As Short
    
    Private _SALEDATE As Date
    
    Private _SOPHDRE3 As Binary
    
    Private _EXCEPTIONALDEMAND As Byte
    
    Private _Flags As Short
    
    Private _BackoutTradeDisc As Decimal
    
    Private _OrigBackoutTradeDisc As Decimal
    
    Private _GPSFOINTEGRATIONID As String
    
    Private _INTEGRATIONSOURCE As Short
    
    Private _INTEGRATIONID As String
    
    Private _SOPSTATUS As Short
    
    Private _SHIPCOMPLETE As Byte
    
    Private _DIRECTDEBIT As Byte
    
    Private _WorkflowApprStatCreditLm As Short
    
    Private _WorkflowPriorityCreditLm As Short
    
    Private _WorkflowApprStatusQuote As Short
    
    Private _WorkflowPriorityQuote As Short
    
    Private _ContractExchangeRateStat As Short
    
    Private _DEX_ROW_TS As Date
    
    Private _DEX_ROW_ID As Integer
    
    Public Sub New()
        MyBase.New
    End Sub
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SOPTYPE", DbType:="SmallInt NOT NULL", IsPrimaryKey:=true)>  _
    Public Property SOPTYPE() As Short
        Get
            Return Me._SOPTYPE
        End Get
        Set
            If ((Me._SOPTYPE = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._SOPTYPE = value
                Me.SendPropertyChanged("SOPTYPE")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SOPNUMBE", DbType:="Char(21) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
    Public Property SOPNUMBE() As String
        Get
            Return Me._SOPNUMBE
        End Get
        Set
            If (String.Equals(Me._SOPNUMBE, value) = false) Then
                Me.SendPropertyChanging
                Me._SOPNUMBE = value
                Me.SendPropertyChanged("SOPNUMBE")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORIGTYPE", DbType:="SmallInt NOT NULL")>  _
    Public Property ORIGTYPE() As Short
        Get
            Return Me._ORIGTYPE
        End Get
        Set
            If ((Me._ORIGTYPE = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORIGTYPE = value
                Me.SendPropertyChanged("ORIGTYPE")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORIGNUMB", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
    Public Property ORIGNUMB() As String
        Get
            Return Me._ORIGNUMB
        End Get
        Set
            If (String.Equals(Me._ORIGNUMB, value) = false) Then
                Me.SendPropertyChanging
                Me._ORIGNUMB = value
                Me.SendPropertyChanged("ORIGNUMB")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DOCID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property DOCID() As String
        Get
            Return Me._DOCID
        End Get
        Set
            If (String.Equals(Me._DOCID, value) = false) Then
                Me.SendPropertyChanging
                Me._DOCID = value
                Me.SendPropertyChanged("DOCID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DOCDATE", DbType:="DateTime NOT NULL")>  _
    Public Property DOCDATE() As Date
        Get
            Return Me._DOCDATE
        End Get
        Set
            If ((Me._DOCDATE = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._DOCDATE = value
                Me.SendPropertyChanged("DOCDATE")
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
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_QUOTEDAT", DbType:="DateTime NOT NULL")>  _
    Public Property QUOTEDAT() As Date
        Get
            Return Me._QUOTEDAT
        End Get
        Set
            If ((Me._QUOTEDAT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._QUOTEDAT = value
                Me.SendPropertyChanged("QUOTEDAT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_QUOEXPDA", DbType:="DateTime NOT NULL")>  _
    Public Property QUOEXPDA() As Date
        Get
            Return Me._QUOEXPDA
        End Get
        Set
            If ((Me._QUOEXPDA = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._QUOEXPDA = value
                Me.SendPropertyChanged("QUOEXPDA")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORDRDATE", DbType:="DateTime NOT NULL")>  _
    Public Property ORDRDATE() As Date
        Get
            Return Me._ORDRDATE
        End Get
        Set
            If ((Me._ORDRDATE = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORDRDATE = value
                Me.SendPropertyChanged("ORDRDATE")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_INVODATE", DbType:="DateTime NOT NULL")>  _
    Public Property INVODATE() As Date
        Get
            Return Me._INVODATE
        End Get
        Set
            If ((Me._INVODATE = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._INVODATE = value
                Me.SendPropertyChanged("INVODATE")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_BACKDATE", DbType:="DateTime NOT NULL")>  _
    Public Property BACKDATE() As Date
        Get
            Return Me._BACKDATE
        End Get
        Set
            If ((Me._BACKDATE = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._BACKDATE = value
                Me.SendPropertyChanged("BACKDATE")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_RETUDATE", DbType:="DateTime NOT NULL")>  _
    Public Property RETUDATE() As Date
        Get
            Return Me._RETUDATE
        End Get
        Set
            If ((Me._RETUDATE = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._RETUDATE = value
                Me.SendPropertyChanged("RETUDATE")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ReqShipDate", DbType:="DateTime NOT NULL")>  _
    Public Property ReqShipDate() As Date
        Get
            Return Me._ReqShipDate
        End Get
        Set
            If ((Me._ReqShipDate = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ReqShipDate = value
                Me.SendPropertyChanged("ReqShipDate")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_FUFILDAT", DbType:="DateTime NOT NULL")>  _
    Public Property FUFILDAT() As Date
        Get
            Return Me._FUFILDAT
        End Get
        Set
            If ((Me._FUFILDAT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._FUFILDAT = value
                Me.SendPropertyChanged("FUFILDAT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ACTLSHIP", DbType:="DateTime NOT NULL")>  _
    Public Property ACTLSHIP() As Date
        Get
            Return Me._ACTLSHIP
        End Get
        Set
            If ((Me._ACTLSHIP = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ACTLSHIP = value
                Me.SendPropertyChanged("ACTLSHIP")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DISCDATE", DbType:="DateTime NOT NULL")>  _
    Public Property DISCDATE() As Date
        Get
            Return Me._DISCDATE
        End Get
        Set
            If ((Me._DISCDATE = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._DISCDATE = value
                Me.SendPropertyChanged("DISCDATE")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DUEDATE", DbType:="DateTime NOT NULL")>  _
    Public Property DUEDATE() As Date
        Get
            Return Me._DUEDATE
        End Get
        Set
            If ((Me._DUEDATE = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._DUEDATE = value
                Me.SendPropertyChanged("DUEDATE")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_REPTING", DbType:="TinyInt NOT NULL")>  _
    Public Property REPTING() As Byte
        Get
            Return Me._REPTING
        End Get
        Set
            If ((Me._REPTING = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._REPTING = value
                Me.SendPropertyChanged("REPTING")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TRXFREQU", DbType:="SmallInt NOT NULL")>  _
    Public Property TRXFREQU() As Short
        Get
            Return Me._TRXFREQU
        End Get
        Set
            If ((Me._TRXFREQU = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._TRXFREQU = value
                Me.SendPropertyChanged("TRXFREQU")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TIMEREPD", DbType:="SmallInt NOT NULL")>  _
    Public Property TIMEREPD() As Short
        Get
            Return Me._TIMEREPD
        End Get
        Set
            If ((Me._TIMEREPD = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._TIMEREPD = value
                Me.SendPropertyChanged("TIMEREPD")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TIMETREP", DbType:="SmallInt NOT NULL")>  _
    Public Property TIMETREP() As Short
        Get
            Return Me._TIMETREP
        End Get
        Set
            If ((Me._TIMETREP = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._TIMETREP = value
                Me.SendPropertyChanged("TIMETREP")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DYSTINCR", DbType:="SmallInt NOT NULL")>  _
    Public Property DYSTINCR() As Short
        Get
            Return Me._DYSTINCR
        End Get
        Set
            If ((Me._DYSTINCR = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._DYSTINCR = value
                Me.SendPropertyChanged("DYSTINCR")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DTLSTREP", DbType:="DateTime NOT NULL")>  _
    Public Property DTLSTREP() As Date
        Get
            Return Me._DTLSTREP
        End Get
        Set
            If ((Me._DTLSTREP = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._DTLSTREP = value
                Me.SendPropertyChanged("DTLSTREP")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DSTBTCH1", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property DSTBTCH1() As String
        Get
            Return Me._DSTBTCH1
        End Get
        Set
            If (String.Equals(Me._DSTBTCH1, value) = false) Then
                Me.SendPropertyChanging
                Me._DSTBTCH1 = value
                Me.SendPropertyChanged("DSTBTCH1")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DSTBTCH2", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property DSTBTCH2() As String
        Get
            Return Me._DSTBTCH2
        End Get
        Set
            If (String.Equals(Me._DSTBTCH2, value) = false) Then
                Me.SendPropertyChanging
                Me._DSTBTCH2 = value
                Me.SendPropertyChanged("DSTBTCH2")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_USDOCID1", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property USDOCID1() As String
        Get
            Return Me._USDOCID1
        End Get
        Set
            If (String.Equals(Me._USDOCID1, value) = false) Then
                Me.SendPropertyChanging
                Me._USDOCID1 = value
                Me.SendPropertyChanged("USDOCID1")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_USDOCID2", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property USDOCID2() As String
        Get
            Return Me._USDOCID2
        End Get
        Set
            If (String.Equals(Me._USDOCID2, value) = false) Then
                Me.SendPropertyChanging
                Me._USDOCID2 = value
                Me.SendPropertyChanged("USDOCID2")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DISCFRGT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property DISCFRGT() As Decimal
        Get
            Return Me._DISCFRGT
        End Get
        Set
            If ((Me._DISCFRGT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._DISCFRGT = value
                Me.SendPropertyChanged("DISCFRGT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORDAVFRT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORDAVFRT() As Decimal
        Get
            Return Me._ORDAVFRT
        End Get
        Set
            If ((Me._ORDAVFRT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORDAVFRT = value
                Me.SendPropertyChanged("ORDAVFRT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DISCMISC", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property DISCMISC() As Decimal
        Get
            Return Me._DISCMISC
        End Get
        Set
            If ((Me._DISCMISC = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._DISCMISC = value
                Me.SendPropertyChanged("DISCMISC")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORDAVMSC", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORDAVMSC() As Decimal
        Get
            Return Me._ORDAVMSC
        End Get
        Set
            If ((Me._ORDAVMSC = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORDAVMSC = value
                Me.SendPropertyChanged("ORDAVMSC")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DISAVAMT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property DISAVAMT() As Decimal
        Get
            Return Me._DISAVAMT
        End Get
        Set
            If ((Me._DISAVAMT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._DISAVAMT = value
                Me.SendPropertyChanged("DISAVAMT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORDAVAMT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORDAVAMT() As Decimal
        Get
            Return Me._ORDAVAMT
        End Get
        Set
            If ((Me._ORDAVAMT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORDAVAMT = value
                Me.SendPropertyChanged("ORDAVAMT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DISCRTND", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property DISCRTND() As Decimal
        Get
            Return Me._DISCRTND
        End Get
        Set
            If ((Me._DISCRTND = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._DISCRTND = value
                Me.SendPropertyChanged("DISCRTND")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORDISRTD", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORDISRTD() As Decimal
        Get
            Return Me._ORDISRTD
        End Get
        Set
            If ((Me._ORDISRTD = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORDISRTD = value
                Me.SendPropertyChanged("ORDISRTD")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DISTKNAM", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property DISTKNAM() As Decimal
        Get
            Return Me._DISTKNAM
        End Get
        Set
            If ((Me._DISTKNAM = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._DISTKNAM = value
                Me.SendPropertyChanged("DISTKNAM")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORDISTKN", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORDISTKN() As Decimal
        Get
            Return Me._ORDISTKN
        End Get
        Set
            If ((Me._ORDISTKN = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORDISTKN = value
                Me.SendPropertyChanged("ORDISTKN")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DSCPCTAM", DbType:="SmallInt NOT NULL")>  _
    Public Property DSCPCTAM() As Short
        Get
            Return Me._DSCPCTAM
        End Get
        Set
            If ((Me._DSCPCTAM = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._DSCPCTAM = value
                Me.SendPropertyChanged("DSCPCTAM")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DSCDLRAM", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property DSCDLRAM() As Decimal
        Get
            Return Me._DSCDLRAM
        End Get
        Set
            If ((Me._DSCDLRAM = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._DSCDLRAM = value
                Me.SendPropertyChanged("DSCDLRAM")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORDDLRAT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORDDLRAT() As Decimal
        Get
            Return Me._ORDDLRAT
        End Get
        Set
            If ((Me._ORDDLRAT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORDDLRAT = value
                Me.SendPropertyChanged("ORDDLRAT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DISAVTKN", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property DISAVTKN() As Decimal
        Get
            Return Me._DISAVTKN
        End Get
        Set
            If ((Me._DISAVTKN = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._DISAVTKN = value
                Me.SendPropertyChanged("DISAVTKN")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORDATKN", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORDATKN() As Decimal
        Get
            Return Me._ORDATKN
        End Get
        Set
            If ((Me._ORDATKN = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORDATKN = value
                Me.SendPropertyChanged("ORDATKN")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PYMTRMID", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
    Public Property PYMTRMID() As String
        Get
            Return Me._PYMTRMID
        End Get
        Set
            If (String.Equals(Me._PYMTRMID, value) = false) Then
                Me.SendPropertyChanging
                Me._PYMTRMID = value
                Me.SendPropertyChanged("PYMTRMID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PRCLEVEL", DbType:="Char(11) NOT NULL", CanBeNull:=false)>  _
    Public Property PRCLEVEL() As String
        Get
            Return Me._PRCLEVEL
        End Get
        Set
            If (String.Equals(Me._PRCLEVEL, value) = false) Then
                Me.SendPropertyChanging
                Me._PRCLEVEL = value
                Me.SendPropertyChanged("PRCLEVEL")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_LOCNCODE", DbType:="Char(11) NOT NULL", CanBeNull:=false)>  _
    Public Property LOCNCODE() As String
        Get
            Return Me._LOCNCODE
        End Get
        Set
            If (String.Equals(Me._LOCNCODE, value) = false) Then
                Me.SendPropertyChanging
                Me._LOCNCODE = value
                Me.SendPropertyChanged("LOCNCODE")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_BCHSOURC", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property BCHSOURC() As String
        Get
            Return Me._BCHSOURC
        End Get
        Set
            If (String.Equals(Me._BCHSOURC, value) = false) Then
                Me.SendPropertyChanging
                Me._BCHSOURC = value
                Me.SendPropertyChanged("BCHSOURC")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_BACHNUMB", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property BACHNUMB() As String
        Get
            Return Me._BACHNUMB
        End Get
        Set
            If (String.Equals(Me._BACHNUMB, value) = false) Then
                Me.SendPropertyChanging
                Me._BACHNUMB = value
                Me.SendPropertyChanged("BACHNUMB")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CUSTNMBR", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property CUSTNMBR() As String
        Get
            Return Me._CUSTNMBR
        End Get
        Set
            If (String.Equals(Me._CUSTNMBR, value) = false) Then
                Me.SendPropertyChanging
                Me._CUSTNMBR = value
                Me.SendPropertyChanged("CUSTNMBR")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CUSTNAME", DbType:="Char(65) NOT NULL", CanBeNull:=false)>  _
    Public Property CUSTNAME() As String
        Get
            Return Me._CUSTNAME
        End Get
        Set
            If (String.Equals(Me._CUSTNAME, value) = false) Then
                Me.SendPropertyChanging
                Me._CUSTNAME = value
                Me.SendPropertyChanged("CUSTNAME")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CSTPONBR", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
    Public Property CSTPONBR() As String
        Get
            Return Me._CSTPONBR
        End Get
        Set
            If (String.Equals(Me._CSTPONBR, value) = false) Then
                Me.SendPropertyChanging
                Me._CSTPONBR = value
                Me.SendPropertyChanged("CSTPONBR")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PROSPECT", DbType:="SmallInt NOT NULL")>  _
    Public Property PROSPECT() As Short
        Get
            Return Me._PROSPECT
        End Get
        Set
            If ((Me._PROSPECT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._PROSPECT = value
                Me.SendPropertyChanged("PROSPECT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_MSTRNUMB", DbType:="Int NOT NULL")>  _
    Public Property MSTRNUMB() As Integer
        Get
            Return Me._MSTRNUMB
        End Get
        Set
            If ((Me._MSTRNUMB = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._MSTRNUMB = value
                Me.SendPropertyChanged("MSTRNUMB")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PCKSLPNO", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
    Public Property PCKSLPNO() As String
        Get
            Return Me._PCKSLPNO
        End Get
        Set
            If (String.Equals(Me._PCKSLPNO, value) = false) Then
                Me.SendPropertyChanging
                Me._PCKSLPNO = value
                Me.SendPropertyChanged("PCKSLPNO")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PICTICNU", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
    Public Property PICTICNU() As String
        Get
            Return Me._PICTICNU
        End Get
        Set
            If (String.Equals(Me._PICTICNU, value) = false) Then
                Me.SendPropertyChanging
                Me._PICTICNU = value
                Me.SendPropertyChanged("PICTICNU")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_MRKDNAMT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property MRKDNAMT() As Decimal
        Get
            Return Me._MRKDNAMT
        End Get
        Set
            If ((Me._MRKDNAMT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._MRKDNAMT = value
                Me.SendPropertyChanged("MRKDNAMT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORMRKDAM", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORMRKDAM() As Decimal
        Get
            Return Me._ORMRKDAM
        End Get
        Set
            If ((Me._ORMRKDAM = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORMRKDAM = value
                Me.SendPropertyChanged("ORMRKDAM")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PRBTADCD", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property PRBTADCD() As String
        Get
            Return Me._PRBTADCD
        End Get
        Set
            If (String.Equals(Me._PRBTADCD, value) = false) Then
                Me.SendPropertyChanging
                Me._PRBTADCD = value
                Me.SendPropertyChanged("PRBTADCD")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PRSTADCD", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property PRSTADCD() As String
        Get
            Return Me._PRSTADCD
        End Get
        Set
            If (String.Equals(Me._PRSTADCD, value) = false) Then
                Me.SendPropertyChanging
                Me._PRSTADCD = value
                Me.SendPropertyChanged("PRSTADCD")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CNTCPRSN", DbType:="Char(61) NOT NULL", CanBeNull:=false)>  _
    Public Property CNTCPRSN() As String
        Get
            Return Me._CNTCPRSN
        End Get
        Set
            If (String.Equals(Me._CNTCPRSN, value) = false) Then
                Me.SendPropertyChanging
                Me._CNTCPRSN = value
                Me.SendPropertyChanged("CNTCPRSN")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ShipToName", DbType:="Char(65) NOT NULL", CanBeNull:=false)>  _
    Public Property ShipToName() As String
        Get
            Return Me._ShipToName
        End Get
        Set
            If (String.Equals(Me._ShipToName, value) = false) Then
                Me.SendPropertyChanging
                Me._ShipToName = value
                Me.SendPropertyChanged("ShipToName")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ADDRESS1", DbType:="Char(61) NOT NULL", CanBeNull:=false)>  _
    Public Property ADDRESS1() As String
        Get
            Return Me._ADDRESS1
        End Get
        Set
            If (String.Equals(Me._ADDRESS1, value) = false) Then
                Me.SendPropertyChanging
                Me._ADDRESS1 = value
                Me.SendPropertyChanged("ADDRESS1")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ADDRESS2", DbType:="Char(61) NOT NULL", CanBeNull:=false)>  _
    Public Property ADDRESS2() As String
        Get
            Return Me._ADDRESS2
        End Get
        Set
            If (String.Equals(Me._ADDRESS2, value) = false) Then
                Me.SendPropertyChanging
                Me._ADDRESS2 = value
                Me.SendPropertyChanged("ADDRESS2")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ADDRESS3", DbType:="Char(61) NOT NULL", CanBeNull:=false)>  _
    Public Property ADDRESS3() As String
        Get
            Return Me._ADDRESS3
        End Get
        Set
            If (String.Equals(Me._ADDRESS3, value) = false) Then
                Me.SendPropertyChanging
                Me._ADDRESS3 = value
                Me.SendPropertyChanged("ADDRESS3")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CITY", DbType:="Char(35) NOT NULL", CanBeNull:=false)>  _
    Public Property CITY() As String
        Get
            Return Me._CITY
        End Get
        Set
            If (String.Equals(Me._CITY, value) = false) Then
                Me.SendPropertyChanging
                Me._CITY = value
                Me.SendPropertyChanged("CITY")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_STATE", DbType:="Char(29) NOT NULL", CanBeNull:=false)>  _
    Public Property STATE() As String
        Get
            Return Me._STATE
        End Get
        Set
            If (String.Equals(Me._STATE, value) = false) Then
                Me.SendPropertyChanging
                Me._STATE = value
                Me.SendPropertyChanged("STATE")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ZIPCODE", DbType:="Char(11) NOT NULL", CanBeNull:=false)>  _
    Public Property ZIPCODE() As String
        Get
            Return Me._ZIPCODE
        End Get
        Set
            If (String.Equals(Me._ZIPCODE, value) = false) Then
                Me.SendPropertyChanging
                Me._ZIPCODE = value
                Me.SendPropertyChanged("ZIPCODE")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CCode", DbType:="Char(7) NOT NULL", CanBeNull:=false)>  _
    Public Property CCode() As String
        Get
            Return Me._CCode
        End Get
        Set
            If (String.Equals(Me._CCode, value) = false) Then
                Me.SendPropertyChanging
                Me._CCode = value
                Me.SendPropertyChanged("CCode")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_COUNTRY", DbType:="Char(61) NOT NULL", CanBeNull:=false)>  _
    Public Property COUNTRY() As String
        Get
            Return Me._COUNTRY
        End Get
        Set
            If (String.Equals(Me._COUNTRY, value) = false) Then
                Me.SendPropertyChanging
                Me._COUNTRY = value
                Me.SendPropertyChanged("COUNTRY")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PHNUMBR1", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
    Public Property PHNUMBR1() As String
        Get
            Return Me._PHNUMBR1
        End Get
        Set
            If (String.Equals(Me._PHNUMBR1, value) = false) Then
                Me.SendPropertyChanging
                Me._PHNUMBR1 = value
                Me.SendPropertyChanged("PHNUMBR1")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PHNUMBR2", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
    Public Property PHNUMBR2() As String
        Get
            Return Me._PHNUMBR2
        End Get
        Set
            If (String.Equals(Me._PHNUMBR2, value) = false) Then
                Me.SendPropertyChanging
                Me._PHNUMBR2 = value
                Me.SendPropertyChanged("PHNUMBR2")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PHONE3", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
    Public Property PHONE3() As String
        Get
            Return Me._PHONE3
        End Get
        Set
            If (String.Equals(Me._PHONE3, value) = false) Then
                Me.SendPropertyChanging
                Me._PHONE3 = value
                Me.SendPropertyChanged("PHONE3")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_FAXNUMBR", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
    Public Property FAXNUMBR() As String
        Get
            Return Me._FAXNUMBR
        End Get
        Set
            If (String.Equals(Me._FAXNUMBR, value) = false) Then
                Me.SendPropertyChanging
                Me._FAXNUMBR = value
                Me.SendPropertyChanged("FAXNUMBR")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_COMAPPTO", DbType:="SmallInt NOT NULL")>  _
    Public Property COMAPPTO() As Short
        Get
            Return Me._COMAPPTO
        End Get
        Set
            If ((Me._COMAPPTO = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._COMAPPTO = value
                Me.SendPropertyChanged("COMAPPTO")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_COMMAMNT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property COMMAMNT() As Decimal
        Get
            Return Me._COMMAMNT
        End Get
        Set
            If ((Me._COMMAMNT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._COMMAMNT = value
                Me.SendPropertyChanged("COMMAMNT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_OCOMMAMT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property OCOMMAMT() As Decimal
        Get
            Return Me._OCOMMAMT
        End Get
        Set
            If ((Me._OCOMMAMT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._OCOMMAMT = value
                Me.SendPropertyChanged("OCOMMAMT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CMMSLAMT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property CMMSLAMT() As Decimal
        Get
            Return Me._CMMSLAMT
        End Get
        Set
            If ((Me._CMMSLAMT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._CMMSLAMT = value
                Me.SendPropertyChanged("CMMSLAMT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORCOSAMT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORCOSAMT() As Decimal
        Get
            Return Me._ORCOSAMT
        End Get
        Set
            If ((Me._ORCOSAMT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORCOSAMT = value
                Me.SendPropertyChanged("ORCOSAMT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_NCOMAMNT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property NCOMAMNT() As Decimal
        Get
            Return Me._NCOMAMNT
        End Get
        Set
            If ((Me._NCOMAMNT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._NCOMAMNT = value
                Me.SendPropertyChanged("NCOMAMNT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORNCMAMT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORNCMAMT() As Decimal
        Get
            Return Me._ORNCMAMT
        End Get
        Set
            If ((Me._ORNCMAMT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORNCMAMT = value
                Me.SendPropertyChanged("ORNCMAMT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SHIPMTHD", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property SHIPMTHD() As String
        Get
            Return Me._SHIPMTHD
        End Get
        Set
            If (String.Equals(Me._SHIPMTHD, value) = false) Then
                Me.SendPropertyChanging
                Me._SHIPMTHD = value
                Me.SendPropertyChanged("SHIPMTHD")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TRDISAMT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property TRDISAMT() As Decimal
        Get
            Return Me._TRDISAMT
        End Get
        Set
            If ((Me._TRDISAMT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._TRDISAMT = value
                Me.SendPropertyChanged("TRDISAMT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORTDISAM", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORTDISAM() As Decimal
        Get
            Return Me._ORTDISAM
        End Get
        Set
            If ((Me._ORTDISAM = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORTDISAM = value
                Me.SendPropertyChanged("ORTDISAM")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TRDISPCT", DbType:="SmallInt NOT NULL")>  _
    Public Property TRDISPCT() As Short
        Get
            Return Me._TRDISPCT
        End Get
        Set
            If ((Me._TRDISPCT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._TRDISPCT = value
                Me.SendPropertyChanged("TRDISPCT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SUBTOTAL", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property SUBTOTAL() As Decimal
        Get
            Return Me._SUBTOTAL
        End Get
        Set
            If ((Me._SUBTOTAL = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._SUBTOTAL = value
                Me.SendPropertyChanged("SUBTOTAL")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORSUBTOT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORSUBTOT() As Decimal
        Get
            Return Me._ORSUBTOT
        End Get
        Set
            If ((Me._ORSUBTOT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORSUBTOT = value
                Me.SendPropertyChanged("ORSUBTOT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_REMSUBTO", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property REMSUBTO() As Decimal
        Get
            Return Me._REMSUBTO
        End Get
        Set
            If ((Me._REMSUBTO = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._REMSUBTO = value
                Me.SendPropertyChanged("REMSUBTO")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_OREMSUBT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property OREMSUBT() As Decimal
        Get
            Return Me._OREMSUBT
        End Get
        Set
            If ((Me._OREMSUBT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._OREMSUBT = value
                Me.SendPropertyChanged("OREMSUBT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EXTDCOST", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property EXTDCOST() As Decimal
        Get
            Return Me._EXTDCOST
        End Get
        Set
            If ((Me._EXTDCOST = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._EXTDCOST = value
                Me.SendPropertyChanged("EXTDCOST")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_OREXTCST", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property OREXTCST() As Decimal
        Get
            Return Me._OREXTCST
        End Get
        Set
            If ((Me._OREXTCST = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._OREXTCST = value
                Me.SendPropertyChanged("OREXTCST")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_FRTAMNT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property FRTAMNT() As Decimal
        Get
            Return Me._FRTAMNT
        End Get
        Set
            If ((Me._FRTAMNT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._FRTAMNT = value
                Me.SendPropertyChanged("FRTAMNT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORFRTAMT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORFRTAMT() As Decimal
        Get
            Return Me._ORFRTAMT
        End Get
        Set
            If ((Me._ORFRTAMT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORFRTAMT = value
                Me.SendPropertyChanged("ORFRTAMT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_MISCAMNT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property MISCAMNT() As Decimal
        Get
            Return Me._MISCAMNT
        End Get
        Set
            If ((Me._MISCAMNT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._MISCAMNT = value
                Me.SendPropertyChanged("MISCAMNT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORMISCAMT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORMISCAMT() As Decimal
        Get
            Return Me._ORMISCAMT
        End Get
        Set
            If ((Me._ORMISCAMT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORMISCAMT = value
                Me.SendPropertyChanged("ORMISCAMT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TXENGCLD", DbType:="TinyInt NOT NULL")>  _
    Public Property TXENGCLD() As Byte
        Get
            Return Me._TXENGCLD
        End Get
        Set
            If ((Me._TXENGCLD = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._TXENGCLD = value
                Me.SendPropertyChanged("TXENGCLD")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TAXEXMT1", DbType:="Char(25) NOT NULL", CanBeNull:=false)>  _
    Public Property TAXEXMT1() As String
        Get
            Return Me._TAXEXMT1
        End Get
        Set
            If (String.Equals(Me._TAXEXMT1, value) = false) Then
                Me.SendPropertyChanging
                Me._TAXEXMT1 = value
                Me.SendPropertyChanged("TAXEXMT1")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TAXEXMT2", DbType:="Char(25) NOT NULL", CanBeNull:=false)>  _
    Public Property TAXEXMT2() As String
        Get
            Return Me._TAXEXMT2
        End Get
        Set
            If (String.Equals(Me._TAXEXMT2, value) = false) Then
                Me.SendPropertyChanging
                Me._TAXEXMT2 = value
                Me.SendPropertyChanged("TAXEXMT2")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TXRGNNUM", DbType:="Char(25) NOT NULL", CanBeNull:=false)>  _
    Public Property TXRGNNUM() As String
        Get
            Return Me._TXRGNNUM
        End Get
        Set
            If (String.Equals(Me._TXRGNNUM, value) = false) Then
                Me.SendPropertyChanging
                Me._TXRGNNUM = value
                Me.SendPropertyChanged("TXRGNNUM")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TAXSCHID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property TAXSCHID() As String
        Get
            Return Me._TAXSCHID
        End Get
        Set
            If (String.Equals(Me._TAXSCHID, value) = false) Then
                Me.SendPropertyChanging
                Me._TAXSCHID = value
                Me.SendPropertyChanged("TAXSCHID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TXSCHSRC", DbType:="SmallInt NOT NULL")>  _
    Public Property TXSCHSRC() As Short
        Get
            Return Me._TXSCHSRC
        End Get
        Set
            If ((Me._TXSCHSRC = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._TXSCHSRC = value
                Me.SendPropertyChanged("TXSCHSRC")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_BSIVCTTL", DbType:="TinyInt NOT NULL")>  _
    Public Property BSIVCTTL() As Byte
        Get
            Return Me._BSIVCTTL
        End Get
        Set
            If ((Me._BSIVCTTL = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._BSIVCTTL = value
                Me.SendPropertyChanged("BSIVCTTL")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_FRTSCHID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property FRTSCHID() As String
        Get
            Return Me._FRTSCHID
        End Get
        Set
            If (String.Equals(Me._FRTSCHID, value) = false) Then
                Me.SendPropertyChanging
                Me._FRTSCHID = value
                Me.SendPropertyChanged("FRTSCHID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_FRTTXAMT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property FRTTXAMT() As Decimal
        Get
            Return Me._FRTTXAMT
        End Get
        Set
            If ((Me._FRTTXAMT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._FRTTXAMT = value
                Me.SendPropertyChanged("FRTTXAMT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORFRTTAX", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORFRTTAX() As Decimal
        Get
            Return Me._ORFRTTAX
        End Get
        Set
            If ((Me._ORFRTTAX = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORFRTTAX = value
                Me.SendPropertyChanged("ORFRTTAX")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_FRGTTXBL", DbType:="SmallInt NOT NULL")>  _
    Public Property FRGTTXBL() As Short
        Get
            Return Me._FRGTTXBL
        End Get
        Set
            If ((Me._FRGTTXBL = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._FRGTTXBL = value
                Me.SendPropertyChanged("FRGTTXBL")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_MSCSCHID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property MSCSCHID() As String
        Get
            Return Me._MSCSCHID
        End Get
        Set
            If (String.Equals(Me._MSCSCHID, value) = false) Then
                Me.SendPropertyChanging
                Me._MSCSCHID = value
                Me.SendPropertyChanged("MSCSCHID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_MSCTXAMT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property MSCTXAMT() As Decimal
        Get
            Return Me._MSCTXAMT
        End Get
        Set
            If ((Me._MSCTXAMT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._MSCTXAMT = value
                Me.SendPropertyChanged("MSCTXAMT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORMSCTAX", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORMSCTAX() As Decimal
        Get
            Return Me._ORMSCTAX
        End Get
        Set
            If ((Me._ORMSCTAX = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORMSCTAX = value
                Me.SendPropertyChanged("ORMSCTAX")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_MISCTXBL", DbType:="SmallInt NOT NULL")>  _
    Public Property MISCTXBL() As Short
        Get
            Return Me._MISCTXBL
        End Get
        Set
            If ((Me._MISCTXBL = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._MISCTXBL = value
                Me.SendPropertyChanged("MISCTXBL")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_BKTFRTAM", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property BKTFRTAM() As Decimal
        Get
            Return Me._BKTFRTAM
        End Get
        Set
            If ((Me._BKTFRTAM = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._BKTFRTAM = value
                Me.SendPropertyChanged("BKTFRTAM")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORBKTFRT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORBKTFRT() As Decimal
        Get
            Return Me._ORBKTFRT
        End Get
        Set
            If ((Me._ORBKTFRT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORBKTFRT = value
                Me.SendPropertyChanged("ORBKTFRT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_BKTMSCAM", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property BKTMSCAM() As Decimal
        Get
            Return Me._BKTMSCAM
        End Get
        Set
            If ((Me._BKTMSCAM = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._BKTMSCAM = value
                Me.SendPropertyChanged("BKTMSCAM")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORBKTMSC", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORBKTMSC() As Decimal
        Get
            Return Me._ORBKTMSC
        End Get
        Set
            If ((Me._ORBKTMSC = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORBKTMSC = value
                Me.SendPropertyChanged("ORBKTMSC")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_BCKTXAMT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property BCKTXAMT() As Decimal
        Get
            Return Me._BCKTXAMT
        End Get
        Set
            If ((Me._BCKTXAMT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._BCKTXAMT = value
                Me.SendPropertyChanged("BCKTXAMT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_OBTAXAMT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property OBTAXAMT() As Decimal
        Get
            Return Me._OBTAXAMT
        End Get
        Set
            If ((Me._OBTAXAMT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._OBTAXAMT = value
                Me.SendPropertyChanged("OBTAXAMT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TXBTXAMT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property TXBTXAMT() As Decimal
        Get
            Return Me._TXBTXAMT
        End Get
        Set
            If ((Me._TXBTXAMT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._TXBTXAMT = value
                Me.SendPropertyChanged("TXBTXAMT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_OTAXTAMT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property OTAXTAMT() As Decimal
        Get
            Return Me._OTAXTAMT
        End Get
        Set
            If ((Me._OTAXTAMT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._OTAXTAMT = value
                Me.SendPropertyChanged("OTAXTAMT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TAXAMNT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property TAXAMNT() As Decimal
        Get
            Return Me._TAXAMNT
        End Get
        Set
            If ((Me._TAXAMNT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._TAXAMNT = value
                Me.SendPropertyChanged("TAXAMNT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORTAXAMT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORTAXAMT() As Decimal
        Get
            Return Me._ORTAXAMT
        End Get
        Set
            If ((Me._ORTAXAMT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORTAXAMT = value
                Me.SendPropertyChanged("ORTAXAMT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ECTRX", DbType:="TinyInt NOT NULL")>  _
    Public Property ECTRX() As Byte
        Get
            Return Me._ECTRX
        End Get
        Set
            If ((Me._ECTRX = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ECTRX = value
                Me.SendPropertyChanged("ECTRX")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DOCAMNT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property DOCAMNT() As Decimal
        Get
            Return Me._DOCAMNT
        End Get
        Set
            If ((Me._DOCAMNT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._DOCAMNT = value
                Me.SendPropertyChanged("DOCAMNT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORDOCAMT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORDOCAMT() As Decimal
        Get
            Return Me._ORDOCAMT
        End Get
        Set
            If ((Me._ORDOCAMT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORDOCAMT = value
                Me.SendPropertyChanged("ORDOCAMT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PYMTRCVD", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property PYMTRCVD() As Decimal
        Get
            Return Me._PYMTRCVD
        End Get
        Set
            If ((Me._PYMTRCVD = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._PYMTRCVD = value
                Me.SendPropertyChanged("PYMTRCVD")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORPMTRVD", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORPMTRVD() As Decimal
        Get
            Return Me._ORPMTRVD
        End Get
        Set
            If ((Me._ORPMTRVD = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORPMTRVD = value
                Me.SendPropertyChanged("ORPMTRVD")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DEPRECVD", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property DEPRECVD() As Decimal
        Get
            Return Me._DEPRECVD
        End Get
        Set
            If ((Me._DEPRECVD = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._DEPRECVD = value
                Me.SendPropertyChanged("DEPRECVD")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORDEPRVD", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORDEPRVD() As Decimal
        Get
            Return Me._ORDEPRVD
        End Get
        Set
            If ((Me._ORDEPRVD = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORDEPRVD = value
                Me.SendPropertyChanged("ORDEPRVD")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CODAMNT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property CODAMNT() As Decimal
        Get
            Return Me._CODAMNT
        End Get
        Set
            If ((Me._CODAMNT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._CODAMNT = value
                Me.SendPropertyChanged("CODAMNT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORCODAMT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORCODAMT() As Decimal
        Get
            Return Me._ORCODAMT
        End Get
        Set
            If ((Me._ORCODAMT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORCODAMT = value
                Me.SendPropertyChanged("ORCODAMT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ACCTAMNT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ACCTAMNT() As Decimal
        Get
            Return Me._ACCTAMNT
        End Get
        Set
            If ((Me._ACCTAMNT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ACCTAMNT = value
                Me.SendPropertyChanged("ACCTAMNT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ORACTAMT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ORACTAMT() As Decimal
        Get
            Return Me._ORACTAMT
        End Get
        Set
            If ((Me._ORACTAMT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ORACTAMT = value
                Me.SendPropertyChanged("ORACTAMT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SALSTERR", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property SALSTERR() As String
        Get
            Return Me._SALSTERR
        End Get
        Set
            If (String.Equals(Me._SALSTERR, value) = false) Then
                Me.SendPropertyChanging
                Me._SALSTERR = value
                Me.SendPropertyChanged("SALSTERR")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SLPRSNID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property SLPRSNID() As String
        Get
            Return Me._SLPRSNID
        End Get
        Set
            If (String.Equals(Me._SLPRSNID, value) = false) Then
                Me.SendPropertyChanging
                Me._SLPRSNID = value
                Me.SendPropertyChanged("SLPRSNID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_UPSZONE", DbType:="Char(3) NOT NULL", CanBeNull:=false)>  _
    Public Property UPSZONE() As String
        Get
            Return Me._UPSZONE
        End Get
        Set
            If (String.Equals(Me._UPSZONE, value) = false) Then
                Me.SendPropertyChanging
                Me._UPSZONE = value
                Me.SendPropertyChanged("UPSZONE")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TIMESPRT", DbType:="SmallInt NOT NULL")>  _
    Public Property TIMESPRT() As Short
        Get
            Return Me._TIMESPRT
        End Get
        Set
            If ((Me._TIMESPRT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._TIMESPRT = value
                Me.SendPropertyChanged("TIMESPRT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PSTGSTUS", DbType:="SmallInt NOT NULL")>  _
    Public Property PSTGSTUS() As Short
        Get
            Return Me._PSTGSTUS
        End Get
        Set
            If ((Me._PSTGSTUS = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._PSTGSTUS = value
                Me.SendPropertyChanged("PSTGSTUS")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_VOIDSTTS", DbType:="SmallInt NOT NULL")>  _
    Public Property VOIDSTTS() As Short
        Get
            Return Me._VOIDSTTS
        End Get
        Set
            If ((Me._VOIDSTTS = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._VOIDSTTS = value
                Me.SendPropertyChanged("VOIDSTTS")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ALLOCABY", DbType:="SmallInt NOT NULL")>  _
    Public Property ALLOCABY() As Short
        Get
            Return Me._ALLOCABY
        End Get
        Set
            If ((Me._ALLOCABY = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ALLOCABY = value
                Me.SendPropertyChanged("ALLOCABY")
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
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TRXSORCE", DbType:="Char(13) NOT NULL", CanBeNull:=false)>  _
    Public Property TRXSORCE() As String
        Get
            Return Me._TRXSORCE
        End Get
        Set
            If (String.Equals(Me._TRXSORCE, value) = false) Then
                Me.SendPropertyChanging
                Me._TRXSORCE = value
                Me.SendPropertyChanged("TRXSORCE")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SOPHDRE1", DbType:="Binary(4) NOT NULL", CanBeNull:=false, UpdateCheck:=UpdateCheck.Never)>  _
    Public Property SOPHDRE1() As Binary
        Get
            Return Me._SOPHDRE1
        End Get
        Set
            If (Object.Equals(Me._SOPHDRE1, value) = false) Then
                Me.SendPropertyChanging
                Me._SOPHDRE1 = value
                Me.SendPropertyChanged("SOPHDRE1")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SOPHDRE2", DbType:="Binary(4) NOT NULL", CanBeNull:=false, UpdateCheck:=UpdateCheck.Never)>  _
    Public Property SOPHDRE2() As Binary
        Get
            Return Me._SOPHDRE2
        End Get
        Set
            If (Object.Equals(Me._SOPHDRE2, value) = false) Then
                Me.SendPropertyChanging
                Me._SOPHDRE2 = value
                Me.SendPropertyChanged("SOPHDRE2")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SOPLNERR", DbType:="Binary(4) NOT NULL", CanBeNull:=false, UpdateCheck:=UpdateCheck.Never)>  _
    Public Property SOPLNERR() As Binary
        Get
            Return Me._SOPLNERR
        End Get
        Set
            If (Object.Equals(Me._SOPLNERR, value) = false) Then
                Me.SendPropertyChanging
                Me._SOPLNERR = value
                Me.SendPropertyChanged("SOPLNERR")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SOPHDRFL", DbType:="Binary(4) NOT NULL", CanBeNull:=false, UpdateCheck:=UpdateCheck.Never)>  _
    Public Property SOPHDRFL() As Binary
        Get
            Return Me._SOPHDRFL
        End Get
        Set
            If (Object.Equals(Me._SOPHDRFL, value) = false) Then
                Me.SendPropertyChanging
                Me._SOPHDRFL = value
                Me.SendPropertyChanged("SOPHDRFL")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SOPMCERR", DbType:="Binary(4) NOT NULL", CanBeNull:=false, UpdateCheck:=UpdateCheck.Never)>  _
    Public Property SOPMCERR() As Binary
        Get
            Return Me._SOPMCERR
        End Get
        Set
            If (Object.Equals(Me._SOPMCERR, value) = false) Then
                Me.SendPropertyChanging
                Me._SOPMCERR = value
                Me.SendPropertyChanged("SOPMCERR")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_COMMNTID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property COMMNTID() As String
        Get
            Return Me._COMMNTID
        End Get
        Set
            If (String.Equals(Me._COMMNTID, value) = false) Then
                Me.SendPropertyChanging
                Me._COMMNTID = value
                Me.SendPropertyChanged("COMMNTID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_REFRENCE", DbType:="Char(31) NOT NULL", CanBeNull:=false)>  _
    Public Property REFRENCE() As String
        Get
            Return Me._REFRENCE
        End Get
        Set
            If (String.Equals(Me._REFRENCE, value) = false) Then
                Me.SendPropertyChanging
                Me._REFRENCE = value
                Me.SendPropertyChanged("REFRENCE")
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
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_USER2ENT", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property USER2ENT() As String
        Get
            Return Me._USER2ENT
        End Get
        Set
            If (String.Equals(Me._USER2ENT, value) = false) Then
                Me.SendPropertyChanging
                Me._USER2ENT = value
                Me.SendPropertyChanged("USER2ENT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CREATDDT", DbType:="DateTime NOT NULL")>  _
    Public Property CREATDDT() As Date
        Get
            Return Me._CREATDDT
        End Get
        Set
            If ((Me._CREATDDT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._CREATDDT = value
                Me.SendPropertyChanged("CREATDDT")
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
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Tax_Date", DbType:="DateTime NOT NULL")>  _
    Public Property Tax_Date() As Date
        Get
            Return Me._Tax_Date
        End Get
        Set
            If ((Me._Tax_Date = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._Tax_Date = value
                Me.SendPropertyChanged("Tax_Date")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_APLYWITH", DbType:="TinyInt NOT NULL")>  _
    Public Property APLYWITH() As Byte
        Get
            Return Me._APLYWITH
        End Get
        Set
            If ((Me._APLYWITH = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._APLYWITH = value
                Me.SendPropertyChanged("APLYWITH")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_WITHHAMT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property WITHHAMT() As Decimal
        Get
            Return Me._WITHHAMT
        End Get
        Set
            If ((Me._WITHHAMT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._WITHHAMT = value
                Me.SendPropertyChanged("WITHHAMT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SHPPGDOC", DbType:="TinyInt NOT NULL")>  _
    Public Property SHPPGDOC() As Byte
        Get
            Return Me._SHPPGDOC
        End Get
        Set
            If ((Me._SHPPGDOC = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._SHPPGDOC = value
                Me.SendPropertyChanged("SHPPGDOC")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CORRCTN", DbType:="TinyInt NOT NULL")>  _
    Public Property CORRCTN() As Byte
        Get
            Return Me._CORRCTN
        End Get
        Set
            If ((Me._CORRCTN = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._CORRCTN = value
                Me.SendPropertyChanged("CORRCTN")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SIMPLIFD", DbType:="TinyInt NOT NULL")>  _
    Public Property SIMPLIFD() As Byte
        Get
            Return Me._SIMPLIFD
        End Get
        Set
            If ((Me._SIMPLIFD = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._SIMPLIFD = value
                Me.SendPropertyChanged("SIMPLIFD")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CORRNXST", DbType:="TinyInt NOT NULL")>  _
    Public Property CORRNXST() As Byte
        Get
            Return Me._CORRNXST
        End Get
        Set
            If ((Me._CORRNXST = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._CORRNXST = value
                Me.SendPropertyChanged("CORRNXST")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DOCNCORR", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
    Public Property DOCNCORR() As String
        Get
            Return Me._DOCNCORR
        End Get
        Set
            If (String.Equals(Me._DOCNCORR, value) = false) Then
                Me.SendPropertyChanging
                Me._DOCNCORR = value
                Me.SendPropertyChanged("DOCNCORR")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SEQNCORR", DbType:="SmallInt NOT NULL")>  _
    Public Property SEQNCORR() As Short
        Get
            Return Me._SEQNCORR
        End Get
        Set
            If ((Me._SEQNCORR = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._SEQNCORR = value
                Me.SendPropertyChanged("SEQNCORR")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SALEDATE", DbType:="DateTime NOT NULL")>  _
    Public Property SALEDATE() As Date
        Get
            Return Me._SALEDATE
        End Get
        Set
            If ((Me._SALEDATE = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._SALEDATE = value
                Me.SendPropertyChanged("SALEDATE")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SOPHDRE3", DbType:="Binary(4) NOT NULL", CanBeNull:=false, UpdateCheck:=UpdateCheck.Never)>  _
    Public Property SOPHDRE3() As Binary
        Get
            Return Me._SOPHDRE3
        End Get
        Set
            If (Object.Equals(Me._SOPHDRE3, value) = false) Then
                Me.SendPropertyChanging
                Me._SOPHDRE3 = value
                Me.SendPropertyChanged("SOPHDRE3")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EXCEPTIONALDEMAND", DbType:="TinyInt NOT NULL")>  _
    Public Property EXCEPTIONALDEMAND() As Byte
        Get
            Return Me._EXCEPTIONALDEMAND
        End Get
        Set
            If ((Me._EXCEPTIONALDEMAND = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._EXCEPTIONALDEMAND = value
                Me.SendPropertyChanged("EXCEPTIONALDEMAND")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Flags", DbType:="SmallInt NOT NULL")>  _
    Public Property Flags() As Short
        Get
            Return Me._Flags
        End Get
        Set
            If ((Me._Flags = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._Flags = value
                Me.SendPropertyChanged("Flags")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_BackoutTradeDisc", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property BackoutTradeDisc() As Decimal
        Get
            Return Me._BackoutTradeDisc
        End Get
        Set
            If ((Me._BackoutTradeDisc = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._BackoutTradeDisc = value
                Me.SendPropertyChanged("BackoutTradeDisc")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_OrigBackoutTradeDisc", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property OrigBackoutTradeDisc() As Decimal
        Get
            Return Me._OrigBackoutTradeDisc
        End Get
        Set
            If ((Me._OrigBackoutTradeDisc = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._OrigBackoutTradeDisc = value
                Me.SendPropertyChanged("OrigBackoutTradeDisc")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_GPSFOINTEGRATIONID", DbType:="Char(31) NOT NULL", CanBeNull:=false)>  _
    Public Property GPSFOINTEGRATIONID() As String
        Get
            Return Me._GPSFOINTEGRATIONID
        End Get
        Set
            If (String.Equals(Me._GPSFOINTEGRATIONID, value) = false) Then
                Me.SendPropertyChanging
                Me._GPSFOINTEGRATIONID = value
                Me.SendPropertyChanged("GPSFOINTEGRATIONID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_INTEGRATIONSOURCE", DbType:="SmallInt NOT NULL")>  _
    Public Property INTEGRATIONSOURCE() As Short
        Get
            Return Me._INTEGRATIONSOURCE
        End Get
        Set
            If ((Me._INTEGRATIONSOURCE = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._INTEGRATIONSOURCE = value
                Me.SendPropertyChanged("INTEGRATIONSOURCE")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_INTEGRATIONID", DbType:="Char(31) NOT NULL", CanBeNull:=false)>  _
    Public Property INTEGRATIONID() As String
        Get
            Return Me._INTEGRATIONID
        End Get
        Set
            If (String.Equals(Me._INTEGRATIONID, value) = false) Then
                Me.SendPropertyChanging
                Me._INTEGRATIONID = value
                Me.SendPropertyChanged("INTEGRATIONID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SOPSTATUS", DbType:="SmallInt NOT NULL")>  _
    Public Property SOPSTATUS() As Short
        Get
            Return Me._SOPSTATUS
        End Get
        Set
            If ((Me._SOPSTATUS = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._SOPSTATUS = value
                Me.SendPropertyChanged("SOPSTATUS")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SHIPCOMPLETE", DbType:="TinyInt NOT NULL")>  _
    Public Property SHIPCOMPLETE() As Byte
        Get
            Return Me._SHIPCOMPLETE
        End Get
        Set
            If ((Me._SHIPCOMPLETE = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._SHIPCOMPLETE = value
                Me.SendPropertyChanged("SHIPCOMPLETE")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DIRECTDEBIT", DbType:="TinyInt NOT NULL")>  _
    Public Property DIRECTDEBIT() As Byte
        Get
            Return Me._DIRECTDEBIT
        End Get
        Set
            If ((Me._DIRECTDEBIT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._DIRECTDEBIT = value
                Me.SendPropertyChanged("DIRECTDEBIT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_WorkflowApprStatCreditLm", DbType:="SmallInt NOT NULL")>  _
    Public Property WorkflowApprStatCreditLm() As Short
        Get
            Return Me._WorkflowApprStatCreditLm
        End Get
        Set
            If ((Me._WorkflowApprStatCreditLm = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._WorkflowApprStatCreditLm = value
                Me.SendPropertyChanged("WorkflowApprStatCreditLm")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_WorkflowPriorityCreditLm", DbType:="SmallInt NOT NULL")>  _
    Public Property WorkflowPriorityCreditLm() As Short
        Get
            Return Me._WorkflowPriorityCreditLm
        End Get
        Set
            If ((Me._WorkflowPriorityCreditLm = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._WorkflowPriorityCreditLm = value
                Me.SendPropertyChanged("WorkflowPriorityCreditLm")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_WorkflowApprStatusQuote", DbType:="SmallInt NOT NULL")>  _
    Public Property WorkflowApprStatusQuote() As Short
        Get
            Return Me._WorkflowApprStatusQuote
        End Get
        Set
            If ((Me._WorkflowApprStatusQuote = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._WorkflowApprStatusQuote = value
                Me.SendPropertyChanged("WorkflowApprStatusQuote")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_WorkflowPriorityQuote", DbType:="SmallInt NOT NULL")>  _
    Public Property WorkflowPriorityQuote() As Short
        Get
            Return Me._WorkflowPriorityQuote
        End Get
        Set
            If ((Me._WorkflowPriorityQuote = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._WorkflowPriorityQuote = value
                Me.SendPropertyChanged("WorkflowPriorityQuote")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ContractExchangeRateStat", DbType:="SmallInt NOT NULL")>  _
    Public Property ContractExchangeRateStat() As Short
        Get
            Return Me._ContractExchangeRateStat
        End Get
        Set
            If ((Me._ContractExchangeRateStat = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ContractExchangeRateStat = value
                Me.SendPropertyChanged("ContractExchangeRateStat")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DEX_ROW_TS", DbType:="DateTime NOT NULL")>  _
    Public Property DEX_ROW_TS() As Date
        Get
            Return Me._DEX_ROW_TS
        End Get
        Set
            If ((Me._DEX_ROW_TS = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._DEX_ROW_TS = value
                Me.SendPropertyChanged("DEX_ROW_TS")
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
    
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
