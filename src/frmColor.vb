Option Strict Off
Option Explicit On
''' <summary>
''' Tools &gt; Color Settings: one row per colour entry of Str_Config (ARGB as text), with a swatch
''' and a Change button sharing ColorDialog1. OK writes every row; Cancel writes nothing.
''' </summary>
Friend Class frmColor
    Inherits System.Windows.Forms.Form

    ' Str_Config entry and caption of each row
    Private ReadOnly cfg_inx() As Integer = {30, 31, 32, 33, 34, 39, 35, 36, 37, 42, 91}
    Private ReadOnly captions() As String = {"Background", "Margin", "Line number", "Line number highlight centre", _
        "Warning", "Text highlight", "Keyword", "Comment", "String", "Current line rectangle", "Change bars"}
    Private swatch(10) As Label
    ''' <summary>
    ''' "Colour" for 35-37 (unchecked writes "0", the kind is not coloured); "Off" for 42 and 91
    ''' (checked writes "-1").
    ''' </summary>
    Private check(10) As CheckBox

    Private Sub frmColor_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        tlpRows.RowCount = cfg_inx.Length
        For r As Integer = 0 To cfg_inx.Length - 1
            Dim cfg As String = Str_Config(cfg_inx(r))
            tlpRows.Controls.Add(New Label With {.Text = captions(r), .AutoSize = True, .Anchor = AnchorStyles.Left}, 0, r)
            ' Opaque, so "0" shows black.
            swatch(r) = New Label With {.AutoSize = False, .Size = New Size(48, 20), .BorderStyle = BorderStyle.FixedSingle, _
                                        .BackColor = Color.FromArgb(255, Color.FromArgb(CInt(cfg)))}
            tlpRows.Controls.Add(swatch(r), 1, r)
            Dim change As New Button With {.Text = "Change...", .Tag = r, .AutoSize = True}
            AddHandler change.Click, AddressOf ButtonChange_Click
            tlpRows.Controls.Add(change, 2, r)
            Select Case cfg_inx(r)
                Case 35, 36, 37
                    check(r) = New CheckBox With {.Text = "Colour", .Checked = CBool(cfg), .AutoSize = True}
                    tlpRows.Controls.Add(check(r), 3, r)
                Case 42, 91
                    check(r) = New CheckBox With {.Text = "Off", .Checked = (cfg = "-1"), .AutoSize = True}
                    tlpRows.Controls.Add(check(r), 3, r)
            End Select
        Next
        ' The form sizes itself around the rows and the buttons below them.
        ButtonCancel.Location = New Point(tlpRows.Right - ButtonCancel.Width, tlpRows.Bottom + 12)
        ButtonOK.Location = New Point(ButtonCancel.Left - ButtonOK.Width - 12, ButtonCancel.Top)
    End Sub

    Private Sub ButtonChange_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim r As Integer = CInt(sender.Tag)
        ColorDialog1.Color = swatch(r).BackColor
        If ColorDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            swatch(r).BackColor = ColorDialog1.Color
            ' A colour picked for a row that has a check box turns that colour on.
            If check(r) IsNot Nothing Then check(r).Checked = (check(r).Text = "Colour")
        End If
    End Sub

    Private Function Row_Value(ByVal r As Integer) As String
        If check(r) IsNot Nothing Then
            If check(r).Text = "Colour" And Not check(r).Checked Then Return "0"
            If check(r).Text = "Off" And check(r).Checked Then Return "-1"
        End If
        Return CStr(swatch(r).BackColor.ToArgb())
    End Function

    Private Function Config_Values(ByVal ParamArray inx() As Integer) As String
        Return String.Join(" ", inx.Select(Function(i) Str_Config(i)))
    End Function

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Dim kinds_before As String = Config_Values(35, 36, 37)
        Dim others_before As String = Config_Values(30, 31, 32, 33, 34, 39)
        Dim rectangle_before As String = Str_Config(42)
        For r As Integer = 0 To cfg_inx.Length - 1
            Str_Config(cfg_inx(r)) = Row_Value(r)
        Next
        ' The caller only redraws the current-line rectangle, so its pen is rebuilt here.
        If Str_Config(42) <> rectangle_before Then
            Rectangle_color = Color.FromArgb(CInt(Str_Config(42)))
            Rectangle_Pen = New Pen(Rectangle_color, 1)
            Rectangle_Pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        End If
        ' The caller gives the restart notice when 30-34 or 39 changed; a change of 35-37 alone is
        ' announced here.
        If Config_Values(35, 36, 37) <> kinds_before And Config_Values(30, 31, 32, 33, 34, 39) = others_before Then
            MsgBox("Keyword/Comment/String Color changes will take effect when TalneRix is restarted")
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frmColor_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

End Class
