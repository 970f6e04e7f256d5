''' <summary>
''' Maps one row of table dbo.TWO04905 to an object through LINQ to SQL. The three columns
''' EmailDictionaryID, EmailCardID and RPRTNAME together form the row's key. LINQ to SQL fills each
''' column value into a private field through the Storage setting when rows are read, so loading
''' raises no events. Each property setter compares the new value with the current one. Only on a
''' real change does it raise PropertyChanging, store the value, then raise PropertyChanged with the
''' property name. A DataContext tracking the object listens to PropertyChanging to keep the
''' original values, and these later decide which columns an UPDATE sends.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TWO04905")> _
Class TWO_CrystalRpt_MSTR
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' One shared instance with an empty property name is reused for every PropertyChanging event
    ''' from every object of this class, so no object is allocated per change. Because the name is
    ''' empty, handlers cannot tell which property is about to change and must wait for
    ''' PropertyChanged to learn it.
    ''' </summary>
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
    
    ''' <summary>
    ''' The fields from here down are the Storage targets named in the column attributes. LINQ to
    ''' SQL writes them directly when it builds an object from a row. Assigning one in code skips
    ''' both events, so a tracked object would not report that change.
    ''' </summary>
    Private _EmailDictionaryID As Short
    
    Private _EmailCardID As String
    
    Private _RPRTNAME As String
    
    ''' <summary>
    ''' Byte fields map TinyInt columns and Short fields map SmallInt columns, so each type covers
    ''' exactly the column's range (0 to 255 and -32768 to 32767). None of them can hold Nothing,
    ''' which matches NOT NULL, and a new object starts at 0.
    ''' </summary>
    Private _Default_Report As Byte
    
    Private _DSCRIPTN As String
    
    Private _Email_Document As Byte
    
    Private _EmailDocumentFormat As Short
    
    Private _EmailMessageID As String
    
    Private _Auto_Send_Email As Byte
    
    Private _Crystal_Report_Type As Short
    
    Private _Crystal_Source_File As String
    
    Private _Crystal_Destination_File As String
    
    Private _DEX_ROW_ID As Integer
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' This is part of the three-column key. LINQ to SQL uses the key to keep one object per row in
    ''' a DataContext and does not allow a key member of a tracked object to be changed on submit.
    ''' Moving a row to a different key therefore means deleting it and inserting a new one.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EmailDictionaryID", DbType:="SmallInt NOT NULL", IsPrimaryKey:=true)>  _
    Public Property EmailDictionaryID() As Short
        Get
            Return Me._EmailDictionaryID
        End Get
        Set
            ' The value comparison means that reassigning the current value raises no events and
            ' marks nothing as changed. For example, setting 5 when the field already holds 5 does
            ' nothing.
            If ((Me._EmailDictionaryID = value)  _
                        = false) Then
                ' PropertyChanging must fire before the field is overwritten, because the tracking
                ' DataContext copies the object's original values at that moment. If it were
                ' raised after the assignment, the new value would be recorded as the original and
                ' the change would not be detected.
                Me.SendPropertyChanging
                Me._EmailDictionaryID = value
                Me.SendPropertyChanged("EmailDictionaryID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Char(25) is fixed width, so values read back from SQL Server come padded with trailing
    ''' spaces to 25 characters. CanBeNull false means Nothing cannot be submitted for this column.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EmailCardID", DbType:="Char(25) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
    Public Property EmailCardID() As String
        Get
            Return Me._EmailCardID
        End Get
        Set
            ' String.Equals compares ordinally and case-sensitively, and it treats two Nothing
            ' values as equal. So assigning "ABC" to a field read back as "ABC" followed by 22
            ' spaces counts as a change and raises both events.
            If (String.Equals(Me._EmailCardID, value) = false) Then
                Me.SendPropertyChanging
                Me._EmailCardID = value
                Me.SendPropertyChanged("EmailCardID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_RPRTNAME", DbType:="Char(31) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
    Public Property RPRTNAME() As String
        Get
            Return Me._RPRTNAME
        End Get
        Set
            If (String.Equals(Me._RPRTNAME, value) = false) Then
                Me.SendPropertyChanging
                Me._RPRTNAME = value
                Me.SendPropertyChanged("RPRTNAME")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Default_Report", DbType:="TinyInt NOT NULL")>  _
    Public Property Default_Report() As Byte
        Get
            Return Me._Default_Report
        End Get
        Set
            If ((Me._Default_Report = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._Default_Report = value
                Me.SendPropertyChanged("Default_Report")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DSCRIPTN", DbType:="Char(31) NOT NULL", CanBeNull:=false)>  _
    Public Property DSCRIPTN() As String
        Get
            Return Me._DSCRIPTN
        End Get
        Set
            If (String.Equals(Me._DSCRIPTN, value) = false) Then
                Me.SendPropertyChanging
                Me._DSCRIPTN = value
                Me.SendPropertyChanged("DSCRIPTN")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Email_Document", DbType:="TinyInt NOT NULL")>  _
    Public Property Email_Document() As Byte
        Get
            Return Me._Email_Document
        End Get
        Set
            If ((Me._Email_Document = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._Email_Document = value
                Me.SendPropertyChanged("Email_Document")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EmailDocumentFormat", DbType:="SmallInt NOT NULL")>  _
    Public Property EmailDocumentFormat() As Short
        Get
            Return Me._EmailDocumentFormat
        End Get
        Set
            If ((Me._EmailDocumentFormat = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._EmailDocumentFormat = value
                Me.SendPropertyChanged("EmailDocumentFormat")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EmailMessageID", DbType:="Char(25) NOT NULL", CanBeNull:=false)>  _
    Public Property EmailMessageID() As String
        Get
            Return Me._EmailMessageID
        End Get
        Set
            If (String.Equals(Me._EmailMessageID, value) = false) Then
                Me.SendPropertyChanging
                Me._EmailMessageID = value
                Me.SendPropertyChanged("EmailMessageID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Auto_Send_Email", DbType:="TinyInt NOT NULL")>  _
    Public Property Auto_Send_Email() As Byte
        Get
            Return Me._Auto_Send_Email
        End Get
        Set
            If ((Me._Auto_Send_Email = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._Auto_Send_Email = value
                Me.SendPropertyChanged("Auto_Send_Email")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Crystal_Report_Type", DbType:="SmallInt NOT NULL")>  _
    Public Property Crystal_Report_Type() As Short
        Get
            Return Me._Crystal_Report_Type
        End Get
        Set
            If ((Me._Crystal_Report_Type = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._Crystal_Report_Type = value
                Me.SendPropertyChanged("Crystal_Report_Type")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Crystal_Source_File", DbType:="Char(255) NOT NULL", CanBeNull:=false)>  _
    Public Property Crystal_Source_File() As String
        Get
            Return Me._Crystal_Source_File
        End Get
        Set
            If (String.Equals(Me._Crystal_Source_File, value) = false) Then
                Me.SendPropertyChanging
                Me._Crystal_Source_File = value
                Me.SendPropertyChanged("Crystal_Source_File")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Crystal_Destination_File", DbType:="Char(255) NOT NULL", CanBeNull:=false)>  _
    Public Property Crystal_Destination_File() As String
        Get
            Return Me._Crystal_Destination_File
        End Get
        Set
            If (String.Equals(Me._Crystal_Destination_File, value) = false) Then
                Me.SendPropertyChanging
                Me._Crystal_Destination_File = value
                Me.SendPropertyChanged("Crystal_Destination_File")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The database assigns this identity value on insert, so LINQ to SQL leaves it out of the
    ''' INSERT. AutoSync.Always reads it back into the field after each insert and update, which
    ''' replaces any value set in code beforehand.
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
    ''' Both senders are Overridable, so a derived class can add work around each notification. The
    ''' Nothing check means nothing is raised when no handler is attached, as for an object never
    ''' handed to a DataContext or a binding.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub
    
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            ' A new args object is built for each change because, unlike the changing case, it
            ' carries the name of the property that changed.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
