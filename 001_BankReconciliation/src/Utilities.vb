' Shared helpers for data objects. loadTblDefaults resets an object's properties to neutral values
' by reflection, and cloneProperties copies matching property values from one object to another
' while leaving the connection and context properties alone. A private routine sends a TextBox's
' text through Word's grammar checker using late binding and the clipboard. The nested chrs class
' supplies named string constants.
Imports System.Xml
Imports EvtaNex.EzBankRec.Common
Imports EvtaNex.Common
Imports EvtaNex.EzBankRec.DataModel

Public Class Utilities

    Private Const ProcessingDir As String = "BankProcessing"
    Private Const ErrorLogName As String = "bankimportErrors.xml"
    ''' <summary>
    ''' Visits every public property of nObj and writes a neutral value according to its type: an
    ''' empty string, False, zero for Byte, Short, Integer and Decimal, the date literal below for
    ''' dates, and a one-byte Binary. Properties of any other type are left as they are.
    ''' </summary>
    Public Shared Sub loadTblDefaults(ByVal nObj As Object)
        Try


            ' This one-element array holds a single zero byte and backs the Binary default.
            Dim d() As Byte = New Byte(0) {}

            For Each nprop As System.Reflection.PropertyInfo In nObj.GetType.GetProperties
                Dim nPropType As Type = nprop.PropertyType
                If nPropType = GetType(Byte) Then
                    nprop.SetValue(nObj, New Byte, Reflection.BindingFlags.SetProperty, Nothing, Nothing, Nothing)
                ElseIf nPropType = GetType(String) Then
                    nprop.SetValue(nObj, String.Empty, Reflection.BindingFlags.SetProperty, Nothing, Nothing, Nothing)
                ElseIf nPropType = GetType(Date) Then
                    ' Dates get this fixed literal rather than Date's default value.
                    nprop.SetValue(nObj, #1/1/1900#, Reflection.BindingFlags.SetProperty, Nothing, Nothing, Nothing)
                ElseIf nPropType = GetType(Boolean) Then
                    nprop.SetValue(nObj, False, Reflection.BindingFlags.SetProperty, Nothing, Nothing, Nothing)
                ElseIf nPropType = GetType(Decimal) Then
                    nprop.SetValue(nObj, New Decimal, Reflection.BindingFlags.SetProperty, Nothing, Nothing, Nothing)
                ElseIf nPropType = GetType(Short) Then
                    nprop.SetValue(nObj, New Short, Reflection.BindingFlags.SetProperty, Nothing, Nothing, Nothing)
                ElseIf nPropType = GetType(Short) OrElse nPropType = GetType(Integer) OrElse nPropType = GetType(Long) OrElse nPropType = GetType(Int32) Then
                    nprop.SetValue(nObj, New Integer, Reflection.BindingFlags.SetProperty, Nothing, Nothing, Nothing)
                ElseIf nPropType = GetType(Long) Then
                    nprop.SetValue(nObj, New Long, Reflection.BindingFlags.SetProperty, Nothing, Nothing, Nothing)
                ElseIf nPropType = GetType(System.Data.Linq.Binary) Then
                    nprop.SetValue(nObj, New System.Data.Linq.Binary(d), Reflection.BindingFlags.GetProperty, Nothing, Nothing, Nothing)
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Copies each property value of srcObj onto destObj when destObj has a property of the same
    ''' name, skipping ConnCls and CompanyDataContext so the destination keeps its own connection
    ''' and context. The write goes through the source's PropertyInfo, so destObj must be an
    ''' instance of the type that declares that property.
    ''' </summary>
    Friend Shared Sub cloneProperties(srcObj As Object, destObj As Object)
        For Each srcProp As System.Reflection.PropertyInfo In srcObj.GetType.GetProperties
            If srcProp.Name.Trim <> "ConnCls" AndAlso srcProp.Name.Trim <> "CompanyDataContext" AndAlso Not IsNothing(destObj.GetType.GetProperty(srcProp.Name.Trim)) Then
                srcProp.SetValue(destObj, srcProp.GetValue(srcObj, Nothing), Nothing)
            End If
        Next

    End Sub


    ''' <summary>
    ''' Pastes the box's text into a new invisible Word document, runs CheckGrammar, copies the
    ''' document back, and replaces the box's text with the result. An empty box returns before Word
    ''' is started, and the clipboard contents are overwritten along the way.
    ''' </summary>
    Private Sub SpellAndGrammarCheck(YourTextbox As TextBox)
        Try
            'Declare a new instance of MS Word.
            Dim oWord As Object = Nothing, oDoc As Object = Nothing
            Dim ClpBrd As IDataObject = Nothing

            'Check if textbox is blank.
            If YourTextbox.Text = "" Then Exit Sub

            'Make a copy of the MS Word application object.
            oWord = Activator.CreateInstance(Type.GetTypeFromProgID("Word.Application"))

            'If you are checking the grammer of a document use the following sample.
            'Use code from here -------------------------------------------------------------------
            Dim Documents As Object = oWord.GetType.InvokeMember("Documents", Reflection.BindingFlags.GetProperty, Nothing, oWord, Nothing)
            ' Word is driven by late binding, so a wrong member name appears only at run time, as
            ' an exception.
            oDoc = Documents.GetType.InvokeMember("Add", Reflection.BindingFlags.InvokeMethod, Nothing, Documents, Nothing)

            'To here -------------------------------------------------------------------

            'Make MS Word invisible 
            oWord.Visible = False
            oWord.WindowState = 0
            oWord.Top = -3000


            'Copy the content of yourtextbox to the clipboard
            Clipboard.SetDataObject(YourTextbox.Text)

            'With the word application check the grammar
            With oDoc
                .Content.Paste()
                .Activate()
                .CheckGrammar()
                'Copy the document content back onto the clipboard
                .Content.Copy()
                ClpBrd = Clipboard.GetDataObject

                'Paste the data back into yourtextbox
                If ClpBrd.GetDataPresent(DataFormats.Text) Then
                    ' The box is changed only when the clipboard holds text after the copy back.
                    YourTextbox.Text = ClpBrd.GetData(DataFormats.Text)
                End If

                'Clean up - clear the clipboard and erase everything in word object
                .Saved = True
                .Close()
            End With

            'Close MS Word
            oWord.Quit()

        Catch wordExc As System.Runtime.InteropServices.COMException

            ' COM failures while driving Word get this fixed message; any other exception shows
            ' its own message as the box title.
            MsgBox("MS Word must be installed to perform spelling checks", MsgBoxStyle.OkOnly, "Spell check is not available")

        Catch exc As Exception

            MsgBox("Error, Make sure you have MS word installed.", MsgBoxStyle.OkOnly, exc.Message)

        End Try
    End Sub


#Region "private classes  and Shared members"

    ''' <summary>
    ''' A string-valued enumeration whose private constructor limits its instances to the shared
    ''' fields declared inside it.
    ''' </summary>
    Friend NotInheritable Class chrs
        Inherits StringEnumeration(Of chrs)

        Private Sub New(ByVal StringConstant As String)
            MyBase.New(StringConstant)
        End Sub

        ''' <summary>
        ''' In VB, a literal of six quote marks is a string of two double-quote characters.
        ''' </summary>
        Public Shared ReadOnly DoubleQuotes As chrs = New chrs("""""")

    End Class


#End Region

End Class
