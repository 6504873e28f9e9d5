' Loads a binary resource file into FBinData and lists the strings found in it as checked rows of
' ListView1, tinted in alternating colours. OpenResourceFile reads a table of 2-byte little-endian
' offsets from the end of the file into List1. It treats each pair of neighbouring offsets as the
' bounds of one record. It then picks one of two layouts by comparing the first two header words
' with the file size and IndexAddress: one is scanned for length-prefixed single-byte text and
' sets PlatformID to 1, the other for 2-byte text and sets PlatformID to 0. Every byte is read
' through GetData, which returns bytes as a reversed hex string, and HexToDouble turns such
' strings into numbers.
Imports System.Text
Imports System.IO
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each row holds a running number, the text, its start address, its length, an encoding name
    ''' and, for 2-byte files, a language name; the length is in bytes for single-byte text and in
    ''' characters for 2-byte text.
    ''' </summary>
    Sub OpenResourceFile(ByVal fname As String)
        ' Running row number shared by both layouts; its parity picks Snow for even rows and
        ' Cornsilk for odd ones.
        Dim TotalData As Long
        Dim itm As ListViewItem
        ' A file that can't be read ends at label 90 with nothing listed; an error while parsing
        ' jumps to label 100. Err is cleared once parsing ends.
        On Error GoTo 90
        CloseFile()
        ' The list stays hidden while rows are added and is shown again both on success and at
        ' label 90.
        ListView1.Visible = False
        ListView1.Items.Clear()
        List1.Items.Clear()
        TextBox1.Text = ""
        Button3.Enabled = False
        TextBox1.BackColor = Color.White

        AppProgress.Value = 0
        AppStatus.Text = "Loading..."

        Me.Text = Dir$(fname) & " - Resource Editor for Symbian OS"


        ' FBinData is sized to exactly the file length, so UBound(FBinData) is FileLen - 1, which
        ' the layout test below compares against.
        ReDim FBinData(FileLen(fname) - 1)
        Dim FS As New FileStream(fname, FileMode.Open, FileAccess.Read)
        Dim BR As New BinaryReader(FS)

        Dim BytePos As Integer
        For BytePos = 0 To FileLen(fname) - 1
            FBinData(BytePos) = BR.ReadByte()
        Next
        BR.Close()
        FS.Close()
        On Error GoTo 100
100:
        ' The last two bytes hold the index offset, little-endian: a file ending in 1C 02 gives
        ' GetData "021C" and an IndexAddress of 540.
        IndexAddress = HexToDouble(GetData(FBinData, FileLen(fname) - 2, 2, True))
        Dim Signature As String
        ' Three bytes from offset 9, as a reversed hex string; they are used only to reject a
        ' trailing 2-byte run whose hex contains them.
        Signature = GetData(FBinData, 9, 3, True)

        Dim DX As Double
        ' Each entry is 2 bytes, so DX = DX + 1 plus the loop step moves by 2. When FileLen - 2 -
        ' IndexAddress is even, the trailing offset field itself is read as the last entry, so the
        ' final record ends where the index begins.
        For DX = IndexAddress To FileLen(fname) - 2
            List1.Items.Add(GetData(FBinData, DX, 2, True))
            DX = DX + 1
            Application.DoEvents()
        Next DX
        ' With N entries there are N - 1 records, so a file with one entry or none lists nothing
        ' and the progress division below never runs with a zero divisor.
        TotalIndex = List1.Items.Count

        ' The sum of the first two little-endian words minus one is compared with UBound. For
        ' example, words 0010 and 0F00 in a 3856-byte file give 16 + 3840 - 1 = 3855 = UBound, so
        ' the 2-byte branch is taken. And does not short-circuit, so both tests always run.
        If HexToDouble(GetData(FBinData, 0, 2, True)) + HexToDouble(GetData(FBinData, 2, 2, True)) - 1 <> UBound(FBinData) And HexToDouble(GetData(FBinData, 0, 2, True)) <> IndexAddress Then
            ' Only five columns are filled on this path, so a sixth language column left from a
            ' 2-byte file is disposed.
            If ListView1.Columns.Count > 5 Then ListView1.Columns(5).Dispose()
            Dim LocalCount As Integer
            Dim CurPos, CurPos2 As Double
            Dim TotalByteCount As Double
            For LocalCount = 1 To TotalIndex - 1
                AppProgress.Value = LocalCount / (TotalIndex - 1) * 100
                CurPos = HexToDouble(List1.Items(LocalCount - 1))
                ' A record starting with 00 followed by a non-zero byte is scanned as a chain of
                ' blocks whose length byte sits at CurPos + 1.
                If GetData(FBinData, CurPos, 1, True) = "00" And GetData(FBinData, CurPos + 1, 1, True) <> "00" Then
                    For CurPos = HexToDouble(List1.Items(LocalCount - 1)) To HexToDouble(List1.Items(LocalCount))
                        TotalByteCount = HexToDouble(GetData(FBinData, CurPos + 1, 1, True))
                        ' Stops before a read could reach the next record: with CurPos 100, length
                        ' 5 and next offset 107, 100 + 5 + 2 = 107 ends the scan.
                        If CurPos + TotalByteCount + 2 >= HexToDouble(List1.Items(LocalCount)) Then Exit For

                        ' A block is followed only when the two bytes after it are equal; the
                        ' first of them then becomes the text length, and the text starts after
                        ' the second, at the new CurPos + 3.
                        If GetData(FBinData, CurPos + TotalByteCount + 1, 1, True) = GetData(FBinData, CurPos + TotalByteCount + 2, 1, True) Then

                            CurPos = CurPos + TotalByteCount

                            TotalByteCount = HexToDouble(GetData(FBinData, CurPos + 1, 1, True))

                            If TotalByteCount = 0 Then Exit For

                            If GetText(FBinData, CurPos + 3, TotalByteCount) <> "" Then
                                TotalData += 1
                                itm = ListView1.Items.Add(TotalData)
                                itm.SubItems.Add(GetText(FBinData, CurPos + 3, TotalByteCount))
                                itm.SubItems.Add(CurPos + 3)
                                itm.SubItems.Add(TotalByteCount)
                                itm.SubItems.Add("ASCII")
                                itm.SubItems.Add("")
                                itm.Checked = True
                                If TotalData / 2 = Fix(TotalData / 2) Then
                                    itm.BackColor = Color.Snow
                                Else
                                    itm.BackColor = Color.Cornsilk
                                End If
                                ' Together with the loop step this puts CurPos on the last text
                                ' byte, so the next pass reads the byte after the text as the next
                                ' length: with CurPos 50 and length 4 the text is 53-56 and the
                                ' next length is read at 57.
                                CurPos = CurPos + TotalByteCount + 1
                            End If
                        End If
                    Next
                Else
                    ' A record whose first two bytes are both non-zero is read as consecutive
                    ' strings, each preceded by a length byte; a length byte of 80 means the real
                    ' length is in the next byte.
                    If GetData(FBinData, CurPos, 1, True) <> "00" And GetData(FBinData, CurPos + 1, 1, True) <> "00" Then
                        Dim isOK As Boolean
                        For CurPos = HexToDouble(List1.Items(LocalCount - 1)) To HexToDouble(List1.Items(LocalCount))
                            isOK = False
                            If GetData(FBinData, CurPos, 1, True) = "80" Then
                                TotalByteCount = HexToDouble(GetData(FBinData, CurPos + 1, 1, True))
                                CurPos = CurPos + 1
                            Else
                                TotalByteCount = HexToDouble(GetData(FBinData, CurPos, 1, True))
                            End If

                            If TotalByteCount = 0 Then Exit For

                            ' A string that would reach the next record's offset ends the scan of
                            ' this record.
                            If CurPos + TotalByteCount >= HexToDouble(List1.Items(LocalCount)) Then Exit For

                            ' Any 00 byte from the length byte through the byte just after the
                            ' text ends the strings of this record, so a string is listed only if
                            ' neither it nor its following byte is zero.
                            For CurPos2 = CurPos To CurPos + 1 + TotalByteCount
                                If GetData(FBinData, CurPos2, 1, True) = "00" Then
                                    isOK = True
                                    Exit For
                                End If
                            Next

                            If isOK = True Then Exit For

                            If TotalByteCount = 0 Then Exit For

                            If GetText(FBinData, CurPos + 1, TotalByteCount) <> "" Then
                                TotalData += 1
                                itm = ListView1.Items.Add(TotalData)
                                itm.SubItems.Add(GetText(FBinData, CurPos + 1, TotalByteCount))
                                itm.SubItems.Add(CurPos + 1)
                                itm.SubItems.Add(TotalByteCount)
                                itm.SubItems.Add("ASCII")
                                itm.SubItems.Add("")
                                itm.Checked = True
                                If TotalData / 2 = Fix(TotalData / 2) Then
                                    itm.BackColor = Color.Snow
                                Else
                                    itm.BackColor = Color.Cornsilk
                                End If
                                ' With CurPos 20 and length 3 the text is bytes 21-23, and with
                                ' the loop step the next length byte is read at 24.
                                CurPos = CurPos + TotalByteCount
                            End If
                        Next
                    End If
                End If
            Next LocalCount
            PlatformID = 1
        Else
            PlatformID = 0

            ' The 2-byte layout rebuilds all six columns; the sixth holds the language name from
            ' GetUnicode.
            ListView1.Columns.Clear()
            ListView1.Columns.Add("项目")
            ListView1.Columns.Add("串", 200)
            ListView1.Columns.Add("地址", 80)
            ListView1.Columns.Add("有限的长度", 90)
            ListView1.Columns.Add("类型", 70)
            ListView1.Columns.Add("语言", 100)

            Dim LA, CurPos As Double
            Dim FindEnd, EndString As Boolean
            Dim Str As String
            Dim FindPos, db As Double
            Dim StartString As Double

            Dim LocalCount As Integer
            For LocalCount = 1 To TotalIndex - 1
                AppProgress.Value = LocalCount / (TotalIndex - 1) * 100
                EndString = False
                ' First pass: EndString is set when the record contains an AB byte anywhere; it
                ' suppresses the trailing run below and makes the third pass jump to the first AB.
                For FindPos = HexToDouble(List1.Items(LocalCount - 1)) To HexToDouble(List1.Items(LocalCount))
                    If GetData(FBinData, FindPos, 1, True) = "AB" Then
                        EndString = True
                        Exit For
                    End If
                Next FindPos

                FindEnd = False
                Str = ""
                LA = HexToDouble(List1.Items(LocalCount - 1))
                ' Second pass: it walks the record in 2-byte units (the CurPos + 1 inside plus the
                ' step) and splits it at each unit with bytes 28 20. For example, 41 00 42 00 28
                ' 20 at 200 gives a row "AB" with address 200 and length 2, after which LA becomes
                ' 206.
                For CurPos = HexToDouble(List1.Items(LocalCount - 1)) To HexToDouble(List1.Items(LocalCount)) - 2
                    If GetData(FBinData, CurPos, 1, True) = "28" And GetData(FBinData, CurPos + 1, 1, True) = "20" Then

                        ' Two separators in a row leave CurPos equal to LA, so no empty row is
                        ' added.
                        If CurPos - LA <> 0 Then
                            TotalData += 1
                            itm = ListView1.Items.Add(TotalData)
                            itm.SubItems.Add(Str)
                            itm.SubItems.Add(LA)
                            itm.SubItems.Add((CurPos - LA) / 2)
                            itm.SubItems.Add("Unicode")
                            itm.SubItems.Add(GetUnicode(FBinData, LA, (CurPos - LA) / 2))
                            If TotalData / 2 = Fix(TotalData / 2) Then
                                itm.BackColor = Color.Snow
                            Else
                                itm.BackColor = Color.Cornsilk
                            End If
                            itm.Checked = True
                        End If

                        Str = ""
                        LA = CurPos + 2
                    Else
                        Str = Str & GetTextUnicode(FBinData, CurPos, 2)
                    End If
                    CurPos = CurPos + 1
                Next CurPos

                ' After the pass CurPos is the first unit position past the bound, so CurPos - LA
                ' covers the text after the last separator. That text is listed only when the
                ' record has no AB byte and its hex contains neither Signature nor 0000.
                If Str <> "" And FindEnd = False Then
                    If CurPos - LA <> 0 And EndString = False Then
                        If InStr(GetData(FBinData, LA, CurPos - LA, True), Signature, vbTextCompare) = 0 And InStr(GetData(FBinData, LA, CurPos - LA, True), "0000", vbTextCompare) = 0 Then
                            TotalData += 1
                            itm = ListView1.Items.Add(TotalData)
                            itm.SubItems.Add(Str)
                            itm.SubItems.Add(LA)
                            itm.SubItems.Add((CurPos - LA) / 2)
                            itm.SubItems.Add("Unicode")
                            itm.SubItems.Add(GetUnicode(FBinData, LA, (CurPos - LA) / 2))
                            itm.Checked = True
                            If TotalData / 2 = Fix(TotalData / 2) Then
                                itm.BackColor = Color.Snow
                            Else
                                itm.BackColor = Color.Cornsilk
                            End If
                        End If
                    End If
                    Str = ""
                End If

                ' Third pass: an AB byte marks a string whose length in characters is the byte
                ' just before it, with the text as 2-byte units right after it. For example, 03 at
                ' 300 and AB at 301 followed by 41 00 42 00 43 00 give "ABC", address 302, length
                ' 3.
                For db = HexToDouble(List1.Items(LocalCount - 1)) To HexToDouble(List1.Items(LocalCount))
                    ' The jump lands on the first AB, so no marker is lost; from there every AB
                    ' byte in the record, including ones inside text, is taken as a marker.
                    If EndString = True Then
                        EndString = False
                        StartString = db
                        For FindPos = StartString To HexToDouble(List1.Items(LocalCount))
                            If GetData(FBinData, FindPos, 1, True) = "AB" Then
                                db = FindPos
                                Exit For
                            End If
                        Next FindPos
                    End If

                    If GetData(FBinData, db, 1, True) = "AB" Then
                        ' A zero length byte before AB adds no row.
                        If HexToDouble(GetData(FBinData, db - 1, 1, True)) * 2 <> 0 Then
                            TotalData += 1
                            itm = ListView1.Items.Add(TotalData)
                            itm.SubItems.Add(GetTextUnicode(FBinData, db + 1, HexToDouble(GetData(FBinData, db - 1, 1, True)) * 2))
                            itm.SubItems.Add(db + 1)
                            itm.SubItems.Add(HexToDouble(GetData(FBinData, db - 1, 1, True)))
                            itm.SubItems.Add("Unicode")
                            itm.SubItems.Add(GetUnicode(FBinData, db + 1, HexToDouble(GetData(FBinData, db - 1, 1, True))))
                            itm.Checked = True
                            If TotalData / 2 = Fix(TotalData / 2) Then
                                itm.BackColor = Color.Snow
                            Else
                                itm.BackColor = Color.Cornsilk
                            End If
                        End If
                    End If
                    Application.DoEvents()
                Next db
                Application.DoEvents()

            Next LocalCount
        End If

        If Err.Number <> 0 Then Err.Clear()
        ListView1.Visible = True
        AppProgress.Value = 0
        AppStatus.Text = "准备"
        mnCheckAll.Text = "Uncheck All"
        mnCheckAll.Enabled = True
        Button3.Enabled = True
        mnClose.Enabled = True
        mnClose2.Enabled = True
        mnSaveAs.Enabled = True
        mnSaveAs2.Enabled = True
        If ListView1.Items.Count <> 0 Then ListView1.Items(0).Selected = True
        Exit Sub
90:
        ' Reached when the file can't be opened or read; the message shows the error text, and the
        ' menu items enabled on success are left unchanged.
        MsgBox(Err.Description, MsgBoxStyle.Critical, "RESEdit")
        CloseFile()
        ListView1.Visible = True
    End Sub

    ''' <summary>
    ''' Converts a hex string digit by digit, weighting each digit by 16 to the power of its
    ''' distance from the right end: "1A2" gives 256 + 160 + 2 = 418. Any character that is not a
    ''' hex digit makes the whole result 0, and an empty string also gives 0.
    ''' </summary>
    Public Function HexToDouble(ByRef hexVal As String) As Double
        On Error GoTo 200

        Dim DigitValue As Double
        Dim CharPos As Long
        HexToDouble = 0
        For CharPos = 1 To Len(hexVal)
            DigitValue = 0

            If IsNumeric(Mid(hexVal, CharPos, 1)) = True Then
                DigitValue = Mid(hexVal, CharPos, 1) * 16 ^ (Len(hexVal) - CharPos)
            Else
                Select Case UCase(Mid(hexVal, CharPos, 1))
                    Case "A"
                        DigitValue = 10 * 16 ^ (Len(hexVal) - CharPos)
                    Case "B"
                        DigitValue = 11 * 16 ^ (Len(hexVal) - CharPos)
                    Case "C"
                        DigitValue = 12 * 16 ^ (Len(hexVal) - CharPos)
                    Case "D"
                        DigitValue = 13 * 16 ^ (Len(hexVal) - CharPos)
                    Case "E"
                        DigitValue = 14 * 16 ^ (Len(hexVal) - CharPos)
                    Case "F"
                        DigitValue = 15 * 16 ^ (Len(hexVal) - CharPos)
                    Case Else
                        Return (0)
                End Select
            End If
            HexToDouble += DigitValue
        Next
        Exit Function
200:
        Return (0)
    End Function

    ''' <summary>
    ''' Decodes ByteLength bytes from ByteOffset. Offset plus length must not exceed UBound: in a
    ''' 10-byte array, offset 5 with length 4 reads bytes 5-8, but length 5 returns "", so the
    ''' array's last byte is never included.
    ''' </summary>
    Public Function GetText(ByRef Bindata() As Byte, ByRef ByteOffset As Double, ByRef ByteLength As Double) As String
        If ByteLength + ByteOffset > UBound(Bindata) Then
            Return ""
        End If

        On Error Resume Next

        Dim LoopValue As Double
        Dim tString As String = ""
        Dim bBytes() As Byte
        Dim Decoded As String
        Dim TextCodePage As Integer

        ' A ByteLength of 0 gives an empty array, which decodes to "".
        ReDim bBytes(ByteLength - 1)


        TextCodePage = ecd(0, 0, CodePage)


        ' The bytes are decoded together with the code page from ecd, so a character of a
        ' double-byte code page keeps both its bytes.
        For LoopValue = ByteOffset To ByteOffset + ByteLength - 1
            ' Each byte makes a round trip through a two-digit hex string and HexToLong.
            bBytes(LoopValue - ByteOffset) = HexToLong(GetData(Bindata, LoopValue, 1, True))
        Next
        Decoded = System.Text.Encoding.GetEncoding(TextCodePage).GetString(bBytes)
        tString = tString & Decoded
        Return tString
    End Function

    ''' <summary>
    ''' Reads 2-byte little-endian units and turns each into one character with ChrW: 41 00 42 00
    ''' with ByteLength 4 gives "AB". ByteLength counts bytes, unlike GetUnicode's CharLength, and
    ''' an odd ByteLength still reads a full unit for the last character.
    ''' </summary>
    Public Function GetTextUnicode(ByRef Bindata() As Byte, ByRef ByteOffset As Double, ByRef ByteLength As Double) As String
        On Error Resume Next

        Dim LoopValue As Double
        Dim TempStr As String = ""

        For LoopValue = ByteOffset To ByteOffset + ByteLength - 1
            TempStr = TempStr & ChrW(HexToLong(GetData(Bindata, LoopValue, 2, True)))
            LoopValue = LoopValue + 1
        Next

        Return TempStr
    End Function

    ''' <summary>
    ''' Names the script of CharLength little-endian 2-byte characters from ByteOffset by the
    ''' Unicode block of the first character above U+007F: 2D 4E gives "Chinese". Text that is
    ''' all below U+0080 gives "Latin".
    ''' </summary>
    Public Function GetUnicode(ByRef Bindata() As Byte, ByRef ByteOffset As Double, ByRef CharLength As Double) As String
        On Error Resume Next

        Dim LoopValue As Double
        Dim CharCode As Long

        For LoopValue = ByteOffset To ByteOffset + CharLength * 2 - 1 Step 2
            CharCode = HexToLong(GetData(Bindata, LoopValue, 2, True))
            If CharCode > &H7F Then
                Select Case CharCode
                    ' Accented Latin letters return the same name as text that is all below 80
                    ' hex.
                    Case &H80 To &H24F
                        Return "Latin"
                    Case &H370 To &H3FF
                        Return "Greek"
                    Case &H400 To &H4FF
                        Return "Cyrillic"
                    Case &H590 To &H5FF
                        Return "Hebrew"
                    Case &H600 To &H6FF
                        Return "Arabic"
                    Case &HE00 To &HE7F
                        Return "Thai"
                    Case &H3040 To &H30FF
                        Return "Japanese"
                    ' Han characters return Chinese even in Japanese text, unless a kana character
                    ' comes before them.
                    Case &H3400 To &H4DBF, &H4E00 To &H9FFF
                        Return "Chinese"
                    Case &HAC00 To &HD7AF
                        Return "Korean"
                    Case Else
                        Return "Unicode"
                End Select
            End If
        Next

        Return "Latin"
    End Function

    ''' <summary>
    ''' Returns the bytes from the highest address down, each as two hex digits, so a little-endian
    ''' value reads as ordinary hex: bytes 34 12 give "1234". With HexData False the same string is
    ''' converted and returned in decimal, "4660". ByteOffset is rounded by CLng, and errors such as
    ''' an offset past the array do not reach the caller.
    ''' </summary>
    Public Function GetData(ByRef Bindata() As Byte, ByRef ByteOffset As Double, ByRef ByteLength As Double, ByRef HexData As Boolean) As String
        On Error Resume Next

        Dim CurPos As Double
        Dim StartPos As Long
        Dim Value1, TempStr As String

        StartPos = CLng(ByteOffset)
        CurPos = StartPos + ByteLength - 1

        TempStr = ""
        For LoopValue As Double = StartPos To StartPos + ByteLength - 1
            ' Hex gives a single digit for bytes below 10 hex, so a 0 is added to keep every byte
            ' two characters wide: bytes 01 05 give "0501" (1281) rather than "51".
            If Len(Hex(Bindata(CurPos))) = 2 Then
                TempStr = TempStr & Hex(Bindata(CurPos))
            ElseIf Len(Hex(Bindata(CurPos))) = 1 Then
                TempStr = TempStr & "0" & Hex(Bindata(CurPos))
            End If
            CurPos = CurPos - 1

        Next LoopValue

        If HexData = True Then
            Return TempStr
        Else
            Value1 = HexToDouble(TempStr)
            Return CStr(Value1)
        End If
    End Function


End Class
