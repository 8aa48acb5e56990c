''' <summary>
''' Shows a report in a print preview window by hosting a ucPreview control that fills panPreview
''' and forwarding menu and toolbar commands to it. The constructor builds the control only outside
''' design mode. On Load the control receives ClasseReport through Init, the window title is set
''' from its localized report title, and an optional FormLoadedDelegate runs. Zoom, page navigation,
''' tree, export and print handlers pass through to the control and skip the call when it was never
''' created. CurrentZoom holds the last zoom level sent from either the zoom menus or the toolbar
''' button.
''' </summary>
Public Class frmPrintPreview

    Private WithEvents uPrw As ucPreview

    Private rptNomeClasse As CrystalDecisions.CrystalReports.Engine.ReportClass = Nothing

    Private deleFormLoaded As EventHandler(Of EventArgs) = Nothing

    ' store the current zoom, in case the user selects a new page size (width or whole)
    Private iCurrentZoom As Integer = 100

    ''' <summary>
    ''' Must be set before the form loads, because Load passes it to uPrw.Init; the attributes keep
    ''' it out of the property grid and designer serialization.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.Localizable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property ClasseReport() As CrystalDecisions.CrystalReports.Engine.ReportClass
        Get
            Return rptNomeClasse
        End Get
        Set(ByVal value As CrystalDecisions.CrystalReports.Engine.ReportClass)
            rptNomeClasse = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.Localizable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property FormLoadedDelegate() As EventHandler(Of EventArgs)
        Protected Get
            Return deleFormLoaded
        End Get
        Set(ByVal value As EventHandler(Of EventArgs))
            deleFormLoaded = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.Localizable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property CurrentZoom() As Integer
        Get
            Return iCurrentZoom
        End Get
        Protected Set(ByVal value As Integer)
            iCurrentZoom = value
        End Set
    End Property

#Region "costruttore"

    Public Sub New(ByRef cReportManParentNEW As clReportMan)
        MyBase.New()

        InitializeComponent()

        ' The preview is created only at run time, so in the designer uPrw stays Nothing, which is
        ' why the handlers test it before use.
        If Framework.App.BaseApp.DesignMode = False Then
            uPrw = New ucPreview(cReportManParentNEW)
            panPreview.Controls.Add(uPrw)
            uPrw.Dock = DockStyle.Fill
            ' The form's own menus and buttons drive the preview, so the control's toolbar is
            ' hidden.
            uPrw.DisplayToolbar = False
        End If
    End Sub
#End Region

#Region "eventi del form e dei controlli utente"
    Private Sub frmPrintPreview_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' init report panel
        uPrw.Init(ClasseReport)

        ' Any localisation other than "en", in any letter case, falls back to the Italian title;
        ' an empty title leaves the existing window text unchanged.
        If Framework.App.BaseApp.Localisation.ToLowerInvariant = "en" Then
            Dim titolo As String = uPrw.ReportTitleLocale("en")
            If Not String.IsNullOrEmpty(titolo) Then Me.Text = "Print preview - " & titolo
        Else
            Dim titolo As String = uPrw.ReportTitleLocale("it")
            If Not String.IsNullOrEmpty(titolo) Then Me.Text = "Anteprima di stampa - " & titolo
        End If

        If FormLoadedDelegate IsNot Nothing Then
            FormLoadedDelegate.Invoke(sender, e)
            WindowState = FormWindowState.Maximized
        End If
    End Sub

    Private Sub mnuViewZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewZoom.Click, mnuViewZoomWidth.Click, mnuViewZoomWhole.Click, mnuViewZoom400.Click, mnuViewZoom300.Click, mnuViewZoom200.Click, mnuViewZoom150.Click, mnuViewZoom100.Click, mnuViewZoom75.Click, mnuViewZoom50.Click, mnuViewZoom25.Click, mnuViewZoom25.Click, mnuZoomWidth.Click, mnuZoomWhole.Click, mnuZoom400.Click, mnuZoom300.Click, mnuZoom200.Click, mnuZoom150.Click, mnuZoom100.Click, mnuZoom75.Click, mnuZoom50.Click, mnuZoom25.Click
        If uPrw IsNot Nothing Then
            ' Reset first so a menu item whose Tag isn't numeric zooms to 100; e.g. Tag "150"
            ' gives CurrentZoom 150 and Zoom(150), while a missing Tag gives Zoom(100).
            CurrentZoom = 100
            Try
                Dim item As ToolStripDropDownItem = CType(sender, ToolStripDropDownItem)

                If IsNumeric(item.Tag) Then
                    CurrentZoom = CInt(item.Tag)
                End If

                uPrw.Zoom(CurrentZoom)

            Catch ex As Exception
                ' Errors such as a sender that is not a ToolStripDropDownItem are logged and not
                ' rethrown, so the click simply has no further effect.
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End If
    End Sub

    Private Sub tbrZoom_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbrZoom.ButtonClick
        If uPrw IsNot Nothing Then
            ' Toggles between 1 and 2; any other current value, such as 100 left by a menu choice,
            ' goes to 1.
            If CurrentZoom = 1 Then
                CurrentZoom = 2
            Else
                CurrentZoom = 1
            End If

            Try
                uPrw.Zoom(CurrentZoom)
            Catch ex As Exception
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End If
    End Sub


    Private Sub mnuFileSetupPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSetupPrinter.Click

        Try
            ' Fresh settings are built on every click, so the dialog does not reopen with the
            ' previous choice; the preview receives the settings only when the user confirms with
            ' OK.
            Dim tempPrinterSettings As New System.Drawing.Printing.PrinterSettings
            Dim tempPageSettings As New System.Drawing.Printing.PageSettings(tempPrinterSettings)
            diaSetup.PageSettings = tempPageSettings
            diaSetup.PrinterSettings = tempPrinterSettings

            If diaSetup.ShowDialog = DialogResult.OK Then
                uPrw.SetPrinterSettings(diaSetup.PrinterSettings, diaSetup.PageSettings)
            End If

        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub
    Private Sub mnuFileExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExport.Click, buExport.Click
        If uPrw IsNot Nothing Then uPrw.ExportReport()
    End Sub
    Private Sub mnuFilePrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFilePrint.Click, buPrint.Click
        If uPrw IsNot Nothing Then uPrw.PrintReport()
    End Sub
    Private Sub mnuFileClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileClose.Click, buClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The page navigation, export and print handlers do nothing when the preview was never
    ''' created.
    ''' </summary>
    Private Sub mnuViewFirstPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewFirstPage.Click, buFirstPage.Click
        If uPrw IsNot Nothing Then uPrw.ShowFirstPage()
    End Sub
    Private Sub mnuViewPrevPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewPrevPage.Click, buPrevPage.Click
        If uPrw IsNot Nothing Then uPrw.ShowPreviousPage()
    End Sub
    Private Sub mnuViewNextPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewNextPage.Click, buNextPage.Click
        If uPrw IsNot Nothing Then uPrw.ShowNextPage()
    End Sub
    Private Sub mnuViewLastPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewLastPage.Click, buLastPage.Click
        If uPrw IsNot Nothing Then uPrw.ShowLastPage()
    End Sub

    Private Sub buTree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buTree.Click, mnuViewTree.Click
        ' When the menu item triggers this, its check state is copied to the button, so in both
        ' paths the button's Checked is the value pushed to ShowTree.
        If sender Is mnuViewTree Then
            buTree.Checked = mnuViewTree.Checked
        End If
        If uPrw IsNot Nothing Then uPrw.ShowTree = buTree.Checked
    End Sub

#End Region

End Class
