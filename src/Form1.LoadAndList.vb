' Form loading, drag-and-drop file opening and list selection for a resource editor whose entries
' appear in ListView1. Drops on the form or on ListView1 and a command-line argument all pass the
' same ".r" extension test before OpenResourceFile is called. Form1_Load must run first: it fills
' the ecd encoding table, picks CodePage as an index into it, builds the six list columns and
' restores window settings. Selecting a row copies its text and length limit into TextBox1 and
' records its index in CurId and Lid.
Imports System.Text

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        Dim sf() As String
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Extract the data from the DataObject-Container into a string list
            sf = CType(e.Data.GetData(DataFormats.FileDrop), String())
            ' Only the last path in the dropped array is considered. The last dot is found, and
            ' the two characters from it are lowercased and compared with ".r". For example,
            ' "C:\x\app.rsc" gives ".r" and is opened, as is "a.R01". A name with no dot gives
            ' InStrRev 0 and is rejected.
            If InStrRev(sf(UBound(sf)), ".", , CompareMethod.Text) > 0 AndAlso LCase(Mid(sf(UBound(sf)), InStrRev(sf(UBound(sf)), ".", , CompareMethod.Text), 2)) = ".r" Then
                OpenResourceFile(sf(UBound(sf)))
                SaveFileDialog1.FileName = sf(UBound(sf))
                ' The dropped path is kept both as the Save dialog default and in RSCFile, so
                ' later saves target the same file.
                RSCFile = sf(UBound(sf))
            End If
        End If
    End Sub

    Private Sub Form1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        Dim sf() As String
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Extract the data from the DataObject-Container into a string list
            sf = CType(e.Data.GetData(DataFormats.FileDrop), String())
            ' This is the same extension test as the drop handler, so the cursor only shows a drop
            ' effect for files the drop would actually open.
            If InStrRev(sf(UBound(sf)), ".", , CompareMethod.Text) > 0 AndAlso LCase(Mid(sf(UBound(sf)), InStrRev(sf(UBound(sf)), ".", , CompareMethod.Text), 2)) = ".r" Then
                e.Effect = DragDropEffects.Copy Or DragDropEffects.Move Or DragDropEffects.Link
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetIcon()
        Button1.Enabled = False
        Button3.Enabled = False
        AppStatus.Width = 60
        AppStatus.Text = "准备"

        ' ecd holds one slot per system encoding: code page text at (0,0,i), web name at (0,1,i)
        ' and display name at (1,0,i). defaultcp records the position of the system default
        ' encoding, not its code page number.
        Dim defaultcp As Integer, i As Integer = 0
        For Each ei As EncodingInfo In Encoding.GetEncodings()
            ecd(0, 0, i) = CStr(ei.CodePage)
            ecd(0, 1, i) = ei.Name
            ecd(1, 0, i) = ei.DisplayName
            If ei.CodePage = Encoding.Default.CodePage Then defaultcp = i
            i += 1
        Next

        ' The stored CodePage setting is a position in the GetEncodings list. Values at or beyond
        ' the list length fall back to the default encoding's position.
        If CInt(ReadSetting("RESEdit", "ANSI", "CodePage", CStr(defaultcp))) < Encoding.GetEncodings.Length Then
            CodePage = CInt(ReadSetting("RESEdit", "ANSI", "CodePage", CStr(defaultcp)))
        Else
            CodePage = defaultcp
        End If
        CodePageStatus.Text = ecd(1, 0, CodePage)
        Me.Text = "Symbian OS U码资源编辑"
        TextBox1.Left = 5
        ListView1.VirtualMode = False
        mnContextmenu.Visible = False
        ' No file is loaded yet at this point, so the list is normally empty and the save and
        ' close menus start disabled.
        If ListView1.Items.Count = 0 Then
            mnSaveAs2.Enabled = False
            mnSaveAs.Enabled = False
            mnClose.Enabled = False
            mnClose2.Enabled = False
        Else
            mnSaveAs2.Enabled = True
            mnSaveAs.Enabled = True
            mnClose.Enabled = True
            mnClose2.Enabled = True
        End If
        ListView1.MultiSelect = False
        List1.Visible = False
        ' The column order fixes the SubItems indices used later: 0 item, 1 string, 2 address, 3
        ' length limit, 4 type, 5 language.
        ListView1.Columns.Add("项目") ' Make columns
        ListView1.Columns.Add("串", 200)
        ListView1.Columns.Add("地址", 80)
        ListView1.Columns.Add("有限的长度", 90)
        ListView1.Columns.Add("类型", 70)
        ListView1.Columns.Add("语言", 100)
        ListView1.View = View.Details
        ListView1.FullRowSelect = True
        ListView1.CheckBoxes = True
        ListView1.Update()
        ListView1.ForeColor = ColorTranslator.FromOle(CInt(ReadSetting("RESEdit", "SysFont", "Color", "16744448")))
        ChangeFont()
        Me.Height = CInt(ReadSetting("RESEdit", "Form", "Height", 409))
        Me.Width = CInt(ReadSetting("RESEdit", "Form", "Width", 630))
        ' The default position centres the form on the primary screen. For example, a screen width
        ' of 1920 and a form width of 630 give 960 - 315 = 645.
        Me.Left = CLng(ReadSetting("RESEdit", "Form", "Left", CStr(Screen.PrimaryScreen.Bounds.Width / 2 - Me.Width / 2)))
        Me.Top = CLng(ReadSetting("RESEdit", "Form", "Top", CStr(Screen.PrimaryScreen.Bounds.Height / 2 - Me.Height / 2)))

        If ReadSetting("RESEdit", "File", "Open", "") <> "" Then cd1.FileName = ReadSetting("RESEdit", "File", "Open", "")

        Dim c As String
        ' A path passed on the command line has its quotes removed and must pass the same ".r"
        ' test before it is opened. The open dialog then starts from it.
        If Command() <> "" Then
            c = Command()
            c = Trim(Replace(c, """", "", 1, , CompareMethod.Text))
            If InStrRev(c, ".", , CompareMethod.Text) > 0 AndAlso LCase(Mid(c, InStrRev(c, ".", , CompareMethod.Text), 2)) = ".r" Then
                OpenResourceFile(c)
                cd1.FileName = c
            End If
        End If
    End Sub

    Private Sub ListView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragDrop
        Dim sf() As String
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Extract the data from the DataObject-Container into a string list
            sf = CType(e.Data.GetData(DataFormats.FileDrop), String())
            ' This handler repeats the form-level drop logic, so dropping onto the list opens the
            ' file too.
            If InStrRev(sf(UBound(sf)), ".", , CompareMethod.Text) > 0 AndAlso LCase(Mid(sf(UBound(sf)), InStrRev(sf(UBound(sf)), ".", , CompareMethod.Text), 2)) = ".r" Then
                OpenResourceFile(sf(UBound(sf)))
                SaveFileDialog1.FileName = sf(UBound(sf))
                RSCFile = sf(UBound(sf))
            End If
        End If
    End Sub

    Private Sub ListView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragEnter
        Dim sf() As String
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Extract the data from the DataObject-Container into a string list
            sf = CType(e.Data.GetData(DataFormats.FileDrop), String())
            If InStrRev(sf(UBound(sf)), ".", , CompareMethod.Text) > 0 AndAlso LCase(Mid(sf(UBound(sf)), InStrRev(sf(UBound(sf)), ".", , CompareMethod.Text), 2)) = ".r" Then
                e.Effect = DragDropEffects.Copy Or DragDropEffects.Move Or DragDropEffects.Link
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub ListView1_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles ListView1.ItemSelectionChanged
    End Sub

    Private Sub ListView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseClick
    End Sub

    Private Sub ListView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDoubleClick
    End Sub

    Private Sub ListView1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The menu is shown at the click point, given in ListView1's own coordinates.
            ListView1.ContextMenuStrip.Show(ListView1, New System.Drawing.Point(e.X, e.Y))
        End If
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        Dim sic As ListView.SelectedListViewItemCollection

        ' MultiSelect is off, so at most one row is selected and CurId ends up as that row's
        ' index.
        For Each lvict As System.Windows.Forms.ListViewItem In ListView1.Items
            If lvict.Selected Then CurId = lvict.Index
        Next

        sic = ListView1.SelectedItems
        For Each lvi As System.Windows.Forms.ListViewItem In sic
            Lid = lvi.Index
            ' The length limit in column 3 becomes TextBox1's MaxLength before the string from
            ' column 1 is loaded. CInt raises an error if that cell is not numeric.
            TextBox1.MaxLength = CInt(lvi.SubItems(3).Text)
            TextBox1.Text = lvi.SubItems(1).Text
        Next
    End Sub

End Class
