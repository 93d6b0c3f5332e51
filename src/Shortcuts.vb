Option Strict On
Option Explicit On

''' <summary>
''' Customized shortcut keys of the main menu. Tools > Customize Shortcuts (frmShortcuts) writes
''' them to App_root\Shortcuts.txt, one line per item holding a key: the menu item's Name, a Tab,
''' and the Keys value as an integer. A missing file means no customized keys.
''' </summary>
Module Shortcuts

    ' Asc("1"), Asc("9"), Asc("A"), Asc("F"): the texts of the bookmark toolbar buttons 1-9 and A-F.
    Friend Const ACS_1 As Integer = 49
    Friend Const ACS_9 As Integer = 57
    Friend Const ACS_A As Integer = 65
    Friend Const ACS_F As Integer = 70

    Friend Function Shortcuts_File_PathName() As String
        Return App_root & "\Shortcuts.txt"
    End Function

    ''' <summary>
    ''' Walks a menu recursively. Leaf items whose Tag is not "skip" go to listed, with their menu
    ''' path ("File > Save As", no "&") in labels; every other menu item goes to others. The recent
    ''' macro items change their text, so they are labelled "Macros > Recent macro N".
    ''' </summary>
    Friend Sub Get_Menu_Items(ByVal items As ToolStripItemCollection, ByVal path As String, ByVal listed As List(Of ToolStripMenuItem), ByVal labels As List(Of String), ByVal others As List(Of ToolStripMenuItem))
        For Each item As ToolStripItem In items
            Dim menu_item As ToolStripMenuItem = TryCast(item, ToolStripMenuItem)
            If menu_item Is Nothing Then Continue For
            Dim label As String = path & Replace(menu_item.Text, "&", "")
            If menu_item.DropDownItems.Count > 0 Then
                others.Add(menu_item)
                Get_Menu_Items(menu_item.DropDownItems, label & " > ", listed, labels, others)
            ElseIf CStr(menu_item.Tag) = "skip" Then
                others.Add(menu_item)
            Else
                If Microsoft.VisualBasic.Left(menu_item.Name, 10) = "mnuMRecent" Then
                    label = path & "Recent macro " & Mid(menu_item.Name, 11)
                End If
                listed.Add(menu_item)
                labels.Add(label)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads the stored pairs; lines that are not a name, a Tab and an integer are skipped.
    ''' </summary>
    Friend Function Read_Shortcuts() As Dictionary(Of String, Keys)
        Dim stored As New Dictionary(Of String, Keys)
        If Not File.Exists(Shortcuts_File_PathName()) Then Return stored
        For Each line As String In File.ReadAllLines(Shortcuts_File_PathName())
            Dim fields() As String = Split(line, vbTab)
            Dim key_value As Integer
            If UBound(fields) = 1 AndAlso Integer.TryParse(fields(1), key_value) Then
                stored(fields(0)) = CType(key_value, Keys)
            End If
        Next
        Return stored
    End Function

    Friend Sub Write_Shortcuts(ByVal stored As Dictionary(Of String, Keys))
        Dim lines As New List(Of String)
        For Each pair As KeyValuePair(Of String, Keys) In stored
            If pair.Value <> Keys.None Then lines.Add(pair.Key & vbTab & CStr(CInt(pair.Value)))
        Next
        File.WriteAllLines(Shortcuts_File_PathName(), lines.ToArray())
    End Sub

    ''' <summary>
    ''' Clears the keys of every customizable item of the main menu, then gives each the stored
    ''' key. Unknown names and keys that are no valid shortcut are skipped. It never raises:
    ''' frmPgmEditWindow_Load calls it under On Error, which would skip the rest of the load.
    ''' </summary>
    Friend Sub Update_Shortcuts()
        Try
            Dim listed As New List(Of ToolStripMenuItem)
            Get_Menu_Items(frmPgmEditWindow.MainMenu1.Items, "", listed, New List(Of String), New List(Of ToolStripMenuItem))
            Dim stored As Dictionary(Of String, Keys) = Read_Shortcuts()
            For Each menu_item As ToolStripMenuItem In listed
                menu_item.ShortcutKeys = Keys.None
                If stored.ContainsKey(menu_item.Name) AndAlso ToolStripManager.IsValidShortcut(stored(menu_item.Name)) Then
                    menu_item.ShortcutKeys = stored(menu_item.Name)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

End Module
