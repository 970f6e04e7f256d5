' Maps one row of the dbo.SY01500 table to an object for LINQ to SQL, with one public property per
' column and a private field that each column mapping names as its storage. Every setter follows
' the same sequence: compare the new value with the stored one, and only when they differ raise
' PropertyChanging, write the field, then raise PropertyChanged with the property's name. A
' DataContext tracking the object relies on PropertyChanging to snapshot the row before its first
' edit, so that event must fire before the field changes. When LINQ to SQL fills the object from a
' query it writes straight into the storage fields, so no events fire during loading.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data

''' <summary>
''' LINQ to SQL uses this table name verbatim in every generated SELECT, INSERT and UPDATE; renaming
''' the class leaves the mapping intact, but changing this name points every query at another table.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.SY01500")>  _
Public Class SY01500
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' One shared instance serves every PropertyChanging notification from every object of this
    ''' class, so listeners cannot learn which property is about to change; LINQ to SQL only needs
    ''' to know that the object is about to change, which is enough for it to copy the original
    ''' values.
    ''' </summary>
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
    
    ''' <summary>
    ''' Each ColumnAttribute below names its field by string in Storage, so renaming a field without
    ''' updating that string compiles cleanly but fails when the mapping is first used.
    ''' </summary>
    Private _LSTUSRED As String
    
    ''' <summary>
    ''' Starts at Date's default value, which is below the lowest value the SQL Server DateTime type
    ''' accepts; this field and _MODIFDT must be assigned before a new object is inserted, or the
    ''' insert fails converting the value.
    ''' </summary>
    Private _CREATDDT As Date
    
    Private _MODIFDT As Date
    
    ''' <summary>
    ''' Primary key value; it stays zero until assigned, so two new unsaved objects left unassigned
    ''' would share the same key.
    ''' </summary>
    Private _CMPANYID As Short
    
    Private _CMPNYNAM As String
    
    Private _TAXEXMT1 As String
    
    Private _TAXEXMT2 As String
    
    Private _TAXREGTN As String
    
    Private _COPTXSCH As String
    
    Private _COSTXSCH As String
    
    Private _LOCATNNM As String
    
    Private _ADRCNTCT As String
    
    Private _ADDRESS1 As String
    
    Private _ADDRESS2 As String
    
    Private _ADDRESS3 As String
    
    Private _CITY As String
    
    Private _COUNTY As String
    
    Private _STATE As String
    
    Private _ZIPCODE As String
    
    Private _PHONE1 As String
    
    Private _PHONE2 As String
    
    Private _PHONE3 As String
    
    Private _FAXNUMBR As String
    
    ''' <summary>
    ''' Byte fields map to TinyInt columns, and both cover 0 to 255, so any stored value round-trips
    ''' without overflow.
    ''' </summary>
    Private _USESCRTY As Byte
    
    Private _UDCOSTR1 As String
    
    Private _UDCOSTR2 As String
    
    Private _CMPCNTRY As String
    
    ''' <summary>
    ''' Decimal(19,5) keeps five digits after the point; a Decimal with more places is rounded or
    ''' rejected by the database on save rather than by this class.
    ''' </summary>
    Private _NOTEINDX As Decimal
    
    Private _PPSFRNUM As String
    
    Private _PPSTAXRT As Short
    
    Private _PPSVNDID As String
    
    Private _VATMODE As Byte
    
    Private _LOCATNID As String
    
    Private _INTERID As String
    
    Private _ACSEGSEP As Char
    
    ''' <summary>
    ''' Starts as Nothing even though the column is NOT NULL, so a new object needs a four-byte
    ''' Binary here, and likewise in _Company_Options, before it can be inserted.
    ''' </summary>
    Private _SECOPTS As Data.Linq.Binary
    
    Private _DisplayRegisteredPalette As Byte
    
    Private _Company_Options As Data.Linq.Binary
    
    Private _Vets100CompanyNumber As String
    
    Private _TYPEOFBUSINESS As String
    
    Private _DUNS_Number As String
    
    Private _SICNUMBER As String
    
    Private _GOVCRPID As String
    
    Private _BRNCHNMBR As String
    
    Private _DFLTTXDTLID As String
    
    Private _PurchasesTaxDetailID As String
    
    Private _CCode As String
    
    Private _IVTRFDOCFMT As Short
    
    Private _WORKFLOWENABLED As Byte
    
    Private _CrmCredentialsMethod As Short
    
    Private _CrmOrganizationName As String
    
    Private _CrmServiceUrl As String
    
    ''' <summary>
    ''' Filled in by the database on insert and copied back by LINQ to SQL, so code never needs to
    ''' set it for new rows.
    ''' </summary>
    Private _DEX_ROW_ID As Integer
    
    ''' <summary>
    ''' VB creates a hidden PropertyChangingEvent field for this event, which SendPropertyChanging
    ''' reads to see whether anyone has subscribed.
    ''' </summary>
    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Performs no initialization, so strings and Binary values start as Nothing and numbers at
    ''' zero until a query or the caller fills them.
    ''' </summary>
    Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' CanBeNull false tells LINQ to SQL the column rejects nulls, but the setter itself accepts
    ''' Nothing; a Nothing left here is refused by the NOT NULL constraint when changes are
    ''' submitted.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_LSTUSRED", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property LSTUSRED() As String
        Get
            Return Me._LSTUSRED
        End Get
        Set
            ' Shared String.Equals compares ordinally and treats two Nothing values as equal, so
            ' assigning Nothing over Nothing raises no events, while "abc" over "ABC" counts as a
            ' change.
            If (String.Equals(Me._LSTUSRED, value) = false) Then
                ' Must run before the field is written: a tracking DataContext copies the original
                ' values in response, and after the write the old value would be lost and the
                ' change could go unsaved.
                Me.SendPropertyChanging
                Me._LSTUSRED = value
                ' Raised only after the field holds the new value, so handlers that read the
                ' property back see the updated value.
                Me.SendPropertyChanged("LSTUSRED")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CREATDDT", DbType:="DateTime NOT NULL")>  _
    Public Property CREATDDT() As Date
        Get
            Return Me._CREATDDT
        End Get
        Set
            ' Date equality compares the full tick count, so a value that differs only by a
            ' fraction of a second counts as a change and raises both events.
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
    
    ''' <summary>
    ''' IsPrimaryKey makes this the identity LINQ to SQL uses to cache and locate the row; changing
    ''' it on an object the DataContext already tracks is refused when changes are submitted, so
    ''' treat it as fixed once loaded.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CMPANYID", DbType:="SmallInt NOT NULL", IsPrimaryKey:=true)>  _
    Public Property CMPANYID() As Short
        Get
            Return Me._CMPANYID
        End Get
        Set
            If ((Me._CMPANYID = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._CMPANYID = value
                Me.SendPropertyChanged("CMPANYID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Char(65) is fixed-length, so values read back from the database arrive padded with trailing
    ''' spaces; assigning the trimmed text then differs ordinally from the padded value and is
    ''' treated as a change.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CMPNYNAM", DbType:="Char(65) NOT NULL", CanBeNull:=false)>  _
    Public Property CMPNYNAM() As String
        Get
            Return Me._CMPNYNAM
        End Get
        Set
            ' No length check happens here; a value longer than 65 characters is accepted into the
            ' field and only the database rejects it when the change is saved.
            If (String.Equals(Me._CMPNYNAM, value) = false) Then
                Me.SendPropertyChanging
                Me._CMPNYNAM = value
                Me.SendPropertyChanged("CMPNYNAM")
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
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TAXREGTN", DbType:="Char(25) NOT NULL", CanBeNull:=false)>  _
    Public Property TAXREGTN() As String
        Get
            Return Me._TAXREGTN
        End Get
        Set
            If (String.Equals(Me._TAXREGTN, value) = false) Then
                Me.SendPropertyChanging
                Me._TAXREGTN = value
                Me.SendPropertyChanged("TAXREGTN")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_COPTXSCH", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property COPTXSCH() As String
        Get
            Return Me._COPTXSCH
        End Get
        Set
            If (String.Equals(Me._COPTXSCH, value) = false) Then
                Me.SendPropertyChanging
                Me._COPTXSCH = value
                Me.SendPropertyChanged("COPTXSCH")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_COSTXSCH", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property COSTXSCH() As String
        Get
            Return Me._COSTXSCH
        End Get
        Set
            If (String.Equals(Me._COSTXSCH, value) = false) Then
                Me.SendPropertyChanging
                Me._COSTXSCH = value
                Me.SendPropertyChanged("COSTXSCH")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_LOCATNNM", DbType:="Char(31) NOT NULL", CanBeNull:=false)>  _
    Public Property LOCATNNM() As String
        Get
            Return Me._LOCATNNM
        End Get
        Set
            If (String.Equals(Me._LOCATNNM, value) = false) Then
                Me.SendPropertyChanging
                Me._LOCATNNM = value
                Me.SendPropertyChanged("LOCATNNM")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ADRCNTCT", DbType:="Char(61) NOT NULL", CanBeNull:=false)>  _
    Public Property ADRCNTCT() As String
        Get
            Return Me._ADRCNTCT
        End Get
        Set
            If (String.Equals(Me._ADRCNTCT, value) = false) Then
                Me.SendPropertyChanging
                Me._ADRCNTCT = value
                Me.SendPropertyChanged("ADRCNTCT")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The ADDRESS1 to ADDRESS3 properties are independent columns with the same Char(61) limit;
    ''' nothing here moves or validates text between them.
    ''' </summary>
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
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_COUNTY", DbType:="Char(61) NOT NULL", CanBeNull:=false)>  _
    Public Property COUNTY() As String
        Get
            Return Me._COUNTY
        End Get
        Set
            If (String.Equals(Me._COUNTY, value) = false) Then
                Me.SendPropertyChanging
                Me._COUNTY = value
                Me.SendPropertyChanged("COUNTY")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Char(29) is shorter than the neighbouring address columns; text that fits ADDRESS1 can
    ''' exceed this column's limit and fail only when saved.
    ''' </summary>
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
    
    ''' <summary>
    ''' Char(11) holds at most eleven characters; e.g. a ten-character value is stored padded with
    ''' one trailing space and read back that way.
    ''' </summary>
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
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PHONE1", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
    Public Property PHONE1() As String
        Get
            Return Me._PHONE1
        End Get
        Set
            If (String.Equals(Me._PHONE1, value) = false) Then
                Me.SendPropertyChanging
                Me._PHONE1 = value
                Me.SendPropertyChanged("PHONE1")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PHONE2", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
    Public Property PHONE2() As String
        Get
            Return Me._PHONE2
        End Get
        Set
            If (String.Equals(Me._PHONE2, value) = false) Then
                Me.SendPropertyChanging
                Me._PHONE2 = value
                Me.SendPropertyChanged("PHONE2")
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
    
    ''' <summary>
    ''' Byte comparison with = is exact, so writing the same number twice raises events only the
    ''' first time it differs from the stored value.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_USESCRTY", DbType:="TinyInt NOT NULL")>  _
    Public Property USESCRTY() As Byte
        Get
            Return Me._USESCRTY
        End Get
        Set
            If ((Me._USESCRTY = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._USESCRTY = value
                Me.SendPropertyChanged("USESCRTY")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_UDCOSTR1", DbType:="Char(31) NOT NULL", CanBeNull:=false)>  _
    Public Property UDCOSTR1() As String
        Get
            Return Me._UDCOSTR1
        End Get
        Set
            If (String.Equals(Me._UDCOSTR1, value) = false) Then
                Me.SendPropertyChanging
                Me._UDCOSTR1 = value
                Me.SendPropertyChanged("UDCOSTR1")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_UDCOSTR2", DbType:="Char(31) NOT NULL", CanBeNull:=false)>  _
    Public Property UDCOSTR2() As String
        Get
            Return Me._UDCOSTR2
        End Get
        Set
            If (String.Equals(Me._UDCOSTR2, value) = false) Then
                Me.SendPropertyChanging
                Me._UDCOSTR2 = value
                Me.SendPropertyChanged("UDCOSTR2")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CMPCNTRY", DbType:="Char(61) NOT NULL", CanBeNull:=false)>  _
    Public Property CMPCNTRY() As String
        Get
            Return Me._CMPCNTRY
        End Get
        Set
            If (String.Equals(Me._CMPCNTRY, value) = false) Then
                Me.SendPropertyChanging
                Me._CMPCNTRY = value
                Me.SendPropertyChanged("CMPCNTRY")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Unlike the string columns, this one has no CanBeNull setting because Decimal is a value type
    ''' and can never be Nothing.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_NOTEINDX", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property NOTEINDX() As Decimal
        Get
            Return Me._NOTEINDX
        End Get
        Set
            ' Decimal equality compares numeric value, not scale, so assigning 1.00000 when 1 is
            ' stored raises no events and leaves the field as it was.
            If ((Me._NOTEINDX = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._NOTEINDX = value
                Me.SendPropertyChanged("NOTEINDX")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PPSFRNUM", DbType:="Char(25) NOT NULL", CanBeNull:=false)>  _
    Public Property PPSFRNUM() As String
        Get
            Return Me._PPSFRNUM
        End Get
        Set
            If (String.Equals(Me._PPSFRNUM, value) = false) Then
                Me.SendPropertyChanging
                Me._PPSFRNUM = value
                Me.SendPropertyChanged("PPSFRNUM")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Short matches SmallInt's range of -32768 to 32767, so any Short assigned here fits the
    ''' column; a wider value would have to be converted before reaching the setter.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PPSTAXRT", DbType:="SmallInt NOT NULL")>  _
    Public Property PPSTAXRT() As Short
        Get
            Return Me._PPSTAXRT
        End Get
        Set
            If ((Me._PPSTAXRT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._PPSTAXRT = value
                Me.SendPropertyChanged("PPSTAXRT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PPSVNDID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property PPSVNDID() As String
        Get
            Return Me._PPSVNDID
        End Get
        Set
            If (String.Equals(Me._PPSVNDID, value) = false) Then
                Me.SendPropertyChanging
                Me._PPSVNDID = value
                Me.SendPropertyChanged("PPSVNDID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_VATMODE", DbType:="TinyInt NOT NULL")>  _
    Public Property VATMODE() As Byte
        Get
            Return Me._VATMODE
        End Get
        Set
            If ((Me._VATMODE = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._VATMODE = value
                Me.SendPropertyChanged("VATMODE")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_LOCATNID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property LOCATNID() As String
        Get
            Return Me._LOCATNID
        End Get
        Set
            If (String.Equals(Me._LOCATNID, value) = false) Then
                Me.SendPropertyChanging
                Me._LOCATNID = value
                Me.SendPropertyChanged("LOCATNID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Char(5) is the narrowest string column in this class; e.g. a six-character value passes this
    ''' setter and fails at save time.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_INTERID", DbType:="Char(5) NOT NULL", CanBeNull:=false)>  _
    Public Property INTERID() As String
        Get
            Return Me._INTERID
        End Get
        Set
            If (String.Equals(Me._INTERID, value) = false) Then
                Me.SendPropertyChanging
                Me._INTERID = value
                Me.SendPropertyChanged("INTERID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' A Char(1) column maps to a single Char, so no trailing-space padding arises as with the
    ''' longer Char columns.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ACSEGSEP", DbType:="Char(1) NOT NULL")>  _
    Public Property ACSEGSEP() As Char
        Get
            Return Me._ACSEGSEP
        End Get
        Set
            ' Char equality compares the code unit exactly, so "a" and "A" count as different and
            ' raise both events.
            If ((Me._ACSEGSEP = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ACSEGSEP = value
                Me.SendPropertyChanged("ACSEGSEP")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' UpdateCheck.Never leaves this column out of the optimistic concurrency check, so another
    ''' writer's change to it does not make an update of this row fail as a conflict.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SECOPTS", DbType:="Binary(4) NOT NULL", CanBeNull:=false, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>  _
    Public Property SECOPTS() As Global.System.Data.Linq.Binary
        Get
            Return Me._SECOPTS
        End Get
        Set
            ' Object.Equals delegates to Binary.Equals, which compares byte contents, so assigning
            ' a new Binary holding the same four bytes raises no events.
            If (Object.Equals(Me._SECOPTS, value) = false) Then
                Me.SendPropertyChanging
                Me._SECOPTS = value
                Me.SendPropertyChanged("SECOPTS")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DisplayRegisteredPalette", DbType:="TinyInt NOT NULL")>  _
    Public Property DisplayRegisteredPalette() As Byte
        Get
            Return Me._DisplayRegisteredPalette
        End Get
        Set
            If ((Me._DisplayRegisteredPalette = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._DisplayRegisteredPalette = value
                Me.SendPropertyChanged("DisplayRegisteredPalette")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Shares the Binary(4) and UpdateCheck.Never mapping of SECOPTS, so it is likewise ignored by
    ''' the concurrency check and compared by contents in the setter.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Company_Options", DbType:="Binary(4) NOT NULL", CanBeNull:=false, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>  _
    Public Property Company_Options() As Global.System.Data.Linq.Binary
        Get
            Return Me._Company_Options
        End Get
        Set
            ' When both values are Nothing, Object.Equals returns True and nothing is raised;
            ' replacing Nothing with any Binary counts as a change.
            If (Object.Equals(Me._Company_Options, value) = false) Then
                Me.SendPropertyChanging
                Me._Company_Options = value
                Me.SendPropertyChanged("Company_Options")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Char(21), like the phone and fax columns; the setter enforces no length, so the limit
    ''' applies only at save time.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Vets100CompanyNumber", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
    Public Property Vets100CompanyNumber() As String
        Get
            Return Me._Vets100CompanyNumber
        End Get
        Set
            If (String.Equals(Me._Vets100CompanyNumber, value) = false) Then
                Me.SendPropertyChanging
                Me._Vets100CompanyNumber = value
                Me.SendPropertyChanged("Vets100CompanyNumber")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TYPEOFBUSINESS", DbType:="Char(31) NOT NULL", CanBeNull:=false)>  _
    Public Property TYPEOFBUSINESS() As String
        Get
            Return Me._TYPEOFBUSINESS
        End Get
        Set
            If (String.Equals(Me._TYPEOFBUSINESS, value) = false) Then
                Me.SendPropertyChanging
                Me._TYPEOFBUSINESS = value
                Me.SendPropertyChanged("TYPEOFBUSINESS")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DUNS_Number", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
    Public Property DUNS_Number() As String
        Get
            Return Me._DUNS_Number
        End Get
        Set
            If (String.Equals(Me._DUNS_Number, value) = false) Then
                Me.SendPropertyChanging
                Me._DUNS_Number = value
                Me.SendPropertyChanged("DUNS_Number")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SICNUMBER", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property SICNUMBER() As String
        Get
            Return Me._SICNUMBER
        End Get
        Set
            If (String.Equals(Me._SICNUMBER, value) = false) Then
                Me.SendPropertyChanging
                Me._SICNUMBER = value
                Me.SendPropertyChanged("SICNUMBER")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_GOVCRPID", DbType:="Char(31) NOT NULL", CanBeNull:=false)>  _
    Public Property GOVCRPID() As String
        Get
            Return Me._GOVCRPID
        End Get
        Set
            If (String.Equals(Me._GOVCRPID, value) = false) Then
                Me.SendPropertyChanging
                Me._GOVCRPID = value
                Me.SendPropertyChanged("GOVCRPID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_BRNCHNMBR", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
    Public Property BRNCHNMBR() As String
        Get
            Return Me._BRNCHNMBR
        End Get
        Set
            If (String.Equals(Me._BRNCHNMBR, value) = false) Then
                Me.SendPropertyChanging
                Me._BRNCHNMBR = value
                Me.SendPropertyChanged("BRNCHNMBR")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DFLTTXDTLID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property DFLTTXDTLID() As String
        Get
            Return Me._DFLTTXDTLID
        End Get
        Set
            If (String.Equals(Me._DFLTTXDTLID, value) = false) Then
                Me.SendPropertyChanging
                Me._DFLTTXDTLID = value
                Me.SendPropertyChanged("DFLTTXDTLID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PurchasesTaxDetailID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property PurchasesTaxDetailID() As String
        Get
            Return Me._PurchasesTaxDetailID
        End Get
        Set
            If (String.Equals(Me._PurchasesTaxDetailID, value) = false) Then
                Me.SendPropertyChanging
                Me._PurchasesTaxDetailID = value
                Me.SendPropertyChanged("PurchasesTaxDetailID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Char(7) limit; the pattern is the same as the other string columns, with length enforced
    ''' only when changes reach the database.
    ''' </summary>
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
    
    ''' <summary>
    ''' SmallInt mapped to Short; zero is both the default of a new object and an ordinary value, so
    ''' zero cannot show whether the column was ever set.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_IVTRFDOCFMT", DbType:="SmallInt NOT NULL")>  _
    Public Property IVTRFDOCFMT() As Short
        Get
            Return Me._IVTRFDOCFMT
        End Get
        Set
            If ((Me._IVTRFDOCFMT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._IVTRFDOCFMT = value
                Me.SendPropertyChanged("IVTRFDOCFMT")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_WORKFLOWENABLED", DbType:="TinyInt NOT NULL")>  _
    Public Property WORKFLOWENABLED() As Byte
        Get
            Return Me._WORKFLOWENABLED
        End Get
        Set
            If ((Me._WORKFLOWENABLED = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._WORKFLOWENABLED = value
                Me.SendPropertyChanged("WORKFLOWENABLED")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CrmCredentialsMethod", DbType:="SmallInt NOT NULL")>  _
    Public Property CrmCredentialsMethod() As Short
        Get
            Return Me._CrmCredentialsMethod
        End Get
        Set
            If ((Me._CrmCredentialsMethod = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._CrmCredentialsMethod = value
                Me.SendPropertyChanged("CrmCredentialsMethod")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Char(255) is the widest column here; being fixed-length, a short value is read back padded
    ''' to 255 characters with trailing spaces.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CrmOrganizationName", DbType:="Char(255) NOT NULL", CanBeNull:=false)>  _
    Public Property CrmOrganizationName() As String
        Get
            Return Me._CrmOrganizationName
        End Get
        Set
            If (String.Equals(Me._CrmOrganizationName, value) = false) Then
                Me.SendPropertyChanging
                Me._CrmOrganizationName = value
                Me.SendPropertyChanged("CrmOrganizationName")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Stored as plain padded text; callers that use the value as an address may need to trim the
    ''' trailing spaces a Char(255) column adds.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CrmServiceUrl", DbType:="Char(255) NOT NULL", CanBeNull:=false)>  _
    Public Property CrmServiceUrl() As String
        Get
            Return Me._CrmServiceUrl
        End Get
        Set
            If (String.Equals(Me._CrmServiceUrl, value) = false) Then
                Me.SendPropertyChanging
                Me._CrmServiceUrl = value
                Me.SendPropertyChanged("CrmServiceUrl")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' IsDbGenerated keeps this column out of INSERT statements, and AutoSync.Always makes LINQ to
    ''' SQL read the database value back into _DEX_ROW_ID after each insert and update, bypassing
    ''' this setter.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DEX_ROW_ID", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.Always, DbType:="Int NOT NULL IDENTITY", IsDbGenerated:=true)>  _
    Public Property DEX_ROW_ID() As Integer
        Get
            Return Me._DEX_ROW_ID
        End Get
        Set
            ' A value assigned here on a new object is replaced by the database-generated one
            ' after insert, so setting it by hand has no lasting effect.
            If ((Me._DEX_ROW_ID = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._DEX_ROW_ID = value
                Me.SendPropertyChanged("DEX_ROW_ID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Overridable so a subclass can add work before a change, but an override that skips the base
    ''' call stops a tracking DataContext from snapshotting the object before the edit.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        ' PropertyChangingEvent is the hidden delegate field VB generates for the PropertyChanging
        ' event; it is Nothing while no handler is attached, in which case nothing is raised.
        If ((Not (Me.PropertyChangingEvent) Is Nothing) _
                    = true) Then
            ' Sends the shared empty-name arguments rather than allocating new ones, so this
            ' notification costs no allocation per change.
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub
    
    ''' <summary>
    ''' Called by every setter after its field is written; the name passed must match the public
    ''' property name for bindings that listen by name to refresh.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If ((Not (Me.PropertyChangedEvent) Is Nothing) _
                    = true) Then
            ' A new arguments object carries the property name, e.g. "CITY" after the CITY setter
            ' stores a different value; unlike PropertyChanging, this notification tells listeners
            ' which property changed.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
