' Maps one row of the dbo.TWO_BankTrxImports_WORK table to an object for LINQ to SQL, with one
' attribute-mapped property per column. Each property setter follows the same sequence: compare
' the new value to the stored field, and only if they differ raise PropertyChanging, write the
' field, then raise PropertyChanged with the property's name. A DataContext or UI binding
' subscribed to these events learns about edits without diffing snapshots. Columns without an
' explicit Name take the property name as the column name.
Imports System.Data.Linq.Mapping

<Table(Name:="dbo.TWO_BankTrxImports_WORK")> _
Public Class TWO_BankTrxImports_WORK
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    Private _Import_ID As String

    ''' <summary>
    ''' Import_ID and SEQNUMBR are both flagged IsPrimaryKey, so the pair forms a composite key and
    ''' both must be filled in before the row is inserted or matched.
    ''' </summary>
    <Column(Storage:="_Import_ID", DbType:="Char(21) NOT NULL", CanBeNull:=False, IsPrimaryKey:=True)> _
    Public Property Import_ID() As String
        Get
            Return Me._Import_ID
        End Get
        Set(ByVal value As String)
            ' The shared String.Equals is ordinal and case-sensitive, and it tolerates Nothing on
            ' either side. Nothing to Nothing therefore raises no events. Because the column is
            ' fixed-width Char(21), "A" and "A" padded with trailing spaces count as different
            ' values and do raise them.
            If (String.Equals(Me._Import_ID, value) = False) Then
                ' Changing is raised before the field is overwritten so a tracking listener can
                ' still read the old value. Raising it after the assignment would hand the
                ' listener the new value as the original.
                Me.SendPropertyChanging()
                Me._Import_ID = value
                ' Changed fires only after the field holds the new value, so handlers that read
                ' the property see the update.
                Me.SendPropertyChanged("Import_ID")
            End If
        End Set
    End Property

    Private _CHEKBKID As String

    ''' <summary>
    ''' CanBeNull:=False together with the NOT NULL column means a Nothing left in this field cannot
    ''' be stored. The same applies to every Char property here.
    ''' </summary>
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

    ''' <summary>
    ''' SEQNUMBR is the second half of the key, so two rows may share an Import_ID as long as their
    ''' sequence numbers differ.
    ''' </summary>
    <Column(Storage:="_SEQNUMBR", DbType:="Int NOT NULL", IsPrimaryKey:=True)> _
    Public Property SEQNUMBR() As Integer
        Get
            Return Me._SEQNUMBR
        End Get
        Set(ByVal value As Integer)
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
            ' Date inequality compares ticks only, so two values that differ only in DateTimeKind
            ' are treated as equal and raise no events.
            If (Me._TRXDATE <> value) Then
                Me.SendPropertyChanging()
                Me._TRXDATE = value
                Me.SendPropertyChanged("TRXDATE")
            End If
        End Set
    End Property

    Private _DepAmt As Decimal

    ''' <summary>
    ''' The column keeps five decimal places. Decimal comparison in the setter is numeric, so
    ''' assigning 12.30000 over 12.3 raises no events.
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

    Private _LinkID As Integer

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

    Private _ReconStat As Short

    ''' <summary>
    ''' SmallInt maps to Short, limiting ReconStat to the range -32768 through 32767.
    ''' </summary>
    <Column(Storage:="_ReconStat", DbType:="SmallInt NOT NULL")> _
    Public Property ReconStat() As Short
        Get
            Return Me._ReconStat
        End Get
        Set(ByVal value As Short)
            If (Me._ReconStat <> value) Then
                Me.SendPropertyChanging()
                Me._ReconStat = value
                Me.SendPropertyChanged("ReconStat")
            End If
        End Set
    End Property

    Private _RANKINGVALUE As Decimal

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

    Private _DEX_ROW_ID As Integer

    ''' <summary>
    ''' The database assigns this identity value on insert, and AutoSync.Always makes LINQ to SQL
    ''' read it back into the field after each insert or update. Code that sets it beforehand is not
    ''' relying on its own value being stored.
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
    ''' A single shared args instance with an empty property name serves every PropertyChanging
    ''' raise. Handlers therefore cannot tell from the args which property is about to change.
    ''' </summary>
    Private Shared emptyChangingEventArgs As New System.ComponentModel.PropertyChangingEventArgs(String.Empty)

    ''' <summary>
    ''' Overridable, so a derived class can intercept or suppress the pre-change notification for
    ''' every property at once.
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
        ' The listener check means a PropertyChangedEventArgs is only allocated when someone is
        ' subscribed.
        If (Not Me.PropertyChangedEvent Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End If
    End Sub

#End Region

End Class
