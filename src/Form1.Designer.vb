Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "


    ''' <summary>
    ''' WithEvents fields are what the Handles clauses of event procedures bind to. Assigning a new
    ''' object to one moves those handlers to the new object and detaches them from the old one, so
    ''' these fields should only be reassigned deliberately.
    ''' </summary>
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents cd1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents FontColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents mnContextmenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnCheckAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnChangeFont2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FontColorToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnFontColor2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnSaveAs2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnClose2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangeFontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FontColorToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InfoToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdatesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents CodePageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bar1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnChangeFont As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnFontColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents b2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnCodePage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents AppStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CodePageStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents AppProgress As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Private Const CtrlMask As Byte = 8

    'Required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.bar1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnChangeFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnFontColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.b2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnCodePage = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnContextmenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnCheckAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.FontColorToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnChangeFont2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnFontColor2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnSaveAs2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnClose2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.AppStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.CodePageStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.AppProgress = New System.Windows.Forms.ToolStripProgressBar()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.cd1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.MenuStrip1.SuspendLayout()
        Me.mnContextmenu.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnFile, Me.mnEdit, Me.mnHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(622, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'mnFile
        '
        Me.mnFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnOpen, Me.mnSaveAs, Me.mnClose, Me.bar1, Me.mnExit})
        Me.mnFile.Name = "mnFile"
        Me.mnFile.Text = "&File"
        Me.mnOpen.Name = "mnOpen"
        Me.mnOpen.Text = "&Open..."
        Me.mnSaveAs.Name = "mnSaveAs"
        Me.mnSaveAs.Text = "Save &As..."
        Me.mnClose.Name = "mnClose"
        Me.mnClose.Text = "&Close"
        Me.bar1.Name = "bar1"
        Me.mnExit.Name = "mnExit"
        Me.mnExit.Text = "E&xit"
        '
        'mnEdit
        '
        Me.mnEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnChangeFont, Me.mnFontColor, Me.b2, Me.mnCodePage, Me.ToolStripMenuItem9})
        Me.mnEdit.Name = "mnEdit"
        Me.mnEdit.Text = "&Edit"
        Me.mnChangeFont.Name = "mnChangeFont"
        Me.mnChangeFont.Text = "Change &Font..."
        Me.mnFontColor.Name = "mnFontColor"
        Me.mnFontColor.Text = "Font &Color..."
        Me.b2.Name = "b2"
        Me.mnCodePage.Name = "mnCodePage"
        Me.mnCodePage.Text = "ASCII Code &Page..."
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Text = "&Header Information..."
        '
        'mnHelp
        '
        Me.mnHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnInfo, Me.mnUpdate, Me.mnAbout})
        Me.mnHelp.Name = "mnHelp"
        Me.mnHelp.Text = "&Help"
        Me.mnInfo.Name = "mnInfo"
        Me.mnInfo.Text = "&Info"
        Me.mnUpdate.Name = "mnUpdate"
        Me.mnUpdate.Text = "&Updates"
        Me.mnAbout.Name = "mnAbout"
        Me.mnAbout.Text = "&About"
        '
        'mnContextmenu
        '
        Me.mnContextmenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnCheckAll, Me.FontColorToolStripMenuItem1, Me.mnChangeFont2, Me.mnFontColor2, Me.ToolStripMenuItem2, Me.mnSaveAs2, Me.mnClose2, Me.ToolStripMenuItem3, Me.ExitToolStripMenuItem1})
        Me.mnContextmenu.Name = "mnContextmenu"
        Me.mnCheckAll.Enabled = False
        Me.mnCheckAll.Name = "mnCheckAll"
        Me.mnCheckAll.Text = "Check All"
        Me.FontColorToolStripMenuItem1.Name = "FontColorToolStripMenuItem1"
        Me.mnChangeFont2.Name = "mnChangeFont2"
        Me.mnChangeFont2.Text = "Change &Font..."
        Me.mnFontColor2.Name = "mnFontColor2"
        Me.mnFontColor2.Text = "Font &Color..."
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.mnSaveAs2.Name = "mnSaveAs2"
        Me.mnSaveAs2.Text = "Save &As..."
        Me.mnClose2.Name = "mnClose2"
        Me.mnClose2.Text = "&Close"
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ExitToolStripMenuItem1.Name = "ExitToolStripMenuItem1"
        Me.ExitToolStripMenuItem1.Text = "E&xit"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AppStatus, Me.CodePageStatus, Me.AppProgress})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 353)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(622, 22)
        Me.StatusStrip1.TabIndex = 6
        Me.AppStatus.AutoSize = False
        Me.AppStatus.Name = "AppStatus"
        Me.AppStatus.Size = New System.Drawing.Size(60, 17)
        Me.CodePageStatus.Name = "CodePageStatus"
        Me.CodePageStatus.Size = New System.Drawing.Size(200, 17)
        Me.AppProgress.Name = "AppProgress"
        Me.AppProgress.Size = New System.Drawing.Size(100, 16)
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(5, 27)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(341, 20)
        Me.TextBox1.TabIndex = 1
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(350, 26)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(85, 23)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "Submit"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(440, 27)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(105, 20)
        Me.TextBox2.TabIndex = 3
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(550, 26)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(70, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Find"
        '
        'ListView1
        '
        Me.ListView1.AllowDrop = True
        Me.ListView1.ContextMenuStrip = Me.mnContextmenu
        Me.ListView1.Location = New System.Drawing.Point(0, 54)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(622, 296)
        Me.ListView1.TabIndex = 5
        '
        'List1
        '
        Me.List1.Location = New System.Drawing.Point(0, 54)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(120, 95)
        Me.List1.Visible = False
        '
        'Form1
        '
        Me.AllowDrop = True
        Me.ClientSize = New System.Drawing.Size(622, 375)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Resource Editor for Symbian OS"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.mnContextmenu.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region
    ''' <summary>
    ''' This stays Nothing unless components are added to it, and the null check in Dispose depends
    ''' on that.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Marks the method so the debugger steps over it rather than stopping inside it.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' This runs on every call, before the disposing check and before the base class tears the
        ' form down, so the position is saved whether the form is closed by the user or released
        ' some other way. Moving it below MyBase.Dispose would run it after the base class has
        ' released the form.
        SavePos()
        ' When disposing is False the call comes from the finalizer, and other managed objects may
        ' already be finalized, so components is only touched on the explicit path.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call goes last. It releases the window handle and child controls, which the
        ' steps above may still rely on.
        MyBase.Dispose(disposing)
    End Sub
End Class
