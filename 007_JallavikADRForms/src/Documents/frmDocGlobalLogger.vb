' Shows the events the application's global logger records from the moment the window opens, lets
' the user filter them by area and minimal severity, lists fraImportExportLog sessions in a grid
' and previews a report over the latest stored events. proInitControls fills the severity list and
' calls InitializeLoggerDumper, which builds a clGlobalLoggerSaverExtended on the global logger;
' each new entry comes back through cGlobalLoggerSaver_CustomLogEventTriggered into txtLog, which
' DumpContent returns. The MinimalSeverity and TargetArea setters push the filter into that saver,
' so they need it to exist and must not run after FormClosed has disposed it. After each sync a
' report manager is created whose data handler fills a dataset from Context, and
' PrintPreviewControl builds the preview once and afterwards only refreshes it.
Imports Jallavik.ADR.Core
Imports Jallavik.ADR.Core.Layout
Imports Jallavik.ADR.Core.UI.Grid
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.FormManager.Forms
Imports Jallavik.Framework.UI.List.Events
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Events

Namespace Documents
<CALVIVANWindowAttribute("fraImportExportLog.doc", False)> _
Public Class frmDocGlobalLogger
  Implements ISupportsEdit
  Implements IGlobalLoggerDumper
  Implements IAppWinStyle

#Region " Costanti "

#End Region

#Region " Eventi "


#End Region

#Region " Variabili "

  ''' <summary>
  ''' Owned by this window: created in InitializeLoggerDumper, disposed and cleared on FormClosed,
  ''' so it is Nothing before initialisation and after closing.
  ''' </summary>
  Private cGlobalLoggerSaver As clGlobalLoggerSaverExtended
  ''' <summary>
  ''' Starts at the enum's zero value, which proInitControls also uses as the first selected index
  ''' of comSeverity.
  ''' </summary>
  Private byMinimalSeverity As enGlobalLoggerSeverity
  ''' <summary>
  ''' Starts as Nothing; because VB string comparison treats Nothing like "", assigning "" at first
  ''' does not count as a change.
  ''' </summary>
  Private sTargetArea As String

#End Region

#Region " Proprieta' "

  Public Property MinimalSeverity() As enGlobalLoggerSeverity
    Get
      Return byMinimalSeverity
    End Get
    Set(value As enGlobalLoggerSeverity)
      ' Only a real change reaches the saver and writes a log line, so selecting the same entry
      ' again is silent.
      If value <> byMinimalSeverity Then
        byMinimalSeverity = value
        cGlobalLoggerSaver.SetMinimalSeverity = value
        BaseApp.Current.GlobalLogger.AppendLine(TargetArea, value, BaseApp.GetStringFormat("Nuova gravità minima di registrazione: {0:X} - {1}", CType(value, Byte), value.ToString))
        ' Only lowers the global logger's threshold, never raises it: with a global minimum above
        ' the chosen value, events at the chosen level would not reach this saver. Picking a
        ' higher value later leaves the global minimum where it was.
        If value < BaseApp.Current.GlobalLogger.MinimalSeverity Then
          BaseApp.Current.GlobalLogger.MinimalSeverity = value
          BaseApp.Current.GlobalLogger.AppendLine(TargetArea, value, BaseApp.GetStringFormat("Nuova gravità minima per il registro eventi globale: {0:X} - {1}", CType(value, Byte), value.ToString))
        End If
      End If
    End Set
  End Property

  Public Property TargetArea() As String
    Get
      Return sTargetArea
    End Get
    Set(value As String)
      ' A change here both filters the saver and is logged under the new area itself, so the
      ' notice passes the new filter.
      If sTargetArea <> value Then
        sTargetArea = value
        cGlobalLoggerSaver.SetTargetArea = value
        BaseApp.Current.GlobalLogger.AppendLine(value, MinimalSeverity, BaseApp.GetStringFormat("Nuovo filtro per area dell'evento: {0}", value))
      End If
    End Set
  End Property

#End Region

#Region " Metodi "

  ''' <summary>
  ''' Viene anteposto il formato {TargetArea} - {MinimalSeverity}
  ''' </summary>
  Public ReadOnly Property DumpTitle As String Implements IGlobalLoggerDumper.DumpTitle
    Get
      ' Enum ToString gives the member name, e.g. TargetArea "Import" and MinimalSeverity Warning
      ' give "Import - Warning".
      Return String.Format("{0} - {1}", TargetArea, MinimalSeverity)
    End Get
  End Property

  Public ReadOnly Property DumpContent As String Implements IGlobalLoggerDumper.DumpContent
    Get
      ' Holds only what the saver appended since the window opened, not the stored sessions.
      Return txtLog.Text
    End Get
  End Property

  Private Sub frmDocGlobalLogger_FormClosed_LoggerDumper(sender As Object, e As FormClosedEventArgs)

    ' Dispose comes before clearing the field, and the handler removes itself so the cleanup runs
    ' once per window.
    cGlobalLoggerSaver.Dispose()
    cGlobalLoggerSaver = Nothing

    RemoveHandler Me.FormClosed, AddressOf frmDocGlobalLogger_FormClosed_LoggerDumper
  End Sub

  Private Sub cGlobalLoggerSaver_CustomLogEventTriggered(sender As Object, e As EventArgs(Of String))
    ' The saver may raise its event off the UI thread; in that case AppendText is invoked on
    ' txtLog by name through the thread-safe helper instead of being called directly.
    If clThreadSafeCalls.InvokeRequired Then
      BaseApp.Current.ThreadSafeCalls.InvokeSafeMethod1(Me, txtLog, "AppendText", New Object() {e.Value})
    Else
      txtLog.AppendText(e.Value)
    End If
  End Sub

  ''' <summary>
  ''' Writes the introductory lines through the given logger, then, when other listeners are
  ''' registered, appends one dictionary of settings per listener as a single entry. Any exception
  ''' is swallowed, and the result stays False on every path.
  ''' </summary>
  Private Function priGenerateWelcomeMessage(cLogger As clGlobalLogger) As Boolean
    Dim bReturn As Boolean = False
    Try
      cLogger.AppendLine(TargetArea, MinimalSeverity, BaseApp.GetStringFormat("Da questo momento gli eventi di log del software con gravità pari a {0:X} - {1} o superiore saranno intercettati dalla finestra 'Registro Eventi'.",
                                                                   CType(MinimalSeverity, Byte),
                                                                   MinimalSeverity.ToString) _
                                      )
      cLogger.AppendLine(TargetArea, MinimalSeverity, BaseApp.GetString("Tramite il filtro è possibile selezionare un'area o la gravità minima degli eventi."))
      cLogger.AppendLine(TargetArea, MinimalSeverity, BaseApp.GetString("Fai click sul pulsante 'Salva' in qualsiasi momento per salvare il log su un file o sul database."))

      Dim lsInstances As List(Of IGlobalLoggerBaseListener) = cLogger.Listeners
      ' The check asks for more than one listener, and the loop below skips this window's own
      ' saver.
      If lsInstances.Count > 1 Then
        Dim vRecords As New List(Of Object)(lsInstances.Count)
        cLogger.AppendLine(TargetArea, MinimalSeverity, BaseApp.GetString("Sono già attive altre istanze di registrazione degli eventi con le seguenti proprietà:"))

        For Each by As IGlobalLoggerBaseListener In lsInstances
          If by IsNot cGlobalLoggerSaver Then
            ' ApplyFormatMask is False for listeners that are not IGlobalLoggerSimplyListener,
            ' since AndAlso stops before the cast.
            Dim dcDefault As New Dictionary(Of Object, Object) From {
              {"ApplyFormatMask", TypeOf by Is IGlobalLoggerSimplyListener AndAlso DirectCast(by, IGlobalLoggerSimplyListener).ApplyFormatMask},
              {"MinimalSeverity", by.MinimalSeverity},
              {"TargetArea", by.TargetArea}
            }
            ' The two type checks are independent, so a listener that matches both gets both sets
            ' of keys.
            If TypeOf by Is clGlobalLoggerSaver Then
              Dim cGL As clGlobalLoggerSaver = by
              dcDefault.Add("SaverDestination", cGL.SaverDestination)
              dcDefault.Add("SaverMode", cGL.SaverMode)
              dcDefault.Add("CacheLimit", cGL.BufferLimit)
              dcDefault.Add("FileName", cGL.FileName)
            End If
            If TypeOf by Is clGlobalLoggerSaverExtended Then
              Dim cGLE As clGlobalLoggerSaverExtended = by
              dcDefault.Add("CurrentID", cGLE.CurrentID)
              ' The connection string passes through priHidePassword so the listing never shows
              ' the password value.
              dcDefault.Add("ConnectionString", priHidePassword(cGLE.ConnectionMan.MyConnection.ConnectionString))
            End If

            vRecords.Add(dcDefault)
          End If
        Next
        cLogger.Append(TargetArea, MinimalSeverity, vRecords)
      End If

    Catch ex As Exception
      bReturn = False
    End Try

    Return bReturn
  End Function

  ''' <summary>
  ''' Parses the string with DbConnectionStringBuilder, whose key lookup ignores case, and masks
  ''' "Password" or "Pwd" with asterisks; the rebuilt string is returned. Null or empty input comes
  ''' back unchanged, and a string the builder rejects with ArgumentException comes back empty
  ''' rather than raw.
  ''' </summary>
  Private Shared Function priHidePassword(sConnectionString As String) As String
    If String.IsNullOrEmpty(sConnectionString) Then
      Return sConnectionString
    End If
    Try
      Dim cBuilder As New System.Data.Common.DbConnectionStringBuilder()
      cBuilder.ConnectionString = sConnectionString
      For Each sKey As String In New String() {"Password", "Pwd"}
        If cBuilder.ContainsKey(sKey) Then
          cBuilder(sKey) = "*****"
        End If
      Next
      Return cBuilder.ConnectionString
    Catch ex As ArgumentException
      Return String.Empty
    End Try
  End Function

  Private Sub InitializeLoggerDumper()
    Try
      Dim cB As ADR.App.ADRApp = BaseApp.Current
      ' The close handler is attached first so the saver created next is disposed with the window;
      ' on failure it is detached again.
      AddHandler Me.FormClosed, AddressOf frmDocGlobalLogger_FormClosed_LoggerDumper
      cGlobalLoggerSaver = New clGlobalLoggerSaverExtended(BaseApp.Current.GlobalLogger)
      ' With OnNewEntries the saver reacts to each new entry, which the delegate below turns into
      ' text in txtLog.
      cGlobalLoggerSaver.SaverMode = enGlobalLoggerSaverMode.OnNewEntries
      cGlobalLoggerSaver.SetCustomLogEventTriggeredDelegate = AddressOf cGlobalLoggerSaver_CustomLogEventTriggered
      cGlobalLoggerSaver.SessionDate = Now
      ' The welcome lines go through the global logger, the same path every other event takes.
      priGenerateWelcomeMessage(cB.GlobalLogger)
    Catch ex As Exception
      BaseApp.Current.GlobalLogger.Append(ex)
      RemoveHandler Me.FormClosed, AddressOf frmDocGlobalLogger_FormClosed_LoggerDumper
    End Try
  End Sub

#Region "ISupportsEdit"

  Public ReadOnly Property CanCopy As Boolean Implements ISupportsEdit.CanCopy
    Get
      ' Copy and select-all follow the selected page: P1 uses txtLog, P2 uses txtLogSession, any
      ' other page offers nothing.
      If T1.SelectedTab Is P1 Then
        Return Not String.IsNullOrEmpty(txtLog.Text)
      ElseIf T1.SelectedTab Is P2 Then
        Return Not String.IsNullOrEmpty(txtLogSession.Text)
      Else
        Return False
      End If
    End Get
  End Property

  Public ReadOnly Property CanCut As Boolean Implements ISupportsEdit.CanCut
    Get
      Return False
    End Get
  End Property

  Public ReadOnly Property CanDelete As Boolean Implements ISupportsEdit.CanDelete
    Get
      If T1.SelectedTab Is P1 Then
        Return Not String.IsNullOrEmpty(txtLog.Text)
      ElseIf T1.SelectedTab Is P2 Then
        ' On P2, delete is offered only while at least one session row in grdSessions is checked.
        Return grdSessions.CheckedObjects IsNot Nothing AndAlso grdSessions.CheckedObjects.Count > 0
      ElseIf T1.SelectedTab Is P3 Then
        Return False
      Else
        Return False
      End If
    End Get
  End Property

  Public ReadOnly Property CanPaste As Boolean Implements ISupportsEdit.CanPaste
    Get
      Return False
    End Get
  End Property

  Public ReadOnly Property CanRedo As Boolean Implements ISupportsEdit.CanRedo
    Get
      Return False
    End Get
  End Property

  Public ReadOnly Property CanSelectAll As Boolean Implements ISupportsEdit.CanSelectAll
    Get
      If T1.SelectedTab Is P1 Then
        Return Not String.IsNullOrEmpty(txtLog.Text)
      ElseIf T1.SelectedTab Is P2 Then
        Return Not String.IsNullOrEmpty(txtLogSession.Text)
      Else
        Return False
      End If
    End Get
  End Property

  Public ReadOnly Property CanShowProperties As Boolean Implements ISupportsEdit.CanShowProperties
    Get
      Return False
    End Get
  End Property

  Public ReadOnly Property CanUndo As Boolean Implements ISupportsEdit.CanUndo
    Get
      Return False
    End Get
  End Property

  Public ReadOnly Property RedoVisible As Boolean Implements ISupportsEdit.RedoVisible
    Get
      Return False
    End Get
  End Property

  Public ReadOnly Property UndoVisible As Boolean Implements ISupportsEdit.UndoVisible
    Get
      Return False
    End Get
  End Property

  Public Sub Copy() Implements ISupportsEdit.Copy
    Dim txt As TextBox = Nothing
    If T1.SelectedTab Is P1 Then
      txt = txtLog
    ElseIf T1.SelectedTab Is P2 Then
      txt = txtLogSession
    End If
    If txt IsNot Nothing Then
      Dim bCopyAll As Boolean = False
      ' With no selection the whole text is copied, then the selection is collapsed again so the
      ' user sees no change.
      If txt.SelectionLength = 0 Then
        txt.SelectAll()
        bCopyAll = True
      End If
      txt.Copy()
      If bCopyAll Then
        txt.SelectionLength = 0
      End If
    End If
  End Sub

  Public Sub Cut() Implements ISupportsEdit.Cut
  End Sub

  Public Sub Delete() Implements ISupportsEdit.Delete
  End Sub

  Public Sub Paste() Implements ISupportsEdit.Paste
  End Sub

  Public Sub Redo() Implements ISupportsEdit.Redo
  End Sub

  Public Sub SelectAll() Implements ISupportsEdit.SelectAll
    If T1.SelectedTab Is P1 Then
      txtLog.SelectAll()
    ElseIf T1.SelectedTab Is P2 Then
      txtLogSession.SelectAll()
    End If
  End Sub

  Public Sub ShowProperties() Implements ISupportsEdit.ShowProperties
  End Sub

  Public Sub Undo() Implements ISupportsEdit.Undo
  End Sub


#End Region

  ''' <summary>
  ''' When P3 is not yet selected, switching to it raises T1_Selecting, which builds the preview;
  ''' the result says whether the switch took effect.
  ''' </summary>
  Public Overrides Function PrintPreview() As Boolean
    Dim bReturn As Boolean = False
    If T1.SelectedTab Is P3 Then
      bReturn = PrintPreviewControl()
    Else
      T1.SelectedTab = P3
      bReturn = (T1.SelectedTab Is P3)
    End If

    Return bReturn
  End Function

  Private uPrw As ADR.Reports.ucPreview

  Public Overridable Function PrintPreviewControl() As Boolean
    Dim bReturn As Boolean = False
    Try
      ' Without a report manager, or when it cannot preview, nothing happens and the Finally block
      ' returns to P1.
      If ReportManager IsNot Nothing AndAlso ReportManager.CanPrintPreview Then
        If uPrw Is Nothing Then
          ' The first call picks a report and creates uPrw inside P3; a Nothing row still counts
          ' as success, so the page stays selected.
          Dim rwP As DataRow = ReportManager.ChooseReportExtended(Me)
          If rwP IsNot Nothing Then
            If ReportManager.OnPreparingDataForReport(New ReportManagerParametersCancelEventArgs(rwP)) Then
              uPrw = ReportManager.PrintPreviewControl(P3)

              bReturn = (uPrw IsNot Nothing)
            End If
          Else
            bReturn = True
          End If
        Else
          ' Later calls reuse uPrw and rerun data preparation with the stored parameters, so the
          ' report refreshes with current events.
          If ReportManager.OnPreparingDataForReport(ReportManager.Parameters) Then
            uPrw.RefreshReport()
            bReturn = True
          End If
        End If
      End If
    Catch ex As Exception
      bReturn = False
      BaseApp.Current.GlobalLogger.Append(ex)
    Finally
      ' Any failure, thrown or reported, brings the selection back to P1.
      If Not bReturn Then
        T1.SelectedTab = P1
      End If
    End Try
    Return bReturn
  End Function

  Protected Overrides Function OnNewItem() As Boolean
    Return False
  End Function

  Protected Overrides Function OnSync() As Boolean
    Dim bReturn As Boolean = True

    ' A grid that fails to initialise or sync is disabled instead of failing the whole sync, so
    ' OnSync always returns True.
    If grdSessions.Init() Then
      If Not grdSessions.Sync(Context) Then
        grdSessions.Enabled = False
      End If
    Else
      grdSessions.Enabled = False
    End If

    ' The first local session, if any, becomes the current item; with none, Current is left as it
    ' was.
    If Context.fraImportExportLog.Local.Count > 0 Then
      Current = Context.fraImportExportLog.Local.FirstOrDefault
    End If

    proSetDescription()
    ' Its sessions are no document with a code: the window's title is the name its notices give it
    Parameters.Description = BaseApp.GetString("Registro Eventi")

    Return bReturn
  End Function

  Protected Overrides Function OnUpdate() As Boolean
    Return False
  End Function

  Private Sub frmDocGlobalLogger_eAfterSync(sender As Object, e As CancelEventArgs(Of fraImportExportLog)) Handles Me.eAfterSync
    If Not e.Cancel Then
      ' The report is created for the current localisation in lower case, falling back to "it"
      ' when none is set.
      ReportManager = New Jallavik.ADR.Reports.clReportMan("EventLog", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))
      AddHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
    End If
  End Sub

  Private Sub frmDocGlobalLogger_Closed(sender As Object, e As EventArgs) Handles Me.Closed
    If ReportManager IsNot Nothing Then
      RemoveHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
    End If
  End Sub

  Private Sub ReportManager_ePreparingDataForReport(sender As Object, e As Jallavik.Framework.UI.Reports.Events.PrepareDataForReportCancelEventArgs)
    ' The report's data: the latest 500 events of the program's log, newest first
    Dim dsLog As New Jallavik.ADR.Datasets.adrfuDataSet
    For Each ev As fraEventLog In Context.fraEventLog.OrderByDescending(Function(x) x.ID).Take(500)
      ' Nullable fields are turned into DBNull.Value with If(), because a DataRow cell cannot hold
      ' Nothing for a missing value.
      dsLog.fraEventLog.Rows.Add(ev.ID, If(ev.dtStamp, CObj(DBNull.Value)), ev.IDRif, ev.DS, ev.Debug, If(ev.ButtonPressed, CObj(DBNull.Value)), If(ev.Severity, CObj(DBNull.Value)), ev.AppCI, ev.ComputerCI, ev.UserCI)
    Next
    ' The dataset is replaced on every preparation, so each refresh rereads Context.
    ReportManager.Parameters.DataSetSource = dsLog
  End Sub

  Private Sub grdSessions_CustomAspectToStringConverting(sender As Object, e As DataListViewValueCancelEventArgs(Of fraImportExportLog, adrman)) Handles grdSessions.CustomAspectToStringConverting
    If e.Value IsNot Nothing AndAlso TypeOf e.Value Is DateTime Then
      ' DateTime cells show the default ToString of the current culture, date and time together.
      e.Format = CDate(e.Value).ToString
    End If
  End Sub

  Private Sub T1_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles T1.Selecting
    ' Selecting P3 by mouse or by PrintPreview builds or refreshes the preview before the page
    ' appears.
    If e.Action = TabControlAction.Selecting AndAlso e.TabPage Is P3 Then
      PrintPreviewControl()
    End If
  End Sub

  Private Sub comSeverity_SelectedIndexChanged(sender As Object, e As EventArgs)
    ' The list index becomes the severity value directly, e.g. index 3 sets the severity whose
    ' numeric value is 3, so list order must match the enum values.
    Me.MinimalSeverity = CByte(comSeverity.SelectedIndex)
  End Sub

  Private Sub txtTargetArea_Validated(sender As Object, e As EventArgs) Handles txtTargetArea.Validated
    ' The filter is applied on Validated, once the user leaves the field, not on each keystroke.
    Me.TargetArea = txtTargetArea.Text
  End Sub

  Protected Overrides Sub proInitControls()
    SuspendLayout()

    Try
      If Not BaseApp.DesignMode Then
        ' {0:X} prints the byte in hexadecimal, e.g. 10 shows as "A", followed by the member name.
        Const csFormat As String = "{0:X} - {1}"

        uHeaderPage.Size = New Size(uHeaderPage.Width, 48)
        uHeaderPage.CaptionHeight = 46
        uHeaderPage.CaptionFont = New Font(uHeaderPage.Font.FontFamily, 20.0F, uHeaderPage.Font.Style)
        uHeaderPage.BorderStyle = BorderStyles.Flat
        uHeaderPage.CaptionText = String.Empty

        comSeverity.Items.Add(String.Format(csFormat, CType(enGlobalLoggerSeverity.DBGDebug, Byte), enGlobalLoggerSeverity.DBGDebug))
        comSeverity.Items.Add(String.Format(csFormat, CType(enGlobalLoggerSeverity.DBGDebug, Byte), enGlobalLoggerSeverity.DBGDebug))
        comSeverity.Items.Add(String.Format(csFormat, CType(enGlobalLoggerSeverity.Info, Byte), enGlobalLoggerSeverity.Info))
        comSeverity.Items.Add(String.Format(csFormat, CType(enGlobalLoggerSeverity.Info, Byte), enGlobalLoggerSeverity.Info))
        comSeverity.Items.Add(String.Format(csFormat, CType(enGlobalLoggerSeverity.Info, Byte), enGlobalLoggerSeverity.Info))
        comSeverity.Items.Add(String.Format(csFormat, CType(enGlobalLoggerSeverity.Warning, Byte), enGlobalLoggerSeverity.Warning))
        comSeverity.Items.Add(String.Format(csFormat, CType(enGlobalLoggerSeverity.Critical, Byte), enGlobalLoggerSeverity.Critical))
        comSeverity.Items.Add(String.Format(csFormat, CType(enGlobalLoggerSeverity.Critical, Byte), enGlobalLoggerSeverity.Critical))
        comSeverity.Items.Add(String.Format(csFormat, CType(enGlobalLoggerSeverity.Info, Byte), enGlobalLoggerSeverity.Info))
        comSeverity.Items.Add(String.Format(csFormat, CType(enGlobalLoggerSeverity.Critical, Byte), enGlobalLoggerSeverity.Critical))
        comSeverity.Items.Add(String.Format(csFormat, CType(enGlobalLoggerSeverity.Fatal, Byte), enGlobalLoggerSeverity.Fatal))
        ' Selecting the starting index before attaching the handler keeps the setter from running
        ' before InitializeLoggerDumper has created the saver.
        comSeverity.SelectedIndex = MinimalSeverity
        AddHandler comSeverity.SelectedIndexChanged, AddressOf comSeverity_SelectedIndexChanged

        diaSave.Title = BaseApp.GetString("Seleziona il percorso dove salvare il file di log")
        diaSave.Filter = BaseApp.Current.GetDialogFilter("LOG")
        diaSave.AddExtension = True

        txtLog.Tag = Me
        txtLogSession.Tag = Me
        ' The current session's page shows the events logged from now on
        InitializeLoggerDumper()
      End If

      ' The base initialisation runs in design mode too; only the block above is skipped there.
      MyBase.proInitControls()
    Catch ex As Exception
      BaseApp.Current.GlobalLogger.Append(ex)
    Finally
      ' Layout resumes in Finally so the form is laid out even when initialisation throws.
      ResumeLayout(False)
      PerformLayout()
    End Try
  End Sub

  Public ReadOnly Property TitleControls() As Control() Implements IAppWinStyle.TitleControls
    Get
      ' Only uHeaderPage is offered as a title control, with the caption settings set in
      ' proInitControls.
      Return New Control() {uHeaderPage}
    End Get
  End Property

#End Region
End Class
End Namespace
