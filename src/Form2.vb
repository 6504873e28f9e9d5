<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form2
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Entries are added in ecd order, so a SelectedIndex is directly a position in ecd, the form
    ''' in which CodePage stores its value.
    ''' </summary>
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.Location = New System.Drawing.Point(8, 8)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(420, 212)
        Me.ListBox1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 228)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(420, 56)
        Me.Label1.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(272, 288)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "OK"
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Location = New System.Drawing.Point(353, 288)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Cancel"
        '
        'Form2
        '
        Me.AcceptButton = Me.Button1
        Me.CancelButton = Me.Button2
        Me.ClientSize = New System.Drawing.Size(436, 319)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form2"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ASCII Code Page"
        Me.ResumeLayout(False)

    End Sub

#End Region

    'Lists the encodings in ecd with the current CodePage selected, and the open file's header
    Private Sub Form2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        ListBox1.Items.Clear()
        ' The third dimension of ecd counts encodings; each line shows ecd(0,0,i), ecd(0,1,i) and
        ' ecd(1,0,i).
        For i = 0 To UBound(ecd, 3)
            ListBox1.Items.Add(ecd(0, 0, i) & "  " & ecd(0, 1, i) & "  " & ecd(1, 0, i))
        Next
        ListBox1.SelectedIndex = CodePage
        ' The header figures come from the last parse, so they are shown only while rows are
        ' listed.
        If Form1.ListView1.Items.Count = 0 Then
            Label1.Text = ""
        Else
            ' PlatformID is 1 after the single-byte parse and 0 after the Unicode parse.
            Label1.Text = "Index address: " & Hex(IndexAddress) & "h (" & IndexAddress & ")" & vbCrLf & _
                "Index entries: " & TotalIndex & vbCrLf & _
                "Layout: " & IIf(PlatformID = 1, "ASCII", "Unicode")
        End If
    End Sub

    'Sub fired when OK pressed: keep the selected code page
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' With nothing selected the index is -1, so CodePage is kept, yet the dialog still closes
        ' with OK.
        If ListBox1.SelectedIndex >= 0 Then
            CodePage = ListBox1.SelectedIndex
            ' The stored value is the ecd position as text, not the code page number.
            WriteSetting("RESEdit", "ANSI", "CodePage", CStr(CodePage))
            ' GetText reads ecd(0,0,CodePage) on each call, so later decoding uses the new page
            ' while rows already listed keep their text.
            Form1.CodePageStatus.Text = ecd(1, 0, CodePage)
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
