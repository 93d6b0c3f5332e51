Option Strict Off
Option Explicit On
''' <summary>
''' Tools > Customize Shortcuts. Lists the customizable items of the main menu with their keys.
''' Changes stay in the list until OK writes them to App_root\Shortcuts.txt and applies them
''' through Update_Shortcuts; Cancel leaves everything as it was.
''' </summary>
Friend Class frmShortcuts

    ''' <summary>
    ''' Menu items holding keys that are not listed here (Cut, Copy, Paste ... have Tag "skip").
    ''' </summary>
    Dim others As New List(Of ToolStripMenuItem)
    ''' <summary>
    ''' The combination last pressed in txtKeys; Keys.None until one is pressed.
    ''' </summary>
    Friend Captured_Keys As Keys = Keys.None
    Dim key_names As New KeysConverter

    Private Sub frmShortcuts_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim listed As New List(Of ToolStripMenuItem)
        Dim labels As New List(Of String)
        Get_Menu_Items(frmPgmEditWindow.MainMenu1.Items, "", listed, labels, others)

        ShortcutListView.Items.Clear()
        For i As Integer = 0 To listed.Count - 1
            ' Each row keeps the menu item's Name, and in Tag the keys it will get on OK.
            Dim row As New ListViewItem(labels(i))
            row.Name = listed(i).Name
            row.Tag = listed(i).ShortcutKeys
            row.SubItems.Add(Key_Text(listed(i).ShortcutKeys))
            ShortcutListView.Items.Add(row)
        Next
    End Sub

    Private Sub frmShortcuts_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub frmShortcuts_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        Call Open_CustomizeShortcuts_Help()
    End Sub

    Private Sub frmShortcuts_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' In the key box F1 is a key to assign, not a call for help.
        If e.KeyCode = System.Windows.Forms.Keys.F1 And Not txtKeys.Focused Then
            Call Open_CustomizeShortcuts_Help()
        End If
    End Sub

    Private Function Key_Text(ByVal key_data As Keys) As String
        If key_data = Keys.None Then Return ""
        Return key_names.ConvertToString(key_data)
    End Function

    Private Sub txtKeys_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKeys.KeyDown
        e.SuppressKeyPress = True
        ' A lone Shift, Ctrl or Alt is not a combination yet.
        If e.KeyCode = Keys.ShiftKey Or e.KeyCode = Keys.ControlKey Or e.KeyCode = Keys.Menu Then Exit Sub
        Captured_Keys = e.KeyData
        txtKeys.Text = Key_Text(e.KeyData)
    End Sub

    Private Sub ButtonAssign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAssign.Click
        If ShortcutListView.SelectedItems.Count = 0 Then
            MsgBox("Please select a menu item")
            Exit Sub
        End If
        If Captured_Keys = Keys.None Then
            MsgBox("Please click the box and press the new keys")
            Exit Sub
        End If

        Dim keys_text As String = Key_Text(Captured_Keys)
        ' A menu item refuses keys such as a plain letter (the ShortcutKeys setter throws on them).
        If Not ToolStripManager.IsValidShortcut(Captured_Keys) Then
            MsgBox(keys_text & " cannot be a shortcut. Use Ctrl or Alt with a key, or a function key.")
            Exit Sub
        End If

        Dim row As ListViewItem = ShortcutListView.SelectedItems(0)
        For Each other_row As ListViewItem In ShortcutListView.Items
            If other_row IsNot row AndAlso CType(other_row.Tag, Keys) = Captured_Keys Then
                MsgBox(keys_text & " is already used by " & other_row.Text)
                Exit Sub
            End If
        Next
        For Each menu_item As ToolStripMenuItem In others
            If menu_item.ShortcutKeys = Captured_Keys Then
                MsgBox(keys_text & " is already used by " & Replace(menu_item.Text, "&", ""))
                Exit Sub
            End If
        Next

        row.Tag = Captured_Keys
        row.SubItems(1).Text = keys_text
    End Sub

    Private Sub ButtonRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRemove.Click
        If ShortcutListView.SelectedItems.Count = 0 Then Exit Sub
        ShortcutListView.SelectedItems(0).Tag = Keys.None
        ShortcutListView.SelectedItems(0).SubItems(1).Text = ""
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        On Error GoTo Save_Err

        Dim stored As New Dictionary(Of String, Keys)
        For Each row As ListViewItem In ShortcutListView.Items
            stored(row.Name) = CType(row.Tag, Keys)
        Next
        Write_Shortcuts(stored)
        Update_Shortcuts()

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Exit Sub

Save_Err:
        MsgBox("Shortcuts could not be saved: " & Err.Description)
    End Sub

End Class
