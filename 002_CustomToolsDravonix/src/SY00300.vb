' Maps each row of table dbo.SY00300 for LINQ to SQL, with one property per column. The Column
' attributes name the backing field that the DataContext fills. Every setter follows the same
' sequence: compare with the stored value, and only if it differs raise PropertyChanging, store
' the value and raise PropertyChanged with the property name. The DataContext's change tracking
' relies on this sequence. SGMTNUMB is the primary key. DEX_ROW_ID is an identity value assigned
' by the database and copied back after writes.
Imports System.ComponentModel
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.SY00300")> _
Public Class SY00300
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    Private _SGMTNUMB As Short

    Private _SGMTNAME As String

    Private _LOFSGMNT As Short

    Private _MXLENSEG As Short

    Private _USDFSGKY As Short

    Private _MNSEGIND As Byte

    Private _SegmentWidth As Char

    Private _DEX_ROW_ID As Integer

    ''' <summary>
    ''' A single shared args object with an empty name is reused for every PropertyChanging raise,
    ''' so no allocation is made per change and listeners get no property name.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Being the primary key, SGMTNUMB is what the DataContext uses to identify the row for updates
    ''' and deletes.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SGMTNUMB", DbType:="SmallInt NOT NULL", IsPrimaryKey:=true)> _
    Public Property SGMTNUMB() As Short
        Get
            Return Me._SGMTNUMB
        End Get
        Set
            ' Assigning the same value (for example 3 over 3) raises no events, so the entity is
            ' not marked as changed.
            If ((Me._SGMTNUMB = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._SGMTNUMB = value
                Me.SendPropertyChanged("SGMTNUMB")
            End If

        End Set

    End Property

    ''' <summary>
    ''' Values read from a Char(15) column can carry trailing spaces. String.Equals compares
    ''' ordinally, so assigning "AB" over a padded "AB" counts as a change.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SGMTNAME", DbType:="Char(15) NOT NULL", CanBeNull:=false)> _
    Public Property SGMTNAME() As String
        Get
            Return Me._SGMTNAME
        End Get
        Set
            ' The shared String.Equals tolerates Nothing on either side, where calling an instance
            ' Equals on a Nothing field would throw.
            If ((String.Equals(Me._SGMTNAME, value)) _
                        = false) Then
                Me.SendPropertyChanging
                Me._SGMTNAME = value
                Me.SendPropertyChanged("SGMTNAME")
            End If

        End Set

    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_LOFSGMNT", DbType:="SmallInt NOT NULL")> _
    Public Property LOFSGMNT() As Short
        Get
            Return Me._LOFSGMNT
        End Get
        Set
            If ((Me._LOFSGMNT = value) _
                        = false) Then
                Me.SendPropertyChanging
                Me._LOFSGMNT = value
                Me.SendPropertyChanged("LOFSGMNT")
            End If

        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_MXLENSEG", DbType:="SmallInt NOT NULL")> _
    Public Property MXLENSEG() As Short
        Get
            Return Me._MXLENSEG
        End Get
        Set
            If ((Me._MXLENSEG = value) _
                        = false) Then
                Me.SendPropertyChanging
                Me._MXLENSEG = value
                Me.SendPropertyChanged("MXLENSEG")
            End If

        End Set
    End Property


    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_USDFSGKY", DbType:="SmallInt NOT NULL")> _
    Public Property USDFSGKY() As Short
        Get
            Return Me._USDFSGKY
        End Get
        Set
            If ((Me._USDFSGKY = value) _
                        = false) Then
                Me.SendPropertyChanging
                Me._USDFSGKY = value
                Me.SendPropertyChanged("USDFSGKY")
            End If

        End Set
    End Property

    ''' <summary>
    ''' TinyInt maps to Byte, so only 0 to 255 can be held.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_MNSEGIND", DbType:="TinyInt NOT NULL")> _
    Public Property MNSEGIND() As Byte
        Get
            Return Me._MNSEGIND
        End Get
        Set
            If ((Me._MNSEGIND = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._MNSEGIND = value
                Me.SendPropertyChanged("MNSEGIND")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Char(1) maps to one .NET Char rather than a String.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SegmentWidth", DbType:="Char(1) NOT NULL")> _
    Public Property SegmentWidth() As Char
        Get
            Return Me._SegmentWidth
        End Get
        Set
            If ((Me._SegmentWidth = value) _
                        = false) Then
                Me.SendPropertyChanging
                Me._SegmentWidth = value
                Me.SendPropertyChanged("SegmentWidth")
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsDbGenerated means the database supplies this value on insert. AutoSync.Always reloads it
    ''' into _DEX_ROW_ID after both inserts and updates.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DEX_ROW_ID", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.Always, DbType:="Int NOT NULL IDENTITY", IsDbGenerated:=true)> _
    Public Property DEX_ROW_ID() As Integer
        Get
            Return Me._DEX_ROW_ID
        End Get
        Set
            If ((Me._DEX_ROW_ID = value) _
                        = false) Then
                Me.SendPropertyChanging
                Me._DEX_ROW_ID = value
                Me.SendPropertyChanged("DEX_ROW_ID")
            End If

        End Set

    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Called before the field is assigned, so a tracker listening here can still read the old
    ''' value.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()

        If ((Me.PropertyChangingEvent Is Nothing) _
                    = false) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If

    End Sub

    ''' <summary>
    ''' Each call builds new args that carry the name of the changed property, unlike the shared
    ''' empty-name args used for PropertyChanging.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)

        If ((Me.PropertyChangedEvent Is Nothing) _
                    = false) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

End Class
