Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports Microsoft.Win32

' The tests share the settings and the display, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a UI thread of their own, fresh settings, the main form as the program
''' makes it, small resource files and a way to answer modal windows.
''' </summary>
Friend Module Helpers

    ''' <summary>
    ''' Runs body on its own STA thread, as the program runs its forms, so it gets the thread's own
    ''' default instances and empty settings; rethrows what body threw. The test run keeps the
    ''' settings in a home of its own (see the .vbproj).
    ''' </summary>
    Sub Run(body As Action)
        Registry.CurrentUser.DeleteSubKeyTree("Software\CyleNor\RESEdit", False)
        Dim err As ExceptionDispatchInfo = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    body()
                                Catch ex As Exception
                                    err = ExceptionDispatchInfo.Capture(ex)
                                Finally
                                    Global.RESEdit.My.MyProject.Forms.Form1 = Nothing
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        If err IsNot Nothing Then err.Throw()
    End Sub

    ''' <summary>The main form, the default instance that the application framework starts, shown.</summary>
    Function Shown() As Form1
        Dim f = Global.RESEdit.My.MyProject.Forms.Form1
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Closes the main form, as at exit, and starts a new one.</summary>
    Function Restart() As Form1
        Global.RESEdit.My.MyProject.Forms.Form1 = Nothing
        Return Shown()
    End Function

    Function Setting(section As String, key As String) As Object
        Return Registry.GetValue("HKEY_CURRENT_USER\Software\CyleNor\RESEdit\" & section & "\" & key, "", Nothing)
    End Function

    ''' <summary>Integers become single bytes, strings Latin-1 bytes and byte arrays stay as they are.</summary>
    Function Bytes(ParamArray parts() As Object) As Byte()
        Dim all As New List(Of Byte)
        For Each p In parts
            If TypeOf p Is Integer Then
                all.Add(CByte(p))
            ElseIf TypeOf p Is String Then
                all.AddRange(Text.Encoding.GetEncoding(28591).GetBytes(CStr(p)))
            Else
                all.AddRange(DirectCast(p, Byte()))
            End If
        Next
        Return all.ToArray()
    End Function

    Function UTF16(s As String) As Byte()
        Return Text.Encoding.Unicode.GetBytes(s)
    End Function

    ''' <summary>
    ''' Writes a resource file: a 16-byte header, the resources, then the index of their offsets
    ''' ending with the index's own address. A Unicode file's first word is that address.
    ''' </summary>
    Function ResourceFile(unicode As Boolean, ParamArray resources()() As Byte) As String
        Dim body As New List(Of Byte)(New Byte(15) {})
        Dim index As New List(Of Integer)
        For Each r In resources
            index.Add(body.Count)
            body.AddRange(r)
        Next
        index.Add(body.Count)
        body(0) = If(unicode, CByte(body.Count), CByte(1))
        For Each o In index
            body.Add(CByte(o And 255))
            body.Add(CByte(o >> 8))
        Next
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "resedit-" & Guid.NewGuid().ToString("N") & ".rsc")
        IO.File.WriteAllBytes(path, body.ToArray())
        Return path
    End Function

    ''' <summary>Single-byte layout: Hello and World at 17 and 23, abc after an 80 lead at 31, and xyz,
    ''' which a zero byte after it ends unlisted.</summary>
    Function SingleByteSample() As String
        Return ResourceFile(False, Bytes(5, "Hello", 5, "World", &HFF), Bytes(&H80, 3, "abc", &HFF), Bytes(3, "xyz", 0))
    End Function

    ''' <summary>Unicode layout: Hi and Yo split by 28 20 at 16 and 22, and 中文 after 02 AB at 30; the
    ''' index starts at 22h.</summary>
    Function UnicodeSample() As String
        Return ResourceFile(True, Bytes(UTF16("Hi"), &H28, &H20, UTF16("Yo"), &H28, &H20), Bytes(2, &HAB, UTF16("中文")))
    End Function

    ''' <summary>Each row as text|address|length|type|language.</summary>
    Function Rows(f As Form1) As String()
        Return f.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", Enumerable.Range(1, 5).Select(Function(c) i.SubItems(c).Text))).ToArray()
    End Function

    ''' <summary>The position of a code page in ecd, as CodePage holds it.</summary>
    Function Position(codePageNumber As String) As Integer
        Return Enumerable.Range(0, UBound(ecd, 3) + 1).First(Function(i) ecd(0, 0, i) = codePageNumber)
    End Function

    Function Selected(f As Form1) As Integer
        Return f.ListView1.SelectedIndices(0)
    End Function

    ''' <summary>Raises a protected On... event method of a control, as the window system would.</summary>
    Sub Raise(target As Control, name As String, e As EventArgs)
        GetType(Control).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {e})
    End Sub

    ''' <summary>Runs answer on the next modal window (a dialog or message box), from a timer inside
    ''' its loop.</summary>
    Sub OnModal(answer As Action(Of Form))
        Dim tm As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim m = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal)
                                If m Is Nothing Then Return
                                tm.Dispose()
                                answer(m)
                            End Sub
        tm.Start()
    End Sub

End Module
