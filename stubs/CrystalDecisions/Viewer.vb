' Stand-in for Crystal Reports (CrystalDecisions.Windows.Forms): a small working replacement written for this project.
' The viewer shows the report's content as text pages (the same lines an export writes: name,
' parameters, formulas, then each data table), with a group tree listing the tables, page moves,
' zoom (font size), export through a save dialog and printing. Its first child is the page view,
' whose first child is the TabControl holding the report's tab.

Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.Windows.Forms

    ''' <summary>
    ''' Imitates the Crystal Reports Windows Forms viewer. Setting ReportSource takes a
    ''' ReportDocument, or creates one from a cached report, and then RefreshReport flattens it
    ''' through ReportRenderer into a list of plain lines. Paging and the group tree work on 60-line
    ''' slices of that list. Crystal Reports draws the report's formatted pages, but this viewer
    ''' shows only monospaced text, so zooming changes just the font size.
    ''' </summary>
    Public Enum ToolPanelViewType
        None = 0
        GroupTree
    End Enum

    Public Class ExceptionEventArgs
        Inherits EventArgs

        Private ReadOnly exException As Exception

        Friend Sub New(ByVal ex As Exception)
            exException = ex
        End Sub

        Public ReadOnly Property Exception As Exception
            Get
                Return exException
            End Get
        End Property

        ''' <summary>Set by a handler that has dealt with the error; otherwise the viewer shows it.</summary>
        Public Property Handled As Boolean
    End Class

    Public Delegate Sub ExceptionEventHandler(ByVal source As Object, ByVal e As ExceptionEventArgs)

    ''' <summary>The viewer's page indicator; AnimationImage is drawn behind its text.</summary>
    Public Class ProgressButton
        Inherits Button

        Private imgAnimation As Image

        Public Property AnimationImage As Image
            Get
                Return imgAnimation
            End Get
            Set(ByVal value As Image)
                imgAnimation = value
                Me.BackgroundImage = value
                Me.BackgroundImageLayout = ImageLayout.Stretch
            End Set
        End Property
    End Class

    ''' <summary>Shows a report (a ReportDocument, or a cached report component that creates one).</summary>
    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly panPage As New Panel()
        Private ReadOnly tabViews As New TabControl()
        Private ReadOnly tabMain As New TabPage("Main Report")
        Private ReadOnly txtPage As New RichTextBox()
        Private ReadOnly treGroups As New TreeView()
        Private ReadOnly panStatus As New Panel()
        Private ReadOnly btnProgress As New ProgressButton()

        Private objReportSource As Object
        Private rptCurrent As ReportDocument
        Private lisLines As New List(Of String)
        Private dicTableStarts As New Dictionary(Of String, Integer)
        Private iPage As Integer
        Private iZoom As Integer = 100
        Private enToolPanel As ToolPanelViewType = ToolPanelViewType.GroupTree

        Private Const LINES_PER_PAGE As Integer = 60
        Private Const BASE_FONT_SIZE As Single = 9.0F

        Public Event [Error] As ExceptionEventHandler

        Public Sub New()
            txtPage.ReadOnly = True
            txtPage.WordWrap = False
            txtPage.Dock = DockStyle.Fill
            txtPage.BorderStyle = BorderStyle.None
            txtPage.BackColor = SystemColors.Window
            txtPage.Font = New Font(FontFamily.GenericMonospace, BASE_FONT_SIZE)
            tabMain.Controls.Add(txtPage)
            tabViews.TabPages.Add(tabMain)
            tabViews.Dock = DockStyle.Fill
            panPage.Dock = DockStyle.Fill
            panPage.Controls.Add(tabViews)

            treGroups.Dock = DockStyle.Left
            treGroups.Width = 160
            treGroups.HideSelection = False
            AddHandler treGroups.AfterSelect, AddressOf priGroupSelected

            btnProgress.Dock = DockStyle.Right
            btnProgress.Width = 140
            btnProgress.TabStop = False
            panStatus.Dock = DockStyle.Bottom
            panStatus.Height = 22
            panStatus.Controls.Add(btnProgress)

            ' The page view comes first; docking lays the later controls out around it.
            Me.Controls.Add(panPage)
            Me.Controls.Add(treGroups)
            Me.Controls.Add(panStatus)
            priShowPage()
        End Sub

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ReportSource As Object
            Get
                Return objReportSource
            End Get
            Set(ByVal value As Object)
                objReportSource = value
                If TypeOf value Is CrystalDecisions.ReportSource.ICachedReport Then
                    rptCurrent = DirectCast(value, CrystalDecisions.ReportSource.ICachedReport).CreateReport()
                Else
                    rptCurrent = TryCast(value, ReportDocument)
                End If
                Me.RefreshReport()
            End Set
        End Property

        Public Property ActiveViewIndex As Integer = -1

        ''' <summary>
        ''' EnableToolTips is only stored here; in Crystal Reports it turns the viewer's tooltips on
        ''' or off.
        ''' </summary>
        Public Property EnableToolTips As Boolean = True

        Public Property ToolPanelView As ToolPanelViewType
            Get
                Return enToolPanel
            End Get
            Set(ByVal value As ToolPanelViewType)
                enToolPanel = value
                treGroups.Visible = (value = ToolPanelViewType.GroupTree)
            End Set
        End Property

        Private ReadOnly Property PageCount As Integer
            Get
                Return Math.Max(1, CInt(Math.Ceiling(lisLines.Count / LINES_PER_PAGE)))
            End Get
        End Property

        ''' <summary>Reads the report's content again and shows its first page.</summary>
        Public Sub RefreshReport()
            Try
                lisLines = New List(Of String)
                dicTableStarts = New Dictionary(Of String, Integer)
                treGroups.Nodes.Clear()
                If rptCurrent IsNot Nothing Then
                    Dim c = ReportRenderer.BuildContent(rptCurrent)
                    lisLines = ReportRenderer.ToLines(c, dicTableStarts)
                    tabMain.Text = c.Title
                    Dim nRoot As TreeNode = treGroups.Nodes.Add(c.Name)
                    For Each t In c.Tables
                        nRoot.Nodes.Add(t.Name).Tag = t.Name
                    Next
                    nRoot.Expand()
                End If
                iPage = 0
                priShowPage()
            Catch ex As Exception
                priOnError(ex)
            End Try
        End Sub

        Public Sub ShowFirstPage()
            iPage = 0
            priShowPage()
        End Sub

        Public Sub ShowPreviousPage()
            If iPage > 0 Then iPage -= 1
            priShowPage()
        End Sub

        Public Sub ShowNextPage()
            If iPage < PageCount - 1 Then iPage += 1
            priShowPage()
        End Sub

        Public Sub ShowLastPage()
            iPage = PageCount - 1
            priShowPage()
        End Sub

        ''' <summary>Zoom in percent; 1 fits the page width and 2 the whole page.</summary>
        Public Sub Zoom(ByVal zoomFactor As Integer)
            iZoom = zoomFactor
            Dim fSize As Single = BASE_FONT_SIZE
            ' Fit-to-width and whole-page zoom are estimated from character counts and line
            ' height, then turned into a font size clamped to 4 to 72 points. Crystal Reports
            ' scales the rendered page instead.
            Select Case zoomFactor
                Case 1, 2
                    Dim iWidest As Integer = Math.Max(20, If(lisLines.Count = 0, 80, lisLines.Max(Function(s) s.Length)))
                    Dim fByWidth As Single = CSng(txtPage.ClientSize.Width) / (iWidest * 0.62F)
                    fSize = If(zoomFactor = 1, fByWidth, Math.Min(fByWidth, CSng(txtPage.ClientSize.Height) / (LINES_PER_PAGE * 1.6F)))
                Case Is > 0
                    fSize = BASE_FONT_SIZE * zoomFactor / 100.0F
            End Select
            fSize = Math.Max(4.0F, Math.Min(72.0F, fSize))
            txtPage.Font = New Font(FontFamily.GenericMonospace, fSize)
        End Sub

        ''' <summary>Asks for a file and a format, then exports the report there.</summary>
        Public Sub ExportReport()
            If rptCurrent Is Nothing Then Return
            Try
                Using dlg As New SaveFileDialog()
                    dlg.Filter = "PDF (*.pdf)|*.pdf|HTML (*.htm)|*.htm|Excel CSV (*.csv)|*.csv|Rich Text (*.rtf)|*.rtf|Text (*.txt)|*.txt"
                    dlg.FileName = If(String.IsNullOrEmpty(rptCurrent.SummaryInfo.ReportTitle), rptCurrent.Name, rptCurrent.SummaryInfo.ReportTitle)
                    If dlg.ShowDialog(Me) = DialogResult.OK Then
                        Dim fmt() As ExportFormatType = {ExportFormatType.PortableDocFormat, ExportFormatType.HTML40, ExportFormatType.Excel, ExportFormatType.RichText, ExportFormatType.CrystalReport}
                        rptCurrent.ExportToDisk(fmt(Math.Max(0, Math.Min(fmt.Length - 1, dlg.FilterIndex - 1))), dlg.FileName)
                    End If
                End Using
            Catch ex As Exception
                priOnError(ex)
            End Try
        End Sub

        ''' <summary>Asks for a printer and prints the report.</summary>
        Public Sub PrintReport()
            If rptCurrent Is Nothing Then Return
            Try
                Using dlg As New PrintDialog()
                    dlg.AllowSomePages = True
                    dlg.PrinterSettings.MinimumPage = 1
                    dlg.PrinterSettings.MaximumPage = PageCount
                    If dlg.ShowDialog(Me) = DialogResult.OK Then
                        rptCurrent.PrintToPrinter(dlg.PrinterSettings, dlg.PrinterSettings.DefaultPageSettings, False)
                    End If
                End Using
            Catch ex As Exception
                priOnError(ex)
            End Try
        End Sub

        Private Sub priShowPage()
            Dim iFirst As Integer = iPage * LINES_PER_PAGE
            Dim iCount As Integer = Math.Max(0, Math.Min(LINES_PER_PAGE, lisLines.Count - iFirst))
            txtPage.Text = String.Join(Environment.NewLine, lisLines.GetRange(Math.Min(iFirst, lisLines.Count), iCount))
            btnProgress.Text = String.Format("Page {0} of {1}", iPage + 1, PageCount)
        End Sub

        Private Sub priGroupSelected(ByVal sender As Object, ByVal e As TreeViewEventArgs)
            Dim sTable As String = TryCast(e.Node.Tag, String)
            Dim iLine As Integer
            If sTable IsNot Nothing AndAlso dicTableStarts.TryGetValue(sTable, iLine) Then
                iPage = iLine \ LINES_PER_PAGE
            Else
                iPage = 0
            End If
            priShowPage()
        End Sub

        Private Sub priOnError(ByVal ex As Exception)
            Dim args As New ExceptionEventArgs(ex)
            RaiseEvent [Error](Me, args)
            If Not args.Handled Then MessageBox.Show(Me, ex.Message, "Report", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub
    End Class

End Namespace
