''' <summary>The rules the jobs rest on: parsing bytes and hex, the two file layouts, saving and settings.</summary>
Public Class RuleTests

    ''' <summary>The main form, made on the thread that Run gives the test.</summary>
    Private Shared Function Editor() As Form1
        ' The rule tests call the helpers directly on this form without opening a file first.
        Return Global.RESEdit.My.MyProject.Forms.Form1
    End Function

    <Fact>
    Sub HexToDoubleAndHexToLong_ReadHexDigitsAndGiveZeroForAnythingElse()
        Run(Sub()
                For Each digits In {"1F", "1f"}
                    ' Hex digits are read without regard to case, so "1F" and "1f" both give 31.
                    Assert.Equal(31, Editor.HexToDouble(digits))
                    Assert.Equal(31, Editor.HexToLong(digits))
                Next
                ' Empty text, a non-hex digit and a sign all give 0 rather than an error.
                For Each notHex In {"", "1G", "-1"}
                    Assert.Equal(0, Editor.HexToDouble(notHex))
                    Assert.Equal(0, Editor.HexToLong(notHex))
                Next
                ' Sixteen F digits are beyond the range of Long, and the result is 0.
                Assert.Equal(0, Editor.HexToLong("FFFFFFFFFFFFFFFF"))
            End Sub)
    End Sub

    <Fact>
    Sub GetData_ReadsLittleEndianAsHexOrDecimal()
        Run(Sub()
                Dim data As Byte() = {&H34, &H12, &H5}
                ' The bytes 34 12 are read little-endian as 1234h, which gives "1234" as hex and
                ' 4660 as decimal.
                Assert.Equal("1234", Editor.GetData(data, 0, 2, True))
                Assert.Equal("4660", Editor.GetData(data, 0, 2, False))
                ' A single byte in hex keeps its two digits, so it reads "05".
                Assert.Equal("05", Editor.GetData(data, 2, 1, True))
            End Sub)
    End Sub

    <Fact>
    Sub GetText_DecodesBytesAndGivesNothingPastTheEnd()
        Run(Sub()
                Dim data = Bytes("Hi!!")
                Assert.Equal("Hi", Editor.GetText(data, 0, 2))
                Assert.Equal("", Editor.GetText(data, 2, 2))
            End Sub)
    End Sub

    <Fact>
    Sub GetTextUnicode_ReadsLittleEndianPairs()
        Run(Sub()
                ' Each character is read from a little-endian pair of bytes, so 4 bytes give two
                ' characters.
                Assert.Equal("A中", Editor.GetTextUnicode(UTF16("A中"), 0, 4))
            End Sub)
    End Sub

    <Fact>
    Sub GetUnicode_NamesTheScriptOfTheFirstCharacterAboveAscii()
        Run(Sub()
                ' The script comes from the first character above ASCII, as б shows in "Aб". Text
                ' that is all ASCII gives "Latin", and a character outside the known scripts, such
                ' as €, gives "Unicode".
                For Each named In {({"Hi", "Latin"}), ({"中文", "Chinese"}), ({"Aб", "Cyrillic"}), ({"€", "Unicode"})}
                    Assert.Equal(named(1), Editor.GetUnicode(UTF16(named(0)), 0, named(0).Length))
                Next
            End Sub)
    End Sub

    <Fact>
    Sub OpenResourceFile_ReadsTheUnicodeLayout()
        Run(Sub()
                Dim f = Shown()
                f.OpenResourceFile(UnicodeSample())
                Assert.Equal({"Hi|16|2|Unicode|Latin", "Yo|22|2|Unicode|Latin", "中文|30|2|Unicode|Chinese"}, Rows(f))
                Assert.Equal(0, PlatformID)
                ' A resource past 32767 with an AB byte: 中文 at 8012h, the index at 8016h.
                Dim far = Bytes(New Byte(32783) {}, 2, &HAB, UTF16("中文"), &H10, &H80, &H16, &H80)
                ' The first two bytes hold the index address 8016h, stored little-endian. The
                ' index lists 8010h and 8016h, and the first points at the length byte 2.
                far(0) = &H16
                far(1) = &H80
                Dim path = IO.Path.GetTempFileName()
                IO.File.WriteAllBytes(path, far)
                f.OpenResourceFile(path)
                ' The offset 8012h, which is 32786, is above 32767 and still reads as a positive
                ' number.
                Assert.Equal({"中文|32786|2|Unicode|Chinese"}, Rows(f))
            End Sub)
    End Sub

    <Fact>
    Sub SaveResourceFile_WritesUnicodeRowsAsTwoBytesEach()
        Run(Sub()
                Dim path = UnicodeSample()
                Dim target = IO.Path.ChangeExtension(path, ".r01")
                Dim f = Shown()
                f.OpenResourceFile(path)
                f.ListView1.Items(0).SubItems(1).Text = "H"
                f.ListView1.Items(2).SubItems(1).Text = "文A"
                f.SaveResourceFile(target)
                Dim expected = IO.File.ReadAllBytes(path)
                ' Unicode rows are padded in whole characters, so "H" becomes "H " and takes 4
                ' bytes at offset 16.
                UTF16("H ").CopyTo(expected, 16)
                UTF16("文A").CopyTo(expected, 30)
                Assert.Equal(expected, IO.File.ReadAllBytes(target))
            End Sub)
    End Sub

    <Fact>
    Sub Settings_ReadWritesTheDefaultOverAnEmptyValue_AndAnEmptyWriteKeepsTheValue()
        Run(Sub()
                ' The stored value is empty, so ReadSetting returns the default and also writes it
                ' back, as the next line shows.
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\CyleNor\RESEdit\SysFont\Size", "", "")
                Assert.Equal("8", ReadSetting("RESEdit", "SysFont", "Size", "8"))
                Assert.Equal("8", Setting("SysFont", "Size"))
                ' An empty write still reports success, but the earlier value stays in place.
                Assert.True(WriteSetting("RESEdit", "SysFont", "Size", ""))
                Assert.Equal("8", Setting("SysFont", "Size"))
                WriteSetting("RESEdit", "SysFont", "Size", "10")
                Assert.Equal("10", ReadSetting("RESEdit", "SysFont", "Size", "8"))
            End Sub)
    End Sub

End Class
