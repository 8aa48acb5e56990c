' Stand-in for Itenso.Rtf (converters): a small working replacement written for this project.
' Text: the document's text with paragraphs and line breaks as new lines and tabs as tab characters.
' Image: saves each picture of the document as <ImagesPath>\<n>.<ext> (n from 1 in document order,
' format of the RtfVisualImageAdapter), drawn on BackgroundColor; pictures .NET cannot decode are
' not saved. Html: <p> paragraphs with <b>/<i>/<u>/<s> runs, <br /> line breaks and <img> for
' pictures (same file names as the image converter); the whole page or only the body content.

Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports Itenso.Rtf.Model

Namespace Itenso.Rtf.Converter.Text

    Public Class RtfTextConverter
        Implements IRtfInterpreterListener

        Private ReadOnly sbText As New StringBuilder()

        ''' <summary>The text of the last document interpreted.</summary>
        Public ReadOnly Property PlainText As String
            Get
                Return sbText.ToString()
            End Get
        End Property

        Public Sub BeginDocument() Implements IRtfInterpreterListener.BeginDocument
            sbText.Clear()
        End Sub

        Public Sub InsertVisual(ByVal visual As IRtfVisual) Implements IRtfInterpreterListener.InsertVisual
            If TypeOf visual Is RtfVisualText Then
                sbText.Append(DirectCast(visual, RtfVisualText).Text)
            ElseIf TypeOf visual Is RtfVisualBreak Then
                sbText.Append(Environment.NewLine)
            ElseIf TypeOf visual Is RtfVisualSpecialChar Then
                sbText.Append(ControlChars.Tab)
            End If
        End Sub

        Public Sub EndDocument() Implements IRtfInterpreterListener.EndDocument
        End Sub
    End Class

End Namespace

Namespace Itenso.Rtf.Converter.Image

    ''' <summary>The picture file format used for saved pictures, and their file names.</summary>
    Public Class RtfVisualImageAdapter
        Private ReadOnly fmtTarget As ImageFormat

        Public Sub New(ByVal targetFormat As ImageFormat)
            fmtTarget = If(targetFormat, ImageFormat.Png)
        End Sub

        Friend ReadOnly Property TargetFormat As ImageFormat
            Get
                Return fmtTarget
            End Get
        End Property

        ''' <summary>File name of the picture with that 1-based number, e.g. "3.jpg".</summary>
        Friend Function ResolveFileName(ByVal imageIndex As Integer) As String
            Dim sExt As String
            If fmtTarget.Guid = ImageFormat.Jpeg.Guid Then
                sExt = "jpg"
            ElseIf fmtTarget.Guid = ImageFormat.Gif.Guid Then
                sExt = "gif"
            ElseIf fmtTarget.Guid = ImageFormat.Bmp.Guid Then
                sExt = "bmp"
            ElseIf fmtTarget.Guid = ImageFormat.Tiff.Guid Then
                sExt = "tif"
            Else
                sExt = "png"
            End If
            Return imageIndex.ToString(Globalization.CultureInfo.InvariantCulture) & "." & sExt
        End Function
    End Class

    Public Class RtfImageConvertSettings
        Private ReadOnly adpImage As RtfVisualImageAdapter

        Public Sub New(ByVal imageAdapter As RtfVisualImageAdapter)
            adpImage = If(imageAdapter, New RtfVisualImageAdapter(ImageFormat.Png))
        End Sub

        Friend ReadOnly Property ImageAdapter As RtfVisualImageAdapter
            Get
                Return adpImage
            End Get
        End Property

        ''' <summary>Colour behind transparent parts of a picture; Color.Empty keeps transparency.</summary>
        Public Property BackgroundColor As Color = Color.Empty

        ''' <summary>Folder the pictures are saved in (created when missing).</summary>
        Public Property ImagesPath As String = String.Empty

        ''' <summary>Factor applied to the shown size of each picture; 0 or less keeps the size.</summary>
        Public Property ScaleExtension As Double = -1
    End Class

    ''' <summary>Saves the pictures of each document it listens to.</summary>
    Public Class RtfImageConverter
        Implements IRtfInterpreterListener

        Private ReadOnly cSettings As RtfImageConvertSettings
        Private iIndex As Integer

        Public Sub New(ByVal settings As RtfImageConvertSettings)
            If settings Is Nothing Then Throw New ArgumentNullException(NameOf(settings))
            cSettings = settings
        End Sub

        Public Sub BeginDocument() Implements IRtfInterpreterListener.BeginDocument
            iIndex = 0
        End Sub

        Public Sub InsertVisual(ByVal visual As IRtfVisual) Implements IRtfInterpreterListener.InsertVisual
            Dim img = TryCast(visual, RtfVisualImage)
            If img Is Nothing Then Return
            iIndex += 1
            If img.ImageData Is Nothing OrElse img.ImageData.Length = 0 Then Return
            Dim src As System.Drawing.Image
            Try
                src = System.Drawing.Image.FromStream(New MemoryStream(img.ImageData))
            Catch ex As Exception
                Return ' a format .NET can't read (e.g. a raw DIB): the picture is not saved
            End Try
            Using src
                ' Shown size: \picwgoal/\pichgoal in twips (15 a pixel), else the picture's own size.
                Dim w As Integer = If(img.DesiredWidth > 0, img.DesiredWidth \ 15, src.Width)
                Dim h As Integer = If(img.DesiredHeight > 0, img.DesiredHeight \ 15, src.Height)
                If cSettings.ScaleExtension > 0 Then
                    w = CInt(w * cSettings.ScaleExtension)
                    h = CInt(h * cSettings.ScaleExtension)
                End If
                w = Math.Max(1, w)
                h = Math.Max(1, h)
                Dim sDir As String = If(String.IsNullOrEmpty(cSettings.ImagesPath), Directory.GetCurrentDirectory(), cSettings.ImagesPath)
                Directory.CreateDirectory(sDir)
                Dim sFile As String = Path.Combine(sDir, cSettings.ImageAdapter.ResolveFileName(iIndex))
                Using bmp As New Bitmap(w, h)
                    Using g As Graphics = Graphics.FromImage(bmp)
                        If cSettings.BackgroundColor <> Color.Empty Then g.Clear(cSettings.BackgroundColor)
                        g.DrawImage(src, 0, 0, w, h)
                    End Using
                    bmp.Save(sFile, cSettings.ImageAdapter.TargetFormat)
                End Using
            End Using
        End Sub

        Public Sub EndDocument() Implements IRtfInterpreterListener.EndDocument
        End Sub
    End Class

End Namespace

Namespace Itenso.Rtf.Converter.Html

    Public Enum RtfHtmlConvertScope
        ''' <summary>A whole page: html, head (with the style sheet links) and body.</summary>
        All = 0
        ''' <summary>Only the body's content.</summary>
        Content = 1
    End Enum

    Public Class RtfHtmlConvertSettings
        Private ReadOnly adpImage As Itenso.Rtf.Converter.Image.RtfVisualImageAdapter
        Private ReadOnly lisStyleSheets As New List(Of String)

        Public Sub New(ByVal imageAdapter As Itenso.Rtf.Converter.Image.RtfVisualImageAdapter)
            adpImage = If(imageAdapter, New Itenso.Rtf.Converter.Image.RtfVisualImageAdapter(ImageFormat.Png))
        End Sub

        Friend ReadOnly Property ImageAdapter As Itenso.Rtf.Converter.Image.RtfVisualImageAdapter
            Get
                Return adpImage
            End Get
        End Property

        Public Property ConvertScope As RtfHtmlConvertScope = RtfHtmlConvertScope.All

        ''' <summary>Turns web addresses in the text into links.</summary>
        Public Property ConvertVisualHyperlinks As Boolean

        ''' <summary>Folder of the picture files, put before each picture's file name.</summary>
        Public Property ImagesPath As String = String.Empty

        Public ReadOnly Property StyleSheetLinks As IList(Of String)
            Get
                Return lisStyleSheets
            End Get
        End Property
    End Class

    Public Class RtfHtmlConverter
        Private Shared ReadOnly rxLink As New Regex("\b(?:https?://|www\.)[^\s<>""]+", RegexOptions.IgnoreCase Or RegexOptions.Compiled)

        Private ReadOnly docSource As IRtfDocument
        Private ReadOnly cSettings As RtfHtmlConvertSettings

        Public Sub New(ByVal rtfDocument As IRtfDocument, ByVal settings As RtfHtmlConvertSettings)
            If rtfDocument Is Nothing Then Throw New ArgumentNullException(NameOf(rtfDocument))
            docSource = rtfDocument
            cSettings = If(settings, New RtfHtmlConvertSettings(Nothing))
        End Sub

        Public Function Convert() As String
            Dim sbBody As New StringBuilder()
            Dim sbPara As New StringBuilder()
            Dim paras As New List(Of String)
            Dim iImage As Integer = 0
            For Each v In docSource.VisualContent
                If TypeOf v Is RtfVisualText Then
                    Dim t = DirectCast(v, RtfVisualText)
                    Dim s As String = priText(t.Text)
                    If t.Format.IsStrikeThrough Then s = "<s>" & s & "</s>"
                    If t.Format.IsUnderline Then s = "<u>" & s & "</u>"
                    If t.Format.IsItalic Then s = "<i>" & s & "</i>"
                    If t.Format.IsBold Then s = "<b>" & s & "</b>"
                    sbPara.Append(s)
                ElseIf TypeOf v Is RtfVisualBreak Then
                    If DirectCast(v, RtfVisualBreak).BreakKind = RtfVisualBreakKind.Line Then
                        sbPara.Append("<br />")
                    Else
                        paras.Add(sbPara.ToString())
                        sbPara.Clear()
                    End If
                ElseIf TypeOf v Is RtfVisualSpecialChar Then
                    sbPara.Append("&#9;")
                ElseIf TypeOf v Is RtfVisualImage Then
                    iImage += 1
                    Dim img = DirectCast(v, RtfVisualImage)
                    Dim sFile As String = cSettings.ImageAdapter.ResolveFileName(iImage)
                    Dim sSrc As String = If(String.IsNullOrEmpty(cSettings.ImagesPath), sFile, Path.Combine(cSettings.ImagesPath, sFile))
                    sbPara.AppendFormat("<img src=""{0}"" alt=""{1}""", WebUtility.HtmlEncode(sSrc), WebUtility.HtmlEncode(sFile))
                    If img.DesiredWidth > 0 AndAlso img.DesiredHeight > 0 Then sbPara.AppendFormat(" width=""{0}"" height=""{1}""", img.DesiredWidth \ 15, img.DesiredHeight \ 15)
                    sbPara.Append(" />")
                End If
            Next
            If sbPara.Length > 0 Then paras.Add(sbPara.ToString())
            ' The paragraph mark that ends the last paragraph opens no new one.
            While paras.Count > 0 AndAlso paras(paras.Count - 1).Length = 0
                paras.RemoveAt(paras.Count - 1)
            End While
            For Each p In paras
                sbBody.Append("<p>").Append(p).AppendLine("</p>")
            Next

            If cSettings.ConvertScope = RtfHtmlConvertScope.Content Then Return sbBody.ToString()

            Dim sb As New StringBuilder()
            sb.AppendLine("<!DOCTYPE html>")
            sb.AppendLine("<html>")
            sb.AppendLine("<head>")
            sb.AppendLine("<meta charset=""utf-8"" />")
            For Each css In cSettings.StyleSheetLinks
                sb.AppendFormat("<link rel=""stylesheet"" type=""text/css"" href=""{0}"" />", WebUtility.HtmlEncode(css)).AppendLine()
            Next
            sb.AppendLine("</head>")
            sb.AppendLine("<body>")
            sb.Append(sbBody.ToString())
            sb.AppendLine("</body>")
            sb.AppendLine("</html>")
            Return sb.ToString()
        End Function

        Private Function priText(ByVal s As String) As String
            If Not cSettings.ConvertVisualHyperlinks Then Return WebUtility.HtmlEncode(s)
            Dim sb As New StringBuilder()
            Dim iLast As Integer = 0
            For Each m As Match In rxLink.Matches(s)
                sb.Append(WebUtility.HtmlEncode(s.Substring(iLast, m.Index - iLast)))
                Dim sHref As String = If(m.Value.StartsWith("www.", StringComparison.OrdinalIgnoreCase), "http://" & m.Value, m.Value)
                sb.AppendFormat("<a href=""{0}"">{1}</a>", WebUtility.HtmlEncode(sHref), WebUtility.HtmlEncode(m.Value))
                iLast = m.Index + m.Length
            Next
            sb.Append(WebUtility.HtmlEncode(s.Substring(iLast)))
            Return sb.ToString()
        End Function
    End Class

End Namespace
