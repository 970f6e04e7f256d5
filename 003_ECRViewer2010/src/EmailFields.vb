' Maps one row of the SQL table dbo.SY04907 to an object through LINQ to SQL attributes, with each
' column held in a private field and exposed through a property. Every setter compares the new
' value with the stored one and, only when they differ, calls SendPropertyChanging, assigns the
' field, then calls SendPropertyChanged with the property name. That order lets a DataContext
' record the original values before an edit and mark the object as changed. Four columns together
' form the primary key, and DEX_ROW_ID is filled in by the database.
Imports System.Data.Linq.Mapping
''' <summary>
''' The Table attribute is what lets a DataContext treat this class as a mapped entity; without it,
''' queries against the class fail.
''' </summary>
<Table(Name:="dbo.SY04907")>
Friend Class EmailFields
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Each Column attribute below names one of these fields as its Storage, so LINQ to SQL writes
    ''' loaded values straight into the field and skips the setter, and loading a row raises no
    ''' change events.
    ''' </summary>
    Private _EmailSeriesID As Short

    Private _EmailDocumentID As Short

    Private _Field_DictID As Short

    Private _FIELDNAM As String

    Private _AdditionalFields As Byte

    Private _HistoryTable As String

    Private _OpenTable As String

    Private _WorkTable As String

    Private _HistOpenColumn As String

    Private _WorkColumn As String

    Private _Condition As String

    Private _DEX_ROW_ID As Integer

    ''' <summary>
    ''' This is one of the four properties marked IsPrimaryKey. Together they identify a row for
    ''' identity tracking and for locating it on update or delete.
    ''' </summary>
    <Column(Storage:="_EmailSeriesID", DbType:="SmallInt NOT NULL", IsPrimaryKey:=true)>
    Public Property EmailSeriesID() As Short
        Get
            Return Me._EmailSeriesID
        End Get
        Set(ByVal value As Short)
            ' Assigning the value already held, such as 5 over 5, skips both notifications, so the
            ' entity is not marked dirty.
            If ((Me._EmailSeriesID = value)  _
                        = false) Then
                ' The change notice goes out before the assignment so a listener can still read
                ' the old value.
                Me.SendPropertyChanging()
                Me._EmailSeriesID = value
                Me.SendPropertyChanged("EmailSeriesID")
            End If
        End Set
    End Property

    <Column(Storage:="_EmailDocumentID", DbType:="SmallInt NOT NULL", IsPrimaryKey:=true)>
    Public Property EmailDocumentID() As Short
        Get
            Return Me._EmailDocumentID
        End Get
        Set(ByVal value As Short)
            If ((Me._EmailDocumentID = value)  _
                        = false) Then
                Me.SendPropertyChanging()
                Me._EmailDocumentID = value
                Me.SendPropertyChanged("EmailDocumentID")
            End If
        End Set
    End Property

    <Column(Storage:="_Field_DictID", DbType:="SmallInt NOT NULL", IsPrimaryKey:=true)>
    Public Property Field_DictID() As Short
        Get
            Return Me._Field_DictID
        End Get
        Set(ByVal value As Short)
            If ((Me._Field_DictID = value)  _
                        = false) Then
                Me.SendPropertyChanging()
                Me._Field_DictID = value
                Me.SendPropertyChanged("Field_DictID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Char(31) column is padded with spaces by SQL Server, so a stored "ABC" comes back as "ABC"
    ''' followed by 28 spaces. Compare trimmed values when matching names.
    ''' </summary>
    <Column(Storage:="_FIELDNAM", DbType:="Char(31) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>
    Public Property FIELDNAM() As String
        Get
            Return Me._FIELDNAM
        End Get
        Set(ByVal value As String)
            ' The shared String.Equals accepts Nothing on either side without throwing. It
            ' compares case-sensitively, so replacing "abc" with "ABC" counts as a change.
            If (String.Equals(Me._FIELDNAM, value) = false) Then
                Me.SendPropertyChanging()
                Me._FIELDNAM = value
                Me.SendPropertyChanged("FIELDNAM")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A TinyInt column matches Byte, so only 0 to 255 fit here.
    ''' </summary>
    <Column(Storage:="_AdditionalFields", DbType:="TinyInt NOT NULL")>
    Public Property AdditionalFields() As Byte
        Get
            Return Me._AdditionalFields
        End Get
        Set(ByVal value As Byte)
            If ((Me._AdditionalFields = value)  _
                        = false) Then
                Me.SendPropertyChanging()
                Me._AdditionalFields = value
                Me.SendPropertyChanged("AdditionalFields")
            End If
        End Set
    End Property

    <Column(Storage:="_HistoryTable", DbType:="Char(31) NOT NULL", CanBeNull:=false)>
    Public Property HistoryTable() As String
        Get
            Return Me._HistoryTable
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._HistoryTable, value) = false) Then
                Me.SendPropertyChanging()
                Me._HistoryTable = value
                Me.SendPropertyChanged("HistoryTable")
            End If
        End Set
    End Property

    <Column(Storage:="_OpenTable", DbType:="Char(31) NOT NULL", CanBeNull:=false)>
    Public Property OpenTable() As String
        Get
            Return Me._OpenTable
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._OpenTable, value) = false) Then
                Me.SendPropertyChanging()
                Me._OpenTable = value
                Me.SendPropertyChanged("OpenTable")
            End If
        End Set
    End Property

    <Column(Storage:="_WorkTable", DbType:="Char(31) NOT NULL", CanBeNull:=false)>
    Public Property WorkTable() As String
        Get
            Return Me._WorkTable
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._WorkTable, value) = false) Then
                Me.SendPropertyChanging()
                Me._WorkTable = value
                Me.SendPropertyChanged("WorkTable")
            End If
        End Set
    End Property

    <Column(Storage:="_HistOpenColumn", DbType:="Char(31) NOT NULL", CanBeNull:=false)>
    Public Property HistOpenColumn() As String
        Get
            Return Me._HistOpenColumn
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._HistOpenColumn, value) = false) Then
                Me.SendPropertyChanging()
                Me._HistOpenColumn = value
                Me.SendPropertyChanged("HistOpenColumn")
            End If
        End Set
    End Property

    <Column(Storage:="_WorkColumn", DbType:="Char(31) NOT NULL", CanBeNull:=false)>
    Public Property WorkColumn() As String
        Get
            Return Me._WorkColumn
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._WorkColumn, value) = false) Then
                Me.SendPropertyChanging()
                Me._WorkColumn = value
                Me.SendPropertyChanged("WorkColumn")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The only column declared as Char(51) instead of Char(31). It is padded to 51 characters when
    ''' read.
    ''' </summary>
    <Column(Storage:="_Condition", DbType:="Char(51) NOT NULL", CanBeNull:=false)>
    Public Property Condition() As String
        Get
            Return Me._Condition
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Condition, value) = false) Then
                Me.SendPropertyChanging()
                Me._Condition = value
                Me.SendPropertyChanged("Condition")
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsDbGenerated keeps this value out of INSERT statements. AutoSync.Always reads the identity
    ''' value back into the field after every insert and update.
    ''' </summary>
    <Column(Storage:="_DEX_ROW_ID", AutoSync:=AutoSync.Always, DbType:="Int NOT NULL IDENTITY", IsDbGenerated:=true)>
    Public Property DEX_ROW_ID() As Integer
        Get
            Return Me._DEX_ROW_ID
        End Get
        Set(ByVal value As Integer)
            If ((Me._DEX_ROW_ID = value)  _
                        = false) Then
                Me.SendPropertyChanging()
                Me._DEX_ROW_ID = value
                Me.SendPropertyChanged("DEX_ROW_ID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A DataContext subscribes to this event to learn when an entity is about to change.
    ''' </summary>
    Public Event PropertyChanging(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangingEventArgs) Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' A single shared instance with an empty property name is reused for every changing notice, so
    ''' no allocation is needed per set, but handlers cannot tell from it which property changed.
    ''' </summary>
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)

    ''' <summary>
    ''' Every setter calls this before assigning its field. Being Protected Overridable, a derived
    ''' class can replace how the notice is sent.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        ' PropertyChangingEvent is the implicit delegate field that Visual Basic declares for the
        ' PropertyChanging event. It is Nothing until a handler is attached.
        If ((Not (Me.PropertyChangingEvent) Is Nothing) _
                    = true) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Every setter calls this after assigning its field, passing the property's own name.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If ((Not (Me.PropertyChangedEvent) Is Nothing) _
                    = true) Then
            ' A fresh args object carries the property name, so a bound control can refresh only
            ' the changed property.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
