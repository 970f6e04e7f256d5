' Collects the names of the tables used by a report and its subreports, for COM callers.
' loadReport fills the list from the CRViewer's document, and Item, Count, Exists, FindIndex and
' Sort then read or order it. Entries are typed Object, and lookups compare them with the
' late-bound VB = operator.
Imports System.Runtime.InteropServices

Partial Public Class CRViewer
    <Microsoft.VisualBasic.ComClass()> Public Class TablesList
        Private _objList As List(Of Object)
        ReadOnly Property Item(ByVal index As Integer) As Object
            Get
                ' An index out of range throws ArgumentOutOfRangeException.
                Return _objList.Item(index)
            End Get
        End Property


        ReadOnly Property Count() As Integer
            Get
                Return (_objList.Count)
            End Get
        End Property

        Sub Add(ByVal [field] As Object)
            _objList.Add([field])
        End Sub

        Function Exists(ByVal [field] As Object) As Boolean
            ' The = between Objects is resolved at run time; for the string names loadReport adds,
            ' it compares the text.
            Return _objList.Exists(Function(f) f = [field])
        End Function

        Function FindIndex([field] As Object) As Integer
            ' Returns -1 when no entry matches.
            Return _objList.FindIndex(Function(f) f = [field])
        End Function

        Sub Sort()
            ' Uses the default comparer, so string names sort by the current culture.
            _objList.Sort()
        End Sub

        Sub Dispose()
            _objList = Nothing
        End Sub

        Sub New()
            _objList = New List(Of Object)
        End Sub

        ''' <summary>
        ''' Same return contract as the parameter classes. Main-report names are added as found, and
        ''' subreport names only when not already listed: a main Orders table with a subreport using
        ''' Orders and Items gives Orders, Items. A second call appends the main names again.
        ''' </summary>
        Function loadReport(ByVal nEcrCls As CRViewer) As String
            Try
                With nEcrCls
                    If .ReportSource = Nothing Then
                        .LoadReport()
                    End If
                    Try
                        Dim myTables As CrystalDecisions.CrystalReports.Engine.Tables = ._reportDocument.Database.Tables
                        For i As Integer = 0 To myTables.Count - 1
                            _objList.Add(myTables.Item(i).Name)
                        Next

                        For i As Integer = 0 To ._reportDocument.Subreports.Count - 1
                            Dim subDatabase As CrystalDecisions.CrystalReports.Engine.Database = ._reportDocument.Subreports.Item(i).Database
                            Dim subTables As CrystalDecisions.CrystalReports.Engine.Tables = subDatabase.Tables
                            For Each myItem As Object In subTables
                                ' myItem is typed Object, so .name is resolved at run time.
                                Dim mytblname = myItem.name
                                If Not _objList.Exists(Function(f) f = mytblname) Then
                                    _objList.Add(mytblname)
                                End If
                            Next
                        Next
                    Catch ex As NullReferenceException
                        Return "18"
                    Catch ex As Exception
                        Return ex.Message
                    End Try
                End With
            Catch ex As Exception
                Return ex.Message
            End Try
            Return String.Empty
        End Function
    End Class
End Class
