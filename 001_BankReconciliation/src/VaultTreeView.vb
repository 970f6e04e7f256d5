' Builds and maintains a DevComponents AdvTree that lists historical bank transaction imports for
' one checkbook, with one child node per import ID showing its earliest and latest transaction
' dates. loadImportIDData fills a given node with that import's transaction rows. DeleteNode
' removes every history row for the checkbook and the import ID held in a node's Tag. The
' constructor builds a shared data context that ConstructTree and loadImportIDData query, while
' DeleteNode works through its own short-lived context. Dispose releases the shared context.
Imports DevComponents.AdvTree
Imports System.Data.Linq
Imports EvtaNex
Imports EvtaNex.Common
Imports EvtaNex.EzBankRec.FileReader
Imports EvtaNex.EzBankRec.BankFormatter
Imports System.Data.SqlClient
Imports EvtaNex.Authentication

Friend Class VaultTreeView
	Implements IDisposable
	Private _connection As Connection = New Connection
	Public Property ConnCls As Connection
		Get
			Return _connection
		End Get
		Set(value As Connection)
			_connection = value
		End Set
	End Property
	''' <summary>
	''' This empty-string context is replaced in the constructor by one built from ConnCls's
	''' connection string.
	''' </summary>
	Private _db As CompanyDataDataContext = New CompanyDataDataContext(String.Empty)
	Public Property DB As CompanyDataDataContext
		Get
			Return _db
		End Get
		Set(value As CompanyDataDataContext)
			_db = value
		End Set
	End Property
	Public Sub ConstructTree(ByVal tree As AdvTree, ByVal nCheckbookID As String)
		Try
			tree.Nodes.Clear()
			tree.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
			tree.AllowDrop = True
			tree.BackgroundStyle.Class = "TreeBorderKey"
			Try
				' The cloned connection object lives only for this call, but queries run against
				' the shared DB context.
				Using cl As Connection = CType(Me.ConnCls.Clone, Connection)
					Dim d As CompanyDataDataContext = Me.DB
					cl.CheckConnection(d)
					tree.BeginUpdate()
					Try
					' The root node sits at index 0, and each import node is added under
					' Nodes.Item(0), so this relies on Clear() above leaving this node as the only
					' root.
					tree.Nodes.Add(New Node("Historical Imports"))
					If (d.existsBankTrxImportsHist(nCheckbookID)) Then
						' Import IDs are taken distinct, so rows with IDs A, A, B produce two
						' nodes, A and B.
						For Each irec As String In _
							d.getBankTrxImportsHist(nCheckbookID) _
							.OrderBy(Function(h) h.Import_ID).Select(Function(h) h.Import_ID).Distinct
							' Start and end dates span all rows for this import ID, looked up by
							' import ID and this checkbook.
							Dim startDate As Date = d.getBankTrxImportHistByImportID(irec.Trim, nCheckbookID).Select(Function(h) h.TRXDATE).Min
							Dim endDate As Date = d.getBankTrxImportHistByImportID(irec.Trim, nCheckbookID).Select(Function(h) h.TRXDATE).Max
							Dim thisNode As Node = New Node()
							' The Tag holds the trimmed import ID, and DeleteNode reads it to
							' decide which rows to delete.
							thisNode.Tag = irec.Trim
							thisNode.Cells.Add(New Cell(irec.Trim))
							thisNode.Cells.Add(New Cell(startDate.Date.ToString("MM/dd/yyyy")))
							thisNode.Cells.Add(New Cell(endDate.Date.ToString("MM/dd/yyyy")))
							' The expand indicator is shown even though the node has no children
							' yet.
							thisNode.ExpandVisibility = DevComponents.AdvTree.eNodeExpandVisibility.Visible
							tree.Nodes.Item(0).Nodes.Add(thisNode)

						Next
					End If
					Finally
						' EndUpdate sits in Finally so the tree is released from update mode even
						' when a query throws.
						tree.EndUpdate()
					End Try
				End Using
			Catch ex As Exception
				Throw ex
			End Try
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	Public Function loadImportIDData(ByVal parent As Node, ByVal nImportID As String) As Boolean
		Try
			Using cl As Connection = CType(Me.ConnCls.Clone, Connection)
				cl.CheckConnection(Me.DB)
				' Unlike ConstructTree, this lookup filters by import ID alone, not by checkbook.
				If (Me.DB.existsBankTrxImportsHistByImportID(nImportID.Trim)) Then
					For Each rec In _
						Me.DB.getBankTrxImportHistByImportID(nImportID.Trim).OrderBy(Function(h) h.TRXDATE) _
						.Select(Function(h) New With _
							{
								 h.DOCNUMBR _
								, h.DSCRIPTN _
								, h.TRXDATE _
								, h.DepAmt _
								, h.TRXAMNT _
								, h.TRXTYPESTRING _
								, h.CHEKBKID
							})
						Dim thisNd As Node = New Node()
						' The cell order is checkbook, type, document number, description, date,
						' deposit and amount, and the tree's columns must follow it.
						thisNd.Cells.Add(New Cell(rec.CHEKBKID.Trim))
						thisNd.Cells.Add(New Cell(rec.TRXTYPESTRING.Trim))
						thisNd.Cells.Add(New Cell(rec.DOCNUMBR.Trim))
						thisNd.Cells.Add(New Cell(rec.DSCRIPTN.Trim))
						thisNd.Cells.Add(New Cell(rec.TRXDATE.Date.ToString))
						thisNd.Cells.Add(New Cell(rec.DepAmt.ToString))
						thisNd.Cells.Add(New Cell(rec.TRXAMNT.ToString))
						parent.Nodes.Add(thisNd)
					Next
				End If
			End Using

			' The function returns True whenever no exception occurs and never returns False.
			Return True
		Catch ex As Exception
			Throw ex
		End Try
	End Function
	Public Function DeleteNode(ByVal nNode As Node, ByVal nCheckbookID As String) As Boolean
		Try
			' A missing node, or one with an empty Tag such as the "Historical Imports" root, is
			' rejected before the database is touched.
			If (IsNothing(nNode)) Then
				Throw New System.ApplicationException("You must select an Import ID from below.")
			End If

			If (String.IsNullOrEmpty(nNode.Tag)) Then
				Throw New Exception("You must select an Import ID from below.")
			End If

			Try
				Using cl As Connection = CType(Me.ConnCls.Clone, Connection)
					' The delete runs on a separate context built from the decrypted connection
					' string, not on the shared DB.
					Using DbContext As New CompanyDataDataContext(
											Security.ConvertToUnsecureString _
											(cl.SecuredConnectionString))
						cl.dbConnect(DbContext)

						Dim trxes As IQueryable(Of TWO_BankTrxImports_HIST) =
									From h As TWO_BankTrxImports_HIST In DbContext.TWO_BankTrxImports_HISTs
									Where h.CHEKBKID = nCheckbookID.Trim _
										  And h.Import_ID = nNode.Tag.ToString.Trim

						' Only rows that match both the trimmed checkbook ID and the import ID are
						' marked, and SubmitChanges then issues the deletes.
						DbContext.TWO_BankTrxImports_HISTs.DeleteAllOnSubmit(trxes)
						DbContext.SubmitChanges()
						DbContext.Connection.Close()
					End Using
				End Using
				Return True
			Catch ex As Exception
				Throw ex
			End Try

		Catch ex As Exception
			Throw ex
		End Try

	End Function
#Region " IDisposable Support "
	Private disposedValue As Boolean ' To detect redundant calls

	' IDisposable
	Protected Overridable Sub Dispose(ByVal disposing As Boolean)
		' The shared context's connection and the context itself are disposed only on the first
		' call, and later calls just set the flag again.
		If Not Me.disposedValue Then
			Me.DB.Connection.Dispose()
			Me.DB.Dispose()
		End If
		Me.disposedValue = True

	End Sub

#Region " IDisposable Support "

	Public Sub Dispose() Implements IDisposable.Dispose
		Call Me.Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub
#End Region
#End Region

	Public Sub New(connClass As Connection)
		Me.ConnCls = connClass
		' The constructor creates the shared context that the query methods and Dispose use.
		Me.DB = New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(Me.ConnCls.SecuredConnectionString))
		Me.ConnCls.dbConnect(Me.DB)
	End Sub

End Class
