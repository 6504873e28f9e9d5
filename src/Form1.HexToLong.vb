' Converts a hexadecimal string to a Long by adding each character's digit value times 16 raised
' to its distance from the last character; letters match in either case.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '
    '   A Sloppy Converter (efficiency shot to Hell)
    '
    Public Function HexToLong(ByRef hexVal As String) As Long

        ' Any runtime error in the loop, such as a result too large for a Long, jumps to the
        ' handler, which returns 0.
        On Error GoTo HexToLongErr

        Dim Value, j As Long
        Dim InternalAns As Long = 0
        ' An empty string skips the loop and returns 0.
        For j = 1 To Len(hexVal)
            Value = 0
            If IsNumeric(Mid(hexVal, j, 1)) Then
                Value = Mid(hexVal, j, 1) * (16 ^ (Len(hexVal) - j))
            Else
                Select Case UCase(Mid(hexVal, j, 1))
                    Case "A"
                        Value = 10 * (16 ^ (Len(hexVal) - j))
                    Case "B"
                        Value = 11 * (16 ^ (Len(hexVal) - j))
                    Case "C"
                        Value = 12 * (16 ^ (Len(hexVal) - j))
                    Case "D"
                        Value = 13 * (16 ^ (Len(hexVal) - j))
                    Case "E"
                        Value = 14 * (16 ^ (Len(hexVal) - j))
                    Case "F"
                        Value = 15 * (16 ^ (Len(hexVal) - j))
                    Case Else
                        ' A non-hex character returns 0 at once, dropping digits already summed.
                        Return 0
                End Select
            End If
            ' For "1F": '1' adds 1*16^1=16, then 'F' adds 15*16^0=15, giving 31.
            InternalAns = InternalAns + Value
        Next j

        HexToLong = InternalAns
        Exit Function

HexToLongErr:
        Return 0
    End Function

End Class
