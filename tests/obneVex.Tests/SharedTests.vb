Imports Microsoft.Win32

Public Class SharedTests

    <Fact>
    Public Sub DSNtoConnStr_BuildsASqlClientStringFromTheOdbcDsn()
        ' The DSN is written under HKEY_LOCAL_MACHINE's ODBC.INI key and deleted in Finally, so it
        ' is removed even when an assertion fails.
        Const key As String = "SOFTWARE\ODBC\ODBC.INI\OBNETESTDSN"
        Using dsn = Registry.LocalMachine.CreateSubKey(key)
            ' The trailing space in the server value is trimmed, as the expected Data Source
            ' shows.
            dsn.SetValue("Server", "127.0.0.1,14330 ")
            dsn.SetValue("Driver", "C:\Windows\system32\sqlncli10.dll")
        End Using
        Try
            Dim result = dravonixShared.DSNtoConnStr("OBNETESTDSN", "sa", "pw", "TWO05", Nothing)
            Assert.Equal(0, result.ErrNumber)
            ' StartsWith leaves room for further settings after the password.
            Assert.StartsWith("Data Source=127.0.0.1,14330;Initial Catalog=TWO05;Integrated Security=False;Persist Security Info=False;User ID=sa;Password=pw", result.ConnStr)
            Assert.Equal("TWO05", dravonixShared.getnDBFromConnStr(result.ConnStr))

            ' An empty password switches to Windows authentication, so the string ends with SSPI.
            Assert.EndsWith(";Integrated Security=SSPI", dravonixShared.DSNtoConnStr("OBNETESTDSN", "sa", "", "TWO05", Nothing).ConnStr)

            Using dsn = Registry.LocalMachine.CreateSubKey(key)
                ' A driver path other than the SQL Native Client DLL gives error 1 and no string,
                ' and an unknown DSN gives no string either.
                dsn.SetValue("Driver", "/usr/lib/libtdsodbc.so")
            End Using
            Dim refused = dravonixShared.DSNtoConnStr("OBNETESTDSN", "sa", "pw", "TWO05", Nothing)
            Assert.Equal(1, refused.ErrNumber)
            Assert.Null(refused.ConnStr)
            Assert.Null(dravonixShared.DSNtoConnStr("NODSN", "sa", "pw", "TWO05", Nothing).ConnStr)
        Finally
            Registry.LocalMachine.DeleteSubKeyTree(key)
        End Try
    End Sub

    <Fact>
    Public Sub IncrementDecrementStringValue_ChangesTheTrailingNumber()
        Dim value = "INV009"
        ' The trailing digits change by one and keep their width: INV009 goes up to INV010 and
        ' back down to INV009. A value with no digits returns False and is left unchanged.
        Assert.True(dravonixShared.incrementDecrementStringValue(value, True))
        Assert.Equal("INV010", value)
        Assert.True(dravonixShared.incrementDecrementStringValue(value, False))
        Assert.Equal("INV009", value)
        Dim noNumber = "INV"
        Assert.False(dravonixShared.incrementDecrementStringValue(noNumber, True))
        Assert.Equal("INV", noNumber)
    End Sub

    <Fact>
    Public Sub TextHelpers_FormatAndSearch()
        ' Fourteen digits split into area code, exchange, number and a four-digit extension, while
        ' ten digits give no extension.
        Assert.Equal("(555)123-4567 Ext:1234", dravonixShared.fmtPhone("55512345671234"))
        Assert.Equal("(555)123-4567", dravonixShared.fmtPhone("5551234567"))
        Assert.Equal("12345-6789", dravonixShared.fmtZipCode("123456789"))
        ' StrIn matches when the text contains any of the comma-separated items. Case counts
        ' unless the third argument is True.
        Assert.True(dravonixShared.StrIn("CHECK 1002", "DEP,CHECK"))
        Assert.False(dravonixShared.StrIn("check", "DEP,CHECK"))
        Assert.True(dravonixShared.StrIn("check", "DEP,CHECK", True))
        ' @MM becomes the two-digit month and @ID becomes the second argument, and the result is
        ' upper-cased, so inv becomes INV.
        Assert.Equal("INV" & Now.Month.ToString("00") & "-7", dravonixShared.VariableReplace("inv@MM-@ID", "7"))
        ' 300 is 256 + 32 + 8 + 4, padded to 16 bits.
        Assert.Equal("0000000100101100", dravonixShared.DecToBin(300))
        Assert.Equal(#1/31/2024#, dravonixShared.eom(#1/15/2024#))
    End Sub

    <Fact>
    Public Sub Bits_SetTestAndClear()
        ' Bit numbers start at 1, so bit 3 is the value 4.
        Dim flags As Object = 0
        dravonixShared.BitSet(flags, 3)
        Assert.Equal(4, CInt(flags))
        Assert.True(dravonixShared.BitTest(flags, 3))
        dravonixShared.BitClear(flags, 3)
        Assert.False(dravonixShared.BitTest(flags, 3))
    End Sub

End Class
