Module FirstVisibleLine

    ''' <summary>
    ''' Returns the character index at the start of the topmost visible line.
    ''' </summary>
    Friend Function GetFirstCharIndexFromFromFirstVisibleLine(ByVal rtb As RichTextBox) As Integer
        'calculates the first visible character index of a RichTextBox
        Dim vlpos As Long = GetFirstVisibleLine(rtb)
        Dim actuallstart As Integer = rtb.GetFirstCharIndexFromLine(vlpos)
        Return actuallstart
    End Function

    Friend Function GetFirstVisibleLine(ByVal rtb As RichTextBox) As IntPtr
        'returns the first visible line index of a RichTextBox
        On Error GoTo MsgBox
        ' EM_GETFIRSTVISIBLELINE returns the zero-based index of the topmost visible line.
        Dim pos As IntPtr = SendMessageA(rtb.Handle, EM_GETFIRSTVISIBLELINE, 0, IntPtr.Zero)
        Return pos

MsgBox:
        Dim msg As String = "FirstVisibleLine Error: " & Err.Description

        MsgBox(msg)
    End Function

End Module
