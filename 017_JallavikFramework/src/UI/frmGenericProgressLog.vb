' Shows the progress and log of an asynchronous operation in a form. After the constructor
' subscribes the form to the global logger, push, progress and pop events come in through receiver
' delegates. Each delegate is marshalled to the UI thread, then drives a main progress bar plus a
' DataTable of nested sub-progress rows shown in a grid, while log text events fill a text box.
' Load raises StartingAsyncOperation to decide between Running and an immediate abort. The State
' setter keeps the cancel button, captions and Windows taskbar progress in step. Popping the main
' GUID finishes the run and raises LastPop, and Closed unsubscribes from the logger and drops the
' delegates.
Option Explicit On
Option Infer Off

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.Core.Log

Namespace Jallavik.Framework.UI
    Public Class frmGenericProgressLog
        Implements Jallavik.Framework.App.IAppWinStyle, _
            Jallavik.Framework.Core.Log.IGlobalLoggerExtendedProgressBarListener, _
            Jallavik.Framework.Core.Log.IGlobalLoggerDumper

#Region "Declarations"
        ''' <summary>
        ''' Progress caption pattern: the text, then the current and maximum value, so "Copy", 3 and
        ''' 10 give "Copy (3/10)".
        ''' </summary>
        Private Const MASK_TEXT As String = "{0} ({1}/{2})"

        ''' <summary>
        ''' Created only outside design mode on Windows 6.1 or later. Every taskbar call first
        ''' checks for Nothing, so older systems simply show no taskbar progress.
        ''' </summary>
        Private cTaskBar As NativeMethods.TaskbarListClass
        ''' <summary>
        ''' Push compares each incoming GUID with this value. A match updates the last row of the
        ''' table instead of finding a row by GUID.
        ''' </summary>
        Private gLastGuid As Guid = New Guid(Int32.MaxValue, CType(Int16.MaxValue, System.Int16), CType(Int16.MaxValue, System.Int16), CType(255, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte), CType(255, Byte))
        ''' <summary>
        ''' First non-empty area passed with a main-bar push. The main bar logs its text under this
        ''' area, falling back to TargetArea while it is empty.
        ''' </summary>
        Private sFirstTargetArea As String

        ''' <summary>
        ''' Built on first read of DataSource, unless a DataSet was assigned before that.
        ''' </summary>
        Private dsDataSource As DataSet = Nothing
        ''' <summary>
        ''' GUID that owns the main bar. The first main-bar update fills it while it is still empty,
        ''' and popping it ends the whole operation.
        ''' </summary>
        Private gGUIDMain As Guid = Guid.Empty
        ''' <summary>
        ''' Nesting depth of progress. A main-bar update sets it to 1, each new sub-row adds 1, and
        ''' each sub-row pop subtracts 1. Zero or less makes push and pop treat the call as a
        ''' main-bar call.
        ''' </summary>
        Private iCurrentLevel As Integer = 0
#End Region

#Region "Events"
        ''' <summary>
        ''' Returns True only when at least one handler is attached and none of them set Cancel.
        ''' With no subscriber it returns False, so Load moves straight to AbortRequested and pops
        ''' the main bar.
        ''' </summary>
        Friend Function OnStartingAsyncOperation() As Boolean
            If Me.Events.Item("StartingAsyncOperation") IsNot Nothing Then
                Dim cTmpArguments As New System.ComponentModel.CancelEventArgs
                cTmpArguments.Cancel = False
                RaiseEvent StartingAsyncOperation(Me, cTmpArguments)
                Return (Not cTmpArguments.Cancel)
            Else
                Return False
            End If
        End Function
        ''' <summary>
        ''' Handlers live in the form's Events list under a string key. The same literal key must be
        ''' used in AddHandler, RemoveHandler, RaiseEvent and the On method, or subscribers are
        ''' silently missed.
        ''' </summary>
        Public Custom Event StartingAsyncOperation As EventHandler(Of System.ComponentModel.CancelEventArgs)
            AddHandler(ByVal Value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                Me.Events.AddHandler("StartingAsyncOperation", Value)
            End AddHandler
            RemoveHandler(ByVal Value As System.EventHandler(Of System.ComponentModel.CancelEventArgs))
                Me.Events.RemoveHandler("StartingAsyncOperation", Value)
            End RemoveHandler
            RaiseEvent(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
                Dim cTmpHandler As System.EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events.Item("StartingAsyncOperation"), System.EventHandler(Of System.ComponentModel.CancelEventArgs))
                If cTmpHandler IsNot Nothing Then cTmpHandler.Invoke(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Unlike the starting check, having no handler gives True here. FormClosing treats True as
        ''' "keep running" and False, meaning a handler set Cancel, as a move to AbortRequested.
        ''' </summary>
        Friend Function OnAbortingAsyncOperation() As Boolean
            If Me.Events.Item("AbortingAsyncOperation") IsNot Nothing Then
                Dim cTmpArguments As New System.ComponentModel.CancelEventArgs
                cTmpArguments.Cancel = False
                RaiseEvent AbortingAsyncOperation(Me, cTmpArguments)
                Return (Not cTmpArguments.Cancel)
            Else
                Return True
            End If
        End Function
        Public Custom Event AbortingAsyncOperation As EventHandler(Of System.ComponentModel.CancelEventArgs)
            AddHandler(ByVal Value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                Me.Events.AddHandler("AbortingAsyncOperation", Value)
            End AddHandler
            RemoveHandler(ByVal Value As System.EventHandler(Of System.ComponentModel.CancelEventArgs))
                Me.Events.RemoveHandler("AbortingAsyncOperation", Value)
            End RemoveHandler
            RaiseEvent(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
                Dim cTmpHandler As System.EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events.Item("AbortingAsyncOperation"), System.EventHandler(Of System.ComponentModel.CancelEventArgs))
                If cTmpHandler IsNot Nothing Then cTmpHandler.Invoke(sender, e)
            End RaiseEvent
        End Event


        ''' <summary>
        ''' Raised by the main-bar pop after State has become Stopped or Aborted, so handlers see
        ''' the final state.
        ''' </summary>
        Friend Sub OnLastPop()
            If Me.Events.Item("LastPop") IsNot Nothing Then
                RaiseEvent LastPop(Me, System.EventArgs.Empty)
            End If
        End Sub
        Public Custom Event LastPop As EventHandler(Of System.EventArgs)
            AddHandler(ByVal Value As EventHandler(Of System.EventArgs))
                Me.Events.AddHandler("LastPop", Value)
            End AddHandler
            RemoveHandler(ByVal Value As System.EventHandler(Of System.EventArgs))
                Me.Events.RemoveHandler("LastPop", Value)
            End RemoveHandler
            RaiseEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
                Dim cTmpHandler As System.EventHandler(Of System.EventArgs) = CType(Me.Events.Item("LastPop"), System.EventHandler(Of System.EventArgs))
                If cTmpHandler IsNot Nothing Then cTmpHandler.Invoke(sender, e)
            End RaiseEvent
        End Event

#End Region

#Region "Properties"
        ''' <summary>
        ''' The lazy getter builds a DataSet holding one table named after TargetArea. Push and pop
        ''' fetch the table by that name, so TargetArea must be set before the first read, as the
        ''' constructor does. An assigned DataSet needs a table with that name and these columns.
        ''' </summary>
        Public Property DataSource() As DataSet
            Get
                If Me.dsDataSource Is Nothing Then
                    Dim dtTmp As New DataTable(Me.TargetArea)
                    Dim dcTmp As DataColumn = dtTmp.Columns.Add("GUID", GetType(Guid))
                    dcTmp.AllowDBNull = False
                    dcTmp.Unique = True
                    ' Level records each sub-row's nesting depth, one more than CurrentLevel at
                    ' creation.
                    dtTmp.Columns.Add("Level", GetType(Integer)).AllowDBNull = False
                    dtTmp.Columns.Add("Message", GetType(String))
                    ' CurrentRow, TotRows and Progress default to zero so a new row can be used in
                    ' arithmetic before the first update.
                    dtTmp.Columns.Add("CurrentRow", GetType(Integer)).DefaultValue = 0
                    dtTmp.Columns.Add("TotRows", GetType(Integer)).DefaultValue = 0
                    dtTmp.Columns.Add("Progress", GetType(Integer)).DefaultValue = 0
                    dtTmp.Columns.Add("Tag", GetType(String))
                    dtTmp.Columns.Add("TargetArea", GetType(String))
                    ' The GUID primary key is what lets push and pop locate a sub-row with
                    ' Rows.Find.
                    dtTmp.PrimaryKey = New DataColumn() {dcTmp}

                    Me.dsDataSource = New DataSet("Progress")
                    Me.dsDataSource.Tables.Add(dtTmp)

                End If

                Return Me.dsDataSource
            End Get
            Set(ByVal value As DataSet)
                Me.dsDataSource = value
            End Set
        End Property

        Public Property GUIDMain() As Guid
            Get
                Return Me.gGUIDMain
            End Get
            Protected Set(ByVal value As Guid)
                Me.gGUIDMain = value
            End Set
        End Property
        Public Property CurrentLevel() As Integer
            Get
                Return Me.iCurrentLevel
            End Get
            Protected Set(ByVal value As Integer)
                Me.iCurrentLevel = value
            End Set
        End Property


        Private dicResource As Dictionary(Of String, String) = Nothing
        ''' <summary>
        ''' Looks up an overridable text by key, falling back to built-in localized texts for
        ''' ThreadState names. Any other missing key returns itself. For example, with no overrides
        ''' "Running" yields the localized in-progress text and "Foo" yields "Foo". An override
        ''' stored as an empty string also falls through to these defaults.
        ''' </summary>
        Default Public Property Resource(ByVal sKey As String) As String
            Get
                Dim sTmp As String = String.Empty
                If (Me.dicResource IsNot Nothing) AndAlso (Me.dicResource.Count > 0) Then
                    If Not Me.dicResource.TryGetValue(sKey, sTmp) Then
                        sTmp = String.Empty
                    End If
                End If

                If String.IsNullOrEmpty(sTmp) Then
                    Select Case sKey
                        Case System.Threading.ThreadState.Unstarted.ToString
                            sTmp = BaseApp.GetString("Avvio dell'operazione...")

                        Case System.Threading.ThreadState.Running.ToString
                            sTmp = BaseApp.GetString("Attendere, operazione in corso...")

                        Case System.Threading.ThreadState.StopRequested.ToString, _
                                System.Threading.ThreadState.SuspendRequested.ToString, _
                                System.Threading.ThreadState.AbortRequested.ToString
                            sTmp = BaseApp.GetString("Annullamento dell'operazione...")

                        Case System.Threading.ThreadState.Stopped.ToString
                            sTmp = BaseApp.GetString("Operazione terminata")

                        Case System.Threading.ThreadState.Aborted.ToString
                            sTmp = BaseApp.GetString("Operazione annullata")

                        Case Else
                            sTmp = sKey

                    End Select
                End If

                Return sTmp
            End Get
            Set(ByVal value As String)
                ' The dictionary is created on the first assignment. Later assignments overwrite
                ' an existing key instead of throwing on a duplicate.
                If Me.dicResource Is Nothing Then
                    Me.dicResource = New Dictionary(Of String, String)
                    Me.dicResource.Add(sKey, value)
                Else
                    If Me.dicResource.ContainsKey(sKey) Then
                        Me.dicResource.Item(sKey) = value
                    Else
                        Me.dicResource.Add(sKey, value)
                    End If
                End If
            End Set
        End Property


        ''' <summary>
        ''' Starts as Unstarted, so the form's initial state matches what Load sets first.
        ''' </summary>
        Private iState As System.Threading.ThreadState = System.Threading.ThreadState.Unstarted
        Public Property State() As System.Threading.ThreadState
            Get
                Return Me.iState
            End Get
            Protected Set(ByVal value As System.Threading.ThreadState)
                ' The resource text is looked up before the switch, and each branch uses it for
                ' both the window caption and labJunk.
                Dim sTmp As String = Me.Resource(value.ToString)

                Me.iState = value
                ' Each state sets the cancel button's enablement, DialogResult and caption, the
                ' log-link visibility and the taskbar state. Button captions are also passed
                ' through Resource, keyed by their localized text, so callers can override them.
                Select Case Me.iState

                    Case System.Threading.ThreadState.Unstarted
                        Me.buCancel.Enabled = False
                        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
                        Me.buCancel.Text = Me.Resource(BaseApp.GetString("&Annulla"))
                        Me.labLink01.Visible = False
                        Me.labJunk.Text = sTmp
                        Me.Text = sTmp

                        If Me.cTaskBar IsNot Nothing Then
                            Me.cTaskBar.SetProgressState(Me.Handle, NativeMethods.TBPFLAG.TBPF_INDETERMINATE)
                        End If

                    Case System.Threading.ThreadState.Running
                        Me.buCancel.Enabled = True
                        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
                        Me.buCancel.Text = Me.Resource(BaseApp.GetString("&Annulla"))
                        Me.labLink01.Visible = False
                        Me.labJunk.Text = sTmp
                        Me.Text = sTmp

                    ' While a stop is pending the button is disabled so a second cancel cannot be
                    ' requested, and the taskbar shows the error style.
                    Case System.Threading.ThreadState.StopRequested, System.Threading.ThreadState.SuspendRequested, System.Threading.ThreadState.AbortRequested
                        Me.buCancel.Enabled = False
                        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
                        Me.buCancel.Text = Me.Resource(BaseApp.GetString("Attendi"))
                        Me.labLink01.Visible = False
                        Me.labJunk.Text = sTmp
                        Me.Text = sTmp

                        If Me.cTaskBar IsNot Nothing Then
                            Me.cTaskBar.SetProgressState(Me.Handle, NativeMethods.TBPFLAG.TBPF_ERROR)
                        End If

                    ' On normal completion the button becomes a close button returning OK, the
                    ' save-log link appears and the details tab is brought forward.
                    Case System.Threading.ThreadState.Stopped
                        Me.buCancel.Enabled = True
                        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.OK
                        Me.buCancel.Text = Me.Resource(BaseApp.GetString("&Chiudi"))
                        Me.labLink01.Visible = True
                        Me.labJunk.Text = sTmp
                        Me.Text = sTmp
                        Me.T1.SelectedTab = Me.P2

                        If Me.cTaskBar IsNot Nothing Then
                            Me.cTaskBar.SetProgressState(Me.Handle, NativeMethods.TBPFLAG.TBPF_NOPROGRESS)
                        End If

                    ' Same as Stopped, except that the close button returns Abort so the caller
                    ' can tell a cancelled run from a finished one.
                    Case System.Threading.ThreadState.Aborted
                        Me.buCancel.Enabled = True
                        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Abort
                        Me.buCancel.Text = Me.Resource(BaseApp.GetString("&Chiudi"))
                        Me.labLink01.Visible = True
                        Me.labJunk.Text = sTmp
                        Me.Text = sTmp
                        Me.T1.SelectedTab = Me.P2

                        If Me.cTaskBar IsNot Nothing Then
                            Me.cTaskBar.SetProgressState(Me.Handle, NativeMethods.TBPFLAG.TBPF_NOPROGRESS)
                        End If

                End Select
            End Set
        End Property


        ''' <summary>
        ''' Passes straight through to the picture box image.
        ''' </summary>
        Public Property OperationIcon() As System.Drawing.Image
            Get
                Return Me.picIco.Image
            End Get
            Set(ByVal value As System.Drawing.Image)
                Me.picIco.Image = value
            End Set
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' Chooses which bar an update targets. An empty GUID, CurrentLevel at or below zero, or
        ''' the main GUID goes to the main bar. The sentinel goes to the last table row, or to the
        ''' main bar when there are no rows or no level. Any other GUID finds or creates a sub-row.
        ''' For example, from level 0: push A hits the main bar (GUIDMain=A, level 1), push B adds a
        ''' Level 2 row (level 2), and push A again updates the main bar and sets the level back to
        ''' 1.
        ''' </summary>
        Protected Overridable Function proPushUpdateProgressBar(ByVal gGUID As Guid, ByVal iMaxValue As Integer, ByVal iIncrementValue As Integer, ByVal sText As String, ByVal sArea As String) As Boolean
            Dim bRet As Boolean = False
            Try
                If gGUID = Guid.Empty Then
                    'GUID Empty
                    If String.IsNullOrEmpty(Me.sFirstTargetArea) AndAlso (Not String.IsNullOrEmpty(sArea)) Then Me.sFirstTargetArea = sArea
                    ' An empty GUID still reaches priUpdateBar, which adopts it as GUIDMain only
                    ' while GUIDMain is empty.
                    bRet = Me.priUpdateBar(gGUID, iMaxValue, iIncrementValue, sText)

                ElseIf gGUID = Me.gLastGuid Then
                    'last pushed guid
                    Dim dtTmp As DataTable = Me.DataSource.Tables.Item(Me.TargetArea)
                    Dim iCount As Integer = dtTmp.Rows.Count
                    ' With no rows or no level, the sentinel has no sub-row to update, so it falls
                    ' back to the main bar.
                    If (iCount = 0) Or (Me.CurrentLevel <= 0) Then
                        If String.IsNullOrEmpty(Me.sFirstTargetArea) AndAlso (Not String.IsNullOrEmpty(sArea)) Then Me.sFirstTargetArea = sArea
                        bRet = Me.priUpdateBar(gGUID, iMaxValue, iIncrementValue, sText)
                    Else
                        ' Treats the last row in table order as the most recently pushed sub-row.
                        bRet = Me.priUpdateBar(dtTmp.Rows.Item(iCount - 1), gGUID, iMaxValue, iIncrementValue, sText)
                    End If

                ElseIf (Me.CurrentLevel <= 0) Or (gGUID = Me.GUIDMain) Then
                    'new guid incoming. When CurrentLevel=0 or GUIDMain = GUID => Reset progress bar
                    bRet = Me.priUpdateBar(gGUID, iMaxValue, iIncrementValue, sText)

                Else
                    'new guid incoming
                    Dim dtTmp As DataTable = Me.DataSource.Tables.Item(Me.TargetArea)
                    ' A GUID already in the table is updated in place, and a new one gets a
                    ' detached row.
                    Dim dr As DataRow = dtTmp.Rows.Find(gGUID)
                    If dr Is Nothing Then

                        dr = dtTmp.NewRow
                        dr.Item("GUID") = gGUID
                        ' The new row sits one level below the current depth.
                        dr.Item("Level") = Me.CurrentLevel + 1
                        dr.Item("TotRows") = 0
                        dr.Item("CurrentRow") = 0
                        dr.Item("Progress") = 0
                        If (Not String.IsNullOrEmpty(sArea)) Then dr.Item("TargetArea") = sArea

                    End If
                    ' The row is added and the depth raised only when the update succeeded and the
                    ' row was new, which shows as Detached. Repeated pushes of a known GUID
                    ' therefore never change the depth.
                    bRet = Me.priUpdateBar(dr, gGUID, iMaxValue, iIncrementValue, sText)
                    If bRet Then
                        If dr.RowState = DataRowState.Detached Then
                            dtTmp.Rows.Add(dr)
                            Me.CurrentLevel += 1
                        End If
                    End If

                End If

            Catch ex As Exception
                ' Any exception is swallowed and reported as False, which the pop delegate turns
                ' into a cancel flag for the logger.
                bRet = False
            End Try
            Return bRet
        End Function
        ''' <summary>
        ''' An empty GUID is redirected to the main GUID once one exists. Popping the main GUID, or
        ''' popping at depth zero or less, fills the bar, clears all sub-rows, sets the final State
        ''' and raises LastPop. Any other GUID removes its row and lowers the depth, and an unknown
        ''' GUID returns False. For example, Load with no starting handler pops an empty GUIDMain at
        ''' depth 0, which ends in Aborted.
        ''' </summary>
        Protected Overridable Function proPopProgressBar(ByVal gGUID As Guid) As Boolean
            Dim bRet As Boolean = False
            Try
                If (gGUID = Guid.Empty) AndAlso (Me.GUIDMain <> Guid.Empty) Then
                    bRet = Me.proPopProgressBar(Me.GUIDMain)
                Else
                    Dim dtTmp As DataTable = Me.DataSource.Tables.Item(Me.TargetArea)
                    If (Me.CurrentLevel <= 0) Or (gGUID = Me.GUIDMain) Then
                        Me.proProgresso.Value = Me.proProgresso.Maximum
                        dtTmp.Rows.Clear()

                        ' An abort request in progress turns into Aborted, and every other state
                        ' ends as Stopped.
                        If Me.State = System.Threading.ThreadState.AbortRequested Then
                            Me.State = System.Threading.ThreadState.Aborted
                        Else
                            Me.State = System.Threading.ThreadState.Stopped
                        End If

                        bRet = True
                        Me.OnLastPop()
                    Else
                        Dim dr As DataRow = dtTmp.Rows.Find(gGUID)
                        If dr IsNot Nothing Then
                            Me.CurrentLevel -= 1
                            dr.Item("Progress") = 100
                            ' AcceptChanges commits the deletion, so the row disappears from Rows
                            ' and the grid instead of staying behind marked Deleted.
                            dr.Delete()
                            dtTmp.AcceptChanges()
                            bRet = True
                        End If

                    End If

                End If
            Catch ex As Exception
                bRet = False
            End Try
            Return bRet
        End Function
        ''' <summary>
        ''' Updates the main bar. For example, with maximum 10 and value 7, a call with iMaxValue 20
        ''' and increment 3 resets the value to Minimum, sets the maximum to 20, then moves to 3 and
        ''' shows "text (3/20)". An iMaxValue of 0 or less keeps the current maximum, and a negative
        ''' increment is clamped at Minimum.
        ''' </summary>
        Private Function priUpdateBar(ByVal gGUID As Guid, ByVal iMaxValue As Integer, ByVal iIncrementValue As Integer, ByVal sText As String) As Boolean
            Dim sTmp As String = String.Empty

            'verifico la stringa corrente
            Dim sCurrent As String = If(Me.labText.Tag Is Nothing, String.Empty, Me.labText.Tag.ToString)

            'setta il guid
            If Me.GUIDMain = Guid.Empty Then Me.GUIDMain = gGUID

            'setta el max
            If iMaxValue > 0 Then
                ' A changed maximum restarts the bar at Minimum, so a new total begins counting
                ' from the start.
                If Me.proProgresso.Maximum <> iMaxValue Then Me.proProgresso.Value = Me.proProgresso.Minimum
                If Me.proProgresso.Value > iMaxValue Then Me.proProgresso.Value = iMaxValue
                Me.proProgresso.Maximum = iMaxValue
            End If

            'setta el testo array
            If (Not String.IsNullOrEmpty(sText)) AndAlso (sCurrent <> sText) Then
                ' Text is logged only when it is non-empty and differs from the last logged text
                ' kept in labText.Tag, so repeated pushes with the same text add one log line.
                BaseApp.Current.GlobalLogger.AppendLine(If(String.IsNullOrEmpty(Me.sFirstTargetArea), Me.TargetArea, Me.sFirstTargetArea), enGlobalLoggerSeverity.DBGInfo, sText)
                Me.labText.Tag = sText
            End If

            'increment the progress bar
            Dim iValue As Integer = Me.proProgresso.Value + iIncrementValue
            If iValue < Me.proProgresso.Minimum Then
                iValue = Me.proProgresso.Minimum
            ElseIf iValue > Me.proProgresso.Maximum Then
                iValue = Me.proProgresso.Maximum
            End If
            Me.proProgresso.Value = iValue


            ' The caption is rebuilt even when sText is empty, which then shows just the counts.
            sTmp = String.Format(MASK_TEXT, sText, Me.proProgresso.Value, Me.proProgresso.Maximum)

            'set the taskbar state
            If Me.cTaskBar IsNot Nothing Then
                ' The taskbar button mirrors the bar's value and maximum.
                Me.cTaskBar.SetProgressValue(Me.Handle, CType(Me.proProgresso.Value, UInt64), CType(Me.proProgresso.Maximum, UInt64))
            End If

            ' The label is only assigned when the text changes, avoiding needless repaints on
            ' frequent pushes.
            If sTmp <> Me.labText.Text Then Me.labText.Text = sTmp
            ' Every main-bar update puts the depth back at 1, whatever sub-rows are still in the
            ' table.
            Me.CurrentLevel = 1

            Return True
        End Function
        ''' <summary>
        ''' Same update applied to a sub-row's columns, falling back to the main bar when no row is
        ''' given. The Tag column holds the last logged text and Message holds the displayed
        ''' caption.
        ''' </summary>
        Private Function priUpdateBar(ByVal rowBar As DataRow, ByVal gGUID As Guid, ByVal iMaxValue As Integer, ByVal iIncrementValue As Integer, ByVal sText As String) As Boolean
            Dim bRet As Boolean = False
            If rowBar Is Nothing Then
                bRet = Me.priUpdateBar(gGUID, iMaxValue, iIncrementValue, sText)
            Else
                Dim sTmp As String = String.Empty
                Dim sCurrentMessage As String = If(rowBar.IsNull("Message"), String.Empty, rowBar.Item("Message").ToString)
                Dim sCurrentTag As String = If(rowBar.IsNull("Tag"), String.Empty, rowBar.Item("Tag").ToString)

                'setta el max
                If iMaxValue > 0 Then
                    ' A changed total restarts the row at 0, and CurrentRow is capped at the new
                    ' total.
                    If rowBar.Item("TotRows") <> iMaxValue Then rowBar.Item("CurrentRow") = 0
                    If rowBar.Item("CurrentRow") > iMaxValue Then rowBar.Item("CurrentRow") = iMaxValue
                    rowBar.Item("TotRows") = iMaxValue
                End If

                'setta el testo array
                If (Not String.IsNullOrEmpty(sText)) AndAlso (sCurrentTag <> sText) Then
                    ' Sub-row text is logged under the row's own area when one was given at
                    ' creation, otherwise under the form's TargetArea.
                    BaseApp.Current.GlobalLogger.AppendLine(If(rowBar.IsNull("TargetArea"), Me.TargetArea, rowBar.Item("TargetArea").ToString), enGlobalLoggerSeverity.DBGInfo, sText)
                    rowBar.Item("Tag") = sText
                End If

                'increment the progress bar
                Dim iValue As Integer = CType(rowBar.Item("CurrentRow") + iIncrementValue, Integer)
                If iValue < 0 Then
                    iValue = 0
                ElseIf iValue > rowBar.Item("TotRows") Then
                    iValue = CType(rowBar.Item("TotRows"), Integer)
                End If
                rowBar.Item("CurrentRow") = iValue

                'indico the progress
                rowBar.Item("Progress") = CType(100 * rowBar.Item("CurrentRow") / rowBar.Item("TotRows"), Integer)

                sTmp = String.Format(MASK_TEXT, sText, rowBar.Item("CurrentRow"), rowBar.Item("TotRows"))
                ' Message is only written when it differs from the current value.
                If sTmp <> sCurrentMessage Then rowBar.Item("Message") = sTmp

                bRet = True
            End If
            Return bRet
        End Function

        ''' <summary>
        ''' The form is painted in the Unstarted state before the starting handlers run. They are
        ''' invoked synchronously, so without the DoEvents the window could stay blank while they
        ''' work.
        ''' </summary>
        Private Sub frmGenericProgressLog_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles MyBase.Load
            Me.State = System.Threading.ThreadState.Unstarted
            Me.Invalidate()
            System.Windows.Forms.Application.DoEvents()

            If Me.OnStartingAsyncOperation Then
                Me.State = System.Threading.ThreadState.Running
            Else
                Me.State = System.Threading.ThreadState.AbortRequested
                ' With no handler, or one that cancelled, the main bar is popped at once, which
                ' moves the state from AbortRequested to Aborted and raises LastPop.
                Me.proPopProgressBar(Me.GUIDMain)
            End If
        End Sub
        ''' <summary>
        ''' While Running, closing never goes through. The taskbar is paused while handlers are
        ''' asked. False from OnAbortingAsyncOperation requests an abort, and True restores the
        ''' normal taskbar state. While an abort is pending, only the None and UserClosing close
        ''' reasons are allowed; other reasons, such as a system shutdown, are cancelled. Every
        ''' other state may close.
        ''' </summary>
        Private Sub frmGenericProgressLog_FormClosing(ByVal sender As Object, _
                    ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                Handles MyBase.FormClosing
            Select Case Me.State
                Case Threading.ThreadState.Running
                    If (Me.cTaskBar IsNot Nothing) Then Me.cTaskBar.SetProgressState(Me.Handle, NativeMethods.TBPFLAG.TBPF_PAUSED)

                    If (Not Me.OnAbortingAsyncOperation) Then
                        e.Cancel = True
                        Me.State = System.Threading.ThreadState.AbortRequested
                    Else
                        e.Cancel = True
                        If (Me.cTaskBar IsNot Nothing) Then Me.cTaskBar.SetProgressState(Me.Handle, NativeMethods.TBPFLAG.TBPF_NORMAL)
                    End If

                Case System.Threading.ThreadState.AbortRequested
                    If (e.CloseReason <> CloseReason.None) And (Not e.CloseReason = CloseReason.UserClosing) Then
                        e.Cancel = True
                    End If

                Case Else
                    e.Cancel = False

            End Select
        End Sub
        ''' <summary>
        ''' Unsubscribes first, then drops every receiver delegate so the logger holds nothing that
        ''' could reach the closed form. The taskbar progress is cleared last.
        ''' </summary>
        Private Sub frmGenericProgressLog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles MyBase.Closed
            BaseApp.Current.GlobalLogger.UnSubscribe(Me)

            Me.LogClearedDelegate = Nothing
            Me.LogEventProgressBarDelegate = Nothing
            Me.LogEventTriggeredDelegate = Nothing
            Me.PushEventProgressBarDelegate = Nothing
            Me.PopEventProgressBarDelegate = Nothing

            If (Me.cTaskBar IsNot Nothing) Then Me.cTaskBar.SetProgressState(Me.Handle, NativeMethods.TBPFLAG.TBPF_NOPROGRESS)
        End Sub
        ''' <summary>
        ''' Gives the row the grid's own background colour.
        ''' </summary>
        Private Sub grd_RowFormatter(ByVal olvItem As BrightIdeasSoftware.OLVListItem)
            olvItem.BackColor = Me.grdProgresso.BackColor
        End Sub

        ''' <summary>
        ''' Writes the whole log text box to a file named after the product code on the desktop,
        ''' overwriting any earlier copy in the system default encoding. It then opens that file
        ''' with its associated program. A note about the file is inserted into the log first. bErr
        ''' becomes True only after the write, so the link hides only on success, and a failure is
        ''' logged with the link left visible.
        ''' </summary>
        Private Sub labLink01_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labLink01.LinkClicked
            Dim bErr As Boolean = False
            Try
                Dim sFile01 As String = String.Format("{0}-log.txt", BaseApp.Current.ProductInternalCode)
                Dim sMsg01 As String = String.Concat(BaseApp.GetStringFormat("Questo file ha come nome '{0}' ed è stato salvato sul desktop", sFile01), ". ", Environment.NewLine)
                Dim sMsg02 As String = String.Concat(BaseApp.GetString("Si prega di inviarlo all'assistenza Jallavik. Grazie"), ". ", Environment.NewLine)
                Dim sTmp As String = My.Computer.FileSystem.SpecialDirectories.Desktop & "\" & sFile01

                BaseApp.Current.GlobalLogger.InsertLine(Me.sTargetArea, enGlobalLoggerSeverity.DBGInfo, sMsg01 & sMsg02)
                Using prova As System.IO.StreamWriter = New System.IO.StreamWriter(sTmp, False, System.Text.Encoding.Default)
                    prova.Write(Me.txtLog.Text)
                End Using

                bErr = True
                If bErr Then
                    System.Diagnostics.Process.Start(sTmp)
                End If

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(Me.sTargetArea, enGlobalLoggerSeverity.DBGInfo, ex)
            Finally
                If bErr Then
                    Me.labLink01.Visible = False
                End If
            End Try
        End Sub

#End Region

#Region "Priv Methods"
        ''' <summary>
        ''' Design mode skips all runtime setup. An empty area name leaves the form without a
        ''' TargetArea, grid binding or logger subscription, so it then receives no progress or log
        ''' events. The area gets an ";Event" suffix, and the DataSource table is named after that
        ''' suffixed value.
        ''' </summary>
        Public Sub New(ByVal sTargetAreaNEW As String)
            Me.InitializeComponent()

            If Not BaseApp.DesignMode Then
                If Environment.OSVersion.Version >= New Version(6, 1) Then
                    'Version must be >= Windows 7.0 (6.1)
                    cTaskBar = New NativeMethods.TaskbarListClass
                End If

                Me.Text = BaseApp.GetString("Attendere, operazione in corso...")
                Me.labJunk.Text = Me.Text

                Me.P1.Text = BaseApp.GetString("Avanzamento")
                Me.P2.Text = BaseApp.GetString("Dettagli")
                Me.labLink01.Text = String.Concat("      ", BaseApp.GetString("Salva il log completo su file..."))
                Me.buCancel.Text = BaseApp.GetString("&Annulla")

                BaseApp.FixDefaultFont(Me.Controls)

                If BaseApp.Current.ThemeMan IsNot Nothing Then
                    BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
                    Me.Icon = BaseApp.Current.ThemeMan.ApplicationIcon(Jallavik.Framework.UI.EasyRender.ApplicationUIElement.Default)
                End If

                'setto la target area dove alloggia la griglia
                If Not String.IsNullOrEmpty(sTargetAreaNEW) Then
                    'creo la dataaource con tutte le colonne
                    Me.TargetArea = String.Concat(sTargetAreaNEW, ";Event")

                    'carico il layout predefinito
                    If Me.grdProgresso.LoadLayout("PROGRESS.CLONE") Then
                        Dim fnRowFormatter As BrightIdeasSoftware.RowFormatterDelegate
                        ' The grid is bound only when the saved layout loads, so a missing layout
                        ' leaves the grid without data although progress still updates.
                        Me.grdProgresso.SetDataSource(Me.DataSource, sTargetArea)

                        'inizializzo i riferimenti ai dati che dovrà caricare
                        Me.grdProgresso.OwnerDraw = True
                        ' The row formatter and each logger delegate below re-invoke themselves
                        ' through clThreadSafeCalls when it reports InvokeRequired, so their
                        ' control work runs only in the non-invoking branch.
                        fnRowFormatter = Sub(ByVal olvItem As BrightIdeasSoftware.OLVListItem)
                                             If clThreadSafeCalls.InvokeRequired Then
                                                 clThreadSafeCalls.Invoke(fnRowFormatter, New Object() {olvItem})
                                             Else
                                                 olvItem.BackColor = Me.grdProgresso.BackColor
                                             End If
                                         End Sub
                        Me.grdProgresso.RowFormatter = fnRowFormatter

                        'set the highlight row
                        Me.grdProgresso.GridLines = False
                    End If

                    Me.LogClearedDelegate = Sub(ByVal sender As Object, ByVal e As EventArgs(Of String))
                                                If clThreadSafeCalls.InvokeRequired Then
                                                    clThreadSafeCalls.Invoke(Me.LogClearedDelegate, New Object() {sender, e})
                                                Else
                                                    Me.txtLog.Text = String.Empty
                                                End If
                                            End Sub
                    Me.LogEventTriggeredDelegate = Sub(ByVal sender As Object, ByVal e As ExtendedLogEventArgs)
                                                       If clThreadSafeCalls.InvokeRequired Then
                                                           clThreadSafeCalls.Invoke(Me.LogEventTriggeredDelegate, New Object() {sender, e})
                                                       Else
                                                           ' A negative IndexPosition appends the text, and any
                                                           ' other value inserts it at that character position
                                                           ' in the existing log.
                                                           If e.IndexPosition < 0 Then
                                                               Me.txtLog.AppendText(e.Text)
                                                           Else
                                                               Me.txtLog.Text = Me.txtLog.Text.Insert(e.IndexPosition, e.Text)
                                                           End If
                                                       End If
                                                   End Sub

                    ' Push and plain progress events take the same route, so the push and progress
                    ' paths behave identically.
                    Me.PushEventProgressBarDelegate = Sub(ByVal sender As Object, ByVal e As ProgressBarLogEventArgs)
                                                          If clThreadSafeCalls.InvokeRequired Then
                                                              clThreadSafeCalls.Invoke(Me.PushEventProgressBarDelegate, New Object() {sender, e})
                                                          Else
                                                              Me.proPushUpdateProgressBar(e.GUID, e.MaxValue, e.IncrementValue, e.Text, e.TargetArea)
                                                          End If
                                                      End Sub
                    Me.LogEventProgressBarDelegate = Sub(ByVal sender As Object, ByVal e As ProgressBarLogEventArgs)
                                                         If clThreadSafeCalls.InvokeRequired Then
                                                             clThreadSafeCalls.Invoke(Me.LogEventProgressBarDelegate, New Object() {sender, e})
                                                         Else
                                                             Me.proPushUpdateProgressBar(e.GUID, e.MaxValue, e.IncrementValue, e.Text, e.TargetArea)
                                                         End If
                                                     End Sub
                    Me.PopEventProgressBarDelegate = Sub(ByVal sender As Object, ByVal e As CancelEventArgs(Of Guid))
                                                         If clThreadSafeCalls.InvokeRequired Then
                                                             clThreadSafeCalls.Invoke(Me.PopEventProgressBarDelegate, New Object() {sender, e})
                                                         Else
                                                             ' A failed pop, such as an unknown GUID, is reported
                                                             ' back to the logger by setting Cancel.
                                                             e.Cancel = Not Me.proPopProgressBar(e.Value)
                                                         End If
                                                     End Sub


                    ' Subscription comes last, after every delegate is assigned, so events
                    ' arriving at once already find their handlers.
                    BaseApp.Current.GlobalLogger.Subscribe(Me)

                End If
            End If
        End Sub
#End Region




#Region "IAppWinStyle"
        ''' <summary>
        ''' Exposes the title panel to the application styling.
        ''' </summary>
        Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() Implements Jallavik.Framework.App.IAppWinStyle.TitleControls
            Get
                Return New Control() {Me.panTitolo}
            End Get
        End Property

        Public ReadOnly Property ApplyFormatMask() As Boolean
            Get
                Return False
            End Get
        End Property
#End Region

#Region "IGlobalLogger"
        Private deleLogClearedDelegate As EventHandler(Of EventArgs(Of String))
        ''' <summary>
        ''' The logger reads these receiver properties to reach the form. They are set in the
        ''' constructor and cleared on Closed.
        ''' </summary>
        Public Property LogClearedDelegate() As EventHandler(Of EventArgs(Of String)) Implements ILogClearedReceiver.LogClearedDelegate
            Get
                Return Me.deleLogClearedDelegate
            End Get
            Protected Set(ByVal value As EventHandler(Of EventArgs(Of String)))
                Me.deleLogClearedDelegate = value
            End Set
        End Property

        Private deleLogEventProgressBarDelegate As ProgressBarLogEventTriggeredEventHandler(Of ProgressBarLogEventArgs)
        ''' <summary>
        ''' The only receiver delegate with a public setter.
        ''' </summary>
        Public Property LogEventProgressBarDelegate() As ProgressBarLogEventTriggeredEventHandler(Of ProgressBarLogEventArgs) Implements IProgressBarLogReceiver.LogEventProgressBarDelegate
            Get
                Return Me.deleLogEventProgressBarDelegate
            End Get
            Set(ByVal value As ProgressBarLogEventTriggeredEventHandler(Of ProgressBarLogEventArgs))
                Me.deleLogEventProgressBarDelegate = value
            End Set
        End Property

        Private deleLogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs)
        Public Property LogEventTriggeredDelegate() As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) Implements ILogEventTriggeredReceiver.LogEventTriggeredDelegate
            Get
                Return Me.deleLogEventTriggeredDelegate
            End Get
            Protected Set(ByVal value As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs))
                Me.deleLogEventTriggeredDelegate = value
            End Set
        End Property


        ''' <summary>
        ''' Mirrors the logger's own minimum severity, so the form receives the same levels the
        ''' logger keeps.
        ''' </summary>
        Public ReadOnly Property MinimalSeverity() As enGlobalLoggerSeverity Implements IGlobalLoggerReceiver.MinimalSeverity
            Get
                Return BaseApp.Current.GlobalLogger.MinimalSeverity
            End Get
        End Property

        Private delePopEventProgressBarDelegate As EventHandler(Of CancelEventArgs(Of Guid))
        Public Property PopEventProgressBarDelegate() As EventHandler(Of CancelEventArgs(Of Guid)) Implements IProgressBarLogReceiver.PopEventProgressBarDelegate
            Get
                Return Me.delePopEventProgressBarDelegate
            End Get
            Protected Set(ByVal value As EventHandler(Of CancelEventArgs(Of Guid)))
                Me.delePopEventProgressBarDelegate = value
            End Set
        End Property

        Private delePushEventProgressBarDelegate As ProgressBarLogEventTriggeredEventHandler(Of ProgressBarLogEventArgs)
        Public Property PushEventProgressBarDelegate() As ProgressBarLogEventTriggeredEventHandler(Of ProgressBarLogEventArgs) Implements IProgressBarLogReceiver.PushEventProgressBarDelegate
            Get
                Return Me.delePushEventProgressBarDelegate
            End Get
            Protected Set(ByVal value As ProgressBarLogEventTriggeredEventHandler(Of ProgressBarLogEventArgs))
                Me.delePushEventProgressBarDelegate = value
            End Set
        End Property

        Private sTargetArea As String
        ''' <summary>
        ''' Holds the area with the ";Event" suffix. The table name, the log calls and DumpTitle all
        ''' use it.
        ''' </summary>
        Public Property TargetArea() As String Implements IGlobalLoggerChainReceiver.TargetArea
            Get
                Return Me.sTargetArea
            End Get
            Protected Set(ByVal value As String)
                Me.sTargetArea = value
            End Set
        End Property
#End Region

#Region "IGlobalLoggerDumper"
        Public ReadOnly Property DumpTitle() As String Implements IGlobalLoggerDumper.DumpTitle
            Get
                ' Combines the area and the severity, for example "Import;Event - DBGInfo".
                Return String.Format(BaseApp.GetString("{0} - {1}"), Me.TargetArea, Me.MinimalSeverity)
            End Get
        End Property

        Public ReadOnly Property DumpContent() As String Implements IGlobalLoggerDumper.DumpContent
            Get
                ' Returns the text box content as currently shown.
                Return CStr(Me.txtLog.Text)
            End Get
        End Property
#End Region

    End Class
End Namespace
