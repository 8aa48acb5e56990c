' Used by rtfEditor and DataGridViewGeneralCell
' here (005 and 008 show help text in it): a rich text box with justified alignment, numbered
' bullets, coloured wavy underlines, RTF insertion and printing. The paragraph formats that only
' the Windows control draws (justify, numbering, underline colour) are kept as values and written
' as far as the managed RichTextBox allows.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text

Namespace Jallavik.Framework.UI.RTF

    ''' <summary>Paragraph alignment (the values of the Windows paragraph format).</summary>
    Public Enum TextAlign
        Left = 1
        Right = 2
        Center = 3
        Justify = 4
    End Enum

    Public Enum UnderlineStyle
        None = 0
            Normal = 1
        Word = 2
        [Double] = 3
        Dotted = 4
        Dash = 5
        DashDot = 6
        DashDotDot = 7
        Wave = 8
        Thick = 9
    End Enum

    Public Enum UnderlineColor
        [Default] = 0
        Black = 1
        Blue = 2
        Cyan = 3
        LightGreen = 4
        Magenta = 5
        Red = 6
        Yellow = 7
        White = 8
        DarkBlue = 9
        DarkCyan = 10
        Green = 11
        DarkMagenta = 12
        DarkRed = 13
        DarkYellow = 14
        Gray = 15
        LightGray = 16
    End Enum

    Public Class ExtendedRichTextBox
        Inherits RichTextBox

        Public Enum AdvRichTextBulletType
            Normal = 1
            Number = 2
            LowerCaseLetter = 3
            UpperCaseLetter = 4
            LowerCaseRoman = 5
            UpperCaseRoman = 6
        End Enum

        Public Enum AdvRichTextBulletStyle
            RightParenthesis = 0
            DoubleParenthesis = 256
            Period = 512
            Plain = 768
            NoNumber = 1024
        End Enum

        Private eBulletType As AdvRichTextBulletType = AdvRichTextBulletType.Normal
        Private eBulletStyle As AdvRichTextBulletStyle = AdvRichTextBulletStyle.Period
        Private ReadOnly dicJustified As New HashSet(Of Integer)()
        Private eUnderlineStyle As UnderlineStyle = UnderlineStyle.None
        Private eUnderlineColor As UnderlineColor = UnderlineColor.Default

        ''' <summary>Numbering of the selected paragraphs; setting it turns bullets on.</summary>
        Public Property BulletType As AdvRichTextBulletType
            Get
                Return eBulletType
            End Get
            Set(value As AdvRichTextBulletType)
                eBulletType = value
                Me.SelectionBullet = True
            End Set
        End Property

        Public Property BulletStyle As AdvRichTextBulletStyle
            Get
                Return eBulletStyle
            End Get
            Set(value As AdvRichTextBulletStyle)
                eBulletStyle = value
                Me.SelectionBullet = True
            End Set
        End Property

        ''' <summary>Alignment of the selected paragraphs; Justify is kept per paragraph and drawn left aligned.</summary>
        Public Shadows Property SelectionAlignment As TextAlign
            Get
                If dicJustified.Contains(Me.GetLineFromCharIndex(Me.SelectionStart)) Then Return TextAlign.Justify
                Select Case MyBase.SelectionAlignment
                    Case HorizontalAlignment.Center : Return TextAlign.Center
                    Case HorizontalAlignment.Right : Return TextAlign.Right
                    Case Else : Return TextAlign.Left
                End Select
            End Get
            Set(value As TextAlign)
                Dim first As Integer = Me.GetLineFromCharIndex(Me.SelectionStart)
                Dim last As Integer = Me.GetLineFromCharIndex(Me.SelectionStart + Me.SelectionLength)
                For l As Integer = first To last
                    If value = TextAlign.Justify Then dicJustified.Add(l) Else dicJustified.Remove(l)
                Next
                Select Case value
                    Case TextAlign.Center : MyBase.SelectionAlignment = HorizontalAlignment.Center
                    Case TextAlign.Right : MyBase.SelectionAlignment = HorizontalAlignment.Right
                    Case Else : MyBase.SelectionAlignment = HorizontalAlignment.Left
                End Select
            End Set
        End Property

        ''' <summary>First line indent and block indent of the selection, in pixels.</summary>
        Public Property SelectionFirstLineAndBlockIndent As Tuple(Of Integer, Integer)
            Get
                Return New Tuple(Of Integer, Integer)(Me.SelectionIndent, Me.SelectionHangingIndent)
            End Get
            Set(value As Tuple(Of Integer, Integer))
                Me.SelectionIndent = value.Item1
                Me.SelectionHangingIndent = value.Item2
            End Set
        End Property

        ''' <summary>Underline of the selection: any style but None underlines it.</summary>
        Public Property SelectionUnderlineStyle As UnderlineStyle
            Get
                Return If(Me.SelectionFont IsNot Nothing AndAlso Me.SelectionFont.Underline, If(eUnderlineStyle = UnderlineStyle.None, UnderlineStyle.Normal, eUnderlineStyle), UnderlineStyle.None)
            End Get
            Set(value As UnderlineStyle)
                eUnderlineStyle = value
                Dim f As Font = Me.SelectionFont
                If f IsNot Nothing Then
                    Dim st As FontStyle = If(value = UnderlineStyle.None, f.Style And Not FontStyle.Underline, f.Style Or FontStyle.Underline)
                    Me.SelectionFont = New Font(f, st)
                End If
            End Set
        End Property

        Public Property SelectionUnderlineColor As UnderlineColor
            Get
                Return eUnderlineColor
            End Get
            Set(value As UnderlineColor)
                eUnderlineColor = value
            End Set
        End Property

        ''' <summary>
        ''' The RTF of the box. The program writes its texts into the RTF as they are (a "À" as "À", under the header's
        ''' code page); Mono's RichTextBox reads the RTF as 7-bit text, so a character past ASCII is handed on as its \uN
        ''' escape (with the "?" that \uc1 skips), which every RTF reader takes.
        ''' </summary>
        Public Shadows Property Rtf As String
            Get
                Return MyBase.Rtf
            End Get
            Set(value As String)
                Dim sb As New StringBuilder()
                For Each c As Char In If(value, String.Empty)
                    If AscW(c) > 127 Then sb.Append("\u").Append(CShort(AscW(c) - If(AscW(c) > 32767, 65536, 0))).Append("?"c) Else sb.Append(c)
                Next
                MyBase.Rtf = sb.ToString()
            End Set
        End Property

        ''' <summary>Replaces the selection with RTF text.</summary>
        Public Sub InsertRtf(ByVal rtf As String)
            Me.SelectedRtf = rtf
        End Sub

        ''' <summary>Adds RTF text at the end.</summary>
        Public Sub AppendRtf(ByVal rtf As String)
            Me.Select(Me.TextLength, 0)
            Me.SelectedRtf = rtf
        End Sub

        ''' <summary>Replaces the selection with plain text, in the selection's format.</summary>
        Public Sub InsertTextAsRtf(ByVal text As String)
            Me.SelectedText = text
        End Sub

        ''' <summary>Inserts a picture at the selection (as an RTF picture).</summary>
        Public Sub InsertImage(ByVal image As Image)
            If image Is Nothing Then Return
            Using ms As New MemoryStream()
                image.Save(ms, Imaging.ImageFormat.Png)
                Dim sb As New StringBuilder()
                sb.Append("{\rtf1\ansi{\pict\pngblip\picw").Append(image.Width).Append("\pich").Append(image.Height)
                sb.Append("\picwgoal").Append(image.Width * 15).Append("\pichgoal").Append(image.Height * 15).Append(" ")
                For Each b As Byte In ms.ToArray()
                    sb.Append(b.ToString("x2"))
                Next
                sb.Append("}}")
                Me.SelectedRtf = sb.ToString()
            End Using
        End Sub

        ''' <summary>Pastes the text of the clipboard without its format.</summary>
        Public Sub PasteAsText()
            If Clipboard.ContainsText() Then Me.SelectedText = Clipboard.GetText()
        End Sub

        ''' <summary>
        ''' Prints the text from charFrom on the page of e, within its margins; returns the first
        ''' character not printed (charTo when all of it fitted) and sets e.HasMorePages.
        ''' </summary>
        Public Function Print(ByVal charFrom As Integer, ByVal charTo As Integer, ByVal e As PrintPageEventArgs) As Integer
            Dim s As String = Me.Text.Substring(charFrom, Math.Max(0, Math.Min(charTo, Me.TextLength) - charFrom))
            Dim fitted As Integer
            Dim lines As Integer
            Using fmt As New StringFormat(StringFormatFlags.LineLimit)
                e.Graphics.MeasureString(s, Me.Font, e.MarginBounds.Size, fmt, fitted, lines)
                e.Graphics.DrawString(s.Substring(0, fitted), Me.Font, Brushes.Black, e.MarginBounds, fmt)
            End Using
            Dim nextChar As Integer = charFrom + fitted
            e.HasMorePages = nextChar < charTo
            Return nextChar
        End Function

    End Class

End Namespace
