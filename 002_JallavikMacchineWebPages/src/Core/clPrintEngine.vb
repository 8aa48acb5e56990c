' Drives report output for print jobs. It picks reports for a document, opens the document form
' that can preview, print or export them, and drains per-job and per-machinery queues of
' clPrintReport items. The RebuildPrintReportQueueOperationState overloads walk job, machinery,
' document and report in that order: they stamp operation and state, number QueueOrder and enqueue
' processable reports. The DeQueue overloads then consume those queues, running each report
' through a form, a PDF merge or a database attach. State changes go through OnQueueStateChanged
' and OnReportStateChanged, whose cancelable events can abort a pass, and QueueCount with its
' start-of-pass baseline feeds GetDeQueuePercentuage.
Imports Jallavik.Framework
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Framework.UI.Reports.Interfaces
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Web.Pages.Core.Interfaces
Imports Jallavik.Macchine.Web.Pages.Core.Enums

Imports System.IO

Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO

Namespace Core

    Public Class clPrintEngine

#Region "Dichiarazioni"

        ''' <summary>
        ''' L'AREA associata a tutte le operazioni di stampa
        ''' </summary>
        ''' <remarks></remarks>
        Public Const AREA As String = "PrintEngine"

        ''' <summary>
        ''' Semicolon-separated list of logger areas that the per-operation listeners subscribe to.
        ''' It adds "Indicate" and "Prompts" to AREA, so warnings logged under those areas while a
        ''' form operation runs also end up in the captured error text.
        ''' </summary>
        Public Const LOGGER_AREAS As String = "Indicate;Prompts;" & AREA

#Region "Events"

#Region "Helper"

        ''' <summary>
        ''' Backing store for every custom event below. It stays Nothing until the first handler is
        ''' added, so the On... methods test this field first and skip the lookup without allocating
        ''' the list.
        ''' </summary>
        Private cEvents As System.ComponentModel.EventHandlerList = Nothing

        ''' <summary>
        ''' Creates the list on first access. AddHandler and RemoveHandler both go through here, so
        ''' any subscription or unsubscription allocates it.
        ''' </summary>
        Protected Overridable ReadOnly Property Events() As System.ComponentModel.EventHandlerList
            Get
                If cEvents Is Nothing Then
                    cEvents = New System.ComponentModel.EventHandlerList()
                End If
                Return cEvents
            End Get
        End Property

#End Region

#Region "PrintEngine->"

        ''' <summary>
        ''' Definisce l'operazione da svolgere su
        ''' check del documento prima della conferma
        ''' </summary>
        ''' <param name="cDocument"></param>
        ''' <returns>True se può continuare l'operazione in corso</returns>
        ''' <remarks></remarks>
        Public Shared Function ChooseReport(ByVal cDocument As clPrintDocument) As Boolean
            ' Returns True only when the user picks a row that is not already in the document's
            ' report list. A null document, a document without a report manager, or a CountLimit
            ' of zero or less does nothing. Under CountLimit the row is added; at the limit it
            ' goes to Push instead. Example: with CountLimit 2 and two reports present, a third
            ' pick goes to Push.
            ChooseReport = False
            Dim cReportMan As absReportMan = If(cDocument Is Nothing, Nothing, cDocument.ReportManager)
            If (Not cReportMan Is Nothing AndAlso cDocument.Reports.CountLimit > 0) Then
                ' ChooseReportExtended yields Nothing when nothing is chosen, which leaves the
                ' result False.
                Dim cReportInfo As DataRow = cReportMan.ChooseReportExtended()
                If (Not cReportInfo Is Nothing AndAlso Not cDocument.Reports.Contains(cReportInfo)) Then
                    If (cDocument.Reports.Count < cDocument.Reports.CountLimit) Then
                        cDocument.Reports.Add(cReportInfo)
                    Else
                        cDocument.Reports.Push(cReportInfo)
                    End If
                    ChooseReport = True
                End If
            End If
        End Function

        ''' <summary>
        ''' Definisce l'operazione da svolgere su
        ''' check del documento prima della conferma
        ''' </summary>
        ''' <param name="cDocument"></param>
        ''' <returns>Il numero di report aggiunti</returns>
        ''' <remarks></remarks>
        Public Shared Function ChooseReportDefault(ByVal cDocument As clPrintDocument) As Integer
            ' Applies the same add-or-push rule as ChooseReport to every row the query returns.
            ' The result counts new rows only, so three returned rows with one already present
            ' give 2.
            ChooseReportDefault = 0
            Dim cReportMan As absReportMan = If(cDocument Is Nothing, Nothing, cDocument.ReportManager)
            If (Not cReportMan Is Nothing AndAlso cDocument.Reports.CountLimit > 0) Then
                Dim cReportInfos As DataRow() = cReportMan.ChooseReportsFromQuery(1)
                If (Not cReportInfos Is Nothing AndAlso cReportInfos.Length > 0) Then
                    ' Each row is checked against the live list, so once Count reaches CountLimit
                    ' during the loop, the remaining new rows switch from Add to Push.
                    For Each cReportInfo As DataRow In cReportInfos
                        If (Not cDocument.Reports.Contains(cReportInfo)) Then
                            If (cDocument.Reports.Count < cDocument.Reports.CountLimit) Then
                                cDocument.Reports.Add(cReportInfo)
                            Else
                                cDocument.Reports.Push(cReportInfo)
                            End If
                            ChooseReportDefault += 1
                        End If
                    Next
                End If
            End If
        End Function

        ''' <summary>
        ''' Apre il form built-on per la gestione dell'input dei parametri
        ''' </summary>
        ''' <param name="cDocument">Il documento che lo richiede</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetForm(ByVal cDocument As clPrintDocument) As IReportSystemSupportExtended
            ' Picks the invoke path from the calling thread: off the main thread the form is
            ' opened through clThreadSafeCalls.Invoke, on the main thread it is opened directly.
            GetForm = GetForm(cDocument, Not clThreadSafeCalls.IsMainThread())
        End Function

        ''' <summary>
        ''' Apre il form built-on per la gestione dell'input dei parametri
        ''' Not for thread call
        ''' </summary>
        ''' <param name="cDocument">Il documento che lo richiede</param>
        ''' <param name="boInvokeRequired">Force the invoke also for main thread calling</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetForm(ByVal cDocument As clPrintDocument, ByVal boInvokeRequired As Boolean) As IReportSystemSupportExtended
            ' Returns the opened form when it implements IReportSystemSupportExtended. The
            ' document's Parameters must be an OpenDocFormEventArgs and FormManager.Current must
            ' be a WinManager, otherwise the DirectCasts throw InvalidCastException. A null
            ' document or null parameters throw NullReferenceException.
            Dim cArguments As OpenFormEventArgs = If(cDocument Is Nothing, Nothing, cDocument.Parameters)
            Dim cLastForm As IReportSystemSupportExtended = Nothing
            If (Not cArguments Is Nothing) Then
                ' The listener collects warnings in LOGGER_AREAS while the form opens. Its text
                ' becomes the document's last error when opening fails.
                Using cLogger As New clGlobalLoggerDisposableSimplyListener(BaseApp.Current.GlobalLogger, enGlobalLoggerSeverity.Warning, LOGGER_AREAS)
                    Dim RV As Tuple(Of Boolean, frmDoc) = Nothing
                    cLogger.EndOfLine = "<br>"
                    ' The flag is written on the document's shared Parameters object. GetForm
                    ' opens the form hidden and Open sets the flag back to False, so whichever of
                    ' the two ran last decides.
                    cArguments.HideFormAfterInit = True
                    If (boInvokeRequired) Then
                        ' OpenDOC's result comes back through Invoke as an Object, so it is cast
                        ' back to the tuple of success flag and form.
                        RV = DirectCast(clThreadSafeCalls.Invoke(Function() DirectCast(Global.Jallavik.Framework.UI.FormManager.FormManager.Current, Global.Jallavik.Macchine.Core.WinManager.WinManager).OpenDOC(DirectCast(cArguments, OpenDocFormEventArgs))), Tuple(Of Boolean, frmDoc))
                    Else
                        RV = DirectCast(Global.Jallavik.Framework.UI.FormManager.FormManager.Current, Global.Jallavik.Macchine.Core.WinManager.WinManager).OpenDOC(DirectCast(cArguments, OpenDocFormEventArgs))
                    End If
                    ' Item1 is the success flag and Item2 the form; both must hold for the form to
                    ' be returned.
                    If (RV.Item1 AndAlso Not RV.Item2 Is Nothing) Then
                        If (TypeOf (RV.Item2) Is IReportSystemSupportExtended) Then
                            cLastForm = RV.Item2
                        Else
                            ' A form that opened but cannot run report operations is treated as an
                            ' error rather than returned as Nothing.
                            Throw New NullReferenceException("The document form does not support report operations")
                        End If
                    Else
                        ' On failure with captured warnings, the text is stored on the document
                        ' and Nothing is returned. Only a failure with no captured warnings
                        ' throws.
                        Dim sLog = cLogger.ToString()
                        If (Not String.IsNullOrEmpty(sLog)) Then
                            cDocument.GetAndSetLastErrorLog(sLog)
                        Else
                            Throw New NullReferenceException("The document form is not specified or is not valid")
                        End If
                    End If
                End Using
            Else
                Throw New NullReferenceException("The document arguments are not specified")
            End If
            Return cLastForm
        End Function

        ''' <summary>
        ''' Apre il form della gestione
        ''' </summary>
        ''' <param name="cDocument"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function Open(ByVal cDocument As clPrintDocument) As Boolean
            ' Shows the document form through the generic FormManager. The result turns False when
            ' opening fails and warnings were captured; those warnings are stored on the document.
            ' A null document or null parameters throw NullReferenceException.
            Open = True
            Dim cArguments As OpenFormEventArgs = If(cDocument Is Nothing, Nothing, cDocument.Parameters)
            If (Not cArguments Is Nothing) Then
                Using cLogger As New clGlobalLoggerDisposableSimplyListener(BaseApp.Current.GlobalLogger, enGlobalLoggerSeverity.Warning, LOGGER_AREAS)
                    cLogger.EndOfLine = "<br>"
                    ' Clears the hidden flag that GetForm may have left on the same Parameters
                    ' object.
                    cArguments.HideFormAfterInit = False
                    If (Not Global.Jallavik.Framework.UI.FormManager.FormManager.Current.Open(cArguments)) Then
                        Dim sLog = cLogger.ToString()
                        If (Not String.IsNullOrEmpty(sLog)) Then
                            cDocument.GetAndSetLastErrorLog(sLog)
                            Return False
                        End If
                    End If
                End Using
            Else
                Open = False
                Throw New NullReferenceException("The document arguments are not specified")
            End If
        End Function

        ''' <summary>
        ''' Anteprima di stampa. Gestito su a form...
        ''' </summary>
        ''' <param name="cReport">Il report da visualizzare</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function PrintPreview(cReport As clPrintReport) As Boolean
            ' Gets the document's form through GetForm, then asks it to preview the report's
            ' ReportTarget with the user's record selection formula. Returns False when the
            ' preview fails with captured warnings, which are stored on the report. A null report
            ' throws NullReferenceException.
            PrintPreview = True
            If (Not cReport Is Nothing) Then
                ' cReport.Parent is the owning document. GetForm chooses the thread path itself
                ' from the calling thread.
                Dim cLastForm As IReportSystemSupportExtended = GetForm(cReport.Parent)
                If (Not cLastForm Is Nothing) Then
                    Using cLogger As New clGlobalLoggerDisposableSimplyListener(BaseApp.Current.GlobalLogger, enGlobalLoggerSeverity.Warning, LOGGER_AREAS)
                        'Associa nella print preview la selezione formule dell'utente all'operazione da eseguire...
                        Dim cArgs As New ReportManagerParametersCancelEventArgs(cReport.ReportTarget) With {.RecordSelectionFormulaUser = cReport.RecordSelectionFormulaUser}
                        If (Not cLastForm.PrintPreview(cArgs)) Then
                            Dim sLog = cLogger.ToString()
                            If (Not String.IsNullOrEmpty(sLog)) Then
                                cReport.GetAndSetLastErrorLog(sLog)
                                Return False
                            End If
                        End If
                        ' Drops the local reference only; the form itself is not closed here.
                        cLastForm = Nothing
                    End Using
                End If
            Else
                PrintPreview = False
                Throw New NullReferenceException("The report is not specified")
            End If
        End Function

#End Region

#End Region
#End Region

#Region "Proprieta'"

        ''' <summary>
        ''' Created on first read, so CurrentJob never returns Nothing. A fresh job gets a new Guid,
        ''' this engine as owner and LastSync = Date.MinValue. The rebuild filters treat that value
        ''' as "take every processable machinery".
        ''' </summary>
        Private cCurrentJob As clPrintJob = Nothing

        Public Overridable Property CurrentJob() As clPrintJob
            Get
                If (cCurrentJob Is Nothing) Then
                    cCurrentJob = New clPrintJob(Guid.NewGuid(), Me) With {.LastSync = Date.MinValue}
                End If
                Return cCurrentJob
            End Get
            Set(ByVal value As clPrintJob)
                ' Assigning the same instance is a no-op; a different job is reparented to this
                ' engine.
                If Not (cCurrentJob Is value) Then
                    cCurrentJob = value
                    cCurrentJob.Parent = Me
                End If
            End Set
        End Property

        ''' <summary>
        ''' The report DeQueue(owner) is working on. It is set from the queue, cleared in that
        ''' method's Finally, and Nothing when idle.
        ''' </summary>
        Private cCurrentReport As clPrintReport = Nothing

        Public Overridable Property CurrentReport() As clPrintReport
            Get
                Return cCurrentReport
            End Get
            Protected Set(ByVal value As clPrintReport)
                If Not (cCurrentReport Is value) Then
                    cCurrentReport = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Reports still expected in the running pass. It is decremented once per report and raised
        ''' when a follow-up pass is queued.
        ''' </summary>
        Private iQueueCount As Integer = 0

        Public Overridable Property QueueCount() As Integer
            Get
                Return iQueueCount
            End Get
            Protected Set(ByVal value As Integer)
                ' Raises QueueCountChanged only on an actual change, so writing the same value
                ' again stays silent.
                If (iQueueCount <> value) Then
                    iQueueCount = value
                    OnQueueCountChanged()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Total queued when the current DeQueue pass started. It is the baseline for
        ''' GetDeQueuePercentuage and is 0 outside a pass.
        ''' </summary>
        Private iQueueCountLastDeQueue As Integer = 0

#End Region

#Region "Metodi"

        Protected Overridable Sub OnQueueCountChanged()
            ' Checks cEvents directly first, so raising with no subscribers never creates the
            ' EventHandlerList.
            If (Not cEvents Is Nothing AndAlso Not Events("QueueCountChanged") Is Nothing) Then
                RaiseEvent QueueCountChanged(Me, EventArgs.Empty)
            End If
        End Sub

        ''' <summary>
        ''' Stores handlers under a string key in the shared EventHandlerList. The first handler is
        ''' added to the list; later ones are combined into the stored delegate.
        ''' </summary>
        Public Custom Event QueueCountChanged As EventHandler
            AddHandler(ByVal value As EventHandler)
                Dim cHandler As EventHandler = DirectCast(Events("QueueCountChanged"), EventHandler)
                If (cHandler Is Nothing) Then
                    Events.AddHandler("QueueCountChanged", value)
                    Return
                End If
                Events("QueueCountChanged") = [Delegate].Combine(cHandler, value)
            End AddHandler
            RemoveHandler(ByVal value As EventHandler)
                ' Removal mirrors adding: with no stored delegate it defers to
                ' EventHandlerList.RemoveHandler, otherwise it removes this delegate from the
                ' combined one.
                Dim cHandler As EventHandler = DirectCast(Events("QueueCountChanged"), EventHandler)
                If (cHandler Is Nothing) Then
                    Events.RemoveHandler("QueueCountChanged", value)
                    Return
                End If
                Events("QueueCountChanged") = [Delegate].Remove(cHandler, value)
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
                ' Reads the delegate at raise time, so handlers added or removed up to this point
                ' are honoured.
                Dim cHandler As EventHandler = DirectCast(Events("QueueCountChanged"), EventHandler)
                If (Not cHandler Is Nothing) Then
                    cHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Returns False when the owner is already Aborting; the state is then left as it is and no
        ''' event is raised. Otherwise, if the state really changes, the new state is written and
        ''' QueueStateChanged fires with Cancel starting False, and a handler that sets Cancel makes
        ''' the result False. An unchanged state returns True with no event. Example: owner InQueue,
        ''' Running requested, a handler cancels: the state becomes Running, the result is False and
        ''' DeQueue sets Aborting.
        ''' </summary>
        Protected Overridable Function OnQueueStateChanged(ByVal cPrintReportQueueOwner As ISupportPrintReportQueue, ByVal iCurrentState As enPrintReportState) As Boolean

            'CheckAbort
            OnQueueStateChanged = Not (cPrintReportQueueOwner.CurrentState = enPrintReportState.Aborting)

            'Changed
            If (iCurrentState <> cPrintReportQueueOwner.CurrentState) Then

                'CheckAbort
                If (OnQueueStateChanged) Then
                    ' Only a non-aborting owner takes the new state, so an abort cannot be
                    ' overwritten by a later transition.
                    cPrintReportQueueOwner.CurrentState = iCurrentState
                End If

                'Manda un evento
                If (OnQueueStateChanged AndAlso Not cEvents Is Nothing AndAlso Not Events("QueueStateChanged") Is Nothing) Then
                    Dim cArgs As New CancelEventArgs(Of ISupportPrintReportQueue)(cPrintReportQueueOwner)
                    cArgs.Cancel = Not OnQueueStateChanged
                    RaiseEvent QueueStateChanged(Me, cArgs)
                    OnQueueStateChanged = Not cArgs.Cancel
                End If

            End If

        End Function

        ''' <summary>
        ''' Same keyed add, remove and raise pattern as QueueCountChanged, with a cancelable
        ''' argument carrying the queue owner.
        ''' </summary>
        Public Custom Event QueueStateChanged As EventHandler(Of CancelEventArgs(Of ISupportPrintReportQueue))
            AddHandler(ByVal value As EventHandler(Of CancelEventArgs(Of ISupportPrintReportQueue)))
                Dim cHandler As EventHandler(Of CancelEventArgs(Of ISupportPrintReportQueue)) = DirectCast(Events("QueueStateChanged"), EventHandler(Of CancelEventArgs(Of ISupportPrintReportQueue)))
                If (cHandler Is Nothing) Then
                    Events.AddHandler("QueueStateChanged", value)
                    Return
                End If
                Events("QueueStateChanged") = [Delegate].Combine(cHandler, value)
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs(Of ISupportPrintReportQueue)))
                Dim cHandler As EventHandler(Of CancelEventArgs(Of ISupportPrintReportQueue)) = DirectCast(Events("QueueStateChanged"), EventHandler(Of CancelEventArgs(Of ISupportPrintReportQueue)))
                If (cHandler Is Nothing) Then
                    Events.RemoveHandler("QueueStateChanged", value)
                    Return
                End If
                Events("QueueStateChanged") = [Delegate].Remove(cHandler, value)
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs(Of ISupportPrintReportQueue))
                Dim cHandler As EventHandler(Of CancelEventArgs(Of ISupportPrintReportQueue)) = DirectCast(Events("QueueStateChanged"), EventHandler(Of CancelEventArgs(Of ISupportPrintReportQueue)))
                If (Not cHandler Is Nothing) Then
                    cHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Abort is judged on the report's machinery (Parent.Parent), not on the queue owner given
        ''' to DeQueue. Unlike OnQueueStateChanged, the new state is written even while aborting.
        ''' The event fires only when not aborting and a handler exists, and its Cancel decides the
        ''' result.
        ''' </summary>
        Protected Overridable Function OnReportStateChanged(ByVal cReport As clPrintReport, ByVal iCurrentState As enPrintReportState) As Boolean

            OnReportStateChanged = Not (cReport.Parent.Parent.CurrentState = enPrintReportState.Aborting)

            'Changed
            If (iCurrentState <> cReport.CurrentState) Then
                cReport.CurrentState = iCurrentState
                If (OnReportStateChanged AndAlso Not cEvents Is Nothing AndAlso Not Events("ReportStateChanged") Is Nothing) Then
                    Dim cArgs As New CancelEventArgs(Of clPrintReport)(cReport)
                    cArgs.Cancel = Not OnReportStateChanged
                    RaiseEvent ReportStateChanged(Me, cArgs)
                    OnReportStateChanged = Not cArgs.Cancel
                End If
            End If

        End Function

        ''' <summary>
        ''' Cancelable per-report counterpart of QueueStateChanged, stored the same way.
        ''' </summary>
        Public Custom Event ReportStateChanged As EventHandler(Of CancelEventArgs(Of clPrintReport))
            AddHandler(ByVal value As EventHandler(Of CancelEventArgs(Of clPrintReport)))
                Dim cHandler As EventHandler(Of CancelEventArgs(Of clPrintReport)) = DirectCast(Events("ReportStateChanged"), EventHandler(Of CancelEventArgs(Of clPrintReport)))
                If (cHandler Is Nothing) Then
                    Events.AddHandler("ReportStateChanged", value)
                    Return
                End If
                Events("ReportStateChanged") = [Delegate].Combine(cHandler, value)
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs(Of clPrintReport)))
                Dim cHandler As EventHandler(Of CancelEventArgs(Of clPrintReport)) = DirectCast(Events("ReportStateChanged"), EventHandler(Of CancelEventArgs(Of clPrintReport)))
                If (cHandler Is Nothing) Then
                    Events.RemoveHandler("ReportStateChanged", value)
                    Return
                End If
                Events("ReportStateChanged") = [Delegate].Remove(cHandler, value)
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs(Of clPrintReport))
                Dim cHandler As EventHandler(Of CancelEventArgs(Of clPrintReport)) = DirectCast(Events("ReportStateChanged"), EventHandler(Of CancelEventArgs(Of clPrintReport)))
                If (Not cHandler Is Nothing) Then
                    cHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Viene richiamato prima della fine di una coda che riguarda un determinato
        ''' argomento di operazione
        ''' </summary>
        ''' <param name="iCurrentState">The property value</param>
        ''' <returns>The value replaced by the function</returns>
        ''' <remarks></remarks>
        Protected Friend Overridable Function OnJobEnding(ByVal iCurrentState As enPrintReportState) As enPrintReportState
            ' Starts from the passed state. JobEnding subscribers can replace Value. The current
            ' job's JobEndingDelegate then gets the same args, but only if no subscriber set
            ' Cancel. The returned state is the last replacement. Example: Ended passed, a
            ' subscriber sets EndedWithErrors and no delegate is set, so the result is
            ' EndedWithErrors.
            OnJobEnding = iCurrentState
            Dim cArgsCancel As CancelEventArgs(Of enPrintReportState) = Nothing
            If (Not cEvents Is Nothing AndAlso Not Events("JobEnding") Is Nothing) Then
                cArgsCancel = New CancelEventArgs(Of enPrintReportState)(iCurrentState) With {.Cancel = False}
                RaiseEvent JobEnding(Me, cArgsCancel)
                If (Not cArgsCancel.Value = OnJobEnding) Then
                    OnJobEnding = cArgsCancel.Value
                End If
            End If
            ' Reads the field rather than CurrentJob, so a missing job is not created just to look
            ' for a delegate.
            If (Not cCurrentJob Is Nothing AndAlso Not cCurrentJob.JobEndingDelegate Is Nothing) Then
                If (cArgsCancel Is Nothing) Then
                    cArgsCancel = New CancelEventArgs(Of enPrintReportState)(iCurrentState) With {.Cancel = False}
                End If
                ' A cancel from the event blocks the job delegate, but the value a subscriber set
                ' is still applied.
                If (Not cArgsCancel.Cancel) Then
                    cCurrentJob.JobEndingDelegate.Invoke(Me, cArgsCancel)
                End If
                If (Not cArgsCancel.Value = OnJobEnding) Then
                    OnJobEnding = cArgsCancel.Value
                End If
            End If
        End Function

        Public Custom Event JobEnding As EventHandler(Of CancelEventArgs(Of enPrintReportState))
            AddHandler(ByVal value As EventHandler(Of CancelEventArgs(Of enPrintReportState)))
                Dim cHandler As EventHandler(Of CancelEventArgs(Of enPrintReportState)) = DirectCast(Events("JobEnding"), EventHandler(Of CancelEventArgs(Of enPrintReportState)))
                If (cHandler Is Nothing) Then
                    Events.AddHandler("JobEnding", value)
                    Return
                End If
                Events("JobEnding") = [Delegate].Combine(cHandler, value)
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs(Of enPrintReportState)))
                Dim cHandler As EventHandler(Of CancelEventArgs(Of enPrintReportState)) = DirectCast(Events("JobEnding"), EventHandler(Of CancelEventArgs(Of enPrintReportState)))
                If (cHandler Is Nothing) Then
                    Events.RemoveHandler("JobEnding", value)
                    Return
                End If
                Events("JobEnding") = [Delegate].Remove(cHandler, value)
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs(Of enPrintReportState))
                Dim cHandler As EventHandler(Of CancelEventArgs(Of enPrintReportState)) = DirectCast(Events("JobEnding"), EventHandler(Of CancelEventArgs(Of enPrintReportState)))
                If (Not cHandler Is Nothing) Then
                    cHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Viene richiamato alla fine di una serie di richieste batch
        ''' </summary>
        ''' <param name="iCurrentState">The property value</param>
        ''' <remarks></remarks>
        Protected Friend Overridable Function OnJobEnded(ByVal iCurrentState As enPrintReportState) As Boolean
            ' Returns True when at least one listener ran, either the JobEnded event or the job's
            ' JobEndedDelegate. When both exist they receive the same args instance.
            OnJobEnded = False
            Dim cArgsEvent As EventArgs(Of enPrintReportState) = Nothing
            If (Not cEvents Is Nothing AndAlso Not Events("JobEnded") Is Nothing) Then
                cArgsEvent = New EventArgs(Of enPrintReportState)(iCurrentState)
                RaiseEvent JobEnded(Me, cArgsEvent)
                OnJobEnded = True
            End If
            If (Not cCurrentJob Is Nothing AndAlso Not cCurrentJob.JobEndedDelegate Is Nothing) Then
                If (cArgsEvent Is Nothing) Then
                    cArgsEvent = New EventArgs(Of enPrintReportState)(iCurrentState)
                End If
                cCurrentJob.JobEndedDelegate.Invoke(Me, cArgsEvent)
                OnJobEnded = True
            End If
        End Function

        Public Custom Event JobEnded As EventHandler(Of EventArgs(Of enPrintReportState))
            AddHandler(ByVal value As EventHandler(Of EventArgs(Of enPrintReportState)))
                Dim cHandler As EventHandler(Of EventArgs(Of enPrintReportState)) = DirectCast(Events("JobEnded"), EventHandler(Of EventArgs(Of enPrintReportState)))
                If (cHandler Is Nothing) Then
                    Events.AddHandler("JobEnded", value)
                    Return
                End If
                Events("JobEnded") = [Delegate].Combine(cHandler, value)
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of enPrintReportState)))
                Dim cHandler As EventHandler(Of EventArgs(Of enPrintReportState)) = DirectCast(Events("JobEnded"), EventHandler(Of EventArgs(Of enPrintReportState)))
                If (cHandler Is Nothing) Then
                    Events.RemoveHandler("JobEnded", value)
                    Return
                End If
                Events("JobEnded") = [Delegate].Remove(cHandler, value)
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of enPrintReportState))
                Dim cHandler As EventHandler(Of EventArgs(Of enPrintReportState)) = DirectCast(Events("JobEnded"), EventHandler(Of EventArgs(Of enPrintReportState)))
                If (Not cHandler Is Nothing) Then
                    cHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Elimina le operazioni di stampa coinvolte dall'ultima o da una specifica
        ''' operazione
        ''' </summary>
        ''' <param name="iTotProcessed">Totale dei report processati</param>
        ''' <returns>Lo stato finale della coda</returns>
        ''' <remarks></remarks>
        Public Function DeQueue(ByRef iTotProcessed As Integer) As enPrintReportState
            ' Drains whatever queues the last rebuild left. If the job queue is Nothing, each
            ' machinery queue is drained in turn; if it has items, the job is drained as one
            ' owner. iTotProcessed returns the successful reports and the result is the last state
            ' reached. QueueCount and its baseline are cleared at the end, so QueueCountChanged
            ' ends on 0.
            DeQueue = enPrintReportState.None

            'Variabili locali
            Dim cJob As clPrintJob = Me.CurrentJob
            Dim iTotMachineryReports As Integer = 0

            iTotProcessed = 0 'Totale processati

            'Check delle liste esistenti
            If (cJob.PrintReportQueue Is Nothing) Then

                'Validazione della presenza degli item
                'Se non ho nessun item ready non posso
                'proseguire...
                For Each cMac As clPrintMachinery In cJob.Machineries
                    ' A machinery with a Nothing or empty queue adds nothing. If all are empty the
                    ' sum stays 0 and the pass does nothing.
                    If (Not cMac.PrintReportQueue Is Nothing AndAlso cMac.PrintReportQueue.Count > 0) Then
                        iTotMachineryReports += cMac.PrintReportQueue.Count
                    End If
                Next

                'Se ho gli elementi faccio il caso da reboot
                'devo mantenere un elemento comune
                If (iTotMachineryReports > 0) Then

                    'Assegno il globale
                    iQueueCountLastDeQueue = iTotMachineryReports
                    ' Baseline and counter start equal, so progress starts at 0%. Example: two
                    ' machineries with 3 and 2 queued set both values to 5.
                    Me.QueueCount = iTotMachineryReports

                    'Vado a girare i vari dequeue
                    For Each cMac As clPrintMachinery In cJob.Machineries
                        ' Calls the owner overload. The result is read from each machinery's state
                        ' after its pass, and Aborting or Aborted stops the remaining machineries.
                        iTotProcessed += Me.DeQueue(cMac)
                        DeQueue = cMac.CurrentState
                        If (DeQueue = enPrintReportState.Aborting Or DeQueue = enPrintReportState.Aborted) Then
                            Exit For
                        End If
                    Next

                    iTotMachineryReports = 0

                End If

            ElseIf (cJob.PrintReportQueue.Count > 0) Then

                'Questo caso simula banalmente l'operazione dal form
                'Deve fare un reset della PrintQueue globale per 
                'rispettare l'elenco degli item
                iTotMachineryReports = cJob.PrintReportQueue.Count

                'Assegno il globale
                iQueueCountLastDeQueue = iTotMachineryReports
                ' A job queue that exists but is empty matches neither branch, so the call returns
                ' None with no work done.
                Me.QueueCount = iTotMachineryReports

                'Processing
                iTotProcessed = DeQueue(cJob)
                ' The job-wide result is the job's own state after it has been drained.
                DeQueue = cJob.CurrentState
                iTotMachineryReports = 0

            End If

            'Reset delle queue
            iQueueCountLastDeQueue = 0
            Me.QueueCount = 0

        End Function

        ''' <summary>
        ''' Questo metodo va chiamato inserendo una CROSS Form strategy
        ''' cioè il form validante deve essere in grado di gestire la stampa
        ''' restituisce il totale report processati
        ''' </summary>
        ''' <param name="cPrintReportQueueOwner"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function DeQueue(ByVal cPrintReportQueueOwner As ISupportPrintReportQueue) As Integer
            ' Drains one owner's queue report by report. The owner is moved to Running first; a
            ' cancelled change marks it Aborting, and the following reports then end Aborted. Each
            ' report returning 0 counts as a failure, and the queue may be refilled for a
            ' follow-up pass after each report. The Finally settles the owner: Aborting becomes
            ' Aborted, any failure gives EndedWithErrors, otherwise Ended. Returns the successful
            ' count; a Nothing owner returns 0 untouched.
            Dim iTotProcessed As Integer = 0 'Totale processati
            Dim iTotEnqueued As Integer = 0 'Totale errori

            'Check
            If Not (cPrintReportQueueOwner Is Nothing) Then
                Try

                    'Operations
                    If (cPrintReportQueueOwner.IsProcessable AndAlso Not Me.OnQueueStateChanged(cPrintReportQueueOwner, Jallavik.Macchine.Web.Pages.Core.Enums.enPrintReportState.Running)) Then
                        ' A non-processable owner keeps its current state, and its reports still
                        ' run against that state.
                        cPrintReportQueueOwner.CurrentState = enPrintReportState.Aborting
                    End If

                    'Processamento dei report se presenti e non bloccata la coda principale
                    If (Not cPrintReportQueueOwner.PrintReportQueue Is Nothing AndAlso cPrintReportQueueOwner.PrintReportQueue.Count > 0) Then

                        'All'inizio prendo un nuovo elemento con dequeue e non peek,
                        'Ma resetto la lista dopo il loop
                        CurrentReport = cPrintReportQueueOwner.PrintReportQueue.Dequeue()

                        'Salvo l'ultimo form per saltare reinizializzazioni riutilizzabili
                        'La coda globale chiederà ogni volta elementi come parametro facendo ciclare il processore
                        Dim cLastDocument As clPrintDocument = Nothing
                        ' The form is carried between iterations by reference, so consecutive
                        ' reports of one document share it. It is dropped when the document
                        ' changes.
                        Dim cLastForm As IReportSystemSupportExtended = Nothing

                        'Ciclo sino al continuo
                        Do While Not (CurrentReport Is Nothing)

                            'Scalo
                            Me.QueueCount -= 1

                            'Ridetermino il form se necessario, cambio
                            If (Not cLastDocument Is CurrentReport.Parent AndAlso Not cLastForm Is Nothing) Then
                                ' Forces GetForm to run again with the next document's parameters.
                                cLastForm = Nothing
                            End If
                            ' The per-report overload returns 1 on success and 0 otherwise,
                            ' including aborted and skipped reports.
                            Dim iReportProcessed As Integer = Me.DeQueue(CurrentReport, cLastForm, cPrintReportQueueOwner)
                            If (iReportProcessed <= 0) Then
                                iTotEnqueued = iTotEnqueued + 1
                            Else
                                iTotProcessed = iTotProcessed + iReportProcessed
                            End If
                            ' Remembered after processing so the next report can be compared
                            ' against it.
                            cLastDocument = CurrentReport.Parent

                            'Check degli item accodabili
                            Me.QueueCount += proRebuildReportQueueForNextOperation(cPrintReportQueueOwner)

                            'Chiedo un nuovo output solo se ho elementi 
                            If (Not cPrintReportQueueOwner.PrintReportQueue Is Nothing AndAlso cPrintReportQueueOwner.PrintReportQueue.Count > 0) Then
                                ' Counter trace: 3 export reports take QueueCount through 2, 1, 0.
                                ' If the empty queue triggers a merge rebuild of 3 reports,
                                ' QueueCount becomes 3 again and the loop continues through them.
                                CurrentReport = cPrintReportQueueOwner.PrintReportQueue.Dequeue()
                            Else
                                CurrentReport = Nothing
                            End If

                            'La liberazione GC è delegata alle sottorutine
                            System.GC.Collect()

                        Loop

                        'Tolgo quello selezionato
                        cPrintReportQueueOwner.PrintReportQueue = Nothing

                    End If

                Catch ex As Exception
                    ' An exception leaves the loop and counts one failure. Items not yet taken
                    ' stay in the queue, because the queue is set to Nothing only after a normal
                    ' loop end.
                    iTotEnqueued = iTotEnqueued + 1
                    BaseApp.Current.GlobalLogger.Append(AREA, ex)
                Finally

                    'Finalizzatore delle operazioni sui report
                    CurrentReport = Nothing

                    'Check per lo stato dell'ultimo loop
                    If (cPrintReportQueueOwner.CurrentState = enPrintReportState.Aborting) Then
                        ' An aborted owner goes straight to Aborted without an event, because
                        ' OnQueueStateChanged would refuse while it is Aborting.
                        cPrintReportQueueOwner.CurrentState = enPrintReportState.Aborted
                    ElseIf (iTotEnqueued > 0) Then
                        If (cPrintReportQueueOwner.IsProcessable) Then
                            ' Goes through OnQueueStateChanged so subscribers see the final state;
                            ' its return value is not used here.
                            Me.OnQueueStateChanged(cPrintReportQueueOwner, enPrintReportState.EndedWithErrors)
                        End If
                    Else
                        If (cPrintReportQueueOwner.IsProcessable) Then
                            Me.OnQueueStateChanged(cPrintReportQueueOwner, enPrintReportState.Ended)
                        End If
                    End If
                End Try
            End If

            Return iTotProcessed

        End Function

        ''' <summary>
        ''' Questo metodo va chiamato inserendo una CROSS Form strategy
        ''' cioè il form validante deve essere in grado di gestire la stampa
        ''' </summary>
        ''' <param name="cReport">Il report da processare</param>
        ''' <param name="cLastForm">L'ultimo form usato, riutilizzabile per lo stesso documento</param>
        ''' <param name="cPrintReportQueueOwner">Il proprietario della coda</param>
        ''' <returns>1 se il report è stato eseguito, altrimenti 0</returns>
        ''' <remarks></remarks>
        Public Function DeQueue(ByVal cReport As clPrintReport, ByRef cLastForm As IReportSystemSupportExtended, ByVal cPrintReportQueueOwner As ISupportPrintReportQueue) As Integer
            ' Runs one report. The report first takes the owner's current state, normally Running,
            ' and only a Running report is executed, by the branch its CurrentOperation selects.
            ' The result is 1 when that branch reports success, else 0. The Finally marks the
            ' report Aborted and the owner Aborting, or EndedWithErrors with the captured log, or
            ' Ended. cLastForm is ByRef so an opened form goes back to the caller.
            Dim iForceAbort As Integer = 0

            'Check
            If Not (cReport Is Nothing) Then
                ' Warnings logged while this report runs are captured here and stored on the
                ' report when it fails.
                Using cLogger As New clGlobalLoggerDisposableSimplyListener(BaseApp.Current.GlobalLogger, enGlobalLoggerSeverity.Warning, LOGGER_AREAS)

                    'Usato nella log description del form
                    cLogger.EndOfLine = "<br>"

                    'Operations
                    Try

                        'Gestione con la coda del report
                        'Aggiorno lo stato in esecuzione
                        If (cReport.IsProcessable AndAlso Not Me.OnReportStateChanged(cReport, cPrintReportQueueOwner.CurrentState)) Then
                            ' A cancelled report change aborts both the report and its owner.
                            cReport.CurrentState = enPrintReportState.Aborting
                            cPrintReportQueueOwner.CurrentState = enPrintReportState.Aborting
                        End If

                        'Verifiche sullo stato finale del report dopo il ciclo di esecuzione
                        'Definisce se ho avuto una esecuzione in context positivo o meno
                        'Dalla return della print o oggetto su stack...
                        If (cReport.CurrentState = enPrintReportState.Running) Then

                            ' Each branch sets this. A branch that cannot run leaves it False, and
                            ' the report then ends with errors.
                            Dim boReportExecuted As Boolean = False

                            If (cReport.CurrentOperation = enPrintReportOperations.Merge) Then

                                ' The merge target is the machinery's single export file, and
                                ' every merged report appends to it. An empty name leaves the
                                ' report unexecuted.
                                Dim sFullFileNameTarget As String = cReport.Parent.Parent.ExportFileName
                                If (Not String.IsNullOrEmpty(sFullFileNameTarget)) Then
                                    ' The source is this report's own exported file from the
                                    ' export pass. A missing file leaves the report unexecuted.
                                    Dim sFullFileNameSource As String = cReport.SetExportFileNameAbsolute()
                                    If (Not String.IsNullOrEmpty(sFullFileNameSource) AndAlso File.Exists(sFullFileNameSource)) Then

                                        'Acquisizione delle versioni PDF
                                        Dim cPDFDocumentTarget As PdfDocument = Nothing
                                        ' PdfSharp needs Import mode to copy pages from this
                                        ' document into another one.
                                        Dim cPDFDocumentSource As PdfDocument = PdfReader.Open(sFullFileNameSource, PdfDocumentOpenMode.Import)

                                        'Se è gia presente il target lo prendo altrimenti lo creo
                                        If (File.Exists(sFullFileNameTarget)) Then
                                            ' Modify mode lets pages and bookmarks be appended and
                                            ' saved back onto an existing file. When the target
                                            ' does not exist yet, a new document is created and
                                            ' Save writes it.
                                            cPDFDocumentTarget = PdfReader.Open(sFullFileNameTarget, PdfDocumentOpenMode.Modify)
                                        Else
                                            cPDFDocumentTarget = New PdfDocument()
                                        End If

                                        'Compose delle pagine con l'aggiunta in coda secondo la logica del clPrintReportQueue
                                        If (Not cPDFDocumentTarget Is Nothing AndAlso Not cPDFDocumentSource Is Nothing) Then

                                            'Copia dei documenti
                                            If (cPDFDocumentSource.Pages.Count > 0) Then

                                                'Outline
                                                Dim cOutline As PdfOutline = Nothing

                                                'La cycle nella lista delle pagine sorgenti
                                                For Each cNewPage As PdfPage In cPDFDocumentSource.Pages

                                                    'Aggiungo la pagina
                                                    Dim cAddedPage As PdfSharp.Pdf.PdfPage = cPDFDocumentTarget.AddPage(cNewPage)

                                                    'Imposto l'outline solo una volta per report-doc-machine
                                                    If (cOutline Is Nothing) Then
                                                        ' One bookmark per report, pointing at its first
                                                        ' appended page and titled with the document's
                                                        ' FullName and the report's short title.
                                                        Dim sOutlineTitle As String = String.Format("{0} ({1})", cReport.Parent.FullName, cReport.ReportTitleShort)
                                                        cOutline = cPDFDocumentTarget.Outlines.Add(sOutlineTitle, cAddedPage, True)
                                                    End If

                                                Next

                                                'Save dell'operazione target
                                                cPDFDocumentTarget.Save(sFullFileNameTarget)
                                                ' The target is saved and closed for every report,
                                                ' so the next merge reopens it from disk. A source
                                                ' with no pages skips the save but still counts as
                                                ' executed.
                                                cPDFDocumentTarget.Close()

                                            End If

                                            'Chiusura del sorgente
                                            cPDFDocumentSource.Close()

                                            'Report eseguito
                                            boReportExecuted = True

                                        End If

                                    End If
                                End If

                            ElseIf (cReport.CurrentOperation = enPrintReportOperations.SaveToDB) Then

                                ' Attaches the report's export file to the record identified by
                                ' the parameters' ObjectGUID. A non-empty returned Guid counts as
                                ' success.
                                boReportExecuted = (Global.Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance("cemfu.sqlclient").AttachExternalFileToFTDocument(cReport.Parent.Parameters.ObjectGUID, cReport.ExportFileName, False, True) <> Guid.Empty)

                            ElseIf (cReport.CurrentOperation <= enPrintReportOperations.UserSelection) Then

                                ' Operations at or below UserSelection need no work and count as
                                ' executed. This relies on the declared order of
                                ' enPrintReportOperations.
                                boReportExecuted = True

                            Else

                                ' Computed once. It decides both how GetForm opens the form and
                                ' whether ExportMe or PrintMe goes through
                                ' clThreadSafeCalls.Invoke.
                                Dim boExceptionedThread As Boolean = Not clThreadSafeCalls.IsMainThread()

                                'Code to report operations
                                'Changing the current form only if possible...
                                If (cLastForm Is Nothing AndAlso cReport.CurrentState <> enPrintReportState.Aborting) Then
                                    ' The form passed in is reused; a new one is opened only when
                                    ' none is held and the report is not aborting.
                                    cLastForm = GetForm(cReport.Parent, boExceptionedThread)
                                End If

                                If (Not cLastForm Is Nothing AndAlso cReport.CurrentState <> enPrintReportState.Aborting) Then

                                    Dim cArgs As New ReportManagerParametersCancelEventArgs(cReport.ReportTarget)
                                    cArgs.ButtonToPress = enMsgBoxResult.Cancel
                                    ' HasFlag sends any operation carrying the Export bit here
                                    ' before the Print test. Print is therefore handled only when
                                    ' the value equals Print and lacks that bit.
                                    If (cReport.CurrentOperation.HasFlag(enPrintReportOperations.Export)) Then
                                        Dim cMac As clPrintMachinery = cReport.Parent.Parent
                                        ' The export folder is built from the machinery's
                                        ' ExportFolder and ExportSubFolder and is created when it
                                        ' does not exist.
                                        Dim ExportLocalFolder As String = Path.Combine(cMac.ExportFolder, cMac.ExportSubFolder)
                                        cArgs.ExportDefaultFileName = cReport.ExportDefaultFileName
                                        cArgs.ExportFileFormat = cReport.Parent.Parent.ExportFileFormat
                                        ' This path is where the form writes the export; the later
                                        ' merge pass reads the same path as its source.
                                        cArgs.ExportFileName = cReport.SetExportFileNameAbsolute() 'Crystal esternatized
                                        'Associa nella print preview la selezione formule dell'utente all'operazione da eseguire...
                                        cArgs.RecordSelectionFormulaUser = cReport.RecordSelectionFormulaUser
                                        If (Not Directory.Exists(ExportLocalFolder)) Then
                                            Directory.CreateDirectory(ExportLocalFolder)
                                        End If
                                        If (boExceptionedThread) Then
                                            ' Wrapped in Try inside the invoked function, so a
                                            ' failure there is logged and becomes False instead of
                                            ' escaping through Invoke.
                                            boReportExecuted = CBool(clThreadSafeCalls.Invoke(Function(cForm As IReportSystemSupportExtended)
                                                                                                  Dim boResult As Boolean = False
                                                                                                  Try
                                                                                                      boResult = cForm.ExportMe(cArgs)
                                                                                                  Catch exForm As Exception
                                                                                                      boResult = False
                                                                                                      BaseApp.Current.GlobalLogger.Append(AREA, exForm)
                                                                                                  End Try
                                                                                                  Return boResult
                                                                                              End Function, cLastForm))
                                        Else
                                            ' On the main thread the form is called directly, and
                                            ' an exception reaches this method's Catch instead.
                                            boReportExecuted = cLastForm.ExportMe(cArgs)
                                        End If
                                    ElseIf (cReport.CurrentOperation = enPrintReportOperations.Print) Then
                                        Dim cMachinery As clPrintMachinery = cReport.Parent.Parent
                                        cArgs.RecordSelectionFormulaUser = cReport.RecordSelectionFormulaUser
                                        ' Print settings come from the machinery, so every report
                                        ' of one machinery prints with the same settings.
                                        cArgs.PrintSettings = cMachinery.PrintSettings
                                        If (boExceptionedThread) Then
                                            boReportExecuted = CBool(clThreadSafeCalls.Invoke(Function(cForm As IReportSystemSupportExtended)
                                                                                                  Dim boResult As Boolean = False
                                                                                                  Try
                                                                                                      boResult = cForm.PrintMe(cArgs)
                                                                                                  Catch exForm As Exception
                                                                                                      boResult = False
                                                                                                      BaseApp.Current.GlobalLogger.Append(AREA, exForm)
                                                                                                  End Try
                                                                                                  Return boResult
                                                                                              End Function, cLastForm))
                                        Else
                                            boReportExecuted = cLastForm.PrintMe(cArgs)
                                        End If
                                    End If
                                End If
                            End If

                            'Check su stato report con la operazione
                            If (boReportExecuted) Then
                                ' Success is reported to the caller as 1.
                                iForceAbort = 1
                            End If

                        End If

                    Catch ex As Exception
                        ' An exception makes the report fail, and the Finally then stores the
                        ' captured text.
                        iForceAbort = 0
                        BaseApp.Current.GlobalLogger.Append(AREA, ex)
                    Finally

                        'Check per lo stato dell'ultimo loop
                        If (cReport.CurrentState = enPrintReportState.Aborting) Then

                            'Aggiorno lo stato del report
                            cReport.CurrentState = enPrintReportState.Aborted

                            'In caso di Aborted devo impostare Aborting sul padre
                            'cosi il don't care a qualsiasi livello fermerà
                            'la coda globale
                            cPrintReportQueueOwner.CurrentState = enPrintReportState.Aborting

                        ElseIf (iForceAbort <= 0) Then

                            'Recupero log attuale per l'errore
                            Dim sLastError As String = cLogger.ToString()
                            ' The captured warnings become the report's last error so they can be
                            ' shown later.
                            If (Not String.IsNullOrEmpty(sLastError)) Then
                                cReport.GetAndSetLastErrorLog(sLastError)
                            End If

                            ' A non-processable report keeps its state even when it failed.
                            If (cReport.IsProcessable) Then
                                Me.OnReportStateChanged(cReport, enPrintReportState.EndedWithErrors)
                            End If

                        Else
                            If (cReport.IsProcessable) Then
                                Me.OnReportStateChanged(cReport, enPrintReportState.Ended)
                            End If
                        End If
                    End Try

                End Using
            End If

            Return iForceAbort

        End Function

        ''' <summary>
        ''' Restituisce una percentuale di avanzamento in svuotamento della coda
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetDeQueuePercentuage() As Integer
            ' Percentage of the current pass already consumed, from the baseline and QueueCount.
            ' Example: baseline 8 with 2 left gives 6 * 100 / 8 = 75. With 3 left it gives 62.5,
            ' which CInt rounds to the even value 62. Returns 0 outside a pass, or when QueueCount
            ' exceeds the baseline, for example after a follow-up pass adds reports.
            GetDeQueuePercentuage = 0

            If (Me.iQueueCountLastDeQueue > 0 AndAlso Me.QueueCount >= 0 AndAlso Me.QueueCount <= Me.iQueueCountLastDeQueue) Then
                GetDeQueuePercentuage = CInt(((Me.iQueueCountLastDeQueue - Me.QueueCount) * 100) / Me.iQueueCountLastDeQueue)
            End If

        End Function

        ''' <summary>
        ''' Gestisce la coda dei report per l'esecuzione definendone lo stato 
        ''' e l'ordine
        ''' </summary>
        ''' <returns>Le operazioni di stampa disponibili rispetto ai filtri stato e operazione</returns>
        ''' <remarks></remarks>
        Public Function RebuildPrintReportQueueOperationState() As Integer
            ' Selection: with the job's LastSync at Date.MinValue every processable machinery is
            ' taken, otherwise only those whose LastSync matches the job's. Unlike the overload
            ' that takes an operation, this one does not reset the job's own queue or state.
            RebuildPrintReportQueueOperationState = 0

            'Validazioni
            Dim cJob As clPrintJob = Me.CurrentJob

            'Il reboot della PrintReportQueue globale va fatto solo se sono cyclati sull'elemento globale
            If (cJob.Machineries.Count > 0) Then

                Dim cMachines = System.Linq.Enumerable.Where(cJob.Machineries, Function(mac As clPrintMachinery) If(cJob.LastSync = Date.MinValue, mac.IsProcessable, mac.IsProcessable And mac.LastSync = cJob.LastSync))

                If (Not cMachines Is Nothing) Then
                    ' Count forces the filter to run; no machinery left means the result stays 0.
                    If (System.Linq.Enumerable.Count(cMachines) > 0) Then

                        'Rebuild delle macchine
                        For Each cMac As clPrintMachinery In cMachines
                            ' Each machinery is rebuilt with its own CurrentOperation and is set
                            ' to InQueue. The return value is the total number of reports queued.
                            RebuildPrintReportQueueOperationState = RebuildPrintReportQueueOperationState + Me.RebuildPrintReportQueueOperationState(cMac, cMac.CurrentOperation, enPrintReportState.InQueue)
                        Next

                    End If
                End If
            End If

        End Function

        ''' <summary>
        ''' Gestisce la coda dei report per l'esecuzione definendone lo stato
        ''' </summary>
        ''' <param name="iCurrentOperation"></param>
        ''' <param name="iCurrentState"></param>
        ''' <returns>Le operazioni di stampa disponibili rispetto ai filtri stato e operazione</returns>
        ''' <remarks></remarks>
        Public Function RebuildPrintReportQueueOperationState(ByVal iCurrentOperation As enPrintReportOperations, ByVal iCurrentState As enPrintReportState) As Integer
            ' Job-wide rebuild. It resets the job queue and stamps operation and state on the job.
            ' It then walks the selected machineries' documents whose LastSync equals the job's,
            ' sorted by DefaultOrder across all machineries. QueueOrder runs job-wide over
            ' documents that have reports, and the result is the total queued. Example: A with 2
            ' processable reports, B with none, C with 1 gives QueueOrder 1, 0, 2 and result 3.
            RebuildPrintReportQueueOperationState = 0

            'Validazioni mancanti
            Dim cJob As clPrintJob = Me.CurrentJob
            If (Not cJob Is Nothing) Then

                'Reset della printreport queue globale
                'L'operazione avviene solo su macchine processabili
                cJob.PrintReportQueue = Nothing
                cJob.CurrentOperation = iCurrentOperation
                cJob.CurrentState = iCurrentState

                If (cJob.Machineries.Count > 0) Then

                    Dim cMachines = System.Linq.Enumerable.Where(cJob.Machineries, Function(mac As clPrintMachinery) If(cJob.LastSync = Date.MinValue, mac.IsProcessable, mac.IsProcessable And mac.LastSync = cJob.LastSync))
                    ' The document filter compares with the job's LastSync even when it is
                    ' Date.MinValue. In that case only documents whose LastSync is also
                    ' Date.MinValue are kept.
                    Dim cDocs = System.Linq.Enumerable.Where(System.Linq.Enumerable.SelectMany(cMachines, Function(mac As clPrintMachinery) mac.Documents), Function(doc As clPrintDocument) CDate(doc.LastSync) = CDate(cJob.LastSync))
                    Dim cDocsOrdered = System.Linq.Enumerable.OrderBy(cDocs, Function(doc As clPrintDocument) doc.DefaultOrder)

                    If (Not cDocsOrdered Is Nothing) Then

                        If (Not System.Linq.Enumerable.Count(cDocsOrdered) <= 0) Then

                            Dim cLastMachinery As clPrintMachinery = Nothing
                            Dim iLastOrder As Integer = 0
                            Dim iTotCount As Integer = 0

                            For Each cIDoc As clPrintDocument In cDocsOrdered

                                ' A machinery is reset whenever a document's parent differs from
                                ' the previous document's parent, that is at each switch between
                                ' machineries in the sorted order.
                                If Not cLastMachinery Is cIDoc.Parent Then

                                    'Ritorno al padre...lo stato viene propagato nel figlio
                                    cLastMachinery = cIDoc.Parent

                                    'Assegno lo stato di inizio del job di stampa a tutta la gerarchia presente nella lista
                                    cLastMachinery.PrintReportQueue = Nothing
                                    ' The machinery inherits the job's operation and state before
                                    ' its documents are rebuilt.
                                    cLastMachinery.CurrentOperation = cJob.CurrentOperation
                                    cLastMachinery.CurrentState = cJob.CurrentState
                                    cLastMachinery.ExportSubFolder = cLastMachinery.ExportSubFolder

                                End If

                                'Pilota in auto l'ordine dei documenti con report
                                If (cIDoc.Reports.Count > 0) Then
                                    iTotCount += 1
                                    cIDoc.QueueOrder = iTotCount
                                    ' The per-document overload enqueues into the job when the
                                    ' machinery has a parent, otherwise into the machinery.
                                    iLastOrder = RebuildPrintReportQueueOperationState(cIDoc, cJob.CurrentOperation, cJob.CurrentState)
                                    RebuildPrintReportQueueOperationState = RebuildPrintReportQueueOperationState + iLastOrder
                                Else
                                    iLastOrder = 0
                                    ' Documents without reports are numbered 0 and do not advance
                                    ' the counter.
                                    cIDoc.QueueOrder = 0
                                End If

                            Next

                        End If

                    End If

                End If

            End If

        End Function

        ''' <summary>
        ''' Gestisce la coda dei report per l'esecuzione definendone lo stato
        ''' </summary>
        ''' <param name="cMachinery"></param>
        ''' <param name="iCurrentOperation"></param>
        ''' <param name="iCurrentState"></param>
        ''' <returns>Le operazioni di stampa disponibili rispetto ai filtri stato e operazione</returns>
        ''' <remarks></remarks>
        Public Function RebuildPrintReportQueueOperationState(ByVal cMachinery As clPrintMachinery, ByVal iCurrentOperation As enPrintReportOperations, ByVal iCurrentState As enPrintReportState) As Integer
            ' Same walk as the job-wide rebuild, scoped to one machinery. Numbering restarts at 1,
            ' and operation and state are written only when at least one document matches the
            ' machinery's LastSync. Returns the number of reports queued.
            RebuildPrintReportQueueOperationState = 0

            'Reset della printreport queue globale della macchina
            cMachinery.PrintReportQueue = Nothing

            If (cMachinery.Documents.Count > 0) Then

                ' Documents are matched against the machinery's own LastSync here, not the job's.
                Dim cDocsOrdered = System.Linq.Enumerable.OrderBy(System.Linq.Enumerable.Where(cMachinery.Documents, Function(doc As clPrintDocument) CDate(doc.LastSync) = CDate(cMachinery.LastSync)), Function(doc As clPrintDocument) doc.DefaultOrder)

                If (Not cDocsOrdered Is Nothing) Then

                    If (Not System.Linq.Enumerable.Count(cDocsOrdered) <= 0) Then

                        Dim iLastOrder As Integer = 0

                        'Rebuild documenti con stampa in append
                        cMachinery.CurrentOperation = iCurrentOperation
                        cMachinery.CurrentState = iCurrentState

                        cMachinery.ExportSubFolder = cMachinery.ExportSubFolder

                        For Each cIDoc As clPrintDocument In cDocsOrdered

                            'Pilota in auto l'ordine dei documenti con report
                            If (cIDoc.Reports.Count > 0) Then
                                iLastOrder += 1
                                cIDoc.QueueOrder = iLastOrder
                                ' Where these reports land follows the per-document rule: the
                                ' job's queue when the machinery has a parent.
                                RebuildPrintReportQueueOperationState += Me.RebuildPrintReportQueueOperationState(cIDoc, iCurrentOperation, iCurrentState)
                            Else
                                ' A document without reports is numbered 0 and does not advance
                                ' the counter.
                                cIDoc.QueueOrder = 0
                            End If

                        Next

                    End If

                End If

            End If

        End Function

        ''' <summary>
        ''' Gestisce la coda dei report per l'esecuzione definendone lo stato
        ''' </summary>
        ''' <param name="cDocument"></param>
        ''' <param name="iCurrentOperation"></param>
        ''' <param name="iCurrentState"></param>
        ''' <returns>Le operazioni di stampa disponibili rispetto ai filtri stato e operazione</returns>
        ''' <remarks></remarks>
        Public Function RebuildPrintReportQueueOperationState(ByVal cDocument As clPrintDocument, ByVal iCurrentOperation As enPrintReportOperations, ByVal iCurrentState As enPrintReportState) As Integer
            ' Stamps operation and state on every report of the document, then enqueues the
            ' processable ones in list order. QueueOrder is the report's position among all
            ' reports. Example: with r1 processable, r2 not and r3 processable, r1 and r3 get 1
            ' and 3 while r2 keeps its old order. Returns the number of reports enqueued.
            RebuildPrintReportQueueOperationState = 0

            'Validazioni mancanti
            If (cDocument.Reports.Count > 0) Then

                'Rebuild documenti con stampa in append
                Dim iLastOrder As Integer = 0

                Dim cMac As clPrintMachinery = cDocument.Parent
                ' The queue owner is the machinery's parent job when one is set, otherwise the
                ' machinery itself.
                Dim cQueueOwner As ISupportPrintReportQueue = If(cMac.Parent Is Nothing, cMac, cMac.Parent)

                For Each cReport As clPrintReport In cDocument.Reports

                    'Pilota in auto l'ordine dei report
                    iLastOrder += 1

                    cReport.CurrentOperation = iCurrentOperation
                    cReport.CurrentState = iCurrentState

                    ' Processability is checked after the new operation and state have been
                    ' written.
                    If (cReport.IsProcessable) Then

                        cReport.QueueOrder = iLastOrder

                        ' Sets each queued report's relative default export name before it is
                        ' enqueued.
                        cReport.SetExportDefaultFileNameRelative()

                        RebuildPrintReportQueueOperationState += 1
                        If (cQueueOwner.PrintReportQueue Is Nothing) Then
                            ' Created on first enqueue; 10 is only the initial capacity.
                            cQueueOwner.PrintReportQueue = New Queue(Of clPrintReport)(10)
                        End If
                        cQueueOwner.PrintReportQueue.Enqueue(cReport)

                    End If

                Next

            End If

        End Function

        ''' <summary>
        ''' Verifica se ci sono nuovi elementi da processare nella PrintReportQueue
        ''' </summary>
        ''' <param name="cPrintReportQueueOwner"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overridable Function proRebuildReportQueueForNextOperation(ByRef cPrintReportQueueOwner As ISupportPrintReportQueue) As Integer

            'Validazioni
            If (cPrintReportQueueOwner.PrintReportQueue.Count = 0 AndAlso cPrintReportQueueOwner.CurrentState = enPrintReportState.Running AndAlso cPrintReportQueueOwner.CurrentOperation.HasFlag(enPrintReportOperations.Export)) Then
                ' Called after each report. It acts only once the queue is empty, the owner is
                ' Running and its operation has the Export bit. A machinery with an ExportFileName
                ' is rebuilt for Merge, so its exported files are appended into one PDF.
                ' Otherwise, if the operation also has the SaveToDB bit, a SaveToDB pass is built
                ' for the machinery, or job-wide for other owners. Returns the reports now in the
                ' owner's queue, and 0 when nothing is rebuilt.
                If (cPrintReportQueueOwner.CurrentOperation.HasFlag(enPrintReportOperations.Export) AndAlso TypeOf (cPrintReportQueueOwner) Is clPrintMachinery AndAlso Not String.IsNullOrEmpty(CType(cPrintReportQueueOwner, clPrintMachinery).ExportFileName)) Then
                    Dim cMac As clPrintMachinery = CType(cPrintReportQueueOwner, clPrintMachinery)
                    If (Not String.IsNullOrEmpty(cMac.ExportFileName)) Then
                        ' In Merge mode the per-report DeQueue reads each report's exported file
                        ' as the merge source.
                        RebuildPrintReportQueueOperationState(cMac, enPrintReportOperations.Merge, enPrintReportState.InQueue)
                        ' Counted from the owner's queue after the rebuild; a Nothing queue counts
                        ' as 0.
                        proRebuildReportQueueForNextOperation = If(cPrintReportQueueOwner.PrintReportQueue Is Nothing, 0, cPrintReportQueueOwner.PrintReportQueue.Count)
                    End If
                Else
                    If (cPrintReportQueueOwner.CurrentOperation.HasFlag(enPrintReportOperations.SaveToDB)) Then
                        If (TypeOf (cPrintReportQueueOwner) Is clPrintMachinery) Then
                            ' The machinery is rebuilt with SaveToDB, so the next reports attach
                            ' their export files instead of exporting again.
                            Dim cMac As clPrintMachinery = CType(cPrintReportQueueOwner, clPrintMachinery)
                            RebuildPrintReportQueueOperationState(cMac, enPrintReportOperations.SaveToDB, enPrintReportState.InQueue)
                        Else
                            ' A non-machinery owner triggers the job-wide rebuild, which resets
                            ' the job queue and restamps every selected machinery.
                            RebuildPrintReportQueueOperationState(enPrintReportOperations.SaveToDB, enPrintReportState.InQueue)
                        End If
                        proRebuildReportQueueForNextOperation = If(cPrintReportQueueOwner.PrintReportQueue Is Nothing, 0, cPrintReportQueueOwner.PrintReportQueue.Count)
                    End If
                End If
                ' The rebuild leaves the owner InQueue, so switching it back to Running raises
                ' QueueStateChanged again. A handler that cancels here turns the follow-up pass
                ' into an abort.
                If (proRebuildReportQueueForNextOperation > 0 AndAlso cPrintReportQueueOwner.IsProcessable AndAlso Not Me.OnQueueStateChanged(cPrintReportQueueOwner, Jallavik.Macchine.Web.Pages.Core.Enums.enPrintReportState.Running)) Then
                    cPrintReportQueueOwner.CurrentState = enPrintReportState.Aborting
                End If
            End If

        End Function

#End Region

    End Class

End Namespace
