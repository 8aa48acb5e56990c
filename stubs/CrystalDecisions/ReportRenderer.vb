' Stand-in for Crystal Reports (the engine's output): a small working replacement written for this project.
' What an export, a print or the viewer shows is the report's content as plain data, not a designed
' layout: the report name and title, its comments, parameters, formulas and selection formula, then
' each table it was given with its columns and rows (rows filtered by a simple selection formula).
' Export formats write that content as:
'   PortableDocFormat  a plain PDF 1.4 file (Courier text, A4 pages; outline entries per table
'                      when bookmarks are asked for)
'   HTML32 / HTML40    an HTML page with one <table> per data table
'   Excel / ExcelRecord CSV text (comma-separated, quoted), one block per table
'   RichText / WordForWindows  an RTF document of the text lines
'   CrystalReport      plain text lines (there is no .rpt writer)

Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Text.RegularExpressions
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    ''' <summary>The content of a report as it is written out.</summary>
    Friend Class ReportContent
        Public Name As String
        Public Title As String
        Public SelectionFormula As String
        Public Parameters As New List(Of KeyValuePair(Of String, String))
        Public Formulas As New List(Of KeyValuePair(Of String, String))
        Public Tables As New List(Of ReportContentTable)
        Public EmptyTables As New List(Of String)
        Public Notes As New List(Of String)
    End Class

    Friend Class ReportContentTable
        Public Name As String
        Public Columns As New List(Of String)
        Public Rows As New List(Of String())
    End Class

    Friend NotInheritable Class ReportRenderer

        Private Const MAX_CELL As Integer = 40
        Private Shared ReadOnly rxField As New Regex("\{\s*([^.{}]+)\.([^{}]+?)\s*\}", RegexOptions.Compiled)

        Private Sub New()
        End Sub

        Public Shared Function ToFormat(ByVal other As [Enum]) As ExportFormatType
            If other Is Nothing Then Return ExportFormatType.NoFormat
            If TypeOf other Is ExportFormatType Then Return DirectCast(other, ExportFormatType)
            Dim res As ExportFormatType
            If [Enum].TryParse(other.ToString(), True, res) AndAlso [Enum].IsDefined(GetType(ExportFormatType), res) Then Return res
            Throw New ArgumentException("Export format not supported: " & other.ToString())
        End Function

#Region " Content "

        Public Shared Function BuildContent(ByVal rpt As ReportDocument) As ReportContent
            Dim c As New ReportContent()
            c.Name = rpt.Name
            c.Title = If(String.IsNullOrEmpty(rpt.SummaryInfo.ReportTitle), rpt.Name, rpt.SummaryInfo.ReportTitle)
            c.SelectionFormula = If(rpt.RecordSelectionFormula, String.Empty).Trim()
            For Each p As ParameterFieldDefinition In rpt.DataDefinition.ParameterFields
                ' A parameter that was never given a value is written as an empty string in this
                ' stub, whereas Crystal Reports stops an export with a missing parameter values
                ' error.
                c.Parameters.Add(New KeyValuePair(Of String, String)(p.Name, FormatValue(p.CurrentValue)))
            Next
            For Each f As FormulaFieldDefinition In rpt.DataDefinition.FormulaFields
                ' Only the formula's source text is listed here, while Crystal Reports evaluates
                ' each formula field and prints its result in the report.
                c.Formulas.Add(New KeyValuePair(Of String, String)(f.Name, f.Text))
            Next
            AddTables(c, rpt, String.Empty)
            For Each subRpt As ReportDocument In rpt.Subreports
                AddTables(c, subRpt, subRpt.Name & ".")
            Next
            Return c
        End Function

        Private Shared Sub AddTables(ByVal c As ReportContent, ByVal rpt As ReportDocument, ByVal sPrefix As String)
            Dim sFormula As String = If(rpt.RecordSelectionFormula, String.Empty).Trim()
            For Each t As Table In rpt.Database.Tables
                Dim dt As DataTable = t.Data
                If dt Is Nothing OrElse dt.Rows.Count = 0 Then
                    c.EmptyTables.Add(sPrefix & t.Name)
                    Continue For
                End If
                Dim ct As New ReportContentTable With {.Name = sPrefix & t.Name}
                For Each col As DataColumn In dt.Columns
                    ct.Columns.Add(col.ColumnName)
                Next
                For Each row As DataRow In SelectRows(c, t.Name, dt, sFormula)
                    Dim vals(dt.Columns.Count - 1) As String
                    For i As Integer = 0 To dt.Columns.Count - 1
                        vals(i) = FormatValue(row(i))
                    Next
                    ct.Rows.Add(vals)
                Next
                c.Tables.Add(ct)
            Next
        End Sub

        ''' <summary>
        ''' Rows of the table that pass the selection formula. A formula whose fields all name this
        ''' table is turned into a DataTable filter ({T.F} -> [F], "text" -> 'text'); any other
        ''' formula leaves the rows as they are, and a formula that can't be read is noted.
        ''' </summary>
        Private Shared Function SelectRows(ByVal c As ReportContent, ByVal sTable As String, ByVal dt As DataTable, ByVal sFormula As String) As IEnumerable(Of DataRow)
            ' Only a selection formula whose {Table.Field} references all name this one table
            ' filters anything in this stub; Crystal Reports evaluates the whole formula in its
            ' engine, including formulas that span tables or use its own functions.
            Dim rows As IEnumerable(Of DataRow) = dt.Rows.Cast(Of DataRow)().Where(Function(r) r.RowState <> DataRowState.Deleted)
            If String.IsNullOrEmpty(sFormula) Then Return rows
            Dim matches = rxField.Matches(sFormula)
            If matches.Count = 0 Then Return rows
            For Each m As Match In matches
                If Not String.Equals(m.Groups(1).Value.Trim(), sTable, StringComparison.OrdinalIgnoreCase) Then Return rows
            Next
            Dim sExpr As String = rxField.Replace(sFormula, Function(m) "[" & m.Groups(2).Value.Trim() & "]")
            sExpr = Regex.Replace(sExpr, """([^""]*)""", Function(m) "'" & m.Groups(1).Value.Replace("'", "''") & "'")
            Try
                Return dt.Select(sExpr)
            Catch ex As Exception
                c.Notes.Add(String.Format("Selection formula not applied to {0}: {1}", sTable, ex.Message))
                Return rows
            End Try
        End Function

        Public Shared Function FormatValue(ByVal value As Object) As String
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return String.Empty
            If TypeOf value Is Byte() Then Return String.Format("<{0} bytes>", DirectCast(value, Byte()).Length)
            If TypeOf value Is DataTable Then Return String.Format("<table {0}: {1} rows>", DirectCast(value, DataTable).TableName, DirectCast(value, DataTable).Rows.Count)
            If TypeOf value Is DataSet Then Return String.Format("<data set {0}>", DirectCast(value, DataSet).DataSetName)
            Return Convert.ToString(value, CultureInfo.CurrentCulture)
        End Function

        ''' <summary>The content as text lines (used by the text, RTF and PDF outputs, printing and the viewer).</summary>
        Public Shared Function ToLines(ByVal c As ReportContent, Optional ByVal tableStarts As Dictionary(Of String, Integer) = Nothing) As List(Of String)
            Dim lines As New List(Of String)
            lines.Add(c.Title)
            lines.Add(New String("="c, Math.Max(3, Math.Min(c.Title.Length, 100))))
            lines.Add("Report: " & c.Name)
            If Not String.IsNullOrEmpty(c.SelectionFormula) Then lines.Add("Selection: " & c.SelectionFormula)
            If c.Parameters.Count > 0 Then
                lines.Add(String.Empty)
                lines.Add("Parameters")
                For Each kv In c.Parameters
                    lines.Add(String.Format("  {0} = {1}", kv.Key, kv.Value))
                Next
            End If
            If c.Formulas.Count > 0 Then
                lines.Add(String.Empty)
                lines.Add("Formulas")
                For Each kv In c.Formulas
                    lines.Add(String.Format("  {0} = {1}", kv.Key, kv.Value.Replace(vbCrLf, " ").Replace(vbLf, " ")))
                Next
            End If
            For Each t In c.Tables
                lines.Add(String.Empty)
                If tableStarts IsNot Nothing Then tableStarts(t.Name) = lines.Count
                lines.Add(String.Format("{0} ({1} rows)", t.Name, t.Rows.Count))
                Dim widths(t.Columns.Count - 1) As Integer
                For i As Integer = 0 To t.Columns.Count - 1
                    widths(i) = Math.Min(MAX_CELL, t.Columns(i).Length)
                    For Each r In t.Rows
                        widths(i) = Math.Max(widths(i), Math.Min(MAX_CELL, OneLine(r(i)).Length))
                    Next
                Next
                lines.Add(JoinCells(t.Columns.ToArray(), widths))
                lines.Add(String.Join("-+-", widths.Select(Function(w) New String("-"c, w))))
                For Each r In t.Rows
                    lines.Add(JoinCells(r, widths))
                Next
            Next
            If c.Tables.Count = 0 Then
                lines.Add(String.Empty)
                lines.Add("(no data)")
            End If
            If c.EmptyTables.Count > 0 Then
                lines.Add(String.Empty)
                lines.Add("Tables without rows: " & String.Join(", ", c.EmptyTables))
            End If
            For Each n In c.Notes
                lines.Add(n)
            Next
            Return lines
        End Function

        Private Shared Function OneLine(ByVal s As String) As String
            Return If(s, String.Empty).Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ")
        End Function

        Private Shared Function JoinCells(ByVal cells As String(), ByVal widths As Integer()) As String
            Dim parts(cells.Length - 1) As String
            For i As Integer = 0 To cells.Length - 1
                Dim s As String = OneLine(cells(i))
                If s.Length > widths(i) Then s = s.Substring(0, Math.Max(0, widths(i) - 1)) & "~"
                parts(i) = s.PadRight(widths(i))
            Next
            Return String.Join(" | ", parts).TrimEnd()
        End Function

#End Region

#Region " Writers "

        Public Shared Sub Write(ByVal rpt As ReportDocument, ByVal format As ExportFormatType, ByVal output As Stream, ByVal boBookmarks As Boolean)
            Dim c As ReportContent = BuildContent(rpt)
            Select Case format
                Case ExportFormatType.PortableDocFormat
                    WritePdf(c, output, boBookmarks)
                Case ExportFormatType.HTML32, ExportFormatType.HTML40
                    WriteText(output, ToHtml(c), New UTF8Encoding(False))
                Case ExportFormatType.Excel, ExportFormatType.ExcelRecord
                    ' Both Excel formats give UTF-8 CSV text with a byte order mark in this stub,
                    ' whereas Crystal Reports writes an Excel workbook.
                    WriteText(output, ToCsv(c), New UTF8Encoding(True))
                Case ExportFormatType.RichText, ExportFormatType.WordForWindows
                    ' WordForWindows gives the same RTF text as RichText in this stub, whereas
                    ' Crystal Reports writes a Word document for it.
                    WriteText(output, ToRtf(ToLines(c)), Encoding.ASCII)
                Case ExportFormatType.CrystalReport
                    ' Crystal Reports writes a report file here that it can open again, with its
                    ' layout and saved data; this stub writes only the text lines.
                    WriteText(output, String.Join(Environment.NewLine, ToLines(c)) & Environment.NewLine, New UTF8Encoding(False))
                Case Else
                    Throw New ArgumentException("No export format chosen", NameOf(format))
            End Select
        End Sub

        Private Shared Sub WriteText(ByVal output As Stream, ByVal sText As String, ByVal enc As Encoding)
            Dim pre As Byte() = enc.GetPreamble()
            If pre.Length > 0 Then output.Write(pre, 0, pre.Length)
            Dim data As Byte() = enc.GetBytes(sText)
            output.Write(data, 0, data.Length)
        End Sub

        Private Shared Function Html(ByVal s As String) As String
            Return System.Net.WebUtility.HtmlEncode(If(s, String.Empty))
        End Function

        Private Shared Function ToHtml(ByVal c As ReportContent) As String
            Dim sb As New StringBuilder()
            sb.AppendLine("<!DOCTYPE html>")
            sb.AppendLine("<html><head><meta charset=""utf-8"" /><title>" & Html(c.Title) & "</title></head><body>")
            sb.AppendLine("<h1>" & Html(c.Title) & "</h1>")
            sb.AppendLine("<p>Report: " & Html(c.Name) & "</p>")
            If Not String.IsNullOrEmpty(c.SelectionFormula) Then sb.AppendLine("<p>Selection: " & Html(c.SelectionFormula) & "</p>")
            For Each grp In {New KeyValuePair(Of String, List(Of KeyValuePair(Of String, String)))("Parameters", c.Parameters),
                             New KeyValuePair(Of String, List(Of KeyValuePair(Of String, String)))("Formulas", c.Formulas)}
                If grp.Value.Count = 0 Then Continue For
                sb.AppendLine("<h2>" & grp.Key & "</h2><table border=""1"">")
                For Each kv In grp.Value
                    sb.AppendLine("<tr><th>" & Html(kv.Key) & "</th><td>" & Html(kv.Value) & "</td></tr>")
                Next
                sb.AppendLine("</table>")
            Next
            For Each t In c.Tables
                sb.AppendLine("<h2>" & Html(t.Name) & "</h2><table border=""1"">")
                sb.Append("<tr>")
                For Each col In t.Columns
                    sb.Append("<th>" & Html(col) & "</th>")
                Next
                sb.AppendLine("</tr>")
                For Each r In t.Rows
                    sb.Append("<tr>")
                    For Each v In r
                        sb.Append("<td>" & Html(v) & "</td>")
                    Next
                    sb.AppendLine("</tr>")
                Next
                sb.AppendLine("</table>")
            Next
            If c.Tables.Count = 0 Then sb.AppendLine("<p>(no data)</p>")
            If c.EmptyTables.Count > 0 Then sb.AppendLine("<p>Tables without rows: " & Html(String.Join(", ", c.EmptyTables)) & "</p>")
            For Each n In c.Notes
                sb.AppendLine("<p>" & Html(n) & "</p>")
            Next
            sb.AppendLine("</body></html>")
            Return sb.ToString()
        End Function

        Private Shared Function Csv(ByVal s As String) As String
            s = If(s, String.Empty)
            If s.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then Return """" & s.Replace("""", """""") & """"
            Return s
        End Function

        Private Shared Function ToCsv(ByVal c As ReportContent) As String
            Dim sb As New StringBuilder()
            sb.AppendLine(Csv("Report") & "," & Csv(c.Name))
            sb.AppendLine(Csv("Title") & "," & Csv(c.Title))
            If Not String.IsNullOrEmpty(c.SelectionFormula) Then sb.AppendLine("Selection," & Csv(c.SelectionFormula))
            For Each kv In c.Parameters
                sb.AppendLine("Parameter," & Csv(kv.Key) & "," & Csv(kv.Value))
            Next
            For Each kv In c.Formulas
                sb.AppendLine("Formula," & Csv(kv.Key) & "," & Csv(kv.Value))
            Next
            For Each t In c.Tables
                sb.AppendLine()
                sb.AppendLine("Table," & Csv(t.Name))
                sb.AppendLine(String.Join(",", t.Columns.Select(AddressOf Csv)))
                For Each r In t.Rows
                    sb.AppendLine(String.Join(",", r.Select(AddressOf Csv)))
                Next
            Next
            Return sb.ToString()
        End Function

        Private Shared Function ToRtf(ByVal lines As List(Of String)) As String
            Dim sb As New StringBuilder()
            sb.Append("{\rtf1\ansi\deff0{\fonttbl{\f0\fmodern Courier New;}}\f0\fs18 ")
            For Each line In lines
                For Each ch As Char In line
                    Select Case ch
                        Case "\"c, "{"c, "}"c
                            sb.Append("\"c).Append(ch)
                        Case Else
                            If AscW(ch) > 127 Then
                                sb.Append("\u").Append(CShort(AscW(ch) - If(AscW(ch) > 32767, 65536, 0)).ToString(CultureInfo.InvariantCulture)).Append("?")
                            Else
                                sb.Append(ch)
                            End If
                    End Select
                Next
                sb.AppendLine("\par")
            Next
            sb.Append("}")
            Return sb.ToString()
        End Function

        ''' <summary>Text lines cut to a width, so long lines continue on the next line.</summary>
        Private Shared Function Wrap(ByVal lines As List(Of String), ByVal width As Integer, ByVal map As Dictionary(Of String, Integer)) As List(Of String)
            Dim res As New List(Of String)
            Dim newIndex As New Dictionary(Of Integer, Integer)
            For i As Integer = 0 To lines.Count - 1
                newIndex(i) = res.Count
                Dim s As String = lines(i)
                Do
                    res.Add(If(s.Length > width, s.Substring(0, width), s))
                    s = If(s.Length > width, "  " & s.Substring(width), String.Empty)
                Loop While s.Length > 0
            Next
            If map IsNot Nothing Then
                For Each k In map.Keys.ToList()
                    map(k) = newIndex(map(k))
                Next
            End If
            Return res
        End Function

        Private Shared Function PdfString(ByVal s As String, ByVal enc As Encoding) As String
            Dim sb As New StringBuilder("(")
            For Each b As Byte In enc.GetBytes(s)
                Select Case b
                    Case 40, 41, 92 ' ( ) \
                        sb.Append("\"c).Append(ChrW(b))
                    Case Is < 32, Is > 126
                        sb.Append("\"c).Append(Convert.ToString(b, 8).PadLeft(3, "0"c))
                    Case Else
                        sb.Append(ChrW(b))
                End Select
            Next
            Return sb.Append(")").ToString()
        End Function

        Private Shared Function Latin1() As Encoding
            Try
                Return Encoding.GetEncoding(1252, EncoderFallback.ReplacementFallback, DecoderFallback.ReplacementFallback)
            Catch ex As Exception
                Return Encoding.GetEncoding("iso-8859-1", EncoderFallback.ReplacementFallback, DecoderFallback.ReplacementFallback)
            End Try
        End Function

        ''' <summary>A plain PDF: A4 pages of Courier 8pt text lines, with an outline entry per table when asked.</summary>
        Private Shared Sub WritePdf(ByVal c As ReportContent, ByVal output As Stream, ByVal boBookmarks As Boolean)
            Const PAGE_W As Integer = 595, PAGE_H As Integer = 842, MARGIN As Integer = 40, FONT As Integer = 8, LEADING As Integer = 10
            Dim perPage As Integer = (PAGE_H - 2 * MARGIN) \ LEADING
            Dim width As Integer = CInt(Math.Floor((PAGE_W - 2 * MARGIN) / (FONT * 0.6)))
            Dim starts As New Dictionary(Of String, Integer)
            Dim lines As List(Of String) = Wrap(ToLines(c, starts), width, starts)
            Dim pages As Integer = Math.Max(1, CInt(Math.Ceiling(lines.Count / perPage)))
            Dim enc As Encoding = Latin1()

            ' Objects: 1 catalog, 2 pages, 3 font, 4 outlines, then per page: page, content; then outline items.
            Dim objs As New List(Of String)
            Dim firstPageObj As Integer = 5
            Dim firstItemObj As Integer = firstPageObj + pages * 2
            Dim items = If(boBookmarks, c.Tables.Where(Function(t) starts.ContainsKey(t.Name)).ToList(), New List(Of ReportContentTable))
            Dim kids As New StringBuilder()
            For p As Integer = 0 To pages - 1
                kids.Append(firstPageObj + p * 2).Append(" 0 R ")
            Next
            objs.Add("<< /Type /Catalog /Pages 2 0 R" & If(items.Count > 0, " /Outlines 4 0 R /PageMode /UseOutlines", String.Empty) & " >>")
            objs.Add(String.Format("<< /Type /Pages /Kids [{0}] /Count {1} >>", kids.ToString().Trim(), pages))
            objs.Add("<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>")
            If items.Count > 0 Then
                objs.Add(String.Format("<< /Type /Outlines /First {0} 0 R /Last {1} 0 R /Count {2} >>", firstItemObj, firstItemObj + items.Count - 1, items.Count))
            Else
                objs.Add("<< /Type /Outlines /Count 0 >>")
            End If
            For p As Integer = 0 To pages - 1
                Dim sbC As New StringBuilder()
                sbC.AppendFormat(CultureInfo.InvariantCulture, "BT /F1 {0} Tf {1} TL {2} {3} Td", FONT, LEADING, MARGIN, PAGE_H - MARGIN).Append(vbLf)
                For i As Integer = p * perPage To Math.Min(lines.Count, (p + 1) * perPage) - 1
                    sbC.Append(PdfString(lines(i), enc)).Append(" '").Append(vbLf)
                Next
                sbC.Append("ET")
                Dim sContent As String = sbC.ToString()
                objs.Add(String.Format("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 {0} {1}] /Resources << /Font << /F1 3 0 R >> >> /Contents {2} 0 R >>", PAGE_W, PAGE_H, firstPageObj + p * 2 + 1))
                objs.Add(String.Format("<< /Length {0} >>", enc.GetByteCount(sContent)) & vbLf & "stream" & vbLf & sContent & vbLf & "endstream")
            Next
            For i As Integer = 0 To items.Count - 1
                Dim iLine As Integer = starts(items(i).Name)
                Dim iPage As Integer = iLine \ perPage
                Dim y As Integer = PAGE_H - MARGIN - (iLine Mod perPage) * LEADING + LEADING
                Dim sb As New StringBuilder()
                sb.AppendFormat("<< /Title {0} /Parent 4 0 R /Dest [{1} 0 R /XYZ 0 {2} 0]", PdfString(items(i).Name, enc), firstPageObj + iPage * 2, y)
                If i > 0 Then sb.AppendFormat(" /Prev {0} 0 R", firstItemObj + i - 1)
                If i < items.Count - 1 Then sb.AppendFormat(" /Next {0} 0 R", firstItemObj + i + 1)
                objs.Add(sb.Append(" >>").ToString())
            Next

            Dim offsets As New List(Of Long)
            Dim pos As Long = 0
            Dim emit = Sub(s As String)
                           Dim b As Byte() = enc.GetBytes(s)
                           output.Write(b, 0, b.Length)
                           pos += b.Length
                       End Sub
            emit("%PDF-1.4" & vbLf)
            For i As Integer = 0 To objs.Count - 1
                offsets.Add(pos)
                emit(String.Format("{0} 0 obj" & vbLf & "{1}" & vbLf & "endobj" & vbLf, i + 1, objs(i)))
            Next
            Dim xref As Long = pos
            Dim sbX As New StringBuilder()
            sbX.Append("xref" & vbLf).AppendFormat("0 {0}", objs.Count + 1).Append(vbLf).Append("0000000000 65535 f " & vbLf)
            For Each o In offsets
                sbX.Append(o.ToString("0000000000")).Append(" 00000 n " & vbLf)
            Next
            sbX.AppendFormat("trailer" & vbLf & "<< /Size {0} /Root 1 0 R >>" & vbLf & "startxref" & vbLf & "{1}" & vbLf & "%%EOF" & vbLf, objs.Count + 1, xref)
            emit(sbX.ToString())
        End Sub

#End Region

#Region " Print "

        ''' <summary>Prints the text lines of the report, a page at a time, within the page range asked for.</summary>
        Public Shared Sub Print(ByVal rpt As ReportDocument, ByVal prs As PrinterSettings, ByVal pgs As PageSettings)
            Dim lines As List(Of String) = ToLines(BuildContent(rpt))
            Using doc As New PrintDocument()
                doc.DocumentName = rpt.Name
                doc.PrinterSettings = prs
                If pgs IsNot Nothing Then doc.DefaultPageSettings = pgs
                Dim fromPage As Integer = If(prs.PrintRange = PrintRange.SomePages, Math.Max(1, prs.FromPage), 1)
                Dim toPage As Integer = If(prs.PrintRange = PrintRange.SomePages AndAlso prs.ToPage > 0, prs.ToPage, Integer.MaxValue)
                Dim iLine As Integer = 0
                Dim iPage As Integer = 1
                Using fnt As New Font(FontFamily.GenericMonospace, 8.0F)
                    AddHandler doc.PrintPage,
                        Sub(sender As Object, e As PrintPageEventArgs)
                            Dim perPage As Integer = Math.Max(1, CInt(Math.Floor(e.MarginBounds.Height / fnt.GetHeight(e.Graphics))))
                            ' Pages before the range are skipped without drawing.
                            While iPage < fromPage AndAlso iLine < lines.Count
                                iLine += perPage
                                iPage += 1
                            End While
                            Dim y As Single = e.MarginBounds.Top
                            For i As Integer = 0 To perPage - 1
                                If iLine >= lines.Count Then Exit For
                                e.Graphics.DrawString(lines(iLine), fnt, Brushes.Black, e.MarginBounds.Left, y)
                                y += fnt.GetHeight(e.Graphics)
                                iLine += 1
                            Next
                            iPage += 1
                            e.HasMorePages = iLine < lines.Count AndAlso iPage <= toPage
                        End Sub
                    doc.Print()
                End Using
            End Using
        End Sub

#End Region

    End Class

    ''' <summary>Turns a list of objects or rows into a DataTable (one column per public property).</summary>
    Friend NotInheritable Class TableConverter
        Private Sub New()
        End Sub

        Public Shared Function ToDataTable(ByVal source As IEnumerable) As DataTable
            If TypeOf source Is DataTable Then Return DirectCast(source, DataTable)
            If TypeOf source Is DataView Then Return DirectCast(source, DataView).ToTable()
            Dim dt As DataTable = Nothing
            Dim props As PropertyInfo() = Nothing
            For Each item As Object In source
                If item Is Nothing Then Continue For
                If TypeOf item Is DataRowView Then item = DirectCast(item, DataRowView).Row
                If TypeOf item Is DataRow Then
                    Dim row As DataRow = DirectCast(item, DataRow)
                    If dt Is Nothing Then dt = row.Table.Clone()
                    dt.ImportRow(row)
                    Continue For
                End If
                If dt Is Nothing Then
                    Dim tItem As Type = item.GetType()
                    dt = New DataTable(tItem.Name)
                    props = tItem.GetProperties(BindingFlags.Public Or BindingFlags.Instance).Where(Function(p) p.CanRead AndAlso p.GetIndexParameters().Length = 0).ToArray()
                    For Each p In props
                        Dim tCol As Type = If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType)
                        dt.Columns.Add(p.Name, If(tCol.IsPrimitive OrElse tCol Is GetType(String) OrElse tCol Is GetType(Decimal) OrElse tCol Is GetType(Date) OrElse tCol Is GetType(Guid) OrElse tCol Is GetType(Byte()), tCol, GetType(Object)))
                    Next
                End If
                If props Is Nothing Then Continue For
                Dim vals(props.Length - 1) As Object
                For i As Integer = 0 To props.Length - 1
                    Dim v As Object = Nothing
                    Try
                        v = props(i).GetValue(item, Nothing)
                    Catch ex As TargetInvocationException
                        v = Nothing
                    End Try
                    vals(i) = If(v, DBNull.Value)
                Next
                dt.Rows.Add(vals)
            Next
            Return If(dt, New DataTable("Table"))
        End Function
    End Class

End Namespace
