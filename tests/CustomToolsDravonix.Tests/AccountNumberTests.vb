Imports System.Reflection

Public Class AccountNumberTests

    ' Types one key into the inner text box, as the keyboard would; True when the control dropped it.
    Private Shared Function Press(acct As AccountNumber, key As Char) As Boolean
        Dim e As New KeyPressEventArgs(key)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(acct.AccountNumberX1, {e})
        Return e.Handled
    End Function

    <Fact>
    Public Sub KeysPastMaxNumberOfChars_AreDropped()
        Using acct As New AccountNumber With {.MaxNumberOfChars = 5}
            Dim seenByHost As New List(Of Char)
            Dim changedBy As Object = Nothing
            AddHandler acct.KeyPress, Sub(s, e) seenByHost.Add(e.KeyChar)
            AddHandler acct.Text_Changed, Sub(s, e) changedBy = s

            acct.Text = "1234"
            Assert.Same(acct.AccountNumberX1, changedBy)
            Assert.False(Press(acct, "5"c))
            acct.Text = "12345"
            Assert.True(Press(acct, "6"c))
            ' Backspace is a control key: it passes at the limit, so the text can still be shortened.
            Assert.False(Press(acct, ChrW(8)))
            ' The host's KeyPress handlers see every key, the dropped one too.
            Assert.Equal({"5"c, "6"c, ChrW(8)}, seenByHost)
        End Using
    End Sub

End Class
