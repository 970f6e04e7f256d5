' Maps one row of dbo.TWO_Virtual_Tables_MSTR, keyed by ALIASNAME alone, onto a LINQ to SQL
' entity. The row holds a description, a path, data source settings, login columns, a SQL
' statement and two DEX_ROW columns. Loading fills the storage fields directly, and later property
' sets run setters that skip equal values and wrap each write in PropertyChanging and
' PropertyChanged. With no version member declared, LINQ to SQL compares the original values of
' every column except SQL_Statement when it updates, so SubmitChanges reports a change conflict if
' any of them changed in the database since the row was read.
Option Explicit On
Imports System.Data.Linq.Mapping
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Data.Linq

<Table(Name:="dbo.TWO_Virtual_Tables_MSTR")> _
Public Class TWO_Virtual_Tables_MSTR
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' One instance is shared by all objects. Its empty property name signals that the whole row is
    ''' about to change, and reusing it means no allocation per write.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _ALIASNAME As String

    Private _TABLDESC As String

    Private _DTAPTHNM As String

    Private _Data_Source_Type As Short

    Private _SkipHeader As Byte

    Private _Data_Source_Name As String

    Private _Use_Nt_Authentication As Byte

    Private _Login As String

    Private _PASSWORD As String

    Private _Allow_Duplicates As Byte

    Private _TABLTECH As String

    Private _DEX_ROW_TS As Date

    Private _DEX_ROW_ID As Integer

    Private _SQL_Statement As String

    ''' <summary>
    ''' LINQ to SQL needs this parameterless constructor to materialize rows. String fields stay
    ''' Nothing and numeric fields stay zero until the row is loaded or the properties are set.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' ALIASNAME is the only key column, so each alias appears at most once in this table. As a
    ''' key, it cannot be changed on a tracked entity; renaming means deleting and inserting a row.
    ''' </summary>
    <Column(Storage:="_ALIASNAME", DbType:="Char(15) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> _
    Public Property ALIASNAME() As String
        Get
            Return Me._ALIASNAME
        End Get
        Set(ByVal value As String)
            ' The comparison is ordinal and sees padding. For example, a loaded Char(15) value
            ' "AB" comes back padded with 13 spaces, so assigning a bare "AB" raises both events
            ' and marks the row changed.
            If (String.Equals(Me._ALIASNAME, value) = False) Then
                Me.SendPropertyChanging()
                Me._ALIASNAME = value
                Me.SendPropertyChanged("ALIASNAME")
            End If
        End Set
    End Property

    <Column(Storage:="_TABLDESC", DbType:="Char(51) NOT NULL", CanBeNull:=False)> _
    Public Property TABLDESC() As String
        Get
            Return Me._TABLDESC
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._TABLDESC, value) = False) Then
                Me.SendPropertyChanging()
                Me._TABLDESC = value
                Me.SendPropertyChanged("TABLDESC")
            End If
        End Set
    End Property

    ''' <summary>
    ''' At Char(255), DTAPTHNM is the widest fixed-length column here. Like every other Char column,
    ''' its value reads back padded to full width.
    ''' </summary>
    <Column(Storage:="_DTAPTHNM", DbType:="Char(255) NOT NULL", CanBeNull:=False)> _
    Public Property DTAPTHNM() As String
        Get
            Return Me._DTAPTHNM
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._DTAPTHNM, value) = False) Then
                Me.SendPropertyChanging()
                Me._DTAPTHNM = value
                Me.SendPropertyChanged("DTAPTHNM")
            End If
        End Set
    End Property

    <Column(Storage:="_Data_Source_Type", DbType:="SmallInt NOT NULL")> _
    Public Property Data_Source_Type() As Short
        Get
            Return Me._Data_Source_Type
        End Get
        Set(ByVal value As Short)
            If ((Me._Data_Source_Type = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._Data_Source_Type = value
                Me.SendPropertyChanged("Data_Source_Type")
            End If
        End Set
    End Property

    ''' <summary>
    ''' SkipHeader, Use_Nt_Authentication and Allow_Duplicates are TinyInt columns mapped to Byte,
    ''' so each holds 0 to 255. The class does not restrict them to 0 and 1.
    ''' </summary>
    <Column(Storage:="_SkipHeader", DbType:="TinyInt NOT NULL")> _
    Public Property SkipHeader() As Byte
        Get
            Return Me._SkipHeader
        End Get
        Set(ByVal value As Byte)
            If ((Me._SkipHeader = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._SkipHeader = value
                Me.SendPropertyChanged("SkipHeader")
            End If
        End Set
    End Property

    <Column(Storage:="_Data_Source_Name", DbType:="Char(41) NOT NULL", CanBeNull:=False)> _
    Public Property Data_Source_Name() As String
        Get
            Return Me._Data_Source_Name
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Data_Source_Name, value) = False) Then
                Me.SendPropertyChanging()
                Me._Data_Source_Name = value
                Me.SendPropertyChanged("Data_Source_Name")
            End If
        End Set
    End Property

    <Column(Storage:="_Use_Nt_Authentication", DbType:="TinyInt NOT NULL")> _
    Public Property Use_Nt_Authentication() As Byte
        Get
            Return Me._Use_Nt_Authentication
        End Get
        Set(ByVal value As Byte)
            If ((Me._Use_Nt_Authentication = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._Use_Nt_Authentication = value
                Me.SendPropertyChanged("Use_Nt_Authentication")
            End If
        End Set
    End Property

    <Column(Storage:="_Login", DbType:="Char(81) NOT NULL", CanBeNull:=False)> _
    Public Property Login() As String
        Get
            Return Me._Login
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Login, value) = False) Then
                Me.SendPropertyChanging()
                Me._Login = value
                Me.SendPropertyChanged("Login")
            End If
        End Set
    End Property

    <Column(Storage:="_PASSWORD", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property PASSWORD() As String
        Get
            Return Me._PASSWORD
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._PASSWORD, value) = False) Then
                Me.SendPropertyChanging()
                Me._PASSWORD = value
                Me.SendPropertyChanged("PASSWORD")
            End If
        End Set
    End Property

    <Column(Storage:="_Allow_Duplicates", DbType:="TinyInt NOT NULL")> _
    Public Property Allow_Duplicates() As Byte
        Get
            Return Me._Allow_Duplicates
        End Get
        Set(ByVal value As Byte)
            If ((Me._Allow_Duplicates = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._Allow_Duplicates = value
                Me.SendPropertyChanged("Allow_Duplicates")
            End If
        End Set
    End Property

    <Column(Storage:="_TABLTECH", DbType:="Char(79) NOT NULL", CanBeNull:=False)> _
    Public Property TABLTECH() As String
        Get
            Return Me._TABLTECH
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._TABLTECH, value) = False) Then
                Me.SendPropertyChanging()
                Me._TABLTECH = value
                Me.SendPropertyChanged("TABLTECH")
            End If
        End Set
    End Property

    ''' <summary>
    ''' DEX_ROW_TS is an ordinary DateTime column, not marked IsDbGenerated or IsVersion. LINQ to
    ''' SQL neither fills it on insert nor treats it as a row version; it is just one more column in
    ''' the update comparison.
    ''' </summary>
    <Column(Storage:="_DEX_ROW_TS", DbType:="DateTime NOT NULL")> _
    Public Property DEX_ROW_TS() As Date
        Get
            Return Me._DEX_ROW_TS
        End Get
        Set(ByVal value As Date)
            ' Date.Compare looks only at ticks. Two values with equal ticks but a different Kind,
            ' such as 10:00 Local and 10:00 Utc, count as equal here and raise no events.
            If (Date.Compare(Me._DEX_ROW_TS, value) _
                        <> 0) Then
                Me.SendPropertyChanging()
                Me._DEX_ROW_TS = value
                Me.SendPropertyChanged("DEX_ROW_TS")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is an identity column. The database assigns it on insert, and AutoSync.Always copies
    ''' the value back into the storage field after every insert and update.
    ''' </summary>
    <Column(Storage:="_DEX_ROW_ID", AutoSync:=AutoSync.Always, DbType:="Int NOT NULL IDENTITY", IsDbGenerated:=True)> _
    Public Property DEX_ROW_ID() As Integer
        Get
            Return Me._DEX_ROW_ID
        End Get
        Set(ByVal value As Integer)
            If ((Me._DEX_ROW_ID = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._DEX_ROW_ID = value
                Me.SendPropertyChanged("DEX_ROW_ID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' UpdateCheck.Never leaves this Text column out of the WHERE clause of updates. That is needed
    ''' because SQL Server cannot compare text values with =. As a result, an edit made to this
    ''' column elsewhere is not detected as a conflict.
    ''' </summary>
    <Column(Storage:="_SQL_Statement", DbType:="Text NOT NULL", CanBeNull:=False, UpdateCheck:=UpdateCheck.Never)> _
    Public Property SQL_Statement() As String
        Get
            Return Me._SQL_Statement
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._SQL_Statement, value) = False) Then
                Me.SendPropertyChanging()
                Me._SQL_Statement = value
                Me.SendPropertyChanged("SQL_Statement")
            End If
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' This raises the shared empty-name args so a tracker can copy the original values before the
    ''' setter overwrites the field. Running it after the assignment would record the new value as
    ''' the original.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If ((Not (Me.PropertyChangingEvent) Is Nothing) _
                    = True) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' This runs after the storage field holds the new value. It builds a fresh args object each
    ''' time because the property name differs per call.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Not (Me.PropertyChangedEvent) Is Nothing) _
                    = True) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
