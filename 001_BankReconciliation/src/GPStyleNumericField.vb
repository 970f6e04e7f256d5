Imports System.Globalization

''' <summary>
''' A right-aligned amount field in the ERP's style. Value holds the number; the text shows it
''' with NumberOfDecimalPlaces decimals and thousands separators. Text set in code or typed by the
''' user becomes the Value (rounded to the decimals) when it reads as a number; typed text that
''' does not is put back to the last Value when the field is left.
''' </summary>
Public Class GPStyleNumericField
    Inherits TextBox

    Private _value As Decimal
    Private _numberOfDecimalPlaces As Integer = 2

    Public Sub New()
        MyBase.New()
        Me.TextAlign = HorizontalAlignment.Right
        MyBase.Text = FormatValue()
    End Sub

    Public Property Value As Decimal
        Get
            Return _value
        End Get
        Set(value As Decimal)
            _value = Math.Round(value, _numberOfDecimalPlaces)
            MyBase.Text = FormatValue()
        End Set
    End Property

    Public Property NumberOfDecimalPlaces As Integer
        Get
            Return _numberOfDecimalPlaces
        End Get
        Set(value As Integer)
            _numberOfDecimalPlaces = Math.Max(0, value)
            Me.Value = _value
        End Set
    End Property

    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(value As String)
            Dim number As Decimal
            If TryReadNumber(value, number) Then
                Me.Value = number
            Else
                MyBase.Text = value
            End If
        End Set
    End Property

    Protected Overrides Sub OnValidating(e As System.ComponentModel.CancelEventArgs)
        Dim number As Decimal
        If TryReadNumber(MyBase.Text, number) Then
            Me.Value = number
        Else
            MyBase.Text = FormatValue()
        End If
        MyBase.OnValidating(e)
    End Sub

    Private Function FormatValue() As String
        Return _value.ToString("N" & _numberOfDecimalPlaces, CultureInfo.CurrentCulture)
    End Function

    Private Shared Function TryReadNumber(text As String, ByRef number As Decimal) As Boolean
        Return Decimal.TryParse(text, NumberStyles.Number Or NumberStyles.AllowCurrencySymbol, CultureInfo.CurrentCulture, number)
    End Function
End Class
