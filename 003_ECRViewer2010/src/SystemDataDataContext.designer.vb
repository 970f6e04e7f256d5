<Global.System.Data.Linq.Mapping.DatabaseAttribute(Name:="DYNAMICS")>
Friend Class SystemDataDataContext
    Inherits System.Data.Linq.DataContext

    Shared mappingSource As System.Data.Linq.Mapping.MappingSource = New System.Data.Linq.Mapping.AttributeMappingSource()

    Public Sub New()
        MyBase.New(My.MySettings.Default.DYNAMICSConnectionString, mappingSource)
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

    Friend ReadOnly Property EmailFields() As System.Data.Linq.Table(Of EmailFields)
        Get
            Return Me.GetTable(Of EmailFields)()
        End Get
    End Property

    Public Function getFieldNameVars(ByVal nSeriesID As Integer, ByVal nDocumentID As Integer, ByVal nDictID As Integer, ByVal nVariable As String) As IEnumerable(Of EmailFields)
        Dim results = From result In EmailFields Where result.EmailSeriesID = nSeriesID And result.EmailDocumentID = nDocumentID And result.Field_DictID = nDictID And result.FIELDNAM = nVariable Select result
        Return results
    End Function

    Public Function existsFieldVariable(ByVal nSeriesID As Integer, ByVal nDocumentID As Integer, ByVal nDictID As Integer, ByVal nVariable As String) As Boolean
        Try
            Dim results = From result In EmailFields Where result.EmailSeriesID = nSeriesID And result.EmailDocumentID = nDocumentID And result.Field_DictID = nDictID And result.FIELDNAM = nVariable
            Dim count = results.Take(1).Count
            If count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
