' Two LINQ to SQL entity classes map rows of dbo.TWO_SOP_CrystalBatch and dbo.SY04901 onto objects
' whose properties are bound to table columns through ColumnAttribute and private storage fields.
' Every property setter follows one sequence: compare with the stored value, raise
' PropertyChanging, write the field, then raise PropertyChanged with the property name. A
' DataContext that tracks these objects listens to that pair of events to snapshot original values
' and decide which rows and columns to send in SubmitChanges. Neither class refers to the other;
' each keeps only its own shared event-args instance.
Imports TWO.Common

''' <summary>
''' Five properties are marked IsPrimaryKey (BACHNUMB, BCHSOURC, SOPNUMBE, SOPTYPE, CUSTNMBR), so
''' LINQ to SQL identifies a row by all five together. Two objects loaded with the same five values
''' resolve to one cached instance within a DataContext.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TWO_SOP_CrystalBatch")> _
Friend Class TWO_SOP_CrystalBatch
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' A single shared PropertyChangingEventArgs with an empty name is reused for every change
    ''' notification, so no allocation happens per setter call. Listeners learn only that this
    ''' object is about to change, not which member.
    ''' </summary>
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
    
    Private _BACHNUMB As String
    
    Private _BCHSOURC As String
    
    Private _SOPNUMBE As String
    
    Private _SOPTYPE As Short
    
    Private _CUSTNMBR As String
    
    Private _DTAPTHNM As String
    
    Private _DEX_ROW_ID As Integer
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Char(15) is fixed-length, so values read from the database come back padded with trailing
    ''' spaces. The ordinal comparison in the setter treats "A1" and "A1 " as different and would
    ''' raise change events for them.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_BACHNUMB", DbType:="Char(15) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
    Public Property BACHNUMB() As String
        Get
            Return Me._BACHNUMB
        End Get
        Set
            ' The shared String.Equals accepts Nothing on either side. Assigning the value already
            ' held raises no events, so the tracker never sees the object as modified.
            If (String.Equals(Me._BACHNUMB, value) = false) Then
                ' PropertyChanging must fire before the field is written, because the DataContext
                ' copies the original values when it receives this event. Swapping the order would
                ' let the snapshot record the new value and hide the edit from SubmitChanges.
                Me.SendPropertyChanging
                Me._BACHNUMB = value
                Me.SendPropertyChanged("BACHNUMB")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_BCHSOURC", DbType:="Char(15) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
    Public Property BCHSOURC() As String
        Get
            Return Me._BCHSOURC
        End Get
        Set
            If (String.Equals(Me._BCHSOURC, value) = false) Then
                Me.SendPropertyChanging
                Me._BCHSOURC = value
                Me.SendPropertyChanged("BCHSOURC")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SOPNUMBE", DbType:="Char(21) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
    Public Property SOPNUMBE() As String
        Get
            Return Me._SOPNUMBE
        End Get
        Set
            If (String.Equals(Me._SOPNUMBE, value) = false) Then
                Me.SendPropertyChanging
                Me._SOPNUMBE = value
                Me.SendPropertyChanged("SOPNUMBE")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' No CanBeNull here because Short is a value type and can never hold Nothing.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SOPTYPE", DbType:="SmallInt NOT NULL", IsPrimaryKey:=true)>  _
    Public Property SOPTYPE() As Short
        Get
            Return Me._SOPTYPE
        End Get
        Set
            ' The (a = b) = false form is the same test as a <> b on the two Short values.
            If ((Me._SOPTYPE = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._SOPTYPE = value
                Me.SendPropertyChanged("SOPTYPE")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CUSTNMBR", DbType:="Char(15) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
    Public Property CUSTNMBR() As String
        Get
            Return Me._CUSTNMBR
        End Get
        Set
            If (String.Equals(Me._CUSTNMBR, value) = false) Then
                Me.SendPropertyChanging
                Me._CUSTNMBR = value
                Me.SendPropertyChanged("CUSTNMBR")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The only column of this table that is neither key nor database-generated. With the default
    ''' UpdateCheck its original value goes into the WHERE clause of an UPDATE, so a concurrent
    ''' change by someone else makes SubmitChanges report a change conflict.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DTAPTHNM", DbType:="Char(255) NOT NULL", CanBeNull:=false)>  _
    Public Property DTAPTHNM() As String
        Get
            Return Me._DTAPTHNM
        End Get
        Set
            If (String.Equals(Me._DTAPTHNM, value) = false) Then
                Me.SendPropertyChanging
                Me._DTAPTHNM = value
                Me.SendPropertyChanged("DTAPTHNM")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' IsDbGenerated keeps this column out of the INSERT column list, and the database assigns the
    ''' identity value. AutoSync.Always makes LINQ to SQL read the value back into _DEX_ROW_ID after
    ''' each insert and update, so the property holds 0 on a new object until SubmitChanges
    ''' succeeds.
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
    
    Protected Overridable Sub SendPropertyChanging()
        ' PropertyChangingEvent is the delegate field Visual Basic declares implicitly for the
        ' PropertyChanging event. It stays Nothing until a handler is attached, for example when a
        ' DataContext begins tracking this object.
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub
    
    ''' <summary>
    ''' Unlike the changing notification, each call allocates fresh args carrying the property name.
    ''' Bound listeners can therefore refresh just that member.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class

''' <summary>
''' EmailMessageID is the sole key column here, so rows are identified by that one Char(25) value.
''' Every other non-Text column keeps the default update check and takes part in conflict detection.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.SY04901")> _
Friend Class EmailSetupMessages
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Each class has its own shared empty PropertyChangingEventArgs; the instance in
    ''' TWO_SOP_CrystalBatch is separate and not used here.
    ''' </summary>
    Private Shared emptyChangingEventArgs As System.ComponentModel.PropertyChangingEventArgs = New System.ComponentModel.PropertyChangingEventArgs(String.Empty)
    
    Private _EmailMessageID As String
    
    Private _EmailDictionaryID As Short
    
    Private _EmailSeriesID As Short
    
    Private _EmailDocumentID As Short
    
    Private _EmailMessageDesc As String
    
    Private _EmailMessageSubject As String
    
    Private _EmailMessageFrom As String
    
    Private _DEX_ROW_ID As Integer
    
    Private _EmailReplyToAddress As String
    
    Private _EmailMessageBody As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EmailMessageID", DbType:="Char(25) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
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
    
    ''' <summary>
    ''' EmailDictionaryID, EmailSeriesID and EmailDocumentID are plain SmallInt columns outside the
    ''' key. Their original values are compared on update under the default check.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EmailDictionaryID", DbType:="SmallInt NOT NULL")>  _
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
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EmailSeriesID", DbType:="SmallInt NOT NULL")>  _
    Public Property EmailSeriesID() As Short
        Get
            Return Me._EmailSeriesID
        End Get
        Set
            If ((Me._EmailSeriesID = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._EmailSeriesID = value
                Me.SendPropertyChanged("EmailSeriesID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EmailDocumentID", DbType:="SmallInt NOT NULL")>  _
    Public Property EmailDocumentID() As Short
        Get
            Return Me._EmailDocumentID
        End Get
        Set
            If ((Me._EmailDocumentID = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._EmailDocumentID = value
                Me.SendPropertyChanged("EmailDocumentID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EmailMessageDesc", DbType:="Char(151) NOT NULL", CanBeNull:=false)>  _
    Public Property EmailMessageDesc() As String
        Get
            Return Me._EmailMessageDesc
        End Get
        Set
            If (String.Equals(Me._EmailMessageDesc, value) = false) Then
                Me.SendPropertyChanging
                Me._EmailMessageDesc = value
                Me.SendPropertyChanged("EmailMessageDesc")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EmailMessageSubject", DbType:="Char(151) NOT NULL", CanBeNull:=false)>  _
    Public Property EmailMessageSubject() As String
        Get
            Return Me._EmailMessageSubject
        End Get
        Set
            If (String.Equals(Me._EmailMessageSubject, value) = false) Then
                Me.SendPropertyChanging
                Me._EmailMessageSubject = value
                Me.SendPropertyChanged("EmailMessageSubject")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EmailMessageFrom", DbType:="Char(255) NOT NULL", CanBeNull:=false)>  _
    Public Property EmailMessageFrom() As String
        Get
            Return Me._EmailMessageFrom
        End Get
        Set
            If (String.Equals(Me._EmailMessageFrom, value) = false) Then
                Me.SendPropertyChanging
                Me._EmailMessageFrom = value
                Me.SendPropertyChanged("EmailMessageFrom")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Same identity handling as in TWO_SOP_CrystalBatch: the database assigns the value, and it is
    ''' refreshed into the field after inserts and updates.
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
    
    ''' <summary>
    ''' UpdateCheck.Never leaves this Text column out of the UPDATE's WHERE clause, since SQL Server
    ''' cannot compare text values with the equality operator. An edit made here by another user is
    ''' therefore never detected as a conflict.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EmailReplyToAddress", DbType:="Text NOT NULL", CanBeNull:=false, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>  _
    Public Property EmailReplyToAddress() As String
        Get
            Return Me._EmailReplyToAddress
        End Get
        Set
            If (String.Equals(Me._EmailReplyToAddress, value) = false) Then
                Me.SendPropertyChanging
                Me._EmailReplyToAddress = value
                Me.SendPropertyChanged("EmailReplyToAddress")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Shares the Text-column rule above: the message body is written on update but never compared
    ''' against its original value.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_EmailMessageBody", DbType:="Text NOT NULL", CanBeNull:=false, UpdateCheck:=Global.System.Data.Linq.Mapping.UpdateCheck.Never)>  _
    Public Property EmailMessageBody() As String
        Get
            Return Me._EmailMessageBody
        End Get
        Set
            If (String.Equals(Me._EmailMessageBody, value) = false) Then
                Me.SendPropertyChanging
                Me._EmailMessageBody = value
                Me.SendPropertyChanged("EmailMessageBody")
            End If
        End Set
    End Property
    
    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raised by every setter before its field changes, always with the shared empty args.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub
    
    ''' <summary>
    ''' Called only after the field holds the new value, with the property name as a literal string.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As String)
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
