' Maps one row of the SQL Server table dbo.MC40000 onto an object that LINQ to SQL can query,
' track and save. Each column is held in a private field named in its Column attribute, and a
' public property of the same name wraps that field. Every setter does nothing when the value is
' unchanged; otherwise it raises PropertyChanging, stores the value and raises PropertyChanged
' with the column name, in that order. A DataContext listens to these events to learn which
' tracked rows have changed before it writes updates back.
Imports System.Data.Linq.Mapping

''' <summary>
''' The Table attribute ties the class to dbo.MC40000, so a DataContext's GetTable(Of MC40000)
''' yields instances of it and SubmitChanges writes them back to that table.
''' </summary>
<System.Data.Linq.Mapping.Table(Name:="dbo.MC40000")>
Public Class MC40000
    Implements Global.System.ComponentModel.INotifyPropertyChanging, Global.System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' A single shared args object, built once with an empty name, is passed on every change
    ''' notification, so PropertyChanging handlers are not told which column is about to change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As Global.System.ComponentModel.PropertyChangingEventArgs = New Global.System.ComponentModel.PropertyChangingEventArgs(String.Empty)

    ''' <summary>
    ''' Each backing field is named as Storage in its Column attribute, so LINQ to SQL fills the
    ''' fields directly when it loads a row, and no change events fire during loading.
    ''' </summary>
    Private _FUNLCURR As String

    Private _FUNCRIDX As Short

    Private _RPTGCURR As String

    Private _RPTCRIDX As Short

    Private _RPTXRATE As Decimal

    Private _RPRTCLMD As Short

    Private _ALOWNWRT As Byte

    Private _ANWRTPWD As String

    Private _ALWMODRT As Byte

    Private _MODRTPWD As String

    Private _ALOVEXRT As Byte

    Private _OVXRTPWD As String

    Private _AOVRTVAR As Byte

    Private _OVRTVPWD As String

    Private _AOVRPTRT As Byte

    Private _OVRPRPWD As String

    Private _AVGEXRAT As Short

    Private _DEFFINTP As String

    Private _DEFSLSTP As String

    Private _DEFPURTP As String

    Private _MNSUMHST As Byte

    ''' <summary>
    ''' These five Date fields start at Date.MinValue, which lies below the range of SQL Server's
    ''' datetime type, so they must be set before an insert can succeed.
    ''' </summary>
    Private _LSTREVAL As Date

    Private _LSTPRVAL As Date

    Private _LSTSRVAL As Date

    Private _LSTTRXRV As Date

    Private _LSTSUMRV As Date

    ''' <summary>
    ''' Filled from the database identity column rather than by callers; see the DEX_ROW_ID
    ''' property.
    ''' </summary>
    Private _DEX_ROW_ID As Integer

    ''' <summary>
    ''' Fields keep their type defaults: strings are Nothing, numbers are zero and dates are
    ''' Date.MinValue. The NOT NULL string columns are marked CanBeNull False, so each must be given
    ''' a value before the row is inserted.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' FUNLCURR is the only primary-key column, so LINQ to SQL uses it alone to identify the row.
    ''' Changing it on an entity the DataContext already tracks is rejected when changes are
    ''' submitted.
    ''' </summary>
    <Column(Storage:="_FUNLCURR", DbType:="Char(15) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> _
    Public Property FUNLCURR() As String
        Get
            Return Me._FUNLCURR
        End Get
        Set(ByVal value As String)
            ' The shared String.Equals compares two Nothing values without throwing, and it
            ' compares ordinally and case-sensitively. Because Char(15) pads with spaces, a loaded
            ' value such as "ABC" followed by twelve spaces is not equal to "ABC". Setting the
            ' trimmed text therefore raises both events and marks the row as changed.
            If (String.Equals(Me._FUNLCURR, value) = False) Then
                ' The changing event must come before the assignment so that a tracking
                ' DataContext can copy the old value first. Raising it after the store would lose
                ' the original value used for the update.
                Me.SendPropertyChanging()
                Me._FUNLCURR = value
                Me.SendPropertyChanged("FUNLCURR")
            End If
        End Set
    End Property

    <Column(Storage:="_FUNCRIDX", DbType:="SmallInt NOT NULL")> _
    Public Property FUNCRIDX() As Short
        Get
            Return Me._FUNCRIDX
        End Get
        Set(ByVal value As Short)
            ' For numeric columns, the plain = comparison stands in for String.Equals. Setting 3
            ' when the field already holds 3 raises no events, so the row is not marked dirty.
            If ((Me._FUNCRIDX = value) = False) Then
                Me.SendPropertyChanging()
                Me._FUNCRIDX = value
                Me.SendPropertyChanged("FUNCRIDX")
            End If
        End Set
    End Property

    <Column(Storage:="_RPTGCURR", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property RPTGCURR() As String
        Get
            Return Me._RPTGCURR
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._RPTGCURR, value) = False) Then
                Me.SendPropertyChanging()
                Me._RPTGCURR = value
                Me.SendPropertyChanged("RPTGCURR")
            End If
        End Set
    End Property

    <Column(Storage:="_RPTCRIDX", DbType:="SmallInt NOT NULL")> _
    Public Property RPTCRIDX() As Short
        Get
            Return Me._RPTCRIDX
        End Get
        Set(ByVal value As Short)
            If ((Me._RPTCRIDX = value) = False) Then
                Me.SendPropertyChanging()
                Me._RPTCRIDX = value
                Me.SendPropertyChanged("RPTCRIDX")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Decimal(19,7) keeps seven places after the point. Decimal equality ignores scale, so setting
    ''' 1.5 when the field holds 1.5000000 counts as no change: no event fires and the stored scale
    ''' is kept.
    ''' </summary>
    <Column(Storage:="_RPTXRATE", DbType:="Decimal(19,7) NOT NULL")> _
    Public Property RPTXRATE() As Decimal
        Get
            Return Me._RPTXRATE
        End Get
        Set(ByVal value As Decimal)
            If ((Me._RPTXRATE = value) = False) Then
                Me.SendPropertyChanging()
                Me._RPTXRATE = value
                Me.SendPropertyChanged("RPTXRATE")
            End If
        End Set
    End Property

    <Column(Storage:="_RPRTCLMD", DbType:="SmallInt NOT NULL")> _
    Public Property RPRTCLMD() As Short
        Get
            Return Me._RPRTCLMD
        End Get
        Set(ByVal value As Short)
            If ((Me._RPRTCLMD = value) = False) Then
                Me.SendPropertyChanging()
                Me._RPRTCLMD = value
                Me.SendPropertyChanged("RPRTCLMD")
            End If
        End Set
    End Property

    ''' <summary>
    ''' TinyInt and Byte both span 0 to 255, so any Byte value fits the column without overflow.
    ''' </summary>
    <Column(Storage:="_ALOWNWRT", DbType:="TinyInt NOT NULL")> _
    Public Property ALOWNWRT() As Byte
        Get
            Return Me._ALOWNWRT
        End Get
        Set(ByVal value As Byte)
            If ((Me._ALOWNWRT = value) = False) Then
                Me.SendPropertyChanging()
                Me._ALOWNWRT = value
                Me.SendPropertyChanged("ALOWNWRT")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This Char(11) column behaves like the other Char columns: loaded values are space-padded to
    ''' 11 characters, and the ordinal comparison treats padded and unpadded text as different.
    ''' </summary>
    <Column(Storage:="_ANWRTPWD", DbType:="Char(11) NOT NULL", CanBeNull:=False)> _
    Public Property ANWRTPWD() As String
        Get
            Return Me._ANWRTPWD
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ANWRTPWD, value) = False) Then
                Me.SendPropertyChanging()
                Me._ANWRTPWD = value
                Me.SendPropertyChanged("ANWRTPWD")
            End If
        End Set
    End Property

    <Column(Storage:="_ALWMODRT", DbType:="TinyInt NOT NULL")> _
    Public Property ALWMODRT() As Byte
        Get
            Return Me._ALWMODRT
        End Get
        Set(ByVal value As Byte)
            If ((Me._ALWMODRT = value) = False) Then
                Me.SendPropertyChanging()
                Me._ALWMODRT = value
                Me.SendPropertyChanged("ALWMODRT")
            End If
        End Set
    End Property

    <Column(Storage:="_MODRTPWD", DbType:="Char(11) NOT NULL", CanBeNull:=False)> _
    Public Property MODRTPWD() As String
        Get
            Return Me._MODRTPWD
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._MODRTPWD, value) = False) Then
                Me.SendPropertyChanging()
                Me._MODRTPWD = value
                Me.SendPropertyChanged("MODRTPWD")
            End If
        End Set
    End Property

    <Column(Storage:="_ALOVEXRT", DbType:="TinyInt NOT NULL")> _
    Public Property ALOVEXRT() As Byte
        Get
            Return Me._ALOVEXRT
        End Get
        Set(ByVal value As Byte)
            If ((Me._ALOVEXRT = value) = False) Then
                Me.SendPropertyChanging()
                Me._ALOVEXRT = value
                Me.SendPropertyChanged("ALOVEXRT")
            End If
        End Set
    End Property

    <Column(Storage:="_OVXRTPWD", DbType:="Char(11) NOT NULL", CanBeNull:=False)> _
    Public Property OVXRTPWD() As String
        Get
            Return Me._OVXRTPWD
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._OVXRTPWD, value) = False) Then
                Me.SendPropertyChanging()
                Me._OVXRTPWD = value
                Me.SendPropertyChanged("OVXRTPWD")
            End If
        End Set
    End Property

    <Column(Storage:="_AOVRTVAR", DbType:="TinyInt NOT NULL")> _
    Public Property AOVRTVAR() As Byte
        Get
            Return Me._AOVRTVAR
        End Get
        Set(ByVal value As Byte)
            If ((Me._AOVRTVAR = value) = False) Then
                Me.SendPropertyChanging()
                Me._AOVRTVAR = value
                Me.SendPropertyChanged("AOVRTVAR")
            End If
        End Set
    End Property

    <Column(Storage:="_OVRTVPWD", DbType:="Char(11) NOT NULL", CanBeNull:=False)> _
    Public Property OVRTVPWD() As String
        Get
            Return Me._OVRTVPWD
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._OVRTVPWD, value) = False) Then
                Me.SendPropertyChanging()
                Me._OVRTVPWD = value
                Me.SendPropertyChanged("OVRTVPWD")
            End If
        End Set
    End Property

    <Column(Storage:="_AOVRPTRT", DbType:="TinyInt NOT NULL")> _
    Public Property AOVRPTRT() As Byte
        Get
            Return Me._AOVRPTRT
        End Get
        Set(ByVal value As Byte)
            If ((Me._AOVRPTRT = value) = False) Then
                Me.SendPropertyChanging()
                Me._AOVRPTRT = value
                Me.SendPropertyChanged("AOVRPTRT")
            End If
        End Set
    End Property

    <Column(Storage:="_OVRPRPWD", DbType:="Char(11) NOT NULL", CanBeNull:=False)> _
    Public Property OVRPRPWD() As String
        Get
            Return Me._OVRPRPWD
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._OVRPRPWD, value) = False) Then
                Me.SendPropertyChanging()
                Me._OVRPRPWD = value
                Me.SendPropertyChanged("OVRPRPWD")
            End If
        End Set
    End Property

    <Column(Storage:="_AVGEXRAT", DbType:="SmallInt NOT NULL")> _
    Public Property AVGEXRAT() As Short
        Get
            Return Me._AVGEXRAT
        End Get
        Set(ByVal value As Short)
            If ((Me._AVGEXRAT = value) = False) Then
                Me.SendPropertyChanging()
                Me._AVGEXRAT = value
                Me.SendPropertyChanged("AVGEXRAT")
            End If
        End Set
    End Property

    <Column(Storage:="_DEFFINTP", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property DEFFINTP() As String
        Get
            Return Me._DEFFINTP
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._DEFFINTP, value) = False) Then
                Me.SendPropertyChanging()
                Me._DEFFINTP = value
                Me.SendPropertyChanged("DEFFINTP")
            End If
        End Set
    End Property

    <Column(Storage:="_DEFSLSTP", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property DEFSLSTP() As String
        Get
            Return Me._DEFSLSTP
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._DEFSLSTP, value) = False) Then
                Me.SendPropertyChanging()
                Me._DEFSLSTP = value
                Me.SendPropertyChanged("DEFSLSTP")
            End If
        End Set
    End Property

    <Column(Storage:="_DEFPURTP", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property DEFPURTP() As String
        Get
            Return Me._DEFPURTP
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._DEFPURTP, value) = False) Then
                Me.SendPropertyChanging()
                Me._DEFPURTP = value
                Me.SendPropertyChanged("DEFPURTP")
            End If
        End Set
    End Property

    <Column(Storage:="_MNSUMHST", DbType:="TinyInt NOT NULL")> _
    Public Property MNSUMHST() As Byte
        Get
            Return Me._MNSUMHST
        End Get
        Set(ByVal value As Byte)
            If ((Me._MNSUMHST = value) = False) Then
                Me.SendPropertyChanging()
                Me._MNSUMHST = value
                Me.SendPropertyChanged("MNSUMHST")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date equality compares ticks only and ignores Kind. A local time and a UTC time with the
    ''' same tick count therefore count as unchanged.
    ''' </summary>
    <Column(Storage:="_LSTREVAL", DbType:="DateTime NOT NULL")> _
    Public Property LSTREVAL() As Date
        Get
            Return Me._LSTREVAL
        End Get
        Set(ByVal value As Date)
            If ((Me._LSTREVAL = value) = False) Then
                Me.SendPropertyChanging()
                Me._LSTREVAL = value
                Me.SendPropertyChanged("LSTREVAL")
            End If
        End Set
    End Property

    <Column(Storage:="_LSTPRVAL", DbType:="DateTime NOT NULL")> _
    Public Property LSTPRVAL() As Date
        Get
            Return Me._LSTPRVAL
        End Get
        Set(ByVal value As Date)
            If ((Me._LSTPRVAL = value) = False) Then
                Me.SendPropertyChanging()
                Me._LSTPRVAL = value
                Me.SendPropertyChanged("LSTPRVAL")
            End If
        End Set
    End Property

    <Column(Storage:="_LSTSRVAL", DbType:="DateTime NOT NULL")> _
    Public Property LSTSRVAL() As Date
        Get
            Return Me._LSTSRVAL
        End Get
        Set(ByVal value As Date)
            If ((Me._LSTSRVAL = value) = False) Then
                Me.SendPropertyChanging()
                Me._LSTSRVAL = value
                Me.SendPropertyChanged("LSTSRVAL")
            End If
        End Set
    End Property

    <Column(Storage:="_LSTTRXRV", DbType:="DateTime NOT NULL")> _
    Public Property LSTTRXRV() As Date
        Get
            Return Me._LSTTRXRV
        End Get
        Set(ByVal value As Date)
            If ((Me._LSTTRXRV = value) = False) Then
                Me.SendPropertyChanging()
                Me._LSTTRXRV = value
                Me.SendPropertyChanged("LSTTRXRV")
            End If
        End Set
    End Property

    <Column(Storage:="_LSTSUMRV", DbType:="DateTime NOT NULL")> _
    Public Property LSTSUMRV() As Date
        Get
            Return Me._LSTSUMRV
        End Get
        Set(ByVal value As Date)
            If ((Me._LSTSUMRV = value) = False) Then
                Me.SendPropertyChanging()
                Me._LSTSUMRV = value
                Me.SendPropertyChanged("LSTSUMRV")
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsDbGenerated keeps this column out of INSERT statements, because the database assigns it as
    ''' an identity. AutoSync.Always tells LINQ to SQL to read the value back after each insert and
    ''' update. It is not a key column, so it plays no part in identifying the row.
    ''' </summary>
    <Column(Storage:="_DEX_ROW_ID", AutoSync:=AutoSync.Always, DbType:="Int NOT NULL IDENTITY", IsDbGenerated:=True)> _
    Public Property DEX_ROW_ID() As Integer
        Get
            Return Me._DEX_ROW_ID
        End Get
        Set(ByVal value As Integer)
            If ((Me._DEX_ROW_ID = value) = False) Then
                Me.SendPropertyChanging()
                Me._DEX_ROW_ID = value
                Me.SendPropertyChanged("DEX_ROW_ID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A DataContext subscribes here to take its snapshot of the row before the first change.
    ''' </summary>
    Public Event PropertyChanging As Global.System.ComponentModel.PropertyChangingEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanging.PropertyChanging

    ''' <summary>
    ''' Raised after a value has been stored, with the mapped column name as the property name.
    ''' </summary>
    Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The method is Overridable, so a subclass can add work around every change. It relies on the
    ''' event's hidden backing delegate to skip raising the event when nothing has subscribed.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()

        If Not (Me.PropertyChangingEvent Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If

    End Sub

    ''' <summary>
    ''' Unlike the changing event, this creates new args for each call so that the column name
    ''' reaches handlers.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])

        If Not (Me.PropertyChangedEvent Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If

    End Sub

End Class
