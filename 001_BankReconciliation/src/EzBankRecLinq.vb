' LINQ to SQL entity classes, each mapping one SQL Server table to a class whose properties carry
' the column names, types and key flags. The DataContext loads and saves these objects through the
' attributes. Each setter first compares the new value with the stored one. Only on a real change
' does it raise PropertyChanging, write the private field and then raise PropertyChanged with the
' property name. That order lets the context capture the original values before the write, so it
' can later mark the row as modified. DEX_ROW_ID in all three classes is an identity column filled
' in by the database.
Imports System.Data.Linq.Mapping
Imports System.ComponentModel
''' <summary>
''' WINTYPE is the only member marked IsPrimaryKey. Within one DataContext, two rows with the same
''' WINTYPE therefore resolve to the same object in the identity cache, even if their USERID or
''' CMPANYID differ.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TWO_Activity_MSTR")>  _
Public Class TWO_Activity_MSTR
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' The backing fields start at their type defaults: zero for the Short and Integer fields and
    ''' Nothing for the strings. They keep those defaults until a query fills them or a caller sets
    ''' them.
    ''' </summary>
    Private _WINTYPE As Short
    
    Private _USERID As String
    
    Private _CMPANYID As Short
    
    Private _WINDSPNM As String
    
    Private _ACTIVITY As String
    
    Private _DEX_ROW_ID As Integer
    
    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' One shared instance serves every object of this class. Its property name is empty, so a
    ''' PropertyChanging handler learns only that some property of the sender is about to change,
    ''' not which one.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    Public Sub New()
        ' No field is initialised here. A new object meant for insert needs every string property
        ' set first, because each string column is mapped NOT NULL with CanBeNull false.
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Storage names the private field, so LINQ to SQL reads and writes _WINTYPE directly when it
    ''' loads rows. Loading therefore raises no change events; the events fire only when code
    ''' assigns the property.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_WINTYPE", DbType:="SmallInt NOT NULL", IsPrimaryKey:=true)>  _
    Public Property WINTYPE() As Short
        Get
            Return Me._WINTYPE
        End Get
        Set
            ' Without this guard, assigning an unchanged value would still raise both events. For
            ' example, setting WINTYPE to 3 when it already holds 3 raises nothing and leaves the
            ' entity unmodified.
            If ((Me._WINTYPE = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._WINTYPE = value
                Me.SendPropertyChanged("WINTYPE")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_USERID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property USERID() As String
        Get
            Return Me._USERID
        End Get
        Set
            ' The shared String.Equals accepts Nothing on either side and compares ordinally, so
            ' case matters. SQL Server pads Char(15) values with trailing spaces, so an unpadded
            ' string differs from the loaded value and counts as a change.
            If (String.Equals(Me._USERID, value) = false) Then
                Me.SendPropertyChanging
                Me._USERID = value
                Me.SendPropertyChanged("USERID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' CMPANYID is not a key member, so changing it on a loaded object is an ordinary column
    ''' update.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CMPANYID", DbType:="SmallInt NOT NULL")>  _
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
    ''' The Char(53) width is declared only in the mapping. Nothing in this setter checks the length
    ''' of the value.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_WINDSPNM", DbType:="Char(53) NOT NULL", CanBeNull:=false)>  _
    Public Property WINDSPNM() As String
        Get
            Return Me._WINDSPNM
        End Get
        Set
            If (String.Equals(Me._WINDSPNM, value) = false) Then
                Me.SendPropertyChanging
                Me._WINDSPNM = value
                Me.SendPropertyChanged("WINDSPNM")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ACTIVITY", DbType:="Char(51) NOT NULL", CanBeNull:=false)>  _
    Public Property ACTIVITY() As String
        Get
            Return Me._ACTIVITY
        End Get
        Set
            If (String.Equals(Me._ACTIVITY, value) = false) Then
                Me.SendPropertyChanging
                Me._ACTIVITY = value
                Me.SendPropertyChanged("ACTIVITY")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' IsDbGenerated means the database assigns this value on insert. AutoSync Always makes the
    ''' context read it back into _DEX_ROW_ID after each insert and update, so a value set here
    ''' before submitting is replaced.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DEX_ROW_ID", AutoSync:=AutoSync.Always, DbType:="Int NOT NULL IDENTITY", IsDbGenerated:=true)>  _
    Public Property DEX_ROW_ID() As Integer
        Get
            Return Me._DEX_ROW_ID
        End Get
        Set
            If ((Me._DEX_ROW_ID = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._DEX_ROW_ID = value
                Me.SendPropertyChanged("DEX_ROW_ID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Called by every setter before the field is written. It is Overridable, so a derived class
    ''' can add work at that point.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        ' PropertyChangingEvent is the delegate field that Visual Basic generates behind the
        ' event. It is Nothing while no handler is attached, and the raise is skipped in that
        ' case.
        If ((Not (Me.PropertyChangingEvent) Is Nothing)  _
                    = true) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub
    
    ''' <summary>
    ''' Unlike the changing side, this builds new event arguments on each call so that handlers
    ''' receive the name of the property that changed.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If ((Not (Me.PropertyChangedEvent) Is Nothing)  _
                    = true) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' SITENAME and PRODID are both marked IsPrimaryKey, so together they form a composite key. A row
''' is identified only by the pair, and two rows may share a SITENAME if their PRODID differs.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TWO03500")>  _
Public Class TWO03500
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    Private _SITENAME As String
    
    Private _PRODID As Short
    
    ''' <summary>
    ''' The five REGNKEYS columns and the five Registration_Keys_Advanc columns are all Char(23) NOT
    ''' NULL. Each has its own setter, so changing several of them raises one event pair per changed
    ''' column.
    ''' </summary>
    Private _REGNKEYS_1 As String
    
    Private _REGNKEYS_2 As String
    
    Private _REGNKEYS_3 As String
    
    Private _REGNKEYS_4 As String
    
    Private _REGNKEYS_5 As String
    
    Private _Registration_Keys_Advanc_1 As String
    
    Private _Registration_Keys_Advanc_2 As String
    
    Private _Registration_Keys_Advanc_3 As String
    
    Private _Registration_Keys_Advanc_4 As String
    
    Private _Registration_Keys_Advanc_5 As String
    
    Private _DEX_ROW_ID As Integer
    
    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' As a key member, SITENAME should not be reassigned on an object the context already tracks.
    ''' LINQ to SQL rejects changes to identity members at submit, so changing a key means deleting
    ''' the row and inserting a new one.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SITENAME", DbType:="Char(81) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
    Public Property SITENAME() As String
        Get
            Return Me._SITENAME
        End Get
        Set
            If (String.Equals(Me._SITENAME, value) = false) Then
                Me.SendPropertyChanging
                Me._SITENAME = value
                Me.SendPropertyChanged("SITENAME")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_PRODID", DbType:="SmallInt NOT NULL", IsPrimaryKey:=true)>  _
    Public Property PRODID() As Short
        Get
            Return Me._PRODID
        End Get
        Set
            ' The same value guard as the string setters, using numeric equality because Short
            ' cannot be Nothing.
            If ((Me._PRODID = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._PRODID = value
                Me.SendPropertyChanged("PRODID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_REGNKEYS_1", DbType:="Char(23) NOT NULL", CanBeNull:=false)>  _
    Public Property REGNKEYS_1() As String
        Get
            Return Me._REGNKEYS_1
        End Get
        Set
            ' Under Char padding, a value shorter than 23 characters that is compared with a
            ' loaded, space-padded value counts as changed and gets written back.
            If (String.Equals(Me._REGNKEYS_1, value) = false) Then
                Me.SendPropertyChanging
                Me._REGNKEYS_1 = value
                Me.SendPropertyChanged("REGNKEYS_1")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_REGNKEYS_2", DbType:="Char(23) NOT NULL", CanBeNull:=false)>  _
    Public Property REGNKEYS_2() As String
        Get
            Return Me._REGNKEYS_2
        End Get
        Set
            If (String.Equals(Me._REGNKEYS_2, value) = false) Then
                Me.SendPropertyChanging
                Me._REGNKEYS_2 = value
                Me.SendPropertyChanged("REGNKEYS_2")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_REGNKEYS_3", DbType:="Char(23) NOT NULL", CanBeNull:=false)>  _
    Public Property REGNKEYS_3() As String
        Get
            Return Me._REGNKEYS_3
        End Get
        Set
            If (String.Equals(Me._REGNKEYS_3, value) = false) Then
                Me.SendPropertyChanging
                Me._REGNKEYS_3 = value
                Me.SendPropertyChanged("REGNKEYS_3")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_REGNKEYS_4", DbType:="Char(23) NOT NULL", CanBeNull:=false)>  _
    Public Property REGNKEYS_4() As String
        Get
            Return Me._REGNKEYS_4
        End Get
        Set
            If (String.Equals(Me._REGNKEYS_4, value) = false) Then
                Me.SendPropertyChanging
                Me._REGNKEYS_4 = value
                Me.SendPropertyChanged("REGNKEYS_4")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_REGNKEYS_5", DbType:="Char(23) NOT NULL", CanBeNull:=false)>  _
    Public Property REGNKEYS_5() As String
        Get
            Return Me._REGNKEYS_5
        End Get
        Set
            If (String.Equals(Me._REGNKEYS_5, value) = false) Then
                Me.SendPropertyChanging
                Me._REGNKEYS_5 = value
                Me.SendPropertyChanged("REGNKEYS_5")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Registration_Keys_Advanc_1", DbType:="Char(23) NOT NULL", CanBeNull:=false)>  _
    Public Property Registration_Keys_Advanc_1() As String
        Get
            Return Me._Registration_Keys_Advanc_1
        End Get
        Set
            If (String.Equals(Me._Registration_Keys_Advanc_1, value) = false) Then
                Me.SendPropertyChanging
                Me._Registration_Keys_Advanc_1 = value
                Me.SendPropertyChanged("Registration_Keys_Advanc_1")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Registration_Keys_Advanc_2", DbType:="Char(23) NOT NULL", CanBeNull:=false)>  _
    Public Property Registration_Keys_Advanc_2() As String
        Get
            Return Me._Registration_Keys_Advanc_2
        End Get
        Set
            If (String.Equals(Me._Registration_Keys_Advanc_2, value) = false) Then
                Me.SendPropertyChanging
                Me._Registration_Keys_Advanc_2 = value
                Me.SendPropertyChanged("Registration_Keys_Advanc_2")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Registration_Keys_Advanc_3", DbType:="Char(23) NOT NULL", CanBeNull:=false)>  _
    Public Property Registration_Keys_Advanc_3() As String
        Get
            Return Me._Registration_Keys_Advanc_3
        End Get
        Set
            If (String.Equals(Me._Registration_Keys_Advanc_3, value) = false) Then
                Me.SendPropertyChanging
                Me._Registration_Keys_Advanc_3 = value
                Me.SendPropertyChanged("Registration_Keys_Advanc_3")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Registration_Keys_Advanc_4", DbType:="Char(23) NOT NULL", CanBeNull:=false)>  _
    Public Property Registration_Keys_Advanc_4() As String
        Get
            Return Me._Registration_Keys_Advanc_4
        End Get
        Set
            If (String.Equals(Me._Registration_Keys_Advanc_4, value) = false) Then
                Me.SendPropertyChanging
                Me._Registration_Keys_Advanc_4 = value
                Me.SendPropertyChanged("Registration_Keys_Advanc_4")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Registration_Keys_Advanc_5", DbType:="Char(23) NOT NULL", CanBeNull:=false)>  _
    Public Property Registration_Keys_Advanc_5() As String
        Get
            Return Me._Registration_Keys_Advanc_5
        End Get
        Set
            If (String.Equals(Me._Registration_Keys_Advanc_5, value) = false) Then
                Me.SendPropertyChanging
                Me._Registration_Keys_Advanc_5 = value
                Me.SendPropertyChanged("Registration_Keys_Advanc_5")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' DEX_ROW_ID is generated and synchronised by the database, as in TWO_Activity_MSTR, and is
    ''' not part of this table's key.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DEX_ROW_ID", AutoSync:=AutoSync.Always, DbType:="Int NOT NULL IDENTITY", IsDbGenerated:=true)>  _
    Public Property DEX_ROW_ID() As Integer
        Get
            Return Me._DEX_ROW_ID
        End Get
        Set
            If ((Me._DEX_ROW_ID = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._DEX_ROW_ID = value
                Me.SendPropertyChanged("DEX_ROW_ID")
            End If
        End Set
    End Property
    
    Protected Overridable Sub SendPropertyChanging()
        ' The event is raised only when at least one handler is attached to the generated delegate
        ' field.
        If ((Not (Me.PropertyChangingEvent) Is Nothing)  _
                    = true) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub
    
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        ' The notification is skipped when no handler is attached; otherwise each call allocates
        ' fresh arguments carrying the name.
        If ((Not (Me.PropertyChangedEvent) Is Nothing)  _
                    = true) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' Four members form the key: WINNAME, FORMNAME, USERID and FIELDNAM. A row exists for each
''' distinct combination of the four, and the context resolves the same four values to one cached
''' object.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TWO_Window_Settings_MSTR")>  _
Public Class TWO_Window_Settings_MSTR
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    Private _WINNAME As String
    
    Private _FORMNAME As String
    
    Private _USERID As String
    
    Private _FIELDNAM As String
    
    ''' <summary>
    ''' Field_Setting is the only mapped column that is neither a key member nor database-generated.
    ''' It is the only value an update of a loaded row can change without altering the row's
    ''' identity.
    ''' </summary>
    Private _Field_Setting As String
    
    Private _DEX_ROW_ID As Integer
    
    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' WINNAME and FORMNAME are both Char(79). Because they belong to the key, comparisons made
    ''' when resolving identity see the space-padded values that SQL Server returns.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_WINNAME", DbType:="Char(79) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
    Public Property WINNAME() As String
        Get
            Return Me._WINNAME
        End Get
        Set
            If (String.Equals(Me._WINNAME, value) = false) Then
                Me.SendPropertyChanging
                Me._WINNAME = value
                Me.SendPropertyChanged("WINNAME")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_FORMNAME", DbType:="Char(79) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
    Public Property FORMNAME() As String
        Get
            Return Me._FORMNAME
        End Get
        Set
            If (String.Equals(Me._FORMNAME, value) = false) Then
                Me.SendPropertyChanging
                Me._FORMNAME = value
                Me.SendPropertyChanged("FORMNAME")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' USERID repeats the Char(15) column of TWO_Activity_MSTR, but here it is part of the key
    ''' rather than an ordinary column.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_USERID", DbType:="Char(15) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
    Public Property USERID() As String
        Get
            Return Me._USERID
        End Get
        Set
            If (String.Equals(Me._USERID, value) = false) Then
                Me.SendPropertyChanging
                Me._USERID = value
                Me.SendPropertyChanged("USERID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' FIELDNAM is the last of the four key members.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_FIELDNAM", DbType:="Char(31) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
    Public Property FIELDNAM() As String
        Get
            Return Me._FIELDNAM
        End Get
        Set
            If (String.Equals(Me._FIELDNAM, value) = false) Then
                Me.SendPropertyChanging
                Me._FIELDNAM = value
                Me.SendPropertyChanged("FIELDNAM")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Field_Setting", DbType:="Char(61) NOT NULL", CanBeNull:=false)>  _
    Public Property Field_Setting() As String
        Get
            Return Me._Field_Setting
        End Get
        Set
            ' When the value really changes, this is the path that lets the DataContext record an
            ' update for the row on the next submit.
            If (String.Equals(Me._Field_Setting, value) = false) Then
                Me.SendPropertyChanging
                Me._Field_Setting = value
                Me.SendPropertyChanged("Field_Setting")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The value is filled in and refreshed by the database after inserts and updates, as in the
    ''' other two classes.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DEX_ROW_ID", AutoSync:=AutoSync.Always, DbType:="Int NOT NULL IDENTITY", IsDbGenerated:=true)>  _
    Public Property DEX_ROW_ID() As Integer
        Get
            Return Me._DEX_ROW_ID
        End Get
        Set
            If ((Me._DEX_ROW_ID = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._DEX_ROW_ID = value
                Me.SendPropertyChanged("DEX_ROW_ID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Raises the shared, nameless changing arguments before any field write, letting a listener
    ''' snapshot the old state.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If ((Not (Me.PropertyChangingEvent) Is Nothing)  _
                    = true) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub
    
    ''' <summary>
    ''' Raised after the field holds the new value, so a handler that reads the property sees the
    ''' updated content.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If ((Not (Me.PropertyChangedEvent) Is Nothing)  _
                    = true) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
