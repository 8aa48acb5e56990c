' Hosts a report viewer (crPreview) in a user control with its own toolbar, which wraps a
' ReportClass for preview, refresh, paging, zoom, export and print. Init must be called first: it
' reads the title and comments, builds the per-locale title map, restyles the viewer's inner
' controls, binds the report and marks the control initialised. RefreshReport, Init's repeat calls
' and the toolbar Refresh button all rely on that initialised state and on the stored rptInternal.
' The owning clReportMan passed to the constructor supplies the record selection formulas and the
' CanPrint gate. Failures are logged to the global logger instead of being rethrown.
Imports System.ComponentModel
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.App.IO
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Interfaces

Imports System.Drawing.Printing

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Windows.Forms 'Utilizzato per il CrystalReportViewer

Public Class ucPreview
    Implements App.IAppWinStyleWithGadgets

#Region " Members & Properties "

    ''' <summary>
    ''' Backing field for LastException; assigning through the property, not this field, is what
    ''' raises ExceptionThrown.
    ''' </summary>
    Private exLastException As Exception = Nothing

    ''' <summary>
    ''' Handlers live in the component's Events list under the string key "ExceptionThrown", so
    ''' subscribing and unsubscribing combine or remove delegates on that one list entry.
    ''' </summary>
    Public Custom Event ExceptionThrown As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs)
        AddHandler(ByVal value As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            Dim hndCurrent As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = CType(Me.Events("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            If hndCurrent Is Nothing Then
                ' First subscriber: no delegate exists under the key yet, so a new entry is
                ' created.
                Me.Events.AddHandler("ExceptionThrown", value)
            Else
                ' Later subscribers are chained onto the existing delegate, which keeps invocation
                ' in subscription order.
                Me.Events("ExceptionThrown") = CType([Delegate].Combine(hndCurrent, value), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            Dim hndCurrent As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = CType(Me.Events("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            If hndCurrent Is Nothing Then
                Me.Events.RemoveHandler("ExceptionThrown", value)
            Else
                ' Delegate.Remove leaves the entry as Nothing once the last handler is removed, so
                ' raising then becomes a no-op.
                Me.Events("ExceptionThrown") = CType([Delegate].Remove(hndCurrent, value), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As ExceptionThrownEventArgs)
            Dim hndCurrent As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = CType(Me.Events("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            ' With no subscribers the raise is silently skipped.
            If hndCurrent IsNot Nothing Then
                hndCurrent.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Raises EndJob only when at least one handler is registered, mirroring the guard inside the
    ''' custom RaiseEvent.
    ''' </summary>
    Protected Sub OnEndJob()
        If Me.Events("EndJob") IsNot Nothing Then
            RaiseEvent EndJob(Me, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Same Events-list storage pattern as ExceptionThrown, keyed by "EndJob".
    ''' </summary>
    Public Custom Event EndJob As EventHandler(Of EventArgs)
        AddHandler(ByVal value As EventHandler(Of EventArgs))
            Dim hndCurrent As EventHandler(Of EventArgs) = CType(Me.Events("EndJob"), EventHandler(Of EventArgs))
            If hndCurrent Is Nothing Then
                Me.Events.AddHandler("EndJob", value)
            Else
                Me.Events("EndJob") = CType([Delegate].Combine(hndCurrent, value), EventHandler(Of EventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs))
            Dim hndCurrent As EventHandler(Of EventArgs) = CType(Me.Events("EndJob"), EventHandler(Of EventArgs))
            If hndCurrent Is Nothing Then
                Me.Events.RemoveHandler("EndJob", value)
            Else
                Me.Events("EndJob") = CType([Delegate].Remove(hndCurrent, value), EventHandler(Of EventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim hndCurrent As EventHandler(Of EventArgs) = CType(Me.Events("EndJob"), EventHandler(Of EventArgs))
            If hndCurrent IsNot Nothing Then
                hndCurrent.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Gets or sets the last exception occurred.
    ''' </summary>
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property LastException() As Exception
        Get
            Return Me.exLastException
        End Get
        Set(ByVal value As Exception)

            Me.exLastException = value

            ' Only a non-Nothing exception with a subscriber raises the event; setting Nothing
            ' just clears the stored value.
            If ((value IsNot Nothing) AndAlso (Me.Events("ExceptionThrown") IsNot Nothing)) Then
                RaiseEvent ExceptionThrown(Me, New ExceptionThrownEventArgs(Me.exLastException))
            End If

        End Set
    End Property

    ''' <summary>
    ''' Stored by SetPrinterSettings; printing itself goes through crPreview.PrintReport.
    ''' </summary>
    Private prnSettings As PrinterSettings = Nothing
    Private prnPageSettings As PageSettings = Nothing
    ''' <summary>
    ''' Report bound to the viewer; set only after a successful Init and then reused by
    ''' RefreshReport.
    ''' </summary>
    Private rptInternal As ReportClass = Nothing
    Private sReportTitle As String = String.Empty
    ''' <summary>
    ''' Locale-to-title map built in Init from the report comments; stays Nothing until then, and
    ''' ReportTitleLocale then falls back to ReportTitle.
    ''' </summary>
    Private dicReportTitleLocale As Dictionary(Of String, String) = Nothing
    Private sReportComments As String = String.Empty
    Private boShowTree As Boolean = False
    Private sDefaultFileName As String = String.Empty

    ''' <summary>
    ''' Gets or sets the report's title.
    ''' </summary>
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property ReportTitle() As String
        Get
            Return Me.sReportTitle
        End Get
        Protected Set(ByVal value As String)
            Me.sReportTitle = value
        End Set
    End Property

    ''' <summary>
    ''' Gets the Report's title for a given locale.
    ''' </summary>
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Default ReadOnly Property ReportTitleLocale(ByVal sLocale As String) As String
        Get

            ' Lookup example: with the map holding "en" → "Sales" and "it" → "Vendite", Me("en")
            ' returns "Sales". Me("fr") misses and returns ReportTitle, as does any key when the
            ' map is Nothing.
            If (Me.dicReportTitleLocale IsNot Nothing) Then
                Dim sReportTitleLocale As String = String.Empty
                If Not Me.dicReportTitleLocale.TryGetValue(sLocale, sReportTitleLocale) Then
                    Return Me.ReportTitle
                Else
                    Return sReportTitleLocale
                End If
            Else
                Return Me.ReportTitle
            End If

        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the Report's comments.
    ''' </summary>
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property ReportComments() As String
        Get
            Return Me.sReportComments
        End Get
        Protected Set(ByVal value As String)
            Me.sReportComments = value
        End Set
    End Property

    ''' <summary>
    ''' Shows or hides the control's own toolbar, barReport, not the viewer's toolbar.
    ''' </summary>
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property DisplayToolbar() As Boolean
        Get
            Return Me.barReport.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.barReport.Visible = value
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property ShowTree() As Boolean
        Get
            Return Me.boShowTree
        End Get
        Set(ByVal value As Boolean)
            ' The viewer is touched only when the value actually changes, so setting False while
            ' the field is still False leaves crPreview's ToolPanelView as the designer set it.
            If (value <> Me.boShowTree) Then
                Me.boShowTree = value
                If (Me.boShowTree) Then
                    Me.crPreview.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.GroupTree
                Else
                    Me.crPreview.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Used by Init as the exported name: when empty, it is filled from the localised title, and
    ''' then written into the report's summary title.
    ''' </summary>
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property DefaultFileName() As String
        Get
            Return Me.sDefaultFileName
        End Get
        Set(ByVal value As String)
            Me.sDefaultFileName = value
        End Set
    End Property

    ''' <summary>
    ''' Owner passed to the constructor; RefreshReport, ExportReport and PrintReport read it without
    ''' a Nothing check.
    ''' </summary>
    Private cReportManParent As clReportMan

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property ReportManParent() As clReportMan
        Get
            Return Me.cReportManParent
        End Get
        Protected Set(ByVal value As clReportMan)
            Me.cReportManParent = value
        End Set
    End Property

    ''' <summary>
    ''' True after a successful Init; guards RefreshReport and makes later Init calls refresh
    ''' instead of rebinding.
    ''' </summary>
    Private boInit As Boolean = False

#End Region

#Region " Methods "

    ''' <summary> 
    ''' Inizializza il Report...set data source and so on...
    ''' </summary>
    Public Function Init(ByVal rptInternalNEW As ReportClass) As Boolean

        ' Init runs only once; after success any further call ignores its argument, refreshes the
        ' already bound report and returns True.
        If (Me.boInit = False) Then 'Inizzializzo solo se non l'ho già fatto.

            ' A Nothing argument skips everything and returns False without touching state.
            Try

                'Se ho un return value effettivo...
                If (rptInternalNEW IsNot Nothing) Then

                    'Aggiorna le proprietà di report.
                    Me.ReportTitle = rptInternalNEW.SummaryInfo.ReportTitle
                    ' Comments must be read before SplitComments, and the map must exist before
                    ' the Me("en")/Me("it") lookups below.
                    Me.ReportComments = rptInternalNEW.SummaryInfo.ReportComments

                    dicReportTitleLocale = CType(Framework.UI.Reports.absReportMan.SplitComments(Me.ReportComments), Dictionary(Of String, String))

                    If (String.IsNullOrEmpty(Me.DefaultFileName)) Then
                        ' The localisation code is compared in lower case, so "EN" selects the
                        ' English title; every other language falls back to the Italian entry, and
                        ' a missing entry falls back to ReportTitle.
                        Me.DefaultFileName = If((BaseApp.Localisation.ToLowerInvariant() = "en"), Me("en"), Me("it"))
                    End If

                    ' The report's own summary title is overwritten with the file name, while
                    ' ReportTitle keeps the original value captured above.
                    rptInternalNEW.SummaryInfo.ReportTitle = Me.DefaultFileName

                    'Cambio nell'arredamento.
                    Me.priCambiamiLaDiscoteca(Me.crPreview.Controls)

                    'Carica Crystal.
                    Me.crPreview.ReportSource = rptInternalNEW

                    ' Runs after the report is bound, because the tab control it restyles is
                    ' expected inside the viewer at that point.
                    priLevamiMainReportDallePalleGrazie()

                    Me.boInit = True

                End If

            Catch ex As Exception

                ' On any failure the control stays uninitialised, the error is logged and exposed
                ' through LastException, which can raise ExceptionThrown.
                Me.boInit = False
                BaseApp.Current.GlobalLogger.Append("Report", ex)

                Me.LastException = ex

            Finally

                ' rptInternal is replaced only on success, so a failed Init leaves any previously
                ' stored report in place.
                If (Me.boInit) Then
                    Me.rptInternal = rptInternalNEW
                Else
                    'Non metto neanche a Nothing rptInternal cosi' la finestra continua 
                    'a vedere l'ultimo indieto quindi solo in primo caricamento 
                    'se ci sono problemi dimostra la documentazione cosi' com'. 
                    'Così' puè vedere il resto in caso di errore silente...
                End If

            End Try

        Else
            ' Already initialised: the new report argument is ignored and the current one is
            ' re-queried and redrawn.
            RefreshReport()
        End If

        Return boInit

    End Function

    ''' <summary>
    ''' Does nothing before a successful Init or without a stored report.
    ''' </summary>
    Public Sub RefreshReport() 'Indiscriminatamente, sempre...
        If Me.boInit Then
            If (Me.rptInternal IsNot Nothing) Then

                ' Reports that implement IReportWithExtendedFunctions may run their own query
                ' before the viewer refreshes.
                Dim cReportHelper As IReportWithExtendedFunctions = TryCast(Me.rptInternal, IReportWithExtendedFunctions)

                Dim eRSFPrimaria As enReportExtendedFunctionType
                If cReportHelper IsNot Nothing Then eRSFPrimaria = cReportHelper.SupportedFunctions

                'Nella vecchia funzionea aggiornava anche il numero di pagine
                'e guarda caso il vecchio era sottointeso anche se fatto cazzo...

                If cReportHelper IsNot Nothing AndAlso cReportHelper.SupportedFunctions.HasFlag(enReportExtendedFunctionType.QueryGenerator) Then
                    ' Runs only when the QueryGenerator flag is among the supported functions, and
                    ' always before the selection formula and rebinding below.
                    cReportHelper.ExecuteQuery()
                End If


                ' An empty parent formula leaves the report's existing selection formula
                ' unchanged.
                If (Not String.IsNullOrEmpty(Me.ReportManParent.RecordSelectionFormula)) Then

                    If (String.IsNullOrEmpty(Me.ReportManParent.RecordSelectionFormulaDefault)) Then
                        Me.rptInternal.RecordSelectionFormula = Me.ReportManParent.RecordSelectionFormula
                    Else
                        ' Example: default "{T.Active} = 1" and formula "{T.Year} > 2000" give "
                        ' {T.Active} = 1 AND ( {T.Year} > 2000 ) ", so the user filter is
                        ' parenthesised and can never loosen the default.
                        Me.rptInternal.RecordSelectionFormula = String.Format(" {0} AND ( {1} ) ", Me.ReportManParent.RecordSelectionFormulaDefault, Me.ReportManParent.RecordSelectionFormula)
                    End If

                End If


                ' Rebinding the source before RefreshReport makes the viewer pick up the new
                ' formula and the freshly executed query.
                Me.crPreview.ReportSource = Me.rptInternal
                Me.crPreview.RefreshReport()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Both settings are stored as given; exceptions raised while assigning them are logged and
    ''' swallowed.
    ''' </summary>
    Public Sub SetPrinterSettings(ByRef prnSettingsNEW As PrinterSettings, ByRef prnPageSettingsNEW As PageSettings)

        Try

            Me.prnSettings = prnSettingsNEW
            Me.prnPageSettings = prnPageSettingsNEW

            If ((Me.prnSettings IsNot Nothing) And (Me.prnPageSettings IsNot Nothing)) Then
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Report", ex) 'Inghiotto le eccezioni ma quelle che avvengono solo nella impostazione..
        End Try

    End Sub

    Private Sub priLevamiMainReportDallePalleGrazie()
        Try
            'Prendili per le palle....if crPreview.Controls(0) RIFORMULATO..I giochi finiti...o quasi...

#Region " Levigo il culetto a mio figlio "

            ' Assumes the viewer's first child's first child is a TabControl; if the cast fails,
            ' the exception is logged and the viewer is left as is.
            Dim TabControl As TabControl = CType(Me.crPreview.Controls(0).Controls(0), TabControl)
            ' A zero-width, one-pixel-high fixed item size with button appearance collapses the
            ' tab headers, leaving only the page content visible.
            TabControl.ItemSize = New Size(0, 1)
            TabControl.SizeMode = TabSizeMode.Fixed
            TabControl.Appearance = TabAppearance.Buttons

#End Region

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Report", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first search through the control tree that restyles only the first ProgressButton it
    ''' finds; it returns True once one is found so every recursion level stops.
    ''' </summary>
    Private Function priCambiamiLaDiscoteca(ByVal colCtrls As Control.ControlCollection) As Boolean

        Dim boRes As Boolean = False 'Not Cambiato.

        Try
            For Each oCtrl As Control In colCtrls

                If (TypeOf (oCtrl) Is ProgressButton) Then

                    'Provo a capire...
                    Dim btCtrl As ProgressButton = CType(oCtrl, ProgressButton) 'In potenza qui ci stà tutto il controllo...

                    'qui dentro che devo fare lo decido io ho tutto e ci metto dentro quello che mi pare.

                    'Cambio look....
                    btCtrl.FlatStyle = FlatStyle.Flat

                    ' Background and border share the same colour and the border size is zero, so
                    ' the flat button shows no visible edge.
                    btCtrl.BackColor = Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
                    btCtrl.ForeColor = SystemColors.Window
                    btCtrl.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
                    btCtrl.FlatAppearance.BorderColor = Color.FromArgb(CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(169, Byte), Integer))
                    btCtrl.FlatAppearance.BorderSize = 0

                    ' BarberBar is read at this moment, so it must be set before Init for the
                    ' button to get the animation image.
                    btCtrl.AnimationImage = Me.BarberBar

                    boRes = True 'Done.
                    Exit For

                Else

                    If (oCtrl.Controls.Count > 0) Then

                        ' A True result from a nested container ends this level's loop too, which
                        ' stops the search across the whole tree.
                        boRes = Me.priCambiamiLaDiscoteca(oCtrl.Controls) 'Call Recursion

                        'Se il messaggio lo ha ricevuto, smetto di giocare..non ha senso andare oltre....per quella volta.
                        If (boRes) Then
                            Exit For
                        End If

                    End If

                End If

            Next

        Catch ex As Exception
            ' An exception part-way through is logged and whatever was found so far is returned,
            ' False if nothing was restyled.
            BaseApp.Current.GlobalLogger.Append("Report", ex)
        End Try

        Return boRes

    End Function

    ''' <summary>
    ''' Walks the whole control tree recursively; exceptions are logged.
    ''' </summary>
    Private Sub priGuardaCosaContiene(ByVal colCtrls As Control.ControlCollection)
        Try
            For Each oCtrl As Control In colCtrls

                If (oCtrl.Controls.Count > 0) Then
                    Me.priGuardaCosaContiene(oCtrl.Controls)
                End If

            Next
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Report", ex)
        End Try
    End Sub

    Private Sub tbrExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbrExport.Click
        Me.ExportReport()
    End Sub

    Public Sub ExportReport()

        ' Export and print are both gated on the owner's CanPrint; when it is False the button
        ' click does nothing.
        If (Me.cReportManParent.CanPrint) Then
            Me.crPreview.ExportReport()
        End If

    End Sub

    Private Sub tbrPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbrPrint.Click
        Me.PrintReport()
    End Sub

    Public Sub PrintReport()

        If (Me.cReportManParent.CanPrint) Then
            Me.crPreview.PrintReport()
        End If

    End Sub

    Private Sub tbrFirstPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbrFirstPage.Click
        Me.ShowFirstPage()
    End Sub

    Public Sub ShowFirstPage()
        Me.crPreview.ShowFirstPage()
    End Sub

    Private Sub tbrPrevPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbrPrevPage.Click
        Me.ShowPreviousPage()
    End Sub

    Public Sub ShowPreviousPage()
        Me.crPreview.ShowPreviousPage()
    End Sub

    Private Sub tbrNextPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbrNextPage.Click
        Me.ShowNextPage()
    End Sub

    Public Sub ShowNextPage()
        Me.crPreview.ShowNextPage()
    End Sub

    Private Sub tbrLastPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbrLastPage.Click
        Me.ShowLastPage()
    End Sub

    Public Sub ShowLastPage()
        Me.crPreview.ShowLastPage()
    End Sub

    ''' <summary>
    ''' One handler serves every zoom menu item and the split button; each item's Tag holds its zoom
    ''' level.
    ''' </summary>
    Private Sub tbrZoom_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuZoom25.Click, mnuZoom50.Click, mnuZoom75.Click, mnuZoom100.Click, mnuZoom150.Click, mnuZoom200.Click, mnuZoom300.Click, mnuZoom400.Click, mnuZoomWhole.Click, mnuZoomWidth.Click, tbrZoom.ButtonClick

        Const clDefaultZoomLevel As Integer = 100
        Dim oItem As ToolStripDropDownItem
        Dim iZoomLevel As Integer = clDefaultZoomLevel

        Try
            oItem = CType(sender, ToolStripDropDownItem)

            ' Example: Tag "75" zooms to 75; a non-numeric Tag, such as on the button face itself,
            ' keeps the default of 100.
            If (IsNumeric(oItem.Tag)) Then
                iZoomLevel = CType(oItem.Tag, Integer)
            End If

            ' A sender that is not a ToolStripDropDownItem makes the cast throw; the exception is
            ' logged and the zoom is unchanged.
            Me.Zoom(iZoomLevel)

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub

    Public Sub Zoom(ByVal iZoomLevel As Integer)
        Me.crPreview.Zoom(iZoomLevel)
    End Sub

    ''' <summary>
    ''' The viewer's errors are logged and marked handled, so the viewer does not report them
    ''' itself.
    ''' </summary>
    Private Sub crPreview_Error(ByVal source As Object, ByVal e As CrystalDecisions.Windows.Forms.ExceptionEventArgs) Handles crPreview.Error
        BaseApp.Current.GlobalLogger.Append(e.Exception)
        e.Handled = True
    End Sub

    Private Sub tbrRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbrRefresh.Click
        Me.RefreshReport()
    End Sub

#End Region

#Region " Constructors "

    Public Sub New(ByRef cReportManParentNEW As clReportMan)

        ' The owner is stored before InitializeComponent, so it is available to anything run
        ' during component setup.
        Me.cReportManParent = cReportManParentNEW

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If (Not BaseApp.DesignMode) Then
            ' Theming and the border change are skipped in design mode; the theme is applied only
            ' when a theme manager exists.
            If (BaseApp.Current.ThemeMan IsNot Nothing) Then
                BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            End If

            Me.crPreview.BorderStyle = BorderStyle.None

        End If

    End Sub

#End Region

#Region " IAppWinStyleWithGadgets "
    ''' <summary>
    ''' Image supplied through IAppWinStyleWithGadgets and used as the progress button's animation
    ''' during Init.
    ''' </summary>
    Private picBarberBar As Image = Nothing

    ReadOnly Property TitleControls() As System.Windows.Forms.Control() Implements Jallavik.Framework.App.IAppWinStyleWithGadgets.TitleControls
        Get
            ' This control contributes no title controls to the hosting window.
            Return Nothing
        End Get
    End Property

    Property BarberBar() As System.Drawing.Image Implements Jallavik.Framework.App.IAppWinStyleWithGadgets.BarberBar
        Get
            Return Me.picBarberBar
        End Get
        Set(ByVal value As System.Drawing.Image)
            Me.picBarberBar = value
        End Set
    End Property
#End Region

End Class
