''' <summary>
''' Typed data set behind the AccountLookup grid: one table of GL accounts (number string,
''' description, index), its columns named by ALColumnNames.
''' </summary>
Friend Class CompanyData : Inherits DataSet

    Public ReadOnly Property AccountLookupTable As AccountLookupTableDataTable

    Public Sub New()
        Me.AccountLookupTable = New AccountLookupTableDataTable
        Me.Tables.Add(Me.AccountLookupTable)
    End Sub

    Public Class AccountLookupTableDataTable : Inherits DataTable

        Public Sub New()
            MyBase.New("AccountLookupTable")
            Me.Columns.Add(ALColumnNames.ACTNUMST.ToString, GetType(String))
            Me.Columns.Add(ALColumnNames.ACTDESCR.ToString, GetType(String))
            Me.Columns.Add(ALColumnNames.ACTINDX.ToString, GetType(Integer))
        End Sub

        Public Function NewAccountLookupTableRow() As AccountLookupTableRow
            Return CType(Me.NewRow(), AccountLookupTableRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New AccountLookupTableRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(AccountLookupTableRow)
        End Function

    End Class

    Public Class AccountLookupTableRow : Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property ACTNUMST As String
            Get
                Return CStr(Me(ALColumnNames.ACTNUMST.ToString))
            End Get
            Set(ByVal value As String)
                Me(ALColumnNames.ACTNUMST.ToString) = value
            End Set
        End Property

        Public Property ACTDESCR As String
            Get
                Return CStr(Me(ALColumnNames.ACTDESCR.ToString))
            End Get
            Set(ByVal value As String)
                Me(ALColumnNames.ACTDESCR.ToString) = value
            End Set
        End Property

        Public Property ACTINDX As Integer
            Get
                Return CInt(Me(ALColumnNames.ACTINDX.ToString))
            End Get
            Set(ByVal value As Integer)
                Me(ALColumnNames.ACTINDX.ToString) = value
            End Set
        End Property

    End Class

End Class
