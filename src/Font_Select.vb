''' <summary>
''' Measures the pixel size of one character cell in a RichTextBox from the screen positions of its
''' characters. Width is the horizontal gap between two neighbouring characters on the second line,
''' and height is the vertical gap between the starts of the first and second lines. One routine
''' returns the size through ByRef arguments, and the other stores it in session-wide fields.
''' </summary>
Module Font_Select
#Region "Calculate font selection"
    ''' <summary>
    ''' Needs at least two lines, with three or more characters on the second. Only one character
    ''' pair is measured, so the width fits every cell only when all characters share one width.
    ''' </summary>
    Friend Sub Font_Calc(ByRef rtb As RichTextBox, ByRef cell_width As Int32, ByRef cell_height As Int32)

        ' For example, if the first line is "ABC", the first line break is at index 3, so len_org
        ' is 4 and characters 5 and 6 give the width.
        Dim len_org As Int32 = rtb.GetFirstCharIndexFromLine(1)
        Dim pos_a As Point = rtb.GetPositionFromCharIndex((len_org + 1))     '****************************
        Dim pos_b As Point = rtb.GetPositionFromCharIndex((len_org + 2))     '****************************
        Dim pos_c As Point = rtb.GetPositionFromCharIndex(0)                 '*  'OR'                    *
        Dim pos_d As Point = rtb.GetPositionFromCharIndex(len_org)           '* Set 'Char Width and Height'*
        Dim x1 As Int32 = pos_a.X
        Dim x2 As Int32 = pos_b.X
        Dim y1 As Int32 = pos_c.Y
        Dim y2 As Int32 = pos_d.Y

        cell_width = (x2 - x1)
        cell_height = (y2 - y1)

    End Sub
    ''' <summary>
    ''' Takes the same measurement as Font_Calc but writes it to Font_Width_SessionFixed and
    ''' Font_Height_SessionFixed instead of returning it.
    ''' </summary>
    Friend Sub Font_Calc_Zoom(ByRef rtb As RichTextBox)

        Dim len_org As Int32 = rtb.GetFirstCharIndexFromLine(1)
        Dim pos_a As Point = rtb.GetPositionFromCharIndex((len_org + 1))     '****************************
        Dim pos_b As Point = rtb.GetPositionFromCharIndex((len_org + 2))     '****************************
        Dim pos_c As Point = rtb.GetPositionFromCharIndex(0)                 '*  'OR'                    *
        Dim pos_d As Point = rtb.GetPositionFromCharIndex(len_org)           '* Set 'Char Width and Height'*
        Dim x1 As Int32 = pos_a.X
        Dim x2 As Int32 = pos_b.X
        Dim y1 As Int32 = pos_c.Y
        Dim y2 As Int32 = pos_d.Y

        Font_Width_SessionFixed = (x2 - x1)
        Font_Height_SessionFixed = (y2 - y1)

    End Sub
#End Region
End Module
