' Maps one row of dbo.TWO03502 onto a LINQ to SQL entity, with each property wrapping the private
' storage field named in its Column attribute. A DataContext builds instances through the
' parameterless constructor and fills those storage fields directly, so loading a row raises no
' events. Only later property sets run the setters. Each setter ignores an equal value, raises
' PropertyChanging before the write and PropertyChanged with the property name after it, and that
' is how a DataContext learns the row is dirty. Import_ID, RCRDTYPE and FieldName together form
' the key, and the database fills DEX_ROW_ID.
Option Explicit On
Imports System.Data.Linq.Mapping
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Data.Linq

<Table(Name:="dbo.TWO03502")> _
Public Class TWO_Import_MSTR
    Implements INotifyPropertyChanging, INotifyPropertyChanged

    ''' <summary>
    ''' One instance is shared by every object and every setter. Its empty property name tells
    ''' listeners that the object as a whole is about to change, and reusing it avoids an allocation
    ''' on each write.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _Import_ID As String

    Private _RCRDTYPE As Short

    Private _FieldName As String

    Private _Field_Number As Short

    Private _FieldStatus As Short

    Private _Translated As Short

    Private _STRNG132 As String

    Private _Node_ID As Integer

    Private _Node_Type As Short

    Private _Node_Name As String

    Private _Node_Parent_Name As String

    Private _Node_Depth As Integer

    Private _DEX_ROW_ID As Integer

    Private _Field_Physical_Name As String

    Private _DataType As Short

    ''' <summary>
    ''' LINQ to SQL needs this parameterless constructor to materialize rows. Because it sets
    ''' nothing, strings start as Nothing and numbers as zero until the row is loaded or the
    ''' properties are assigned.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' This is the first of three key columns. A row is identified by Import_ID, RCRDTYPE and
    ''' FieldName together, so two rows may share an Import_ID if either of the other parts differs.
    ''' Char(21) is fixed width, so SQL Server returns the value padded with spaces to 21
    ''' characters.
    ''' </summary>
    <Column(Storage:="_Import_ID", DbType:="Char(21) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> _
    Public Property Import_ID() As String
        Get
            Return Me._Import_ID
        End Get
        Set(ByVal value As String)
            ' String.Equals is ordinal and treats Nothing as equal only to Nothing. For example, a
            ' loaded "ABC" padded to 21 characters differs from a newly assigned "ABC", so that
            ' write marks the row changed even though the stored column would end up the same.
            If (String.Equals(Me._Import_ID, value) = False) Then
                ' This is raised before the assignment so that a change tracker listening here can
                ' still copy the old values. Swapping the two steps would lose the original value
                ' the tracker needs.
                Me.SendPropertyChanging()
                Me._Import_ID = value
                Me.SendPropertyChanged("Import_ID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter compares with =, so assigning the current value raises no events. Because this is
    ''' part of the key, LINQ to SQL does not accept a changed value on an entity it already tracks;
    ''' a different key means deleting and inserting a row.
    ''' </summary>
    <Column(Storage:="_RCRDTYPE", DbType:="SmallInt NOT NULL", IsPrimaryKey:=True)> _
    Public Property RCRDTYPE() As Short
        Get
            Return Me._RCRDTYPE
        End Get
        Set(ByVal value As Short)
            If ((Me._RCRDTYPE = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._RCRDTYPE = value
                Me.SendPropertyChanged("RCRDTYPE")
            End If
        End Set
    End Property

    <Column(Storage:="_FieldName", DbType:="Char(79) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> _
    Public Property FieldName() As String
        Get
            Return Me._FieldName
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._FieldName, value) = False) Then
                Me.SendPropertyChanging()
                Me._FieldName = value
                Me.SendPropertyChanged("FieldName")
            End If
        End Set
    End Property

    <Column(Storage:="_Field_Number", DbType:="SmallInt NOT NULL")> _
    Public Property Field_Number() As Short
        Get
            Return Me._Field_Number
        End Get
        Set(ByVal value As Short)
            If ((Me._Field_Number = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._Field_Number = value
                Me.SendPropertyChanged("Field_Number")
            End If
        End Set
    End Property

    <Column(Storage:="_FieldStatus", DbType:="SmallInt NOT NULL")> _
    Public Property FieldStatus() As Short
        Get
            Return Me._FieldStatus
        End Get
        Set(ByVal value As Short)
            If ((Me._FieldStatus = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._FieldStatus = value
                Me.SendPropertyChanged("FieldStatus")
            End If
        End Set
    End Property

    <Column(Storage:="_Translated", DbType:="SmallInt NOT NULL")> _
    Public Property Translated() As Short
        Get
            Return Me._Translated
        End Get
        Set(ByVal value As Short)
            If ((Me._Translated = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._Translated = value
                Me.SendPropertyChanged("Translated")
            End If
        End Set
    End Property

    <Column(Storage:="_STRNG132", DbType:="Char(133) NOT NULL", CanBeNull:=False)> _
    Public Property STRNG132() As String
        Get
            Return Me._STRNG132
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._STRNG132, value) = False) Then
                Me.SendPropertyChanging()
                Me._STRNG132 = value
                Me.SendPropertyChanged("STRNG132")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Node_ID through Node_Depth are five plain columns. The class keeps no relation among them:
    ''' Node_Parent_Name is just a string, so any link to another row's Node_Name has to be resolved
    ''' by queries.
    ''' </summary>
    <Column(Storage:="_Node_ID", DbType:="Int NOT NULL")> _
    Public Property Node_ID() As Integer
        Get
            Return Me._Node_ID
        End Get
        Set(ByVal value As Integer)
            If ((Me._Node_ID = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._Node_ID = value
                Me.SendPropertyChanged("Node_ID")
            End If
        End Set
    End Property

    <Column(Storage:="_Node_Type", DbType:="SmallInt NOT NULL")> _
    Public Property Node_Type() As Short
        Get
            Return Me._Node_Type
        End Get
        Set(ByVal value As Short)
            If ((Me._Node_Type = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._Node_Type = value
                Me.SendPropertyChanged("Node_Type")
            End If
        End Set
    End Property

    <Column(Storage:="_Node_Name", DbType:="Char(31) NOT NULL", CanBeNull:=False)> _
    Public Property Node_Name() As String
        Get
            Return Me._Node_Name
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Node_Name, value) = False) Then
                Me.SendPropertyChanging()
                Me._Node_Name = value
                Me.SendPropertyChanged("Node_Name")
            End If
        End Set
    End Property

    <Column(Storage:="_Node_Parent_Name", DbType:="Char(31) NOT NULL", CanBeNull:=False)> _
    Public Property Node_Parent_Name() As String
        Get
            Return Me._Node_Parent_Name
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Node_Parent_Name, value) = False) Then
                Me.SendPropertyChanging()
                Me._Node_Parent_Name = value
                Me.SendPropertyChanged("Node_Parent_Name")
            End If
        End Set
    End Property

    <Column(Storage:="_Node_Depth", DbType:="Int NOT NULL")> _
    Public Property Node_Depth() As Integer
        Get
            Return Me._Node_Depth
        End Get
        Set(ByVal value As Integer)
            If ((Me._Node_Depth = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._Node_Depth = value
                Me.SendPropertyChanged("Node_Depth")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is an identity column. IsDbGenerated keeps LINQ to SQL from sending a value on insert,
    ''' and AutoSync.Always reads the value back into the storage field after each insert and
    ''' update.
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

    <Column(Storage:="_Field_Physical_Name", DbType:="char(31) NOT NULL", CanBeNull:=False)> _
    Public Property Field_Physical_Name() As String
        Get
            Return Me._Field_Physical_Name
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._Field_Physical_Name, value) = False) Then
                Me.SendPropertyChanging()
                Me._Field_Physical_Name = value
                Me.SendPropertyChanged("Field_Physical_Name")
            End If
        End Set
    End Property

    <Column(Storage:="_DataType", DbType:="SmallInt NOT NULL")> _
    Public Property DataType() As Short
        Get
            Return Me._DataType
        End Get
        Set(ByVal value As Short)
            If ((Me._DataType = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._DataType = value
                Me.SendPropertyChanged("DataType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' These events implement the interfaces that LINQ to SQL and data binding listen to. VB
    ''' exposes each event's delegate as a hidden field with an Event suffix, and the two helpers
    ''' below test that field.
    ''' </summary>
    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' This passes the shared empty-name args rather than the property name, so listeners learn
    ''' only that some column of this row is about to change. It is Overridable so a derived class
    ''' can act before every write.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If ((Not (Me.PropertyChangingEvent) Is Nothing) _
                    = True) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' This runs after the storage field is updated, so handlers that read the property see the new
    ''' value. A new args object is built on each call because it carries the property name.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Not (Me.PropertyChangedEvent) Is Nothing) _
                    = True) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
