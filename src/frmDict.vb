' Lets the user choose one of a fixed list of spell-check dictionary files and install it. Loading
' fills the drop-down and preselects its first entry, so the install handler has a selection to
' read from the start. Both the title-bar help button and F1 open the same spell-check help.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Friend Class frmDict

    Inherits System.Windows.Forms.Form
    Dim form_loaded As Boolean = False
    Private Sub frmDict_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim dicFiles As String() = New String() {"de-DE.dic", _
        "en-AU.dic", _
        "en-CA.dic", _
        "en-GB.dic", _
        "en-US.dic", _
        "es-ES.dic", _
        "es-MX.dic", _
        "fr-FR.dic", _
        "it-IT.dic"}

        txtSpellDictionary.Items.AddRange(dicFiles)

        ' Index 0 makes "de-DE.dic" the default choice.
        txtSpellDictionary.SelectedIndex = 0
        form_loaded = True

    End Sub
    Private Sub frmDict_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dispose()

    End Sub
    Private Sub frmDict_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        SubCommon.Open_SpellCheck_Help()
    End Sub
    Private Sub frmDict_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            SubCommon.Open_SpellCheck_Help()
        End If

    End Sub
    '***********************************************************************************************
    'BUTTONS
    Private Sub ButtonInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonInstall.Click
        ' The selected item is the file name itself, such as "en-GB.dic", and it is passed
        ' unchanged to SpellCk.Install_Dic.
        Dim dic As String = txtSpellDictionary.SelectedItem.ToString
        SpellCk.Install_Dic(dic)
    End Sub
End Class
