''' <summary>
''' Maps the row of table dbo.TWO04900, which holds the SMTP-named settings, to an object through
''' LINQ to SQL, keyed by the single SETUPKEY column. Values keep their database shapes: TinyInt
''' columns as Byte, SmallInt columns as Short, the port as fixed-width text, and the password
''' column as a 32-byte Binary. Each setter compares the new value with the field. Only on a change
''' does it raise PropertyChanging, store the value and raise PropertyChanged, so a tracking
''' DataContext can save original values and later send only the changed columns.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TWO04900")> _
Class TWO_Email_SETP
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' One empty-name args object is shared by all instances for every PropertyChanging event, so
    ''' handlers learn which property changed only from PropertyChanged.
    ''' </summary>
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
    
    ''' <summary>
    ''' LINQ to SQL writes these backing fields directly through the Storage names when the row
    ''' loads. Assigning them in code skips both events, so a tracked object would not report that
    ''' change.
    ''' </summary>
    Private _SETUPKEY As Short
    
    Private _CB_UseSMTP As Byte
    
    Private _SMTP_eMailAddress As String
    
    Private _SMTP_EnableSSL As Byte
    
    ''' <summary>
    ''' Binary wraps a byte array and cannot be altered in place. To change the stored bytes, a new
    ''' Binary must be assigned through the property, which is the path that raises the change
    ''' events.
    ''' </summary>
    Private _SMTP_Password As Global.System.Data.Linq.Binary
    
    Private _SMTP_PortID As String
    
    Private _SMTP_ServerID As String
    
    Private _SMTP_UserID As String
    
    Private _RG_eInvoiceBilling As Short
    
    Private _DEX_ROW_ID As Integer
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' SETUPKEY is the only key column. LINQ to SQL ties object identity to it and does not accept
    ''' a changed value on a tracked object.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SETUPKEY", DbType:="SmallInt NOT NULL", IsPrimaryKey:=true)>  _
    Public Property SETUPKEY() As Short
        Get
            Return Me._SETUPKEY
        End Get
        Set
            If ((Me._SETUPKEY = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._SETUPKEY = value
                Me.SendPropertyChanged("SETUPKEY")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CB_UseSMTP", DbType:="TinyInt NOT NULL")>  _
    Public Property CB_UseSMTP() As Byte
        Get
            Return Me._CB_UseSMTP
        End Get
        Set
            If ((Me._CB_UseSMTP = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._CB_UseSMTP = value
                Me.SendPropertyChanged("CB_UseSMTP")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Char(61) is fixed width: values read back carry trailing spaces up to 61 characters, and SQL
    ''' Server rejects a longer value on submit. CanBeNull false means Nothing cannot be stored.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SMTP_eMailAddress", DbType:="Char(61) NOT NULL", CanBeNull:=false)>  _
    Public Property SMTP_eMailAddress() As String
        Get
            Return Me._SMTP_eMailAddress
        End Get
        Set
            If (String.Equals(Me._SMTP_eMailAddress, value) = false) Then
                Me.SendPropertyChanging
                Me._SMTP_eMailAddress = value
                Me.SendPropertyChanged("SMTP_eMailAddress")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SMTP_EnableSSL", DbType:="TinyInt NOT NULL")>  _
    Public Property SMTP_EnableSSL() As Byte
        Get
            Return Me._SMTP_EnableSSL
        End Get
        Set
            If ((Me._SMTP_EnableSSL = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._SMTP_EnableSSL = value
                Me.SendPropertyChanged("SMTP_EnableSSL")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' UpdateCheck.Never leaves this column out of the WHERE clause that LINQ to SQL uses for
    ''' optimistic concurrency on update and delete. A concurrent change to this column alone
    ''' therefore raises no conflict. Binary(32) is fixed length, so the column holds exactly 32
    ''' bytes.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SMTP_Password", DbType:="Binary(32) NOT NULL", CanBeNull:=false, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>  _
    Public Property SMTP_Password() As Global.System.Data.Linq.Binary
        Get
            Return Me._SMTP_Password
        End Get
        Set
            ' Object.Equals returns true when both are Nothing and otherwise defers to
            ' Binary.Equals, which compares contents. So assigning a new Binary with the same
            ' bytes raises no events.
            If (Object.Equals(Me._SMTP_Password, value) = false) Then
                Me.SendPropertyChanging
                Me._SMTP_Password = value
                Me.SendPropertyChanged("SMTP_Password")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The port is held as text seven characters wide, not as a number. Code needing a numeric port
    ''' has to convert it, and a value read back carries trailing spaces.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SMTP_PortID", DbType:="Char(7) NOT NULL", CanBeNull:=false)>  _
    Public Property SMTP_PortID() As String
        Get
            Return Me._SMTP_PortID
        End Get
        Set
            If (String.Equals(Me._SMTP_PortID, value) = false) Then
                Me.SendPropertyChanging
                Me._SMTP_PortID = value
                Me.SendPropertyChanged("SMTP_PortID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SMTP_ServerID", DbType:="Char(81) NOT NULL", CanBeNull:=false)>  _
    Public Property SMTP_ServerID() As String
        Get
            Return Me._SMTP_ServerID
        End Get
        Set
            If (String.Equals(Me._SMTP_ServerID, value) = false) Then
                Me.SendPropertyChanging
                Me._SMTP_ServerID = value
                Me.SendPropertyChanged("SMTP_ServerID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SMTP_UserID", DbType:="Char(61) NOT NULL", CanBeNull:=false)>  _
    Public Property SMTP_UserID() As String
        Get
            Return Me._SMTP_UserID
        End Get
        Set
            If (String.Equals(Me._SMTP_UserID, value) = false) Then
                Me.SendPropertyChanging
                Me._SMTP_UserID = value
                Me.SendPropertyChanged("SMTP_UserID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_RG_eInvoiceBilling", DbType:="SmallInt NOT NULL")>  _
    Public Property RG_eInvoiceBilling() As Short
        Get
            Return Me._RG_eInvoiceBilling
        End Get
        Set
            If ((Me._RG_eInvoiceBilling = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._RG_eInvoiceBilling = value
                Me.SendPropertyChanged("RG_eInvoiceBilling")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The database assigns this identity value, so LINQ to SQL does not write it on insert.
    ''' AutoSync.Always reads it back into the field after every insert and update.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DEX_ROW_ID", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.Always, DbType:="Int NOT NULL IDENTITY", IsDbGenerated:=true)>  _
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
    
    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Nothing is raised without handlers. Like SendPropertyChanged, the method is Overridable so a
    ''' derived class can add work around each notification.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub
    
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
