Option Strict On
Option Explicit On
Imports VB = Microsoft.VisualBasic

Module MacroSubs
    ' not use on KeyPress event to avoid having two different keys having the same keycode.  All keys pressed
    '   on a standard US keyboard.  Key names tell if Shift pressed.
    '   {, }, [, ], (, ), ^, %, +, ~ can only be sent as pureley virtual keys ({}}, {{}, {[}, {]}) , (, )) many of 
    '   of combinations for what this single Send action can do {%{UP}}.  
    '   We need a hash of stings for every virtual key to send code- 

    Dim Keys_to_Skip() As String = {"ShiftKey", "ControlKey", "Menu", "Cancel", "CLEAR", "HELP", "Pause"}

    ''' <summary>
    ''' Key_Name and Send_Text are parallel arrays: entry i of one maps to entry i of the other, so
    ''' both must keep the same order and length. Both "Enter" and "Return" map to "~".
    ''' </summary>
    Dim Key_Name() As String = {"^", "}", "]", ")", "{", "[", "(", "%", "+", "~", _
        "Back", "Capital", "Cancel", "Delete", "Down", "End", "Enter", _
        "Escape", "F1", "F2", "F3", "F4", "F5", "F6", "F7", "F8", "F9", _
        "F10", "F11", "F12", "F13", "F14", "F15", "F16", "Home", "Insert", _
        "Left", "Next", "NumLock", "PageUp", "PrintScreen", "Return", "Right", _
        "Scroll", "Tab", "Up", "D0", "D1", "D2", "D3", "D4", "D5", "D6", "D7", "D8", "D9"}
    Dim Send_Text() As String = {"{^}", "{}}", "{]}", "{)}", "{{}", "{[}", "{(}", "{%}", "{+}", "{~}", _
        "{BACKSPACE}", "{CAPSLOCK}", "{BREAK}", "{DELETE}", "{DOWN}", "{END}", "~", _
        "{ESCAPE}", "{F1}", "{F2}", "{F3}", "{F4}", "{F5}", "{F6}", "{F7}", "{F8}", "{F9}", _
        "{F10}", "{F11}", "{F12}", "{F13}", "{F14}", "{F15}", "{F16}", "{HOME}", "{INSERT}", _
        "{LEFT}", "{PGDN}", "{NUMLOCK}", "{PGUP}", "{PRTSC}", "~", "{RIGHT}", "{SCROLLLOCK}", _
        "{TAB}", "{UP}", "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"}

    ''' <summary>
    ''' True for Space, A to Z, D0 to D9, Add, Divide, Multiply, Subtract and Oem keys. Number pad
    ''' keys and Decimal are True only with NumLock on and Shift up. The letter test compares
    ''' character codes, so it is case-sensitive.
    ''' </summary>
    Friend Function Use_KeyPress_Char(ByVal key_code As String) As Boolean
        Dim P As frmPgmEditWindow = frmPgmEditWindow

        Use_KeyPress_Char = Not (key_code <> "Space" _
            AndAlso (VB.Len(key_code) <> 1 _
            OrElse Asc(key_code) < Asc("A") OrElse Asc(key_code) > Asc("Z")) _
            AndAlso Not (Microsoft.VisualBasic.Left(key_code, 1) = "D" _
            And Len(key_code) = 2) _
            AndAlso key_code <> "Add" _
            AndAlso key_code <> "Divide" _
            AndAlso key_code <> "Multiply" _
            AndAlso key_code <> "Subtract" _
            AndAlso Microsoft.VisualBasic.Left(key_code, 3) <> "Oem") _
            OrElse P.NumLock_On _
            And Not P.Shift_KeyDown _
            And (Microsoft.VisualBasic.Left(key_code, 6) = "NumPad" _
            Or key_code = "Decimal")

        P = Nothing
    End Function
    ''' <summary>
    ''' The match ignores case; an empty or unlisted name returns False.
    ''' </summary>
    Friend Function Skip_Key(ByVal key_code As String) As Boolean
        Dim i As Integer

        For i = 0 To UBound(Keys_to_Skip)
            If StrComp(Keys_to_Skip(i), key_code, CompareMethod.Text) = 0 Then
                Skip_Key = True
                Exit Function
            End If
        Next i

        Skip_Key = False

    End Function
    ''' <summary>
    ''' The first case-insensitive match wins. A name not in Key_Name is returned unchanged.
    ''' </summary>
    Friend Function Format_Key_to_Send(ByVal key_code As String) As String
        Dim i As Integer

        For i = 0 To UBound(Key_Name)
            If StrComp(Key_Name(i), key_code, CompareMethod.Text) = 0 Then
                Format_Key_to_Send = Send_Text(i)
                Exit Function
            End If
        Next i
        Format_Key_to_Send = key_code
    End Function


End Module
