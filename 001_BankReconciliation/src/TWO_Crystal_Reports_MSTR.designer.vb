Option Strict Off
Option Explicit On

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TWO04904")>  _
Public Class TWO_Crystal_Reports_MSTR
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
    
    Private _RPRTNAME As String
    
    Private _Crystal_Report_Type As Short
    
    Private _Crystal_Source_File As String
    
    Private _DSCRIPTN As String
    
    Private _Default_Output_Type As Short
    
    Private _DEX_ROW_ID As Integer
    
    Public Sub New()
        MyBase.New
    End Sub
    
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
