' Maps each row of dbo.GL00100 to a LINQ to SQL entity with one property per column and change
' notification on every setter. A DataContext materializes rows by writing the private fields
' named in each Column's Storage, bypassing the setters, so no events fire on load. Caller
' assignments then run a guard: an unchanged value does nothing, and a changed one raises
' PropertyChanging, stores the field and raises PropertyChanged with the property's name. That
' ordering lets the change tracker snapshot original values for the optimistic-concurrency WHERE
' clause it builds from every column left at the default UpdateCheck. ACTINDX is the key, and
' DEX_ROW_ID is filled by the database.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

<Table(Name:="dbo.GL00100")>  _
Public Class GL00100
    Implements System.ComponentModel.INotifyPropertyChanging, System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Shared across all instances and reused on every PropertyChanging call, so no arguments are
    ''' allocated per change. Its empty property name means a handler learns only that something
    ''' will change, not what.
    ''' </summary>
    Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = New PropertyChangingEventArgs(String.Empty)

    Private _ACTINDX As Integer

    Private _ACTNUMBR_1 As String

    Private _ACTNUMBR_2 As String

    Private _ACTNUMBR_3 As String

    Private _ACTNUMBR_4 As String

    Private _ACTNUMBR_5 As String

    Private _ACTALIAS As String

    Private _MNACSGMT As String

    Private _ACCTTYPE As Short

    Private _ACTDESCR As String

    Private _PSTNGTYP As Short

    Private _ACCATNUM As Short

    Private _ACTIVE As Byte

    Private _TPCLBLNC As Short

    Private _DECPLACS As Short

    Private _FXDORVAR As Short

    Private _BALFRCLC As Short

    Private _DSPLKUPS As Binary

    Private _CNVRMTHD As Short

    Private _HSTRCLRT As Decimal

    Private _NOTEINDX As Decimal

    Private _CREATDDT As Date

    Private _MODIFDT As Date

    Private _USERDEF1 As String

    Private _USERDEF2 As String

    Private _PostSlsIn As Short

    Private _PostIvIn As Short

    Private _PostPurchIn As Short

    Private _PostPRIn As Short

    Private _ADJINFL As Byte

    Private _INFLAREV As Integer

    Private _INFLAEQU As Integer

    Private _ACCTENTR As Byte

    Private _USRDEFS1 As String

    Private _USRDEFS2 As String

    Private _Clear_Balance As Byte

    Private _DEX_ROW_TS As Date

    Private _DEX_ROW_ID As Integer

    ''' <summary>
    ''' Nothing is initialized, so a new object holds Nothing strings, zero numbers, a Nothing
    ''' Binary and DateTime.MinValue dates. Every column is NOT NULL, so callers must fill them
    ''' before an insert, and DateTime.MinValue lies below the range SQL DateTime accepts.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The single primary key column: the DataContext's identity cache finds this object by it, and
    ''' LINQ to SQL refuses a change to it once the object is tracked.
    ''' </summary>
    <Column(Storage:="_ACTINDX", DbType:="Int NOT NULL", IsPrimaryKey:=true)>  _
    Public Property ACTINDX As Integer
        Get
            Return Me._ACTINDX
        End Get
        Set
            ' For example, holding 5 and assigning 5 raises nothing, while assigning 6 raises
            ' PropertyChanging, stores 6, then raises PropertyChanged with "ACTINDX".
            If (Me._ACTINDX <> value) Then
                Me.SendPropertyChanging
                Me._ACTINDX = value
                Me.SendPropertyChanged("ACTINDX")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter checks neither length nor Nothing, so the 13-character limit and NOT NULL are
    ''' enforced only by the database when changes are submitted.
    ''' </summary>
    <Column(Storage:="_ACTNUMBR_1", DbType:="Char(13) NOT NULL", CanBeNull:=false)>  _
    Public Property ACTNUMBR_1 As String
        Get
            Return Me._ACTNUMBR_1
        End Get
        Set
            ' String.Equals is ordinal and case-sensitive, and a Char(13) value comes back
            ' space-padded from the database, so assigning the same text trimmed counts as a
            ' change and is written back.
            If (String.Equals(Me._ACTNUMBR_1, value) = false) Then
                Me.SendPropertyChanging
                Me._ACTNUMBR_1 = value
                Me.SendPropertyChanged("ACTNUMBR_1")
            End If
        End Set
    End Property

    <Column(Storage:="_ACTNUMBR_2", DbType:="Char(13) NOT NULL", CanBeNull:=false)>  _
    Public Property ACTNUMBR_2 As String
        Get
            Return Me._ACTNUMBR_2
        End Get
        Set
            If (String.Equals(Me._ACTNUMBR_2, value) = false) Then
                Me.SendPropertyChanging
                Me._ACTNUMBR_2 = value
                Me.SendPropertyChanged("ACTNUMBR_2")
            End If
        End Set
    End Property

    <Column(Storage:="_ACTNUMBR_3", DbType:="Char(13) NOT NULL", CanBeNull:=false)>  _
    Public Property ACTNUMBR_3 As String
        Get
            Return Me._ACTNUMBR_3
        End Get
        Set
            If (String.Equals(Me._ACTNUMBR_3, value) = false) Then
                Me.SendPropertyChanging
                Me._ACTNUMBR_3 = value
                Me.SendPropertyChanged("ACTNUMBR_3")
            End If
        End Set
    End Property

    <Column(Storage:="_ACTNUMBR_4", DbType:="Char(13) NOT NULL", CanBeNull:=false)>  _
    Public Property ACTNUMBR_4 As String
        Get
            Return Me._ACTNUMBR_4
        End Get
        Set
            If (String.Equals(Me._ACTNUMBR_4, value) = false) Then
                Me.SendPropertyChanging
                Me._ACTNUMBR_4 = value
                Me.SendPropertyChanged("ACTNUMBR_4")
            End If
        End Set
    End Property

    <Column(Storage:="_ACTNUMBR_5", DbType:="Char(13) NOT NULL", CanBeNull:=false)>  _
    Public Property ACTNUMBR_5 As String
        Get
            Return Me._ACTNUMBR_5
        End Get
        Set
            If (String.Equals(Me._ACTNUMBR_5, value) = false) Then
                Me.SendPropertyChanging
                Me._ACTNUMBR_5 = value
                Me.SendPropertyChanged("ACTNUMBR_5")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like the numbered segments above, this fixed-width Char column pads shorter values with
    ''' spaces on the database side, so a read returns 21 characters whatever was assigned.
    ''' </summary>
    <Column(Storage:="_ACTALIAS", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
    Public Property ACTALIAS As String
        Get
            Return Me._ACTALIAS
        End Get
        Set
            If (String.Equals(Me._ACTALIAS, value) = false) Then
                Me.SendPropertyChanging
                Me._ACTALIAS = value
                Me.SendPropertyChanged("ACTALIAS")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The widest text column here at 67 characters; the limit is checked only when the database
    ''' receives the value.
    ''' </summary>
    <Column(Storage:="_MNACSGMT", DbType:="Char(67) NOT NULL", CanBeNull:=false)>  _
    Public Property MNACSGMT As String
        Get
            Return Me._MNACSGMT
        End Get
        Set
            If (String.Equals(Me._MNACSGMT, value) = false) Then
                Me.SendPropertyChanging
                Me._MNACSGMT = value
                Me.SendPropertyChanged("MNACSGMT")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Short covers exactly the SmallInt range, -32768 to 32767, so any value the property accepts
    ''' fits the column.
    ''' </summary>
    <Column(Storage:="_ACCTTYPE", DbType:="SmallInt NOT NULL")>  _
    Public Property ACCTTYPE As Short
        Get
            Return Me._ACCTTYPE
        End Get
        Set
            If (Me._ACCTTYPE <> value) Then
                Me.SendPropertyChanging
                Me._ACCTTYPE = value
                Me.SendPropertyChanged("ACCTTYPE")
            End If
        End Set
    End Property

    <Column(Storage:="_ACTDESCR", DbType:="Char(51) NOT NULL", CanBeNull:=false)>  _
    Public Property ACTDESCR As String
        Get
            Return Me._ACTDESCR
        End Get
        Set
            If (String.Equals(Me._ACTDESCR, value) = false) Then
                Me.SendPropertyChanging
                Me._ACTDESCR = value
                Me.SendPropertyChanged("ACTDESCR")
            End If
        End Set
    End Property

    <Column(Storage:="_PSTNGTYP", DbType:="SmallInt NOT NULL")>  _
    Public Property PSTNGTYP As Short
        Get
            Return Me._PSTNGTYP
        End Get
        Set
            If (Me._PSTNGTYP <> value) Then
                Me.SendPropertyChanging
                Me._PSTNGTYP = value
                Me.SendPropertyChanged("PSTNGTYP")
            End If
        End Set
    End Property

    <Column(Storage:="_ACCATNUM", DbType:="SmallInt NOT NULL")>  _
    Public Property ACCATNUM As Short
        Get
            Return Me._ACCATNUM
        End Get
        Set
            If (Me._ACCATNUM <> value) Then
                Me.SendPropertyChanging
                Me._ACCATNUM = value
                Me.SendPropertyChanged("ACCATNUM")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Byte and TinyInt share the range 0 to 255, so every assignable value is storable without
    ''' conversion.
    ''' </summary>
    <Column(Storage:="_ACTIVE", DbType:="TinyInt NOT NULL")>  _
    Public Property ACTIVE As Byte
        Get
            Return Me._ACTIVE
        End Get
        Set
            If (Me._ACTIVE <> value) Then
                Me.SendPropertyChanging
                Me._ACTIVE = value
                Me.SendPropertyChanged("ACTIVE")
            End If
        End Set
    End Property

    <Column(Storage:="_TPCLBLNC", DbType:="SmallInt NOT NULL")>  _
    Public Property TPCLBLNC As Short
        Get
            Return Me._TPCLBLNC
        End Get
        Set
            If (Me._TPCLBLNC <> value) Then
                Me.SendPropertyChanging
                Me._TPCLBLNC = value
                Me.SendPropertyChanged("TPCLBLNC")
            End If
        End Set
    End Property

    <Column(Storage:="_DECPLACS", DbType:="SmallInt NOT NULL")>  _
    Public Property DECPLACS As Short
        Get
            Return Me._DECPLACS
        End Get
        Set
            If (Me._DECPLACS <> value) Then
                Me.SendPropertyChanging
                Me._DECPLACS = value
                Me.SendPropertyChanged("DECPLACS")
            End If
        End Set
    End Property

    <Column(Storage:="_FXDORVAR", DbType:="SmallInt NOT NULL")>  _
    Public Property FXDORVAR As Short
        Get
            Return Me._FXDORVAR
        End Get
        Set
            If (Me._FXDORVAR <> value) Then
                Me.SendPropertyChanging
                Me._FXDORVAR = value
                Me.SendPropertyChanged("FXDORVAR")
            End If
        End Set
    End Property

    <Column(Storage:="_BALFRCLC", DbType:="SmallInt NOT NULL")>  _
    Public Property BALFRCLC As Short
        Get
            Return Me._BALFRCLC
        End Get
        Set
            If (Me._BALFRCLC <> value) Then
                Me.SendPropertyChanging
                Me._BALFRCLC = value
                Me.SendPropertyChanged("BALFRCLC")
            End If
        End Set
    End Property

    ''' <summary>
    ''' UpdateCheck.Never keeps this column out of the UPDATE's WHERE clause, so a concurrent change
    ''' to it alone does not cause a conflict on submit.
    ''' </summary>
    <Column(Storage:="_DSPLKUPS", DbType:="Binary(4) NOT NULL", CanBeNull:=false, UpdateCheck:=UpdateCheck.Never)>  _
    Public Property DSPLKUPS As Binary
        Get
            Return Me._DSPLKUPS
        End Get
        Set
            ' Object.Equals handles a Nothing on either side, and Binary compares by byte content,
            ' so assigning a new Binary holding the same four bytes raises no events.
            If (Object.Equals(Me._DSPLKUPS, value) = false) Then
                Me.SendPropertyChanging
                Me._DSPLKUPS = value
                Me.SendPropertyChanged("DSPLKUPS")
            End If
        End Set
    End Property

    <Column(Storage:="_CNVRMTHD", DbType:="SmallInt NOT NULL")>  _
    Public Property CNVRMTHD As Short
        Get
            Return Me._CNVRMTHD
        End Get
        Set
            If (Me._CNVRMTHD <> value) Then
                Me.SendPropertyChanging
                Me._CNVRMTHD = value
                Me.SendPropertyChanged("CNVRMTHD")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter neither rounds to the column's seven decimal places nor checks its 19-digit
    ''' precision; the field keeps whatever scale the caller passed until the database stores it.
    ''' </summary>
    <Column(Storage:="_HSTRCLRT", DbType:="Decimal(19,7) NOT NULL")>  _
    Public Property HSTRCLRT As Decimal
        Get
            Return Me._HSTRCLRT
        End Get
        Set
            ' Decimal equality ignores scale: holding 1.50 and assigning 1.5 compares equal, so no
            ' events fire and the field keeps 1.50.
            If ((Me._HSTRCLRT = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._HSTRCLRT = value
                Me.SendPropertyChanged("HSTRCLRT")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as HSTRCLRT, but the column keeps five decimal places rather than seven.
    ''' </summary>
    <Column(Storage:="_NOTEINDX", DbType:="Decimal(19,5) NOT NULL")>  _
    Public Property NOTEINDX As Decimal
        Get
            Return Me._NOTEINDX
        End Get
        Set
            If ((Me._NOTEINDX = value)  _
                        = false) Then
                Me.SendPropertyChanging
                Me._NOTEINDX = value
                Me.SendPropertyChanged("NOTEINDX")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The value goes to the database as DateTime, whose range starts well above DateTime.MinValue,
    ''' so an unset value fails at submit.
    ''' </summary>
    <Column(Storage:="_CREATDDT", DbType:="DateTime NOT NULL")>  _
    Public Property CREATDDT As Date
        Get
            Return Me._CREATDDT
        End Get
        Set
            ' Date equality compares ticks only and ignores DateTimeKind, so a UTC and a local
            ' value with the same ticks count as unchanged.
            If (Me._CREATDDT = value  _
                        = false) Then
                Me.SendPropertyChanging
                Me._CREATDDT = value
                Me.SendPropertyChanged("CREATDDT")
            End If
        End Set
    End Property

    <Column(Storage:="_MODIFDT", DbType:="DateTime NOT NULL")>  _
    Public Property MODIFDT As Date
        Get
            Return Me._MODIFDT
        End Get
        Set
            If (Me._MODIFDT = value  _
                        = false) Then
                Me.SendPropertyChanging
                Me._MODIFDT = value
                Me.SendPropertyChanged("MODIFDT")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like the other Char columns, the value is padded to 21 characters by the database, and
    ''' Nothing is accepted by the setter but refused by NOT NULL at submit.
    ''' </summary>
    <Column(Storage:="_USERDEF1", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
    Public Property USERDEF1 As String
        Get
            Return Me._USERDEF1
        End Get
        Set
            If (String.Equals(Me._USERDEF1, value) = false) Then
                Me.SendPropertyChanging
                Me._USERDEF1 = value
                Me.SendPropertyChanged("USERDEF1")
            End If
        End Set
    End Property

    <Column(Storage:="_USERDEF2", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
    Public Property USERDEF2 As String
        Get
            Return Me._USERDEF2
        End Get
        Set
            If (String.Equals(Me._USERDEF2, value) = false) Then
                Me.SendPropertyChanging
                Me._USERDEF2 = value
                Me.SendPropertyChanged("USERDEF2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like the other SmallInt columns, Short covers the whole column range, and the guard skips
    ''' events when the same number is reassigned.
    ''' </summary>
    <Column(Storage:="_PostSlsIn", DbType:="SmallInt NOT NULL")>  _
    Public Property PostSlsIn As Short
        Get
            Return Me._PostSlsIn
        End Get
        Set
            If (Me._PostSlsIn <> value) Then
                Me.SendPropertyChanging
                Me._PostSlsIn = value
                Me.SendPropertyChanged("PostSlsIn")
            End If
        End Set
    End Property

    <Column(Storage:="_PostIvIn", DbType:="SmallInt NOT NULL")>  _
    Public Property PostIvIn As Short
        Get
            Return Me._PostIvIn
        End Get
        Set
            If (Me._PostIvIn <> value) Then
                Me.SendPropertyChanging
                Me._PostIvIn = value
                Me.SendPropertyChanged("PostIvIn")
            End If
        End Set
    End Property

    <Column(Storage:="_PostPurchIn", DbType:="SmallInt NOT NULL")>  _
    Public Property PostPurchIn As Short
        Get
            Return Me._PostPurchIn
        End Get
        Set
            If (Me._PostPurchIn <> value) Then
                Me.SendPropertyChanging
                Me._PostPurchIn = value
                Me.SendPropertyChanged("PostPurchIn")
            End If
        End Set
    End Property

    <Column(Storage:="_PostPRIn", DbType:="SmallInt NOT NULL")>  _
    Public Property PostPRIn As Short
        Get
            Return Me._PostPRIn
        End Get
        Set
            If (Me._PostPRIn <> value) Then
                Me.SendPropertyChanging
                Me._PostPRIn = value
                Me.SendPropertyChanged("PostPRIn")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Byte for a TinyInt column, so any assignable value from 0 to 255 is storable.
    ''' </summary>
    <Column(Storage:="_ADJINFL", DbType:="TinyInt NOT NULL")>  _
    Public Property ADJINFL As Byte
        Get
            Return Me._ADJINFL
        End Get
        Set
            If (Me._ADJINFL <> value) Then
                Me.SendPropertyChanging
                Me._ADJINFL = value
                Me.SendPropertyChanged("ADJINFL")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer and SQL Int are both 32-bit signed, so no value assigned here can overflow the
    ''' column.
    ''' </summary>
    <Column(Storage:="_INFLAREV", DbType:="Int NOT NULL")>  _
    Public Property INFLAREV As Integer
        Get
            Return Me._INFLAREV
        End Get
        Set
            If (Me._INFLAREV <> value) Then
                Me.SendPropertyChanging
                Me._INFLAREV = value
                Me.SendPropertyChanged("INFLAREV")
            End If
        End Set
    End Property

    <Column(Storage:="_INFLAEQU", DbType:="Int NOT NULL")>  _
    Public Property INFLAEQU As Integer
        Get
            Return Me._INFLAEQU
        End Get
        Set
            If (Me._INFLAEQU <> value) Then
                Me.SendPropertyChanging
                Me._INFLAEQU = value
                Me.SendPropertyChanged("INFLAEQU")
            End If
        End Set
    End Property

    <Column(Storage:="_ACCTENTR", DbType:="TinyInt NOT NULL")>  _
    Public Property ACCTENTR As Byte
        Get
            Return Me._ACCTENTR
        End Get
        Set
            If (Me._ACCTENTR <> value) Then
                Me.SendPropertyChanging
                Me._ACCTENTR = value
                Me.SendPropertyChanged("ACCTENTR")
            End If
        End Set
    End Property

    ''' <summary>
    ''' A 31-character Char column, wider than the 21-character USERDEF pair above; length is
    ''' checked only by the database.
    ''' </summary>
    <Column(Storage:="_USRDEFS1", DbType:="Char(31) NOT NULL", CanBeNull:=false)>  _
    Public Property USRDEFS1 As String
        Get
            Return Me._USRDEFS1
        End Get
        Set
            If (String.Equals(Me._USRDEFS1, value) = false) Then
                Me.SendPropertyChanging
                Me._USRDEFS1 = value
                Me.SendPropertyChanged("USRDEFS1")
            End If
        End Set
    End Property

    <Column(Storage:="_USRDEFS2", DbType:="Char(31) NOT NULL", CanBeNull:=false)>  _
    Public Property USRDEFS2 As String
        Get
            Return Me._USRDEFS2
        End Get
        Set
            If (String.Equals(Me._USRDEFS2, value) = false) Then
                Me.SendPropertyChanging
                Me._USRDEFS2 = value
                Me.SendPropertyChanged("USRDEFS2")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same Byte and TinyInt pairing, with the usual guard skipping events on an equal value.
    ''' </summary>
    <Column(Storage:="_Clear_Balance", DbType:="TinyInt NOT NULL")>  _
    Public Property Clear_Balance As Byte
        Get
            Return Me._Clear_Balance
        End Get
        Set
            If (Me._Clear_Balance <> value) Then
                Me.SendPropertyChanging
                Me._Clear_Balance = value
                Me.SendPropertyChanged("Clear_Balance")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike DEX_ROW_ID this column is not marked IsDbGenerated, so the change tracker sends the
    ''' object's own value on insert and does not read it back after a submit.
    ''' </summary>
    <Column(Storage:="_DEX_ROW_TS", DbType:="DateTime NOT NULL")>  _
    Public Property DEX_ROW_TS As Date
        Get
            Return Me._DEX_ROW_TS
        End Get
        Set
            If (Me._DEX_ROW_TS = value  _
                        = false) Then
                Me.SendPropertyChanging
                Me._DEX_ROW_TS = value
                Me.SendPropertyChanged("DEX_ROW_TS")
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsDbGenerated leaves the value out of INSERT, and AutoSync.Always reads it back after each
    ''' insert and update into _DEX_ROW_ID through Storage, which skips this setter and raises no
    ''' events.
    ''' </summary>
    <Column(Storage:="_DEX_ROW_ID", AutoSync:=AutoSync.Always, DbType:="Int NOT NULL IDENTITY", IsDbGenerated:=true)>  _
    Public Property DEX_ROW_ID As Integer
        Get
            Return Me._DEX_ROW_ID
        End Get
        Set
            If (Me._DEX_ROW_ID <> value) Then
                Me.SendPropertyChanging
                Me._DEX_ROW_ID = value
                Me.SendPropertyChanged("DEX_ROW_ID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Handlers run before any field changes; the change tracker subscribes here to capture
    ''' original values.
    ''' </summary>
    Public Event PropertyChanging As PropertyChangingEventHandler Implements System.ComponentModel.INotifyPropertyChanging.PropertyChanging

    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Checks the event's backing delegate so nothing is raised when no one has subscribed;
    ''' Overridable lets a subclass add work before every change.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanging()
        If (Not (Me.PropertyChangingEvent) Is Nothing) Then
            RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Skips building a new PropertyChangedEventArgs when there are no subscribers; otherwise each
    ''' call allocates one carrying the changed property's name.
    ''' </summary>
    Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
        If (Not (Me.PropertyChangedEvent) Is Nothing) Then
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End If
    End Sub

End Class
