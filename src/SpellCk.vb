Option Explicit On
Option Strict On

Imports TalneRix.SubMain

''' <summary>
''' The spell-check dictionaries: the .dic word lists (UTF-8, one word a line) in App_root\dic.
''' Install_Dic copies one in from App_root\dic_source, where the build puts the lists it finds.
''' </summary>
Module SpellCk

    Private Spell_Enable_root As String = Nothing
    Private Spell_Enable_found As Boolean

    ''' <summary>
    ''' True when App_root\dic holds at least one .dic file. Looked up once for the App_root
    ''' that SS_Main sets at start-up, so a dictionary installed later is used after a restart.
    ''' </summary>
    Friend ReadOnly Property Spell_Enable() As Boolean
        Get
            If Spell_Enable_root Is Nothing OrElse Spell_Enable_root <> App_root Then
                Spell_Enable_root = App_root
                Spell_Enable_found = Dic_file_Array().Length > 0
            End If
            Return Spell_Enable_found
        End Get
    End Property

    ''' <summary>
    ''' The bare names of the .dic files in App_root\dic, sorted without regard to case so that
    ''' Str_Config(79) keeps pointing at the same file; empty when the folder is missing.
    ''' </summary>
    Friend Function Dic_file_Array() As String()
        Dim dic_folder As String = App_root & "\dic"
        If Not Directory.Exists(dic_folder) Then Return New String() {}

        Dim dic_files As String() = Directory.GetFiles(dic_folder, "*.dic")
        For i As Integer = 0 To dic_files.Length - 1
            dic_files(i) = Path.GetFileName(dic_files(i))
        Next
        Array.Sort(dic_files, StringComparer.OrdinalIgnoreCase)
        Return dic_files
    End Function

    ''' <summary>
    ''' Copies the dictionary dic_name (such as "de-DE.dic") from App_root\dic_source into
    ''' App_root\dic, creating that folder. It can then be chosen in Options after a restart.
    ''' </summary>
    Friend Sub Install_Dic(ByVal dic_name As String)
        Dim dic_folder As String = App_root & "\dic"
        Dim source_folder As String = App_root & "\dic_source"

        Try
            If File.Exists(dic_folder & "\" & dic_name) Then
                MsgBox(dic_name & " is already installed")
            ElseIf Not File.Exists(source_folder & "\" & dic_name) Then
                MsgBox(dic_name & " is not available: the " & source_folder & " folder has no such file")
            Else
                Directory.CreateDirectory(dic_folder)
                File.Copy(source_folder & "\" & dic_name, dic_folder & "\" & dic_name)
                MsgBox(dic_name & " is installed. It can be chosen in Options (Spell Check Dictionary) when TalneRix is restarted")
            End If
        Catch ex As Exception
            MsgBox("Dictionary install error: " & ex.Message)
        End Try
    End Sub

End Module
