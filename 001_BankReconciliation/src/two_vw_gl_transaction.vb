' Maps each row of dbo.two_vw_gl_transactions to a plain LINQ to SQL entity. The Table attribute
' names the source, and each Column attribute binds one read/write property to a private backing
' field through Storage, so a DataContext query fills the fields directly without running the
' setters. Every column is declared NOT NULL, and each .NET field type follows its SQL type:
' SmallInt to Short, Int to Integer, TinyInt to Byte, Decimal to Decimal, DateTime to Date and
' Char to String. No column is marked IsPrimaryKey, so LINQ to SQL cannot insert, update or delete
' through this type.
Imports System.Data.Linq.Mapping

''' <summary>
''' The dbo schema prefix is part of the name LINQ to SQL emits in the FROM clause of generated
''' queries, so the object must exist under exactly this name in the database the DataContext
''' connects to.
''' </summary>
<System.Data.Linq.Mapping.Table(Name:="dbo.two_vw_gl_transactions")> _
Public Class two_vw_gl_transaction

    ''' <summary>
    ''' Each field is named in a Storage argument below, and LINQ to SQL reads and writes it by that
    ''' name when materializing rows, so renaming a field without updating its Storage string makes
    ''' the mapping fail at run time.
    ''' </summary>
    Private _Year As Short
    Private _JRNENTRY As Integer
    Private _RCTRXSEQ As Decimal
    Private _SOURCDOC As String
    Private _REFRENCE As String
    Private _DSCRIPTN As String
    ''' <summary>
    ''' Date fields start at DateTime.MinValue, which lies below the lowest value SQL Server's
    ''' datetime type accepts; only a row read from the database is certain to carry a value in
    ''' range.
    ''' </summary>
    Private _TRXDATE As Date
    Private _TRXSORCE As String
    Private _ACTINDX As Integer
    ''' <summary>
    ''' Byte matches TinyInt exactly: both range from 0 to 255 and neither holds negatives.
    ''' </summary>
    Private _POLLDTRX As Byte
    Private _LASTUSER As String
    Private _LSTDTEDT As Date
    Private _USWHPSTD As String
    Private _ORGNTSRC As String
    Private _ORGNATYP As Short
    Private _QKOFSET As Short
    Private _SERIES As Short
    Private _ORTRXTYP As Short
    Private _ORCTRNUM As String
    Private _ORMSTRID As String
    Private _ORMSTRNM As String
    Private _ORDOCNUM As String
    Private _ORPSTDDT As Date
    Private _ORTRXSRC As String
    Private _OrigDTASeries As Short
    Private _OrigSeqNum As Integer
    Private _SEQNUMBR As Integer
    Private _DTA_GL_Status As Short
    Private _DTA_Index As Decimal
    Private _CURNCYID As String
    Private _CURRNIDX As Short
    Private _RATETPID As String
    Private _EXGTBLID As String
    ''' <summary>
    ''' One of two Decimal fields mapped at scale 7, together with _DENXRATE; every other Decimal
    ''' field here maps to scale 5.
    ''' </summary>
    Private _XCHGRATE As Decimal
    Private _EXCHDATE As Date
    Private _TIME1 As Date
    Private _RTCLCMTD As Short
    Private _NOTEINDX As Decimal
    Private _ICTRX As Byte
    Private _ORCOMID As String
    Private _ORIGINJE As Integer
    Private _PERIODID As Short
    Private _CRDTAMNT As Decimal
    Private _DEBITAMT As Decimal
    Private _ORCRDAMT As Decimal
    Private _ORDBTAMT As Decimal
    Private _DOCDATE As Date
    Private _PSTGNMBR As Integer
    Private _PPSGNMBR As Integer
    Private _DENXRATE As Decimal
    Private _MCTRXSTT As Short
    Private _CorrespondingUnit As String

    ''' <summary>
    ''' _VOIDED and the Back_Out, Correcting and Original groups below are set apart by blank lines
    ''' but are mapped exactly like the fields above.
    ''' </summary>
    Private _VOIDED As Byte

    Private _Back_Out_JE As Integer
    Private _Back_Out_JE_Year As Short

    Private _Correcting_JE As Integer
    Private _Correcting_JE_Year As Short

    ''' <summary>
    ''' Original_JE pairs an Int with a SmallInt year and adds a Decimal(19,5) sequence number, the
    ''' same three types used by JRNENTRY, Year and RCTRXSEQ.
    ''' </summary>
    Private _Original_JE As Integer
    Private _Original_JE_Seq_Num As Decimal
    Private _Original_JE_Year As Short

    ''' <summary>
    ''' LINQ to SQL needs a public parameterless constructor to create instances while reading rows.
    ''' Since it assigns nothing, an instance built in code holds zeros, Nothing strings and
    ''' DateTime.MinValue dates, even though every mapped column is NOT NULL.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' DbType describes the column for LINQ to SQL's schema creation and parameter typing; it is
    ''' not checked when a property is assigned in code. SmallInt maps to Short, whose range is
    ''' -32768 to 32767.
    ''' </summary>
    <Column(Storage:="_Year", DbType:="SmallInt NOT NULL")> _
    Public Property Year() As Short
        Get
            ' Returns the field as stored; no getter in this class computes, converts or trims
            ' anything.
            Return Me._Year
        End Get
        Set(ByVal value As Short)
            ' (x = value) = False is the same test as x <> value. Because LINQ to SQL fills _Year
            ' through Storage, this setter and its check run only for assignments made in
            ' application code.
            If ((Me._Year = value) = False) Then
                Me._Year = value
            End If
        End Set
    End Property

    <Column(Storage:="_JRNENTRY", DbType:="Int NOT NULL")> _
    Public Property JRNENTRY() As Integer
        Get
            Return Me._JRNENTRY
        End Get
        Set(ByVal value As Integer)
            If ((Me._JRNENTRY = value) = False) Then
                Me._JRNENTRY = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Decimal(19,5) allows 14 digits before the point and 5 after, so a value with more fractional
    ''' digits loses them when it is written to the column.
    ''' </summary>
    <Column(Storage:="_RCTRXSEQ", DbType:="Decimal(19,5) NOT NULL")> _
    Public Property RCTRXSEQ() As Decimal
        Get
            Return Me._RCTRXSEQ
        End Get
        Set(ByVal value As Decimal)
            ' Decimal equality ignores scale: if the field holds 2.50000 read from the column,
            ' assigning 2.5 is judged equal and skipped, so the field keeps 2.50000 and still
            ' prints with five decimal places.
            If ((Me._RCTRXSEQ = value) = False) Then
                Me._RCTRXSEQ = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Char(11) is fixed-length, so SQL Server returns shorter values padded with trailing spaces:
    ''' AB comes back as AB plus nine spaces. CanBeNull:=False tells LINQ to SQL this column never
    ''' yields NULL.
    ''' </summary>
    <Column(Storage:="_SOURCDOC", DbType:="Char(11) NOT NULL", CanBeNull:=False)> _
    Public Property SOURCDOC() As String
        Get
            ' The returned text keeps any trailing padding from the column, so comparing it with
            ' unpadded text finds them unequal unless it is trimmed first.
            Return Me._SOURCDOC
        End Get
        Set(ByVal value As String)
            ' The shared String.Equals compares ordinally and tolerates Nothing: two Nothing
            ' values are equal, while Nothing and any string are not. A padded value and its
            ' trimmed form differ, so assigning the trimmed text replaces the padded one.
            If (String.Equals(Me._SOURCDOC, value) = False) Then
                Me._SOURCDOC = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter does not check length; the 31-character limit of Char(31) applies only once the
    ''' value reaches the database.
    ''' </summary>
    <Column(Storage:="_REFRENCE", DbType:="Char(31) NOT NULL", CanBeNull:=False)> _
    Public Property REFRENCE() As String
        Get
            Return Me._REFRENCE
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._REFRENCE, value) = False) Then
                Me._REFRENCE = value
            End If
        End Set
    End Property

    <Column(Storage:="_DSCRIPTN", DbType:="Char(31) NOT NULL", CanBeNull:=False)> _
    Public Property DSCRIPTN() As String
        Get
            Return Me._DSCRIPTN
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._DSCRIPTN, value) = False) Then
                Me._DSCRIPTN = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' SQL Server datetime keeps time in increments of .000, .003 or .007 seconds, so a Date read
    ''' back can differ in its milliseconds from the one originally assigned.
    ''' </summary>
    <Column(Storage:="_TRXDATE", DbType:="DateTime NOT NULL")> _
    Public Property TRXDATE() As Date
        Get
            Return Me._TRXDATE
        End Get
        Set(ByVal value As Date)
            ' Date equality compares ticks and ignores Kind, so assigning the same ticks marked
            ' Utc over a Local value, or the reverse, is skipped and the old Kind remains.
            If ((Me._TRXDATE = value) = False) Then
                Me._TRXDATE = value
            End If
        End Set
    End Property

    <Column(Storage:="_TRXSORCE", DbType:="Char(13) NOT NULL", CanBeNull:=False)> _
    Public Property TRXSORCE() As String
        Get
            Return Me._TRXSORCE
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._TRXSORCE, value) = False) Then
                Me._TRXSORCE = value
            End If
        End Set
    End Property

    <Column(Storage:="_ACTINDX", DbType:="Int NOT NULL")> _
    Public Property ACTINDX() As Integer
        Get
            Return Me._ACTINDX
        End Get
        Set(ByVal value As Integer)
            If ((Me._ACTINDX = value) = False) Then
                Me._ACTINDX = value
            End If
        End Set
    End Property

    <Column(Storage:="_POLLDTRX", DbType:="TinyInt NOT NULL")> _
    Public Property POLLDTRX() As Byte
        Get
            Return Me._POLLDTRX
        End Get
        Set(ByVal value As Byte)
            If ((Me._POLLDTRX = value) = False) Then
                Me._POLLDTRX = value
            End If
        End Set
    End Property

    <Column(Storage:="_LASTUSER", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property LASTUSER() As String
        Get
            Return Me._LASTUSER
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._LASTUSER, value) = False) Then
                Me._LASTUSER = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Mapped the same way as TRXDATE: DateTime NOT NULL, with the same rounding of milliseconds on
    ''' the database side.
    ''' </summary>
    <Column(Storage:="_LSTDTEDT", DbType:="DateTime NOT NULL")> _
    Public Property LSTDTEDT() As Date
        Get
            Return Me._LSTDTEDT
        End Get
        Set(ByVal value As Date)
            If ((Me._LSTDTEDT = value) = False) Then
                Me._LSTDTEDT = value
            End If
        End Set
    End Property

    <Column(Storage:="_USWHPSTD", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property USWHPSTD() As String
        Get
            Return Me._USWHPSTD
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._USWHPSTD, value) = False) Then
                Me._USWHPSTD = value
            End If
        End Set
    End Property

    <Column(Storage:="_ORGNTSRC", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property ORGNTSRC() As String
        Get
            Return Me._ORGNTSRC
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ORGNTSRC, value) = False) Then
                Me._ORGNTSRC = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning an Integer expression to this Short needs CShort under Option Strict On. With
    ''' default overflow checking, CShort throws OverflowException outside -32768 to 32767 instead
    ''' of wrapping.
    ''' </summary>
    <Column(Storage:="_ORGNATYP", DbType:="SmallInt NOT NULL")> _
    Public Property ORGNATYP() As Short
        Get
            Return Me._ORGNATYP
        End Get
        Set(ByVal value As Short)
            If ((Me._ORGNATYP = value) = False) Then
                Me._ORGNATYP = value
            End If
        End Set
    End Property

    <Column(Storage:="_QKOFSET", DbType:="SmallInt NOT NULL")> _
    Public Property QKOFSET() As Short
        Get
            Return Me._QKOFSET
        End Get
        Set(ByVal value As Short)
            If ((Me._QKOFSET = value) = False) Then
                Me._QKOFSET = value
            End If
        End Set
    End Property

    <Column(Storage:="_SERIES", DbType:="SmallInt NOT NULL")> _
    Public Property SERIES() As Short
        Get
            Return Me._SERIES
        End Get
        Set(ByVal value As Short)
            If ((Me._SERIES = value) = False) Then
                Me._SERIES = value
            End If
        End Set
    End Property

    <Column(Storage:="_ORTRXTYP", DbType:="SmallInt NOT NULL")> _
    Public Property ORTRXTYP() As Short
        Get
            Return Me._ORTRXTYP
        End Get
        Set(ByVal value As Short)
            If ((Me._ORTRXTYP = value) = False) Then
                Me._ORTRXTYP = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Char(21), as is ORDOCNUM; a 20-character value reads back with one trailing space.
    ''' </summary>
    <Column(Storage:="_ORCTRNUM", DbType:="Char(21) NOT NULL", CanBeNull:=False)> _
    Public Property ORCTRNUM() As String
        Get
            Return Me._ORCTRNUM
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ORCTRNUM, value) = False) Then
                Me._ORCTRNUM = value
            End If
        End Set
    End Property

    <Column(Storage:="_ORMSTRID", DbType:="Char(31) NOT NULL", CanBeNull:=False)> _
    Public Property ORMSTRID() As String
        Get
            Return Me._ORMSTRID
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ORMSTRID, value) = False) Then
                Me._ORMSTRID = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' At 65 characters this is the widest string column in the class.
    ''' </summary>
    <Column(Storage:="_ORMSTRNM", DbType:="Char(65) NOT NULL", CanBeNull:=False)> _
    Public Property ORMSTRNM() As String
        Get
            Return Me._ORMSTRNM
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ORMSTRNM, value) = False) Then
                Me._ORMSTRNM = value
            End If
        End Set
    End Property

    <Column(Storage:="_ORDOCNUM", DbType:="Char(21) NOT NULL", CanBeNull:=False)> _
    Public Property ORDOCNUM() As String
        Get
            Return Me._ORDOCNUM
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ORDOCNUM, value) = False) Then
                Me._ORDOCNUM = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like every DateTime column here it is NOT NULL, so each row read from the database supplies
    ''' a real value rather than DateTime.MinValue.
    ''' </summary>
    <Column(Storage:="_ORPSTDDT", DbType:="DateTime NOT NULL")> _
    Public Property ORPSTDDT() As Date
        Get
            Return Me._ORPSTDDT
        End Get
        Set(ByVal value As Date)
            If ((Me._ORPSTDDT = value) = False) Then
                Me._ORPSTDDT = value
            End If
        End Set
    End Property

    <Column(Storage:="_ORTRXSRC", DbType:="Char(13) NOT NULL", CanBeNull:=False)> _
    Public Property ORTRXSRC() As String
        Get
            Return Me._ORTRXSRC
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ORTRXSRC, value) = False) Then
                Me._ORTRXSRC = value
            End If
        End Set
    End Property

    <Column(Storage:="_OrigDTASeries", DbType:="SmallInt NOT NULL")> _
    Public Property OrigDTASeries() As Short
        Get
            Return Me._OrigDTASeries
        End Get
        Set(ByVal value As Short)
            If ((Me._OrigDTASeries = value) = False) Then
                Me._OrigDTASeries = value
            End If
        End Set
    End Property

    <Column(Storage:="_OrigSeqNum", DbType:="Int NOT NULL")> _
    Public Property OrigSeqNum() As Integer
        Get
            Return Me._OrigSeqNum
        End Get
        Set(ByVal value As Integer)
            If ((Me._OrigSeqNum = value) = False) Then
                Me._OrigSeqNum = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' SEQNUMBR is an Int, while RCTRXSEQ and Original_JE_Seq_Num are Decimal(19,5). Comparing them
    ''' in VB widens the Integer to Decimal, so 7 = 7.00000 is True.
    ''' </summary>
    <Column(Storage:="_SEQNUMBR", DbType:="Int NOT NULL")> _
    Public Property SEQNUMBR() As Integer
        Get
            Return Me._SEQNUMBR
        End Get
        Set(ByVal value As Integer)
            If ((Me._SEQNUMBR = value) = False) Then
                Me._SEQNUMBR = value
            End If
        End Set
    End Property

    <Column(Storage:="_DTA_GL_Status", DbType:="SmallInt NOT NULL")> _
    Public Property DTA_GL_Status() As Short
        Get
            Return Me._DTA_GL_Status
        End Get
        Set(ByVal value As Short)
            If ((Me._DTA_GL_Status = value) = False) Then
                Me._DTA_GL_Status = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Decimal(19,5) like RCTRXSEQ, with the same 14-digit integer part and the same
    ''' scale-insensitive equality in its setter.
    ''' </summary>
    <Column(Storage:="_DTA_Index", DbType:="Decimal(19,5) NOT NULL")> _
    Public Property DTA_Index() As Decimal
        Get
            Return Me._DTA_Index
        End Get
        Set(ByVal value As Decimal)
            If ((Me._DTA_Index = value) = False) Then
                Me._DTA_Index = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Char(15), as are LASTUSER, USWHPSTD, ORGNTSRC, RATETPID and EXGTBLID; a three-character
    ''' value reads back with twelve trailing spaces.
    ''' </summary>
    <Column(Storage:="_CURNCYID", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property CURNCYID() As String
        Get
            Return Me._CURNCYID
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CURNCYID, value) = False) Then
                Me._CURNCYID = value
            End If
        End Set
    End Property

    <Column(Storage:="_CURRNIDX", DbType:="SmallInt NOT NULL")> _
    Public Property CURRNIDX() As Short
        Get
            Return Me._CURRNIDX
        End Get
        Set(ByVal value As Short)
            If ((Me._CURRNIDX = value) = False) Then
                Me._CURRNIDX = value
            End If
        End Set
    End Property

    <Column(Storage:="_RATETPID", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property RATETPID() As String
        Get
            Return Me._RATETPID
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._RATETPID, value) = False) Then
                Me._RATETPID = value
            End If
        End Set
    End Property

    <Column(Storage:="_EXGTBLID", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property EXGTBLID() As String
        Get
            Return Me._EXGTBLID
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._EXGTBLID, value) = False) Then
                Me._EXGTBLID = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Decimal(19,7) leaves 12 digits before the point and keeps 7 after, two more fractional
    ''' places than the scale-5 columns. A value such as 1.23456789 cannot keep its eighth decimal
    ''' once stored.
    ''' </summary>
    <Column(Storage:="_XCHGRATE", DbType:="Decimal(19,7) NOT NULL")> _
    Public Property XCHGRATE() As Decimal
        Get
            Return Me._XCHGRATE
        End Get
        Set(ByVal value As Decimal)
            If ((Me._XCHGRATE = value) = False) Then
                Me._XCHGRATE = value
            End If
        End Set
    End Property

    <Column(Storage:="_EXCHDATE", DbType:="DateTime NOT NULL")> _
    Public Property EXCHDATE() As Date
        Get
            Return Me._EXCHDATE
        End Get
        Set(ByVal value As Date)
            If ((Me._EXCHDATE = value) = False) Then
                Me._EXCHDATE = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Another DateTime NOT NULL column, subject to the same millisecond rounding as TRXDATE.
    ''' </summary>
    <Column(Storage:="_TIME1", DbType:="DateTime NOT NULL")> _
    Public Property TIME1() As Date
        Get
            Return Me._TIME1
        End Get
        Set(ByVal value As Date)
            If ((Me._TIME1 = value) = False) Then
                Me._TIME1 = value
            End If
        End Set
    End Property

    <Column(Storage:="_RTCLCMTD", DbType:="SmallInt NOT NULL")> _
    Public Property RTCLCMTD() As Short
        Get
            Return Me._RTCLCMTD
        End Get
        Set(ByVal value As Short)
            If ((Me._RTCLCMTD = value) = False) Then
                Me._RTCLCMTD = value
            End If
        End Set
    End Property

    <Column(Storage:="_NOTEINDX", DbType:="Decimal(19,5) NOT NULL")> _
    Public Property NOTEINDX() As Decimal
        Get
            Return Me._NOTEINDX
        End Get
        Set(ByVal value As Decimal)
            If ((Me._NOTEINDX = value) = False) Then
                Me._NOTEINDX = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' TinyInt, mapped to Byte like POLLDTRX and VOIDED; converting a negative or above-255 Integer
    ''' with CByte throws OverflowException.
    ''' </summary>
    <Column(Storage:="_ICTRX", DbType:="TinyInt NOT NULL")> _
    Public Property ICTRX() As Byte
        Get
            Return Me._ICTRX
        End Get
        Set(ByVal value As Byte)
            If ((Me._ICTRX = value) = False) Then
                Me._ICTRX = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Char(5), the narrowest string width here, shared with CorrespondingUnit; a three-character
    ''' value reads back with two trailing spaces.
    ''' </summary>
    <Column(Storage:="_ORCOMID", DbType:="Char(5) NOT NULL", CanBeNull:=False)> _
    Public Property ORCOMID() As String
        Get
            Return Me._ORCOMID
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ORCOMID, value) = False) Then
                Me._ORCOMID = value
            End If
        End Set
    End Property

    <Column(Storage:="_ORIGINJE", DbType:="Int NOT NULL")> _
    Public Property ORIGINJE() As Integer
        Get
            Return Me._ORIGINJE
        End Get
        Set(ByVal value As Integer)
            If ((Me._ORIGINJE = value) = False) Then
                Me._ORIGINJE = value
            End If
        End Set
    End Property

    <Column(Storage:="_PERIODID", DbType:="SmallInt NOT NULL")> _
    Public Property PERIODID() As Short
        Get
            Return Me._PERIODID
        End Get
        Set(ByVal value As Short)
            If ((Me._PERIODID = value) = False) Then
                Me._PERIODID = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' CRDTAMNT, DEBITAMT, ORCRDAMT and ORDBTAMT share Decimal(19,5) NOT NULL, so each row supplies
    ''' all four; zero is an ordinary stored value, not a sign of a missing one.
    ''' </summary>
    <Column(Storage:="_CRDTAMNT", DbType:="Decimal(19,5) NOT NULL")> _
    Public Property CRDTAMNT() As Decimal
        Get
            Return Me._CRDTAMNT
        End Get
        Set(ByVal value As Decimal)
            If ((Me._CRDTAMNT = value) = False) Then
                Me._CRDTAMNT = value
            End If
        End Set
    End Property

    <Column(Storage:="_DEBITAMT", DbType:="Decimal(19,5) NOT NULL")> _
    Public Property DEBITAMT() As Decimal
        Get
            Return Me._DEBITAMT
        End Get
        Set(ByVal value As Decimal)
            If ((Me._DEBITAMT = value) = False) Then
                Me._DEBITAMT = value
            End If
        End Set
    End Property

    <Column(Storage:="_ORCRDAMT", DbType:="Decimal(19,5) NOT NULL")> _
    Public Property ORCRDAMT() As Decimal
        Get
            Return Me._ORCRDAMT
        End Get
        Set(ByVal value As Decimal)
            If ((Me._ORCRDAMT = value) = False) Then
                Me._ORCRDAMT = value
            End If
        End Set
    End Property

    <Column(Storage:="_ORDBTAMT", DbType:="Decimal(19,5) NOT NULL")> _
    Public Property ORDBTAMT() As Decimal
        Get
            Return Me._ORDBTAMT
        End Get
        Set(ByVal value As Decimal)
            If ((Me._ORDBTAMT = value) = False) Then
                Me._ORDBTAMT = value
            End If
        End Set
    End Property

    <Column(Storage:="_DOCDATE", DbType:="DateTime NOT NULL")> _
    Public Property DOCDATE() As Date
        Get
            Return Me._DOCDATE
        End Get
        Set(ByVal value As Date)
            If ((Me._DOCDATE = value) = False) Then
                Me._DOCDATE = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Int NOT NULL, mapped to Integer like PPSGNMBR below; both hold values from -2147483648 to
    ''' 2147483647.
    ''' </summary>
    <Column(Storage:="_PSTGNMBR", DbType:="Int NOT NULL")> _
    Public Property PSTGNMBR() As Integer
        Get
            Return Me._PSTGNMBR
        End Get
        Set(ByVal value As Integer)
            If ((Me._PSTGNMBR = value) = False) Then
                Me._PSTGNMBR = value
            End If
        End Set
    End Property

    <Column(Storage:="_PPSGNMBR", DbType:="Int NOT NULL")> _
    Public Property PPSGNMBR() As Integer
        Get
            Return Me._PPSGNMBR
        End Get
        Set(ByVal value As Integer)
            If ((Me._PPSGNMBR = value) = False) Then
                Me._PPSGNMBR = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The second scale-7 Decimal column, mapped like XCHGRATE.
    ''' </summary>
    <Column(Storage:="_DENXRATE", DbType:="Decimal(19,7) NOT NULL")> _
    Public Property DENXRATE() As Decimal
        Get
            Return Me._DENXRATE
        End Get
        Set(ByVal value As Decimal)
            If ((Me._DENXRATE = value) = False) Then
                Me._DENXRATE = value
            End If
        End Set
    End Property

    <Column(Storage:="_MCTRXSTT", DbType:="SmallInt NOT NULL")> _
    Public Property MCTRXSTT() As Short
        Get
            Return Me._MCTRXSTT
        End Get
        Set(ByVal value As Short)
            ' Same value-type pattern as the other SmallInt setters: an equal value is skipped and
            ' a different one is stored, with no event raised either way.
            If ((Me._MCTRXSTT = value) = False) Then
                Me._MCTRXSTT = value
            End If
        End Set
    End Property

    <Column(Storage:="_CorrespondingUnit", DbType:="Char(5) NOT NULL", CanBeNull:=False)> _
    Public Property CorrespondingUnit() As String
        Get
            Return Me._CorrespondingUnit
        End Get
        Set(ByVal value As String)
            ' Shares the ordinal comparison of the other string setters, so changing only letter
            ' case, as from ab to AB, counts as a change and is stored.
            If (String.Equals(Me._CorrespondingUnit, value) = False) Then
                Me._CorrespondingUnit = value
            End If
        End Set
    End Property

    <Column(Storage:="_VOIDED", DbType:="TinyInt NOT NULL")> _
    Public Property VOIDED() As Byte
        Get
            Return Me._VOIDED
        End Get
        Set(ByVal value As Byte)
            ' Byte comparison; any value from 0 to 255 can be stored, and nothing in this class
            ' limits it to fewer values.
            If ((Me._VOIDED = value) = False) Then
                Me._VOIDED = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Back_Out_JE and Back_Out_JE_Year pair an Int with a SmallInt, the same types as JRNENTRY and
    ''' Year.
    ''' </summary>
    <Column(Storage:="_Back_Out_JE", DbType:="Int NOT NULL")> _
    Public Property Back_Out_JE() As Integer
        Get
            Return Me._Back_Out_JE
        End Get
        Set(ByVal value As Integer)
            If ((Me._Back_Out_JE = value) = False) Then
                Me._Back_Out_JE = value
            End If
        End Set
    End Property

    <Column(Storage:="_Back_Out_JE_Year", DbType:="SmallInt NOT NULL")> _
    Public Property Back_Out_JE_Year() As Short
        Get
            Return Me._Back_Out_JE_Year
        End Get
        Set(ByVal value As Short)
            If ((Me._Back_Out_JE_Year = value) = False) Then
                Me._Back_Out_JE_Year = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Correcting_JE and Correcting_JE_Year follow that Int plus SmallInt pairing as well.
    ''' </summary>
    <Column(Storage:="_Correcting_JE", DbType:="Int NOT NULL")> _
    Public Property Correcting_JE() As Integer
        Get
            Return Me._Correcting_JE
        End Get
        Set(ByVal value As Integer)
            If ((Me._Correcting_JE = value) = False) Then
                Me._Correcting_JE = value
            End If
        End Set
    End Property

    <Column(Storage:="_Correcting_JE_Year", DbType:="SmallInt NOT NULL")> _
    Public Property Correcting_JE_Year() As Short
        Get
            Return Me._Correcting_JE_Year
        End Get
        Set(ByVal value As Short)
            If ((Me._Correcting_JE_Year = value) = False) Then
                Me._Correcting_JE_Year = value
            End If
        End Set
    End Property

    <Column(Storage:="_Original_JE", DbType:="Int NOT NULL")> _
    Public Property Original_JE() As Integer
        Get
            Return Me._Original_JE
        End Get
        Set(ByVal value As Integer)
            If ((Me._Original_JE = value) = False) Then
                Me._Original_JE = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Decimal(19,5), the same type as RCTRXSEQ rather than the Int used by SEQNUMBR and
    ''' OrigSeqNum.
    ''' </summary>
    <Column(Storage:="_Original_JE_Seq_Num", DbType:="Decimal(19,5) NOT NULL")> _
    Public Property Original_JE_Seq_Num() As Decimal
        Get
            Return Me._Original_JE_Seq_Num
        End Get
        Set(ByVal value As Decimal)
            If ((Me._Original_JE_Seq_Num = value) = False) Then
                Me._Original_JE_Seq_Num = value
            End If
        End Set
    End Property

   <Column(Storage:="_Original_JE_Year", DbType:="SmallInt NOT NULL")> _
    Public Property Original_JE_Year() As Short
        Get
            Return Me._Original_JE_Year
        End Get
        Set(ByVal value As Short)
            ' The class implements no change-notification interface, so setting a property informs
            ' no other object; the new value is seen only by reading the property back.
            If ((Me._Original_JE_Year = value) = False) Then
                Me._Original_JE_Year = value
            End If
        End Set
    End Property

End Class
