''' <summary>
''' Describes a single company through an integer CompanyID, a string CompanyName and a string
''' InterID, and also acts as a list of Company objects by implementing IList(Of Company). All list
''' members except IsReadOnly forward to the private _list, so indexing, insertion and removal
''' follow the rules of List(Of Company), including its exceptions for out-of-range indexes. A
''' Company can therefore both describe one company and hold others, and the stored items are
''' Company objects that can each hold lists of their own.
''' </summary>
Public Class Company
    Implements IList(Of Company)
    ''' <summary>
    ''' Backing store for every IList and ICollection member of this class; it starts empty and is
    ''' never replaced, so Count is 0 until Add or Insert is called.
    ''' </summary>
    Private _list As New List(Of Company)
    Private _companyid As Integer
    Private _companyname As String
    Private _interid As String

    Public Property InterID() As String
        Get
            Return _interid
        End Get
        Set(ByVal value As String)
            _interid = value
        End Set
    End Property

    Public Property CompanyName() As String

        Get
            Return _companyname
        End Get
        Set(ByVal value As String)
            _companyname = value
        End Set
    End Property

    Public Property CompanyID() As Integer

        Get
            Return _companyid
        End Get
        Set(ByVal value As Integer)
            _companyid = value
        End Set
    End Property

    Public Sub Add(ByVal item As Company) Implements System.Collections.Generic.ICollection(Of Company).Add
        _list.Add(item)
    End Sub

    Public Sub Clear() Implements System.Collections.Generic.ICollection(Of Company).Clear
        _list.Clear()
    End Sub

    ''' <summary>
    ''' Company does not override Equals, so Contains, IndexOf and Remove match items by reference,
    ''' not by CompanyID or name.
    ''' </summary>
    Public Function Contains(ByVal item As Company) As Boolean Implements System.Collections.Generic.ICollection(Of Company).Contains
        Return _list.Contains(item)
    End Function

    Public Sub CopyTo(ByVal array() As Company, ByVal arrayIndex As Integer) Implements System.Collections.Generic.ICollection(Of Company).CopyTo
        _list.CopyTo(array, arrayIndex)
    End Sub

    Public ReadOnly Property Count() As Integer Implements System.Collections.Generic.ICollection(Of Company).Count
        Get
            Return _list.Count
        End Get
    End Property

    ''' <summary>
    ''' Always False, so callers may add, insert and remove items freely.
    ''' </summary>
    Public ReadOnly Property IsReadOnly() As Boolean Implements System.Collections.Generic.ICollection(Of Company).IsReadOnly
        Get
            Return False
        End Get
    End Property

    Public Function Remove(ByVal item As Company) As Boolean Implements System.Collections.Generic.ICollection(Of Company).Remove
        Return _list.Remove(item)
    End Function

    Public Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of Company) Implements System.Collections.Generic.IEnumerable(Of Company).GetEnumerator
        Return _list.GetEnumerator()
    End Function

    Public Function IndexOf(ByVal item As Company) As Integer Implements System.Collections.Generic.IList(Of Company).IndexOf
        Return _list.IndexOf(item)
    End Function

    ''' <summary>
    ''' An index equal to Count appends the item; a negative index or one above Count throws
    ''' ArgumentOutOfRangeException from List.
    ''' </summary>
    Public Sub Insert(ByVal index As Integer, ByVal item As Company) Implements System.Collections.Generic.IList(Of Company).Insert
        _list.Insert(index, item)
    End Sub

    Public Property Item(ByVal index As Integer) As Company Implements System.Collections.Generic.IList(Of Company).Item
        Get
            Return _list.Item(index)
        End Get
        Set(ByVal value As Company)
            _list.Item(index) = value
        End Set
    End Property

    Public Sub RemoveAt(ByVal index As Integer) Implements System.Collections.Generic.IList(Of Company).RemoveAt
        _list.RemoveAt(index)
    End Sub

    ''' <summary>
    ''' Serves the non-generic IEnumerable and walks the same list as GetEnumerator; changing the
    ''' list while enumerating throws InvalidOperationException.
    ''' </summary>
    Public Function GetEnumerator1() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return _list.GetEnumerator()
    End Function
End Class
