' Popup form for picking one company to reconcile. FillCompanyList reads every company's ID, name
' and InterID from the system database named by ConnClass, so ConnClass must be set before it is
' called. It both returns the list and appends the entries to the shared _companies. Picking a
' name in ddlCompanies looks it up in _companies and stores a fresh copy in CompanyDatabase. The
' caller reads CompanyDatabase after the form closes: Nothing means cancelled.
Imports EvtaNex

Public Class CompaniesSelectPopup
    Private _connection As New TWO.Connection.Connection
    ''' <summary>
    ''' Starts as an empty Company, so pressing Select without ever changing the selection leaves
    ''' this default rather than Nothing.
    ''' </summary>
    Private _companydatabase As New Company
    Private _companies As New List(Of Company)
    Private _connected As Boolean = False

    'The company list for selection
    Public Property CompaniesList() As List(Of Company)
        Get
            Return _companies
        End Get
        Set(ByVal value As List(Of Company))
            _companies = value

        End Set
    End Property

    'If the database is connected
    Public Property Connected() As Boolean
        Get
            Return _connected
        End Get
        Set(ByVal value As Boolean)
            _connected = value
        End Set
    End Property

    'The company database for selection
    Public Property CompanyDatabase() As Company
        Get
            Return _companydatabase
        End Get
        Set(ByVal value As Company)
            _companydatabase = value

        End Set
    End Property

    'Connection class
    Public Property ConnClass() As Connection
        Get
            Return _connection
        End Get
        Set(ByVal value As Connection)
            _connection = value
        End Set
    End Property

    Private Sub pbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbCancel.Click
        Try
            'Setting the company database if the cancel button is clicked
            CompanyDatabase = Nothing
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub pbSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbSelect.Click
        Try
            ' The choice was already stored by ddlCompanies_SelectedIndexChanged, so closing is
            ' all that is needed here.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Public Function FillCompanyList() As List(Of Company)
        Try
            Dim listcompany As New List(Of Company)
            Using conn As Connection = ConnClass.Clone

                'Selecting just the system stored database from where all the databases and company setups are stored
                conn.Database = ConnClass.SysDatabase
                Using db As New DynamicsDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(conn.SecuredConnectionString))

                    conn.dbConnect(db)
                    'Setting the company database in the company class to the company databases list and company list
                    For Each company In (From c In db.SY01500s
                                         Select c.CMPANYID, c.CMPNYNAM, c.INTERID)

                        listcompany.Add(New Company With {.CompanyID = company.CMPANYID, .CompanyName = company.CMPNYNAM.Trim, .InterID = company.INTERID.Trim})
                        ' The returned list and _companies get separate Company objects.
                        ' _companies is appended to, not cleared, so each call adds the rows
                        ' again.
                        _companies.Add(New Company With {.CompanyID = company.CMPANYID, .CompanyName = company.CMPNYNAM.Trim, .InterID = company.INTERID.Trim})

                    Next
                    db.Connection.Close()
                End Using
                Return listcompany
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Sub ddlCompanies_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlCompanies.SelectedIndexChanged
        Try
            'Selecting the company/database of the list to process for reconciliation
            If IsNothing(_companies) = False AndAlso _companies.Count > 0 Then
                ' This matches on the displayed name. SingleOrDefault throws if two entries share
                ' a name, and that error ends up in the message box below.
                Dim selectedvalue = (From c In _companies
                                     Where c.CompanyName = sender.SelectedItem
                                     Select c).SingleOrDefault()

                ' Names and InterIDs are trimmed again, so the stored copy has no padding even if
                ' _companies was set from outside.
                CompanyDatabase = (New Company With {.CompanyID = selectedvalue.CompanyID, .CompanyName = selectedvalue.CompanyName.Trim, .InterID = selectedvalue.InterID.Trim})
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
End Class
