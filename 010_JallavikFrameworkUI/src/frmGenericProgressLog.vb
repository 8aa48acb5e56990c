' Shows a progress window for a long operation, driven by the application's global logger: log
' text is mirrored in txtLog, and progress-bar push and pop notifications update a main bar plus a
' table of nested bars shown in grdProgresso. The constructor creates marshalling delegates and
' subscribes them. The logger calls them, and they route to proPushUpdateProgressBar and
' proPopProgressBar, which choose the main bar or a table row by GUID and hand off to the two
' priUpdateBar overloads. CurrentLevel, GUIDMain and the table rows are shared state that both
' paths keep in step. On Load the host is asked to start through StartingAsyncOperation, closing
' while Running goes through AbortingAsyncOperation, and popping the main bar sets the final State
' and raises LastPop.
Imports Jallavik.Framework.Core.Log
Imports System.IO
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.Win32.Classes
Imports Jallavik.Framework.UI.Win32.Enums
Imports Jallavik.Framework.UI.EasyRender

Partial Public Class frmGenericProgressLog
    Implements IAppWinStyle
    Implements IGlobalLoggerExtendedProgressBarListener
    Implements IGlobalLoggerDumper


#Region "Delegates"

    ''' <summary>
    ''' Callbacks the global logger reads through the interface properties below; they are created
    ''' in the constructor only when a target area is given, and all of them are cleared on Closed.
    ''' </summary>
    Private deleLogClearedDelegate As EventHandler(Of EventArgs(Of String))
    Private delePopEventProgressBarDelegate As EventHandler(Of CancelEventArgs(Of Guid))
    Private delePushEventProgressBarDelegate As ProgressBarLogEventTriggeredEventHandler(Of ProgressBarLogEventArgs)
    Private deleLogEventProgressBarDelegate As ProgressBarLogEventTriggeredEventHandler(Of ProgressBarLogEventArgs)
    Private deleLogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs)

#End Region

#Region "Enumerativi"

#End Region

#Region "Costanti"

    ''' <summary>
    ''' Bar caption of text, current value and maximum, e.g. "Copy (5/10)".
    ''' </summary>
    Private Const MASK_TEXT As String = "{0} ({1}/{2})"

#End Region

#Region "Variabili private"

    ''' <summary>
    ''' Stays Nothing in design mode and below OS version 6.1, so every taskbar call is guarded by a
    ''' Nothing check.
    ''' </summary>
    Private cTaskBar As TaskbarListClass
    ''' <summary>
    ''' Fixed sentinel GUID: a push carrying exactly this value means "update the most recently
    ''' added bar" rather than a specific one.
    ''' </summary>
    Private gLastGuid As New Guid(Integer.MaxValue, Short.MaxValue, Short.MaxValue, Byte.MaxValue, Byte.MaxValue, Byte.MaxValue, Byte.MaxValue, Byte.MaxValue, Byte.MaxValue, Byte.MaxValue, Byte.MaxValue)
    ''' <summary>
    ''' First non-empty area received on a main-bar push; once set it is kept, and main-bar text is
    ''' logged under it, with TargetArea used while it is empty.
    ''' </summary>
    Private sFirstTargetArea As String
    Private dsDataSource As DataSet = Nothing
    Private gGUIDMain As Guid = Guid.Empty
    ''' <summary>
    ''' Nesting depth: 0 before anything is shown, reset to 1 by every main-bar update, raised by
    ''' one per nested row added and lowered by one per row popped.
    ''' </summary>
    Private iCurrentLevel As Integer = Nothing
    ''' <summary>
    ''' Created on the first Resource assignment.
    ''' </summary>
    Private dicResource As Dictionary(Of String, String) = Nothing
    ''' <summary>
    ''' Only the State setter changes this after construction.
    ''' </summary>
    Private iState As System.Threading.ThreadState = System.Threading.ThreadState.Unstarted
    Private sTargetArea As String


#End Region

#Region "Variabili Friend"

#End Region

#Region "Eventi"

    ''' <summary>
    ''' Handlers are kept in the form's Events list under a string key, and every accessor uses the
    ''' same literal. The list matches keys by reference, which interned literals satisfy. A handler
    ''' sets Cancel to refuse the start.
    ''' </summary>
    Public Custom Event StartingAsyncOperation As EventHandler(Of System.ComponentModel.CancelEventArgs)
        AddHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
            ' The first handler goes in through AddHandler; later ones are combined into the
            ' existing chain.
            Dim dele As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("StartingAsyncOperation"), EventHandler(Of System.ComponentModel.CancelEventArgs))
            If dele Is Nothing Then
                Me.Events.AddHandler("StartingAsyncOperation", value)
            Else
                Me.Events("StartingAsyncOperation") = CType([Delegate].Combine(dele, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
            Dim dele As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("StartingAsyncOperation"), EventHandler(Of System.ComponentModel.CancelEventArgs))
            If dele Is Nothing Then
                Me.Events.RemoveHandler("StartingAsyncOperation", value)
            Else
                Me.Events("StartingAsyncOperation") = CType([Delegate].Remove(dele, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
            Dim dele As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("StartingAsyncOperation"), EventHandler(Of System.ComponentModel.CancelEventArgs))
            If dele IsNot Nothing Then
                dele.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Raised from FormClosing while Running and stored the same way as StartingAsyncOperation.
    ''' </summary>
    Public Custom Event AbortingAsyncOperation As EventHandler(Of System.ComponentModel.CancelEventArgs)
        AddHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
            Dim dele As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("AbortingAsyncOperation"), EventHandler(Of System.ComponentModel.CancelEventArgs))
            If dele Is Nothing Then
                Me.Events.AddHandler("AbortingAsyncOperation", value)
            Else
                Me.Events("AbortingAsyncOperation") = CType([Delegate].Combine(dele, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
            Dim dele As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("AbortingAsyncOperation"), EventHandler(Of System.ComponentModel.CancelEventArgs))
            If dele Is Nothing Then
                Me.Events.RemoveHandler("AbortingAsyncOperation", value)
            Else
                Me.Events("AbortingAsyncOperation") = CType([Delegate].Remove(dele, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
            Dim dele As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("AbortingAsyncOperation"), EventHandler(Of System.ComponentModel.CancelEventArgs))
            If dele IsNot Nothing Then
                dele.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Raised after the main bar is popped, once State has reached Stopped or Aborted and every
    ''' nested row is gone.
    ''' </summary>
    Public Custom Event LastPop As EventHandler(Of System.EventArgs)
        AddHandler(ByVal value As EventHandler(Of System.EventArgs))
            Dim dele As EventHandler(Of System.EventArgs) = CType(Me.Events("LastPop"), EventHandler(Of System.EventArgs))
            If dele Is Nothing Then
                Me.Events.AddHandler("LastPop", value)
            Else
                Me.Events("LastPop") = CType([Delegate].Combine(dele, value), EventHandler(Of System.EventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of System.EventArgs))
            Dim dele As EventHandler(Of System.EventArgs) = CType(Me.Events("LastPop"), EventHandler(Of System.EventArgs))
            If dele Is Nothing Then
                Me.Events.RemoveHandler("LastPop", value)
            Else
                Me.Events("LastPop") = CType([Delegate].Remove(dele, value), EventHandler(Of System.EventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim dele As EventHandler(Of System.EventArgs) = CType(Me.Events("LastPop"), EventHandler(Of System.EventArgs))
            If dele IsNot Nothing Then
                dele.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Returns True only when at least one handler is attached and none set Cancel. With no handler
    ''' the start is refused, and Load then drives the form straight to Aborted.
    ''' </summary>
    Friend Function OnStartingAsyncOperation() As Boolean
        Dim bResult As Boolean
        If Me.Events("StartingAsyncOperation") IsNot Nothing Then
            Dim e As New System.ComponentModel.CancelEventArgs()
            e.Cancel = False
            RaiseEvent StartingAsyncOperation(Me, e)
            bResult = Not e.Cancel
        Else
            bResult = False
        End If
        Return bResult
    End Function

    ''' <summary>
    ''' Returns True when no handler is attached or none set Cancel. Returns False when a handler
    ''' sets Cancel, and FormClosing moves to AbortRequested only in that case.
    ''' </summary>
    Friend Function OnAbortingAsyncOperation() As Boolean
        Dim bResult As Boolean
        If Me.Events("AbortingAsyncOperation") IsNot Nothing Then
            Dim e As New System.ComponentModel.CancelEventArgs()
            e.Cancel = False
            RaiseEvent AbortingAsyncOperation(Me, e)
            bResult = Not e.Cancel
        Else
            bResult = True
        End If
        Return bResult
    End Function

    Friend Sub OnLastPop()
        If Me.Events("LastPop") IsNot Nothing Then
            RaiseEvent LastPop(Me, System.EventArgs.Empty)
        End If
    End Sub

#End Region

#Region "Proprieta' Protected"

    ''' <summary>
    ''' Built once, on first read, with a single table named after TargetArea. TargetArea must
    ''' therefore be set before the first access, because later lookups use
    ''' DataSource.Tables(TargetArea) and any other name returns Nothing. The counters default to 0.
    ''' </summary>
    Public Overloads ReadOnly Property DataSource As DataSet
        Get
            If dsDataSource Is Nothing Then
                Dim dt As New DataTable(TargetArea)
                Dim dc As DataColumn
                dc = dt.Columns.Add("GUID", GetType(Guid))
                dc.AllowDBNull = False
                dc.Unique = True
                dt.Columns.Add("Level", GetType(Integer)).AllowDBNull = False
                dt.Columns.Add("Message", GetType(String))
                dt.Columns.Add("CurrentRow", GetType(Integer)).DefaultValue = 0
                dt.Columns.Add("TotRows", GetType(Integer)).DefaultValue = 0
                dt.Columns.Add("Progress", GetType(Integer)).DefaultValue = 0
                dt.Columns.Add("Tag", GetType(String))
                dt.Columns.Add("TargetArea", GetType(String))
                ' The primary key on GUID is what Rows.Find searches, and it makes adding a second
                ' row with the same GUID fail.
                dt.PrimaryKey = New DataColumn() {dc}
                dsDataSource = New DataSet("Progress")
                dsDataSource.Tables.Add(dt)
            End If
            Return dsDataSource
        End Get
    End Property
    ''' <summary>
    ''' Identifies the main bar. It is filled by the first main-bar update while still Empty, and
    ''' both push and pop compare against it to route to the main bar.
    ''' </summary>
    Public Property GUIDMain As Guid
        Get
            Return gGUIDMain
        End Get
        Protected Set(ByVal vNewValue As Guid)
            gGUIDMain = vNewValue
        End Set
    End Property
    Public Property CurrentLevel As Integer
        Get
            Return iCurrentLevel
        End Get
        Protected Set(ByVal vNewValue As Integer)
            iCurrentLevel = vNewValue
        End Set
    End Property
    ''' <summary>
    ''' Lookup for overridable display texts. A missing key, or one mapped to an empty string, falls
    ''' back: a ThreadState name gets the built-in BaseApp.GetString status text (the three
    ''' Requested states share one), and any other key is returned unchanged. Example: Resource("X")
    ''' with no entry gives "X".
    ''' </summary>
    Default Public Property Resource(ByVal sKey As String) As String
        Get
            Dim sResult As String = String.Empty
            If dicResource IsNot Nothing AndAlso dicResource.Count > 0 Then
                ' A failed TryGetValue leaves sResult as Nothing, so it is reset to Empty for the
                ' fallback check.
                If Not dicResource.TryGetValue(sKey, sResult) Then
                    sResult = String.Empty
                End If
            End If

            ' Also reached when the dictionary is Nothing or empty, so the defaults apply until an
            ' entry is set.
            If String.IsNullOrEmpty(sResult) Then
                Select Case sKey
                    Case System.Threading.ThreadState.Unstarted.ToString
                        sResult = BaseApp.GetString("Avvio dell'operazione...")
                    Case System.Threading.ThreadState.Running.ToString
                        sResult = BaseApp.GetString("Attendere, operazione in corso...")
                    Case System.Threading.ThreadState.StopRequested.ToString, System.Threading.ThreadState.SuspendRequested.ToString, System.Threading.ThreadState.AbortRequested.ToString
                        sResult = BaseApp.GetString("Annullamento dell'operazione...")
                    Case System.Threading.ThreadState.Stopped.ToString
                        sResult = BaseApp.GetString("Operazione terminata")
                    Case System.Threading.ThreadState.Aborted.ToString
                        sResult = BaseApp.GetString("Operazione annullata")
                    Case Else
                        sResult = sKey
                End Select
            End If
            Return sResult

        End Get
        Set(ByVal sNewValue As String)
            ' Assigning adds or overwrites. An empty value is stored, but it reads back as
            ' missing.
            If dicResource Is Nothing Then
                dicResource = New Dictionary(Of String, String) From {{sKey, sNewValue}}
            Else
                If dicResource.ContainsKey(sKey) Then
                    dicResource(sKey) = sNewValue
                Else
                    dicResource.Add(sKey, sNewValue)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting State drives the whole UI: whether the button is enabled, its DialogResult and
    ''' caption, the link's visibility, both status texts and the taskbar mode.
    ''' </summary>
    Public Property State As System.Threading.ThreadState
        Get
            Return iState
        End Get
        Protected Set(ByVal vNewValue As System.Threading.ThreadState)
            ' The message is resolved from the new value's name, so Resource entries keyed by a
            ' ThreadState name replace these captions.
            Dim sMsg As String = Resource(vNewValue.ToString)
            iState = vNewValue
            Select Case iState
                Case System.Threading.ThreadState.Unstarted
                    buCancel.Enabled = False
                    buCancel.DialogResult = DialogResult.Cancel
                    ' The key passed is the GetString result, so the caption is that text unless a
                    ' Resource entry uses it as its key.
                    buCancel.Text = Resource(BaseApp.GetString("&Annulla"))
                    labLink01.Visible = False
                    labJunk.Text = sMsg
                    Me.Text = sMsg
                    If cTaskBar IsNot Nothing Then
                        ' The taskbar stays indeterminate until priUpdateBar sets the first value.
                        cTaskBar.SetProgressState(Me.Handle, TBPFLAG.TBPF_INDETERMINATE)
                    End If
                ' Running leaves the taskbar mode untouched; priUpdateBar keeps its value current.
                Case System.Threading.ThreadState.Running
                    buCancel.Enabled = True
                    buCancel.DialogResult = DialogResult.Cancel
                    buCancel.Text = Resource(BaseApp.GetString("&Annulla"))
                    labLink01.Visible = False
                    labJunk.Text = sMsg
                    Me.Text = sMsg
                ' While a stop is pending the button is disabled, so a second cancel cannot be
                ' issued, and the taskbar shows the error mode.
                Case System.Threading.ThreadState.StopRequested, System.Threading.ThreadState.SuspendRequested, System.Threading.ThreadState.AbortRequested
                    buCancel.Enabled = False
                    buCancel.DialogResult = DialogResult.Cancel
                    buCancel.Text = Resource(BaseApp.GetString("Attendi"))
                    labLink01.Visible = False
                    labJunk.Text = sMsg
                    Me.Text = sMsg
                    If cTaskBar IsNot Nothing Then
                        cTaskBar.SetProgressState(Me.Handle, TBPFLAG.TBPF_ERROR)
                    End If
                ' Both end states enable the button as a close button and show the save-log link.
                ' Aborted closes with Abort and Stopped with OK, so the form's DialogResult tells
                ' the two outcomes apart.
                Case System.Threading.ThreadState.Aborted
                    buCancel.Enabled = True
                    buCancel.DialogResult = DialogResult.Abort
                    buCancel.Text = Resource(BaseApp.GetString("&Chiudi"))
                    labLink01.Visible = True
                    labJunk.Text = sMsg
                    Me.Text = sMsg
                    ' Switches T1 to P2 once the run has ended.
                    T1.SelectedTab = P2
                    If cTaskBar IsNot Nothing Then
                        cTaskBar.SetProgressState(Me.Handle, TBPFLAG.TBPF_NOPROGRESS)
                    End If
                Case System.Threading.ThreadState.Stopped
                    buCancel.Enabled = True
                    buCancel.DialogResult = DialogResult.OK
                    buCancel.Text = Resource(BaseApp.GetString("&Chiudi"))
                    labLink01.Visible = True
                    labJunk.Text = sMsg
                    Me.Text = sMsg
                    T1.SelectedTab = P2
                    If cTaskBar IsNot Nothing Then
                        cTaskBar.SetProgressState(Me.Handle, TBPFLAG.TBPF_NOPROGRESS)
                    End If
                ' Other ThreadState values are stored but change nothing on screen.
                Case Else
            End Select
        End Set
    End Property
    Public Property OperationIcon As Image
        Get
            Return picIco.Image
        End Get
        Set(value As Image)
            picIco.Image = value
        End Set
    End Property
#End Region

#Region "Proprieta' Interfacce"

    ''' <summary>
    ''' panTitolo is the only control given to the style interface as the title area.
    ''' </summary>
    Public ReadOnly Property TitleControls As Control() Implements IAppWinStyle.TitleControls
        Get
            Return New Control() {panTitolo}
        End Get
    End Property

    Public Property LogClearedDelegate As EventHandler(Of EventArgs(Of String)) Implements IGlobalLoggerExtendedProgressBarListener.LogClearedDelegate
        Get
            Return deleLogClearedDelegate
        End Get
        Protected Set(ByVal value As EventHandler(Of EventArgs(Of String)))
            deleLogClearedDelegate = value
        End Set
    End Property

    Public Property LogEventProgressBarDelegate As ProgressBarLogEventTriggeredEventHandler(Of ProgressBarLogEventArgs) Implements IGlobalLoggerExtendedProgressBarListener.LogEventProgressBarDelegate
        Get
            Return deleLogEventProgressBarDelegate
        End Get
        Set(ByVal value As ProgressBarLogEventTriggeredEventHandler(Of ProgressBarLogEventArgs))
            deleLogEventProgressBarDelegate = value
        End Set
    End Property

    Public Property LogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) Implements IGlobalLoggerExtendedProgressBarListener.LogEventTriggeredDelegate
        Get
            Return deleLogEventTriggeredDelegate
        End Get
        Protected Set(ByVal value As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs))
            deleLogEventTriggeredDelegate = value
        End Set
    End Property

    ''' <summary>
    ''' Uses the global logger's own threshold; no separate one is kept.
    ''' </summary>
    Public ReadOnly Property MinimalSeverity As enGlobalLoggerSeverity Implements IGlobalLoggerExtendedProgressBarListener.MinimalSeverity
        Get
            Return BaseApp.Current.GlobalLogger.MinimalSeverity
        End Get
    End Property

    Public Property PopEventProgressBarDelegate As EventHandler(Of CancelEventArgs(Of Guid)) Implements IGlobalLoggerExtendedProgressBarListener.PopEventProgressBarDelegate
        Get
            Return delePopEventProgressBarDelegate
        End Get
        Protected Set(ByVal value As EventHandler(Of CancelEventArgs(Of Guid)))
            delePopEventProgressBarDelegate = value
        End Set
    End Property

    Public Property PushEventProgressBarDelegate As ProgressBarLogEventTriggeredEventHandler(Of ProgressBarLogEventArgs) Implements IGlobalLoggerExtendedProgressBarListener.PushEventProgressBarDelegate
        Get
            Return delePushEventProgressBarDelegate
        End Get
        Protected Set(ByVal value As ProgressBarLogEventTriggeredEventHandler(Of ProgressBarLogEventArgs))
            delePushEventProgressBarDelegate = value
        End Set
    End Property

    ''' <summary>
    ''' Set by the constructor to the given area plus ";Event"; it also names the bar table.
    ''' </summary>
    Public Property TargetArea As String Implements IGlobalLoggerExtendedProgressBarListener.TargetArea
        Get
            Return sTargetArea
        End Get
        Protected Set(ByVal value As String)
            sTargetArea = value
        End Set
    End Property

    ''' <summary>
    ''' e.g. area "Import;Event" with severity Text gives "Import;Event - Text".
    ''' </summary>
    Public ReadOnly Property DumpTitle As String Implements IGlobalLoggerDumper.DumpTitle
        Get
            Return String.Format("{0} - {1}", TargetArea, MinimalSeverity)
        End Get
    End Property

    ''' <summary>
    ''' The dump is whatever txtLog shows at the moment, including text inserted by the log
    ''' delegate.
    ''' </summary>
    Public ReadOnly Property DumpContent As String Implements IGlobalLoggerDumper.DumpContent
        Get
            Return txtLog.Text
        End Get
    End Property

#End Region

#Region "Metodi"

#Region "Virtual Methods"

    ''' <summary>
    ''' Routes a push by GUID. Empty means the main bar. The gLastGuid sentinel updates the last
    ''' table row, or the main bar when there are no rows or no level. Any other GUID uses the main
    ''' bar when no level exists yet or it equals GUIDMain; otherwise it updates its own row,
    ''' creating one a level deeper when Rows.Find misses. Any exception gives False.
    ''' </summary>
    Protected Overridable Function proPushUpdateProgressBar(gGUID As Guid, iMaxValue As Integer, iIncrementValue As Integer, sText As String, sArea As String) As Boolean Implements IGlobalLoggerExtendedProgressBarListener.PushProgressBar
        Dim bResult As Boolean = False
        Try
            If gGUID = Guid.Empty Then
                ' Only main-bar pushes can set sFirstTargetArea, and only the first non-empty area
                ' counts.
                If String.IsNullOrEmpty(sFirstTargetArea) AndAlso Not String.IsNullOrEmpty(sArea) Then
                    sFirstTargetArea = sArea
                End If
                bResult = priUpdateBar(gGUID, iMaxValue, iIncrementValue, sText)
            ElseIf gGUID = gLastGuid Then
                'Aggiornamento
                Dim dt As DataTable = DataSource.Tables(TargetArea)
                Dim iCount As Integer = dt.Rows.Count
                ' Comparing iCount with Nothing compares it with 0, so this catches an empty table
                ' as well as a zero or negative level.
                If iCount = Nothing Or CurrentLevel <= 0 Then
                    'Non ha senso un aggiornamento se non ci sono barre di progresso su cui lavorare
                    If String.IsNullOrEmpty(sFirstTargetArea) AndAlso Not String.IsNullOrEmpty(sArea) Then
                        sFirstTargetArea = sArea
                    End If
                    bResult = priUpdateBar(gGUID, iMaxValue, iIncrementValue, sText)
                Else
                    ' Rows(iCount - 1) is the most recently added row still in the table, because
                    ' pops remove their rows.
                    bResult = priUpdateBar(dt.Rows(iCount - 1), gGUID, iMaxValue, iIncrementValue, sText)
                End If
            ElseIf CurrentLevel <= 0 Or gGUID = GUIDMain Then
                'Prima insert
                bResult = priUpdateBar(gGUID, iMaxValue, iIncrementValue, sText)
            Else
                Dim dt As DataTable = DataSource.Tables(TargetArea)
                Dim dr As DataRow
                ' A new row is prepared detached, at CurrentLevel + 1 with zeroed counters. Its
                ' area is stored only when one is given; otherwise it stays null and logging falls
                ' back to TargetArea.
                dr = dt.Rows.Find(gGUID)
                If dr Is Nothing Then
                    dr = dt.NewRow
                    dr("GUID") = gGUID
                    dr("Level") = CurrentLevel + 1
                    dr("TotRows") = 0
                    dr("CurrentRow") = 0
                    dr("Progress") = 0
                    If Not String.IsNullOrEmpty(sArea) Then
                        dr("TargetArea") = sArea
                    End If
                End If
                bResult = priUpdateBar(dr, gGUID, iMaxValue, iIncrementValue, sText)
                ' The row joins the table, and the level rises, only after a successful update and
                ' only if the row was new (still Detached); updating an existing row leaves
                ' CurrentLevel alone. Example: at level 1 a new GUID gets a row at Level 2, and
                ' CurrentLevel becomes 2.
                If bResult AndAlso dr.RowState = DataRowState.Detached Then
                    dt.Rows.Add(dr)
                    CurrentLevel = CurrentLevel + 1
                End If
            End If
        Catch ex As Exception
            bResult = False
        End Try
        Return bResult
    End Function
    ''' <summary>
    ''' Routes a pop by GUID. Empty is redirected to GUIDMain when one is known. Popping the main
    ''' bar, or popping any GUID when no level exists, ends the run; any other GUID removes its row
    ''' if found. Returns False when the row is absent or an exception occurs, and the pop delegate
    ''' reports that back as Cancel.
    ''' </summary>
    Protected Overridable Function proPopProgressBar(gGUID As Guid) As Boolean Implements IGlobalLoggerExtendedProgressBarListener.PopProgressBar
        Dim bResult As Boolean = False
        Try
            ' And evaluates both sides. When GUIDMain is also Empty the call falls to the main-bar
            ' branch, because the Empty GUID then equals GUIDMain.
            If gGUID = Guid.Empty And GUIDMain <> Guid.Empty Then
                bResult = proPopProgressBar(GUIDMain)
            Else
                Dim dt As DataTable = DataSource.Tables(TargetArea)
                If CurrentLevel <= 0 Or gGUID = GUIDMain Then
                    'Chiusura della barra principale: si svuotano tutte le sottoaree
                    proProgresso.Value = proProgresso.Maximum
                    dt.Rows.Clear()
                    If State = System.Threading.ThreadState.AbortRequested Then
                        State = System.Threading.ThreadState.Aborted
                    Else
                        State = System.Threading.ThreadState.Stopped
                    End If
                    bResult = True
                    OnLastPop()
                Else
                    Dim dr As DataRow = dt.Rows.Find(gGUID)
                    If dr IsNot Nothing Then
                        ' Progress is set to 100 before the row goes. Delete followed by
                        ' AcceptChanges removes the row from Rows whether it was still Added or
                        ' already accepted, so Count and Rows(iCount - 1) in the push path see
                        ' only open bars.
                        CurrentLevel = CurrentLevel - 1
                        dr("Progress") = 100
                        dr.Delete()
                        dt.AcceptChanges()
                        bResult = True
                    End If
                End If
            End If
        Catch ex As Exception
            bResult = False
        End Try
        Return bResult
    End Function

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Main-bar update. A positive maximum replaces the bar's maximum and restarts the value from
    ''' Minimum when it differs; zero or negative keeps the current maximum. Text that differs from
    ''' the last logged text, kept in labText.Tag, is appended to the global logger once. The
    ''' increment is added and clamped to Minimum..Maximum, then the caption and taskbar are
    ''' refreshed. Example: value 3 of 10, increment 2, text "Copy" gives value 5 and caption "Copy
    ''' (5/10)".
    ''' </summary>
    Private Function priUpdateBar(ByVal gGUID As Guid, ByVal iMaxValue As Integer, ByVal iIncrementValue As Integer, ByVal sText As String) As Boolean
        Dim sMsg As String = String.Empty
        Dim sOLDTag As String = If(labText.Tag Is Nothing, String.Empty, labText.Tag.ToString)

        If GUIDMain = Guid.Empty Then GUIDMain = gGUID


        If iMaxValue > 0 Then
            If proProgresso.Maximum <> iMaxValue Then
                proProgresso.Value = proProgresso.Minimum
            End If
            If proProgresso.Value > iMaxValue Then proProgresso.Value = iMaxValue
            proProgresso.Maximum = iMaxValue
        End If
        ' Repeated pushes with the same text log it once. A new text is logged under
        ' sFirstTargetArea when that is set, else under TargetArea.
        If Not String.IsNullOrEmpty(sText) AndAlso sOLDTag <> sText Then
            BaseApp.Current.GlobalLogger.AppendLine(If(String.IsNullOrEmpty(sFirstTargetArea), TargetArea, sFirstTargetArea), enGlobalLoggerSeverity.Text, sText)
            labText.Tag = sText
        End If

        ' Negative increments are allowed and stop at Minimum; an oversized increment stops at
        ' Maximum.
        Dim iValue As Integer = proProgresso.Value + iIncrementValue
        If iValue < proProgresso.Minimum Then
            iValue = proProgresso.Minimum
        ElseIf iValue > proProgresso.Maximum Then
            iValue = proProgresso.Maximum
        End If
        proProgresso.Value = iValue
        sMsg = String.Format(MASK_TEXT, sText, proProgresso.Value, proProgresso.Maximum)

        ' The taskbar gets the same value and maximum as the bar.
        If cTaskBar IsNot Nothing Then
            cTaskBar.SetProgressValue(Me.Handle, proProgresso.Value, proProgresso.Maximum)
        End If

        ' The label is assigned only when the caption really changes.
        If sMsg <> labText.Text Then labText.Text = sMsg

        ' Every main-bar update sets the level back to 1, even while nested rows still exist, so
        ' the next push with a new GUID creates its row at Level 2.
        CurrentLevel = 1

        Return True
    End Function

    ''' <summary>
    ''' Nested-bar update on a table row; a Nothing row falls back to the main bar. It works like
    ''' the main-bar overload, but on TotRows and CurrentRow, clamping to 0..TotRows. It also stores
    ''' Progress as a rounded percent (0 when TotRows is 0) and the caption in Message. Example:
    ''' CurrentRow 3, TotRows 8, increment 1 gives CurrentRow 4, Progress 50, Message "Text (4/8)".
    ''' </summary>
    Private Function priUpdateBar(ByVal rowBar As DataRow, ByVal gGUID As Guid, ByVal iMaxValue As Integer, ByVal iIncrementValue As Integer, ByVal sText As String) As Boolean
        Dim bResult As Boolean = False
        If rowBar Is Nothing Then
            bResult = priUpdateBar(gGUID, iMaxValue, iIncrementValue, sText)
        Else
            Dim sMsg As String = String.Empty
            Dim sOLDMsg As String = If(rowBar.IsNull("Message"), String.Empty, rowBar("Message").ToString)
            Dim sOLDTag As String = If(rowBar.IsNull("Tag"), String.Empty, rowBar("Tag").ToString)

            If iMaxValue > 0 Then
                ' The cells are compared through late binding on the boxed integers; a changed
                ' total restarts CurrentRow from 0.
                If rowBar("TotRows") <> iMaxValue Then
                    rowBar("CurrentRow") = 0
                End If
                If rowBar("CurrentRow") > iMaxValue Then rowBar("CurrentRow") = iMaxValue
                rowBar("TotRows") = iMaxValue
            End If
            If Not String.IsNullOrEmpty(sText) AndAlso sOLDTag <> sText Then
                ' Text is logged under the row's own area when one was stored, else under
                ' TargetArea. The Tag column keeps the last text, so the same text is logged once
                ' per row.
                BaseApp.Current.GlobalLogger.AppendLine(If(rowBar.IsNull("TargetArea"), TargetArea, rowBar("TargetArea").ToString), enGlobalLoggerSeverity.Text, sText)
                rowBar("Tag") = sText
            End If

            Dim iValue As Integer = rowBar("CurrentRow") + iIncrementValue
            If iValue < 0 Then
                iValue = 0
            ElseIf iValue > rowBar("TotRows") Then
                iValue = rowBar("TotRows")
            End If
            rowBar("CurrentRow") = iValue
            ' CInt rounds to the nearest integer and sends .5 to the even one: 100*2/3 = 66.67
            ' gives 67, and 100*1/8 = 12.5 gives 12.
            rowBar("Progress") = If(rowBar("TotRows") = 0, 0, CInt((100 * rowBar("CurrentRow")) / rowBar("TotRows")))

            sMsg = String.Format(MASK_TEXT, sText, rowBar("CurrentRow"), rowBar("TotRows"))
            ' An unchanged caption is not written, so the row sees no change to Message.
            If sMsg <> sOLDMsg Then
                rowBar("Message") = sMsg
            End If
            bResult = True
        End If
        Return bResult
    End Function

#End Region

#Region "Overridable Event Procedures"


#End Region

#Region "Event Procedures"

    ''' <summary>
    ''' Shows the Unstarted state first; Invalidate and DoEvents let the window draw before the
    ''' StartingAsyncOperation handlers run. If no handler is attached or one sets Cancel, the state
    ''' becomes AbortRequested. The main-bar pop then turns it into Aborted and raises LastPop,
    ''' leaving the close button and the save-log link on screen.
    ''' </summary>
    Private Sub frmGenericProgressLog_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        State = System.Threading.ThreadState.Unstarted
        Me.Invalidate()
        Application.DoEvents()
        If OnStartingAsyncOperation() Then
            State = System.Threading.ThreadState.Running
        Else
            State = System.Threading.ThreadState.AbortRequested
            proPopProgressBar(GUIDMain)
        End If
    End Sub

    ''' <summary>
    ''' A close while Running never goes through. The taskbar shows paused and
    ''' AbortingAsyncOperation is raised; when a handler sets Cancel the state becomes
    ''' AbortRequested, otherwise the taskbar goes back to normal and the run continues. While
    ''' AbortRequested, only a close whose reason is None or UserClosing proceeds. In every other
    ''' state the form closes.
    ''' </summary>
    Private Sub frmGenericProgressLog_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        'e.Cancel=True indica che non voglio andare oltre (non fare quello che è necessario per la chiusura)
        If State = System.Threading.ThreadState.Running Then
            If cTaskBar IsNot Nothing Then
                cTaskBar.SetProgressState(Me.Handle, TBPFLAG.TBPF_PAUSED)
            End If
            If Not OnAbortingAsyncOperation() Then
                e.Cancel = True
                State = System.Threading.ThreadState.AbortRequested
            Else
                e.Cancel = True
                If cTaskBar IsNot Nothing Then
                    cTaskBar.SetProgressState(Me.Handle, TBPFLAG.TBPF_NORMAL)
                End If
            End If
        ElseIf State = System.Threading.ThreadState.AbortRequested Then
            ' And evaluates both comparisons; the close is blocked only when the reason is neither
            ' None nor UserClosing.
            If e.CloseReason <> CloseReason.None And e.CloseReason <> CloseReason.UserClosing Then
                e.Cancel = True
            End If
        Else
            e.Cancel = False
        End If

    End Sub

    ''' <summary>
    ''' Detaches the form from the global logger once the window has closed.
    ''' </summary>
    Private Sub frmGenericProgressLog_Closed(sender As Object, e As System.EventArgs) Handles Me.Closed
        BaseApp.Current.GlobalLogger.UnSubscribe(Me)
        'Quando si fa l'unsubscribe si cancellano solo gli handle delle subscribe che sono stati fatte,
        'qui si tolgono anche i reference ai delegate
        '## Inizio
        Me.LogClearedDelegate = Nothing
        Me.LogEventProgressBarDelegate = Nothing
        Me.LogEventTriggeredDelegate = Nothing
        Me.PushEventProgressBarDelegate = Nothing
        Me.PopEventProgressBarDelegate = Nothing
        '## Fine
        If cTaskBar IsNot Nothing Then
            ' Clears the taskbar progress so no indicator stays after the window is gone.
            cTaskBar.SetProgressState(Me.Handle, TBPFLAG.TBPF_NOPROGRESS)
        End If

    End Sub

    ''' <summary>
    ''' Saves txtLog to "&lt;ProductInternalCode&gt;-log.txt" on the desktop, replacing any earlier
    ''' file. The text is written in the system default encoding, after two header lines and a blank
    ''' line. On success the link is hidden and the file opened through BaseApp.OpenURL. On failure
    ''' the exception is logged as Critical under sTargetArea and the link stays visible.
    ''' </summary>
    Private Sub labLink01_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labLink01.LinkClicked
        Dim bResult As Boolean = False

        Dim sFile As String = BaseApp.Current.ProductInternalCode & "-log.txt"
        Dim sFullPath As String = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, sFile)
        Try
            Dim sHeader1 As String = BaseApp.GetStringFormat("Questo file ha come nome '{0}' ed è stato salvato sul desktop.", sFile)
            Dim sHeader2 As String = BaseApp.GetString("Si prega di inviarlo all'assistenza Jallavik. Grazie.")
            Using s As New StreamWriter(sFullPath, False, System.Text.Encoding.Default)
                s.WriteLine(sHeader1)
                s.WriteLine(sHeader2)
                s.WriteLine()
                s.Write(txtLog.Text)
            End Using
            bResult = True
        Catch ex As Exception
            bResult = False
            BaseApp.Current.GlobalLogger.Append(sTargetArea, enGlobalLoggerSeverity.Critical, ex)
        Finally
            If bResult Then
                labLink01.Visible = False 'Una volta salvato il log, il controllo va nascosto
                BaseApp.OpenURL(sFullPath)
            End If
        End Try

    End Sub

#End Region

#End Region

#Region "New Constructors & Destructors"
    ''' <summary>
    ''' Sets the UI texts and styling first. With an empty area it stops there, so no delegates
    ''' exist and the form never subscribes to the logger. With an area, the grid is bound to the
    ''' bar table when its layout loads, and each logger callback is created. When clThreadSafeCalls
    ''' reports InvokeRequired, a callback passes itself to clThreadSafeCalls.Invoke; the UI work
    ''' runs only in the Else branch.
    ''' </summary>
    Public Sub New(ByVal sTargetAreaNEW As String)

        'La chiamata è richiesta dalla finestra di progettazione
        InitializeComponent()

        ' In design mode nothing below runs: cTaskBar stays Nothing and the texts stay as
        ' designed.
        If BaseApp.DesignMode Then Exit Sub

        ' Taskbar progress is used only from OS version 6.1 on.
        If Environment.OSVersion.Version >= New Version(6, 1) Then
            cTaskBar = New TaskbarListClass()
        End If

        'Aggiungere le eventuali istruzioni aggiuntive richieste dal costruttore

        Me.Text = BaseApp.GetString("Attendere, operazione in corso...")
        labJunk.Text = Me.Text

        P1.Text = BaseApp.GetString("Avanzamento")
        P2.Text = BaseApp.GetString("Dettagli")
        labLink01.Text = "      " & BaseApp.GetString("Salva il log completo su file...")
        buCancel.Text = BaseApp.GetString("&Annulla")

        BaseApp.FixDefaultFont(Me.Controls) 'Proprieta' che cambia il font in automatico

        If BaseApp.Current.ThemeMan IsNot Nothing Then
            BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            Me.Icon = BaseApp.Current.ThemeMan.ApplicationIcon(ApplicationUIElement.Default)
        End If

        If Not String.IsNullOrEmpty(sTargetAreaNEW) Then

            ' Set before DataSource is first read, because the table takes this name once and
            ' keeps it.
            TargetArea = sTargetAreaNEW & ";" & "Event"

            ' The grid is bound and given a row formatter only if the named layout loads; the
            ' logger callbacks below are created either way.
            If grdProgresso.LoadLayout("PROGRESS.CLONE") Then
                Dim fmtRow As BrightIdeasSoftware.RowFormatterDelegate
                grdProgresso.SetDataSource(DataSource, sTargetArea)
                grdProgresso.OwnerDraw = True
                ' fmtRow refers to itself inside the lambda so that it can marshal through
                ' clThreadSafeCalls; every row gets the grid's own back color.
                fmtRow = New BrightIdeasSoftware.RowFormatterDelegate(Sub(olvItem As BrightIdeasSoftware.OLVListItem)
                                                                          If clThreadSafeCalls.InvokeRequired Then
                                                                              clThreadSafeCalls.Invoke(fmtRow, olvItem)
                                                                          Else
                                                                              'Questa soluzione è usata perchè non mi riesce di usare la pro che dice di avere un backcolor di default
                                                                              olvItem.BackColor = grdProgresso.BackColor
                                                                          End If
                                                                      End Sub)
                grdProgresso.RowFormatter = fmtRow
                grdProgresso.GridLines = False
            End If
            ' Clearing the logger empties txtLog on the form as well.
            LogClearedDelegate = New EventHandler(Of EventArgs(Of String))(Sub(sender As Object, e As EventArgs(Of String))
                                                                               If clThreadSafeCalls.InvokeRequired Then
                                                                                   clThreadSafeCalls.Invoke(LogClearedDelegate, sender, e)
                                                                               Else
                                                                                   txtLog.Text = String.Empty
                                                                               End If
                                                                           End Sub)

            LogEventTriggeredDelegate = New ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs)(Sub(sender As Object, e As ExtendedLogEventArgs)
                                                                                                               If clThreadSafeCalls.InvokeRequired Then
                                                                                                                   clThreadSafeCalls.Invoke(LogEventTriggeredDelegate, sender, e)
                                                                                                               Else
                                                                                                                   ' A negative IndexPosition appends; otherwise the
                                                                                                                   ' text is inserted at that character offset, which
                                                                                                                   ' must lie within the current text or Insert throws.
                                                                                                                   If e.IndexPosition < 0 Then
                                                                                                                       txtLog.AppendText(e.Text)
                                                                                                                   Else
                                                                                                                       txtLog.Text = txtLog.Text.Insert(e.IndexPosition, e.Text)
                                                                                                                   End If
                                                                                                               End If
                                                                                                           End Sub)

            ' The push and log-progress callbacks both call proPushUpdateProgressBar, so both
            ' kinds of notification update bars the same way; the Boolean result is discarded.
            PushEventProgressBarDelegate = New ProgressBarLogEventTriggeredEventHandler(Of ProgressBarLogEventArgs)(Sub(sender As Object, e As ProgressBarLogEventArgs)
                                                                                                                        If clThreadSafeCalls.InvokeRequired Then
                                                                                                                            clThreadSafeCalls.Invoke(PushEventProgressBarDelegate, sender, e)
                                                                                                                        Else
                                                                                                                            proPushUpdateProgressBar(e.GUID, e.MaxValue, e.IncrementValue, e.Text, e.TargetArea)
                                                                                                                        End If
                                                                                                                    End Sub)

            LogEventProgressBarDelegate = New ProgressBarLogEventTriggeredEventHandler(Of ProgressBarLogEventArgs)(Sub(sender As Object, e As ProgressBarLogEventArgs)
                                                                                                                       If clThreadSafeCalls.InvokeRequired Then
                                                                                                                           clThreadSafeCalls.Invoke(LogEventProgressBarDelegate, sender, e)
                                                                                                                       Else
                                                                                                                           proPushUpdateProgressBar(e.GUID, e.MaxValue, e.IncrementValue, e.Text, e.TargetArea)
                                                                                                                       End If
                                                                                                                   End Sub)

            PopEventProgressBarDelegate = New EventHandler(Of CancelEventArgs(Of Guid))(Sub(sender As Object, e As CancelEventArgs(Of Guid))
                                                                                           If clThreadSafeCalls.InvokeRequired Then
                                                                                               clThreadSafeCalls.Invoke(PopEventProgressBarDelegate, sender, e)
                                                                                           Else
                                                                                               ' Cancel tells the logger the pop failed, e.g. when
                                                                                               ' the GUID matched no row.
                                                                                               e.Cancel = Not proPopProgressBar(e.Value)
                                                                                           End If
                                                                                       End Sub)

            ' Subscribes only after all five delegates have been assigned.
            BaseApp.Current.GlobalLogger.Subscribe(Me)

        End If
    End Sub

#End Region

End Class
