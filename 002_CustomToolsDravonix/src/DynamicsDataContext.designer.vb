<System.Data.Linq.Mapping.DatabaseAttribute(Name:="DYNAMICS")>  _
Partial Friend Class DynamicsDataContext
    Inherits System.Data.Linq.DataContext
    
    Private Shared mappingSource As System.Data.Linq.Mapping.MappingSource = New System.Data.Linq.Mapping.AttributeMappingSource
    
    Public Sub New()
        MyBase.New(Global.CustomToolsDravonix.My.MySettings.Default.DYNAMICSConnectionString, mappingSource)
        OnCreated
    End Sub
    
    Public Sub New(ByVal connection As String)
        MyBase.New(connection, mappingSource)
        OnCreated
    End Sub
    
    Public Sub New(ByVal connection As System.Data.IDbConnection)
        MyBase.New(connection, mappingSource)
        OnCreated
    End Sub
    
    Public Sub New(ByVal connection As String, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
        MyBase.New(connection, mappingSource)
        OnCreated
    End Sub
    
    Public Sub New(ByVal connection As System.Data.IDbConnection, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
        MyBase.New(connection, mappingSource)
        OnCreated
    End Sub
    
    Friend ReadOnly Property SY01500s() As System.Data.Linq.Table(Of SY01500)
        Get
            Return Me.GetTable(Of SY01500)
        End Get
    End Property

#Region "Extensibility Method Definitions"
    Partial Private Sub OnCreated()
    End Sub
#End Region
End Class
