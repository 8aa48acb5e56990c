' A spell checker that reads word lists from the dictionary folder and reports each doubled or
' unknown word through its events. BaseApp builds the checker, rtfEditor and rtfDataGridView run it.
Imports System.IO
Imports System.Text.RegularExpressions

Namespace Jallavik.Framework.NetSpell.SpellChecker.Dictionary

    ''' <summary>
    ''' The known words: every *.dic file of DictionaryFolder, one word a line (text after a "/" is
    ''' dropped, lines in brackets and empty lines are skipped). Words compare without case.
    ''' </summary>
    Public Class WordDictionary

        Private hsWords As HashSet(Of String)

        Public Property DictionaryFolder As String = String.Empty

        ''' <summary>Only this file of the folder, when set.</summary>
        Public Property DictionaryFile As String = String.Empty

        Public ReadOnly Property Initialized As Boolean
            Get
                Return hsWords IsNot Nothing
            End Get
        End Property

        Public Sub Initialize()
            hsWords = New HashSet(Of String)(StringComparer.CurrentCultureIgnoreCase)
            If String.IsNullOrEmpty(DictionaryFolder) OrElse Not Directory.Exists(DictionaryFolder) Then Return
            Dim files As String() = If(String.IsNullOrEmpty(DictionaryFile),
                                       Directory.GetFiles(DictionaryFolder, "*.dic"),
                                       New String() {Path.Combine(DictionaryFolder, DictionaryFile)})
            For Each f As String In files
                If Not File.Exists(f) Then Continue For
                For Each line As String In File.ReadLines(f)
                    Dim w As String = line.Trim()
                    If w.Length = 0 OrElse w.StartsWith("[") Then Continue For
                    Dim slash As Integer = w.IndexOf("/"c)
                    If slash >= 0 Then w = w.Substring(0, slash)
                    If w.Length > 0 Then hsWords.Add(w)
                Next
            Next
        End Sub

        Public Sub Add(ByVal word As String)
            If Not Initialized Then Initialize()
            hsWords.Add(word)
        End Sub

        Public Function Contains(ByVal word As String) As Boolean
            If Not Initialized Then Initialize()
            Return hsWords.Contains(word)
        End Function

    End Class

End Namespace

Namespace Jallavik.Framework.NetSpell.SpellChecker

    ''' <summary>The word found: its text, its number among the words and its position in the text.</summary>
    Public Class SpellingEventArgs
        Inherits System.EventArgs

        Public Sub New(ByVal word As String, ByVal wordIndex As Integer, ByVal textIndex As Integer)
            Me.Word = word
            Me.WordIndex = wordIndex
            Me.TextIndex = textIndex
        End Sub

        Public ReadOnly Property Word As String
        Public ReadOnly Property WordIndex As Integer
        Public ReadOnly Property TextIndex As Integer
    End Class

    Public Delegate Sub DoubledWordEventHandler(ByVal sender As Object, ByVal e As SpellingEventArgs)
    Public Delegate Sub MisspelledWordEventHandler(ByVal sender As Object, ByVal e As SpellingEventArgs)

    ''' <summary>
    ''' Checks a text word by word against its Dictionary. A check stops at the first doubled or
    ''' unknown word, after raising DoubledWord or MisspelledWord; SpellCheck(wordIndex) goes on from
    ''' a word, and IgnoreWord lets the current word pass from then on.
    ''' </summary>
    Public Class Spelling

        Private Shared ReadOnly rxWord As New Regex("\b[\p{L}\p{Nd}'’]+\b")
        Private Shared ReadOnly rxHtml As New Regex("<[^>]*>")

        Private sText As String = String.Empty
        Private lisWords As New List(Of Match)()
        Private iWordIndex As Integer
        Private ReadOnly hsIgnored As New HashSet(Of String)(StringComparer.CurrentCultureIgnoreCase)

        Public Property Dictionary As Dictionary.WordDictionary
        Public Property AlertComplete As Boolean = True
        Public Property IgnoreAllCapsWords As Boolean = True
        Public Property IgnoreHtml As Boolean = True
        Public Property IgnoreWordsWithDigits As Boolean
        Public Property ShowDialog As Boolean = True

        Public Event DoubledWord As DoubledWordEventHandler
        Public Event MisspelledWord As MisspelledWordEventHandler
        Public Event EndOfText As EventHandler

        Public Property Text As String
            Get
                Return sText
            End Get
            Set(value As String)
                sText = If(value, String.Empty)
                Dim source As String = sText
                ' HTML tags are blanked out (same length), so the positions still point into Text.
                If IgnoreHtml Then source = rxHtml.Replace(source, Function(m) New String(" "c, m.Length))
                lisWords = rxWord.Matches(source).Cast(Of Match)().ToList()
                iWordIndex = 0
            End Set
        End Property

        Public ReadOnly Property WordIndex As Integer
            Get
                Return iWordIndex
            End Get
        End Property

        Public ReadOnly Property CurrentWord As String
            Get
                Return If(iWordIndex < lisWords.Count, lisWords(iWordIndex).Value, String.Empty)
            End Get
        End Property

        Public Function SpellCheck(ByVal text As String) As Boolean
            Me.Text = text
            Return SpellCheck(0)
        End Function

        ''' <summary>Checks from the word at startWordIndex; True when the end of the text is reached with nothing to report.</summary>
        Public Function SpellCheck(ByVal startWordIndex As Integer) As Boolean
            iWordIndex = Math.Max(0, startWordIndex)
            While iWordIndex < lisWords.Count
                Dim m As Match = lisWords(iWordIndex)
                Dim w As String = m.Value
                If Not priSkip(w) Then
                    If iWordIndex > 0 AndAlso String.Equals(lisWords(iWordIndex - 1).Value, w, StringComparison.CurrentCultureIgnoreCase) Then
                        RaiseEvent DoubledWord(Me, New SpellingEventArgs(w, iWordIndex, m.Index))
                        Return False
                    End If
                    If Dictionary IsNot Nothing AndAlso Not Dictionary.Contains(w) Then
                        RaiseEvent MisspelledWord(Me, New SpellingEventArgs(w, iWordIndex, m.Index))
                        Return False
                    End If
                End If
                iWordIndex += 1
            End While
            RaiseEvent EndOfText(Me, System.EventArgs.Empty)
            Return True
        End Function

        ''' <summary>The current word is not reported again.</summary>
        Public Sub IgnoreWord()
            If iWordIndex < lisWords.Count Then hsIgnored.Add(lisWords(iWordIndex).Value)
        End Sub

        Private Function priSkip(ByVal w As String) As Boolean
            If hsIgnored.Contains(w) Then Return True
            If IgnoreWordsWithDigits AndAlso w.Any(AddressOf Char.IsDigit) Then Return True
            If IgnoreAllCapsWords AndAlso w.Length > 1 AndAlso w.Any(AddressOf Char.IsLetter) AndAlso w = w.ToUpper() Then Return True
            Return False
        End Function

    End Class

End Namespace
