' Stand-in for Crystal Reports (CrystalDecisions.CrystalReports.Engine): a small working replacement written for this project.
' There is no report engine here and no .rpt layout is read: a report is its name, its summary,
' its parameters, formulas and selection formula, and the tables of data it was given
' (SetDataSource on the report or on one of its tables). Export, print and the viewer write out
' exactly that, as described in ReportRenderer.vb. Sections are created on first use, so the
' generated report classes can read Me.ReportDefinition.Sections(n).

Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.IO
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    ''' <summary>A report: its definitions and the data it was given.</summary>
    Public Class ReportDocument
        Inherits Component

        Private ReadOnly cDatabase As New Database()
        Private ReadOnly cDataDefinition As New DataDefinition()
        Private ReadOnly cReportDefinition As New ReportDefinition()
        Private ReadOnly cSubreports As New Subreports()
        Private ReadOnly cSummaryInfo As New SummaryInfo()
        Private ReadOnly cPrintOptions As New PrintOptions()
        Private sFileName As String = String.Empty

        ''' <summary>
        ''' The summary that a report's layout file holds, which is not read here: its comments give the report's title in
        ''' each language ("it§Titolo§en§Title"), from the attributes of its class that name a title and a language (the
        ''' program's report descriptions).
        ''' </summary>
        Public Sub New()
            Dim lisTitles As New List(Of String)
            For Each attr As Object In Me.GetType().GetCustomAttributes(False)
                Dim pTitle = attr.GetType().GetProperty("ReportTitle"), pLocale = attr.GetType().GetProperty("ReportLocalisation")
                If pTitle Is Nothing OrElse pLocale Is Nothing Then Continue For
                Dim sTitle = CStr(pTitle.GetValue(attr, Nothing)), sLocale = CStr(pLocale.GetValue(attr, Nothing))
                If Not String.IsNullOrEmpty(sTitle) AndAlso Not String.IsNullOrEmpty(sLocale) Then lisTitles.Add(sLocale & "§" & sTitle)
            Next
            cSummaryInfo.ReportComments = String.Join("§", lisTitles)
        End Sub

        ''' <summary>The report's name: the loaded file's name without extension, or the class name.</summary>
        Public Overridable ReadOnly Property Name As String
            Get
                If Not String.IsNullOrEmpty(sFileName) Then Return Path.GetFileNameWithoutExtension(sFileName)
                Return Me.GetType().Name
            End Get
        End Property

        Friend ReadOnly Property FileName As String
            Get
                Return sFileName
            End Get
        End Property

        Public ReadOnly Property Database As Database
            Get
                Return cDatabase
            End Get
        End Property

        Public ReadOnly Property DataDefinition As DataDefinition
            Get
                Return cDataDefinition
            End Get
        End Property

        Public ReadOnly Property ReportDefinition As ReportDefinition
            Get
                Return cReportDefinition
            End Get
        End Property

        Public ReadOnly Property Subreports As Subreports
            Get
                Return cSubreports
            End Get
        End Property

        Public ReadOnly Property SummaryInfo As SummaryInfo
            Get
                Return cSummaryInfo
            End Get
        End Property

        Public ReadOnly Property PrintOptions As PrintOptions
            Get
                Return cPrintOptions
            End Get
        End Property

        ''' <summary>Selection formula; a simple one ({Table.Field} compared with values, And/Or) filters that table's rows.</summary>
        Public Property RecordSelectionFormula As String
            Get
                Return cDataDefinition.RecordSelectionFormula
            End Get
            Set(ByVal value As String)
                cDataDefinition.RecordSelectionFormula = value
            End Set
        End Property

        ''' <summary>Takes a report file by path. Its layout is not read (no engine): the report takes the file's name.</summary>
        Public Overridable Sub Load(ByVal filename As String)
            If String.IsNullOrEmpty(filename) Then Throw New ArgumentNullException(NameOf(filename))
            If Not File.Exists(filename) Then Throw New FileNotFoundException("Report file not found", filename)
            sFileName = filename
        End Sub

        ''' <summary>Every table of the data set becomes (or refills) the report table of the same name.</summary>
        Public Sub SetDataSource(ByVal dataSet As DataSet)
            If dataSet Is Nothing Then Return
            For Each dt As DataTable In dataSet.Tables
                cDatabase.Tables.Bind(dt.TableName).SetDataSource(dt)
            Next
        End Sub

        Public Sub SetDataSource(ByVal dataTable As DataTable)
            If dataTable Is Nothing Then Return
            cDatabase.Tables.Bind(dataTable.TableName).SetDataSource(dataTable)
        End Sub

        ''' <summary>A list of objects (or rows) becomes a table named after the items' type.</summary>
        Public Sub SetDataSource(ByVal enumerable As IEnumerable)
            If enumerable Is Nothing Then Return
            Dim dt As DataTable = TableConverter.ToDataTable(enumerable)
            cDatabase.Tables.Bind(dt.TableName).SetDataSource(dt)
        End Sub

        Public Sub SetParameterValue(ByVal name As String, ByVal val As Object)
            cDataDefinition.ParameterFields(name).CurrentValue = val
        End Sub

        Public Overridable Sub ExportToDisk(ByVal formatType As ExportFormatType, ByVal fileName As String)
            If String.IsNullOrEmpty(fileName) Then Throw New ArgumentNullException(NameOf(fileName))
            Using fs As FileStream = File.Create(fileName)
                ReportRenderer.Write(Me, formatType, fs, False)
            End Using
        End Sub

        ''' <summary>Also takes an export format of another enumeration, matched by member name (e.g. PortableDocFormat).</summary>
        Public Overridable Sub ExportToDisk(ByVal formatType As [Enum], ByVal fileName As String)
            Me.ExportToDisk(ReportRenderer.ToFormat(formatType), fileName)
        End Sub

        Public Overridable Sub Export(ByVal options As ExportOptions)
            If options Is Nothing Then Throw New ArgumentNullException(NameOf(options))
            Dim oDisk = TryCast(options.ExportDestinationOptions, DiskFileDestinationOptions)
            If options.ExportDestinationType <> ExportDestinationType.DiskFile OrElse oDisk Is Nothing OrElse String.IsNullOrEmpty(oDisk.DiskFileName) Then
                Throw New ArgumentException("Only an export to a disk file with a file name is supported", NameOf(options))
            End If
            Dim oPdf = TryCast(options.ExportFormatOptions, PdfFormatOptions)
            Using fs As FileStream = File.Create(oDisk.DiskFileName)
                ReportRenderer.Write(Me, options.ExportFormatType, fs, oPdf IsNot Nothing AndAlso oPdf.CreateBookmarksFromGroupTree)
            End Using
        End Sub

        ''' <summary>Prints the report's text on the default printer.</summary>
        Public Overridable Sub PrintToPrinter(ByVal nCopies As Integer, ByVal collated As Boolean, ByVal startPageN As Integer, ByVal endPageN As Integer)
            Dim prs As New PrinterSettings()
            If nCopies > 0 Then prs.Copies = CShort(Math.Min(nCopies, Short.MaxValue))
            prs.Collate = collated
            If startPageN > 0 OrElse endPageN > 0 Then
                prs.PrintRange = PrintRange.SomePages
                prs.FromPage = Math.Max(1, startPageN)
                prs.ToPage = If(endPageN > 0, endPageN, Integer.MaxValue)
            End If
            ReportRenderer.Print(Me, prs, Nothing)
        End Sub

        Public Overridable Sub PrintToPrinter(ByVal printerSettings As PrinterSettings, ByVal pageSettings As PageSettings, ByVal reformatReport As Boolean)
            ReportRenderer.Print(Me, If(printerSettings, New PrinterSettings()), pageSettings)
        End Sub

        ''' <summary>Lets go of the data the report was given.</summary>
        Public Overridable Sub Close()
            cDatabase.Tables.Clear()
            For Each subRpt As ReportDocument In cSubreports
                subRpt.Close()
            Next
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Me.Close()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>Base of the generated report classes: the report is named after its embedded resource.</summary>
    Public Class ReportClass
        Inherits ReportDocument

        Public Overridable Property ResourceName As String
            Get
                Return Me.GetType().Name & ".rpt"
            End Get
            Set(ByVal value As String)
            End Set
        End Property

        Public Overridable Property FullResourceName As String
            Get
                Return Me.GetType().FullName & ".rpt"
            End Get
            Set(ByVal value As String)
            End Set
        End Property

        Public Overridable Property NewGenerator As Boolean
            Get
                Return True
            End Get
            Set(ByVal value As Boolean)
            End Set
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                If Not String.IsNullOrEmpty(Me.FileName) Then Return MyBase.Name
                Return Path.GetFileNameWithoutExtension(Me.ResourceName)
            End Get
        End Property
    End Class

    ''' <summary>The subreports of a report.</summary>
    Public Class Subreports
        Inherits ReadOnlyCollectionBase
    End Class

    ''' <summary>Title and comments of a report.</summary>
    Public Class SummaryInfo
        Public Property ReportTitle As String = String.Empty
        Public Property ReportComments As String = String.Empty
    End Class

    ''' <summary>Page setup of a report: portrait A4-like page with half-inch margins.</summary>
    Public Class PrintOptions
        Private ReadOnly marMargins As New Margins(50, 50, 50, 50)

        Public Sub CopyTo(ByVal printerSettings As PrinterSettings, ByVal pageSettings As PageSettings)
            If pageSettings IsNot Nothing Then
                If printerSettings IsNot Nothing Then pageSettings.PrinterSettings = printerSettings
                pageSettings.Landscape = False
                pageSettings.Margins = CType(marMargins.Clone(), Margins)
            End If
        End Sub
    End Class

    ''' <summary>The tables of a report.</summary>
    Public Class Database
        Private ReadOnly cTables As New Tables()

        Public ReadOnly Property Tables As Tables
            Get
                Return cTables
            End Get
        End Property
    End Class

    Public Class Tables
        Inherits ReadOnlyCollectionBase

        Friend ReadOnly Property Item(ByVal name As String) As Table
            Get
                For Each t As Table In InnerList
                    If String.Equals(t.Name, name, StringComparison.OrdinalIgnoreCase) Then Return t
                Next
                Return Nothing
            End Get
        End Property

        ''' <summary>The table of that name, added when the report has none yet.</summary>
        Friend Function Bind(ByVal name As String) As Table
            Dim t As Table = Me.Item(name)
            If t Is Nothing Then
                t = New Table(name)
                InnerList.Add(t)
            End If
            Return t
        End Function

        Friend Sub Clear()
            InnerList.Clear()
        End Sub
    End Class

    ''' <summary>One table of a report and the rows it was given.</summary>
    Public Class Table
        Private ReadOnly sName As String
        Private dtData As DataTable

        Friend Sub New(ByVal name As String)
            sName = If(String.IsNullOrEmpty(name), "Table", name)
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return sName
            End Get
        End Property

        Friend ReadOnly Property Data As DataTable
            Get
                Return dtData
            End Get
        End Property

        Public Sub SetDataSource(ByVal dataTable As DataTable)
            dtData = dataTable
        End Sub
    End Class

    ''' <summary>Sections of the report layout (created on first use: there is no .rpt layout).</summary>
    Public Class ReportDefinition
        Private ReadOnly cSections As New Sections()

        Public ReadOnly Property Sections As Sections
            Get
                Return cSections
            End Get
        End Property
    End Class

    Public Class Sections
        Inherits ReadOnlyCollectionBase

        Default Public ReadOnly Property Item(ByVal index As Integer) As Section
            Get
                If index < 0 Then Throw New ArgumentOutOfRangeException(NameOf(index))
                While InnerList.Count <= index
                    InnerList.Add(New Section("Section" & (InnerList.Count + 1).ToString()))
                End While
                Return CType(InnerList(index), Section)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Section
            Get
                For Each s As Section In InnerList
                    If String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase) Then Return s
                Next
                Dim sNew As New Section(name)
                InnerList.Add(sNew)
                Return sNew
            End Get
        End Property
    End Class

    Public Class Section
        Private ReadOnly sName As String

        Friend Sub New(ByVal name As String)
            sName = name
        End Sub

        Friend ReadOnly Property Name As String
            Get
                Return sName
            End Get
        End Property
    End Class

    ''' <summary>Parameters, formulas and the selection formula of a report.</summary>
    Public Class DataDefinition
        Private ReadOnly cParameterFields As New ParameterFieldDefinitions()
        Private ReadOnly cFormulaFields As New FormulaFieldDefinitions()

        Public ReadOnly Property ParameterFields As ParameterFieldDefinitions
            Get
                Return cParameterFields
            End Get
        End Property

        Public ReadOnly Property FormulaFields As FormulaFieldDefinitions
            Get
                Return cFormulaFields
            End Get
        End Property

        Public Property RecordSelectionFormula As String = String.Empty
    End Class

    ''' <summary>Parameters by position or name; one asked for and not there yet is added.</summary>
    Public Class ParameterFieldDefinitions
        Inherits ReadOnlyCollectionBase

        Default Public ReadOnly Property Item(ByVal index As Integer) As ParameterFieldDefinition
            Get
                If index < 0 Then Throw New ArgumentOutOfRangeException(NameOf(index))
                While InnerList.Count <= index
                    InnerList.Add(New ParameterFieldDefinition("Parameter" & (InnerList.Count + 1).ToString()))
                End While
                Return CType(InnerList(index), ParameterFieldDefinition)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As ParameterFieldDefinition
            Get
                For Each p As ParameterFieldDefinition In InnerList
                    If String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase) Then Return p
                Next
                Dim pNew As New ParameterFieldDefinition(name)
                InnerList.Add(pNew)
                Return pNew
            End Get
        End Property
    End Class

    Public Class ParameterFieldDefinition
        Implements IParameterField

        Private ReadOnly sName As String

        Friend Sub New(ByVal name As String)
            sName = name
        End Sub

        Public ReadOnly Property Name As String Implements IParameterField.Name
            Get
                Return sName
            End Get
        End Property

        Public Property CurrentValue As Object Implements IParameterField.CurrentValue
    End Class

    ''' <summary>Formulas by name; one asked for and not there yet is added.</summary>
    Public Class FormulaFieldDefinitions
        Inherits ReadOnlyCollectionBase

        Default Public ReadOnly Property Item(ByVal name As String) As FormulaFieldDefinition
            Get
                For Each f As FormulaFieldDefinition In InnerList
                    If String.Equals(f.Name, name, StringComparison.OrdinalIgnoreCase) Then Return f
                Next
                Dim fNew As New FormulaFieldDefinition(name)
                InnerList.Add(fNew)
                Return fNew
            End Get
        End Property
    End Class

    Public Class FormulaFieldDefinition
        Private ReadOnly sName As String

        Friend Sub New(ByVal name As String)
            sName = name
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return sName
            End Get
        End Property

        Public Property Text As String = String.Empty
    End Class

End Namespace
