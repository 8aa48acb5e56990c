' Writes INI elements to a stream or file, one line per element. WriteElement is the single gate
' that every other method goes through: it can reformat the element and it filters out blank lines
' and empty values according to the shared IniFileSettings flags. WriteElements and WriteIniFile
' stream a whole element list, while WriteSection writes one section by walking its parent's flat
' element list.
Namespace Jallavik.Framework.Core.INI
Public Class IniFileWriter
    Inherits System.IO.StreamWriter
    Sub New(ByVal str As System.IO.Stream)
        MyBase.New(str)
    End Sub
    Sub New(ByVal str As System.IO.Stream, ByVal enc As System.Text.Encoding)
        MyBase.New(str, enc)
    End Sub
    Sub New(ByVal path As String)
        MyBase.New(path)
    End Sub
    Sub New(ByVal path As String, ByVal append As Boolean)
        MyBase.New(path, append)
    End Sub
    Sub WriteElement(ByVal element As IniFileElement)
        If element IsNot Nothing Then
            ' When formatting is not preserved, FormatDefault changes the element itself, so the
            ' caller's object is altered too, not just the text that gets written.
            If Not IniFileSettings.PreserveFormatting Then
                element.FormatDefault()
            End If
            If (TypeOf element IsNot IniFileBlankLine) OrElse (IniFileSettings.AllowBlankLines) Then
                ' An IniFileValue whose Value is empty is dropped unless AllowEmptyValues is set;
                ' all other element types pass this check.
                If (IniFileSettings.AllowEmptyValues) OrElse (TypeOf element IsNot IniFileValue) OrElse (DirectCast(element, IniFileValue).Value <> String.Empty) Then
                    Me.WriteLine(element.Line)
                End If
            End If
        End If
    End Sub
    Sub WriteElements(ByVal elements As IEnumerable(Of IniFileElement))
        ' The lock is held on the collection object for the whole enumeration, so other code
        ' locking the same list cannot change it mid-write.
        SyncLock elements
            For Each element As IniFileElement In elements
                WriteElement(element)
            Next
        End SyncLock
    End Sub
    Sub WriteIniFile(ByVal file As IniFile)
        WriteElements(file.elements)
    End Sub
    Sub WriteSection(ByVal section As IniFileSection)
        WriteElement(section.sectionStart)
        ' Sections are not nested: the loop writes every element after the start marker up to the
        ' next IniFileSectionStart. For [S1, a, b, S2, c], WriteSection(S1) writes S1, a, b.
        For i As Integer = section.parent.elements.IndexOf(section.sectionStart) + 1 To section.parent.elements.Count - 1
            If TypeOf section.parent.elements.Item(i) Is IniFileSectionStart Then
                Exit For
            End If
            WriteElement(section.parent.elements.Item(i))
        Next
    End Sub
End Class
End Namespace
