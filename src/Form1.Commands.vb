Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Errors from any of these assignments are ignored, so the later controls are still moved.
        On Error Resume Next
        ' The offsets keep the list filling the window and keep the buttons and text boxes at a
        ' fixed distance from the right edge.
        ListView1.Width = Me.Width - 7
        ListView1.Height = Me.Height - 83 - StatusStrip1.Height
        Button1.Left = Me.Width - 80
        TextBox1.Width = Me.Width - 289
        TextBox2.Left = Me.Width - 190
        Button3.Left = Me.Width - 280

    End Sub

    'Sub for change font and style
    Sub ChangeFont()
        Dim fntStyle As FontStyle
        Dim blnBold As Boolean
        Dim blnItalic As Boolean
        Dim blnUnderline As Boolean
        Dim sngSize As Single
        Dim strFontName As String
        Dim blnStrikethrough As Boolean

        'Get font Information
        blnStrikethrough = ReadSetting("RESEdit", "SysFont", "Strikethrough", "False")
        blnUnderline = ReadSetting("RESEdit", "SysFont", "Underline", "False")
        sngSize = ReadSetting("RESEdit", "SysFont", "Size", "8")
        ' Size, then style, then name are applied in turn. Each new Font copies the properties of
        ' the one before it, so the order keeps all three.
        ListView1.Font = New Font(ListView1.Font.Name, sngSize, ListView1.Font.Style)
        blnItalic = ReadSetting("RESEdit", "SysFont", "Italic", "False")
        blnBold = ReadSetting("RESEdit", "SysFont", "Bold", "False")

        'Combine style values
        ' FontStyle.Regular is 0, so a flag that is turned off adds nothing to the Or.
        fntStyle = (IIf(blnBold = True, FontStyle.Bold, FontStyle.Regular)) Or
                    (IIf(blnItalic = True, FontStyle.Italic, FontStyle.Regular)) Or
                    (IIf(blnUnderline = True, FontStyle.Underline, FontStyle.Regular)) Or
                    (IIf(blnStrikethrough = True, FontStyle.Strikeout, FontStyle.Regular))

        'Set font style and size to controls
        ListView1.Font = New Font(ListView1.Font, fntStyle)

        'Get font name
        strFontName = ReadSetting("RESEdit", "SysFont", "Name", "Tahoma")
        ListView1.Font = New Font(strFontName, ListView1.Font.Size, ListView1.Font.Style)
        ' The text boxes only take the font name from the settings. Their size and style come from
        ' TextBox1.
        TextBox2.Font = New Font(strFontName, TextBox1.Font.Size, TextBox1.Font.Style)
        TextBox1.Font = New Font(strFontName, TextBox1.Font.Size, TextBox1.Font.Style)
    End Sub
    'Save the size and position of window
    Sub SavePos()
        ' The last open file is remembered only when a file is open.
        If (RSCFile <> "") Then
            WriteSetting("RESEdit", "File", "Open", RSCFile)
        End If
        ' Size and position are only saved in the normal window state, so maximised or minimised
        ' bounds are never remembered.
        If (Me.WindowState <> FormWindowState.Maximized And Me.WindowState <> FormWindowState.Minimized) Then
            ' The saved size is never below 630 by 409, even if the window was made smaller.
            If Me.Height < 409 Then
                WriteSetting("RESEdit", "Form", "Height", CStr(409))
            Else
                WriteSetting("RESEdit", "Form", "Height", CStr(Me.Height))
            End If
            If Me.Width < 630 Then
                WriteSetting("RESEdit", "Form", "Width", CStr(630))
            Else
                WriteSetting("RESEdit", "Form", "Width", CStr(Me.Width))
            End If
            ' A window more than 10 pixels off the left edge, or past the right edge of the
            ' primary screen, is saved centred instead. Example: a screen 1920 wide and a window
            ' 630 wide give 645.
            If (Me.Left < -10) Or (Me.Left > (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width)) Then
                WriteSetting("RESEdit", "Form", "Left", CStr(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width / 2 - Me.Width / 2))
            Else
                WriteSetting("RESEdit", "Form", "Left", CStr(Me.Left))
            End If
            If (Me.Top < -10) Or (Me.Top > (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height)) Then
                WriteSetting("RESEdit", "Form", "Top", CStr(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height / 2 - Me.Height / 2))
            Else
                WriteSetting("RESEdit", "Form", "Top", CStr(Me.Top))
            End If
        End If
    End Sub
    'Save resouce file
    Sub SaveResourceFile(ByRef fname As String)
        Dim intMul, BeginPos As Double
        Dim i As Long
        Dim lngI As Long
        Dim strdecimalValue As String
        Dim lngUnicode As Long
        Dim fs As FileStream
        Dim bw As BinaryWriter
        Dim j As Integer
        Dim strStr As String
        Dim li As ListViewItem

        ' PlatformID 1 stores one byte per character. Any other value stores two bytes per
        ' character.
        If PlatformID = 1 Then
            intMul = 1
        Else
            intMul = 2
        End If
        'Delete the file first if it exists.
        If (Dir(fname) <> "") Then
            Kill(fname)
        End If
        AppStatus.Text = "Saving..."

        ' Use FOR EACH... NEXT to examine each item in turn.
        For Each li In ListView1.Items
            ' Check only checked items include top (category)
            If li.Checked Then
                lngI = 0
                ' Each checked entry fills SubItems(3) characters starting at byte offset
                ' SubItems(2) in FBinData. On PlatformID 1 that is one byte per character,
                ' otherwise two. Example: length 5 at offset 100 on the two-byte platform fills
                ' bytes 100 to 109.
                For BeginPos = 0 To CDbl(li.SubItems(3).Text) * intMul - 1
                    If PlatformID = 1 Then
                        strStr = li.SubItems(1).Text
                        ' Pad the text with spaces up to the stored length so every position in
                        ' the loop has a character. Text longer than the stored length is cut,
                        ' because the loop never reaches past it.
                        If Len(li.SubItems(1).Text) < CInt(li.SubItems(3).Text) Then
                            For i = 1 To CInt(li.SubItems(3).Text) - Len(li.SubItems(1).Text)
                                strStr = strStr & " "
                            Next
                        End If

                        ' On the one-byte platform the text is encoded in the code page chosen
                        ' through ecd(0, 0, CodePage), one byte at each position, so a character
                        ' of a double-byte code page fills two.
                        FBinData(BeginPos + CInt(li.SubItems(2).Text)) = System.Text.Encoding.GetEncoding(CInt(ecd(0, 0, CodePage))).GetBytes(strStr)(BeginPos)
                    Else
                        strStr = li.SubItems(1).Text
                        If Len(li.SubItems(1).Text) < CInt(li.SubItems(3).Text) Then
                            For i = 1 To CInt(li.SubItems(3).Text) - Len(li.SubItems(1).Text)
                                strStr = strStr & " "
                            Next
                        End If

                        ' lngI counts characters while BeginPos counts bytes. BeginPos is also
                        ' advanced inside the body, so each pass writes two bytes and the loop
                        ' covers length times 2 bytes.
                        lngI = lngI + 1
                        If lngI <= Len(strStr) Then
                            lngUnicode = AscW(Mid(strStr, lngI, 1))
                            ' Convert to Hexadecimal
                            If lngUnicode > 255 Then
                                strdecimalValue = Hex(lngUnicode)
                                ' Fulfill the length to 4 digit
                                Do While Len(strdecimalValue) < 4
                                    strdecimalValue = "0" & strdecimalValue
                                Loop

                                FBinData(BeginPos + CInt(li.SubItems(2).Text)) = HexToLong(Mid(strdecimalValue, 3, 2))
                                BeginPos = BeginPos + 1
                                FBinData(BeginPos + CInt(li.SubItems(2).Text)) = HexToLong(Mid(strdecimalValue, 1, 2))
                            Else
                                ' Characters up to 255 are written as the character code followed
                                ' by a zero high byte. Example: "é" (233) becomes E9 00.
                                FBinData(BeginPos + CInt(li.SubItems(2).Text)) = CByte(AscW(Mid(strStr, lngI, 1)))
                                BeginPos = BeginPos + 1
                                FBinData(BeginPos + CInt(li.SubItems(2).Text)) = 0
                            End If
                        End If
                    End If
                Next BeginPos

            End If
        Next

        ' Create a file to write to.
        fs = New FileStream(fname, FileMode.Create)
        bw = New BinaryWriter(fs)
        ' The whole buffer is written, so unchecked entries keep the bytes they had when the file
        ' was loaded. Checked entries stay changed in FBinData after saving, so later saves of the
        ' same session include them.
        For j = 0 To UBound(FBinData)
            ' Write to the file.
            bw.Write(FBinData(j))
        Next j
        ' Close open file handles.
        bw.Close()
        fs.Close()
        cd1.FileName = fname
        Me.Text = Dir(fname)
        AppStatus.Text = "Ready"
        If Err.Number Then
            MsgBox("RESEdit", MsgBoxStyle.Critical, Err.Description)
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        'Save data and jump to next item
        If ListView1.Items.Count = 0 Then Return
        Dim strNew As String
        Dim aryByte() As Byte
        Dim strTemp As String
        Dim blnWarning As Boolean
        Dim CodePageNo, intI As Integer
        strNew = TextBox1.Text
        'Check the length is equal to original, otherwise WRE will crash
        If CLng(ListView1.Items(Lid).SubItems(3).Text) > Len(strNew) Then
            Do While Len(strNew) < CLng(ListView1.Items(Lid).SubItems(3).Text)
                strNew = strNew & " "
            Loop
        ElseIf CLng(ListView1.Items(Lid).SubItems(3).Text) < Len(strNew) Then
            strNew = Mid(strNew, 1, CLng(ListView1.Items(Lid).SubItems(3).Text))
        End If
        ReDim aryByte(0)
        strTemp = ""
        blnWarning = False
        CodePageNo = ecd(0, 0, CodePage)
        ' Each character is converted to the code page and back one at a time. The warning flag is
        ' only set on PlatformID 1, and only when the round trip does not give back the same
        ' character.
        For intI = 1 To Len(strNew)
            aryByte = System.Text.Encoding.GetEncoding(CodePageNo).GetBytes(Mid(strNew, intI, 1))
            If PlatformID = 1 And Mid$(strNew, intI, 1) <> System.Text.Encoding.GetEncoding(CodePageNo).GetString(aryByte) Then
                blnWarning = True
            End If
            strTemp = strTemp & System.Text.Encoding.GetEncoding(CodePageNo).GetString(aryByte)
        Next

        ' On PlatformID 1 the list keeps the round-tripped text, so the list shows what the code
        ' page can store. Other platforms keep the typed text.
        If blnWarning = False Then
            ' If conversion error was found, check if user still want to continue
            If PlatformID = 1 Then
                ListView1.Items(Lid).SubItems(1).Text = strTemp
            Else
                ListView1.Items(Lid).SubItems(1).Text = strNew
            End If
        Else
            If MsgBox("Encoding Warning: There are some characters that can not encode with the code page you selected." + vbCrLf + vbCrLf + "The character will replace with ""?"" when save file. Please select another code pages." + vbCrLf + vbCrLf + "Click OK to submit the change or click Cancel to cancel.", MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "RESEdit") = MsgBoxResult.Ok Then
                ' After OK the typed text is stored as it is, not the round-tripped text. The
                ' conversion happens again at save time.
                ListView1.Items(Lid).SubItems(1).Text = strNew
            Else
                ' Cancel leaves the entry unchanged and keeps the same item selected.
                Return
            End If
        End If

        ' Move to the next entry, going back to the first entry after the last one.
        Lid = Lid + 1
        If Lid + 1 > ListView1.Items.Count Then
            Lid = 0
        End If
        ListView1.HideSelection = False
        ListView1.Items(Lid).Selected = True
        ListView1.Items(Lid).EnsureVisible()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Dim strNew As String
        If ListView1.Items.Count = 0 Then Return
        strNew = TextBox1.Text
        'show backcolor light blue if the source is less than current length
        'otherwise show backcolor light blue if less and change backcolor to light red
        If CLng(ListView1.Items(Lid).SubItems(3).Text) > Len(strNew) Then
            TextBox1.BackColor = Color.Azure
        Else
            TextBox1.BackColor = Color.MistyRose
        End If

    End Sub

    Private Sub mnCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnCheckAll.Click
        Dim intI As Integer
        ' The menu text itself holds the toggle state, so changing the caption changes the
        ' behaviour.
        If mnCheckAll.Text = "Check All" Then
            For intI = 0 To ListView1.Items.Count - 1
                ListView1.Items(intI).Checked = True
            Next
            mnCheckAll.Text = "Uncheck All"
        Else
            For intI = 0 To ListView1.Items.Count - 1
                ListView1.Items(intI).Checked = False
            Next
            mnCheckAll.Text = "Check All"
        End If
    End Sub

    Private Sub mnSaveAs2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnSaveAs2.Click
        SaveFile()
    End Sub

    Private Sub mnFontColor2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnFontColor2.Click
        SetColor()
    End Sub

    Private Sub mnChangeFont2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnChangeFont2.Click
        SetFont()
    End Sub

    Private Sub mnClose2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnClose2.Click
        CloseFile()
    End Sub

    Private Sub mnExit2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem1.Click
        CloseApp()
    End Sub

    'Sub fired when open file menu pressed
    Sub OpenFile()
        'choose a file and open it
        cd1.Title = "Open Symbian Resource File"
        cd1.Filter = "Resource files (*.r**)" & "|" & "*.r**"
        cd1.RestoreDirectory = True
        Dim result As DialogResult = cd1.ShowDialog()

        'If the user chooses a file, load its contents.
        If result = DialogResult.OK Then
            OpenResourceFile(cd1.FileName)
            ' Set the save file name to the open file name.
            SaveFileDialog1.FileName = cd1.FileName
            ' RSCFile is what SavePos and CloseFile write to the settings.
            RSCFile = cd1.FileNames(0)
        End If
    End Sub

    'Sub fired when save file menu pressed
    Sub SaveFile()
        SaveFileDialog1.Title = "Save Symbian Resource File"
        SaveFileDialog1.Filter = "Resource files (*.r**)" & "|" & "*.r**"
        SaveFileDialog1.RestoreDirectory = True
        Dim result As DialogResult = SaveFileDialog1.ShowDialog()
        If result = DialogResult.OK Then
            ' Save the file.
            SaveResourceFile(SaveFileDialog1.FileName)
        End If

    End Sub
    'Sub fired when close menu pressed
    Sub CloseFile()
        If RSCFile <> "" Then
            WriteSetting("RESEdit", "File", "Open", RSCFile)
        End If
        TextBox1.BackColor = Color.White
        TextBox1.Text = ""
        ListView1.Items.Clear()
        List1.Items.Clear()
        ' The buffer shrinks to one element, so a save after closing writes a single byte.
        ReDim FBinData(0)
        Button3.Enabled = False
        RSCFile = ""
        AppStatus.Text = "Ready"
        TextBox1.BackColor = Color.White
        ' The save, close and Check All commands stay disabled until a file is opened again.
        mnCheckAll.Enabled = False
        mnSaveAs2.Enabled = False
        mnSaveAs.Enabled = False
        mnClose.Enabled = False
        mnClose2.Enabled = False
        Me.Text = "Resource Editor for Symbian OS"
        Button1.Enabled = False
    End Sub
    'Sub fired when exit menu pressed
    Sub CloseApp()
        SavePos()
        Me.Close()
    End Sub


    'Sub fired when Change font menu pressed
    Sub SetFont()
        Dim result As DialogResult = FontDialog1.ShowDialog()

        ' See if OK was pressed.
        If result = DialogResult.OK Then
            WriteSetting("RESEdit", "SysFont", "Name", CStr(FontDialog1.Font.Name))
            WriteSetting("RESEdit", "SysFont", "Size", CStr(FontDialog1.Font.Size))
            WriteSetting("RESEdit", "SysFont", "Underline", CStr(FontDialog1.Font.Underline))
            WriteSetting("RESEdit", "SysFont", "Strikethrough", CStr(FontDialog1.Font.Strikeout))
            WriteSetting("RESEdit", "SysFont", "Italic", CStr(FontDialog1.Font.Italic))
            WriteSetting("RESEdit", "SysFont", "Bold", CStr(FontDialog1.Font.Bold))
            ChangeFont()
        End If
    End Sub
    'Sub fired when text color menu pressed
    Sub SetColor()
        Dim result As DialogResult = ColorDialog1.ShowDialog()
        ' See if OK was pressed.
        If result = DialogResult.OK Then
            ' The colour is stored as an OLE colour number, not as a name.
            WriteSetting("RESEdit", "SysFont", "Color", CStr(ColorTranslator.ToOle(ColorDialog1.Color)))
            ListView1.ForeColor = ColorDialog1.Color
        End If
    End Sub

    'Sub fired when Open File menu pressed
    Private Sub mnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnOpen.Click
        OpenFile()
    End Sub

    Private Sub mnCodePage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnCodePage.Click
        Form2.ShowDialog()
    End Sub

    'Sub fired when Save File As menu pressed
    Private Sub mnSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnSaveAs.Click
        SaveFile()
    End Sub
    'Sub fired when Close File pressed
    Private Sub mnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnClose.Click
        CloseFile()
    End Sub
    'Sub fired when Exit pressed
    Private Sub mnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnExit.Click
        CloseApp()
    End Sub

    'Sub fired when change font pressed
    Private Sub mnChangeFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnChangeFont.Click
        SetFont()
    End Sub
    'Sub fired when change color pressed
    Private Sub mnFontColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnFontColor.Click
        SetColor()
    End Sub
    Private Sub mnInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnInfo.Click
        'Few information
        MsgBox("- Open Symbian resource file (.rsc) and edit" + vbCrLf + vbCrLf + _
        "- Only checked items on the list will be saved." + vbCrLf + _
        "This help you save change to only known items." + vbCrLf + vbCrLf + _
        "- The length of text in each item can not be changed due to its linkage" + vbCrLf + _
        " to sveral components." + vbCrLf + _
        "Change in length cause the invalid resource file and may not use." + vbCrLf + vbCrLf + _
        "-Local langauge for ASCII need the proper code page or encoding." + vbCrLf + _
        "Select menu Edit --> ASCII Code Page to change." + vbCrLf + _
        "Normally ASCII (7 bits) codes represent the 127 of control codes and graphical languages." + vbCrLf + _
        "Code page need for encoding and decoding the extra bytes of ASCII (128-255) to" + vbCrLf + _
        "the local language.", MsgBoxStyle.OkOnly, "Resource Editor")
    End Sub
    'Open the update website by using local browser
    Private Sub mnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnUpdate.Click
        On Error Resume Next
        Dim strAddress As String
        strAddress = "http://update.example"
        Shell("c:\Program Files\Internet Explorer\IEXPLORE.EXE  " & strAddress, AppWinStyle.NormalFocus, False)
    End Sub
    'Show about box
    Private Sub mnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnAbout.Click
        AboutBox1.ShowDialog()
    End Sub
    'Sub fired when Find button pressed
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim intI As Integer
        Dim blnMatch As Boolean

        If (ListView1.Items.Count = 0 Or Trim(TextBox2.Text) = "") Then
            Return
        End If
        ' Search needs at least two characters, the same limit TextBox2_TextChanged uses to enable
        ' this button.
        If (ListView1.Items.Count > 0 And Len(TextBox2.Text) > 1 And ListView1.Items.Count > 0) Then
            ListView1.HideSelection = False
            ' The current match is selected first, and then the search goes on from the next
            ' index.
            ListView1.Items(FindId).Selected = True
            ListView1.Items(FindId).EnsureVisible()
            FindId = FindId + 1
            If FindId > ListView1.Items.Count - 1 Then
                FindId = 0
            End If
            'item found flag
            blnMatch = False
            'search for pattern
            For intI = FindId To ListView1.Items.Count - 1
                If (InStr(ListView1.Items(intI).SubItems(1).Text, TextBox2.Text, CompareMethod.Text) <> 0) Then
                    ListView1.Items(intI).Selected = True
                    ListView1.Items(intI).EnsureVisible()
                    FindId = intI
                    blnMatch = True
                    Exit For
                End If
            Next intI
            If blnMatch = False Then
                ' With no further match FindId is set to the last index, so the next press selects
                ' that item and then starts again from 0.
                FindId = ListView1.Items.Count - 1
            End If
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        Dim intI As Integer
        ' Live search always starts from the first item and stops at the first match. The Find
        ' button then continues from that match.
        If Len(TextBox2.Text) > 1 And ListView1.Items.Count > 0 Then
            Button1.Enabled = True
            'Search for patten
            For intI = 0 To ListView1.Items.Count - 1
                'The find function return True if no match found or 0 is match found
                'therefor when not match found it returns -1 and not equal to -1 which means the match is found
                If (InStr(ListView1.Items(intI).SubItems(1).Text, TextBox2.Text, CompareMethod.Text) <> 0) Then
                    ListView1.Items(intI).Selected = True
                    ListView1.Items(intI).EnsureVisible()
                    FindId = intI
                    Exit For
                End If
            Next intI
        Else
            Button1.Enabled = False
        End If
    End Sub

    'Header information the resource file
    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        Form2.ShowDialog()
    End Sub

End Class
