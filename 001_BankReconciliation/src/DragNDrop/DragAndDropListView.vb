Namespace DragNDrop

    ''' <summary>
    ''' A list view whose rows the user can drag to another place in the same list when
    ''' AllowReorder is set. While dragging, a line in LineColor marks where the rows will go;
    ''' dropping moves the selected rows there, in their order.
    ''' </summary>
    Public Class DragAndDropListView
        Inherits ListView

        Private _allowReorder As Boolean = True
        Private _lineColor As Color = Color.Red
        Private _insertIndex As Integer = -1

        Public Sub New()
            MyBase.New()
            Me.AllowDrop = True
        End Sub

        Public Property AllowReorder As Boolean
            Get
                Return _allowReorder
            End Get
            Set(value As Boolean)
                _allowReorder = value
            End Set
        End Property

        Public Property LineColor As Color
            Get
                Return _lineColor
            End Get
            Set(value As Color)
                _lineColor = value
            End Set
        End Property

        ''' <summary>
        ''' Mono lays the column header out only while the list shows, so columns added while it was
        ''' hidden get their header when it shows again.
        ''' </summary>
        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Me.Visible AndAlso Me.View = View.Details Then
                Dim style = Me.HeaderStyle
                Me.HeaderStyle = If(style = ColumnHeaderStyle.Clickable, ColumnHeaderStyle.Nonclickable, ColumnHeaderStyle.Clickable)
                Me.HeaderStyle = style
            End If
        End Sub

        Protected Overrides Sub OnItemDrag(e As ItemDragEventArgs)
            MyBase.OnItemDrag(e)
            If _allowReorder Then Me.DoDragDrop(Me, DragDropEffects.Move)
        End Sub

        Protected Overrides Sub OnDragOver(e As DragEventArgs)
            MyBase.OnDragOver(e)
            If Not IsOwnDrag(e) Then
                e.Effect = DragDropEffects.None
                Return
            End If
            e.Effect = DragDropEffects.Move
            Dim index = InsertionIndex(Me.PointToClient(New Point(e.X, e.Y)))
            If index <> _insertIndex Then
                _insertIndex = index
                Me.Refresh()
                DrawInsertionLine()
            End If
        End Sub

        Protected Overrides Sub OnDragLeave(e As EventArgs)
            MyBase.OnDragLeave(e)
            _insertIndex = -1
            Me.Invalidate()
        End Sub

        Protected Overrides Sub OnDragDrop(e As DragEventArgs)
            MyBase.OnDragDrop(e)
            If IsOwnDrag(e) AndAlso Me.SelectedItems.Count > 0 Then
                Dim index = InsertionIndex(Me.PointToClient(New Point(e.X, e.Y)))
                Dim moving = Me.SelectedItems.Cast(Of ListViewItem)().OrderBy(Function(i) i.Index).ToList()
                ' Rows above the drop point shift it up by one as they are taken out.
                index -= moving.Where(Function(i) i.Index < index).Count()
                Me.BeginUpdate()
                For Each item In moving
                    Me.Items.Remove(item)
                Next
                For Each item In moving
                    Me.Items.Insert(index, item)
                    index += 1
                Next
                Me.EndUpdate()
            End If
            _insertIndex = -1
            Me.Invalidate()
        End Sub

        Private Function IsOwnDrag(e As DragEventArgs) As Boolean
            Return _allowReorder AndAlso e.Data.GetDataPresent(GetType(DragAndDropListView)) AndAlso
                   e.Data.GetData(GetType(DragAndDropListView)) Is Me
        End Function

        ''' <summary>The row index the dropped rows take: before the row under the point, or after it past its middle.</summary>
        Private Function InsertionIndex(clientPoint As Point) As Integer
            Dim item = Me.GetItemAt(5, clientPoint.Y)
            If item Is Nothing Then Return Me.Items.Count
            Dim bounds = item.GetBounds(ItemBoundsPortion.Entire)
            Return If(clientPoint.Y > bounds.Top + bounds.Height \ 2, item.Index + 1, item.Index)
        End Function

        Private Sub DrawInsertionLine()
            If _insertIndex < 0 OrElse Me.Items.Count = 0 Then Return
            Dim y As Integer
            If _insertIndex < Me.Items.Count Then
                y = Me.Items(_insertIndex).GetBounds(ItemBoundsPortion.Entire).Top
            Else
                y = Me.Items(Me.Items.Count - 1).GetBounds(ItemBoundsPortion.Entire).Bottom
            End If
            Using g = Me.CreateGraphics(), pen As New Pen(_lineColor, 2)
                g.DrawLine(pen, 0, y, Me.ClientSize.Width, y)
            End Using
        End Sub
    End Class

End Namespace
