Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq.Expressions


<Global.System.Data.Linq.Mapping.DatabaseAttribute(Name:="TWO")> _
Partial Public Class CompanyDataDataContext
    Inherits System.Data.Linq.DataContext

    Private Shared mappingSource As MappingSource = New AttributeMappingSource

#Region "Extensibility Method Definitions"
    Partial Private Sub OnCreated()
    End Sub
#End Region

    Public Sub New()
        MyBase.New(My.MySettings.Default.TWOConnectionString, mappingSource)
        OnCreated()
    End Sub

    Public Sub New(ByVal connection As String)
        MyBase.New(connection, mappingSource)
        OnCreated()
    End Sub

    Public Sub New(ByVal connection As IDbConnection)
        MyBase.New(connection, mappingSource)
        OnCreated()
    End Sub

    Public Sub New(ByVal connection As String, ByVal mappingSource As MappingSource)
        MyBase.New(connection, mappingSource)
        OnCreated()
    End Sub

    Public Sub New(ByVal connection As IDbConnection, ByVal mappingSource As MappingSource)
        MyBase.New(connection, mappingSource)
        OnCreated()
    End Sub

    Friend ReadOnly Property SY00300s() As System.Data.Linq.Table(Of SY00300)
        Get
            Return Me.GetTable(Of SY00300)()
        End Get
    End Property
End Class
