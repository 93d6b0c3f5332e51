Module PgmEdit_Globals_h

    ''' <summary>
    ''' The edit under way, set by the key, mouse and menu handlers and read by
    ''' RTBox_TextChanged.Process_ActionName. None must stay 0: TextChanged tests it.
    ''' </summary>
    Friend Enum Action
        None = 0
        Typing
        Enter
        DeleteToWordStart
        Cut
        Paste
        Move
        UnDo
        ReDo
        LowerCase
        UpperCase
        ProperCase
        InvertCase
        DeleteToWordEnd
        DeleteToLineEnd
        DeleteLine
        Comment
        Transpose
        WordWrap
        TabLeft
        TabRight
        Replace_text
        Replace_text_All
    End Enum

    ''' <summary>
    ''' Which key of a Typing action removed text.
    ''' </summary>
    Friend Enum SubAction
        None = 0
        Backspace
        Delete
    End Enum

    Friend ActionName As Action = Action.None
    Friend SubActionName As SubAction = SubAction.None

    ' Characters a file name cannot hold: an unnamed tab's suggested name turns each into "-",
    ' and a macro name holding one is refused.
    Friend Const illegal_chars As String = "\/:*?""<>|"
    Friend Const illegal_chars_M As String = "\/:*?""<>|"

    ''' <summary>
    ''' One character that cannot be typed and no Windows path holds: it separates the fields of
    ''' the bookmark entries and marks recorded macros.
    ''' </summary>
    Friend Const TRFP_delim As String = ChrW(1)

    ' TextLength of the current box when its tab was selected. At or above rtbLen_2MB characters
    ' the first visible line comes from FirstVisibleLine and line numbers refresh less often.
    Friend Current_rtb_TextLengthIni As Integer = 0
    Friend Const rtbLen_2MB As Integer = 2 * 1024 * 1024

    ' Drawing: gx is the last CreateGraphics surface, the pen and colour draw the current-line
    ' rectangle (Str_Config(42)), the brush fills the column-edit block.
    Friend gx As Graphics
    Friend Rectangle_color As Color
    Friend Rectangle_Pen As Pen
    Friend semiTransBrush As Brush = New SolidBrush(Color.FromArgb(64, Color.Blue))

    ' Timer handshakes: SelectionChanged requests a status-bar refresh and the timer latches it;
    ' a change of the line-number column width is redrawn two ticks later.
    Friend StatusBar_Update_Request As Boolean = False
    Friend StatusBar_Timer_Latch As Boolean = False
    Friend LN_rtb_width_Change_Latch_1 As Boolean = False
    Friend LN_rtb_width_Change_Latch_2 As Boolean = False

    ''' <summary>
    ''' Windows only. Used for texts of rtbLen_2MB or more; elsewhere the call fails and
    ''' GetFirstVisibleLine reports the error and returns line 0.
    ''' </summary>
    Friend Declare Ansi Function SendMessageA Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As IntPtr) As IntPtr
    ' Returns the 0-based index of the topmost visible line.
    Friend Const EM_GETFIRSTVISIBLELINE As Integer = &HCE

End Module
