' Stand-in written for this project: NetSpell's WordDictionary is served by no package
' registry, so this file gives the few members the program calls. It reads a plain word list
' (UTF-8, one word a line) from DictionaryFolder\DictionaryFile the first time it is used.
Option Strict On
Imports System.ComponentModel
Imports System.IO
Imports System.Text

Namespace Global.NetSpell.SpellChecker.Dictionary

    Public Class WordDictionary
        Inherits Component

        Private _folder As String = ""
        Private _file As String = ""
        Private _words As HashSet(Of String)
        Private _list As List(Of String)

        Public Sub New(ByVal container As IContainer)
            MyBase.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ''' <summary>Folder of the .dic files. A change makes the list load again on next use.</summary>
        Public Property DictionaryFolder() As String
            Get
                Return _folder
            End Get
            Set(ByVal value As String)
                _folder = value
                _words = Nothing
            End Set
        End Property

        ''' <summary>Bare name of the .dic file in DictionaryFolder. A change makes the list load again.</summary>
        Public Property DictionaryFile() As String
            Get
                Return _file
            End Get
            Set(ByVal value As String)
                _file = value
                _words = Nothing
            End Set
        End Property

        ''' <summary>True when the word is in the list, whatever its case.</summary>
        Friend Function Contains(ByVal word As String) As Boolean
            Load()
            Return _words.Contains(word)
        End Function

        ''' <summary>Every word of the list, in file order, for the suggestions.</summary>
        Friend ReadOnly Property Words() As List(Of String)
            Get
                Load()
                Return _list
            End Get
        End Property

        ' Blank lines and "#" lines are skipped. A Hunspell .dic loads too, as a plain list: its
        ' first line (the word count) is skipped and each line is cut at "/".
        Private Sub Load()
            If _words IsNot Nothing Then Exit Sub
            Dim dic_path As String = Path.Combine(_folder, _file)
            If Not File.Exists(dic_path) Then
                Throw New FileNotFoundException("Dictionary file not found: " & dic_path, dic_path)
            End If
            Dim words As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            Dim list As New List(Of String)
            Dim first As Boolean = True
            For Each line As String In File.ReadAllLines(dic_path, Encoding.UTF8)
                Dim word As String = line.Trim
                Dim slash As Integer = word.IndexOf("/"c)
                If slash >= 0 Then word = word.Substring(0, slash).Trim
                If first AndAlso word <> "" AndAlso IsAllDigits(word) Then word = ""
                first = False
                If word = "" OrElse word.StartsWith("#") Then Continue For
                words.Add(word)
                list.Add(word)
            Next
            _list = list
            _words = words
        End Sub

        Private Shared Function IsAllDigits(ByVal s As String) As Boolean
            For Each c As Char In s
                If Not Char.IsDigit(c) Then Return False
            Next
            Return True
        End Function

    End Class

End Namespace
