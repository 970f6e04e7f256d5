' Maps two database tables, dbo.CM40100 and dbo.GL00105, to LINQ to SQL entity classes whose
' properties each carry a Column attribute naming a backing field and a column type. Every
' property setter follows the same protocol: it compares the incoming value with the stored one
' and, only when they differ, raises PropertyChanging, assigns the field, then raises
' PropertyChanged with the property name. A DataContext that loads these objects relies on this
' sequence to track edits and decide what to write back. The classes share no state with each
' other; each keeps one shared, reused argument object for its changing event.
Imports System.ComponentModel
Imports System.Data.Linq.Mapping
Imports System.Data.Linq

''' <summary>
''' The Table attribute binds this class to dbo.CM40100, so a DataContext can query it through
''' GetTable(Of CM40100) and generate inserts, updates and deletes against that table.
''' </summary>
<Table(Name:="dbo.CM40100")> _
Public Class CM40100
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' Shared by every instance and built once; its PropertyName is empty, so a PropertyChanging
    ''' listener learns only that some property of the sender is about to change, not which one.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _CMRECNUM As Decimal
    Private _NXTNUM As Integer
    Private _CMHISTORY As Byte
    Private _USRDFPR1 As String
    Private _USRDRPR2 As String
    Private _CHEKBKID As String
    Private _DEX_ROW_ID As Integer

    ''' <summary>
    ''' Leaves every field at its default: 0 for the numbers and Nothing for the strings. A row
    ''' loaded by LINQ to SQL has its fields filled through the Storage names instead.
    ''' </summary>
    Public Sub New()

        MyBase.New()

    End Sub

    ''' <summary>
    ''' IsPrimaryKey makes CMRECNUM the identity LINQ to SQL uses to match loaded rows to objects
    ''' and to locate the row in generated UPDATE and DELETE statements.
    ''' </summary>
    <Column(Storage:="_CMRECNUM", DbType:="Decimal(19,5) NOT NULL", IsPrimaryKey:=True)> _
    Public Property CMRECNUM() As Decimal
        Get
            Return Me._CMRECNUM
        End Get
        Set(ByVal value As Decimal)
            ' Decimal equality ignores scale, so assigning 1.50000 over 1.5 counts as no change
            ' and raises no events.
            If ((Me._CMRECNUM = value) = False) Then
                ' The changing event must come before the assignment, because a tracking
                ' DataContext records the object's original values when it is notified, and a
                ' later notification would record the new value as the original.
                Me.SendPropertyChanging()
                Me._CMRECNUM = value
                Me.SendPropertyChanged("CMRECNUM")
            End If
        End Set
    End Property

    <Column(Storage:="_NXTNUM", DbType:="Int NOT NULL")> _
    Public Property NXTNUM() As Integer
        Get
            Return Me._NXTNUM
        End Get
        Set(ByVal value As Integer)
            If ((Me._NXTNUM = value) = False) Then
                Me.SendPropertyChanging()
                Me._NXTNUM = value
                Me.SendPropertyChanged("NXTNUM")
            End If
        End Set
    End Property

    <Column(Storage:="_CMHISTORY", DbType:="TinyInt NOT NULL")> _
    Public Property CMHISTORY() As Byte
        Get
            Return Me._CMHISTORY
        End Get
        Set(ByVal value As Byte)
            If ((Me._CMHISTORY = value) = False) Then
                Me.SendPropertyChanging()
                Me._CMHISTORY = value
                Me.SendPropertyChanged("CMHISTORY")
            End If
        End Set
    End Property

    ''' <summary>
    ''' SQL Server pads Char(15) values with trailing spaces, so strings read back from this column
    ''' hold all 15 characters.
    ''' </summary>
    <Column(Storage:="_USRDFPR1", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property USRDFPR1() As String
        Get
            Return Me._USRDFPR1
        End Get
        Set(ByVal value As String)
            ' The shared String.Equals accepts Nothing on either side and compares ordinally, so
            ' case and trailing spaces count: "A" and "A " differ and raise events.
            If (String.Equals(Me._USRDFPR1, value) = False) Then
                Me.SendPropertyChanging()
                Me._USRDFPR1 = value
                Me.SendPropertyChanged("USRDFPR1")
            End If
        End Set
    End Property

    <Column(Storage:="_USRDRPR2", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property USRDRPR2() As String
        Get
            Return Me._USRDRPR2
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._USRDRPR2, value) = False) Then
                Me.SendPropertyChanging()
                Me._USRDRPR2 = value
                Me.SendPropertyChanged("USRDRPR2")
            End If
        End Set
    End Property

    <Column(Storage:="_CHEKBKID", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property CHEKBKID() As String
        Get
            Return Me._CHEKBKID
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CHEKBKID, value) = False) Then
                Me.SendPropertyChanging()
                Me._CHEKBKID = value
                Me.SendPropertyChanged("CHEKBKID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsDbGenerated with AutoSync.Always means the database assigns this identity value and LINQ
    ''' to SQL reads it back into the field after each insert or update, rather than sending it.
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
    ''' The changing and changed events together are what let a DataContext skip snapshotting
    ''' untouched objects and notice which ones were edited.
    ''' </summary>
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Overridable, so a derived class can change or suppress how the changing notice is sent;
    ''' every setter goes through this method.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If ((Me.PropertyChangingEvent Is Nothing) = False) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' The Nothing test on the event's hidden backing field skips building a
    ''' PropertyChangedEventArgs when no handler is attached.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Me.PropertyChangedEvent Is Nothing) = False) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Same entity pattern as CM40100, bound to dbo.GL00105 with an integer key and six string columns.
''' </summary>
<Table(Name:="dbo.GL00105")> _
Public Class GL00105
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' As in CM40100, this single empty-named argument object is reused for every changing notice
    ''' raised by any GL00105 instance.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _ACTINDX As Integer
    Private _ACTNUMBR_1 As String
    Private _ACTNUMBR_2 As String
    Private _ACTNUMBR_3 As String
    Private _ACTNUMBR_4 As String
    Private _ACTNUMBR_5 As String
    Private _ACTNUMST As String
    Private _DEX_ROW_ID As Integer

    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' ACTINDX is the primary key here, so changing it on a tracked object alters the key LINQ to
    ''' SQL uses to find the row.
    ''' </summary>
    <Column(Storage:="_ACTINDX", DbType:="Int NOT NULL", IsPrimaryKey:=True)> _
    Public Property ACTINDX() As Integer
        Get
            Return Me._ACTINDX
        End Get
        Set(ByVal value As Integer)
            If ((Me._ACTINDX = value) = False) Then
                Me.SendPropertyChanging()
                Me._ACTINDX = value
                Me.SendPropertyChanged("ACTINDX")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The five ACTNUMBR columns are each fixed at Char(13) and mapped with CanBeNull set to False.
    ''' </summary>
    <Column(Storage:="_ACTNUMBR_1", DbType:="Char(13) NOT NULL", CanBeNull:=False)> _
    Public Property ACTNUMBR_1() As String
        Get
            Return Me._ACTNUMBR_1
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ACTNUMBR_1, value) = False) Then
                Me.SendPropertyChanging()
                Me._ACTNUMBR_1 = value
                Me.SendPropertyChanged("ACTNUMBR_1")
            End If
        End Set
    End Property

    <Column(Storage:="_ACTNUMBR_2", DbType:="Char(13) NOT NULL", CanBeNull:=False)> _
    Public Property ACTNUMBR_2() As String
        Get
            Return Me._ACTNUMBR_2
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ACTNUMBR_2, value) = False) Then
                Me.SendPropertyChanging()
                Me._ACTNUMBR_2 = value
                Me.SendPropertyChanged("ACTNUMBR_2")
            End If
        End Set
    End Property

    <Column(Storage:="_ACTNUMBR_3", DbType:="Char(13) NOT NULL", CanBeNull:=False)> _
    Public Property ACTNUMBR_3() As String
        Get
            Return Me._ACTNUMBR_3
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ACTNUMBR_3, value) = False) Then
                Me.SendPropertyChanging()
                Me._ACTNUMBR_3 = value
                Me.SendPropertyChanged("ACTNUMBR_3")
            End If
        End Set
    End Property

    <Column(Storage:="_ACTNUMBR_4", DbType:="Char(13) NOT NULL", CanBeNull:=False)> _
    Public Property ACTNUMBR_4() As String
        Get
            Return Me._ACTNUMBR_4
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ACTNUMBR_4, value) = False) Then
                Me.SendPropertyChanging()
                Me._ACTNUMBR_4 = value
                Me.SendPropertyChanged("ACTNUMBR_4")
            End If
        End Set
    End Property

    <Column(Storage:="_ACTNUMBR_5", DbType:="Char(13) NOT NULL", CanBeNull:=False)> _
    Public Property ACTNUMBR_5() As String
        Get
            Return Me._ACTNUMBR_5
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ACTNUMBR_5, value) = False) Then
                Me.SendPropertyChanging()
                Me._ACTNUMBR_5 = value
                Me.SendPropertyChanged("ACTNUMBR_5")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ACTNUMST is a wider Char(129) column, so values loaded from it are padded to 129 characters
    ''' and compare unequal to trimmed text.
    ''' </summary>
    <Column(Storage:="_ACTNUMST", DbType:="Char(129) NOT NULL", CanBeNull:=False)> _
    Public Property ACTNUMST() As String
        Get
            Return Me._ACTNUMST
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ACTNUMST, value) = False) Then
                Me.SendPropertyChanging()
                Me._ACTNUMST = value
                Me.SendPropertyChanged("ACTNUMST")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Filled by the database and refreshed after every insert or update because of
    ''' AutoSync.Always; its setter still raises both events when LINQ to SQL writes the new value.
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

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raises the shared empty-named argument rather than a per-property one, matching what the
    ''' setters need from the changing step.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If ((Me.PropertyChangingEvent Is Nothing) = False) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' The propertyName passed in is the literal string each setter supplies, so renaming a
    ''' property requires updating its string here to keep bound listeners correct.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Me.PropertyChangedEvent Is Nothing) = False) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
