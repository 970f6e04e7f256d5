Imports System.Threading
Imports BankReconciliation
Imports TestSupport

''' <summary>Runs the program's main window as the user starts it, for the tests that work on it.</summary>
Friend Module MainWindowDriver

    ''' <summary>
    ''' Starts the program's main form (its default instance, which the bank list reads its filter
    ''' from) on a UI thread: a timer plays the test's user (play: the forms and questions the program
    ''' shows) and, where play closed no dialog in that tick, logs in and takes the first company, as
    ''' the form loads and, with a checkbook to pick, after; test runs on the loaded window.
    ''' </summary>
    Friend Sub OnMainWindow(sql As SqlServerFixture, checkbook As String, play As Action, test As Action(Of frmBankRec))
        Dim failure As Exception = Nothing
        Dim ui As New Thread(Sub()
                                 Try
                                     Using timer As New Windows.Forms.Timer With {.Interval = 200}
                                         AddHandler timer.Tick, Sub(s, e)
                                                                    Dim open = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.DialogResult = DialogResult.None).ToList()
                                                                    If play IsNot Nothing Then play()
                                                                    If open.All(Function(f) f.DialogResult = DialogResult.None) Then PlayLogin(sql)
                                                                End Sub
                                         timer.Start()
                                         Dim frm = BankReconciliation.My.MyProject.Forms.frmBankRec
                                         Try
                                             frm.Show()
                                             If checkbook Is Nothing Then timer.Stop() Else frm.ddlCheckbookID.SelectedItem = checkbook
                                             test(frm)
                                         Finally
                                             frm.Close()
                                             BankReconciliation.My.MyProject.Forms.frmBankRec = Nothing
                                         End Try
                                     End Using
                                 Catch ex As Exception
                                     failure = ex
                                 End Try
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        ui.Join()
        If failure IsNot Nothing Then Throw New Xunit.Sdk.XunitException(failure.ToString())
    End Sub

    Private Sub PlayLogin(sql As SqlServerFixture)
        Dim login = Application.OpenForms.OfType(Of Login)().FirstOrDefault(Function(f) f.Visible)
        If login IsNot Nothing Then
            login.DravonixLogin2.DSNList.Text = sql.DataSource
            login.DravonixLogin2.UserID = sql.User
            login.DravonixLogin2.Password = sql.Password
            login.DravonixLogin2.DefaultDatabase = SqlServerFixture.SystemDatabase
            login.DravonixLogin2.pbLogin.PerformClick()
        End If
        Dim popup = Application.OpenForms.OfType(Of CompaniesSelectPopup)().FirstOrDefault(Function(f) f.Visible)
        If popup IsNot Nothing Then popup.pbSelect.PerformClick()
    End Sub

    ''' <summary>
    ''' The rows of a query on the company database (values as its parameters @p0, @p1 …), each as its
    ''' columns joined by |: decimals without trailing zeros, dates as yyyy-MM-dd.
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Friend Function Rows(sql As SqlServerFixture, query As String, ParamArray values As Object()) As String()
        Dim result As New List(Of String)
        Using cn As New Data.SqlClient.SqlConnection(sql.ConnectionString()), cmd As New Data.SqlClient.SqlCommand(query, cn)
            For n = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & n, values(n))
            Next
            cn.Open()
            Using r = cmd.ExecuteReader()
                While r.Read()
                    result.Add(String.Join("|", Enumerable.Range(0, r.FieldCount).Select(Function(i) Text(r.GetValue(i)))))
                End While
            End Using
        End Using
        Return result.ToArray()
    End Function

    Private Function Text(value As Object) As String
        If TypeOf value Is Date Then Return CDate(value).ToString("yyyy-MM-dd")
        If TypeOf value Is Decimal Then Return CDec(value).ToString("0.#####", Globalization.CultureInfo.InvariantCulture)
        Return Convert.ToString(value, Globalization.CultureInfo.InvariantCulture).Trim()
    End Function

    ''' <summary>The texts of a list's column, line by line.</summary>
    Friend Function Cells(list As ListView, column As String) As String()
        Return list.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(column).Text.Trim()).ToArray()
    End Function
End Module
