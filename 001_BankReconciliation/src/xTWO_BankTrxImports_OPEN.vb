' Maps one row of the dbo.TWO_BankTrxImports_OPEN table for LINQ to SQL. It carries the same
' columns as the WORK mapping except that there is no ReconStat property. Every setter skips
' unchanged values, otherwise raising PropertyChanging, storing the value and then raising
' PropertyChanged with the property name. A subscribed DataContext can record originals and mark
' the entity dirty from these events.
Imports System.Data.Linq.Mapping

''' <summary>
''' The class name carries an x prefix while the Table attribute points at the OPEN table. The
''' attribute, not the class name, decides which table is queried.
''' </summary>
<Table(Name:="dbo.TWO_BankTrxImports_OPEN")> _
Public Class xTWO_BankTrxImports_OPEN
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    Private _Import_ID As String

    ''' <summary>
    ''' Import_ID is half of a composite primary key with SEQNUMBR, so both values together identify
    ''' one OPEN row.
    ''' </summary>
    <Column(Storage:="_Import_ID", DbType:="Char(21) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> _
    Public Property Import_ID() As String
        Get
            Return Me._Import_ID
        End Get
        Set(ByVal value As String)
            ' Ordinal, case-sensitive comparison that accepts Nothing. Trailing blanks from the
            ' Char(21) padding make otherwise equal text compare unequal and trigger
            ' notifications.
            If (String.Equals(Me._Import_ID, value) = False) Then
                ' The changing notice precedes the assignment so any listener can capture the
                ' value about to be replaced.
                Me.SendPropertyChanging()
                Me._Import_ID = value
                Me.SendPropertyChanged("Import_ID")
            End If
        End Set
    End Property

    Private _CHEKBKID As String

    <Column(Storage:="_CHEKBKID", DbType:="Char(15) NOT NULL", CanBeNull:=False)> _
    Public Property CHEKBKID() As String
        Get
            Return Me._CHEKBKID
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._CHEKBKID, value) = False) Then
                Me.SendPropertyChanging()
                Me._CHEKBKID = value
                Me.SendPropertyChanged("CHEKBKID")
            End If
        End Set
    End Property

    Private _SEQNUMBR As Integer

    <Column(Storage:="_SEQNUMBR", DbType:="Int NOT NULL", IsPrimaryKey:=True)> _
    Public Property SEQNUMBR() As Integer
        Get
            Return Me._SEQNUMBR
        End Get
        Set(ByVal value As Integer)
            ' Setting the same sequence number again is a no-op: no events fire and nothing is
            ' marked changed.
            If (Me._SEQNUMBR <> value) Then
                Me.SendPropertyChanging()
                Me._SEQNUMBR = value
                Me.SendPropertyChanged("SEQNUMBR")
            End If
        End Set
    End Property

    Private _TRXTYPESTRING As String

    <Column(Storage:="_TRXTYPESTRING", DbType:="Char(5) NOT NULL", CanBeNull:=False)> _
    Public Property TRXTYPESTRING() As String
        Get
            Return Me._TRXTYPESTRING
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._TRXTYPESTRING, value) = False) Then
                Me.SendPropertyChanging()
                Me._TRXTYPESTRING = value
                Me.SendPropertyChanged("TRXTYPESTRING")
            End If
        End Set
    End Property

    Private _DOCNUMBR As String

    <Column(Storage:="_DOCNUMBR", DbType:="Char(21) NOT NULL", CanBeNull:=False)> _
    Public Property DOCNUMBR() As String
        Get
            Return Me._DOCNUMBR
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._DOCNUMBR, value) = False) Then
                Me.SendPropertyChanging()
                Me._DOCNUMBR = value
                Me.SendPropertyChanged("DOCNUMBR")
            End If
        End Set
    End Property

    Private _TRXDATE As Date

    <Column(Storage:="_TRXDATE", DbType:="DateTime NOT NULL")> _
    Public Property TRXDATE() As Date
        Get
            Return Me._TRXDATE
        End Get
        Set(ByVal value As Date)
            ' Values differing only in DateTimeKind compare equal here and are not reported as
            ' changes.
            If (Me._TRXDATE <> value) Then
                Me.SendPropertyChanging()
                Me._TRXDATE = value
                Me.SendPropertyChanged("TRXDATE")
            End If
        End Set
    End Property

    Private _DepAmt As Decimal

    ''' <summary>
    ''' DepAmt and TRXAMNT are independent Decimal(19,5) columns. The setters only notify and never
    ''' derive one from the other.
    ''' </summary>
    <Column(Storage:="_DepAmt", DbType:="Decimal(19,5) NOT NULL")> _
    Public Property DepAmt() As Decimal
        Get
            Return Me._DepAmt
        End Get
        Set(ByVal value As Decimal)
            If (Me._DepAmt <> value) Then
                Me.SendPropertyChanging()
                Me._DepAmt = value
                Me.SendPropertyChanged("DepAmt")
            End If
        End Set
    End Property

    Private _TRXAMNT As Decimal

    <Column(Storage:="_TRXAMNT", DbType:="Decimal(19,5) NOT NULL")> _
    Public Property TRXAMNT() As Decimal
        Get
            Return Me._TRXAMNT
        End Get
        Set(ByVal value As Decimal)
            If (Me._TRXAMNT <> value) Then
                Me.SendPropertyChanging()
                Me._TRXAMNT = value
                Me.SendPropertyChanged("TRXAMNT")
            End If
        End Set
    End Property

    Private _DSCRIPTN As String

    ''' <summary>
    ''' Char(31) is fixed width, so text read back from the database is padded to 31 characters with
    ''' trailing spaces.
    ''' </summary>
    <Column(Storage:="_DSCRIPTN", DbType:="Char(31) NOT NULL", CanBeNull:=False)> _
    Public Property DSCRIPTN() As String
        Get
            Return Me._DSCRIPTN
        End Get
        Set(ByVal value As String)
            If (String.Equals(Me._DSCRIPTN, value) = False) Then
                Me.SendPropertyChanging()
                Me._DSCRIPTN = value
                Me.SendPropertyChanged("DSCRIPTN")
            End If
        End Set
    End Property

    Private _RANKINGVALUE As Decimal

    ''' <summary>
    ''' The comparison is numeric, so 5 and 5.00000 count as the same value and no notification is
    ''' raised.
    ''' </summary>
    <Column(Storage:="_RANKINGVALUE", DbType:="Decimal(19,5) NOT NULL")> _
    Public Property RANKINGVALUE() As Decimal
        Get
            Return Me._RANKINGVALUE
        End Get
        Set(ByVal value As Decimal)
            If (Me._RANKINGVALUE <> value) Then
                Me.SendPropertyChanging()
                Me._RANKINGVALUE = value
                Me.SendPropertyChanged("RANKINGVALUE")
            End If
        End Set
    End Property

    Private _LinkID As Integer

    ''' <summary>
    ''' LinkID is a plain NOT NULL integer here. No association attribute ties it to another entity
    ''' in this mapping.
    ''' </summary>
    <Column(Storage:="_LinkID", DbType:="Int NOT NULL")> _
    Public Property LinkID() As Integer
        Get
            Return Me._LinkID
        End Get
        Set(ByVal value As Integer)
            If (Me._LinkID <> value) Then
                Me.SendPropertyChanging()
                Me._LinkID = value
                Me.SendPropertyChanged("LinkID")
            End If
        End Set
    End Property

    Private _DEX_ROW_ID As Integer

    ''' <summary>
    ''' This value is generated by the database and refreshed after every submit because of
    ''' AutoSync.Always, so any value assigned before insert is replaced.
    ''' </summary>
    <Column(Storage:="_DEX_ROW_ID", DbType:="Int NOT NULL IDENTITY", AutoSync:=AutoSync.Always, IsDbGenerated:=True)> _
    Public Property DEX_ROW_ID() As Integer
        Get
            Return Me._DEX_ROW_ID
        End Get
        Set(ByVal value As Integer)
            If (Me._DEX_ROW_ID <> value) Then
                Me.SendPropertyChanging()
                Me._DEX_ROW_ID = value
                Me.SendPropertyChanged("DEX_ROW_ID")
            End If
        End Set
    End Property

#Region "INotifyPropertyChanging Members"
    Public Event PropertyChanging As System.ComponentModel.PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging

    ''' <summary>
    ''' The empty-name args object is created once per type and reused, so PropertyChanging carries
    ''' no property name.
    ''' </summary>
    Private Shared emptyChangingEventArgs As New System.ComponentModel.PropertyChangingEventArgs(String.Empty)

    ''' <summary>
    ''' Protected Overridable lets a subclass change how all setters announce pending edits.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If (Not Me.PropertyChangingEvent Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

#End Region

#Region "INotifyPropertyChanged Members"
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        ' New args carrying the property name are created only when at least one PropertyChanged
        ' handler is attached.
        If (Not Me.PropertyChangedEvent Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub

#End Region

End Class
