Imports System.ComponentModel

Namespace Jallavik.Framework.Core.Time.Scheduler

    ''' <summary>
    ''' Classe di "comodo" offerta al programmatore per gestire le informazioni associate ad un task
    ''' </summary>
    Public Class clTaskWrapper

#Region "EVENTI PRIVATI"

        ''' <summary>
        ''' Archivio degli eventi pubblici
        ''' </summary>
        Protected ReadOnly Events As New EventHandlerList

#End Region

#Region "EVENTO OnTaskInit"

        ''' <summary>
        ''' Solleva l'evento chiedendo la conferma per l'inizializzazione
        ''' </summary>
        Friend Function OnTaskInit() As Boolean

            'INIZIALIZZA IL FLAG DI DEFAULT
            Dim boOK As Boolean = True

            'INTERCETTA L'EVENTO
            If Events("TaskInit") IsNot Nothing Then
                'SOLLEVA L'EVENTO CON RELATIVO ARGS 
                Dim e As New CancelEventArgs(Of clTaskWrapper)(Me)
                'SOLLEVA L'EVENTO DEL GESTORE DI CODE
                RaiseEvent TaskInit(ParentScheduler, e)
                'ASSEGNA L'ESITO
                boOK = Not e.Cancel
            End If

            'RESTITUISCE
            Return boOK

        End Function

        ''' <summary>
        ''' Evento di inizializzazione
        ''' </summary>
        Public Custom Event TaskInit As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper))
            AddHandler(ByVal value As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)))
                ' Handlers are kept under the string key "TaskInit", and OnTaskInit looks up the
                ' same key. EventHandlerList compares keys by reference, which works here because
                ' identical string literals are interned to one object.
                Dim handler As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)) = CType(Events("TaskInit"), TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)))
                ' Both branches leave one combined delegate under the key, and handlers run in the
                ' order they were added.
                If handler Is Nothing Then
                    Events.AddHandler("TaskInit", value)
                Else
                    Events("TaskInit") = CType([Delegate].Combine(handler, value), TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)))
                End If
            End AddHandler
            RemoveHandler(ByVal value As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)))
                ' Delegate.Remove drops the last matching occurrence. When the last handler is
                ' removed the entry holds Nothing, so OnTaskInit skips raising the event and
                ' returns True.
                Dim handler As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)) = CType(Events("TaskInit"), TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)))
                If handler Is Nothing Then
                    Events.RemoveHandler("TaskInit", value)
                Else
                    Events("TaskInit") = CType([Delegate].Remove(handler, value), TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As clTaskScheduler, ByVal e As CancelEventArgs(Of clTaskWrapper))
                ' Every handler gets the same args object, so a later handler can reset a Cancel
                ' set by an earlier one, and only the final value counts. If a handler throws, the
                ' remaining handlers do not run and the exception reaches the caller of
                ' OnTaskInit.
                Dim handler As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)) = CType(Events("TaskInit"), TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)))
                If handler IsNot Nothing Then
                    handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region "EVENTO OnTaskExecute"

        ''' <summary>
        ''' Solleva l'evento chiedendo la conferma per l'esecuzione
        ''' </summary>
        Friend Function OnTaskExecute() As Boolean

            'INIZIALIZZA IL FLAG DI DEFAULT
            Dim boOK As Boolean = True

            'INTERCETTA L'EVENTO
            If Events("TaskExecute") IsNot Nothing Then
                'SOLLEVA L'EVENTO CON RELATIVO ARGS 
                Dim e As New CancelEventArgs(Of clTaskWrapper)(Me)
                'SOLLEVA L'EVENTO DEL GESTORE DI CODE
                RaiseEvent TaskExecute(ParentScheduler, e)
                'ASSEGNA L'ESITO
                boOK = Not e.Cancel
            End If

            'RESTITUISCE
            Return boOK

        End Function

        ''' <summary>
        ''' Evento di esecuzione
        ''' </summary>
        Public Custom Event TaskExecute As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper))
            AddHandler(ByVal value As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)))
                ' This follows the same pattern as TaskInit, under the key "TaskExecute", which
                ' OnTaskExecute checks.
                Dim handler As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)) = CType(Events("TaskExecute"), TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)))
                If handler Is Nothing Then
                    Events.AddHandler("TaskExecute", value)
                Else
                    Events("TaskExecute") = CType([Delegate].Combine(handler, value), TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)))
                End If
            End AddHandler
            RemoveHandler(ByVal value As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)))
                Dim handler As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)) = CType(Events("TaskExecute"), TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)))
                If handler Is Nothing Then
                    Events.RemoveHandler("TaskExecute", value)
                Else
                    Events("TaskExecute") = CType([Delegate].Remove(handler, value), TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As clTaskScheduler, ByVal e As CancelEventArgs(Of clTaskWrapper))
                ' All handlers share one args object, and the final Cancel value decides the
                ' result of OnTaskExecute.
                Dim handler As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)) = CType(Events("TaskExecute"), TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)))
                If handler IsNot Nothing Then
                    handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region "EVENTO OnTaskTerminate"

        ''' <summary>
        ''' Solleva l'evento chiedendo la conferma per la terminazione
        ''' </summary>
        Friend Function OnTaskTerminate() As Boolean

            'INIZIALIZZA IL FLAG DI DEFAULT
            Dim boOK As Boolean = True

            'INTERCETTA L'EVENTO
            If Events("TaskTerminate") IsNot Nothing Then
                'SOLLEVA L'EVENTO CON RELATIVO ARGS 
                Dim e As New CancelEventArgs(Of clTaskWrapper)(Me)
                'SOLLEVA L'EVENTO DEL GESTORE DI CODE
                RaiseEvent TaskTerminate(ParentScheduler, e)
                'ASSEGNA L'ESITO
                boOK = Not e.Cancel
            End If

            'RESTITUISCE
            Return boOK

        End Function

        ''' <summary>
        ''' Evento di terminazione
        ''' </summary>
        Public Custom Event TaskTerminate As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper))
            AddHandler(ByVal value As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)))
                ' This follows the same pattern as TaskInit, under the key "TaskTerminate", which
                ' OnTaskTerminate checks.
                Dim handler As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)) = CType(Events("TaskTerminate"), TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)))
                If handler Is Nothing Then
                    Events.AddHandler("TaskTerminate", value)
                Else
                    Events("TaskTerminate") = CType([Delegate].Combine(handler, value), TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)))
                End If
            End AddHandler
            RemoveHandler(ByVal value As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)))
                Dim handler As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)) = CType(Events("TaskTerminate"), TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)))
                If handler Is Nothing Then
                    Events.RemoveHandler("TaskTerminate", value)
                Else
                    Events("TaskTerminate") = CType([Delegate].Remove(handler, value), TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As clTaskScheduler, ByVal e As CancelEventArgs(Of clTaskWrapper))
                ' All handlers share one args object, and the final Cancel value decides the
                ' result of OnTaskTerminate.
                Dim handler As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)) = CType(Events("TaskTerminate"), TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)))
                If handler IsNot Nothing Then
                    handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region "PROPRIETA'"

        ''' <summary>
        ''' Only the two-argument constructor assigns this. It is passed as the sender of all three
        ''' events.
        ''' </summary>
        Private cParentScheduler As clTaskScheduler

        Public Overridable Property ParentScheduler As clTaskScheduler
            Get
                Return cParentScheduler
            End Get
            Protected Set(value As clTaskScheduler)
                ' Nothing is rejected because the InternalRow setter reads TableTask from this
                ' scheduler.
                If value Is Nothing Then
                    Throw New ArgumentNullException
                End If
                cParentScheduler = value
            End Set
        End Property

        ''' <summary>
        ''' Identificativo globale e univoco del task
        ''' </summary>
        Public ReadOnly Property TaskGUID() As Guid
            Get
                Dim o As Object = InternalRow("GUID")
                If o Is Nothing Then
                    ' Returning Nothing from a Guid property yields Guid.Empty.
                    Return Nothing
                End If
                Return CType(o, Guid)
            End Get
        End Property

        ''' <summary>
        ''' Nome esplicativo della funzione associata al task, non può essere duplicato all'interno della stessa collection
        ''' </summary>
        Public ReadOnly Property Name() As String
            Get
                ' A DBNull cell gives an empty string through ToString.
                Return InternalRow("Name").ToString
            End Get
        End Property

        ''' <summary>
        ''' Indica l'indice relativo alla modalità con cui deve essere verificato l'identificativo
        ''' </summary>
        Public ReadOnly Property Scope() As enTaskScope
            Get
                ' The cell is narrowed to Byte before becoming the enum, so a stored value above
                ' 255 throws OverflowException.
                Return CByte(InternalRow("Scope"))
            End Get
        End Property

        ''' <summary>
        ''' Indica qual'è la modalità di inizializzazione del task
        ''' </summary>
        Public Property FirstTrigger() As enTaskFirstTrigger
            Get
                Return CByte(InternalRow("FirstTrigger"))
            End Get
            Set(value As enTaskFirstTrigger)
                ' This is a late-bound comparison of the stored value with the new one. Nothing is
                ' written and no column change events fire when they are equal.
                If CObj(InternalRow("FirstTrigger")) <> CObj(value) Then
                    InternalRow("FirstTrigger") = value
                    ' When a flag is cleared, its dependent column is reset to 0, which the
                    ' getters read as "not set": Date.MinValue for the time stamp and a zero span
                    ' for the interval.
                    If Not value.HasFlag(enTaskFirstTrigger.SpecifiedDateTime) Then
                        InternalRow("UnixTimeStamp") = 0
                    End If
                    If Not value.HasFlag(enTaskFirstTrigger.SpecifiedTimeInterval) Then
                        InternalRow("Interval") = 0
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Momento relativo alla prima esecuzione del Task (non può assumere DateTime.MinValue)
        ''' </summary>
        Public Property TimeStamp() As Date
            Get
                Dim lng As Long = CLng(InternalRow("UnixTimeStamp"))
                ' A nonzero Long converts to True, and 0 is the "not set" marker.
                If lng Then
                    ' The column holds seconds since the Unix epoch, and the result has Kind Utc.
                    ' For example, 86400 is one day after the epoch.
                    Return TimeUtils.FromUTCUnixTimeStampToUTCDateTime(lng)
                Else
                    Return Date.MinValue
                End If
            End Get
            Set(value As Date)
                ' Date.MinValue is stored as 0 so it comes back unchanged from the getter. Any
                ' other value is converted to UTC and rounded to whole seconds, so milliseconds
                ' are lost and a local value reads back with Kind Utc. A value exactly at the Unix
                ' epoch is also stored as 0 and reads back as Date.MinValue.
                Dim lng As Long = If(value = Date.MinValue, 0, TimeUtils.FromDateTimeToUTCUnixTimeStamp(value))
                ' The write is skipped when the value is unchanged, so the row raises no change
                ' events.
                If CObj(InternalRow("UnixTimeStamp")) <> CObj(lng) Then
                    InternalRow("UnixTimeStamp") = lng
                End If
            End Set
        End Property

        ''' <summary>
        ''' Prossimo momento di inizializzazione task
        ''' </summary>
        Public Property NextTriggerTimeStamp() As Date
            Get
                Dim lng As Long = CLng(InternalRow("NextTriggerUnixTimeStamp"))
                ' This uses the same encoding as TimeStamp, with 0 meaning no next trigger.
                If lng Then
                    Return TimeUtils.FromUTCUnixTimeStampToUTCDateTime(lng)
                Else
                    Return Date.MinValue
                End If
            End Get
            Set(value As Date)
                ' This uses the same encoding as TimeStamp: MinValue maps to 0, and other values
                ' become UTC seconds rounded to a whole second.
                Dim lng As Long = If(value = Date.MinValue, 0, TimeUtils.FromDateTimeToUTCUnixTimeStamp(value))
                If CObj(InternalRow("NextTriggerUnixTimeStamp")) <> CObj(lng) Then
                    InternalRow("NextTriggerUnixTimeStamp") = lng
                End If
            End Set
        End Property

        ''' <summary>
        ''' Indica l'intervallo tra un'inizializzazione di task e la successiva
        ''' </summary>
        Public Property Interval() As TimeSpan
            Get
                Dim lng As Long = CLng(InternalRow("Interval"))
                ' The interval is stored as ticks of 100 ns, so 600000000 is one minute.
                Return New TimeSpan(lng)
            End Get
            Set(value As TimeSpan)
                'CONTROLLA ABILITAZIONE NUOVA INVOCAZIONE DOPO TOT INTERVALLO
                If Not CType(FirstTrigger, enTaskFirstTrigger).HasFlag(enTaskFirstTrigger.SpecifiedTimeInterval) Then
                    ' Assignments are silently ignored unless FirstTrigger includes
                    ' SpecifiedTimeInterval, so FirstTrigger must be set before Interval.
                    Exit Property
                End If
                'CONTROLLA IMPOSTAZIONE VALORE DIVERSO DA QUELLO ESISTENTE PRECEDENTE
                If CObj(InternalRow("Interval")) <> CObj(value.Ticks) Then
                    InternalRow("Interval") = value.Ticks
                End If
            End Set
        End Property

        ''' <summary>
        ''' Descrizione della funzione associata al task
        ''' </summary>
        Public Property Description() As String
            Get
                If Not InternalRow.IsNull("Description") Then
                    Return InternalRow("Description").ToString
                Else
                    Return String.Empty
                End If
            End Get
            Set(value As String)
                Dim oldValue As String = CStr(If(InternalRow.IsNull("Description"), String.Empty, InternalRow("Description").ToString))
                ' VB string comparison treats Nothing and "" as equal, so assigning either to an
                ' empty Description writes nothing.
                If oldValue <> value Then
                    InternalRow("Description") = If(value Is Nothing, Convert.DBNull, CObj(value))
                End If
            End Set
        End Property

        ''' <summary>
        ''' Raccoglie la definizione dei parametri da passare come parametri al costruttore dell'oggetto associato alla funzione da eseguire
        ''' </summary>
        Public ReadOnly Property ConstructorParameters() As IList(Of Object)
            Get
                ' A null cell gives Nothing. Any other cell must hold an IList(Of Object), or the
                ' cast throws.
                Return CType(If(InternalRow.IsNull("ConstructorParameters"), Nothing, InternalRow("ConstructorParameters")), IList(Of Object))
            End Get
        End Property

        ''' <summary>
        ''' Raccoglie la configurazione associata al task
        ''' </summary>
        Default Public Property [Configuration](ByVal sKey As String) As String
            Get
                'OTTIENE IL RIFERIMENTO ALL'ELENCO
                Dim objConfiguration As IDictionary(Of String, String) = CType(If(InternalRow.IsNull("Configuration"), Nothing, InternalRow("Configuration")), IDictionary(Of String, String))

                'INIZIALIZZAZIONE VALORI DI DEFAULT
                Dim sValue As String = String.Empty

                'INTERCETTA IL VALORE RICHIESTO
                If objConfiguration IsNot Nothing AndAlso objConfiguration.Count > 0 Then
                    ' On a miss, TryGetValue sets sValue to Nothing, so it is reset here. A
                    ' missing key and an absent or empty dictionary all read as an empty string.
                    If objConfiguration.TryGetValue(sKey, sValue) = False Then
                        sValue = String.Empty
                    End If
                End If

                'RESTITUISCE
                Return sValue
            End Get
            Set(value As String)
                'OTTIENE IL RIFERIMENTO ALL'ELENCO
                Dim objConfiguration As IDictionary(Of String, String) = CType(If(InternalRow.IsNull("Configuration"), Nothing, InternalRow("Configuration")), IDictionary(Of String, String))

                'CONTROLLA SE IL DIZIONARIO ESISTE
                If objConfiguration Is Nothing Then
                    'NON ESISTE
                    If Not String.IsNullOrEmpty(sKey) AndAlso Not String.IsNullOrEmpty(sKey) Then
                        'CREA E INSERISCE IL PRIMO VALORE
                        objConfiguration = New Dictionary(Of String, String) From {
                            {sKey, value}
                        }
                        ' Only the first value creates the dictionary and stores it in the row,
                        ' and it is stored even when value is empty. Later changes alter this
                        ' dictionary in place without assigning the cell, so they raise no column
                        ' change events.
                        InternalRow("Configuration") = objConfiguration
                    End If
                Else
                    'ESISTE, REIMPOSTA L'ELEMENTO RICHIESTO
                    'ELIMINA IL VALORE PRECEDENTE
                    If objConfiguration.ContainsKey(sKey) Then
                        ' The old entry is removed first, so Add below cannot fail on a duplicate
                        ' key.
                        objConfiguration.Remove(sKey)
                    End If
                    'INSERISCE IL VALORE NUOVO
                    If Not String.IsNullOrEmpty(value) Then
                        ' An empty or Nothing value only removes the key, which the getter then
                        ' reads as an empty string.
                        objConfiguration.Add(sKey, value)
                    End If
                End If

            End Set
        End Property

        ''' <summary>
        ''' Indica se il task deve essere eseguito in background
        ''' </summary>
        Public Property InBackground() As Boolean
            Get
                ' CBool requires a non-null cell.
                Return CBool(InternalRow("InBackground"))
            End Get
            Set(value As Boolean)
                ' The write is skipped when the value is unchanged, so no change events fire.
                If CObj(InternalRow("InBackground")) <> CObj(value) Then
                    InternalRow("InBackground") = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Indice relativo al livello di verbosità con cui gestire gli errori
        ''' </summary>
        Public Property Verbosity() As enTaskVerbosity
            Get
                ' As with Scope, the cell is narrowed to Byte, so values above 255 throw
                ' OverflowException.
                Return CByte(InternalRow("Verbosity"))
            End Get
            Set(value As enTaskVerbosity)
                If CObj(InternalRow("Verbosity")) <> CObj(value) Then
                    InternalRow("Verbosity") = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Memorizza l'ultimo trigger registrato
        ''' </summary>
        Public ReadOnly Property LastTriggerTimeStamp() As Date
            Get
                Dim vrt As DateTime = DateTime.MinValue
                ' Both a null cell and 0 mean the task never triggered, and both read as
                ' Date.MinValue.
                If Not InternalRow.IsNull("LastTriggerUnixTimeStamp") Then
                    Dim lng As Long = CLng(InternalRow("LastTriggerUnixTimeStamp"))
                    vrt = If(lng = 0, DateTime.MinValue, TimeUtils.FromUTCUnixTimeStampToUTCDateTime(lng))
                End If
                Return vrt
            End Get
        End Property

        ''' <summary>
        ''' Memorizza la descrizione dell'ultima eccezione sollevata da un trigger
        ''' </summary>
        Public Property LastTriggerException() As Exception
            Get
                ' The column holds the Exception object itself, not a message.
                Return CType(If(InternalRow.IsNull("LastTriggerException"), Nothing, InternalRow("LastTriggerException")), Exception)
            End Get
            Set(value As Exception)
                If value Is Nothing Then
                    ' Nothing clears the cell to DBNull, which the getter maps back to Nothing.
                    InternalRow("LastTriggerException") = Convert.DBNull
                Else
                    InternalRow("LastTriggerException") = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Descrizione dell'esito dell'ultima esecuzione
        ''' </summary>
        Public Property LastTriggerStatusMessage() As String
            Get
                If Not InternalRow.IsNull("LastTriggerStatusMessage") Then
                    Return InternalRow("LastTriggerStatusMessage").ToString
                Else
                    Return String.Empty
                End If
            End Get
            Set(value As String)
                Dim oldValue As String = CStr(If(InternalRow.IsNull("LastTriggerStatusMessage"), String.Empty, InternalRow("LastTriggerStatusMessage").ToString))
                ' Nothing and "" both clear the cell to DBNull. The row is touched only if a
                ' message was present, so clearing twice writes nothing.
                If String.IsNullOrEmpty(value) Then
                    If Not String.IsNullOrEmpty(oldValue) Then
                        InternalRow("LastTriggerStatusMessage") = Convert.DBNull
                    End If
                ElseIf oldValue <> value Then
                    InternalRow("LastTriggerStatusMessage") = value
                End If
            End Set
        End Property

        Public ReadOnly Property TotalCounter() As Integer
            Get
                ' CInt requires a non-null cell. No member of this class writes the counter.
                Return CInt(InternalRow("TotalCounter"))
            End Get
        End Property

        ''' <summary>
        ''' Riferimento all'elemento relativo al task corrente (nella tabella ParentScheduler.TableTask)
        ''' </summary>
        Friend Property InternalRow() As DataRow
            Get
                Return Me.rowInternalRow
            End Get
            Private Set(value As DataRow)
                ' ParentScheduler must already be set, as the constructor ensures by assigning it
                ' first. A row from any other table is rejected, even one with the same schema,
                ' because tables are compared by reference.
                If value.Table IsNot ParentScheduler.TableTask Then
                    Throw New ArgumentException("Invalid task row")
                End If
                Me.rowInternalRow = value

            End Set
        End Property
        ''' <summary>
        ''' This stays Nothing when the object is built with the parameterless constructor. Every
        ''' column-backed member reads through it.
        ''' </summary>
        Private rowInternalRow As DataRow

#End Region

#Region "COSTRUTTORI"

        ''' <summary>
        ''' Default Costructor
        ''' </summary>
        Protected Sub New()

        End Sub

        ''' <param name="rowInternalRowNEW">Riferimento al DataRow interno rappresentante il task e contenuto nella collezione ParentScheduler.TaskTable</param>
        ''' <param name="cParentSchedulerNEW">Riferimento al gestore di task</param>
        Protected Friend Sub New(ByVal rowInternalRowNEW As DataRow, ByVal cParentSchedulerNEW As clTaskScheduler)
            'ASSEGNA IL GESTORE PARENTE
            ParentScheduler = cParentSchedulerNEW

            'ASSEGNA LA RIGA INTERNA
            InternalRow = rowInternalRowNEW

        End Sub

#End Region

    End Class

End Namespace
