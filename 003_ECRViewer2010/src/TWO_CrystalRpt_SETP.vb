''' <summary>
''' Maps one row of table dbo.TWO04904 to an object through LINQ to SQL, keyed by RPRTNAME alone.
''' LINQ to SQL fills the private fields directly through the Storage settings when rows load, so
''' reading from the database raises no events. Each setter compares the new value with the field.
''' Only on a change does it raise PropertyChanging, store the value, and raise PropertyChanged with
''' the name, so a tracking DataContext can save the original value before it is overwritten.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TWO04904")> _
Class TWO_CrystalRpt_SETP
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' A single empty-name args object is shared by all instances for every PropertyChanging event,
    ''' so that event reveals only that some property is about to change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
    
    ''' <summary>
    ''' LINQ to SQL writes these backing fields directly when loading a row. Assigning one in code
    ''' instead of through its property skips both events, so a tracked object would not report the
    ''' change.
    ''' </summary>
    Private _RPRTNAME As String
    
    Private _Crystal_Report_Type As Short
    
    Private _Crystal_Source_File As String
    
    Private _DSCRIPTN As String
    
    Private _Default_Output_Type As Short
    
    Private _DEX_ROW_ID As Integer
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' RPRTNAME is the only key column, so LINQ to SQL ties object identity to it and does not
    ''' accept a changed value on a tracked object; changing it needs a delete and an insert. As
    ''' Char(31), a value read back carries trailing spaces up to 31 characters, and String.Equals
    ''' counts those spaces when comparing.
    ''' </summary>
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
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Crystal_Report_Type", DbType:="SmallInt NOT NULL")>  _
    Public Property Crystal_Report_Type() As Short
        Get
            Return Me._Crystal_Report_Type
        End Get
        Set
            ' Equal values skip both events, so assigning the value the field already holds
            ' records no change.
            If ((Me._Crystal_Report_Type = value)  _
                        = false) Then
                ' Raising PropertyChanging before the assignment lets the tracking DataContext
                ' copy the old value; without it, the change would go unnoticed.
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
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Default_Output_Type", DbType:="SmallInt NOT NULL")>  _
    Public Property Default_Output_Type() As Short
        Get
            Return Me._Default_Output_Type
        End Get
        Set
            If ((Me._Default_Output_Type = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._Default_Output_Type = value
                Me.SendPropertyChanged("Default_Output_Type")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The database assigns this identity value, so it is never written on insert. AutoSync.Always
    ''' refreshes it into the field after every insert and update.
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
    ''' Nothing is raised when no handler is attached. The method is Overridable so a derived class
    ''' can hook each notification.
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
