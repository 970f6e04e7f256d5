' Maps the rows of one settings table to two entity classes for LINQ to SQL, and supplies a
' DataContext that looks up company rows. Each property setter compares the new value with its
' backing field. Only when they differ does it raise PropertyChanging, assign the field, and then
' raise PropertyChanged. LINQ to SQL change tracking relies on that order to capture original
' values. DynamicsDataContext builds one shared attribute-based mapping. Its lookup helpers first
' test whether a matching SY01500 row exists, throw when none does, and only then read the row.
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports EvtaNex.EzBankRec.DataModel

''' <summary>
''' Both this class and TWO_CrystalDocuments_SETP_2015 map to the same table with the same columns,
''' so GetTable(Of T) over either type reads and writes the same rows.
''' </summary>
<Table(Name:="dbo.TWO04900")> _
Public Class TWO_CrystalDocuments_SETP
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    ''' <summary>
    ''' One shared args instance with an empty property name is reused for every PropertyChanging
    ''' raise. Listeners learn that something is about to change but not which property, and no
    ''' allocation happens per set.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)
    ''' <summary>
    ''' These backing fields are the Storage targets named in the Column attributes, so LINQ to SQL
    ''' writes loaded values straight into them without running the setters or raising events.
    ''' </summary>
    Private _SETUPKEY As Short
    Private _CB_UseSMTP As Byte
    Private _SMTP_eMailAddress As String
    Private _SMTP_EnableSSL As Byte
    Private _SMTP_Password1 As String
    Private _SMTP_PortID As String
    Private _SMTP_ServerID As String
    Private _SMTP_UserID As String
    Private _RG_eInvoiceBilling As Short
    Private _DEX_ROW_ID As Integer
    ''' <summary>
    ''' Nothing is initialized here, so the string fields stay Nothing until set or loaded;
    ''' inserting a new instance with any of them still Nothing sends NULL to a NOT NULL column, and
    ''' the database rejects it.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' SETUPKEY is the primary key, so it is the value LINQ to SQL uses to tell rows apart in its
    ''' identity cache and to locate the row for updates and deletes.
    ''' </summary>
    <Column(Storage:="_SETUPKEY", DbType:="SmallInt NOT NULL", IsPrimaryKey:=True)> _
    Public Property SETUPKEY() As Short
        Get
            Return Me._SETUPKEY
        End Get
        Set(ByVal value As Short)
            ' The test reads as "if not equal": assigning the value already held returns early, so
            ' no events fire for it.
            If ((Me._SETUPKEY = value) _
                        = False) Then
                ' This is raised before the field changes so a listener such as the DataContext's
                ' change tracker still sees the old value; raising it after the assignment would
                ' lose the original.
                Me.SendPropertyChanging()
                Me._SETUPKEY = value
                Me.SendPropertyChanged("SETUPKEY")
            End If

        End Set
    End Property

    ''' <summary>
    ''' TinyInt maps to Byte, so this holds a number from 0 to 255 rather than a Boolean, and
    ''' callers compare it numerically.
    ''' </summary>
    <Column(Storage:="_CB_UseSMTP", DbType:="TinyInt NOT NULL")> _
    Public Property CB_UseSMTP() As Byte
        Get
            Return Me._CB_UseSMTP
        End Get
        Set(ByVal value As Byte)
            If ((Me._CB_UseSMTP = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._CB_UseSMTP = value
                Me.SendPropertyChanged("CB_UseSMTP")
            End If

        End Set
    End Property
    ''' <summary>
    ''' Char(61) is fixed length, so SQL Server returns stored text padded with trailing spaces; for
    ''' example "abc" reads back as "abc" followed by 58 spaces, and callers need to trim before
    ''' comparing or displaying it.
    ''' </summary>
    <Column(Storage:="_SMTP_eMailAddress", DbType:="Char(61) NOT NULL", CanBeNull:=False)> _
    Public Property SMTP_eMailAddress() As [String]
        Get
            Return Me._SMTP_eMailAddress
        End Get
        Set(ByVal value As [String])
            ' Shared String.Equals compares ordinally and treats two Nothing values as equal, so
            ' setting Nothing on a fresh instance raises nothing, while "abc" against a
            ' space-padded "abc" counts as a change.
            If (String.Equals(Me._SMTP_eMailAddress, value) = False) Then
                Me.SendPropertyChanging()
                Me._SMTP_eMailAddress = value
                Me.SendPropertyChanged("SMTP_eMailAddress")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SMTP_EnableSSL", DbType:="TinyInt NOT NULL")> _
    Public Property SMTP_EnableSSL() As Byte
        Get
            Return Me._SMTP_EnableSSL
        End Get
        Set(ByVal value As Byte)
            If ((Me._SMTP_EnableSSL = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._SMTP_EnableSSL = value
                Me.SendPropertyChanged("SMTP_EnableSSL")
            End If
        End Set
    End Property

    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SMTP_Password1", DbType:="Char(31) NOT NULL", CanBeNull:=False)> _
    Public Property SMTP_Password1() As [String]
        Get
            Return Me._SMTP_Password1
        End Get
        Set(ByVal value As [String])
            ' The setter does not check the value's length against the 31 characters the column
            ' declares.
            If (String.Equals(Me._SMTP_Password1, value) = False) Then
                Me.SendPropertyChanging()
                Me._SMTP_Password1 = value
                Me.SendPropertyChanged("SMTP_Password1")
            End If
        End Set
    End Property
    ''' <summary>
    ''' The port is stored as Char(7) text, not as a number, so a value such as "25" comes back
    ''' padded to seven characters and has to be trimmed before parsing.
    ''' </summary>
    <Column(Storage:="_SMTP_PortID", DbType:="Char(7) NOT NULL", CanBeNull:=False)> _
    Public Property SMTP_PortID() As [String]
        Get
            Return Me._SMTP_PortID
        End Get
        Set(ByVal value As [String])
            If (String.Equals(Me._SMTP_PortID, value) = False) Then
                Me.SendPropertyChanging()
                Me._SMTP_PortID = value
                Me.SendPropertyChanged("SMTP_PortID")
            End If
        End Set
    End Property

    <Column(Storage:="_SMTP_ServerID", DbType:="Char(81) NOT NULL", CanBeNull:=False)> _
    Public Property SMTP_ServerID() As [String]
        Get
            Return Me._SMTP_ServerID
        End Get
        Set(ByVal value As [String])
            If (String.Equals(Me._SMTP_ServerID, value) = False) Then
                Me.SendPropertyChanging()
                Me._SMTP_ServerID = value
                Me.SendPropertyChanged("SMTP_ServerID")
            End If
        End Set
    End Property
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SMTP_UserID", DbType:="Char(61) NOT NULL", CanBeNull:=False)> _
    Public Property SMTP_UserID() As [String]
        Get
            Return Me._SMTP_UserID
        End Get
        Set(ByVal value As [String])
            If (String.Equals(Me._SMTP_UserID, value) = False) Then
                Me.SendPropertyChanging()
                Me._SMTP_UserID = value
                Me.SendPropertyChanged("SMTP_UserID")
            End If
        End Set
    End Property


    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_RG_eInvoiceBilling", DbType:="SmallInt NOT NULL")> _
    Public Property RG_eInvoiceBilling() As Short
        Get
            Return Me._RG_eInvoiceBilling
        End Get
        Set(ByVal value As Short)
            If ((Me._RG_eInvoiceBilling = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._RG_eInvoiceBilling = value
                Me.SendPropertyChanged("RG_eInvoiceBilling")
            End If

        End Set
    End Property
    ''' <summary>
    ''' IsDbGenerated marks an IDENTITY column that the database fills on insert, so the value held
    ''' here is not sent in the INSERT. AutoSync.Always makes LINQ to SQL read the value back into
    ''' _DEX_ROW_ID after each insert and update.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DEX_ROW_ID", AutoSync:=AutoSync.Always, DbType:="Int NOT NULL IDENTITY", IsDbGenerated:=True)> _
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
    ''' Both events must be present for the interfaces above to be met; the DataContext subscribes
    ''' to them when it tracks an instance.
    ''' </summary>
    Public Event PropertyChanging As PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Every setter calls this before assigning. Being Overridable, a derived class can replace how
    ''' notification happens.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        ' PropertyChangingEvent is the event's backing delegate, which is Nothing while no handler
        ' is attached.
        If ((Not (Me.PropertyChangingEvent) Is Nothing) _
                    = True) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If

    End Sub

    ''' <summary>
    ''' A fresh args object is created per call and carries the property name, so PropertyChanged
    ''' listeners, unlike PropertyChanging ones, learn which member changed.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Not (Me.PropertyChangedEvent) Is Nothing) _
                    = True) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If

    End Sub

End Class

''' <summary>
''' This class has the same mapping and setter behavior as TWO_CrystalDocuments_SETP, so a change to
''' the table's columns has to be made in both classes for them to stay interchangeable.
''' </summary>
<Table(Name:="dbo.TWO04900")> _
Public Class TWO_CrystalDocuments_SETP_2015
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _SETUPKEY As Short

    Private _CB_UseSMTP As Byte

    Private _SMTP_eMailAddress As String

    Private _SMTP_EnableSSL As Byte

    Private _SMTP_Password1 As String

    Private _SMTP_PortID As String

    Private _SMTP_ServerID As String

    Private _SMTP_UserID As String

    Private _RG_eInvoiceBilling As Short

    Private _DEX_ROW_ID As Integer

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The setters below follow the same compare, notify, assign, notify sequence as the first
    ''' class, with the same column types and padding behavior.
    ''' </summary>
    <Column(Storage:="_SETUPKEY", DbType:="SmallInt NOT NULL", IsPrimaryKey:=True)> _
    Public Property SETUPKEY() As Short

        Get
            Return Me._SETUPKEY
        End Get
        Set(ByVal value As Short)

            If ((Me._SETUPKEY = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._SETUPKEY = value
                Me.SendPropertyChanged("SETUPKEY")
            End If

        End Set
    End Property

    <Column(Storage:="_CB_UseSMTP", DbType:="TinyInt NOT NULL")> _
    Public Property CB_UseSMTP() As Byte

        Get
            Return Me._CB_UseSMTP
        End Get
        Set(ByVal value As Byte)

            If ((Me._CB_UseSMTP = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._CB_UseSMTP = value
                Me.SendPropertyChanged("CB_UseSMTP")
            End If

        End Set
    End Property

    <Column(Storage:="_SMTP_eMailAddress", DbType:="Char(61) NOT NULL", CanBeNull:=False)> _
    Public Property SMTP_eMailAddress() As [String]

        Get
            Return Me._SMTP_eMailAddress
        End Get
        Set(ByVal value As [String])

            If (String.Equals(Me._SMTP_eMailAddress, value) = False) Then
                Me.SendPropertyChanging()
                Me._SMTP_eMailAddress = value
                Me.SendPropertyChanged("SMTP_eMailAddress")
            End If

        End Set
    End Property

    <Column(Storage:="_SMTP_EnableSSL", DbType:="TinyInt NOT NULL")> _
    Public Property SMTP_EnableSSL() As Byte

        Get
            Return Me._SMTP_EnableSSL
        End Get
        Set(ByVal value As Byte)

            If ((Me._SMTP_EnableSSL = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._SMTP_EnableSSL = value
                Me.SendPropertyChanged("SMTP_EnableSSL")
            End If

        End Set
    End Property

    <Column(Storage:="_SMTP_Password1", DbType:="Char(31) NOT NULL", CanBeNull:=False)> _
    Public Property SMTP_Password1() As [String]

        Get
            Return Me._SMTP_Password1
        End Get
        Set(ByVal value As [String])

            If (String.Equals(Me._SMTP_Password1, value) = False) Then
                Me.SendPropertyChanging()
                Me._SMTP_Password1 = value
                Me.SendPropertyChanged("SMTP_Password1")
            End If

        End Set
    End Property

    <Column(Storage:="_SMTP_PortID", DbType:="Char(7) NOT NULL", CanBeNull:=False)> _
    Public Property SMTP_PortID() As [String]

        Get
            Return Me._SMTP_PortID
        End Get
        Set(ByVal value As [String])

            If (String.Equals(Me._SMTP_PortID, value) = False) Then
                Me.SendPropertyChanging()
                Me._SMTP_PortID = value
                Me.SendPropertyChanged("SMTP_PortID")
            End If

        End Set
    End Property

    <Column(Storage:="_SMTP_ServerID", DbType:="Char(81) NOT NULL", CanBeNull:=False)> _
    Public Property SMTP_ServerID() As [String]

        Get
            Return Me._SMTP_ServerID
        End Get
        Set(ByVal value As [String])

            If (String.Equals(Me._SMTP_ServerID, value) = False) Then
                Me.SendPropertyChanging()
                Me._SMTP_ServerID = value
                Me.SendPropertyChanged("SMTP_ServerID")
            End If

        End Set
    End Property

    <Column(Storage:="_SMTP_UserID", DbType:="Char(61) NOT NULL", CanBeNull:=False)> _
    Public Property SMTP_UserID() As [String]

        Get
            Return Me._SMTP_UserID
        End Get
        Set(ByVal value As [String])

            If (String.Equals(Me._SMTP_UserID, value) = False) Then
                Me.SendPropertyChanging()
                Me._SMTP_UserID = value
                Me.SendPropertyChanged("SMTP_UserID")
            End If

        End Set
    End Property

    <Column(Storage:="_RG_eInvoiceBilling", DbType:="SmallInt NOT NULL")> _
    Public Property RG_eInvoiceBilling() As Short

        Get
            Return Me._RG_eInvoiceBilling
        End Get
        Set(ByVal value As Short)

            If ((Me._RG_eInvoiceBilling = value) _
                        = False) Then
                Me.SendPropertyChanging()
                Me._RG_eInvoiceBilling = value
                Me.SendPropertyChanged("RG_eInvoiceBilling")
            End If

        End Set
    End Property

    ''' <summary>
    ''' This is database generated and synced back after each insert and update, as in the first
    ''' class, so any value a caller assigns before submit is replaced.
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

    Public Event PropertyChanging As PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' This is raised with the shared empty-name args, so handlers cannot tell which property is
    ''' about to change.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()

        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' This carries the changed member's name, which the setters pass as a literal that must match
    ''' the property name exactly.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' AttributeMappingSource reads this Database attribute along with the Table and Column attributes
''' on each entity type the context queries.
''' </summary>
<Database(Name:="DYNAMICS")> _
Public Class DynamicsDataContext
    Inherits System.Data.Linq.DataContext

    ''' <summary>
    ''' The mapping is built once and shared by every context created through the two
    ''' single-argument constructors, so the metadata read from attributes is reused rather than
    ''' rebuilt per context.
    ''' </summary>
    Private Shared mappingSource As System.Data.Linq.Mapping.MappingSource = New AttributeMappingSource()

    ''' <summary>
    ''' The connection string or open connection supplied decides which server and database the
    ''' queries actually run against.
    ''' </summary>
    Public Sub New(ByVal connection As String)
        MyBase.New(connection, mappingSource)
    End Sub

    Public Sub New(ByVal connection As System.Data.IDbConnection)
        MyBase.New(connection, mappingSource)
    End Sub

    ''' <summary>
    ''' The mappingSource parameter shadows the shared field, so these two overloads use the
    ''' caller's mapping, not the shared one.
    ''' </summary>
    Public Sub New(ByVal connection As String, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
        MyBase.New(connection, mappingSource)
    End Sub

    Public Sub New(ByVal connection As System.Data.IDbConnection, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
        MyBase.New(connection, mappingSource)
    End Sub

    ''' <summary>
    ''' Friend limits these tables to the same assembly. Queries built on a returned table run
    ''' through this context's connection and change tracking.
    ''' </summary>
    Friend ReadOnly Property MC40200s() As System.Data.Linq.Table(Of MC40200)
        Get
            Return Me.GetTable(Of MC40200)()
        End Get
    End Property

    Friend ReadOnly Property SY01500s() As System.Data.Linq.Table(Of SY01500)
        Get
            Return Me.GetTable(Of SY01500)()
        End Get
    End Property

    Friend ReadOnly Property SY03500s() As System.Data.Linq.Table(Of SY03500)
        Get
            Return Me.GetTable(Of SY03500)()
        End Get
    End Property

    ''' <summary>
    ''' This returns True when at least one SY01500 row has an INTERID equal to the argument with
    ''' leading and trailing spaces removed, so " ABC " is matched as "ABC". The Catch only
    ''' rethrows, so any failure, such as a connection error, reaches the caller.
    ''' </summary>
    Public Function existCompanyID(ByVal nDatabaseName As String) As Boolean
        Try
            ' Take(1) keeps the count at 0 or 1, so the test only checks for presence and does not
            ' count every match.
            If SY01500s.Where(Function(csr) csr.INTERID = nDatabaseName.Trim).Select(Function(csr) csr.INTERID).Take(1).Count > 0 Then
                Return True
            End If
            Return False

        Catch ex As System.Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' This runs two queries: existCompanyID first, then a read of CMPANYID for the same trimmed
    ''' name.
    ''' </summary>
    Public Function getCompanyID(ByVal nDatabaseName As String) As Short
        Try
            ' When no row matches, this throws System.Exception with the empty-recordset message
            ' instead of returning a default value.
            If Not existCompanyID(nDatabaseName) Then Throw New System.Exception("This would result in an empty recordset.")

            ' SingleOrDefault throws InvalidOperationException if more than one row shares the
            ' INTERID. It returns 0 only if the row disappeared between the check and this read.
            Return (From csr In SY01500s Where csr.INTERID = nDatabaseName.Trim Select csr.CMPANYID).SingleOrDefault
        Catch ex As System.Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' This tests by CMPANYID; the selected CMPNYNAM column does not affect the result, which
    ''' depends only on whether a row exists.
    ''' </summary>
    Public Function existsCompany(ByVal nCompanyID As Short) As Boolean
        Try
            If SY01500s.Where(Function(c) c.CMPANYID = nCompanyID).Select(Function(c) c.CMPNYNAM).Take(1).Count > 0 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The existence check runs at once and throws ApplicationException when no row has the ID.
    ''' </summary>
    Public Function getCompany(ByVal nCompanyID As Short) As IEnumerable(Of SY01500)
        Try
            If Not existsCompany(nCompanyID) Then Throw New ApplicationException("This would result in an empty recordset")
            ' The returned query is deferred: rows are read only when the caller enumerates it,
            ' each enumeration queries again, and the context must not be disposed before then.
            Return From c In SY01500s Where c.CMPANYID = nCompanyID Select c
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
