' Shows or hides groups of buttons on the edit window's toolbar, one routine per group. Each
' routine sets Visible on every button in its group to the same passed flag. The File, Edit,
' Find/Replace and Print groups also toggle a separator, so hiding a group leaves no stray
' divider. View_AF sets the visibility of its six buttons only.
Option Strict On
Option Explicit On

Module View
    ''' <summary>
    ''' Pass True to show the New, Open, Save and Save All buttons, or False to hide them.
    ''' </summary>
    Friend Sub View_File(ByVal show As Boolean)
        With frmPgmEditWindow

            .NewToolStripButton.Visible = show
            .OpenToolStripButton.Visible = show
            .SaveToolStripButton.Visible = show
            .SaveAllToolStripButton.Visible = show
            .ToolStripSeparator4.Visible = show

        End With
    End Sub

    Friend Sub View_Edit(ByVal show As Boolean)
        With frmPgmEditWindow

            ' The date and date-time insert buttons belong to this group and are shown or hidden
            ' along with it.
            .CutToolStripButton.Visible = show
            .CopyToolStripButton.Visible = show
            .PasteToolStripButton.Visible = show
            .UnDoToolStripButton.Visible = show
            .ReDoToolStripButton.Visible = show
            .DateToolStripButton.Visible = show
            .DateTimeToolStripButton.Visible = show
            .ToolStripSeparator16.Visible = show

        End With
    End Sub

    Friend Sub View_FindReplace(ByVal show As Boolean)
        With frmPgmEditWindow

            ' The bracket-matching and highlight buttons follow this group's visibility.
            .FindToolStripButton.Visible = show
            .ReplaceToolStripButton.Visible = show
            .FindNextToolStripButton.Visible = show
            .FileFindToolStripButton.Visible = show
            .FileReplaceToolStripButton.Visible = show
            .ToolStripSeparator17.Visible = show
            .MatchBracketsToolStripButton.Visible = show
            .HighLightToolStripButton.Visible = show

        End With
    End Sub

    Friend Sub View_Print(ByVal show As Boolean)
        With frmPgmEditWindow

            .PageSetupToolStripButton.Visible = show
            .PrintPreviewToolStripButton.Visible = show
            .PrintToolStripButton.Visible = show
            .ToolStripSeparator23.Visible = show

        End With
    End Sub

    Friend Sub View_AF(ByVal show As Boolean)
        With frmPgmEditWindow

            ' This group has no separator of its own, so only these six buttons change.
            .Bk10ToolStripButton.Visible = show
            .Bk11ToolStripButton.Visible = show
            .Bk12ToolStripButton.Visible = show
            .Bk13ToolStripButton.Visible = show
            .Bk14ToolStripButton.Visible = show
            .Bk15ToolStripButton.Visible = show

        End With
    End Sub

End Module
