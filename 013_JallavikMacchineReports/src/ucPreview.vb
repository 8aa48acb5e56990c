' Hosts a Crystal Reports viewer (crPreview) with its own toolbar, binding one report through Init
' and exposing navigation, zoom, export and print as public methods that the toolbar handlers
' call. Init reads the report's summary title and comments, derives a localised title and a file
' name, restyles the viewer's progress button, sets the report source and then shrinks the
' viewer's tab strip. A successful Init sets boInit, after which further Init calls only refresh
' the current report. Failures are logged and published through LastException, which raises
' ExceptionThrown. Export and print run only when the owning clReportMan allows it.
Imports System.Drawing.Printing
Imports System.IO
Imports uct = Jallavik.Framework.UserControls.Toolbar
Imports uc = Jallavik.Framework.UserControls.Common
Imports lex = Jallavik.Framework.Localise.Exceptions
Imports lc = Jallavik.Framework.Localise.Common
Imports ui = Jallavik.Framework.UI

Imports Jallavik.Framework.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UserControls.FormHelpers
Imports Jallavik.Framework.UI.Reports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows.Forms

Imports Jallavik.Macchine
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Strings

Public Class ucPreview
  Implements IAppWinStyleWithGadgets

#Region "Events"

  ''' <summary>
  ''' Handlers are kept in the component's shared Events list under the key "ExceptionThrown", so
  ''' adding merges with any delegate already stored there and raising invokes every attached
  ''' handler in order.
  ''' </summary>
  Public Custom Event ExceptionThrown As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs)
    AddHandler(ByVal value As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
      Dim dlgHandler As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = CType(Me.Events("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
      If dlgHandler Is Nothing Then
        Me.Events.AddHandler("ExceptionThrown", value)
      Else
        Me.Events("ExceptionThrown") = CType(System.Delegate.Combine(dlgHandler, value), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
      End If
    End AddHandler
    RemoveHandler(ByVal value As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
      Dim dlgHandler As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = CType(Me.Events("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
      If dlgHandler Is Nothing Then
        ' With nothing stored under the key, the remove is passed straight to the list.
        Me.Events.RemoveHandler("ExceptionThrown", value)
      Else
        Me.Events("ExceptionThrown") = CType(System.Delegate.Remove(dlgHandler, value), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
      End If
    End RemoveHandler
    RaiseEvent(ByVal sender As Object, ByVal e As ExceptionThrownEventArgs)
      Dim dlgHandler As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = CType(Me.Events("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
      ' With no subscribers the raise does nothing.
      If Not dlgHandler Is Nothing Then
        dlgHandler.Invoke(sender, e)
      End If
    End RaiseEvent
  End Event

  ''' <summary>
  ''' Raises EndJob only when at least one handler is stored under the "EndJob" key.
  ''' </summary>
  Protected Sub OnEndJob()
    If Not Events("EndJob") Is Nothing Then
      RaiseEvent EndJob(Me, EventArgs.Empty)
    End If
  End Sub

  ''' <summary>
  ''' Stored the same way as ExceptionThrown, under the key "EndJob" in the component's Events list.
  ''' </summary>
  Public Custom Event EndJob As EventHandler(Of EventArgs)
    AddHandler(ByVal value As EventHandler(Of EventArgs))
      Dim dlgHandler As EventHandler(Of EventArgs) = CType(Me.Events("EndJob"), EventHandler(Of EventArgs))
      If dlgHandler Is Nothing Then
        Me.Events.AddHandler("EndJob", value)
      Else
        Me.Events("EndJob") = CType(System.Delegate.Combine(dlgHandler, value), EventHandler(Of EventArgs))
      End If
    End AddHandler
    RemoveHandler(ByVal value As EventHandler(Of EventArgs))
      Dim dlgHandler As EventHandler(Of EventArgs) = CType(Me.Events("EndJob"), EventHandler(Of EventArgs))
      If dlgHandler Is Nothing Then
        Me.Events.RemoveHandler("EndJob", value)
      Else
        Me.Events("EndJob") = CType(System.Delegate.Remove(dlgHandler, value), EventHandler(Of EventArgs))
      End If
    End RemoveHandler
    RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
      Dim dlgHandler As EventHandler(Of EventArgs) = CType(Me.Events("EndJob"), EventHandler(Of EventArgs))
      If Not dlgHandler Is Nothing Then
        dlgHandler.Invoke(sender, e)
      End If
    End RaiseEvent
  End Event

#End Region

#Region "Construction and Destruction"

  ''' <summary>
  ''' The parent manager is stored before InitializeComponent, so it is already set before any
  ''' designer-created control exists; ExportReport and PrintReport depend on it.
  ''' </summary>
  Public Sub New(ByRef cReportManParentNEW As clReportMan)
    MyBase.New()
    Me.cReportManParent = cReportManParentNEW

    Me.InitializeComponent()

    ' Theming and the border change happen only at run time, and the theme is applied only when
    ' the application has a theme manager.
    If Not BaseApp.DesignMode Then
      If Not BaseApp.Current.ThemeMan Is Nothing Then
        BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
      End If

      crPreview.BorderStyle = System.Windows.Forms.BorderStyle.None

    End If

  End Sub

#End Region

#Region "Variables"

  ''' <summary>
  ''' Holds the latest failure from Init; it is set through LastException so that subscribers are
  ''' notified.
  ''' </summary>
  Private exLastException As Exception = Nothing
  Private prnSettings As System.Drawing.Printing.PrinterSettings = Nothing
  Private prnPageSettings As System.Drawing.Printing.PageSettings = Nothing
  ''' <summary>
  ''' Set only after a successful Init, so it stays Nothing while the control has no bound report.
  ''' </summary>
  Private rptSelectedReport As ReportDocument = Nothing
  Private sReportTitle As String = String.Empty
  ''' <summary>
  ''' Map from locale key to title, built from the report comments; Nothing until Init runs.
  ''' </summary>
  Private dicReportTitleLocale As Dictionary(Of String, String) = Nothing
  Private sReportComments As String = String.Empty
  ''' <summary>
  ''' Starts False, so setting ShowTree to False before any change leaves the viewer's panel as the
  ''' designer left it.
  ''' </summary>
  Private boShowTree As Boolean = False
  ''' <summary>
  ''' When empty at Init time, it is filled from the localised title; a value set before Init is
  ''' kept as given.
  ''' </summary>
  Private sDefaultFileName As String = String.Empty
  Private cReportManParent As clReportMan
  ''' <summary>
  ''' Becomes True only when Init completes without an exception; it gates RefreshReport and turns
  ''' later Init calls into refreshes.
  ''' </summary>
  Private boInit As Boolean = False
  Private picBarberBar As Image = Nothing

#End Region

#Region "Properties"

  <ComponentModel.Browsable(False)> _
  <ComponentModel.Localizable(False)> _
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public Overridable Property SelectedReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument
    Get
      Return rptSelectedReport
    End Get
    Friend Set(ByVal value As CrystalDecisions.CrystalReports.Engine.ReportDocument)
      rptSelectedReport = value
    End Set
  End Property


  ''' <summary>
  ''' Setting a non-null exception raises ExceptionThrown if anyone is subscribed; setting Nothing
  ''' only clears the field.
  ''' </summary>
  <ComponentModel.Browsable(False)> _
  <ComponentModel.Localizable(False)> _
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public Overridable Property LastException() As Exception
    Get
      Return exLastException
    End Get
    Set(ByVal value As Exception)
      exLastException = value
      If Not value Is Nothing Then
        If Not Events("ExceptionThrown") Is Nothing Then
          RaiseEvent ExceptionThrown(Me, New ExceptionThrownEventArgs(exLastException))
        End If
      End If
    End Set
  End Property

  <ComponentModel.Browsable(False)> _
  <ComponentModel.Localizable(False)> _
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public Overridable Property ReportTitle() As String
    Get
      Return sReportTitle
    End Get
    Protected Set(ByVal value As String)
      sReportTitle = value
    End Set
  End Property

  ''' <summary>
  ''' Falls back to ReportTitle when no locale map exists or the key is absent, so for example
  ''' ReportTitleLocale("en") on a report without a matching entry returns the plain summary title.
  ''' </summary>
  <ComponentModel.Browsable(False)> _
  <ComponentModel.Localizable(False)> _
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Default Public Overridable ReadOnly Property ReportTitleLocale(ByVal sLocale As String) As String
    Get
      If Not dicReportTitleLocale Is Nothing Then
        Dim sTitle As String = String.Empty
        If Not dicReportTitleLocale.TryGetValue(sLocale, sTitle) Then
          Return ReportTitle
        Else
          Return sTitle
        End If
      Else
        Return ReportTitle
      End If
    End Get
  End Property

  <ComponentModel.Browsable(False)> _
  <ComponentModel.Localizable(False)> _
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public Overridable Property ReportComments() As String
    Get
      Return sReportComments
    End Get
    Protected Set(ByVal value As String)
      sReportComments = value
    End Set
  End Property

  ''' <summary>
  ''' Maps straight onto the toolbar's visibility and stores no state of its own.
  ''' </summary>
  <ComponentModel.Browsable(False)> _
  <ComponentModel.Localizable(False)> _
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public Overridable Property DisplayToolbar() As Boolean
    Get
      Return barReport.Visible
    End Get
    Set(ByVal value As Boolean)
      barReport.Visible = value
    End Set
  End Property

  <ComponentModel.Browsable(False)> _
  <ComponentModel.Localizable(False)> _
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public Overridable Property ShowTree() As Boolean
    Get
      Return boShowTree
    End Get
    Set(ByVal value As Boolean)
      ' The viewer is touched only when the value changes: True shows the group tree panel and
      ' False hides the tool panel.
      If boShowTree <> value Then
        boShowTree = value
        If boShowTree Then
          crPreview.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.GroupTree
        Else
          crPreview.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
        End If
      End If
    End Set
  End Property

  <ComponentModel.Browsable(False)> _
  <ComponentModel.Localizable(False)> _
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public Overridable Property DefaultFileName() As String
    Get
      Return sDefaultFileName
    End Get
    Set(ByVal value As String)
      sDefaultFileName = value
    End Set
  End Property

  <ComponentModel.Browsable(False)> _
  <ComponentModel.Localizable(False)> _
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public Overridable Property ReportManParent() As clReportMan
    Get
      Return cReportManParent
    End Get
    Protected Set(ByVal value As clReportMan)
      cReportManParent = value
    End Set
  End Property

  ''' <summary>
  ''' On the first call it binds the report and returns True on success; after success, any call
  ''' just refreshes the current report and returns True, ignoring the argument. A Nothing argument
  ''' on the first call leaves boInit False and returns False.
  ''' </summary>
  Public Function Init(ByVal rptInternalNEW As CrystalDecisions.CrystalReports.Engine.ReportClass) As Boolean
    If Not boInit Then
      Try
        If Not rptInternalNEW Is Nothing Then
          Me.ReportTitle = rptInternalNEW.SummaryInfo.ReportTitle
          Me.ReportComments = rptInternalNEW.SummaryInfo.ReportComments
          ' The comments are parsed into the locale map that ReportTitleLocale reads.
          dicReportTitleLocale = absReportMan.SplitComments(Me.ReportComments)
          If String.IsNullOrEmpty(Me.DefaultFileName) Then
            ' Picks the "en" title when the application localisation is "en" in any case, and
            ' otherwise the "it" title; either one falls back to the summary title.
            Dim sTitle As String = If(BaseApp.Localisation.ToLowerInvariant = "en", Me.ReportTitleLocale("en"), Me.ReportTitleLocale("it"))

            ' Splits on every character that is invalid in a file name and rejoins with "-", so
            ' "Sales/Q1" becomes "Sales-Q1" and two adjacent invalid characters leave two dashes.
            Me.DefaultFileName = String.Join("-", sTitle.Split(System.IO.Path.GetInvalidFileNameChars))
          End If
          ' Overwrites the report's own summary title with the file name; the original title stays
          ' available through ReportTitle.
          rptInternalNEW.SummaryInfo.ReportTitle = Me.DefaultFileName
          ' Restyles the viewer's progress button before the source is set, using whatever
          ' BarberBar holds at this moment.
          priCambiamiLaDiscoteca(Me.crPreview.Controls)
          Me.crPreview.ReportSource = rptInternalNEW
          ' Runs after the report source is assigned.
          priLevamiMainReportDallePalleGrazie()
          Me.boInit = True
        End If
      Catch ex As Exception
        ' Any failure leaves the control uninitialised, logs the exception and notifies
        ' ExceptionThrown subscribers through LastException.
        Me.boInit = False
        BaseApp.Current.GlobalLogger.[Append]("Report", ex)
        Me.LastException = ex
      Finally
        ' SelectedReport is assigned only when the bind succeeded, so a failed Init leaves the
        ' previous value in place.
        If Me.boInit Then
          Me.SelectedReport = rptInternalNEW
        End If
      End Try

    Else
      Me.RefreshReport()
    End If
    Return Me.boInit
  End Function


  ''' <summary>
  ''' Same steps as the ReportClass overload, except that a Nothing argument on the first call is
  ''' replaced by a new empty ReportDocument and bound through a recursive call, whose result
  ''' becomes the return value.
  ''' </summary>
  Public Function Init(ByVal rptInternalNEW As CrystalDecisions.CrystalReports.Engine.ReportDocument) As Boolean
    If Not boInit Then
      If Not rptInternalNEW Is Nothing Then
        Try
          Me.ReportTitle = rptInternalNEW.SummaryInfo.ReportTitle
          Me.ReportComments = rptInternalNEW.SummaryInfo.ReportComments
          dicReportTitleLocale = absReportMan.SplitComments(Me.ReportComments)
          If String.IsNullOrEmpty(Me.DefaultFileName) Then
            Dim sTitle As String = If(BaseApp.Localisation.ToLowerInvariant = "en", Me.ReportTitleLocale("en"), Me.ReportTitleLocale("it"))

            Me.DefaultFileName = String.Join("-", sTitle.Split(System.IO.Path.GetInvalidFileNameChars))
          End If
          rptInternalNEW.SummaryInfo.ReportTitle = Me.DefaultFileName
          priCambiamiLaDiscoteca(Me.crPreview.Controls)
          Me.crPreview.ReportSource = rptInternalNEW

          priLevamiMainReportDallePalleGrazie()
          Me.boInit = True
        Catch ex As Exception
          Me.boInit = False
          BaseApp.Current.GlobalLogger.[Append]("Report", ex)
          Me.LastException = ex
        Finally
          If Me.boInit Then
            Me.SelectedReport = rptInternalNEW
          End If
        End Try
      Else
        rptInternalNEW = New ReportDocument
        Me.Init(rptInternalNEW)
      End If
    Else
      Me.RefreshReport()
    End If
    Return Me.boInit
  End Function

  ''' <summary>
  ''' Does nothing until a report has been bound successfully.
  ''' </summary>
  Public Sub RefreshReport()
    If Me.boInit Then
      Me.crPreview.RefreshReport()
    End If
  End Sub

  Public Sub SetPrinterSettings(ByRef prnSettingsNEW As System.Drawing.Printing.PrinterSettings, ByRef prnPageSettingsNEW As System.Drawing.Printing.PageSettings)
    Try
      prnSettings = prnSettingsNEW
      prnPageSettings = prnPageSettingsNEW
      If Not prnSettings Is Nothing And Not prnPageSettings Is Nothing Then
      End If
    Catch ex As Exception
      BaseApp.Current.GlobalLogger.[Append]("Report", ex)
    End Try
  End Sub

#End Region

#Region "Crystal Report Hack/Reports"

  ''' <summary>
  ''' Reaches the tab control positionally, as the first child of the viewer's first child;
  ''' fixed-size tabs of width 0 and height 1 drawn as buttons collapse the tab strip. If the
  ''' viewer's layout differs, the cast fails, the error is logged and the preview is left as it is.
  ''' </summary>
  Private Sub priLevamiMainReportDallePalleGrazie()
    Try
      Dim tabRDummy As TabControl = DirectCast(Me.crPreview.Controls(0).Controls(0), TabControl)
      tabRDummy.ItemSize = New System.Drawing.Size(0, 1)
      tabRDummy.SizeMode = TabSizeMode.Fixed
      tabRDummy.Appearance = TabAppearance.Buttons
    Catch ex As Exception
      BaseApp.Current.GlobalLogger.[Append]("Report", ex)
    End Try
  End Sub


  ''' <summary>
  ''' Walks the control tree depth-first and stops scanning the current level at the first
  ''' ProgressButton it meets there, giving that button a flat grey, bold Verdana look.
  ''' </summary>
  Private Function priCambiamiLaDiscoteca(ByVal colCtrls As System.Windows.Forms.Control.ControlCollection) As Boolean
    Dim boResult As Boolean = False
    Try

      Dim CtrDummy As System.Windows.Forms.Control
      For Each CtrDummy In colCtrls

        If TypeOf CtrDummy Is CrystalDecisions.Windows.Forms.ProgressButton Then
          Dim Btn As CrystalDecisions.Windows.Forms.ProgressButton = CType(CtrDummy, CrystalDecisions.Windows.Forms.ProgressButton)

          Btn.FlatStyle = System.Windows.Forms.FlatStyle.Flat

          Btn.BackColor = Color.FromArgb(169, 169, 169)
          Btn.ForeColor = SystemColors.Window
          Btn.Font = New Font("Verdana", 8.0F, FontStyle.Bold)

          Btn.FlatAppearance.BorderColor = Color.FromArgb(169, 169, 169)
          Btn.FlatAppearance.BorderSize = 0

          ' Crystal lavora sulle immagini interne del ProgressButton,
          ' devo quindi sovrascrivere l'immagine dell'animazione.
          Btn.AnimationImage = Me.BarberBar

          boResult = True
          Exit For
        End If

        ' Containers are searched recursively, so a button nested at any depth can be found.
        If CtrDummy.Controls.Count > 0 Then
          boResult = priCambiamiLaDiscoteca(CtrDummy.Controls)
        End If

      Next
    Catch ex As Exception
      BaseApp.Current.GlobalLogger.[Append]("Report", ex)
    End Try
    Return boResult
  End Function


  Private Sub priGuardaCosaContiene(ByVal colCtrls As System.Windows.Forms.Control.ControlCollection)
    Try
      Dim CtrDummy As System.Windows.Forms.Control
      For Each CtrDummy In colCtrls
        If CtrDummy.Controls.Count > 0 Then
          priGuardaCosaContiene(CtrDummy.Controls)
        End If
      Next
    Catch ex As Exception
      BaseApp.Current.GlobalLogger.[Append]("Report", ex)
    End Try
  End Sub

#End Region

#Region "Event"

  Private Sub tbrExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbrExport.Click
    Me.ExportReport()
  End Sub

  Private Sub tbrPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbrPrint.Click
    Me.PrintReport()
  End Sub

  Private Sub tbrFirstPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbrFirstPage.Click
    Me.ShowFirstPage()
  End Sub

  Private Sub tbrPrevPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbrPrevPage.Click
    Me.ShowPreviousPage()
  End Sub

  Private Sub tbrNextPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbrNextPage.Click
    Me.ShowNextPage()
  End Sub

  Private Sub tbrLastPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbrLastPage.Click
    Me.ShowLastPage()
  End Sub

  ''' <summary>
  ''' All zoom menu items and the split button share this handler: a numeric Tag becomes the zoom
  ''' level, so a Tag of 75 gives Zoom(75), while a sender without a numeric Tag falls back to 100.
  ''' </summary>
  Private Sub tbrZoom_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbrZoom.ButtonClick, mnuZoom25.Click, mnuZoom50.Click, mnuZoom75.Click, mnuZoom100.Click, mnuZoom150.Click, mnuZoom200.Click, _
      mnuZoom300.Click, mnuZoom400.Click, mnuZoomWhole.Click, mnuZoomWidth.Click
    Dim iZoom As Integer = 100
    Try
      ' A sender that is not a ToolStripDropDownItem throws here; the exception is logged and the
      ' zoom is left unchanged.
      Dim mnuDummy As System.Windows.Forms.ToolStripDropDownItem = DirectCast(sender, System.Windows.Forms.ToolStripDropDownItem)
      If IsNumeric(mnuDummy.Tag) Then
        iZoom = CType(mnuDummy.Tag, Integer)
      End If
      Me.Zoom(iZoom)
    Catch ex As Exception
      BaseApp.Current.GlobalLogger.[Append](ex)
    End Try
  End Sub

  Private Sub buTree_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buTree.Click
    ' Goes through the ShowTree setter, so the viewer's tool panel is switched each time the
    ' button is clicked.
    Me.ShowTree = Not Me.ShowTree
  End Sub

#End Region

#Region "Esportazione del Report"

  ''' <summary>
  ''' Needs the parent manager passed to the constructor; when CanPrint returns False the call
  ''' silently does nothing.
  ''' </summary>
  Public Sub ExportReport()

    If Me.ReportManParent.CanPrint() Then
      Me.crPreview.ExportReport()
    End If

  End Sub

  ''' <summary>
  ''' Gated by the same CanPrint check as ExportReport.
  ''' </summary>
  Public Sub PrintReport()

    If Me.ReportManParent.CanPrint() Then
      Me.crPreview.PrintReport()
    End If


  End Sub

#End Region

#Region "Navigation"

  Public Sub ShowFirstPage()
    Me.crPreview.ShowFirstPage()
  End Sub

  Public Sub ShowPreviousPage()
    Me.crPreview.ShowPreviousPage()
  End Sub

  Public Sub ShowNextPage()
    Me.crPreview.ShowNextPage()
  End Sub

  Public Sub ShowLastPage()
    Me.crPreview.ShowLastPage()
  End Sub

#End Region

#Region "View"

  ''' <summary>
  ''' The level is passed unchanged to the viewer.
  ''' </summary>
  Public Sub Zoom(ByVal iZoomLevel As Integer)
    Me.crPreview.Zoom(iZoomLevel)
  End Sub

#End Region

#Region "Crystal Reports Error handler"

  ''' <summary>
  ''' Viewer errors go only to the global log; setting Handled stops the viewer from handling the
  ''' error itself, and LastException is not set.
  ''' </summary>
  Private Sub crPreview_Error(ByVal source As Object, ByVal e As CrystalDecisions.Windows.Forms.ExceptionEventArgs) Handles crPreview.Error
    BaseApp.Current.GlobalLogger.[Append](e.Exception)
    e.Handled = True
  End Sub

#End Region

#Region "IAppWinStyleWithGadgets Members"

  ''' <summary>
  ''' Contributes no title-bar controls.
  ''' </summary>
  Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() Implements IAppWinStyleWithGadgets.TitleControls
    Get
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Supplies the animation image given to the viewer's progress button during Init, so it must be
  ''' set before Init for the button to use it.
  ''' </summary>
  Public Property BarberBar() As Image Implements IAppWinStyleWithGadgets.BarberBar
    Get
      Return Me.picBarberBar
    End Get
    Set(ByVal value As Image)
      Me.picBarberBar = value
    End Set
  End Property

#End Region


End Class
