' Maps one row of dbo.TWO_Virtual_Tables_Field as a LINQ to SQL entity that holds a numbered field
' name under an alias. Each setter ignores an equal value, raises PropertyChanging, writes the
' storage field and then raises PropertyChanged with the property name.
Option Explicit On
Imports System.Data.Linq.Mapping
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Data.Linq

<Table(Name:="dbo.TWO_Virtual_Tables_Field")> _
Public Class TWO_Virtual_Tables_Field
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _ALIASNAME As String

    Private _SEQNUMBR As Integer

    Private _FIELDNAM As String

    Private _DEX_ROW_ID As Integer

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' ALIASNAME and SEQNUMBR form the key, so one alias can own many rows, for example alias "X"
    ''' with SEQNUMBR 1, 2 and 3. ALIASNAME matches the Char(15) key of TWO_Virtual_Tables_MSTR, but
    ''' no Association attribute links the two classes, so matching rows are joined in queries.
    ''' </summary>
    <Column(Storage:="_ALIASNAME", DbType:="Char(15) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> _
    Public Property ALIASNAME() As String
        Get
            Return Me._ALIASNAME
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._ALIASNAME, value) = False) Then
                Me.SendPropertyChanging()
                Me._ALIASNAME = value
                Me.SendPropertyChanged("ALIASNAME")
            End If
        End Set
    End Property

    <Column(Storage:="_SEQNUMBR", DbType:="Int NOT NULL", IsPrimaryKey:=True)> _
    Public Property SEQNUMBR() As Integer
        Get
            Return Me._SEQNUMBR
        End Get
        Set(ByVal value As Integer)
            ' This uses Integer equality, so assigning the current sequence number raises no
            ' events and the tracker still sees the entity as unchanged.
            If ((Me._SEQNUMBR = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._SEQNUMBR = value
                Me.SendPropertyChanged("SEQNUMBR")
            End If
        End Set
    End Property

    <Column(Storage:="_FIELDNAM", DbType:="Char(31) NOT NULL", CanBeNull:=False)> _
    Public Property FIELDNAM() As String
        Get
            Return Me._FIELDNAM
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._FIELDNAM, value) = False) Then
                Me.SendPropertyChanging()
                Me._FIELDNAM = value
                Me.SendPropertyChanged("FIELDNAM")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The database assigns this identity value on insert, and AutoSync.Always reloads it into the
    ''' storage field after every insert and update.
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

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' This sends the shared empty-name args, meaning the whole row is about to change. The tracker
    ''' needs this notice before the field is overwritten.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If ((Not (Me.PropertyChangingEvent) Is Nothing) _
                    = True) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Not (Me.PropertyChangedEvent) Is Nothing) _
                    = True) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
