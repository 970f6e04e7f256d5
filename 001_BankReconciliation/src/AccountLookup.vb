' Shows a read-only, single-select grid of general ledger accounts, loaded from a join of GL00100
' and GL00105 on ACTINDX, and lets the user pick one. A caller passes a connection to openForm,
' which stores it, builds the three grid columns, then fills the dataset table and binds it
' through BindingSource1 sorted by account number. Select or a double-click stores the chosen
' row's hidden ACTINDX in SelectedControlID and closes the form, while Cancel stores 0. On
' closing, a nonzero SelectedControlID is passed to subscribers through the ReturnVariable event,
' so a parent form learns the choice only by handling that event.
Imports TWO.Authentication

Friend Class AccountLookup : Inherits Microsoft.Dexterity.Shell.DexUIForm

#Region "Project specific events"

  ''' <summary>
  ''' Carries the chosen account's ACTINDX back to a subscriber in CallbackParm.
  ''' </summary>
  Public Class ReturnVariableUpdatedEventArgs : Inherits EventArgs
    Public Property CallbackParm As Integer
  End Class

  Public Event ReturnVariable As EventHandler(Of ReturnVariableUpdatedEventArgs)

  ''' <summary>
  ''' Raises ReturnVariable; HandleChanges calls it only when an account was chosen.
  ''' </summary>
  Protected Overridable Sub OnHandleChanges(ByVal e As ReturnVariableUpdatedEventArgs)
    RaiseEvent ReturnVariable(Me, e)
  End Sub

#End Region

#Region "Local Data Objects"

  Private _connection As New TWO.Connection.Connection
  ''' <summary>
  ''' Built with an empty connection string; populateGrid does not use this field but opens its own
  ''' context of the same name inside a Using block.
  ''' </summary>
  Private _companydatacontext As New CompanyDataDataContext(String.Empty)
  ''' <summary>
  ''' Holds the ACTINDX of the chosen row, or 0 when nothing was chosen; 0 suppresses the
  ''' ReturnVariable event.
  ''' </summary>
  Private _selectedcontrol As Integer

  Private _localdataset As New CompanyData

  Public Property LocalDataSet() As CompanyData
    Get
      Return Me._localdataset
    End Get
    Set(ByVal value As CompanyData)
      Me._localdataset = value
    End Set
  End Property

#End Region

#Region "Form level data objects"

  Public Property CompanyDataContext() As CompanyDataDataContext
    Get
      Return Me._companydatacontext
    End Get
    Set(ByVal value As CompanyDataDataContext)
      Me._companydatacontext = value
    End Set
  End Property

  Public Property ConnCls() As TWO.Connection.Connection
    Get
      Return Me._connection
    End Get
    Set(ByVal value As TWO.Connection.Connection)
      Me._connection = value
    End Set
  End Property

  Public Property SelectedControlID() As Integer
    Get
      Return Me._selectedcontrol
    End Get
    Set(ByVal value As Integer)
      Me._selectedcontrol = value
    End Set
  End Property

#End Region

#Region "Account Lookup Functions"

  ''' <summary>
  ''' Order matters: the connection must be stored first because populateGrid clones it, and
  ''' createGrid must run first so the bound columns exist when the data source is set.
  ''' </summary>
  Public Sub openForm(ByVal nConn As TWO.Connection.Connection)
    Me.ConnCls = nConn
    Call createGrid(Me.DataGridView1)
    Call populateGrid(Me)
  End Sub

  Public Function createGrid(ByVal nGridView As DataGridView) As Boolean
    Try
      Me.ACTNUMST = New DataGridViewTextBoxColumn
      Me.ACTDESCR = New DataGridViewTextBoxColumn
      Me.ACTINDX = New DataGridViewTextBoxColumn

      Me.ACTNUMST.HeaderText = "Account Number"
      Me.ACTNUMST.Name = ALColumnNames.ACTNUMST.ToString.Trim
      Me.ACTNUMST.ReadOnly = True
      Me.ACTNUMST.Width = 100

      Me.ACTDESCR.HeaderText = "Account Description"
      Me.ACTDESCR.Name = ALColumnNames.ACTDESCR.ToString.Trim
      Me.ACTDESCR.ReadOnly = True
      Me.ACTDESCR.Width = 300

      Me.ACTINDX.HeaderText = "Account Index"
      Me.ACTINDX.Name = ALColumnNames.ACTINDX.ToString.Trim
      Me.ACTINDX.ReadOnly = True
      Me.ACTINDX.Width = 200
      ' Hidden but still bound, because the select handlers read the account index from this cell.
      Me.ACTINDX.Visible = False

      nGridView.AllowUserToAddRows = False
      nGridView.AllowUserToDeleteRows = False
      nGridView.AllowUserToOrderColumns = True
      nGridView.AllowUserToResizeColumns = True
      nGridView.AllowUserToResizeRows = False
      nGridView.MultiSelect = False
      nGridView.ReadOnly = True
      nGridView.SelectionMode = DataGridViewSelectionMode.FullRowSelect
      nGridView.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize

      nGridView.Columns.AddRange(New DataGridViewColumn() {Me.ACTNUMST, Me.ACTDESCR, Me.ACTINDX})

      ' Binding fills each column from the table column whose name equals its DataPropertyName, so
      ' these names must match the AccountLookupTable columns.
      nGridView.Columns(ALColumnNames.ACTNUMST.ToString).DataPropertyName = ALColumnNames.ACTNUMST.ToString.Trim
      nGridView.Columns(ALColumnNames.ACTDESCR.ToString).DataPropertyName = ALColumnNames.ACTDESCR.ToString.Trim
      nGridView.Columns(ALColumnNames.ACTINDX.ToString).DataPropertyName = ALColumnNames.ACTINDX.ToString.Trim

      nGridView.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

      Return True

    Catch ex As Exception
      Throw ex

    End Try
  End Function

  ''' <summary>
  ''' Fills the dataset and binding source of the form passed in, not necessarily this instance, so
  ''' that form is the one that shows the data.
  ''' </summary>
  Public Function populateGrid(ByVal nParentForm As AccountLookup) As Boolean
    Try
      ' Works on a clone of the stored connection; the clone and the data context are both
      ' disposed when the blocks end, even if a query throws.
      Using _localconnection As TWO.Connection.Connection = Me.ConnCls.Clone()
        Using _companydatacontext As New CompanyDataDataContext(Security.ConvertToUnsecureString(_localconnection.SecuredConnectionString))

          _localconnection.dbConnect(_companydatacontext)

          Dim _localbindingsource As BindingSource = nParentForm.BindingSource1
          Dim _localdataset As CompanyData = nParentForm.LocalDataSet
          Dim _localdatatable As CompanyData.AccountLookupTableDataTable = _localdataset.AccountLookupTable
          ' Clearing first keeps repeated calls from duplicating rows; if no lookup data exists
          ' the grid ends up empty but still bound.
          _localdatatable.Clear()

          If _companydatacontext.existsAccountsLookupData = True Then

            Try
              ' Inner join: an account in GL00100 with no GL00105 row sharing its ACTINDX is left
              ' out.
              Dim q = From g In _companydatacontext.GL00100s
                      Join a In _companydatacontext.GL00105s
                      On g.ACTINDX Equals a.ACTINDX
                      Select g.ACTDESCR, a.ACTINDX, a.ACTNUMST

              For Each qrow In q
                Dim reportrow As CompanyData.AccountLookupTableRow = _localdataset.AccountLookupTable.NewAccountLookupTableRow()

                With reportrow
                  .ACTNUMST = qrow.ACTNUMST.Trim
                  .ACTDESCR = qrow.ACTDESCR.Trim
                  .ACTINDX = qrow.ACTINDX
                End With
                _localdatatable.Rows.Add(reportrow)
              Next
            Catch ex As Exception
              Throw ex
            End Try
          End If

          ' Marks the added rows as unchanged so the table holds no pending additions.
          _localdataset.AccountLookupTable.AcceptChanges()

          _localbindingsource.DataSource = _localdataset.AccountLookupTable
          ' Builds "ACTNUMST ASC" from the enum name, ordering rows by account number.
          _localbindingsource.Sort = String.Concat(ALColumnNames.ACTNUMST.ToString, " ", "ASC")

          nParentForm.DataGridView1.DataSource = _localbindingsource
          nParentForm.DataGridView1.Refresh()

          _companydatacontext.Connection.Close()

        End Using
      End Using
      Return True
    Catch ex As Exception
      Throw ex
    End Try
  End Function

#End Region

#Region "Form level events"

  Private Sub pbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbCancel.Click
    Try
      Me.SelectedControlID = 0

      Me.Close()

    Catch ex As Exception
      MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Sub

  Private Sub pbSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbSelect.Click
    Try
      ' With no selected row, SelectedRows(0) throws; the message is shown and Close is skipped,
      ' so the form stays open.
      Me.SelectedControlID = CInt(Me.DataGridView1.SelectedRows(0).Cells(ALColumnNames.ACTINDX.ToString).Value())

      Me.Close()

    Catch ex As Exception
      MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try

  End Sub

  Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
    Try
      Me.SelectedControlID = CInt(Me.DataGridView1.SelectedRows(0).Cells(ALColumnNames.ACTINDX.ToString).Value())

      Me.Close()

    Catch ex As Exception
      MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Sub

  Private Sub AccountLookup_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    Try
      ' Runs for Select, double-click, Cancel and the window's own close button alike; e.Cancel is
      ' only set to False here, never used to stop closing.
      If Me.HandleChanges() Then
        e.Cancel = False
      End If
    Catch ex As Exception
      MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Sub

#End Region

#Region "Form level functions. Sends selected value back to the parent form if the parent form so desires."

  Private Function HandleChanges() As Boolean
    Try
      ' For a chosen index of 42, subscribers receive CallbackParm 42; after Cancel the value is 0
      ' and nothing is raised.
      If Me.SelectedControlID() <> 0 Then
        Dim e As New AccountLookup.ReturnVariableUpdatedEventArgs
        e.CallbackParm = Me.SelectedControlID()
        Me.OnHandleChanges(e)

      End If

      Return True
    Catch ex As Exception
      MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Return False
    End Try
  End Function

#End Region

End Class
