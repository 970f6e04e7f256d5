''' <summary>
''' Event data for a drop-down selection, holding the ComboBox, the selected item's text and its
''' index as three independent get/set values. Nothing checks them or keeps them consistent with
''' each other. Whoever raises the event must fill all three. Until then, the index is 0 and the
''' text and control are Nothing.
''' </summary>
Public Class DropDownListEventrArgs
    Inherits EventArgs
    Private _indexnumber As Integer
    Private _itemselected As String
    Private _dropdownlist As System.Windows.Forms.ComboBox

    Public Property DropDownList() As System.Windows.Forms.ComboBox
        Set(ByVal value As System.Windows.Forms.ComboBox)
            _dropdownlist = value
        End Set
        Get
            Return _dropdownlist
        End Get
    End Property
    Public Property SelectedItem() As String
        Set(ByVal value As String)
            _itemselected = value
        End Set
        Get
            Return _itemselected
        End Get
    End Property
    Public Property SelectedIndex() As Integer
        Set(ByVal value As Integer)
            _indexnumber = value
        End Set
        Get
            Return _indexnumber
        End Get
    End Property

End Class
