' Shows a report in a print-preview window whose viewer is a ucPreview control created at
' construction. Callers set SelectedReport, DefaultFileName, ReportTitle and optionally
' FormLoadedDelegate before the form loads, because the Load handler reads them once to initialise
' the viewer and build the caption. Menu items and toolbar buttons then forward zoom, paging,
' tree, printer, export and print commands to that viewer, and CurrentZoom keeps the last zoom
' factor applied.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports CrystalDecisions.CrystalReports.Engine

Public Class frmPrintPreview
    ' Private variables 
    Private WithEvents uPrw As ucPreview
    ''' <summary>
    ''' Report handed to the viewer in the Load handler; it can only be assigned from inside this
    ''' assembly.
    ''' </summary>
    Private rptSelectedReport As ReportDocument = Nothing
    ''' <summary>
    ''' Optional callback run at the end of Load; when it is set, the form is also maximised.
    ''' </summary>
    Private deleFormLoaded As EventHandler(Of EventArgs) = Nothing
    ''' <summary>
    ''' Last zoom factor sent to the viewer, starting at 100 until a zoom command changes it.
    ''' </summary>
    Private iCurrentZoom As Integer = 100
    Private sReportTitle As String = String.Empty
    Private sDefaultFileName As String = String.Empty

#Region " PROPERTIES "

    ''' <summary>
    ''' These attributes hide the property from the designer grid and keep the designer from writing
    ''' it into InitializeComponent, so it is set only at run time; the same holds for the
    ''' properties below.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.Localizable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property SelectedReport() As ReportDocument
        Get
            Return Me.rptSelectedReport
        End Get
        Friend Set(ByVal value As ReportDocument)
            Me.rptSelectedReport = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.Localizable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property FormLoadedDelegate() As EventHandler(Of EventArgs)
        Protected Get
            Return Me.deleFormLoaded
        End Get
        Set(ByVal value As EventHandler(Of EventArgs))
            Me.deleFormLoaded = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.Localizable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property CurrentZoom() As Integer
        Get
            Return Me.iCurrentZoom
        End Get
        Protected Set(ByVal value As Integer)
            Me.iCurrentZoom = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.Localizable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property ReportTitle() As String
        Get
            Return Me.sReportTitle
        End Get
        Set(ByVal value As String)
            Me.sReportTitle = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.Localizable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property DefaultFileName() As String
        Get
            Return Me.sDefaultFileName
        End Get
        Set(ByVal value As String)
            Me.sDefaultFileName = value
        End Set
    End Property

#End Region


#Region " CONSTRUCTOR "

    ''' <summary>
    ''' The viewer is built only outside design mode, so in the designer uPrw stays Nothing, which
    ''' is why the command handlers check it first.
    ''' </summary>
    Public Sub New(ByRef cReportManParentNEW As clReportMan)
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Not BaseApp.DesignMode Then
            Me.uPrw = New ucPreview(cReportManParentNEW)
            Me.panPreview.Controls.Add(Me.uPrw)
            Me.uPrw.Dock = DockStyle.Fill
            ' The viewer's own toolbar is turned off because this form's menus and buttons drive
            ' it.
            Me.uPrw.DisplayToolbar = False
        End If
    End Sub

#End Region


#Region " PRIVATE FUNCTIONS "

    Private Sub frmPrintPreview_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any localisation other than "en" in any letter case, including an empty one, falls back
        ' to Italian.
        Dim sLanguage As String = If(Framework.App.BaseApp.Localisation.ToLowerInvariant = "en", "en", "it")
        Dim sFormTitle As String = If(sLanguage = "it", "Anteprima di stampa", "Print Preview")
        Dim sReportTitle As String = String.Empty

        ' PASS UI PARAMETERS
        Me.uPrw.DefaultFileName = Me.DefaultFileName

        ' CARICO IL REPORT
        If TypeOf Me.SelectedReport Is ReportClass Then
            ' TypeOf on Nothing is False, so a missing report goes to the ReportDocument call;
            ' only ReportClass instances are cast, letting an Init that takes ReportClass be
            ' chosen at compile time.
            Me.uPrw.Init(CType(Me.SelectedReport, ReportClass))
        Else
            Me.uPrw.Init(Me.SelectedReport)
        End If

        ' GET REPORT TITLE
        If String.IsNullOrEmpty(Me.ReportTitle) Then
            ' With no explicit title, the viewer's default property is read using the language
            ' code, and its result is used as the report title.
            sReportTitle = Me.uPrw(sLanguage)
        Else
            sReportTitle = Me.ReportTitle
        End If

        ' SET FORM TITLE
        Me.Text = If(String.IsNullOrEmpty(sReportTitle), sFormTitle, String.Format("{0} - {1}", sFormTitle, sReportTitle))

        ' CALL DELEGATE IF PRESENT
        If Me.FormLoadedDelegate IsNot Nothing Then
            Me.FormLoadedDelegate.Invoke(sender, e)
            ' The window is maximised only in the delegate path, after the callback has run.
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    Private Sub mnuViewZoom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuViewZoom.Click, mnuViewZoom25.Click, mnuViewZoom25.Click, mnuViewZoom50.Click, mnuViewZoom75.Click, mnuViewZoom100.Click, mnuViewZoom150.Click, mnuViewZoom200.Click, mnuViewZoom300.Click, mnuViewZoom400.Click, mnuViewZoomWidth.Click, mnuViewZoomWhole.Click, mnuZoom25.Click, mnuZoom50.Click, mnuZoom75.Click, mnuZoom100.Click, mnuZoom150.Click, mnuZoom200.Click, mnuZoom300.Click, mnuZoom400.Click, mnuZoomWidth.Click, mnuZoomWhole.Click
        If Me.uPrw Is Nothing Then Exit Sub

        ' ATTEMPT TO SET REPORT ZOOM
        ' Default zoom factor
        Me.CurrentZoom = 100
        Try
            ' A sender that is not a ToolStripDropDownItem throws here and is logged, leaving
            ' CurrentZoom at 100 without any Zoom call.
            Dim dItem As ToolStripDropDownItem = CType(sender, ToolStripDropDownItem)

            ' Set zoom factor
            If IsNumeric(dItem.Tag) Then
                ' For example, a Tag of "150" passes IsNumeric and becomes 150, which is then
                ' passed to Zoom.
                Me.CurrentZoom = CType(dItem.Tag, Integer)
            End If
            Me.uPrw.Zoom(Me.CurrentZoom)
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    Private Sub tbrZoom_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbrZoom.ButtonClick
        If Me.uPrw Is Nothing Then Exit Sub

        ' Set zoom factor
        If Me.CurrentZoom = 1 Then
            Me.CurrentZoom = 2
        Else
            Me.CurrentZoom = 1
        End If

        ' Adjust zoom factor
        Try
            Me.uPrw.Zoom(Me.CurrentZoom)
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    Private Sub mnuFileSetupPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSetupPrinter.Click
        ' OPEN PRINTER SETUP DIALOG
        Try
            ' Fresh settings are built on each open, so the dialog starts from the default printer
            ' rather than the last choice, and the page settings are tied to that printer.
            Dim psSettings As New System.Drawing.Printing.PrinterSettings
            Dim pgSettings As New System.Drawing.Printing.PageSettings(psSettings)
            Me.diaSetup.PageSettings = pgSettings
            Me.diaSetup.PrinterSettings = psSettings

            ' SET PRINTER
            If Me.diaSetup.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The viewer receives the new settings only when the dialog ends with OK; Cancel
                ' leaves the viewer as it was.
                Me.uPrw.SetPrinterSettings(Me.diaSetup.PrinterSettings, Me.diaSetup.PageSettings)
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    Private Sub mnuFileExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExport.Click, buExport.Click
        If Me.uPrw Is Nothing Then Exit Sub

        ' EXPORT REPORT
        Me.uPrw.ExportReport()
    End Sub

    Private Sub mnuFilePrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFilePrint.Click, buPrint.Click
        If Me.uPrw Is Nothing Then Exit Sub

        ' PRINT REPORT
        Me.uPrw.PrintReport()
    End Sub

    Private Sub mnuFileClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileClose.Click, buClose.Click
        Me.Close()

    End Sub

    Private Sub mnuViewFirstPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewFirstPage.Click, buFirstPage.Click
        If Me.uPrw Is Nothing Then Exit Sub

        ' SHOW FIRST PAGE
        Me.uPrw.ShowFirstPage()
    End Sub

    Private Sub mnuViewPrevPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewPrevPage.Click, buPrevPage.Click
        If Me.uPrw Is Nothing Then Exit Sub

        ' SHOW PREVIOUS PAGE
        Me.uPrw.ShowPreviousPage()
    End Sub

    Private Sub mnuViewNextPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewNextPage.Click, buNextPage.Click
        If Me.uPrw Is Nothing Then Exit Sub

        ' SHOW NEXT PAGE
        Me.uPrw.ShowNextPage()
    End Sub

    Private Sub mnuViewLastPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewLastPage.Click, buLastPage.Click
        If Me.uPrw Is Nothing Then Exit Sub

        ' SHOW LAST PAGE
        Me.uPrw.ShowLastPage()
    End Sub

    Private Sub buTree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buTree.Click, mnuViewTree.Click
        ' Choosing the menu item copies its checked state onto the toolbar button, and the
        ' button's state is then sent to the viewer whichever control fired the event.
        If sender Is Me.mnuViewTree Then
            Me.buTree.Checked = Me.mnuViewTree.Checked
        End If
        If Me.uPrw IsNot Nothing Then
            Me.uPrw.ShowTree = Me.buTree.Checked
        End If
    End Sub

#End Region
End Class
