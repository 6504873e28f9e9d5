' Holds program-wide state (code page, file bytes, index table, ids) and provides helpers for
' three jobs: storing per-user settings in the registry, registering the .rsc extension to open
' with the running executable, and converting text between Unicode and a chosen code page.
' ReadSetting writes the default back when nothing is stored, so the first read seeds the
' registry. SetIcon passes this executable's path to Associate_File, and both swallow errors
' through On Error jumps. The conversion helpers build a System.Text.Encoding from a code page
' number on every call.
Imports System.Text
Imports System.IO
Module Module1
    Public CodePage As Integer
    Public Lid As Integer
    Public RSCFile As String
    Public CurId As Integer
    Public FindId As Integer
    ''' <summary>
    ''' Sized once, when the module is initialised, as 2 by 2 by the number of encodings the runtime
    ''' reports, because VB array bounds are inclusive upper indexes.
    ''' </summary>
    Public ecd(1, 1, Text.Encoding.GetEncodings.Length - 1) As String
    Public FBinData() As Byte
    Public IndexAddress As Double
    Public Index() As Double
    Public TotalIndex As Integer
    Public PlatformID As Long
    Public FileName As String
    Public ERROR_SUCCESS As Boolean
    Public ListviewId As Long
    ''' <summary>
    ''' Builds the key path from AppName, Section and Key, and stores Setting as that key's default
    ''' (unnamed) value. An empty Setting writes nothing, yet the function still returns True.
    ''' </summary>
    Public Function WriteSetting(ByRef AppName As String, ByRef Section As String, ByRef Key As String, ByRef Setting As String) As Boolean
        If Setting <> "" Then
            ' Creates the full key path first so that SetValue has an existing key to write into,
            ' and closes the handle straight away.
            My.Computer.Registry.CurrentUser.CreateSubKey("Software\CyleNor\" & AppName & "\" & Section & "\" & Key & "\", Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree).Close()
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\CyleNor\" & AppName & "\" & Section & "\" & Key, "", Setting)
        End If
        Return True
    End Function
    Public Function ReadSetting(ByRef AppName As String, ByRef Section As String, ByRef Key As String, ByRef DefaultValue As String) As String
        ' GetValue returns Nothing when the key is missing, and Nothing compares equal to "" in
        ' VB, so a missing key and an empty stored value both take the branch below.
        Dim retval As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\CyleNor\" & AppName & "\" & Section & "\" & Key, "", DefaultValue)
        ' For example, reading with default "1" when nothing is stored returns "1" and leaves "1"
        ' in the registry for later reads.
        If retval = "" Then
            My.Computer.Registry.CurrentUser.CreateSubKey("Software\CyleNor\" & AppName & "\" & Section & "\" & Key & "\", Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree).Close()
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\CyleNor\" & AppName & "\" & Section & "\" & Key, "", DefaultValue)
            retval = DefaultValue
        End If
        Return retval
    End Function
    Public Sub SetIcon()
        ' Any failure, such as a denied registry write, ends the sub silently without reporting.
        On Error GoTo esc
        Dim appPath As String
        ' The executable path is rebuilt from the application folder and assembly name, so the
        ' registered command points at this running program.
        appPath = My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & ".exe"
        Associate_File(".rsc", appPath, "rsc_ext", "Symbian Resource File", "")
esc:
    End Sub
    Function Associate_File(ByRef Extension As String, ByRef Application As String, ByRef Identifier As String, ByRef Description As String, ByRef Icon As String) As Boolean
        ' Errors jump to out, which still returns True, so callers get True whether or not every
        ' key was written.
        On Error GoTo out

        '/* Remove existing keys for security reasons */
        My.Computer.Registry.ClassesRoot.DeleteSubKeyTree(Identifier, False)
        '/* Specify the new keys (Be careful not to change !)*/
        My.Computer.Registry.CurrentUser.CreateSubKey("HKEY_CLASSES_ROOT\" & Identifier, Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\" & Identifier, "", Description, Microsoft.Win32.RegistryValueKind.String)
        My.Computer.Registry.CurrentUser.CreateSubKey("HKEY_CLASSES_ROOT\" & Extension, Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\" & Extension, "", Identifier, Microsoft.Win32.RegistryValueKind.String)
        My.Computer.Registry.CurrentUser.CreateSubKey("HKEY_CLASSES_ROOT\" & Identifier & "\DefaultIcon", Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\" & Identifier & "\DefaultIcon", "", Icon, Microsoft.Win32.RegistryValueKind.String)
        My.Computer.Registry.CurrentUser.CreateSubKey("HKEY_CLASSES_ROOT\" & Identifier & "\shell", Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\" & Identifier & "\shell", "", "", Microsoft.Win32.RegistryValueKind.String)
        My.Computer.Registry.CurrentUser.CreateSubKey("HKEY_CLASSES_ROOT\" & Identifier & "\shell\open", Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\" & Identifier & "\shell\open", "", "", Microsoft.Win32.RegistryValueKind.String)
        Dim openCommand As String
        ' For Application C:\My App\x.exe this gives "C:\My App\x.exe" "%1". The quotes keep paths
        ' with spaces as single arguments, and the shell replaces %1 with the opened file's path.
        openCommand = Chr(34) & Application & Chr(34) & " " & Chr(34) & "%1" & Chr(34)
        'file command
        My.Computer.Registry.CurrentUser.CreateSubKey("HKEY_CLASSES_ROOT\" & Identifier & "\shell\open\command", Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)
        My.Computer.Registry.SetValue("HKEY_CLASSES_ROOT\" & Identifier & "\shell\open\command", "", openCommand, Microsoft.Win32.RegistryValueKind.String)
out:
        Return True
    End Function
    ''' <summary>
    ''' Encodes txt as UTF-16, converts those bytes to code page cp, and returns only the last
    ''' resulting byte. An empty txt returns 0, and "AB" in a single-byte page gives 66.
    ''' </summary>
    Function UnicodeToASCII(ByVal cp As Integer, ByVal txt As String) As Integer
        Dim lastByte As Integer
        Dim unicode As Encoding = Encoding.Unicode
        ' GetEncoding throws for a code page the runtime does not know.
        Dim ascii As Encoding = Encoding.GetEncoding(cp)
        Dim unicodeBytes As Byte() = unicode.GetBytes(txt)
        Dim asciiout As Byte() = Encoding.Convert(unicode, ascii, unicodeBytes)
        For Each ch As Byte In asciiout
            lastByte = ch
        Next
        Return lastByte
    End Function
    ''' <summary>
    ''' Decodes the entire byte array with code page cp in one call.
    ''' </summary>
    Function ASCIIToString(ByVal cp As Integer, ByVal dat() As Byte) As String
        Dim ascii As Encoding = Encoding.GetEncoding(cp)
        ' The bytes are decoded as cp.
        Dim decoded As String = ascii.GetString(dat)
        Return decoded
    End Function
End Module
