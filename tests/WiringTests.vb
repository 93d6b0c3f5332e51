' Checks the project's sources as text and builds the main window once. BuiltSources reads the
' project file for excluded names, loads every other .vb file under src, skipping obj, and joins
' wrapped lines. The first test takes each Sub with an (Object, EventArgs) shape and wants a
' Handles clause on its line or an AddressOf naming it anywhere. The second collects every Handles
' entry and looks in the designer text for items without drop-down children. The last test only
' constructs the window and reads three images.
Imports System.Text.RegularExpressions

' Reads the built sources: every handler must be reached, and every leaf menu item and toolbar
' button of the main window must have a Click handler.
Public Class WiringTests

    Private Shared Function SrcDir() As String
        ' Four folders up from the test assembly's folder, so the output path's depth must stay
        ' the same.
        Return Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src"))
    End Function

    ' The sources the project compiles, with line continuations joined.
    Private Shared Function BuiltSources() As Dictionary(Of String, String)
        Dim proj As String = File.ReadAllText(Path.Combine(SrcDir(), "TalneRix.vbproj"))
        Dim removed As New List(Of String)
        ' One Remove attribute may list several names joined by semicolons; they are compared with
        ' bare file names only, so a path or wildcard there excludes nothing.
        For Each m As Match In Regex.Matches(proj, "<Compile Remove=""([^""]+)""")
            removed.AddRange(m.Groups(1).Value.Split(";"c))
        Next
        Dim result As New Dictionary(Of String, String)
        For Each f As String In Directory.GetFiles(SrcDir(), "*.vb", SearchOption.AllDirectories)
            If f.Contains(Path.DirectorySeparatorChar & "obj" & Path.DirectorySeparatorChar) Then Continue For
            If removed.Contains(Path.GetFileName(f)) Then Continue For
            ' Keyed by file name alone: two same-named files in different folders leave only the
            ' last read. Joining " _" continuations puts a wrapped Handles clause on the Sub's own
            ' line, where the pattern below reads it.
            result(Path.GetFileName(f)) = Regex.Replace(File.ReadAllText(f), " _\r?\n\s*", " ")
        Next
        Return result
    End Function

    <Fact>
    Public Sub Every_handler_is_reached_by_Handles_or_AddHandler()
        Dim sources = BuiltSources()
        Dim all As String = String.Join(vbLf, sources.Values)
        Dim unreached As New List(Of String)
        ' Group 2 is the rest of the line, so "Sub A_Click(sender As Object, e As EventArgs)
        ' Handles A.Click" gives " Handles A.Click".
        Dim sig As New Regex("^\s*(?:Private |Friend |Public |Protected )*Sub (\w+)\((?:ByVal )?\w+ As (?:System\.)?Object, (?:ByVal )?\w+ As [\w.]*EventArgs\)(.*)$", RegexOptions.Multiline)
        For Each kv In sources
            For Each m As Match In sig.Matches(kv.Value)
                Dim name As String = m.Groups(1).Value
                If m.Groups(2).Value.Contains("Handles ") Then Continue For
                ' \b keeps "AddressOf Ab" from counting for a Sub named "A"; any text counts,
                ' comments included.
                If Regex.IsMatch(all, "AddressOf (?:[\w.]+\.)?" & name & "\b") Then Continue For
                unreached.Add(kv.Key & ": " & name)
            Next
        Next
        Assert.Empty(unreached)
    End Sub

    <Fact>
    Public Sub Every_leaf_item_of_the_main_window_has_a_Click_handler()
        Dim sources = BuiltSources()
        Dim all As String = String.Join(vbLf, sources.Values)
        Dim handled As New HashSet(Of String)
        ' "Handles a.Click, b.Click" adds "a.Click" and "b.Click"; a trailing comment is cut off
        ' at the quote.
        For Each m As Match In Regex.Matches(all, "Handles ([^'\n]+)")
            For Each h As String In m.Groups(1).Value.Split(","c)
                handled.Add(h.Trim())
            Next
        Next
        Dim designer As String = String.Join(vbLf, sources.Where(Function(kv) kv.Key.StartsWith("frmPgmEditWindow")).Select(Function(kv) kv.Value))
        Dim parents As New HashSet(Of String)
        ' Items that receive DropDownItems open submenus and are exempt below.
        For Each m As Match In Regex.Matches(designer, "Me\.(\w+)\.DropDownItems\.AddRange")
            parents.Add(m.Groups(1).Value)
        Next
        Dim missing As New List(Of String)
        For Each m As Match In Regex.Matches(designer, "WithEvents (\w+) As System\.Windows\.Forms\.(ToolStripMenuItem|ToolStripButton)")
            Dim name As String = m.Groups(1).Value
            If parents.Contains(name) Then Continue For
            ' Hidden spare items; tab items are handled by MenuStrip2.ItemClicked.
            If name.StartsWith("mnuSpare") OrElse name = "Tab1" Then Continue For
            If Not handled.Contains(name & ".Click") AndAlso Not Regex.IsMatch(all, "AddHandler " & name & "\.Click") Then missing.Add(name)
        Next
        Assert.Empty(missing)
    End Sub

    <Fact>
    Public Sub Main_window_reads_its_resources()
        RunSta(Sub()
                   ' The constructor alone loads the designer's resources; the window is never
                   ' shown.
                   Using w As New frmPgmEditWindow()
                       Assert.NotNull(w.Icon)
                       Assert.NotNull(w.NewToolStripButton.Image)
                       Assert.NotNull(w.pb15.Image)
                   End Using
               End Sub)
    End Sub

End Class
