Option Infer On

Imports System
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq
Imports System.Linq.Expressions
Imports System.Reflection


<Database(Name:="TWO05")>
Partial Public Class CompanyDataDataContext
    Inherits System.Data.Linq.DataContext

    Private Shared mappingSource As MappingSource = New AttributeMappingSource()

#Region "Constants"
    Private Const SEQUENCE_NUMBER As Integer = 16384
    Private Const VERSION_NUMBER As String = "000001"
#End Region

    Public Sub New()
        MyBase.New(My.MySettings.Default.TWO05ConnectionString, mappingSource)
    End Sub

    Public Sub New(ByVal connection As String)
        MyBase.New(connection, mappingSource)
    End Sub

    Public Sub New(ByVal connection As System.Data.IDbConnection)
        MyBase.New(connection, mappingSource)
    End Sub

    Public Sub New(ByVal connection As String, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
        MyBase.New(connection, mappingSource)
    End Sub

    Public Sub New(ByVal connection As System.Data.IDbConnection, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
        MyBase.New(connection, mappingSource)
    End Sub

#Region " TWO_BankRec_Trx_Types"


    Friend ReadOnly Property TWO_BankRec_Trx_Types() As Table(Of TWO_BankRec_Trx_Type)
        Get
            Return Me.GetTable(Of TWO_BankRec_Trx_Type)()
        End Get
    End Property
#End Region

#Region " TWO_Import_MSTR"

    Friend ReadOnly Property TWO_Import_MSTRs() As Table(Of TWO_Import_MSTR)
        Get
            Return Me.GetTable(Of TWO_Import_MSTR)()
        End Get
    End Property

#End Region

#Region " TWO_Virtual_Tables_Field "

    Friend ReadOnly Property TWO_Virtual_Tables_Fields() As Table(Of TWO_Virtual_Tables_Field)
        Get
            Return Me.GetTable(Of TWO_Virtual_Tables_Field)()
        End Get
    End Property

#End Region

#Region " TWO_Virtual_Tables_MSTR "

    Friend ReadOnly Property TWO_Virtual_Tables_MSTRs() As Table(Of TWO_Virtual_Tables_MSTR)
        Get
            Return Me.GetTable(Of TWO_Virtual_Tables_MSTR)()
        End Get
    End Property

#End Region

#Region " TWO_Import_HDR "

    Friend ReadOnly Property TWO_Import_HDRs() As Table(Of TWO_Import_HDR)
        Get
            Return Me.GetTable(Of TWO_Import_HDR)()
        End Get

    End Property

#End Region

#Region " TWO_Tolerances_MSTR "

    Friend ReadOnly Property TWO_Tolerances_MSTRs() As Table(Of TWO_Tolerances_MSTR)
        Get
            Return Me.GetTable(Of TWO_Tolerances_MSTR)()
        End Get

    End Property

#End Region

#Region " TWO_Tolerance_Fields"

    Friend ReadOnly Property TWO_Tolerance_Fields() As Table(Of TWO_Tolerance_Field)
        Get
            Return Me.GetTable(Of TWO_Tolerance_Field)()
        End Get

    End Property

#End Region

#Region " xTWO_BankTrxImports_OPEN "

    Friend ReadOnly Property xTWO_BankTrxImports_OPENs() As Table(Of xTWO_BankTrxImports_OPEN)
        Get
            Return Me.GetTable(Of xTWO_BankTrxImports_OPEN)()
        End Get

    End Property

#End Region

#Region " TWO_BankTrxImports_WORK "

    Friend ReadOnly Property TWO_BankTrxImports_WORKs() As Table(Of TWO_BankTrxImports_WORK)
        Get
            Return Me.GetTable(Of TWO_BankTrxImports_WORK)()
        End Get

    End Property

#End Region

#Region " TWO_BankTrxRec_WORK"

    Friend ReadOnly Property TWO_BankTrxRec_WORKs() As Table(Of TWO_BankTrxRec_WORK)
        Get
            Return Me.GetTable(Of TWO_BankTrxRec_WORK)()
        End Get

    End Property

#End Region

#Region "MC40000"

    Friend ReadOnly Property MC40000s() As Table(Of MC40000)
        Get
            Return Me.GetTable(Of MC40000)()
        End Get
    End Property

#End Region

#Region " TWO_BankTrxRec_HIST"

    Friend ReadOnly Property TWO_BankTrxRec_HISTs() As Table(Of TWO_BankTrxRec_HIST)
        Get
            Return Me.GetTable(Of TWO_BankTrxRec_HIST)()
        End Get

    End Property

#End Region

#Region " TWO_BankTrxMatching_TEMPs"

    Friend ReadOnly Property TWO_BankTrxMatching_TEMPs() As Table(Of TWO_BankTrxMatching_TEMP)
        Get
            Return Me.GetTable(Of TWO_BankTrxMatching_TEMP)()
        End Get

    End Property

#End Region

#Region " TWO_BankTrxImports_HIST"

    Friend ReadOnly Property TWO_BankTrxImports_HISTs() As Table(Of TWO_BankTrxImports_HIST)
        Get
            Return Me.GetTable(Of TWO_BankTrxImports_HIST)()
        End Get

    End Property

#End Region

#Region " TWO_Activity_MSTR"

    Friend ReadOnly Property TWO_Activity_MSTRs() As Table(Of TWO_Activity_MSTR)
        Get
            Return Me.GetTable(Of TWO_Activity_MSTR)()
        End Get

    End Property

#End Region

#Region "TWO03500"

    Friend ReadOnly Property TWO03500s() As Table(Of TWO03500)
        Get
            Return Me.GetTable(Of TWO03500)()
        End Get

    End Property

#End Region

#Region "TWO_Window_Settings_MSTR"

    Friend ReadOnly Property TWO_Window_Settings_MSTRs() As Table(Of TWO_Window_Settings_MSTR)
        Get
            Return Me.GetTable(Of TWO_Window_Settings_MSTR)()
        End Get
    End Property
#End Region

#Region " TWO_Crystal_Reports_MSTR"

    Friend ReadOnly Property TWO_Crystal_Reports_MSTRs() As Table(Of TWO_Crystal_Reports_MSTR)
        Get
            Return Me.GetTable(Of TWO_Crystal_Reports_MSTR)()
        End Get

    End Property

#End Region

#Region " TWO_Crystal_Documents_MSTR"

    Friend ReadOnly Property TWO_Crystal_Documents_MSTRs() As Table(Of TWO_Crystal_Documents_MSTRs)
        Get
            Return Me.GetTable(Of TWO_Crystal_Documents_MSTRs)()
        End Get

    End Property

#End Region

#Region " two_vw_gl_transaction"

    Friend ReadOnly Property two_vw_gl_transactions() As Table(Of two_vw_gl_transaction)
        Get
            Return Me.GetTable(Of two_vw_gl_transaction)()
        End Get

    End Property

#End Region

#Region " CM00100 "

    Public ReadOnly Property CM00100s() As Table(Of CM00100)
        Get
            Return Me.GetTable(Of CM00100)()
        End Get

    End Property

#End Region

#Region " CM20500"

    Public ReadOnly Property CM20500s() As Table(Of CM20500)
        Get
            Return Me.GetTable(Of CM20500)()
        End Get

    End Property

#End Region

#Region " CM20501"

    Public ReadOnly Property CM20501s() As Table(Of CM20501)
        Get
            Return Me.GetTable(Of CM20501)()
        End Get

    End Property

#End Region

#Region " CM00002"

    Public ReadOnly Property CM00002s() As Table(Of CM00002)
        Get
            Return Me.GetTable(Of CM00002)()
        End Get

    End Property

#End Region

#Region " CM20200"

    Public ReadOnly Property CM20200s() As Table(Of CM20200)
        Get
            Return Me.GetTable(Of CM20200)()
        End Get

    End Property

#End Region

#Region " CM40100 "

    Public ReadOnly Property CM40100s() As Table(Of CM40100)
        Get
            Return Me.GetTable(Of CM40100)()
        End Get

    End Property

#End Region

#Region " GL00105"

    Public ReadOnly Property GL00105s() As Table(Of GL00105)
        Get
            Return Me.GetTable(Of GL00105)()
        End Get

    End Property

#End Region

#Region " GL00100 "

    Public ReadOnly Property GL00100s() As Table(Of GL00100)
        Get
            Return Me.GetTable(Of GL00100)()
        End Get

    End Property

#End Region

#Region " CM40101 "

    Public ReadOnly Property CM40101s() As Table(Of CM40101)
        Get
            Return Me.GetTable(Of CM40101)()
        End Get

    End Property

#End Region

#Region " TWO_CrystalDocuments_SETP_2015"

    Public ReadOnly Property TWO_CrystalDocuments_SETP_2015s() As Table(Of TWO_CrystalDocuments_SETP_2015)
        Get
            Return Me.GetTable(Of TWO_CrystalDocuments_SETP_2015)()
        End Get

    End Property

#End Region

#Region " TWO_CrystalDocuments_SETP "

    Public ReadOnly Property TWO_CrystalDocuments_SETPs() As Table(Of TWO_CrystalDocuments_SETP)
        Get
            Return Me.GetTable(Of TWO_CrystalDocuments_SETP)()
        End Get

    End Property

#End Region


    <[Function](Name:="dbo.two_sp_getNextNoteIDX")>
    Friend Function two_sp_getNextNoteIDX(<Parameter(DbType:="Int")> ByVal dbID As Nullable(Of Integer)) As Integer
        Return CType(Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod, MethodInfo), dbID).ReturnValue, Integer)
    End Function
    <[Function](Name:="dbo.two_sp_getNextNoteIDX2")>
    Public Function two_sp_getNextNoteIDX2() As Integer
        Return CType(Me.ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod, MethodInfo)).ReturnValue, Integer)
    End Function

    Public Function existsBankTrxType() As Boolean

        EvtaNex.Logging.Logger.WriteLine($"Starting - {System.Reflection.MethodBase.GetCurrentMethod().Name} Class {System.Reflection.MethodBase.GetCurrentMethod().DeclaringType}")
        If (From r In TWO_BankRec_Trx_Types Select r.TRXTYPESTRING Take 1).Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function existsBankTrxType(ByVal nType As String) As Boolean
        EvtaNex.Logging.Logger.WriteLine($"Starting - {System.Reflection.MethodBase.GetCurrentMethod().Name} Class {System.Reflection.MethodBase.GetCurrentMethod().DeclaringType}")
        If (From r In TWO_BankRec_Trx_Types Where r.TRXTYPESTRING = nType.Trim Select r.TRXTYPESTRING Take 1).Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function existsBankTrxType(ByVal nType As Integer) As Boolean


        If (From r In TWO_BankRec_Trx_Types Where r.CMTrxType = nType Select r.CMTrxType Take 1).Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function getBankTrxType() As IEnumerable(Of TWO_BankRec_Trx_Type)
        Try


            If existsBankTrxType() Then
                Return From r In TWO_BankRec_Trx_Types
            Else
                Throw New DataException("Recordset would result in empty recordset")
            End If

        Catch ex As DataException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function getBankTrxType(ByVal nType As String) As IEnumerable(Of TWO_BankRec_Trx_Type)
        EvtaNex.Logging.Logger.WriteLine($"Starting - {System.Reflection.MethodBase.GetCurrentMethod().Name} Class {System.Reflection.MethodBase.GetCurrentMethod().DeclaringType}")
        Try
            If existsBankTrxType(nType.Trim) Then
                Return From r In TWO_BankRec_Trx_Types Where r.TRXTYPESTRING = nType.Trim
            Else
                Throw New DataException("Recordset would result in empty recordset")
            End If

        Catch ex As DataException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function getBankTrxType(ByVal nType As Integer) As IEnumerable(Of TWO_BankRec_Trx_Type)

        Try
            If existsBankTrxType(nType) Then
                Return From r In TWO_BankRec_Trx_Types Where r.CMTrxType = nType
            Else
                Throw New DataException("Recordset would result in empty recordset")
            End If

        Catch ex As DataException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function getToleranceSetupRecordField(ByVal importid As String, ByVal value As String, ByVal nRecordType As Integer, ByVal nSequence As Integer) As TWO_Tolerance_Field

        If existsToleranceSetup(value) Then
            Return (From t In TWO_Tolerance_Fields Where t.Import_ID = importid.Trim And
                                   t.TRXTYPESTRING = value.Trim And t.RCRDTYPE = nRecordType And t.SEQNUMBR = nSequence Select t).SingleOrDefault()
        Else
            Return Nothing
        End If

    End Function

End Class
