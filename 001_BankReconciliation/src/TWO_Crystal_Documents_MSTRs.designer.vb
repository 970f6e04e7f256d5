Option Strict Off
Option Explicit On

<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TWO04905")>  _
Public Class TWO_Crystal_Documents_MSTRs
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
    
    Private _EmailDictionaryID As Short
    
    Private _EmailFromAddress As String
    
    Private _EmailCardID As String
    
    Private _RPRTNAME As String
    
    Private _Default_Report As Byte
    
    Private _DSCRIPTN As String
    
    Private _Email_Document As Byte
    
    Private _EmailDocumentFormat As Short
    
    Private _EmailMessageID As String
    
    Private _Auto_Send_Email As Byte
    
    Private _Auto_Export As Byte
    
    Private _Crystal_Report_Type As Short
    
    Private _Crystal_Source_File As String
    
    Private _Crystal_Destination_File As String
    
    Private _DEX_ROW_ID As Integer
    
    Private _EmailToAddress As String
    
    Private _EmailBccAddress As String
    
    Private _EmailCcAddress As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EmailDictionaryID", DbType:="SmallInt NOT NULL", IsPrimaryKey:=true)>  _
    Public Property EmailDictionaryID() As Short
        Get
            Return Me._EmailDictionaryID
        End Get
        Set
            If ((Me._EmailDictionaryID = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._EmailDictionaryID = value
                Me.SendPropertyChanged("EmailDictionaryID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EmailFromAddress", DbType:="Char(255) NOT NULL", CanBeNull:=false)>  _
    Public Property EmailFromAddress() As String
        Get
            Return Me._EmailFromAddress
        End Get
        Set
            If (String.Equals(Me._EmailFromAddress, value) = false) Then
                Me.SendPropertyChanging
                Me._EmailFromAddress = value
                Me.SendPropertyChanged("EmailFromAddress")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EmailCardID", DbType:="Char(25) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
    Public Property EmailCardID() As String
        Get
            Return Me._EmailCardID
        End Get
        Set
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
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Auto_Export", DbType:="TinyInt NOT NULL")>  _
    Public Property Auto_Export() As Byte
        Get
            Return Me._Auto_Export
        End Get
        Set
            If ((Me._Auto_Export = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._Auto_Export = value
                Me.SendPropertyChanged("Auto_Export")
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
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EmailToAddress", DbType:="Text NOT NULL", CanBeNull:=false, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>  _
    Public Property EmailToAddress() As String
        Get
            Return Me._EmailToAddress
        End Get
        Set
            If (String.Equals(Me._EmailToAddress, value) = false) Then
                Me.SendPropertyChanging
                Me._EmailToAddress = value
                Me.SendPropertyChanged("EmailToAddress")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EmailBccAddress", DbType:="Text NOT NULL", CanBeNull:=false, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>  _
    Public Property EmailBccAddress() As String
        Get
            Return Me._EmailBccAddress
        End Get
        Set
            If (String.Equals(Me._EmailBccAddress, value) = false) Then
                Me.SendPropertyChanging
                Me._EmailBccAddress = value
                Me.SendPropertyChanged("EmailBccAddress")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EmailCcAddress", DbType:="Text NOT NULL", CanBeNull:=false, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>  _
    Public Property EmailCcAddress() As String
        Get
            Return Me._EmailCcAddress
        End Get
        Set
            If (String.Equals(Me._EmailCcAddress, value) = false) Then
                Me.SendPropertyChanging
                Me._EmailCcAddress = value
                Me.SendPropertyChanged("EmailCcAddress")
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
