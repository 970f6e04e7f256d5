' Maps each row of the SQL Server table dbo.SOP30200 to one SOP30200 object through LINQ to SQL
' attributes, with a private storage field and a public property for each column. When a
' DataContext reads a row, it writes column values straight into the fields named by each Column's
' Storage setting, so loading raises no events. When application code assigns a property, the
' setter compares the old and new value and, only on a change, raises PropertyChanging, writes the
' field, then raises PropertyChanged. The DataContext relies on that order to save original values
' before the first change, and SubmitChanges later builds UPDATE statements from them.
Imports System.ComponentModel
Imports System.Data.Linq
Imports System.Data.Linq.Mapping

''' <summary>
''' The Table attribute binds the class to dbo.SOP30200, so GetTable(Of SOP30200) queries read that
''' table and submitted inserts, updates and deletes of these objects target it. The class has no
''' access modifier, so it is Friend and visible only inside its own assembly.
''' </summary>
<Table(Name:="dbo.SOP30200")> _
Class SOP30200
	Implements System.ComponentModel.INotifyPropertyChanging
	Implements System.ComponentModel.INotifyPropertyChanged
	
	''' <summary>
	''' A single shared argument object is reused for every PropertyChanging event of every
	''' instance, so no setter allocates for that event. Its name is String.Empty, so handlers learn
	''' that some property of the sender is about to change but not which one.
	''' </summary>
	Private Shared emptyChangingEventArgs As PropertyChangingEventArgs = _
		New PropertyChangingEventArgs(String.Empty)
	
	''' <summary>
	''' LINQ to SQL fills these fields directly through each Column's Storage name when it reads a
	''' row, bypassing the setters. On an object created with New, value-type fields start at zero,
	''' Date fields at Date.MinValue and reference fields at Nothing.
	''' </summary>
	Private _SOPTYPE As Short
	
	''' <summary>
	''' Together with _SOPTYPE, this holds the composite primary key that the DataContext uses to
	''' keep at most one tracked object per row.
	''' </summary>
	Private _SOPNUMBE As String
	
	Private _ORIGTYPE As Short
	
	Private _ORIGNUMB As String
	
	Private _DOCID As String
	
	''' <summary>
	''' Date fields from here to _DUEDATE each back one DateTime NOT NULL column and are set
	''' independently; nothing in this class keeps any order between them.
	''' </summary>
	Private _DOCDATE As Date
	
	Private _GLPOSTDT As Date
	
	Private _QUOTEDAT As Date
	
	Private _QUOEXPDA As Date
	
	Private _ORDRDATE As Date
	
	Private _INVODATE As Date
	
	Private _BACKDATE As Date
	
	Private _RETUDATE As Date
	
	Private _ReqShipDate As Date
	
	Private _FUFILDAT As Date
	
	Private _ACTLSHIP As Date
	
	Private _DISCDATE As Date
	
	Private _DUEDATE As Date
	
	Private _REPTING As Byte
	
	Private _TRXFREQU As Short
	
	Private _TIMEREPD As Short
	
	Private _TIMETREP As Short
	
	Private _DYSTINCR As Short
	
	Private _DTLSTREP As Date
	
	Private _DSTBTCH1 As String
	
	Private _DSTBTCH2 As String
	
	Private _USDOCID1 As String
	
	Private _USDOCID2 As String
	
	''' <summary>
	''' Decimal fields such as this one back Decimal(19,5) columns, except _XCHGRATE and _DENXRATE,
	''' which back Decimal(19,7).
	''' </summary>
	Private _DISCFRGT As Decimal
	
	Private _ORDAVFRT As Decimal
	
	Private _DISCMISC As Decimal
	
	Private _ORDAVMSC As Decimal
	
	Private _DISAVAMT As Decimal
	
	Private _ORDAVAMT As Decimal
	
	Private _DISCRTND As Decimal
	
	Private _ORDISRTD As Decimal
	
	Private _DISTKNAM As Decimal
	
	Private _ORDISTKN As Decimal
	
	Private _DSCPCTAM As Short
	
	Private _DSCDLRAM As Decimal
	
	Private _ORDDLRAT As Decimal
	
	Private _DISAVTKN As Decimal
	
	Private _ORDATKN As Decimal
	
	Private _PYMTRMID As String
	
	Private _PRCLEVEL As String
	
	Private _LOCNCODE As String
	
	Private _BCHSOURC As String
	
	Private _BACHNUMB As String
	
	Private _CUSTNMBR As String
	
	Private _CUSTNAME As String
	
	Private _CSTPONBR As String
	
	Private _PROSPECT As Short
	
	''' <summary>
	''' This is the only Integer field besides _DEX_ROW_ID. Unlike that one, its value is supplied
	''' by the application, not generated by the database.
	''' </summary>
	Private _MSTRNUMB As Integer
	
	Private _PCKSLPNO As String
	
	Private _PICTICNU As String
	
	Private _MRKDNAMT As Decimal
	
	Private _ORMRKDAM As Decimal
	
	Private _PRBTADCD As String
	
	Private _PRSTADCD As String
	
	Private _CNTCPRSN As String
	
	Private _ShipToName As String
	
	Private _ADDRESS1 As String
	
	Private _ADDRESS2 As String
	
	Private _ADDRESS3 As String
	
	Private _CITY As String
	
	Private _STATE As String
	
	Private _ZIPCODE As String
	
	Private _CCode As String
	
	Private _COUNTRY As String
	
	Private _PHNUMBR1 As String
	
	Private _PHNUMBR2 As String
	
	Private _PHONE3 As String
	
	Private _FAXNUMBR As String
	
	Private _COMAPPTO As Short
	
	Private _COMMAMNT As Decimal
	
	Private _OCOMMAMT As Decimal
	
	Private _CMMSLAMT As Decimal
	
	Private _ORCOSAMT As Decimal
	
	Private _NCOMAMNT As Decimal
	
	Private _ORNCMAMT As Decimal
	
	Private _SHIPMTHD As String
	
	Private _TRDISAMT As Decimal
	
	Private _ORTDISAM As Decimal
	
	Private _TRDISPCT As Short
	
	Private _SUBTOTAL As Decimal
	
	Private _ORSUBTOT As Decimal
	
	Private _REMSUBTO As Decimal
	
	Private _OREMSUBT As Decimal
	
	Private _EXTDCOST As Decimal
	
	Private _OREXTCST As Decimal
	
	Private _FRTAMNT As Decimal
	
	Private _ORFRTAMT As Decimal
	
	Private _MISCAMNT As Decimal
	
	Private _ORMISCAMT As Decimal
	
	Private _TXENGCLD As Byte
	
	Private _TAXEXMT1 As String
	
	Private _TAXEXMT2 As String
	
	Private _TXRGNNUM As String
	
	Private _TAXSCHID As String
	
	Private _TXSCHSRC As Short
	
	Private _BSIVCTTL As Byte
	
	Private _FRTSCHID As String
	
	Private _FRTTXAMT As Decimal
	
	Private _ORFRTTAX As Decimal
	
	Private _FRGTTXBL As Short
	
	Private _MSCSCHID As String
	
	Private _MSCTXAMT As Decimal
	
	Private _ORMSCTAX As Decimal
	
	Private _MISCTXBL As Short
	
	Private _BKTFRTAM As Decimal
	
	Private _ORBKTFRT As Decimal
	
	Private _BKTMSCAM As Decimal
	
	Private _ORBKTMSC As Decimal
	
	Private _BCKTXAMT As Decimal
	
	Private _OBTAXAMT As Decimal
	
	Private _TXBTXAMT As Decimal
	
	Private _OTAXTAMT As Decimal
	
	Private _TAXAMNT As Decimal
	
	Private _ORTAXAMT As Decimal
	
	Private _ECTRX As Byte
	
	Private _DOCAMNT As Decimal
	
	Private _ORDOCAMT As Decimal
	
	Private _PYMTRCVD As Decimal
	
	Private _ORPMTRVD As Decimal
	
	Private _DEPRECVD As Decimal
	
	Private _ORDEPRVD As Decimal
	
	Private _CODAMNT As Decimal
	
	Private _ORCODAMT As Decimal
	
	Private _ACCTAMNT As Decimal
	
	Private _ORACTAMT As Decimal
	
	Private _SALSTERR As String
	
	Private _SLPRSNID As String
	
	Private _UPSZONE As String
	
	Private _TIMESPRT As Short
	
	Private _PSTGSTUS As Short
	
	Private _VOIDSTTS As Short
	
	Private _ALLOCABY As Short
	
	''' <summary>
	''' Although it is Decimal like the amount fields, it maps to its own Decimal(19,5) column and
	''' the setter treats it the same way.
	''' </summary>
	Private _NOTEINDX As Decimal
	
	Private _CURNCYID As String
	
	Private _CURRNIDX As Short
	
	Private _RATETPID As String
	
	Private _EXGTBLID As String
	
	''' <summary>
	''' _XCHGRATE and _DENXRATE are the only Decimal(19,7) fields, allowing two more fractional
	''' digits than the other Decimal columns.
	''' </summary>
	Private _XCHGRATE As Decimal
	
	Private _DENXRATE As Decimal
	
	Private _EXCHDATE As Date
	
	Private _TIME1 As Date
	
	Private _RTCLCMTD As Short
	
	Private _MCTRXSTT As Short
	
	Private _TRXSORCE As String
	
	''' <summary>
	''' The four Binary fields back fixed four-byte Binary(4) columns. They are the only members
	''' whose mapping turns off the update check.
	''' </summary>
	Private _SOPHDRE1 As Binary
	
	Private _SOPHDRE2 As Binary
	
	Private _SOPLNERR As Binary
	
	Private _SOPHDRFL As Binary
	
	Private _COMMNTID As String
	
	Private _REFRENCE As String
	
	Private _POSTEDDT As Date
	
	Private _PTDUSRID As String
	
	Private _USER2ENT As String
	
	Private _CREATDDT As Date
	
	Private _MODIFDT As Date
	
	Private _Tax_Date As Date
	
	Private _APLYWITH As Byte
	
	Private _WITHHAMT As Decimal
	
	Private _SHPPGDOC As Byte
	
	Private _CORRCTN As Byte
	
	Private _SIMPLIFD As Byte
	
	Private _DOCNCORR As String
	
	Private _SEQNCORR As Short
	
	Private _SALEDATE As Date
	
	Private _EXCEPTIONALDEMAND As Byte
	
	Private _Flags As Short
	
	Private _SOPSTATUS As Short
	
	Private _SHIPCOMPLETE As Byte
	
	Private _DIRECTDEBIT As Byte
	
	Private _WorkflowApprStatCreditLm As Short
	
	Private _WorkflowPriorityCreditLm As Short
	
	Private _WorkflowApprStatusQuote As Short
	
	Private _WorkflowPriorityQuote As Short
	
	Private _ContractExchangeRateStat As Short
	
	''' <summary>
	''' DEX_ROW_TS is an ordinary DateTime column here. It is not marked IsVersion, so LINQ to SQL
	''' does not treat it as a row version.
	''' </summary>
	Private _DEX_ROW_TS As Date
	
	''' <summary>
	''' DEX_ROW_ID is filled by the database on insert and copied back into this field by LINQ to
	''' SQL.
	''' </summary>
	Private _DEX_ROW_ID As Integer
	
	''' <summary>
	''' LINQ to SQL needs a public parameterless constructor to create an object for each row it
	''' reads. This one only runs Object's constructor, leaving every field at its type default
	''' until the row's values are stored.
	''' </summary>
	Public Sub New()
		MyBase.New
	End Sub
	
	''' <summary>
	''' SOPTYPE is the first part of the composite primary key. With IsPrimaryKey on SOPTYPE and
	''' SOPNUMBE, a query returning a row whose pair matches an object already tracked returns that
	''' existing object, and both values appear in the WHERE clause of every UPDATE and DELETE.
	''' </summary>
	<Column(Storage:="_SOPTYPE", DbType:="SmallInt NOT NULL", IsPrimaryKey:=true)>  _
	Public Property SOPTYPE() As Short
		Get
			' Getters return whatever the field last received, from the row load or a setter. They
			' never query the database, so changes made elsewhere show only after the fields are
			' reloaded.
			Return Me._SOPTYPE
		End Get
		Set
			' Setters notify only on a real change. Assigning 3 when the field already holds 3
			' skips both events, so the tracker does not mark the object modified and bound
			' controls do not refresh.
			If ((Me._SOPTYPE = value)  _
						= false) Then
				' PropertyChanging must fire before the field is written. The tracker copies the
				' current values when it first sees this event, and those copies become the
				' originals in the UPDATE's WHERE clause; raising it after the write would record
				' the new value as the original.
				Me.SendPropertyChanging
				' The write sits between the two events, so Changing handlers still see the old
				' value and Changed handlers see the new one.
				Me._SOPTYPE = value
				' The string must match the property name exactly, because listeners look the
				' property up by this text. Renaming the property means renaming this literal too.
				Me.SendPropertyChanged("SOPTYPE")
			End If
		End Set
	End Property
	
	''' <summary>
	''' SOPNUMBE, the second key part, is a fixed-width Char(21) column. SQL Server pads stored
	''' values with trailing spaces, so "A1" reads back as "A1" followed by 19 spaces. SQL
	''' comparisons ignore those spaces, but .NET string comparisons do not.
	''' </summary>
	<Column(Storage:="_SOPNUMBE", DbType:="Char(21) NOT NULL", CanBeNull:=false, IsPrimaryKey:=true)>  _
	Public Property SOPNUMBE() As String
		Get
			' A loaded value includes the column's padding, so code comparing it in memory against
			' an unpadded literal should trim it first.
			Return Me._SOPNUMBE
		End Get
		Set
			' Shared String.Equals is ordinal and case-sensitive and accepts Nothing on either
			' side. "a1" against "A1" counts as a change; Nothing against Nothing does not, while
			' Nothing against an empty string does.
			If (String.Equals(Me._SOPNUMBE, value) = false) Then
				Me.SendPropertyChanging
				' After the key changes here, the DataContext still holds the original key values
				' it saved at PropertyChanging, and SubmitChanges acts on that basis.
				Me._SOPNUMBE = value
				Me.SendPropertyChanged("SOPNUMBE")
			End If
		End Set
	End Property
	
	''' <summary>
	''' SmallInt holds -32768 to 32767, exactly the range of Short, so every value this property can
	''' hold fits the column.
	''' </summary>
	<Column(Storage:="_ORIGTYPE", DbType:="SmallInt NOT NULL")>  _
	Public Property ORIGTYPE() As Short
		Get
			' The getter returns the stored Short as is. Zero is also what an unsaved object
			' reports before anything is assigned.
			Return Me._ORIGTYPE
		End Get
		Set
			If ((Me._ORIGTYPE = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORIGTYPE = value
				Me.SendPropertyChanged("ORIGTYPE")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ORIGNUMB has the same Char(21) width as SOPNUMBE, so a value copied from one fits the other
	''' without losing characters.
	''' </summary>
	<Column(Storage:="_ORIGNUMB", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
	Public Property ORIGNUMB() As String
		Get
			Return Me._ORIGNUMB
		End Get
		Set
			' Reassigning a value read from the database but trimmed in code, such as "A1" in
			' place of its padded form, is not equal here. It raises both events and marks the
			' object changed even though the database would store the same padded text.
			If (String.Equals(Me._ORIGNUMB, value) = false) Then
				Me.SendPropertyChanging
				Me._ORIGNUMB = value
				Me.SendPropertyChanged("ORIGNUMB")
			End If
		End Set
	End Property
	
	''' <summary>
	''' DOCID is Char(15) NOT NULL. The DbType text is used when LINQ to SQL creates the table or
	''' types command parameters; the setter itself enforces neither the length nor the null rule.
	''' </summary>
	<Column(Storage:="_DOCID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property DOCID() As String
		Get
			Return Me._DOCID
		End Get
		Set
			' A 16-character value passes this check and is stored in the field; only the
			' database, at submit time, applies the 15-character width.
			If (String.Equals(Me._DOCID, value) = false) Then
				Me.SendPropertyChanging
				Me._DOCID = value
				Me.SendPropertyChanged("DOCID")
			End If
		End Set
	End Property
	
	''' <summary>
	''' SQL Server DateTime keeps time to steps of about 3.33 milliseconds, ending in .000, .003 or
	''' .007 seconds. A Date with finer ticks assigned here may read back slightly different after a
	''' save and reload.
	''' </summary>
	<Column(Storage:="_DOCDATE", DbType:="DateTime NOT NULL")>  _
	Public Property DOCDATE() As Date
		Get
			Return Me._DOCDATE
		End Get
		Set
			' Date equality compares ticks only and ignores Kind, so assigning the same clock
			' value marked Local and then Utc raises no events.
			If ((Me._DOCDATE = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DOCDATE = value
				Me.SendPropertyChanged("DOCDATE")
			End If
		End Set
	End Property
	
	''' <summary>
	''' GLPOSTDT is set independently of DOCDATE. Changing one never changes the other, and each
	''' change raises its own pair of events.
	''' </summary>
	<Column(Storage:="_GLPOSTDT", DbType:="DateTime NOT NULL")>  _
	Public Property GLPOSTDT() As Date
		Get
			Return Me._GLPOSTDT
		End Get
		Set
			' Setting several dates in a row produces one event pair per date that actually
			' changed and none for the unchanged ones.
			If ((Me._GLPOSTDT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._GLPOSTDT = value
				Me.SendPropertyChanged("GLPOSTDT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' Like every column without an UpdateCheck setting, this one uses LINQ to SQL's default check.
	''' Its original value goes into the UPDATE's WHERE clause, so a change made by someone else
	''' since loading makes SubmitChanges find no row and report a conflict.
	''' </summary>
	<Column(Storage:="_QUOTEDAT", DbType:="DateTime NOT NULL")>  _
	Public Property QUOTEDAT() As Date
		Get
			Return Me._QUOTEDAT
		End Get
		Set
			' The comparison uses the Date equality operator, which falls back to tick comparison,
			' so two Dates one tick apart count as different.
			If ((Me._QUOTEDAT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._QUOTEDAT = value
				Me.SendPropertyChanged("QUOTEDAT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' The mapping does not compare QUOEXPDA with QUOTEDAT; an expiry earlier than the quote date
	''' is stored without complaint.
	''' </summary>
	<Column(Storage:="_QUOEXPDA", DbType:="DateTime NOT NULL")>  _
	Public Property QUOEXPDA() As Date
		Get
			Return Me._QUOEXPDA
		End Get
		Set
			If ((Me._QUOEXPDA = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._QUOEXPDA = value
				Me.SendPropertyChanged("QUOEXPDA")
			End If
		End Set
	End Property
	
	''' <summary>
	''' A new object that never had this property set still sends Date.MinValue, 0001-01-01, because
	''' the field starts at Date's default.
	''' </summary>
	<Column(Storage:="_ORDRDATE", DbType:="DateTime NOT NULL")>  _
	Public Property ORDRDATE() As Date
		Get
			Return Me._ORDRDATE
		End Get
		Set
			' The comparison sees only the in-memory value; whether the database would round two
			' Dates to the same stored time does not matter here.
			If ((Me._ORDRDATE = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORDRDATE = value
				Me.SendPropertyChanged("ORDRDATE")
			End If
		End Set
	End Property
	
	''' <summary>
	''' The DateTime column maps to Date, which also carries time of day. A value set from
	''' Date.Today has a midnight time component that is stored as well.
	''' </summary>
	<Column(Storage:="_INVODATE", DbType:="DateTime NOT NULL")>  _
	Public Property INVODATE() As Date
		Get
			Return Me._INVODATE
		End Get
		Set
			If ((Me._INVODATE = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._INVODATE = value
				Me.SendPropertyChanged("INVODATE")
			End If
		End Set
	End Property
	
	''' <summary>
	''' BACKDATE is a plain mapped column; the class derives nothing from it and keeps no rule tying
	''' it to the other dates.
	''' </summary>
	<Column(Storage:="_BACKDATE", DbType:="DateTime NOT NULL")>  _
	Public Property BACKDATE() As Date
		Get
			Return Me._BACKDATE
		End Get
		Set
			' Assigning the value already held, even from another Date instance, skips the events,
			' because Date is a value type compared by content.
			If ((Me._BACKDATE = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._BACKDATE = value
				Me.SendPropertyChanged("BACKDATE")
			End If
		End Set
	End Property
	
	''' <summary>
	''' RETUDATE follows the same DateTime NOT NULL mapping as the other date columns, with no
	''' computed or database-generated value.
	''' </summary>
	<Column(Storage:="_RETUDATE", DbType:="DateTime NOT NULL")>  _
	Public Property RETUDATE() As Date
		Get
			Return Me._RETUDATE
		End Get
		Set
			If ((Me._RETUDATE = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._RETUDATE = value
				Me.SendPropertyChanged("RETUDATE")
			End If
		End Set
	End Property
	
	''' <summary>
	''' The Storage string names the field by its exact mixed-case spelling. The mapping finds the
	''' field by that name at run time, so renaming _ReqShipDate without updating Storage breaks the
	''' mapping.
	''' </summary>
	<Column(Storage:="_ReqShipDate", DbType:="DateTime NOT NULL")>  _
	Public Property ReqShipDate() As Date
		Get
			Return Me._ReqShipDate
		End Get
		Set
			If ((Me._ReqShipDate = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ReqShipDate = value
				' The event name keeps the property's mixed case, "ReqShipDate", matching the
				' property declaration.
				Me.SendPropertyChanged("ReqShipDate")
			End If
		End Set
	End Property
	
	''' <summary>
	''' FUFILDAT takes part in the default update check like the other dates, so concurrent edits to
	''' it by another writer are detected at submit time.
	''' </summary>
	<Column(Storage:="_FUFILDAT", DbType:="DateTime NOT NULL")>  _
	Public Property FUFILDAT() As Date
		Get
			Return Me._FUFILDAT
		End Get
		Set
			If ((Me._FUFILDAT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._FUFILDAT = value
				Me.SendPropertyChanged("FUFILDAT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ACTLSHIP is independent storage; no other property reads or writes _ACTLSHIP.
	''' </summary>
	<Column(Storage:="_ACTLSHIP", DbType:="DateTime NOT NULL")>  _
	Public Property ACTLSHIP() As Date
		Get
			Return Me._ACTLSHIP
		End Get
		Set
			If ((Me._ACTLSHIP = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ACTLSHIP = value
				Me.SendPropertyChanged("ACTLSHIP")
			End If
		End Set
	End Property
	
	''' <summary>
	''' DISCDATE keeps its own value and is not derived from DOCDATE or the payment fields; callers
	''' set it explicitly.
	''' </summary>
	<Column(Storage:="_DISCDATE", DbType:="DateTime NOT NULL")>  _
	Public Property DISCDATE() As Date
		Get
			Return Me._DISCDATE
		End Get
		Set
			If ((Me._DISCDATE = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DISCDATE = value
				Me.SendPropertyChanged("DISCDATE")
			End If
		End Set
	End Property
	
	''' <summary>
	''' DUEDATE is the last of the consecutive DateTime properties in the column list; later dates
	''' such as DTLSTREP, EXCHDATE and POSTEDDT follow the same rules.
	''' </summary>
	<Column(Storage:="_DUEDATE", DbType:="DateTime NOT NULL")>  _
	Public Property DUEDATE() As Date
		Get
			Return Me._DUEDATE
		End Get
		Set
			If ((Me._DUEDATE = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DUEDATE = value
				Me.SendPropertyChanged("DUEDATE")
			End If
		End Set
	End Property
	
	''' <summary>
	''' TinyInt in SQL Server ranges 0 to 255, the same as Byte, so every Byte value fits and no
	''' sign is stored.
	''' </summary>
	<Column(Storage:="_REPTING", DbType:="TinyInt NOT NULL")>  _
	Public Property REPTING() As Byte
		Get
			Return Me._REPTING
		End Get
		Set
			' Byte comparison is numeric, so assigning CByte(1) over an existing 1 raises nothing.
			If ((Me._REPTING = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._REPTING = value
				Me.SendPropertyChanged("REPTING")
			End If
		End Set
	End Property
	
	''' <summary>
	''' Stored as Short from a SmallInt column. A caller converting from Integer must stay within
	''' -32768 to 32767, or the conversion fails before the setter runs.
	''' </summary>
	<Column(Storage:="_TRXFREQU", DbType:="SmallInt NOT NULL")>  _
	Public Property TRXFREQU() As Short
		Get
			Return Me._TRXFREQU
		End Get
		Set
			If ((Me._TRXFREQU = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._TRXFREQU = value
				Me.SendPropertyChanged("TRXFREQU")
			End If
		End Set
	End Property
	
	''' <summary>
	''' TIMEREPD is a separate SmallInt value; nothing here links it to TIMETREP or TRXFREQU.
	''' </summary>
	<Column(Storage:="_TIMEREPD", DbType:="SmallInt NOT NULL")>  _
	Public Property TIMEREPD() As Short
		Get
			Return Me._TIMEREPD
		End Get
		Set
			If ((Me._TIMEREPD = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._TIMEREPD = value
				Me.SendPropertyChanged("TIMEREPD")
			End If
		End Set
	End Property
	
	''' <summary>
	''' TIMETREP is stored independently. Setting it to the value already held produces no events,
	''' so counters that are rewritten unchanged do not dirty the object.
	''' </summary>
	<Column(Storage:="_TIMETREP", DbType:="SmallInt NOT NULL")>  _
	Public Property TIMETREP() As Short
		Get
			Return Me._TIMETREP
		End Get
		Set
			If ((Me._TIMETREP = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._TIMETREP = value
				Me.SendPropertyChanged("TIMETREP")
			End If
		End Set
	End Property
	
	''' <summary>
	''' DYSTINCR has the same SmallInt mapping; zero is both the new-object default and a valid
	''' stored value.
	''' </summary>
	<Column(Storage:="_DYSTINCR", DbType:="SmallInt NOT NULL")>  _
	Public Property DYSTINCR() As Short
		Get
			Return Me._DYSTINCR
		End Get
		Set
			If ((Me._DYSTINCR = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DYSTINCR = value
				Me.SendPropertyChanged("DYSTINCR")
			End If
		End Set
	End Property
	
	''' <summary>
	''' DTLSTREP follows the same DateTime rules as the earlier dates, including the roughly
	''' 3-millisecond storage precision.
	''' </summary>
	<Column(Storage:="_DTLSTREP", DbType:="DateTime NOT NULL")>  _
	Public Property DTLSTREP() As Date
		Get
			Return Me._DTLSTREP
		End Get
		Set
			If ((Me._DTLSTREP = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DTLSTREP = value
				Me.SendPropertyChanged("DTLSTREP")
			End If
		End Set
	End Property
	
	''' <summary>
	''' Char(15) columns return values padded to 15 characters, so an empty stored value reads back
	''' as 15 spaces, not as an empty string.
	''' </summary>
	<Column(Storage:="_DSTBTCH1", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property DSTBTCH1() As String
		Get
			Return Me._DSTBTCH1
		End Get
		Set
			If (String.Equals(Me._DSTBTCH1, value) = false) Then
				Me.SendPropertyChanging
				Me._DSTBTCH1 = value
				Me.SendPropertyChanged("DSTBTCH1")
			End If
		End Set
	End Property
	
	''' <summary>
	''' DSTBTCH2 is set apart from DSTBTCH1; each has its own storage field and its own change
	''' events.
	''' </summary>
	<Column(Storage:="_DSTBTCH2", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property DSTBTCH2() As String
		Get
			Return Me._DSTBTCH2
		End Get
		Set
			If (String.Equals(Me._DSTBTCH2, value) = false) Then
				Me.SendPropertyChanging
				Me._DSTBTCH2 = value
				Me.SendPropertyChanged("DSTBTCH2")
			End If
		End Set
	End Property
	
	''' <summary>
	''' USDOCID1 has the same Char(15) mapping and the same padding and case-sensitive comparison as
	''' the other string columns.
	''' </summary>
	<Column(Storage:="_USDOCID1", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property USDOCID1() As String
		Get
			Return Me._USDOCID1
		End Get
		Set
			If (String.Equals(Me._USDOCID1, value) = false) Then
				Me.SendPropertyChanging
				Me._USDOCID1 = value
				Me.SendPropertyChanged("USDOCID1")
			End If
		End Set
	End Property
	
	''' <summary>
	''' Assigning Nothing when the field holds a padded string counts as a change and raises events.
	''' Submitting it later would try to write NULL into a NOT NULL column.
	''' </summary>
	<Column(Storage:="_USDOCID2", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property USDOCID2() As String
		Get
			Return Me._USDOCID2
		End Get
		Set
			If (String.Equals(Me._USDOCID2, value) = false) Then
				Me.SendPropertyChanging
				Me._USDOCID2 = value
				Me.SendPropertyChanged("USDOCID2")
			End If
		End Set
	End Property
	
	''' <summary>
	''' Decimal(19,5) allows 14 digits before the point and 5 after, up to 99999999999999.99999. A
	''' .NET Decimal holds more, and the setter accepts it; the column's limit is enforced only by
	''' the database at submit time.
	''' </summary>
	<Column(Storage:="_DISCFRGT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property DISCFRGT() As Decimal
		Get
			Return Me._DISCFRGT
		End Get
		Set
			' Decimal equality ignores scale. 1.5D and 1.50000D are equal, so the setter raises
			' nothing and the field keeps its earlier representation.
			If ((Me._DISCFRGT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DISCFRGT = value
				Me.SendPropertyChanged("DISCFRGT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ORDAVFRT is stored independently of DISCFRGT; setting one never updates the other, so
	''' callers must keep any relation between the two themselves.
	''' </summary>
	<Column(Storage:="_ORDAVFRT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ORDAVFRT() As Decimal
		Get
			Return Me._ORDAVFRT
		End Get
		Set
			If ((Me._ORDAVFRT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORDAVFRT = value
				Me.SendPropertyChanged("ORDAVFRT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' DISCMISC uses the same Decimal(19,5) mapping, and negative values are accepted by both the
	''' property and the column type.
	''' </summary>
	<Column(Storage:="_DISCMISC", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property DISCMISC() As Decimal
		Get
			Return Me._DISCMISC
		End Get
		Set
			If ((Me._DISCMISC = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DISCMISC = value
				Me.SendPropertyChanged("DISCMISC")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ORDAVMSC is separate from DISCMISC; each change raises events naming only this property.
	''' </summary>
	<Column(Storage:="_ORDAVMSC", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ORDAVMSC() As Decimal
		Get
			Return Me._ORDAVMSC
		End Get
		Set
			If ((Me._ORDAVMSC = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORDAVMSC = value
				Me.SendPropertyChanged("ORDAVMSC")
			End If
		End Set
	End Property
	
	''' <summary>
	''' Values read from the column come back with five fractional digits, such as 10.00000. They
	''' still compare equal to 10D, so writing 10 back is not a change.
	''' </summary>
	<Column(Storage:="_DISAVAMT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property DISAVAMT() As Decimal
		Get
			Return Me._DISAVAMT
		End Get
		Set
			If ((Me._DISAVAMT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DISAVAMT = value
				Me.SendPropertyChanged("DISAVAMT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ORDAVAMT is a separate column from DISAVAMT and is not computed from it anywhere in this
	''' class.
	''' </summary>
	<Column(Storage:="_ORDAVAMT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ORDAVAMT() As Decimal
		Get
			Return Me._ORDAVAMT
		End Get
		Set
			If ((Me._ORDAVAMT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORDAVAMT = value
				Me.SendPropertyChanged("ORDAVAMT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' DISCRTND has the same Decimal(19,5) mapping; zero is the new-object default and a valid
	''' amount.
	''' </summary>
	<Column(Storage:="_DISCRTND", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property DISCRTND() As Decimal
		Get
			Return Me._DISCRTND
		End Get
		Set
			If ((Me._DISCRTND = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DISCRTND = value
				Me.SendPropertyChanged("DISCRTND")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ORDISRTD is independent storage with its own event name.
	''' </summary>
	<Column(Storage:="_ORDISRTD", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ORDISRTD() As Decimal
		Get
			Return Me._ORDISRTD
		End Get
		Set
			If ((Me._ORDISRTD = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORDISRTD = value
				Me.SendPropertyChanged("ORDISRTD")
			End If
		End Set
	End Property
	
	''' <summary>
	''' DISTKNAM follows the same equality rule, so 0D and 0.00000D count as the same value.
	''' </summary>
	<Column(Storage:="_DISTKNAM", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property DISTKNAM() As Decimal
		Get
			Return Me._DISTKNAM
		End Get
		Set
			If ((Me._DISTKNAM = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DISTKNAM = value
				Me.SendPropertyChanged("DISTKNAM")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ORDISTKN is not derived from DISTKNAM; both must be set explicitly.
	''' </summary>
	<Column(Storage:="_ORDISTKN", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ORDISTKN() As Decimal
		Get
			Return Me._ORDISTKN
		End Get
		Set
			If ((Me._ORDISTKN = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORDISTKN = value
				Me.SendPropertyChanged("ORDISTKN")
			End If
		End Set
	End Property
	
	''' <summary>
	''' DSCPCTAM is a SmallInt, so it holds whole numbers only. Any fractional meaning would have to
	''' be applied by the code that reads it; this class applies none.
	''' </summary>
	<Column(Storage:="_DSCPCTAM", DbType:="SmallInt NOT NULL")>  _
	Public Property DSCPCTAM() As Short
		Get
			Return Me._DSCPCTAM
		End Get
		Set
			If ((Me._DSCPCTAM = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DSCPCTAM = value
				Me.SendPropertyChanged("DSCPCTAM")
			End If
		End Set
	End Property
	
	''' <summary>
	''' DSCDLRAM is a Decimal(19,5) column kept separate from DSCPCTAM; nothing here recalculates
	''' one from the other.
	''' </summary>
	<Column(Storage:="_DSCDLRAM", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property DSCDLRAM() As Decimal
		Get
			Return Me._DSCDLRAM
		End Get
		Set
			If ((Me._DSCDLRAM = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DSCDLRAM = value
				Me.SendPropertyChanged("DSCDLRAM")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ORDDLRAT has its own field and event, set independently of DSCDLRAM.
	''' </summary>
	<Column(Storage:="_ORDDLRAT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ORDDLRAT() As Decimal
		Get
			Return Me._ORDDLRAT
		End Get
		Set
			If ((Me._ORDDLRAT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORDDLRAT = value
				Me.SendPropertyChanged("ORDDLRAT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' DISAVTKN uses the same mapping and the default concurrency check as the other amounts.
	''' </summary>
	<Column(Storage:="_DISAVTKN", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property DISAVTKN() As Decimal
		Get
			Return Me._DISAVTKN
		End Get
		Set
			If ((Me._DISAVTKN = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DISAVTKN = value
				Me.SendPropertyChanged("DISAVTKN")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ORDATKN is independent of DISAVTKN; a change to either raises events only for itself.
	''' </summary>
	<Column(Storage:="_ORDATKN", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ORDATKN() As Decimal
		Get
			Return Me._ORDATKN
		End Get
		Set
			If ((Me._ORDATKN = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORDATKN = value
				Me.SendPropertyChanged("ORDATKN")
			End If
		End Set
	End Property
	
	''' <summary>
	''' PYMTRMID is Char(21), wider than the Char(15) identifier columns; values are padded to 21
	''' characters on read.
	''' </summary>
	<Column(Storage:="_PYMTRMID", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
	Public Property PYMTRMID() As String
		Get
			Return Me._PYMTRMID
		End Get
		Set
			If (String.Equals(Me._PYMTRMID, value) = false) Then
				Me.SendPropertyChanging
				Me._PYMTRMID = value
				Me.SendPropertyChanged("PYMTRMID")
			End If
		End Set
	End Property
	
	''' <summary>
	''' Char(11) column; on read, a stored "A" comes back as "A" plus ten spaces.
	''' </summary>
	<Column(Storage:="_PRCLEVEL", DbType:="Char(11) NOT NULL", CanBeNull:=false)>  _
	Public Property PRCLEVEL() As String
		Get
			Return Me._PRCLEVEL
		End Get
		Set
			If (String.Equals(Me._PRCLEVEL, value) = false) Then
				Me.SendPropertyChanging
				Me._PRCLEVEL = value
				Me.SendPropertyChanged("PRCLEVEL")
			End If
		End Set
	End Property
	
	''' <summary>
	''' LOCNCODE uses the same Char(11) width and padding as PRCLEVEL.
	''' </summary>
	<Column(Storage:="_LOCNCODE", DbType:="Char(11) NOT NULL", CanBeNull:=false)>  _
	Public Property LOCNCODE() As String
		Get
			Return Me._LOCNCODE
		End Get
		Set
			If (String.Equals(Me._LOCNCODE, value) = false) Then
				Me.SendPropertyChanging
				Me._LOCNCODE = value
				Me.SendPropertyChanged("LOCNCODE")
			End If
		End Set
	End Property
	
	''' <summary>
	''' BCHSOURC is Char(15) and compared ordinally, so the case of letters in the value matters to
	''' change detection.
	''' </summary>
	<Column(Storage:="_BCHSOURC", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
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
	
	''' <summary>
	''' BACHNUMB is set apart from BCHSOURC; no code here combines the two.
	''' </summary>
	<Column(Storage:="_BACHNUMB", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property BACHNUMB() As String
		Get
			Return Me._BACHNUMB
		End Get
		Set
			If (String.Equals(Me._BACHNUMB, value) = false) Then
				Me.SendPropertyChanging
				Me._BACHNUMB = value
				Me.SendPropertyChanged("BACHNUMB")
			End If
		End Set
	End Property
	
	''' <summary>
	''' CUSTNMBR is an ordinary column here, not a key or foreign-key association, so changing it
	''' does not load or relink any other object.
	''' </summary>
	<Column(Storage:="_CUSTNMBR", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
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
	''' CUSTNAME is Char(65), the widest string column in this class, matching ShipToName. Shorter
	''' names come back padded to 65 characters.
	''' </summary>
	<Column(Storage:="_CUSTNAME", DbType:="Char(65) NOT NULL", CanBeNull:=false)>  _
	Public Property CUSTNAME() As String
		Get
			Return Me._CUSTNAME
		End Get
		Set
			If (String.Equals(Me._CUSTNAME, value) = false) Then
				Me.SendPropertyChanging
				Me._CUSTNAME = value
				Me.SendPropertyChanged("CUSTNAME")
			End If
		End Set
	End Property
	
	''' <summary>
	''' CSTPONBR is Char(21), the same width as the key column SOPNUMBE.
	''' </summary>
	<Column(Storage:="_CSTPONBR", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
	Public Property CSTPONBR() As String
		Get
			Return Me._CSTPONBR
		End Get
		Set
			If (String.Equals(Me._CSTPONBR, value) = false) Then
				Me.SendPropertyChanging
				Me._CSTPONBR = value
				Me.SendPropertyChanged("CSTPONBR")
			End If
		End Set
	End Property
	
	''' <summary>
	''' PROSPECT is a SmallInt stored as Short. The class gives its values no meaning and checks no
	''' range beyond the type's.
	''' </summary>
	<Column(Storage:="_PROSPECT", DbType:="SmallInt NOT NULL")>  _
	Public Property PROSPECT() As Short
		Get
			Return Me._PROSPECT
		End Get
		Set
			If ((Me._PROSPECT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._PROSPECT = value
				Me.SendPropertyChanged("PROSPECT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' Int maps to Integer, with a range of -2147483648 to 2147483647. Unlike DEX_ROW_ID, this
	''' value is not generated by the database, so an insert sends whatever the field holds.
	''' </summary>
	<Column(Storage:="_MSTRNUMB", DbType:="Int NOT NULL")>  _
	Public Property MSTRNUMB() As Integer
		Get
			Return Me._MSTRNUMB
		End Get
		Set
			' Integer comparison is exact, so only a different number raises events.
			If ((Me._MSTRNUMB = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._MSTRNUMB = value
				Me.SendPropertyChanged("MSTRNUMB")
			End If
		End Set
	End Property
	
	''' <summary>
	''' PCKSLPNO is a Char(21) column with the same padding rule as the other fixed-width strings.
	''' </summary>
	<Column(Storage:="_PCKSLPNO", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
	Public Property PCKSLPNO() As String
		Get
			Return Me._PCKSLPNO
		End Get
		Set
			If (String.Equals(Me._PCKSLPNO, value) = false) Then
				Me.SendPropertyChanging
				Me._PCKSLPNO = value
				Me.SendPropertyChanged("PCKSLPNO")
			End If
		End Set
	End Property
	
	''' <summary>
	''' PICTICNU is separate from PCKSLPNO with the same width; the two are never synchronized here.
	''' </summary>
	<Column(Storage:="_PICTICNU", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
	Public Property PICTICNU() As String
		Get
			Return Me._PICTICNU
		End Get
		Set
			If (String.Equals(Me._PICTICNU, value) = false) Then
				Me.SendPropertyChanging
				Me._PICTICNU = value
				Me.SendPropertyChanged("PICTICNU")
			End If
		End Set
	End Property
	
	''' <summary>
	''' MRKDNAMT uses the Decimal(19,5) mapping, holding at most five fractional digits in the
	''' database.
	''' </summary>
	<Column(Storage:="_MRKDNAMT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property MRKDNAMT() As Decimal
		Get
			Return Me._MRKDNAMT
		End Get
		Set
			If ((Me._MRKDNAMT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._MRKDNAMT = value
				Me.SendPropertyChanged("MRKDNAMT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ORMRKDAM is stored apart from MRKDNAMT; the setter raises events named "ORMRKDAM" only.
	''' </summary>
	<Column(Storage:="_ORMRKDAM", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ORMRKDAM() As Decimal
		Get
			Return Me._ORMRKDAM
		End Get
		Set
			If ((Me._ORMRKDAM = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORMRKDAM = value
				Me.SendPropertyChanged("ORMRKDAM")
			End If
		End Set
	End Property
	
	''' <summary>
	''' PRBTADCD is a Char(15) code compared case-sensitively by the setter.
	''' </summary>
	<Column(Storage:="_PRBTADCD", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property PRBTADCD() As String
		Get
			Return Me._PRBTADCD
		End Get
		Set
			If (String.Equals(Me._PRBTADCD, value) = false) Then
				Me.SendPropertyChanging
				Me._PRBTADCD = value
				Me.SendPropertyChanged("PRBTADCD")
			End If
		End Set
	End Property
	
	''' <summary>
	''' PRSTADCD uses the same Char(15) mapping, kept independent of PRBTADCD.
	''' </summary>
	<Column(Storage:="_PRSTADCD", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property PRSTADCD() As String
		Get
			Return Me._PRSTADCD
		End Get
		Set
			If (String.Equals(Me._PRSTADCD, value) = false) Then
				Me.SendPropertyChanging
				Me._PRSTADCD = value
				Me.SendPropertyChanged("PRSTADCD")
			End If
		End Set
	End Property
	
	''' <summary>
	''' Char(61), the width shared with ADDRESS1 to ADDRESS3 and COUNTRY.
	''' </summary>
	<Column(Storage:="_CNTCPRSN", DbType:="Char(61) NOT NULL", CanBeNull:=false)>  _
	Public Property CNTCPRSN() As String
		Get
			Return Me._CNTCPRSN
		End Get
		Set
			If (String.Equals(Me._CNTCPRSN, value) = false) Then
				Me.SendPropertyChanging
				Me._CNTCPRSN = value
				Me.SendPropertyChanged("CNTCPRSN")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ShipToName is Char(65), like CUSTNAME, and its Storage and event strings use the same mixed
	''' case as the property.
	''' </summary>
	<Column(Storage:="_ShipToName", DbType:="Char(65) NOT NULL", CanBeNull:=false)>  _
	Public Property ShipToName() As String
		Get
			Return Me._ShipToName
		End Get
		Set
			If (String.Equals(Me._ShipToName, value) = false) Then
				Me.SendPropertyChanging
				Me._ShipToName = value
				Me.SendPropertyChanged("ShipToName")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ADDRESS1 to ADDRESS3 are three separate Char(61) columns; each line changes and notifies on
	''' its own.
	''' </summary>
	<Column(Storage:="_ADDRESS1", DbType:="Char(61) NOT NULL", CanBeNull:=false)>  _
	Public Property ADDRESS1() As String
		Get
			Return Me._ADDRESS1
		End Get
		Set
			If (String.Equals(Me._ADDRESS1, value) = false) Then
				Me.SendPropertyChanging
				Me._ADDRESS1 = value
				Me.SendPropertyChanged("ADDRESS1")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ADDRESS2 is independent of ADDRESS1; clearing one does not shift the others.
	''' </summary>
	<Column(Storage:="_ADDRESS2", DbType:="Char(61) NOT NULL", CanBeNull:=false)>  _
	Public Property ADDRESS2() As String
		Get
			Return Me._ADDRESS2
		End Get
		Set
			If (String.Equals(Me._ADDRESS2, value) = false) Then
				Me.SendPropertyChanging
				Me._ADDRESS2 = value
				Me.SendPropertyChanged("ADDRESS2")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ADDRESS3 follows the same rules as the other address lines.
	''' </summary>
	<Column(Storage:="_ADDRESS3", DbType:="Char(61) NOT NULL", CanBeNull:=false)>  _
	Public Property ADDRESS3() As String
		Get
			Return Me._ADDRESS3
		End Get
		Set
			If (String.Equals(Me._ADDRESS3, value) = false) Then
				Me.SendPropertyChanging
				Me._ADDRESS3 = value
				Me.SendPropertyChanged("ADDRESS3")
			End If
		End Set
	End Property
	
	''' <summary>
	''' CITY is Char(35); on read, values are padded to 35 characters.
	''' </summary>
	<Column(Storage:="_CITY", DbType:="Char(35) NOT NULL", CanBeNull:=false)>  _
	Public Property CITY() As String
		Get
			Return Me._CITY
		End Get
		Set
			If (String.Equals(Me._CITY, value) = false) Then
				Me.SendPropertyChanging
				Me._CITY = value
				Me.SendPropertyChanged("CITY")
			End If
		End Set
	End Property
	
	''' <summary>
	''' STATE is Char(29), a width unlike any other column here, so values from wider fields may not
	''' fit.
	''' </summary>
	<Column(Storage:="_STATE", DbType:="Char(29) NOT NULL", CanBeNull:=false)>  _
	Public Property STATE() As String
		Get
			Return Me._STATE
		End Get
		Set
			If (String.Equals(Me._STATE, value) = false) Then
				Me.SendPropertyChanging
				Me._STATE = value
				Me.SendPropertyChanged("STATE")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ZIPCODE is Char(11), so even all-digit values are text here and keep leading zeros.
	''' </summary>
	<Column(Storage:="_ZIPCODE", DbType:="Char(11) NOT NULL", CanBeNull:=false)>  _
	Public Property ZIPCODE() As String
		Get
			Return Me._ZIPCODE
		End Get
		Set
			If (String.Equals(Me._ZIPCODE, value) = false) Then
				Me.SendPropertyChanging
				Me._ZIPCODE = value
				Me.SendPropertyChanged("ZIPCODE")
			End If
		End Set
	End Property
	
	''' <summary>
	''' CCode is Char(7). Storage names the field _CCode exactly, including its mixed case.
	''' </summary>
	<Column(Storage:="_CCode", DbType:="Char(7) NOT NULL", CanBeNull:=false)>  _
	Public Property CCode() As String
		Get
			Return Me._CCode
		End Get
		Set
			If (String.Equals(Me._CCode, value) = false) Then
				Me.SendPropertyChanging
				Me._CCode = value
				Me.SendPropertyChanged("CCode")
			End If
		End Set
	End Property
	
	''' <summary>
	''' COUNTRY is Char(61), wider than CCode, and the two are unrelated in this class.
	''' </summary>
	<Column(Storage:="_COUNTRY", DbType:="Char(61) NOT NULL", CanBeNull:=false)>  _
	Public Property COUNTRY() As String
		Get
			Return Me._COUNTRY
		End Get
		Set
			If (String.Equals(Me._COUNTRY, value) = false) Then
				Me.SendPropertyChanging
				Me._COUNTRY = value
				Me.SendPropertyChanged("COUNTRY")
			End If
		End Set
	End Property
	
	''' <summary>
	''' PHNUMBR1, PHNUMBR2, PHONE3 and FAXNUMBR are all Char(21) and each is stored and notified
	''' separately.
	''' </summary>
	<Column(Storage:="_PHNUMBR1", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
	Public Property PHNUMBR1() As String
		Get
			Return Me._PHNUMBR1
		End Get
		Set
			If (String.Equals(Me._PHNUMBR1, value) = false) Then
				Me.SendPropertyChanging
				Me._PHNUMBR1 = value
				Me.SendPropertyChanged("PHNUMBR1")
			End If
		End Set
	End Property
	
	''' <summary>
	''' PHNUMBR2 is independent of PHNUMBR1.
	''' </summary>
	<Column(Storage:="_PHNUMBR2", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
	Public Property PHNUMBR2() As String
		Get
			Return Me._PHNUMBR2
		End Get
		Set
			If (String.Equals(Me._PHNUMBR2, value) = false) Then
				Me.SendPropertyChanging
				Me._PHNUMBR2 = value
				Me.SendPropertyChanged("PHNUMBR2")
			End If
		End Set
	End Property
	
	''' <summary>
	''' PHONE3 breaks the naming pattern of PHNUMBR1 and PHNUMBR2. The Storage string and event name
	''' must still match "PHONE3" exactly.
	''' </summary>
	<Column(Storage:="_PHONE3", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
	Public Property PHONE3() As String
		Get
			Return Me._PHONE3
		End Get
		Set
			If (String.Equals(Me._PHONE3, value) = false) Then
				Me.SendPropertyChanging
				Me._PHONE3 = value
				Me.SendPropertyChanged("PHONE3")
			End If
		End Set
	End Property
	
	''' <summary>
	''' FAXNUMBR uses the same Char(21) width and padding as the phone columns.
	''' </summary>
	<Column(Storage:="_FAXNUMBR", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
	Public Property FAXNUMBR() As String
		Get
			Return Me._FAXNUMBR
		End Get
		Set
			If (String.Equals(Me._FAXNUMBR, value) = false) Then
				Me.SendPropertyChanging
				Me._FAXNUMBR = value
				Me.SendPropertyChanged("FAXNUMBR")
			End If
		End Set
	End Property
	
	''' <summary>
	''' COMAPPTO is a SmallInt column with no validation of its value here.
	''' </summary>
	<Column(Storage:="_COMAPPTO", DbType:="SmallInt NOT NULL")>  _
	Public Property COMAPPTO() As Short
		Get
			Return Me._COMAPPTO
		End Get
		Set
			If ((Me._COMAPPTO = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._COMAPPTO = value
				Me.SendPropertyChanged("COMAPPTO")
			End If
		End Set
	End Property
	
	''' <summary>
	''' COMMAMNT is a Decimal(19,5) column, comparing equal across different scales.
	''' </summary>
	<Column(Storage:="_COMMAMNT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property COMMAMNT() As Decimal
		Get
			Return Me._COMMAMNT
		End Get
		Set
			If ((Me._COMMAMNT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._COMMAMNT = value
				Me.SendPropertyChanged("COMMAMNT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' OCOMMAMT is stored separately from COMMAMNT and not recalculated from it.
	''' </summary>
	<Column(Storage:="_OCOMMAMT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property OCOMMAMT() As Decimal
		Get
			Return Me._OCOMMAMT
		End Get
		Set
			If ((Me._OCOMMAMT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._OCOMMAMT = value
				Me.SendPropertyChanged("OCOMMAMT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' CMMSLAMT uses the same mapping and default update check.
	''' </summary>
	<Column(Storage:="_CMMSLAMT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property CMMSLAMT() As Decimal
		Get
			Return Me._CMMSLAMT
		End Get
		Set
			If ((Me._CMMSLAMT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._CMMSLAMT = value
				Me.SendPropertyChanged("CMMSLAMT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ORCOSAMT is an independent column with its own event.
	''' </summary>
	<Column(Storage:="_ORCOSAMT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ORCOSAMT() As Decimal
		Get
			Return Me._ORCOSAMT
		End Get
		Set
			If ((Me._ORCOSAMT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORCOSAMT = value
				Me.SendPropertyChanged("ORCOSAMT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' NCOMAMNT is a Decimal(19,5) column; negative values pass both the setter and the column
	''' type.
	''' </summary>
	<Column(Storage:="_NCOMAMNT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property NCOMAMNT() As Decimal
		Get
			Return Me._NCOMAMNT
		End Get
		Set
			If ((Me._NCOMAMNT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._NCOMAMNT = value
				Me.SendPropertyChanged("NCOMAMNT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ORNCMAMT is separate from NCOMAMNT; both must be kept consistent by callers if they need to
	''' be.
	''' </summary>
	<Column(Storage:="_ORNCMAMT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ORNCMAMT() As Decimal
		Get
			Return Me._ORNCMAMT
		End Get
		Set
			If ((Me._ORNCMAMT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORNCMAMT = value
				Me.SendPropertyChanged("ORNCMAMT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' SHIPMTHD is a Char(15) code, padded on read.
	''' </summary>
	<Column(Storage:="_SHIPMTHD", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property SHIPMTHD() As String
		Get
			Return Me._SHIPMTHD
		End Get
		Set
			If (String.Equals(Me._SHIPMTHD, value) = false) Then
				Me.SendPropertyChanging
				Me._SHIPMTHD = value
				Me.SendPropertyChanged("SHIPMTHD")
			End If
		End Set
	End Property
	
	''' <summary>
	''' TRDISAMT is a Decimal(19,5) amount, held apart from the SmallInt TRDISPCT.
	''' </summary>
	<Column(Storage:="_TRDISAMT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property TRDISAMT() As Decimal
		Get
			Return Me._TRDISAMT
		End Get
		Set
			If ((Me._TRDISAMT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._TRDISAMT = value
				Me.SendPropertyChanged("TRDISAMT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ORTDISAM is independent of TRDISAMT.
	''' </summary>
	<Column(Storage:="_ORTDISAM", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ORTDISAM() As Decimal
		Get
			Return Me._ORTDISAM
		End Get
		Set
			If ((Me._ORTDISAM = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORTDISAM = value
				Me.SendPropertyChanged("ORTDISAM")
			End If
		End Set
	End Property
	
	''' <summary>
	''' TRDISPCT is a SmallInt and can hold only whole numbers from -32768 to 32767.
	''' </summary>
	<Column(Storage:="_TRDISPCT", DbType:="SmallInt NOT NULL")>  _
	Public Property TRDISPCT() As Short
		Get
			Return Me._TRDISPCT
		End Get
		Set
			If ((Me._TRDISPCT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._TRDISPCT = value
				Me.SendPropertyChanged("TRDISPCT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' SUBTOTAL is stored as given. The class sums nothing, so it stays unchanged when any other
	''' amount changes.
	''' </summary>
	<Column(Storage:="_SUBTOTAL", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property SUBTOTAL() As Decimal
		Get
			Return Me._SUBTOTAL
		End Get
		Set
			If ((Me._SUBTOTAL = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._SUBTOTAL = value
				Me.SendPropertyChanged("SUBTOTAL")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ORSUBTOT is independent of SUBTOTAL.
	''' </summary>
	<Column(Storage:="_ORSUBTOT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ORSUBTOT() As Decimal
		Get
			Return Me._ORSUBTOT
		End Get
		Set
			If ((Me._ORSUBTOT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORSUBTOT = value
				Me.SendPropertyChanged("ORSUBTOT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' REMSUBTO is a separate Decimal(19,5) column with no link to SUBTOTAL here.
	''' </summary>
	<Column(Storage:="_REMSUBTO", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property REMSUBTO() As Decimal
		Get
			Return Me._REMSUBTO
		End Get
		Set
			If ((Me._REMSUBTO = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._REMSUBTO = value
				Me.SendPropertyChanged("REMSUBTO")
			End If
		End Set
	End Property
	
	''' <summary>
	''' OREMSUBT has its own field and event.
	''' </summary>
	<Column(Storage:="_OREMSUBT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property OREMSUBT() As Decimal
		Get
			Return Me._OREMSUBT
		End Get
		Set
			If ((Me._OREMSUBT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._OREMSUBT = value
				Me.SendPropertyChanged("OREMSUBT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' EXTDCOST uses the same Decimal(19,5) mapping and is not derived from any line data.
	''' </summary>
	<Column(Storage:="_EXTDCOST", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property EXTDCOST() As Decimal
		Get
			Return Me._EXTDCOST
		End Get
		Set
			If ((Me._EXTDCOST = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._EXTDCOST = value
				Me.SendPropertyChanged("EXTDCOST")
			End If
		End Set
	End Property
	
	''' <summary>
	''' OREXTCST is independent of EXTDCOST.
	''' </summary>
	<Column(Storage:="_OREXTCST", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property OREXTCST() As Decimal
		Get
			Return Me._OREXTCST
		End Get
		Set
			If ((Me._OREXTCST = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._OREXTCST = value
				Me.SendPropertyChanged("OREXTCST")
			End If
		End Set
	End Property
	
	''' <summary>
	''' FRTAMNT is stored as given; FRTTXAMT is not recalculated when it changes.
	''' </summary>
	<Column(Storage:="_FRTAMNT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property FRTAMNT() As Decimal
		Get
			Return Me._FRTAMNT
		End Get
		Set
			If ((Me._FRTAMNT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._FRTAMNT = value
				Me.SendPropertyChanged("FRTAMNT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ORFRTAMT is separate from FRTAMNT.
	''' </summary>
	<Column(Storage:="_ORFRTAMT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ORFRTAMT() As Decimal
		Get
			Return Me._ORFRTAMT
		End Get
		Set
			If ((Me._ORFRTAMT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORFRTAMT = value
				Me.SendPropertyChanged("ORFRTAMT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' MISCAMNT is a Decimal(19,5) column stored as given, with MSCTXAMT left unchanged.
	''' </summary>
	<Column(Storage:="_MISCAMNT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property MISCAMNT() As Decimal
		Get
			Return Me._MISCAMNT
		End Get
		Set
			If ((Me._MISCAMNT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._MISCAMNT = value
				Me.SendPropertyChanged("MISCAMNT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' The field name _ORMISCAMT is nine characters long, unlike its eight-character neighbours;
	''' Storage and the event literal must use it exactly.
	''' </summary>
	<Column(Storage:="_ORMISCAMT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ORMISCAMT() As Decimal
		Get
			Return Me._ORMISCAMT
		End Get
		Set
			If ((Me._ORMISCAMT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORMISCAMT = value
				Me.SendPropertyChanged("ORMISCAMT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' TXENGCLD is a TinyInt stored as Byte, 0 to 255.
	''' </summary>
	<Column(Storage:="_TXENGCLD", DbType:="TinyInt NOT NULL")>  _
	Public Property TXENGCLD() As Byte
		Get
			Return Me._TXENGCLD
		End Get
		Set
			If ((Me._TXENGCLD = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._TXENGCLD = value
				Me.SendPropertyChanged("TXENGCLD")
			End If
		End Set
	End Property
	
	''' <summary>
	''' TAXEXMT1 and TAXEXMT2 are two independent Char(25) columns.
	''' </summary>
	<Column(Storage:="_TAXEXMT1", DbType:="Char(25) NOT NULL", CanBeNull:=false)>  _
	Public Property TAXEXMT1() As String
		Get
			Return Me._TAXEXMT1
		End Get
		Set
			If (String.Equals(Me._TAXEXMT1, value) = false) Then
				Me.SendPropertyChanging
				Me._TAXEXMT1 = value
				Me.SendPropertyChanged("TAXEXMT1")
			End If
		End Set
	End Property
	
	''' <summary>
	''' TAXEXMT2 uses the same width and comparison rules as TAXEXMT1.
	''' </summary>
	<Column(Storage:="_TAXEXMT2", DbType:="Char(25) NOT NULL", CanBeNull:=false)>  _
	Public Property TAXEXMT2() As String
		Get
			Return Me._TAXEXMT2
		End Get
		Set
			If (String.Equals(Me._TAXEXMT2, value) = false) Then
				Me.SendPropertyChanging
				Me._TAXEXMT2 = value
				Me.SendPropertyChanged("TAXEXMT2")
			End If
		End Set
	End Property
	
	''' <summary>
	''' TXRGNNUM is also Char(25), padded to 25 characters on read.
	''' </summary>
	<Column(Storage:="_TXRGNNUM", DbType:="Char(25) NOT NULL", CanBeNull:=false)>  _
	Public Property TXRGNNUM() As String
		Get
			Return Me._TXRGNNUM
		End Get
		Set
			If (String.Equals(Me._TXRGNNUM, value) = false) Then
				Me.SendPropertyChanging
				Me._TXRGNNUM = value
				Me.SendPropertyChanged("TXRGNNUM")
			End If
		End Set
	End Property
	
	''' <summary>
	''' TAXSCHID is a Char(15) code compared ordinally.
	''' </summary>
	<Column(Storage:="_TAXSCHID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property TAXSCHID() As String
		Get
			Return Me._TAXSCHID
		End Get
		Set
			If (String.Equals(Me._TAXSCHID, value) = false) Then
				Me.SendPropertyChanging
				Me._TAXSCHID = value
				Me.SendPropertyChanged("TAXSCHID")
			End If
		End Set
	End Property
	
	''' <summary>
	''' TXSCHSRC is a SmallInt column, stored without interpretation.
	''' </summary>
	<Column(Storage:="_TXSCHSRC", DbType:="SmallInt NOT NULL")>  _
	Public Property TXSCHSRC() As Short
		Get
			Return Me._TXSCHSRC
		End Get
		Set
			If ((Me._TXSCHSRC = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._TXSCHSRC = value
				Me.SendPropertyChanged("TXSCHSRC")
			End If
		End Set
	End Property
	
	''' <summary>
	''' BSIVCTTL is a TinyInt; any Byte value is accepted.
	''' </summary>
	<Column(Storage:="_BSIVCTTL", DbType:="TinyInt NOT NULL")>  _
	Public Property BSIVCTTL() As Byte
		Get
			Return Me._BSIVCTTL
		End Get
		Set
			If ((Me._BSIVCTTL = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._BSIVCTTL = value
				Me.SendPropertyChanged("BSIVCTTL")
			End If
		End Set
	End Property
	
	''' <summary>
	''' FRTSCHID is a Char(15) code, separate from TAXSCHID and MSCSCHID.
	''' </summary>
	<Column(Storage:="_FRTSCHID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property FRTSCHID() As String
		Get
			Return Me._FRTSCHID
		End Get
		Set
			If (String.Equals(Me._FRTSCHID, value) = false) Then
				Me.SendPropertyChanging
				Me._FRTSCHID = value
				Me.SendPropertyChanged("FRTSCHID")
			End If
		End Set
	End Property
	
	''' <summary>
	''' FRTTXAMT is a stored Decimal(19,5) value; no tax is computed in this class.
	''' </summary>
	<Column(Storage:="_FRTTXAMT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property FRTTXAMT() As Decimal
		Get
			Return Me._FRTTXAMT
		End Get
		Set
			If ((Me._FRTTXAMT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._FRTTXAMT = value
				Me.SendPropertyChanged("FRTTXAMT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ORFRTTAX is independent of FRTTXAMT.
	''' </summary>
	<Column(Storage:="_ORFRTTAX", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ORFRTTAX() As Decimal
		Get
			Return Me._ORFRTTAX
		End Get
		Set
			If ((Me._ORFRTTAX = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORFRTTAX = value
				Me.SendPropertyChanged("ORFRTTAX")
			End If
		End Set
	End Property
	
	''' <summary>
	''' FRGTTXBL is a SmallInt column with no range check beyond Short's.
	''' </summary>
	<Column(Storage:="_FRGTTXBL", DbType:="SmallInt NOT NULL")>  _
	Public Property FRGTTXBL() As Short
		Get
			Return Me._FRGTTXBL
		End Get
		Set
			If ((Me._FRGTTXBL = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._FRGTTXBL = value
				Me.SendPropertyChanged("FRGTTXBL")
			End If
		End Set
	End Property
	
	''' <summary>
	''' MSCSCHID is a Char(15) code held in its own field.
	''' </summary>
	<Column(Storage:="_MSCSCHID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property MSCSCHID() As String
		Get
			Return Me._MSCSCHID
		End Get
		Set
			If (String.Equals(Me._MSCSCHID, value) = false) Then
				Me.SendPropertyChanging
				Me._MSCSCHID = value
				Me.SendPropertyChanged("MSCSCHID")
			End If
		End Set
	End Property
	
	''' <summary>
	''' MSCTXAMT uses the same Decimal(19,5) mapping as the other amounts.
	''' </summary>
	<Column(Storage:="_MSCTXAMT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property MSCTXAMT() As Decimal
		Get
			Return Me._MSCTXAMT
		End Get
		Set
			If ((Me._MSCTXAMT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._MSCTXAMT = value
				Me.SendPropertyChanged("MSCTXAMT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ORMSCTAX is independent of MSCTXAMT.
	''' </summary>
	<Column(Storage:="_ORMSCTAX", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ORMSCTAX() As Decimal
		Get
			Return Me._ORMSCTAX
		End Get
		Set
			If ((Me._ORMSCTAX = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORMSCTAX = value
				Me.SendPropertyChanged("ORMSCTAX")
			End If
		End Set
	End Property
	
	''' <summary>
	''' MISCTXBL is a SmallInt column set independently of FRGTTXBL.
	''' </summary>
	<Column(Storage:="_MISCTXBL", DbType:="SmallInt NOT NULL")>  _
	Public Property MISCTXBL() As Short
		Get
			Return Me._MISCTXBL
		End Get
		Set
			If ((Me._MISCTXBL = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._MISCTXBL = value
				Me.SendPropertyChanged("MISCTXBL")
			End If
		End Set
	End Property
	
	''' <summary>
	''' BKTFRTAM through OBTAXAMT are further Decimal(19,5) columns, each stored and notified on its
	''' own.
	''' </summary>
	<Column(Storage:="_BKTFRTAM", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property BKTFRTAM() As Decimal
		Get
			Return Me._BKTFRTAM
		End Get
		Set
			If ((Me._BKTFRTAM = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._BKTFRTAM = value
				Me.SendPropertyChanged("BKTFRTAM")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ORBKTFRT is separate from BKTFRTAM.
	''' </summary>
	<Column(Storage:="_ORBKTFRT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ORBKTFRT() As Decimal
		Get
			Return Me._ORBKTFRT
		End Get
		Set
			If ((Me._ORBKTFRT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORBKTFRT = value
				Me.SendPropertyChanged("ORBKTFRT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' BKTMSCAM follows the same mapping.
	''' </summary>
	<Column(Storage:="_BKTMSCAM", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property BKTMSCAM() As Decimal
		Get
			Return Me._BKTMSCAM
		End Get
		Set
			If ((Me._BKTMSCAM = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._BKTMSCAM = value
				Me.SendPropertyChanged("BKTMSCAM")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ORBKTMSC is independent of BKTMSCAM.
	''' </summary>
	<Column(Storage:="_ORBKTMSC", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ORBKTMSC() As Decimal
		Get
			Return Me._ORBKTMSC
		End Get
		Set
			If ((Me._ORBKTMSC = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORBKTMSC = value
				Me.SendPropertyChanged("ORBKTMSC")
			End If
		End Set
	End Property
	
	''' <summary>
	''' BCKTXAMT is a Decimal(19,5) column not derived from the other tax amounts.
	''' </summary>
	<Column(Storage:="_BCKTXAMT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property BCKTXAMT() As Decimal
		Get
			Return Me._BCKTXAMT
		End Get
		Set
			If ((Me._BCKTXAMT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._BCKTXAMT = value
				Me.SendPropertyChanged("BCKTXAMT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' OBTAXAMT has its own field and event.
	''' </summary>
	<Column(Storage:="_OBTAXAMT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property OBTAXAMT() As Decimal
		Get
			Return Me._OBTAXAMT
		End Get
		Set
			If ((Me._OBTAXAMT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._OBTAXAMT = value
				Me.SendPropertyChanged("OBTAXAMT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' TXBTXAMT is stored as given and is not checked against SUBTOTAL or any other amount.
	''' </summary>
	<Column(Storage:="_TXBTXAMT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property TXBTXAMT() As Decimal
		Get
			Return Me._TXBTXAMT
		End Get
		Set
			If ((Me._TXBTXAMT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._TXBTXAMT = value
				Me.SendPropertyChanged("TXBTXAMT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' OTAXTAMT is independent of TXBTXAMT.
	''' </summary>
	<Column(Storage:="_OTAXTAMT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property OTAXTAMT() As Decimal
		Get
			Return Me._OTAXTAMT
		End Get
		Set
			If ((Me._OTAXTAMT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._OTAXTAMT = value
				Me.SendPropertyChanged("OTAXTAMT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' TAXAMNT is not recalculated from FRTTXAMT, MSCTXAMT or any other tax column; each is stored
	''' separately.
	''' </summary>
	<Column(Storage:="_TAXAMNT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property TAXAMNT() As Decimal
		Get
			Return Me._TAXAMNT
		End Get
		Set
			If ((Me._TAXAMNT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._TAXAMNT = value
				Me.SendPropertyChanged("TAXAMNT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ORTAXAMT is separate from TAXAMNT.
	''' </summary>
	<Column(Storage:="_ORTAXAMT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ORTAXAMT() As Decimal
		Get
			Return Me._ORTAXAMT
		End Get
		Set
			If ((Me._ORTAXAMT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORTAXAMT = value
				Me.SendPropertyChanged("ORTAXAMT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ECTRX is a TinyInt column stored as Byte.
	''' </summary>
	<Column(Storage:="_ECTRX", DbType:="TinyInt NOT NULL")>  _
	Public Property ECTRX() As Byte
		Get
			Return Me._ECTRX
		End Get
		Set
			If ((Me._ECTRX = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ECTRX = value
				Me.SendPropertyChanged("ECTRX")
			End If
		End Set
	End Property
	
	''' <summary>
	''' DOCAMNT is stored as given. Nothing here checks that it equals any sum of the other amounts,
	''' so callers changing components must also set it if they rely on such a total.
	''' </summary>
	<Column(Storage:="_DOCAMNT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property DOCAMNT() As Decimal
		Get
			Return Me._DOCAMNT
		End Get
		Set
			' Only a numeric difference raises events; 100D replacing 100.00000D is not a change.
			If ((Me._DOCAMNT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DOCAMNT = value
				Me.SendPropertyChanged("DOCAMNT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ORDOCAMT is independent of DOCAMNT.
	''' </summary>
	<Column(Storage:="_ORDOCAMT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ORDOCAMT() As Decimal
		Get
			Return Me._ORDOCAMT
		End Get
		Set
			If ((Me._ORDOCAMT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORDOCAMT = value
				Me.SendPropertyChanged("ORDOCAMT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' PYMTRCVD is a Decimal(19,5) column with the default concurrency check.
	''' </summary>
	<Column(Storage:="_PYMTRCVD", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property PYMTRCVD() As Decimal
		Get
			Return Me._PYMTRCVD
		End Get
		Set
			If ((Me._PYMTRCVD = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._PYMTRCVD = value
				Me.SendPropertyChanged("PYMTRCVD")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ORPMTRVD is separate from PYMTRCVD.
	''' </summary>
	<Column(Storage:="_ORPMTRVD", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ORPMTRVD() As Decimal
		Get
			Return Me._ORPMTRVD
		End Get
		Set
			If ((Me._ORPMTRVD = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORPMTRVD = value
				Me.SendPropertyChanged("ORPMTRVD")
			End If
		End Set
	End Property
	
	''' <summary>
	''' DEPRECVD follows the same mapping.
	''' </summary>
	<Column(Storage:="_DEPRECVD", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property DEPRECVD() As Decimal
		Get
			Return Me._DEPRECVD
		End Get
		Set
			If ((Me._DEPRECVD = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DEPRECVD = value
				Me.SendPropertyChanged("DEPRECVD")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ORDEPRVD is independent of DEPRECVD.
	''' </summary>
	<Column(Storage:="_ORDEPRVD", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ORDEPRVD() As Decimal
		Get
			Return Me._ORDEPRVD
		End Get
		Set
			If ((Me._ORDEPRVD = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORDEPRVD = value
				Me.SendPropertyChanged("ORDEPRVD")
			End If
		End Set
	End Property
	
	''' <summary>
	''' CODAMNT is a Decimal(19,5) column.
	''' </summary>
	<Column(Storage:="_CODAMNT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property CODAMNT() As Decimal
		Get
			Return Me._CODAMNT
		End Get
		Set
			If ((Me._CODAMNT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._CODAMNT = value
				Me.SendPropertyChanged("CODAMNT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ORCODAMT is separate from CODAMNT.
	''' </summary>
	<Column(Storage:="_ORCODAMT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ORCODAMT() As Decimal
		Get
			Return Me._ORCODAMT
		End Get
		Set
			If ((Me._ORCODAMT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORCODAMT = value
				Me.SendPropertyChanged("ORCODAMT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ACCTAMNT is stored as given, with no derived calculation.
	''' </summary>
	<Column(Storage:="_ACCTAMNT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ACCTAMNT() As Decimal
		Get
			Return Me._ACCTAMNT
		End Get
		Set
			If ((Me._ACCTAMNT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ACCTAMNT = value
				Me.SendPropertyChanged("ACCTAMNT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ORACTAMT is independent of ACCTAMNT.
	''' </summary>
	<Column(Storage:="_ORACTAMT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property ORACTAMT() As Decimal
		Get
			Return Me._ORACTAMT
		End Get
		Set
			If ((Me._ORACTAMT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ORACTAMT = value
				Me.SendPropertyChanged("ORACTAMT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' SALSTERR is a Char(15) code, padded on read.
	''' </summary>
	<Column(Storage:="_SALSTERR", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property SALSTERR() As String
		Get
			Return Me._SALSTERR
		End Get
		Set
			If (String.Equals(Me._SALSTERR, value) = false) Then
				Me.SendPropertyChanging
				Me._SALSTERR = value
				Me.SendPropertyChanged("SALSTERR")
			End If
		End Set
	End Property
	
	''' <summary>
	''' SLPRSNID is a Char(15) code, separate from SALSTERR.
	''' </summary>
	<Column(Storage:="_SLPRSNID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property SLPRSNID() As String
		Get
			Return Me._SLPRSNID
		End Get
		Set
			If (String.Equals(Me._SLPRSNID, value) = false) Then
				Me.SendPropertyChanging
				Me._SLPRSNID = value
				Me.SendPropertyChanged("SLPRSNID")
			End If
		End Set
	End Property
	
	''' <summary>
	''' UPSZONE is Char(3), the narrowest string column, so values longer than three characters do
	''' not fit when submitted.
	''' </summary>
	<Column(Storage:="_UPSZONE", DbType:="Char(3) NOT NULL", CanBeNull:=false)>  _
	Public Property UPSZONE() As String
		Get
			Return Me._UPSZONE
		End Get
		Set
			If (String.Equals(Me._UPSZONE, value) = false) Then
				Me.SendPropertyChanging
				Me._UPSZONE = value
				Me.SendPropertyChanged("UPSZONE")
			End If
		End Set
	End Property
	
	''' <summary>
	''' TIMESPRT is a SmallInt count stored as Short; the class never increments it.
	''' </summary>
	<Column(Storage:="_TIMESPRT", DbType:="SmallInt NOT NULL")>  _
	Public Property TIMESPRT() As Short
		Get
			Return Me._TIMESPRT
		End Get
		Set
			If ((Me._TIMESPRT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._TIMESPRT = value
				Me.SendPropertyChanged("TIMESPRT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' PSTGSTUS is a SmallInt value with no meaning assigned in this class.
	''' </summary>
	<Column(Storage:="_PSTGSTUS", DbType:="SmallInt NOT NULL")>  _
	Public Property PSTGSTUS() As Short
		Get
			Return Me._PSTGSTUS
		End Get
		Set
			If ((Me._PSTGSTUS = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._PSTGSTUS = value
				Me.SendPropertyChanged("PSTGSTUS")
			End If
		End Set
	End Property
	
	''' <summary>
	''' VOIDSTTS is a SmallInt column set independently of PSTGSTUS.
	''' </summary>
	<Column(Storage:="_VOIDSTTS", DbType:="SmallInt NOT NULL")>  _
	Public Property VOIDSTTS() As Short
		Get
			Return Me._VOIDSTTS
		End Get
		Set
			If ((Me._VOIDSTTS = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._VOIDSTTS = value
				Me.SendPropertyChanged("VOIDSTTS")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ALLOCABY is a SmallInt column.
	''' </summary>
	<Column(Storage:="_ALLOCABY", DbType:="SmallInt NOT NULL")>  _
	Public Property ALLOCABY() As Short
		Get
			Return Me._ALLOCABY
		End Get
		Set
			If ((Me._ALLOCABY = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ALLOCABY = value
				Me.SendPropertyChanged("ALLOCABY")
			End If
		End Set
	End Property
	
	''' <summary>
	''' NOTEINDX is mapped as Decimal(19,5) even though its name suggests an index. The setter still
	''' uses Decimal equality, so 1D and 1.00000D match.
	''' </summary>
	<Column(Storage:="_NOTEINDX", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property NOTEINDX() As Decimal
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
	''' CURNCYID is a Char(15) code compared case-sensitively.
	''' </summary>
	<Column(Storage:="_CURNCYID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property CURNCYID() As String
		Get
			Return Me._CURNCYID
		End Get
		Set
			If (String.Equals(Me._CURNCYID, value) = false) Then
				Me.SendPropertyChanging
				Me._CURNCYID = value
				Me.SendPropertyChanged("CURNCYID")
			End If
		End Set
	End Property
	
	''' <summary>
	''' CURRNIDX is a SmallInt set independently of CURNCYID; the class does not keep the two in
	''' step.
	''' </summary>
	<Column(Storage:="_CURRNIDX", DbType:="SmallInt NOT NULL")>  _
	Public Property CURRNIDX() As Short
		Get
			Return Me._CURRNIDX
		End Get
		Set
			If ((Me._CURRNIDX = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._CURRNIDX = value
				Me.SendPropertyChanged("CURRNIDX")
			End If
		End Set
	End Property
	
	''' <summary>
	''' RATETPID is a Char(15) code.
	''' </summary>
	<Column(Storage:="_RATETPID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property RATETPID() As String
		Get
			Return Me._RATETPID
		End Get
		Set
			If (String.Equals(Me._RATETPID, value) = false) Then
				Me.SendPropertyChanging
				Me._RATETPID = value
				Me.SendPropertyChanged("RATETPID")
			End If
		End Set
	End Property
	
	''' <summary>
	''' EXGTBLID is a Char(15) code, separate from RATETPID.
	''' </summary>
	<Column(Storage:="_EXGTBLID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property EXGTBLID() As String
		Get
			Return Me._EXGTBLID
		End Get
		Set
			If (String.Equals(Me._EXGTBLID, value) = false) Then
				Me.SendPropertyChanging
				Me._EXGTBLID = value
				Me.SendPropertyChanged("EXGTBLID")
			End If
		End Set
	End Property
	
	''' <summary>
	''' Decimal(19,7) allows 12 digits before the point and 7 after, so a value such as 1.2345678
	''' fits exactly where Decimal(19,5) columns could not hold all its digits.
	''' </summary>
	<Column(Storage:="_XCHGRATE", DbType:="Decimal(19,7) NOT NULL")>  _
	Public Property XCHGRATE() As Decimal
		Get
			Return Me._XCHGRATE
		End Get
		Set
			' Equality ignores scale here too, so 1.5D and 1.5000000D do not count as a change.
			If ((Me._XCHGRATE = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._XCHGRATE = value
				Me.SendPropertyChanged("XCHGRATE")
			End If
		End Set
	End Property
	
	''' <summary>
	''' DENXRATE uses the same Decimal(19,7) mapping and is not derived from XCHGRATE.
	''' </summary>
	<Column(Storage:="_DENXRATE", DbType:="Decimal(19,7) NOT NULL")>  _
	Public Property DENXRATE() As Decimal
		Get
			Return Me._DENXRATE
		End Get
		Set
			If ((Me._DENXRATE = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DENXRATE = value
				Me.SendPropertyChanged("DENXRATE")
			End If
		End Set
	End Property
	
	''' <summary>
	''' EXCHDATE follows the same DateTime rules as the other date columns.
	''' </summary>
	<Column(Storage:="_EXCHDATE", DbType:="DateTime NOT NULL")>  _
	Public Property EXCHDATE() As Date
		Get
			Return Me._EXCHDATE
		End Get
		Set
			If ((Me._EXCHDATE = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._EXCHDATE = value
				Me.SendPropertyChanged("EXCHDATE")
			End If
		End Set
	End Property
	
	''' <summary>
	''' TIME1 is a full DateTime column mapped to Date, so its date part is stored along with the
	''' time.
	''' </summary>
	<Column(Storage:="_TIME1", DbType:="DateTime NOT NULL")>  _
	Public Property TIME1() As Date
		Get
			Return Me._TIME1
		End Get
		Set
			If ((Me._TIME1 = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._TIME1 = value
				Me.SendPropertyChanged("TIME1")
			End If
		End Set
	End Property
	
	''' <summary>
	''' RTCLCMTD is a SmallInt column.
	''' </summary>
	<Column(Storage:="_RTCLCMTD", DbType:="SmallInt NOT NULL")>  _
	Public Property RTCLCMTD() As Short
		Get
			Return Me._RTCLCMTD
		End Get
		Set
			If ((Me._RTCLCMTD = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._RTCLCMTD = value
				Me.SendPropertyChanged("RTCLCMTD")
			End If
		End Set
	End Property
	
	''' <summary>
	''' MCTRXSTT is a SmallInt column set independently.
	''' </summary>
	<Column(Storage:="_MCTRXSTT", DbType:="SmallInt NOT NULL")>  _
	Public Property MCTRXSTT() As Short
		Get
			Return Me._MCTRXSTT
		End Get
		Set
			If ((Me._MCTRXSTT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._MCTRXSTT = value
				Me.SendPropertyChanged("MCTRXSTT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' TRXSORCE is Char(13), a width used by no other column here.
	''' </summary>
	<Column(Storage:="_TRXSORCE", DbType:="Char(13) NOT NULL", CanBeNull:=false)>  _
	Public Property TRXSORCE() As String
		Get
			Return Me._TRXSORCE
		End Get
		Set
			If (String.Equals(Me._TRXSORCE, value) = false) Then
				Me.SendPropertyChanging
				Me._TRXSORCE = value
				Me.SendPropertyChanged("TRXSORCE")
			End If
		End Set
	End Property
	
	''' <summary>
	''' UpdateCheck.Never leaves this column out of the optimistic-concurrency WHERE clause. A
	''' different value written by another process between loading and SubmitChanges causes no
	''' conflict, and the new value overwrites it.
	''' </summary>
	<Column(Storage:="_SOPHDRE1", DbType:="Binary(4) NOT NULL", CanBeNull:=false, UpdateCheck:=UpdateCheck.Never)>  _
	Public Property SOPHDRE1() As Binary
		Get
			' Binary wraps a byte array; Binary(4) columns read back with four bytes.
			Return Me._SOPHDRE1
		End Get
		Set
			' Object.Equals returns True for the same reference or both Nothing and otherwise
			' calls Binary's Equals, which compares the bytes. A new Binary with the same four
			' bytes therefore raises no events.
			If (Object.Equals(Me._SOPHDRE1, value) = false) Then
				Me.SendPropertyChanging
				Me._SOPHDRE1 = value
				Me.SendPropertyChanged("SOPHDRE1")
			End If
		End Set
	End Property
	
	''' <summary>
	''' SOPHDRE2 uses the same Binary(4) mapping and is likewise excluded from the concurrency
	''' check.
	''' </summary>
	<Column(Storage:="_SOPHDRE2", DbType:="Binary(4) NOT NULL", CanBeNull:=false, UpdateCheck:=UpdateCheck.Never)>  _
	Public Property SOPHDRE2() As Binary
		Get
			Return Me._SOPHDRE2
		End Get
		Set
			If (Object.Equals(Me._SOPHDRE2, value) = false) Then
				Me.SendPropertyChanging
				Me._SOPHDRE2 = value
				Me.SendPropertyChanged("SOPHDRE2")
			End If
		End Set
	End Property
	
	''' <summary>
	''' SOPLNERR is a Binary(4) column excluded from the update check like the other Binary columns.
	''' </summary>
	<Column(Storage:="_SOPLNERR", DbType:="Binary(4) NOT NULL", CanBeNull:=false, UpdateCheck:=UpdateCheck.Never)>  _
	Public Property SOPLNERR() As Binary
		Get
			Return Me._SOPLNERR
		End Get
		Set
			If (Object.Equals(Me._SOPLNERR, value) = false) Then
				Me.SendPropertyChanging
				Me._SOPLNERR = value
				Me.SendPropertyChanged("SOPLNERR")
			End If
		End Set
	End Property
	
	''' <summary>
	''' SOPHDRFL is the last of the Binary(4) columns with UpdateCheck.Never.
	''' </summary>
	<Column(Storage:="_SOPHDRFL", DbType:="Binary(4) NOT NULL", CanBeNull:=false, UpdateCheck:=UpdateCheck.Never)>  _
	Public Property SOPHDRFL() As Binary
		Get
			Return Me._SOPHDRFL
		End Get
		Set
			' Replacing the value with Nothing counts as a change whenever the field currently
			' holds bytes.
			If (Object.Equals(Me._SOPHDRFL, value) = false) Then
				Me.SendPropertyChanging
				Me._SOPHDRFL = value
				Me.SendPropertyChanged("SOPHDRFL")
			End If
		End Set
	End Property
	
	''' <summary>
	''' COMMNTID is a Char(15) code.
	''' </summary>
	<Column(Storage:="_COMMNTID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property COMMNTID() As String
		Get
			Return Me._COMMNTID
		End Get
		Set
			If (String.Equals(Me._COMMNTID, value) = false) Then
				Me.SendPropertyChanging
				Me._COMMNTID = value
				Me.SendPropertyChanged("COMMNTID")
			End If
		End Set
	End Property
	
	''' <summary>
	''' REFRENCE is Char(31), padded to 31 characters on read.
	''' </summary>
	<Column(Storage:="_REFRENCE", DbType:="Char(31) NOT NULL", CanBeNull:=false)>  _
	Public Property REFRENCE() As String
		Get
			Return Me._REFRENCE
		End Get
		Set
			If (String.Equals(Me._REFRENCE, value) = false) Then
				Me.SendPropertyChanging
				Me._REFRENCE = value
				Me.SendPropertyChanged("REFRENCE")
			End If
		End Set
	End Property
	
	''' <summary>
	''' POSTEDDT follows the same DateTime rules as the other dates.
	''' </summary>
	<Column(Storage:="_POSTEDDT", DbType:="DateTime NOT NULL")>  _
	Public Property POSTEDDT() As Date
		Get
			Return Me._POSTEDDT
		End Get
		Set
			If ((Me._POSTEDDT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._POSTEDDT = value
				Me.SendPropertyChanged("POSTEDDT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' PTDUSRID is a Char(15) column.
	''' </summary>
	<Column(Storage:="_PTDUSRID", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property PTDUSRID() As String
		Get
			Return Me._PTDUSRID
		End Get
		Set
			If (String.Equals(Me._PTDUSRID, value) = false) Then
				Me.SendPropertyChanging
				Me._PTDUSRID = value
				Me.SendPropertyChanged("PTDUSRID")
			End If
		End Set
	End Property
	
	''' <summary>
	''' USER2ENT is a Char(15) column separate from PTDUSRID.
	''' </summary>
	<Column(Storage:="_USER2ENT", DbType:="Char(15) NOT NULL", CanBeNull:=false)>  _
	Public Property USER2ENT() As String
		Get
			Return Me._USER2ENT
		End Get
		Set
			If (String.Equals(Me._USER2ENT, value) = false) Then
				Me.SendPropertyChanging
				Me._USER2ENT = value
				Me.SendPropertyChanged("USER2ENT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' CREATDDT is not filled in automatically; a new object sends Date.MinValue unless the caller
	''' sets it.
	''' </summary>
	<Column(Storage:="_CREATDDT", DbType:="DateTime NOT NULL")>  _
	Public Property CREATDDT() As Date
		Get
			Return Me._CREATDDT
		End Get
		Set
			If ((Me._CREATDDT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._CREATDDT = value
				Me.SendPropertyChanged("CREATDDT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' MODIFDT is not updated by the setters; changing other properties leaves it as it was.
	''' </summary>
	<Column(Storage:="_MODIFDT", DbType:="DateTime NOT NULL")>  _
	Public Property MODIFDT() As Date
		Get
			Return Me._MODIFDT
		End Get
		Set
			If ((Me._MODIFDT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._MODIFDT = value
				Me.SendPropertyChanged("MODIFDT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' The underscore in Tax_Date appears in the property, the field, Storage and the event literal
	''' alike, and all four must stay in step.
	''' </summary>
	<Column(Storage:="_Tax_Date", DbType:="DateTime NOT NULL")>  _
	Public Property Tax_Date() As Date
		Get
			Return Me._Tax_Date
		End Get
		Set
			If ((Me._Tax_Date = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._Tax_Date = value
				Me.SendPropertyChanged("Tax_Date")
			End If
		End Set
	End Property
	
	''' <summary>
	''' APLYWITH is a TinyInt column stored as Byte.
	''' </summary>
	<Column(Storage:="_APLYWITH", DbType:="TinyInt NOT NULL")>  _
	Public Property APLYWITH() As Byte
		Get
			Return Me._APLYWITH
		End Get
		Set
			If ((Me._APLYWITH = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._APLYWITH = value
				Me.SendPropertyChanged("APLYWITH")
			End If
		End Set
	End Property
	
	''' <summary>
	''' WITHHAMT is a Decimal(19,5) amount stored as given.
	''' </summary>
	<Column(Storage:="_WITHHAMT", DbType:="Decimal(19,5) NOT NULL")>  _
	Public Property WITHHAMT() As Decimal
		Get
			Return Me._WITHHAMT
		End Get
		Set
			If ((Me._WITHHAMT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._WITHHAMT = value
				Me.SendPropertyChanged("WITHHAMT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' SHPPGDOC is a TinyInt column.
	''' </summary>
	<Column(Storage:="_SHPPGDOC", DbType:="TinyInt NOT NULL")>  _
	Public Property SHPPGDOC() As Byte
		Get
			Return Me._SHPPGDOC
		End Get
		Set
			If ((Me._SHPPGDOC = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._SHPPGDOC = value
				Me.SendPropertyChanged("SHPPGDOC")
			End If
		End Set
	End Property
	
	''' <summary>
	''' CORRCTN is a TinyInt column set independently.
	''' </summary>
	<Column(Storage:="_CORRCTN", DbType:="TinyInt NOT NULL")>  _
	Public Property CORRCTN() As Byte
		Get
			Return Me._CORRCTN
		End Get
		Set
			If ((Me._CORRCTN = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._CORRCTN = value
				Me.SendPropertyChanged("CORRCTN")
			End If
		End Set
	End Property
	
	''' <summary>
	''' SIMPLIFD is a TinyInt column.
	''' </summary>
	<Column(Storage:="_SIMPLIFD", DbType:="TinyInt NOT NULL")>  _
	Public Property SIMPLIFD() As Byte
		Get
			Return Me._SIMPLIFD
		End Get
		Set
			If ((Me._SIMPLIFD = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._SIMPLIFD = value
				Me.SendPropertyChanged("SIMPLIFD")
			End If
		End Set
	End Property
	
	''' <summary>
	''' DOCNCORR is Char(21), the same width as SOPNUMBE, but it is not part of the key.
	''' </summary>
	<Column(Storage:="_DOCNCORR", DbType:="Char(21) NOT NULL", CanBeNull:=false)>  _
	Public Property DOCNCORR() As String
		Get
			Return Me._DOCNCORR
		End Get
		Set
			If (String.Equals(Me._DOCNCORR, value) = false) Then
				Me.SendPropertyChanging
				Me._DOCNCORR = value
				Me.SendPropertyChanged("DOCNCORR")
			End If
		End Set
	End Property
	
	''' <summary>
	''' SEQNCORR is a SmallInt column.
	''' </summary>
	<Column(Storage:="_SEQNCORR", DbType:="SmallInt NOT NULL")>  _
	Public Property SEQNCORR() As Short
		Get
			Return Me._SEQNCORR
		End Get
		Set
			If ((Me._SEQNCORR = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._SEQNCORR = value
				Me.SendPropertyChanged("SEQNCORR")
			End If
		End Set
	End Property
	
	''' <summary>
	''' SALEDATE follows the DateTime rules of the other dates.
	''' </summary>
	<Column(Storage:="_SALEDATE", DbType:="DateTime NOT NULL")>  _
	Public Property SALEDATE() As Date
		Get
			Return Me._SALEDATE
		End Get
		Set
			If ((Me._SALEDATE = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._SALEDATE = value
				Me.SendPropertyChanged("SALEDATE")
			End If
		End Set
	End Property
	
	''' <summary>
	''' EXCEPTIONALDEMAND is a TinyInt column stored as Byte.
	''' </summary>
	<Column(Storage:="_EXCEPTIONALDEMAND", DbType:="TinyInt NOT NULL")>  _
	Public Property EXCEPTIONALDEMAND() As Byte
		Get
			Return Me._EXCEPTIONALDEMAND
		End Get
		Set
			If ((Me._EXCEPTIONALDEMAND = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._EXCEPTIONALDEMAND = value
				Me.SendPropertyChanged("EXCEPTIONALDEMAND")
			End If
		End Set
	End Property
	
	''' <summary>
	''' Flags is a single SmallInt. The class defines no bit values, so callers must combine and
	''' test bits themselves and assign the whole Short.
	''' </summary>
	<Column(Storage:="_Flags", DbType:="SmallInt NOT NULL")>  _
	Public Property Flags() As Short
		Get
			Return Me._Flags
		End Get
		Set
			' A change to any bit makes the Short differ, raising events for Flags as a whole.
			If ((Me._Flags = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._Flags = value
				Me.SendPropertyChanged("Flags")
			End If
		End Set
	End Property
	
	''' <summary>
	''' SOPSTATUS is a SmallInt column with no meaning assigned here.
	''' </summary>
	<Column(Storage:="_SOPSTATUS", DbType:="SmallInt NOT NULL")>  _
	Public Property SOPSTATUS() As Short
		Get
			Return Me._SOPSTATUS
		End Get
		Set
			If ((Me._SOPSTATUS = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._SOPSTATUS = value
				Me.SendPropertyChanged("SOPSTATUS")
			End If
		End Set
	End Property
	
	''' <summary>
	''' SHIPCOMPLETE is a TinyInt column.
	''' </summary>
	<Column(Storage:="_SHIPCOMPLETE", DbType:="TinyInt NOT NULL")>  _
	Public Property SHIPCOMPLETE() As Byte
		Get
			Return Me._SHIPCOMPLETE
		End Get
		Set
			If ((Me._SHIPCOMPLETE = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._SHIPCOMPLETE = value
				Me.SendPropertyChanged("SHIPCOMPLETE")
			End If
		End Set
	End Property
	
	''' <summary>
	''' DIRECTDEBIT is a TinyInt column.
	''' </summary>
	<Column(Storage:="_DIRECTDEBIT", DbType:="TinyInt NOT NULL")>  _
	Public Property DIRECTDEBIT() As Byte
		Get
			Return Me._DIRECTDEBIT
		End Get
		Set
			If ((Me._DIRECTDEBIT = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DIRECTDEBIT = value
				Me.SendPropertyChanged("DIRECTDEBIT")
			End If
		End Set
	End Property
	
	''' <summary>
	''' The four Workflow columns are separate SmallInt values, each notified under its full
	''' mixed-case name.
	''' </summary>
	<Column(Storage:="_WorkflowApprStatCreditLm", DbType:="SmallInt NOT NULL")>  _
	Public Property WorkflowApprStatCreditLm() As Short
		Get
			Return Me._WorkflowApprStatCreditLm
		End Get
		Set
			If ((Me._WorkflowApprStatCreditLm = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._WorkflowApprStatCreditLm = value
				Me.SendPropertyChanged("WorkflowApprStatCreditLm")
			End If
		End Set
	End Property
	
	''' <summary>
	''' WorkflowPriorityCreditLm is independent of WorkflowApprStatCreditLm.
	''' </summary>
	<Column(Storage:="_WorkflowPriorityCreditLm", DbType:="SmallInt NOT NULL")>  _
	Public Property WorkflowPriorityCreditLm() As Short
		Get
			Return Me._WorkflowPriorityCreditLm
		End Get
		Set
			If ((Me._WorkflowPriorityCreditLm = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._WorkflowPriorityCreditLm = value
				Me.SendPropertyChanged("WorkflowPriorityCreditLm")
			End If
		End Set
	End Property
	
	''' <summary>
	''' WorkflowApprStatusQuote follows the same SmallInt mapping.
	''' </summary>
	<Column(Storage:="_WorkflowApprStatusQuote", DbType:="SmallInt NOT NULL")>  _
	Public Property WorkflowApprStatusQuote() As Short
		Get
			Return Me._WorkflowApprStatusQuote
		End Get
		Set
			If ((Me._WorkflowApprStatusQuote = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._WorkflowApprStatusQuote = value
				Me.SendPropertyChanged("WorkflowApprStatusQuote")
			End If
		End Set
	End Property
	
	''' <summary>
	''' WorkflowPriorityQuote is independent of WorkflowApprStatusQuote.
	''' </summary>
	<Column(Storage:="_WorkflowPriorityQuote", DbType:="SmallInt NOT NULL")>  _
	Public Property WorkflowPriorityQuote() As Short
		Get
			Return Me._WorkflowPriorityQuote
		End Get
		Set
			If ((Me._WorkflowPriorityQuote = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._WorkflowPriorityQuote = value
				Me.SendPropertyChanged("WorkflowPriorityQuote")
			End If
		End Set
	End Property
	
	''' <summary>
	''' ContractExchangeRateStat is a SmallInt column.
	''' </summary>
	<Column(Storage:="_ContractExchangeRateStat", DbType:="SmallInt NOT NULL")>  _
	Public Property ContractExchangeRateStat() As Short
		Get
			Return Me._ContractExchangeRateStat
		End Get
		Set
			If ((Me._ContractExchangeRateStat = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._ContractExchangeRateStat = value
				Me.SendPropertyChanged("ContractExchangeRateStat")
			End If
		End Set
	End Property
	
	''' <summary>
	''' DEX_ROW_TS is not marked IsVersion or database-generated, so LINQ to SQL sends the field's
	''' value on insert and compares it in the update check like any other column.
	''' </summary>
	<Column(Storage:="_DEX_ROW_TS", DbType:="DateTime NOT NULL")>  _
	Public Property DEX_ROW_TS() As Date
		Get
			Return Me._DEX_ROW_TS
		End Get
		Set
			If ((Me._DEX_ROW_TS = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DEX_ROW_TS = value
				Me.SendPropertyChanged("DEX_ROW_TS")
			End If
		End Set
	End Property
	
	''' <summary>
	''' With IsDbGenerated on an IDENTITY column, inserts leave this column out and the database
	''' assigns the number. AutoSync.Always makes LINQ to SQL read the value back after each insert
	''' and update and store it through Storage, bypassing this setter.
	''' </summary>
	<Column(Storage:="_DEX_ROW_ID", AutoSync:=AutoSync.Always, DbType:="Int NOT NULL IDENTITY", IsDbGenerated:=true)>  _
	Public Property DEX_ROW_ID() As Integer
		Get
			Return Me._DEX_ROW_ID
		End Get
		Set
			' A value assigned before insert is not sent, because IsDbGenerated members are
			' excluded from the INSERT.
			If ((Me._DEX_ROW_ID = value)  _
						= false) Then
				Me.SendPropertyChanging
				Me._DEX_ROW_ID = value
				Me.SendPropertyChanged("DEX_ROW_ID")
			End If
		End Set
	End Property
	
	''' <summary>
	''' VB declares a hidden PropertyChangingEvent delegate field for this event, which
	''' SendPropertyChanging tests for subscribers.
	''' </summary>
	Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging
	
	''' <summary>
	''' The hidden PropertyChangedEvent field backs this event the same way.
	''' </summary>
	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
	
	''' <summary>
	''' Every setter calls this before writing its field. It is Protected Overridable, so a derived
	''' class can change what happens around the notification.
	''' </summary>
	Protected Overridable Sub SendPropertyChanging()
		' The Nothing test skips the raise when no handler is attached, as for an object created
		' with New before any DataContext or binding subscribes.
		If (Not (Me.PropertyChangingEvent) Is Nothing) Then
			' Handlers run on the caller's thread before the setter writes the field. An exception
			' thrown by a handler leaves the old value in place, and no PropertyChanged follows.
			RaiseEvent PropertyChanging(Me, emptyChangingEventArgs)
		End If
	End Sub
	
	''' <summary>
	''' Each setter passes its own name as a literal. Unlike the changing event, this builds a new
	''' PropertyChangedEventArgs per call so each event carries that name.
	''' </summary>
	Protected Overridable Sub SendPropertyChanged(ByVal propertyName As [String])
		' Testing the hidden delegate first avoids allocating the argument object when nobody
		' listens.
		If (Not (Me.PropertyChangedEvent) Is Nothing) Then
			' The field already holds the new value here. An exception from a handler propagates
			' out of the setter but leaves that new value stored.
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End If
	End Sub
End Class
