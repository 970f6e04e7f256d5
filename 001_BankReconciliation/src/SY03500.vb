' Maps one row of the dbo.SY03500 table for LINQ to SQL, with SITENAME as its primary key. Each
' property setter compares the old and new values and acts only when they differ. It raises
' PropertyChanging before writing the backing field and PropertyChanged after. A DataContext that
' subscribes to these events can then record the original values and find which entities need
' saving. DEX_ROW_ID is generated by the database and read back into the object by LINQ to SQL.
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

<Table(Name:="dbo.SY03500")> _
Public Class SY03500
  Implements INotifyPropertyChanging, INotifyPropertyChanged
    Private _SITENAME As String
    Private _REGNKEYS_1 As String
    Private _REGNKEYS_2 As String
    Private _REGNKEYS_3 As String
    Private _REGNKEYS_4 As String
    Private _REGNKEYS_5 As String
    Private _SiteAccountNumber As Integer

    Private _DEX_ROW_ID As Integer
    ''' <summary>
    ''' A single shared instance with an empty property name is reused for every changing
    ''' notification, so handlers are not told which property is about to change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' SQL Char(81) is fixed width, so values read back carry trailing spaces. The ordinal
    ''' String.Equals in the setter treats "A" and "A " as different, so assigning the unpadded form
    ''' to a loaded row marks it changed.
    ''' </summary>
    <Column(Storage:="_SITENAME", DbType:="Char(81) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> _
    Public Property SITENAME() As String
        Get
            Return Me._SITENAME
        End Get
        Set(ByVal value As String)
            ' The shared String.Equals accepts Nothing on either side. Nothing compared with
            ' Nothing is equal, so no events fire and the field is left unchanged.
            If (String.Equals(Me._SITENAME, value) = False) Then
                ' Raising the event before the assignment gives a tracker the chance to capture
                ' the value that is still in the field.
                Me.SendPropertyChanging()
                Me._SITENAME = value
                Me.SendPropertyChanged("SITENAME")
            End If
        End Set
    End Property

    <Column(Storage:="_REGNKEYS_1", DbType:="Char(23) NOT NULL", CanBeNull:=False)> _
    Public Property REGNKEYS_1() As String
        Get
            Return Me._REGNKEYS_1
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._REGNKEYS_1, value) = False) Then
                Me.SendPropertyChanging()
                Me._REGNKEYS_1 = value
                Me.SendPropertyChanged("REGNKEYS_1")
            End If
        End Set
    End Property

    <Column(Storage:="_REGNKEYS_2", DbType:="Char(23) NOT NULL", CanBeNull:=False)> _
    Public Property REGNKEYS_2() As String
        Get
            Return Me._REGNKEYS_2
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._REGNKEYS_2, value) = False) Then
                Me.SendPropertyChanging()
                Me._REGNKEYS_2 = value
                Me.SendPropertyChanged("REGNKEYS_2")
            End If
        End Set
    End Property

    <Column(Storage:="_REGNKEYS_3", DbType:="Char(23) NOT NULL", CanBeNull:=False)> _
    Public Property REGNKEYS_3() As String
        Get
            Return Me._REGNKEYS_3
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._REGNKEYS_3, value) = False) Then
                Me.SendPropertyChanging()
                Me._REGNKEYS_3 = value
                Me.SendPropertyChanged("REGNKEYS_3")
            End If
        End Set
    End Property

    <Column(Storage:="_REGNKEYS_4", DbType:="Char(23) NOT NULL", CanBeNull:=False)> _
    Public Property REGNKEYS_4() As String
        Get
            Return Me._REGNKEYS_4
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._REGNKEYS_4, value) = False) Then
                Me.SendPropertyChanging()
                Me._REGNKEYS_4 = value
                Me.SendPropertyChanged("REGNKEYS_4")
            End If
        End Set
    End Property

    <Column(Storage:="_REGNKEYS_5", DbType:="Char(23) NOT NULL", CanBeNull:=False)> _
    Public Property REGNKEYS_5() As String
        Get
            Return Me._REGNKEYS_5
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._REGNKEYS_5, value) = False) Then
                Me.SendPropertyChanging()
                Me._REGNKEYS_5 = value
                Me.SendPropertyChanged("REGNKEYS_5")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The column has no CanBeNull setting, and an Integer cannot hold Nothing in any case, so an
    ''' unset row writes 0.
    ''' </summary>
    <Column(Storage:="_SiteAccountNumber", DbType:="Int NOT NULL")> _
    Public Property SiteAccountNumber() As Integer
        Get
            Return Me._SiteAccountNumber
        End Get
        Set(ByVal value As Integer)
            ' Integers are compared by value, so assigning the current number again raises no
            ' events.
            If ((Me._SiteAccountNumber = value) = False) Then
                Me.SendPropertyChanging()
                Me._SiteAccountNumber = value
                Me.SendPropertyChanged("SiteAccountNumber")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Because the column is IsDbGenerated, the database supplies the value on insert.
    ''' AutoSync.Always makes LINQ to SQL copy the stored value back into _DEX_ROW_ID after each
    ''' insert and update.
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

    Protected Overridable Sub SendPropertyChanging()
        ' PropertyChangingEvent is the hidden delegate field that VB creates for the event. When
        ' no one has subscribed it is Nothing, and the notification is skipped.
        If (Me.PropertyChangingEvent IsNot Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the changing notification, each call allocates new arguments that carry the property
    ''' name, so listeners can tell which column changed.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Me.PropertyChangedEvent IsNot Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
