Imports Microsoft.Win32

''' <summary>One test a job of the program, through Form1 as the program starts it.</summary>
Public Class JobTests

    <Fact>
    Sub Start_ShowsTheEmptyListWithTheSettingsRestored()
        ' The stored width, left edge and list colour are written before the form is shown, so
        ' this checks that start-up reads them back. The colour is stored as its OLE value in
        ' string form.
        Run(Sub()
                WriteSetting("RESEdit", "Form", "Width", "700")
                WriteSetting("RESEdit", "Form", "Left", "12")
                WriteSetting("RESEdit", "SysFont", "Color", CStr(ColorTranslator.ToOle(Color.Red)))
                Dim f = Shown()
                Assert.Equal(6, f.ListView1.Columns.Count)
                Assert.Equal("准备", f.AppStatus.Text)
                ' The status bar should show the entry that ecd gives for the current code page.
                ' Row 1 of that entry is the label, while row 0 holds the code page number, as the
                ' next test shows.
                Assert.Equal(ecd(1, 0, CodePage), f.CodePageStatus.Text)
                Assert.False(f.mnSaveAs.Enabled Or f.mnClose.Enabled Or f.mnSaveAs2.Enabled Or f.mnClose2.Enabled)
                Assert.Equal({700, 12}, {f.Width, f.Left})
                ' Colours are compared through ToArgb because a colour read back from its OLE
                ' value is not a named colour, so comparing the Color values directly would fail.
                Assert.Equal(Color.Red.ToArgb(), f.ListView1.ForeColor.ToArgb())
                ' Start-up also registers the .rsc extension under HKEY_CLASSES_ROOT with
                ' "rsc_ext" as its default value.
                Assert.Equal("rsc_ext", Registry.GetValue("HKEY_CLASSES_ROOT\.rsc", "", Nothing))
            End Sub)
    End Sub

    <Fact>
    Sub Start_WithAStoredCodePagePastTheList_UsesTheDefault()
        Run(Sub()
                ' GetEncodings.Length is one past the last valid index. A stored code page there
                ' is out of range, so start-up must fall back to the system default encoding.
                WriteSetting("RESEdit", "ANSI", "CodePage", CStr(Text.Encoding.GetEncodings.Length))
                Dim f = Shown()
                Assert.Equal(CStr(Text.Encoding.Default.CodePage), ecd(0, 0, CodePage))
                Assert.Equal(ecd(1, 0, CodePage), f.CodePageStatus.Text)
            End Sub)
    End Sub

    <Fact>
    Sub OpenMenu_ListsTheSingleByteStrings()
        Run(Sub()
                Dim path = SingleByteSample()
                Dim f = Shown()
                f.cd1.FileName = path
                ' The dialog is modal and blocks the click that opens it. The handler therefore
                ' has to be registered before mnOpen is clicked, and it accepts the dialog with
                ' the file name already set on cd1.
                OnModal(Sub(d) d.AcceptButton.PerformClick())
                f.mnOpen.PerformClick()
                ' Each row joins the text, offset, length, layout and script with bars. For
                ' example, Hello starts at byte 17 with 5 bytes, World at 23, and abc at 31. The
                ' single-byte layout leaves the script empty.
                Assert.Equal({"Hello|17|5|ASCII|", "World|23|5|ASCII|", "abc|31|3|ASCII|"}, Rows(f))
                Assert.Equal(IO.Path.GetFileName(path) & " - Resource Editor for Symbian OS", f.Text)
                ' Opening a file selects the first row and enables saving, closing, check-all and
                ' the submit button.
                Assert.Equal(0, Selected(f))
                Assert.True(f.mnSaveAs.Enabled And f.mnClose.Enabled And f.mnCheckAll.Enabled And f.Button3.Enabled)
                Assert.Equal(path, RSCFile)
            End Sub)
    End Sub

    <Fact>
    Sub DragAndDrop_OpensResourceFilesOnly()
        Run(Sub()
                Dim path = UnicodeSample()
                Dim f = Shown()
                ' The same checks run on both the form and the list, because each of them takes
                ' drops.
                For Each target As Control In {f, f.ListView1}
                    ' A .txt path must be refused even when every effect is allowed, so the effect
                    ' becomes None.
                    Dim txt As New DragEventArgs(New DataObject(DataFormats.FileDrop, {IO.Path.ChangeExtension(path, ".txt")}), 0, 0, 0, DragDropEffects.All, DragDropEffects.All)
                    Raise(target, "OnDragEnter", txt)
                    Assert.Equal(DragDropEffects.None, txt.Effect)
                    Dim rsc As New DragEventArgs(New DataObject(DataFormats.FileDrop, {path}), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
                    Raise(target, "OnDragEnter", rsc)
                    ' For a .rsc path, Copy, Move and Link are offered no matter which effect the
                    ' event started with.
                    Assert.Equal(DragDropEffects.Copy Or DragDropEffects.Move Or DragDropEffects.Link, rsc.Effect)
                    ' The file is closed before the drop, so the three rows must come from the
                    ' dropped file and not from an earlier load.
                    f.CloseFile()
                    Raise(target, "OnDragDrop", rsc)
                    Assert.Equal(3, f.ListView1.Items.Count)
                    Assert.Equal(path, RSCFile)
                Next
            End Sub)
    End Sub

    <Fact>
    Sub SelectingARow_PutsItsTextInTheEditBox()
        Run(Sub()
                Dim f = Shown()
                f.OpenResourceFile(SingleByteSample())
                f.ListView1.Items(2).Selected = True
                Assert.Equal("abc", f.TextBox1.Text)
                ' MaxLength follows the byte length of the selected row: abc is 3 bytes.
                Assert.Equal(3, f.TextBox1.MaxLength)
            End Sub)
    End Sub

    <Fact>
    Sub Submit_KeepsTheLengthAndMovesOn()
        Run(Sub()
                Dim f = Shown()
                f.OpenResourceFile(SingleByteSample())
                f.TextBox1.Text = "Hi"
                f.Button3.PerformClick()
                ' A shorter entry is padded with spaces to the row's length, so "Hi" becomes "Hi
                ' " to fill the 5 bytes of Hello. After the submit, the selection moves to the
                ' next row.
                Assert.Equal("Hi   ", f.ListView1.Items(0).SubItems(1).Text)
                Assert.Equal(1, Selected(f))
                f.ListView1.Items(2).Selected = True
                f.TextBox1.Text = "xyzzy"
                f.Button3.PerformClick()
                ' A longer entry is cut to the row's length: "xyzzy" becomes "xyz" for the 3-byte
                ' abc row. Submitting the last row wraps the selection back to row 0.
                Assert.Equal("xyz", f.ListView1.Items(2).SubItems(1).Text)
                Assert.Equal(0, Selected(f))
                ' US-ASCII has no é: OK keeps it.
                CodePage = Position("20127")
                Dim warning As String = Nothing
                ' The handler records the warning's caption and confirms it, so the character is
                ' kept even though the code page cannot encode it.
                OnModal(Sub(d)
                            warning = d.Text
                            d.DialogResult = DialogResult.OK
                        End Sub)
                f.TextBox1.Text = "é"
                f.Button3.PerformClick()
                Assert.Equal("RESEdit", warning)
                ' é is kept and padded to the 5-byte length, just like "Hi" earlier.
                Assert.Equal("é    ", f.ListView1.Items(0).SubItems(1).Text)
            End Sub)
    End Sub

    <Fact>
    Sub Typing_ColoursTheEditBoxByLength()
        Run(Sub()
                Dim f = Shown()
                f.OpenResourceFile(SingleByteSample())
                f.TextBox1.Text = "Hell"
                ' Text shorter than the selected row's 5 bytes gives Azure, and text of exactly
                ' that length gives MistyRose.
                Assert.Equal(Color.Azure, f.TextBox1.BackColor)
                f.TextBox1.Text = "Hello"
                Assert.Equal(Color.MistyRose, f.TextBox1.BackColor)
            End Sub)
    End Sub

    <Fact>
    Sub SaveAs_WritesCheckedRowsOnly()
        Run(Sub()
                Dim path = SingleByteSample()
                Dim target = IO.Path.ChangeExtension(path, ".r01")
                Dim f = Shown()
                f.OpenResourceFile(path)
                ' The list texts are edited directly instead of through the edit box, so only
                ' saving is tested here.
                f.ListView1.Items(0).SubItems(1).Text = "Hey"
                f.ListView1.Items(1).SubItems(1).Text = "Earth"
                ' Row 1 is unchecked, so "Earth" must not reach the file.
                f.ListView1.Items(1).Checked = False
                f.SaveFileDialog1.FileName = target
                OnModal(Sub(d) d.AcceptButton.PerformClick())
                f.mnSaveAs2.PerformClick()
                Dim expected = IO.File.ReadAllBytes(path)
                ' The expected file is the original with only the checked change patched in: "Hey"
                ' padded to "Hey  " at offset 17, where Hello started.
                Text.Encoding.ASCII.GetBytes("Hey  ").CopyTo(expected, 17)
                Assert.Equal(expected, IO.File.ReadAllBytes(target))
            End Sub)
    End Sub

    <Fact>
    Sub CheckAll_TogglesEveryRowAndTheCaption()
        Run(Sub()
                Dim f = Shown()
                f.OpenResourceFile(SingleByteSample())
                f.mnCheckAll.PerformClick()
                ' The caption always names the next action. The first click unchecks all three
                ' rows and shows "Check All", and the second click checks them again.
                Assert.Equal("Check All", f.mnCheckAll.Text)
                Assert.Equal(0, f.ListView1.CheckedItems.Count)
                f.mnCheckAll.PerformClick()
                Assert.Equal("Uncheck All", f.mnCheckAll.Text)
                Assert.Equal(3, f.ListView1.CheckedItems.Count)
            End Sub)
    End Sub

    <Fact>
    Sub Find_SelectsTheNextMatchAndWraps()
        Run(Sub()
                Dim f = Shown()
                ' Each string is preceded by its byte length, which makes four rows: a, b, foo1
                ' and foo2.
                f.OpenResourceFile(ResourceFile(False, Bytes(1, "a", 1, "b", 4, "foo1", 4, "foo2", &HFF)))
                f.TextBox2.Text = "F"
                ' A one-letter query leaves the find button disabled.
                Assert.False(f.Button1.Enabled)
                f.TextBox2.Text = "FOO"
                Assert.True(f.Button1.Enabled)
                ' "FOO" matches foo1 without regard to case, so typing it enables the button and
                ' selects the first match, row 2.
                Assert.Equal(2, Selected(f))
                f.Button1.PerformClick()
                Assert.Equal(3, Selected(f))
                f.Button1.PerformClick()
                ' From row 3, the last match, the search wraps back to row 2.
                Assert.Equal(2, Selected(f))
            End Sub)
    End Sub

    <Fact>
    Sub Close_ClearsTheListAndTheNextOpenStartsOnTheFile()
        Run(Sub()
                Dim path = UnicodeSample()
                Dim f = Shown()
                ' The drop opens the file even though only Copy is allowed.
                Raise(f, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, {path}), 0, 0, 0, DragDropEffects.All, DragDropEffects.Copy))
                f.mnClose.PerformClick()
                Assert.Equal(0, f.ListView1.Items.Count)
                Assert.Equal("", f.TextBox1.Text)
                Assert.False(f.mnSaveAs.Enabled Or f.mnClose.Enabled Or f.mnCheckAll.Enabled)
                f = Restart()
                ' After a restart, the open dialog starts on the file that was last open.
                Assert.Equal(path, f.cd1.FileName)
            End Sub)
    End Sub

    <Fact>
    Sub ChangeFont_IsAppliedAndRestored()
        Run(Sub()
                Dim f = Shown()
                f.FontDialog1.Font = New Font("DejaVu Serif", 12, FontStyle.Bold)
                OnModal(Sub(d) d.DialogResult = DialogResult.OK)
                f.mnChangeFont2.PerformClick()
                ' The font is stored as three strings. Bold is stored as "True".
                Assert.Equal({"DejaVu Serif", "12", "True"}, {Setting("SysFont", "Name"), Setting("SysFont", "Size"), Setting("SysFont", "Bold")})
                ' Restarting checks that start-up applies the stored font to the list.
                f = Restart()
                Assert.Equal("DejaVu Serif", f.ListView1.Font.Name)
                Assert.Equal(12, f.ListView1.Font.Size)
                Assert.True(f.ListView1.Font.Bold)
            End Sub)
    End Sub

    <Fact>
    Sub FontColour_IsAppliedAndStored()
        Run(Sub()
                Dim f = Shown()
                f.ColorDialog1.Color = Color.Green
                OnModal(Sub(d) d.DialogResult = DialogResult.OK)
                f.mnFontColor.PerformClick()
                Assert.Equal(Color.Green, f.ListView1.ForeColor)
                ' The colour is stored in the same OLE string form that the first test writes
                ' before start-up.
                Assert.Equal(CStr(ColorTranslator.ToOle(Color.Green)), Setting("SysFont", "Color"))
            End Sub)
    End Sub

    <Fact>
    Sub CodePage_ChosenInForm2_DecodesSubmitsAndSavesTheTextAndIsRestored()
        Run(Sub()
                Dim f = Shown()
                ' Position gives the list index of code page 936, and Form2's ListBox1 is set to
                ' it before Button1 confirms.
                Dim gbk = Position("936")
                OnModal(Sub(d)
                            DirectCast(d, Form2).ListBox1.SelectedIndex = gbk
                            DirectCast(d, Form2).Button1.PerformClick()
                        End Sub)
                f.mnCodePage.PerformClick()
                Assert.Equal(ecd(1, 0, gbk), f.CodePageStatus.Text)
                ' GBK holds each of these characters in two bytes.
                Dim InGBK = Function(s As String) Text.Encoding.GetEncoding(936).GetBytes(s)
                ' The length prefix is 4 because the two characters take 4 bytes in GBK.
                Dim path = ResourceFile(False, Bytes(4, InGBK("中文"), &HFF))
                f.OpenResourceFile(path)
                Assert.Equal("中文", f.ListView1.Items(0).SubItems(1).Text)
                ' A warning would be cancelled, leaving the row as it was.
                OnModal(Sub(d) d.DialogResult = DialogResult.Cancel)
                f.TextBox1.Text = "文中"
                f.Button3.PerformClick()
                Dim target = IO.Path.ChangeExtension(path, ".r01")
                f.SaveResourceFile(target)
                Dim expected = IO.File.ReadAllBytes(path)
                ' The new text replaces the old at offset 17 with the same 4-byte length. The
                ' expected bytes are the original file with that patch applied.
                InGBK("文中").CopyTo(expected, 17)
                Assert.Equal(expected, IO.File.ReadAllBytes(target))
                ' CodePage is cleared before the restart, so the final check proves the value came
                ' from the stored setting.
                CodePage = 0
                f = Restart()
                Assert.Equal(gbk, CodePage)
            End Sub)
    End Sub

    <Fact>
    Sub HeaderInformation_ShowsTheIndexAndLayout_AndCancelKeepsTheCodePage()
        Run(Sub()
                Dim f = Shown()
                f.OpenResourceFile(UnicodeSample())
                Dim before = CodePage
                Dim header As String = Nothing
                OnModal(Sub(d)
                            header = DirectCast(d, Form2).Label1.Text
                            ' The selection is always moved to a different entry than the current
                            ' one. That way the check below shows that Button2 throws the choice
                            ' away.
                            DirectCast(d, Form2).ListBox1.SelectedIndex = If(before = 0, 1, 0)
                            DirectCast(d, Form2).Button2.PerformClick()
                        End Sub)
                f.ToolStripMenuItem9.PerformClick()
                ' 22h is 34 in decimal. The label shows the index address in both forms, followed
                ' by the entry count and the layout.
                Assert.Equal("Index address: 22h (34)" & vbCrLf & "Index entries: 3" & vbCrLf & "Layout: Unicode", header)
                Assert.Equal(before, CodePage)
            End Sub)
    End Sub

    <Fact>
    Sub Info_ShowsTheHelpMessage()
        Run(Sub()
                Dim f = Shown()
                Dim caption As String = Nothing
                OnModal(Sub(d)
                            caption = d.Text
                            d.DialogResult = DialogResult.OK
                        End Sub)
                f.mnInfo.PerformClick()
                Assert.Equal("Resource Editor", caption)
            End Sub)
    End Sub

    <Fact>
    Sub About_ShowsTheNameAndVersion()
        Run(Sub()
                Dim f = Shown()
                Dim seen As String = Nothing
                OnModal(Sub(d)
                            Dim a = DirectCast(d, AboutBox1)
                            seen = a.Text & "|" & a.LabelProductName.Text & "|" & a.LabelVersion.Text
                            a.OKButton.PerformClick()
                        End Sub)
                f.mnAbout.PerformClick()
                ' The About box shows its title, the product name and the version, in that order.
                Assert.Equal("About RESEdit|RESEdit|Version 1.0.0.0", seen)
            End Sub)
    End Sub

    <Fact>
    Sub Exit_SavesTheWindowAndTheFile()
        Run(Sub()
                Dim f = Shown()
                f.Width = 650
                RSCFile = "last.rsc"
                f.mnExit.PerformClick()
                ' Exit disposes the form and stores the current width and the last file under
                ' their setting keys.
                Assert.True(f.IsDisposed)
                ' RSCFile is set directly, so the stored value must come from that field, not from
                ' an opened file.
                Assert.Equal({"650", "last.rsc"}, {Setting("Form", "Width"), Setting("File", "Open")})
            End Sub)
    End Sub

    <Fact>
    Sub Resize_KeepsTheListAndEditRowInTheWindow()
        Run(Sub()
                Dim f = Shown()
                f.Width = 800
                ' At a width of 800, each value is a fixed offset from the width: 800 minus 7, 80,
                ' 289, 190 and 280. The list height also leaves room for the status strip.
                Assert.Equal({793, f.Height - 83 - f.StatusStrip1.Height, 720, 511, 610, 520},
                             {f.ListView1.Width, f.ListView1.Height, f.Button1.Left, f.TextBox1.Width, f.TextBox2.Left, f.Button3.Left})
            End Sub)
    End Sub

    <Fact>
    Sub RightClick_OpensTheContextMenu()
        Run(Sub()
                Dim f = Shown()
                ' A left button release on the list must not open the context menu.
                Raise(f.ListView1, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 30, 40, 0))
                Assert.False(f.mnContextmenu.Visible)
                Raise(f.ListView1, "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, 30, 40, 0))
                Assert.True(f.mnContextmenu.Visible)
                ' The menu is closed so it does not stay open after the test.
                f.mnContextmenu.Close()
            End Sub)
    End Sub

End Class
