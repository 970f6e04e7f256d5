''' <summary>
''' Maps one row of the SQL Server table dbo.TWO_BankTrxRec_WORK onto a LINQ to SQL entity, one
''' private field and one wrapping property per column. Each setter ignores values equal to the
''' current one; for any other value it raises PropertyChanging, stores the value, then raises
''' PropertyChanged with the column name. That order lets a DataContext record the original values
''' before the change and then write only the changed rows. The row's identity is the pair Import_ID
''' and CMRECNUM, while DEX_ROW_ID is filled by the database.
''' </summary>
<Global.System.Data.Linq.Mapping.TableAttribute(Name:="dbo.TWO_BankTrxRec_WORK")>  _
Public Class TWO_BankTrxRec_WORK
    Implements Global.System.ComponentModel.INotifyPropertyChanging, Global.System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' One shared args object with an empty name serves every changing notification, so handlers
    ''' cannot tell which column is about to change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As Global.System.ComponentModel.PropertyChangingEventArgs = New Global.System.ComponentModel.PropertyChangingEventArgs(String.Empty)
    
    ''' <summary>
    ''' The fields are named as Storage in the Column attributes, so loaded rows are written
    ''' straight into them and no change events fire.
    ''' </summary>
    Private _Import_ID As String
    
    Private _RECONUM As Decimal
    
    Private _CMRECNUM As Decimal
    
    Private _SEQNUMBR As Integer
    
    Private _CHEKBKID As String
    
    Private _TRXTYPE As Short
    
    Private _DOCNUMBR As String
    
    Private _TRXDATE As Date
    
    Private _DepAmt As Decimal
    
    Private _TRXAMNT As Decimal
    
    Private _DSCRIPTN As String
    
    Private _ClrdAmt As Decimal
    
    Private _clearedate As Date
    
    Private _RANKINGVALUE As Decimal
    
    Private _LinkID As Integer
    
    Private _ACTINDX As Integer
    
    Private _DEX_ROW_ID As Integer
    
    ''' <summary>
    ''' Fields start at their type defaults: strings are Nothing, and the two Date fields are
    ''' Date.MinValue, which is below SQL Server's datetime range. All of these columns are NOT
    ''' NULL, so each must be set before an insert.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Import_ID is one half of a composite primary key, together with CMRECNUM. Two rows may share
    ''' an Import_ID as long as their CMRECNUM differs.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_Import_ID", DbType:="Char(21) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
    Public Property Import_ID() As String
        Get
            Return Me._Import_ID
        End Get
        Set
            ' String.Equals compares ordinally and does not throw on Nothing. A Char(21) value
            ' loaded with trailing spaces differs from the same text without them, so assigning
            ' the trimmed text raises both events.
            If (String.Equals(Me._Import_ID, value) = false) Then
                Me.SendPropertyChanging
                Me._Import_ID = value
                Me.SendPropertyChanged("Import_ID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_RECONUM", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property RECONUM() As Decimal
        Get
            Return Me._RECONUM
        End Get
        Set
            ' Decimal equality ignores scale: setting 7.5 when the field holds 7.50000 counts as
            ' no change, so no event fires and the row is not marked dirty.
            If ((Me._RECONUM = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._RECONUM = value
                Me.SendPropertyChanged("RECONUM")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' CMRECNUM is the second half of the key. Changing either key part on a row the DataContext
    ''' tracks is rejected when changes are submitted.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CMRECNUM", DbType:="Decimal(19,5) NOT NULL", IsPrimaryKey:=true)>  _
    Public Property CMRECNUM() As Decimal
        Get
            Return Me._CMRECNUM
        End Get
        Set
            If ((Me._CMRECNUM = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._CMRECNUM = value
                Me.SendPropertyChanged("CMRECNUM")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' An Int column held in Integer, so any Integer value fits without overflow.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_SEQNUMBR", DbType:="Int NOT NULL")>  _
    Public Property SEQNUMBR() As Integer
        Get
            Return Me._SEQNUMBR
        End Get
        Set
            If ((Me._SEQNUMBR = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._SEQNUMBR = value
                Me.SendPropertyChanged("SEQNUMBR")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_CHEKBKID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
    Public Property CHEKBKID() As String
        Get
            Return Me._CHEKBKID
        End Get
        Set
            If (String.Equals(Me._CHEKBKID, value) = false) Then
                Me.SendPropertyChanging
                Me._CHEKBKID = value
                Me.SendPropertyChanged("CHEKBKID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TRXTYPE", DbType:="SmallInt NOT NULL")>  _
    Public Property TRXTYPE() As Short
        Get
            Return Me._TRXTYPE
        End Get
        Set
            If ((Me._TRXTYPE = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._TRXTYPE = value
                Me.SendPropertyChanged("TRXTYPE")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DOCNUMBR", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
    Public Property DOCNUMBR() As String
        Get
            Return Me._DOCNUMBR
        End Get
        Set
            If (String.Equals(Me._DOCNUMBR, value) = false) Then
                Me.SendPropertyChanging
                Me._DOCNUMBR = value
                Me.SendPropertyChanged("DOCNUMBR")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Date equality compares ticks and ignores Kind, so the same instant given as a different Kind
    ''' with equal ticks raises nothing.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TRXDATE", DbType:="DateTime NOT NULL")>  _
    Public Property TRXDATE() As Date
        Get
            Return Me._TRXDATE
        End Get
        Set
            If ((Me._TRXDATE = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._TRXDATE = value
                Me.SendPropertyChanged("TRXDATE")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Decimal(19,5) keeps five places after the point. The same scale-blind comparison applies to
    ''' each Decimal column below.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DepAmt", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property DepAmt() As Decimal
        Get
            Return Me._DepAmt
        End Get
        Set
            If ((Me._DepAmt = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._DepAmt = value
                Me.SendPropertyChanged("DepAmt")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_TRXAMNT", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property TRXAMNT() As Decimal
        Get
            Return Me._TRXAMNT
        End Get
        Set
            If ((Me._TRXAMNT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._TRXAMNT = value
                Me.SendPropertyChanged("TRXAMNT")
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
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ClrdAmt", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property ClrdAmt() As Decimal
        Get
            Return Me._ClrdAmt
        End Get
        Set
            If ((Me._ClrdAmt = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._ClrdAmt = value
                Me.SendPropertyChanged("ClrdAmt")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' This is the second Date column. It too starts at Date.MinValue and must be set before
    ''' insert.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_clearedate", DbType:="DateTime NOT NULL")>  _
    Public Property clearedate() As Date
        Get
            Return Me._clearedate
        End Get
        Set
            If ((Me._clearedate = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._clearedate = value
                Me.SendPropertyChanged("clearedate")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_RANKINGVALUE", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property RANKINGVALUE() As Decimal
        Get
            Return Me._RANKINGVALUE
        End Get
        Set
            If ((Me._RANKINGVALUE = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._RANKINGVALUE = value
                Me.SendPropertyChanged("RANKINGVALUE")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_LinkID", DbType:="Int NOT NULL")>  _
    Public Property LinkID() As Integer
        Get
            Return Me._LinkID
        End Get
        Set
            If ((Me._LinkID = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._LinkID = value
                Me.SendPropertyChanged("LinkID")
            End If
        End Set
    End Property
    
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_ACTINDX", DbType:="Int NOT NULL")>  _
    Public Property ACTINDX() As Integer
        Get
            Return Me._ACTINDX
        End Get
        Set
            If ((Me._ACTINDX = value) _
                        = false) Then
                Me.SendPropertyChanging
                Me._ACTINDX = value
                Me.SendPropertyChanged("ACTINDX")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The identity column is left out of INSERT statements and read back after each insert and
    ''' update because of AutoSync.Always. It is not part of the key, so changing it does not affect
    ''' which row this object stands for.
    ''' </summary>
    <Global.System.Data.Linq.Mapping.ColumnAttribute(Storage:="_DEX_ROW_ID", AutoSync:=Global.System.Data.Linq.Mapping.AutoSync.Always, DbType:="Int NOT NULL IDENTITY", IsDbGenerated:=true)>  _
    Public Property DEX_ROW_ID() As Integer
        Get
            Return Me._DEX_ROW_ID
        End Get
        Set
            If ((Me._DEX_ROW_ID = value) _
                        = false) Then
                Me.SendPropertyChanging
                Me._DEX_ROW_ID = value
                Me.SendPropertyChanged("DEX_ROW_ID")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' A DataContext subscribes here to copy the row's original values before the first change.
    ''' </summary>
    Public Event PropertyChanging As Global.System.ComponentModel.PropertyChangingEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanging.PropertyChanging
    
    Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' The method is Overridable for subclasses. It tests the event's hidden backing delegate and
    ''' raises the event only when a handler is attached.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If ((Not (Me.PropertyChangingEvent) Is Nothing)  _
                    = true) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub
    
    ''' <summary>
    ''' This builds new args on each call, carrying the column name that the setter passed in.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If ((Not (Me.PropertyChangedEvent) Is Nothing)  _
                    = true) Then
            RaiseEvent PropertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub
End Class
