' Maps each report parameter name to its Crystal value type as an Integer. It follows the same
' pattern as ParameterPrompts, but stores CInt of ParameterFieldDefinition.ValueType instead of
' the prompt text. loadReport fills the private Dictionary from the CRViewer's document, and the
' other members read or overwrite entries by key or by enumeration position.
Imports System.Runtime.InteropServices

Partial Public Class CRViewer
    <Microsoft.VisualBasic.ComClass()> Public Class ParameterTypes
        Inherits DictionaryBase

        Private _objDictionary As Dictionary(Of String, Integer)

        ''' <summary>
        ''' Get throws KeyNotFoundException for a missing key; Set adds the key or replaces its
        ''' value.
        ''' </summary>
        Default Property Item(ByVal key As String) As Integer
            Get
                Return _objDictionary.Item(key)
            End Get
            Set(ByVal value As Integer)
                _objDictionary.Item(key) = value
            End Set
        End Property

        ''' <summary>
        ''' Positions follow the dictionary's enumeration order, and an index out of range throws
        ''' ArgumentOutOfRangeException.
        ''' </summary>
        ReadOnly Property ElementAt(ByVal index As Integer) As Integer
            Get
                Return _objDictionary.ElementAt(index).Value
            End Get
        End Property

        ReadOnly Property KeyAt(ByVal index As Integer) As String
            Get
                Return _objDictionary.ElementAt(index).Key
            End Get
        End Property

        ReadOnly Property Count() As Integer
            Get
                Return _objDictionary.Count
            End Get
        End Property

        Function TryGetValue(ByVal key As String, ByRef data As Integer) As Boolean
            Return _objDictionary.TryGetValue(key, data)
        End Function
        Sub Add(ByVal key As String, ByVal [field] As Integer)
            ' Throws on a duplicate key.
            _objDictionary.Add(key, [field])
        End Sub

        Sub SetValueAtElement(ByVal index As Integer, ByVal data As Integer)
            ' Overwrites the value at a position through its key, leaving the keys unchanged.
            _objDictionary.Item(_objDictionary.ElementAt(index).Key) = data
        End Sub

        Sub New()
            _objDictionary = New Dictionary(Of String, Integer)
        End Sub

        Sub Dispose()
            _objDictionary = Nothing
        End Sub

        ''' <summary>
        ''' Same contract as ParameterPrompts.loadReport: an empty string on success, "18" for
        ''' NullReferenceException, otherwise the message; a second call fails on the first
        ''' duplicate name.
        ''' </summary>
        Function loadReport(ByVal nEcrCls As CRViewer) As String
            Try
                With nEcrCls
                    If .ReportSource = Nothing Then
                        .LoadReport()
                    End If
                    Try
                        Dim parmFlds As CrystalDecisions.CrystalReports.Engine.ParameterFieldDefinitions = ._reportDocument.DataDefinition.ParameterFields
                        For i As Integer = 0 To parmFlds.Count - 1
                            ' The enum value is stored as its integer, so callers compare numbers
                            ' rather than the Crystal enum.
                            _objDictionary.Add(parmFlds.Item(i).Name, CInt(parmFlds.Item(i).ValueType))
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
