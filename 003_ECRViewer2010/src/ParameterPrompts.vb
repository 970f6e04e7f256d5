' Maps each report parameter name to its prompt text for COM callers, using a private Dictionary
' rather than the inherited DictionaryBase storage. loadReport fills the map from the CRViewer's
' current document. Callers can then read prompts by key or by position, and pass values back
' through SetParmValue, which acts only on names already in the map.
Imports System.Runtime.InteropServices

Partial Public Class CRViewer
    <Microsoft.VisualBasic.ComClass()> Public Class ParameterPrompts
        Inherits DictionaryBase
        Enum ParmTypes
            DateField = 9
            DateTimeField = 15
            NumberField = 6
            TimeField = 10
            BooleanField = 8
            CurrencyField = 7
            StringField = 11
        End Enum
        ''' <summary>
        ''' Every member works on this dictionary, so DictionaryBase's own inner hashtable stays
        ''' empty.
        ''' </summary>
        Private _objDictionary As Dictionary(Of String, String)

        Default Property Item(ByVal key As String) As String
            Get
                Return _objDictionary.Item(key)
            End Get
            Set(ByVal value As String)
                _objDictionary.Item(key) = value
            End Set
        End Property

        ''' <summary>
        ''' Positions follow the dictionary's enumeration order, and an index out of range throws
        ''' ArgumentOutOfRangeException.
        ''' </summary>
        ReadOnly Property ElementAt(ByVal index As Integer) As String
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

        Shadows Function TryGetValue(ByVal key As String, ByRef data As String) As Boolean
            Return _objDictionary.TryGetValue(key, data)
        End Function

        ''' <summary>
        ''' Throws on a duplicate key, so each parameter name can be added only once.
        ''' </summary>
        Public Shadows Sub Add(ByVal key As String, ByVal [field] As String)
            _objDictionary.Add(key, [field])
        End Sub

        Sub SetValueAtElement(ByVal index As Integer, ByVal data As String)
            ' Replaces the value at a position by looking up the key stored there, so the keys and
            ' their order stay the same.
            _objDictionary.Item(_objDictionary.ElementAt(index).Key) = data
        End Sub

        ''' <summary>
        ''' An unknown name does nothing. A known name gets one discrete string value, applied as
        ''' the parameter's current value on the given CRViewer's document; a Nothing value fails at
        ''' ToString.
        ''' </summary>
        Sub SetParmValue(ByVal nEcrCls As CRViewer, ByVal nParmName As String, ByVal nValue As String)
            Dim tempValue As String = Nothing
            With nEcrCls
                If TryGetValue(nParmName, tempValue) Then
                    Dim discreteParmValues As New CrystalDecisions.Shared.ParameterValues
                    Dim discreteParmValue As New CrystalDecisions.Shared.ParameterDiscreteValue()
                    discreteParmValue.Value = nValue.ToString
                    discreteParmValues.Add(discreteParmValue)
                    Dim parmFlds As CrystalDecisions.CrystalReports.Engine.ParameterFieldDefinitions = ._reportDocument.DataDefinition.ParameterFields
                    Dim dsnParmF As CrystalDecisions.CrystalReports.Engine.ParameterFieldDefinition = parmFlds(nParmName)
                    dsnParmF.ApplyCurrentValues(discreteParmValues)
                End If
            End With
        End Sub

        Sub New()
            _objDictionary = New Dictionary(Of String, String)
        End Sub

        ''' <summary>
        ''' When ReportSource is empty, LoadReport runs first; it keeps the existing document and
        ''' logs it on. When a path is set, LoadReport must already have been called. Returns an
        ''' empty string on success, "18" on NullReferenceException, or otherwise the exception
        ''' message. A second call returns Add's duplicate-key message, because the names are
        ''' already in the map.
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
                            _objDictionary.Add(parmFlds.Item(i).Name, parmFlds.Item(i).PromptText)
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

        Public Sub Dispose()
            ' After this, every other member throws NullReferenceException.
            _objDictionary = Nothing
        End Sub

    End Class
End Class
