' Maps each row of dbo.CM40101 to an object that LINQ to SQL can load, track and write back. A
' DataContext fills the private fields directly through each Column's Storage name, so loading
' raises no events. Later assignments go through the setters, which raise PropertyChanging before
' the field moves and PropertyChanged after it. CMTrxType keys the row, and DEX_ROW_ID comes from
' the database.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

<Table(Name:="dbo.CM40101")>  _
Public Class CM40101
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' One shared instance with an empty property name serves every PropertyChanging call, so no
    ''' arguments are allocated per change, but handlers cannot tell which property is about to
    ''' change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _CMSortType As Short

    Private _CMTrxType As Short

    Private _DOCTYNAM As String

    Private _DOCABREV As String

    Private _DEX_ROW_ID As Integer

    Public Sub New()
        MyBase.New()
    End Sub

    <Column(Storage:="_CMSortType", DbType:="SmallInt NOT NULL")>  _
    Public Property CMSortType As Short
        Get
            Return Me._CMSortType
        End Get
        Set
            ' Equal values skip both events, so reassigning the current number does not mark the
            ' row as changed.
            If (Me._CMSortType <> value) Then
                Me.SendPropertyChanging
                Me._CMSortType = value
                Me.SendPropertyChanged("CMSortType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' As the primary key this value identifies the object in the DataContext's identity cache, and
    ''' LINQ to SQL refuses a change to it once the object is tracked.
    ''' </summary>
    <Column(Storage:="_CMTrxType", DbType:="SmallInt NOT NULL", IsPrimaryKey:=true)>  _
    Public Property CMTrxType As Short
        Get
            Return Me._CMTrxType
        End Get
        Set
            If (Me._CMTrxType <> value) Then
                Me.SendPropertyChanging
                Me._CMTrxType = value
                Me.SendPropertyChanged("CMTrxType")
            End If
        End Set
    End Property

    <Column(Storage:="_DOCTYNAM", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
    Public Property DOCTYNAM As String
        Get
            Return Me._DOCTYNAM
        End Get
        Set
            ' String.Equals is ordinal and case-sensitive, and values read from a Char(21) column
            ' come back space-padded, so a trimmed or re-cased value counts as a change.
            If (String.Equals(Me._DOCTYNAM, value) = false) Then
                Me.SendPropertyChanging
                Me._DOCTYNAM = value
                Me.SendPropertyChanged("DOCTYNAM")
            End If
        End Set
    End Property

    <Column(Storage:="_DOCABREV", DbType:="Char(3) NOT NULL", CanBeNull:=false)>  _
    Public Property DOCABREV As String
        Get
            Return Me._DOCABREV
        End Get
        Set
            If (String.Equals(Me._DOCABREV, value) = false) Then
                Me.SendPropertyChanging
                Me._DOCABREV = value
                Me.SendPropertyChanged("DOCABREV")
            End If
        End Set
    End Property

    <Column(Storage:="_DEX_ROW_ID", AutoSync:=AutoSync.Always, DbType:="Int NOT NULL IDENTITY", IsDbGenerated:=true)>  _
    Public Property DEX_ROW_ID As Integer
        Get
            Return Me._DEX_ROW_ID
        End Get
        Set
            If (Me._DEX_ROW_ID <> value) Then
                Me.SendPropertyChanging
                Me._DEX_ROW_ID = value
                Me.SendPropertyChanged("DEX_ROW_ID")
            End If
        End Set
    End Property

    Public Event PropertyChanging As PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raised before the field is assigned, so the change tracker can still copy the original
    ''' values it uses in the UPDATE's concurrency check.
    ''' </summary>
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
