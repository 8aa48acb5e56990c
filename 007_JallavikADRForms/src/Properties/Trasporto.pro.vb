' Edits one transport record, either creating a new one or loading an existing one by GUID, and
' keeps its address and employee relations in the shared entity context until the base form saves.
' UI commands from the form and from the embedded address control go to one dispatcher, which
' sends status commands and "tbrAddress…" commands to separate handlers. The status value ("TER",
' "INU", "DEL") decides whether the binder and the employee grid are editable. proInitControls
' must create uIndirizzi before InitializeCommands or any view refresh touches it. After a new
' item or a sync, the handlers rebuild the address, company and employee views from the context.
Imports System.ComponentModel
Imports System.Data.Entity
Imports Jallavik.ADR.Core.UI
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Forms

Namespace Properties
<CALVIVANWindowAttribute("Trasporto.pro", False), _
CALVIVANWindowDescription("Trasporto.pro", "  Tutti;Eventi", "Trasporto", 98)> _
Public Class frmProTrasporto
    Inherits Helpers.frmProTrasporto

    ''' <summary>
    ''' Status button built from the "StatoTrasporto" layout; stays Nothing when none is defined,
    ''' and then no command name is compared against it.
    ''' </summary>
    Private buStatus As ToolStripItem

    ''' <summary>
    ''' Replaced by a new BindingSource on every call to priViewTipo, so the combo always binds to
    ''' the current locale dataset.
    ''' </summary>
    Private bsLocaleTipo As BindingSource

    ' Custom banner di testo per la data
    Private cusdtInizio As ucCustomPaintTextBox
    ''' <summary>
    ''' Both painters are created only when the native cue banner cannot be set, so either field may
    ''' stay Nothing.
    ''' </summary>
    Private cusdtFine As ucCustomPaintTextBox


    'Gestione comandi/eventi

    Private uIndirizzi As ucIndirizzi(Of Trasporto)

    'Implementazione gestione comandi indirizzi

    Protected Overridable Function OnExecuteAddressCommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean

        ' Starts True so that a dialog cancelled in the add branch counts as success and raises no
        ' error.
        Dim bOk As Boolean = True

        Try

            Select Case e.Name

                Case "tbrAddressAdd"

                    Dim sNewDescription As String
                    ' The command value, if any, is offered as the default description.
                    Dim sDefaultDescription As String = If(e.Value Is Nothing, String.Empty, e.Value.ToString)

                    sNewDescription = frmGenericInputBox.ShowModal( _
                        BaseApp.GetString("Inserimento descrizione indirizzo"), _
                        BaseApp.GetString("Inserisci una breve descrizione per rappresentare questo indirizzo."), _
                        BaseApp.GetString("Descrizione dell'indirizzo"), sDefaultDescription, 255)

                    ' An empty result means the user cancelled or typed nothing, so no address is
                    ' created.
                    If String.IsNullOrEmpty(sNewDescription) Then Exit Select

                    ' A description equal to the localized "Destinazione" is pinned to order 255;
                    ' any other text gets the next free order from the two-argument overload.
                    If sNewDescription = BaseApp.GetString("Destinazione") Then
                        bOk = OnNewIndirizzo(Me.Current, sNewDescription, 255)
                    Else
                        bOk = OnNewIndirizzo(Me.Current, sNewDescription)
                    End If

                    If Not bOk Then Exit Select

                    ' Aggiorna la griglia degli indirizzi
                    priViewIndirizzi()

                Case "tbrAddressDel"

                    ' Assumes failure, so no current address or a failed delete ends in the
                    ' logic-error message below.
                    bOk = False

                    If uIndirizzi.Current IsNot Nothing Then

                        Dim sDS As String = uIndirizzi.Current.DSComplete

                        ' Falls back to the relation's description, then to "<null>", so the
                        ' confirmation message always has text to show.
                        If String.IsNullOrEmpty(sDS) AndAlso uIndirizzi.CurrentRelation IsNot Nothing _
                        Then sDS = uIndirizzi.CurrentRelation.DSComplete

                        If String.IsNullOrEmpty(sDS) Then sDS = "<null>"

                        ' Only a raised message followed by a Yes answer deletes. Any other answer
                        ' is a deliberate no-op counted as success. A False from Generate leaves
                        ' bOk False and reaches the logic-error message.
                        If BaseApp.Current.EventMan.Generate(11042, sDS) Then
                            If BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes Then
                                bOk = OnDelIndirizzo(uIndirizzi.Current)
                                If bOk Then
                                    ' Aggiorna la griglia degli indirizzi
                                    priViewIndirizzi()
                                End If
                            Else
                                bOk = True
                            End If
                        End If
                    End If

                    If bOk Then Exit Select

                    BaseApp.Current.EventMan.Generate(enADRMessages.Main_DataAccess_LogicError)

                Case "tbrAddressRen"

                    bOk = False

                    ' Renaming works on the relation, because the description belongs to the link
                    ' between transport and address and not to the address itself.
                    If uIndirizzi.CurrentRelation IsNot Nothing Then
                        bOk = OnRenIndirizzo(uIndirizzi.CurrentRelation)
                        If bOk Then
                            ' Aggiorna la griglia degli indirizzi
                            priViewIndirizzi()
                        End If
                    End If

                    If bOk Then Exit Select

                    BaseApp.Current.EventMan.Generate(enADRMessages.Main_DataAccess_LogicError)

                Case Else

                    ' Hands unknown commands back so the dispatcher or the base form can process
                    ' them.
                    e.Managed = False
            End Select

        Catch ex As Exception
            bOk = False
            BaseApp.Current.EventMan.Generate(ex)
        Finally
            ' Any successful address command marks the form as modified, including a confirmed
            ' "No" on delete.
            If bOk Then OnIsModiChanged()
        End Try

        Return bOk

    End Function


    Protected Overridable Function OnExecuteChangingStatus(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean

        Dim bOk As Boolean = True

        Try

            ' Normalizes the value, so " ter " becomes "TER".
            Dim sStatus As String = If(e.Value Is Nothing, String.Empty, e.Value.ToString).Trim.ToUpperInvariant

            Select Case sStatus

                ' Terminated or "INU" transports become read-only.
                Case "INU", "TER"

                    Binder.EnableControls = False


                Case "DEL"
                    ' Verifica se è possibile cancellare senza l'utilizzo di sold-delete
                    bOk = BaseApp.Current.EventMan.Generate(Current.DeleteErrorCode, Current.DSComplete)
                    If Not bOk Then Exit Select

                    ' Verifica se l'utente ha scelto sold-delete
                    bOk = BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes
                    If Not bOk Then Exit Select

                    Binder.EnableControls = False

                Case Else
                    ' Any other status, including an empty one, makes the controls editable again.
                    Binder.EnableControls = True
            End Select

        Catch ex As Exception
            bOk = False
            BaseApp.Current.EventMan.Generate(ex)
            BaseApp.Current.EventMan.Display()
        Finally
            ' Cancels the status change whenever confirmation was refused or an exception
            ' occurred.
            e.Cancel = Not bOk
        End Try

        Return bOk

    End Function


    Private Sub frmProTrasporto_ExecuteUICommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)

        ' Skips events that another handler has already consumed, because this handler is attached
        ' to both the form and uIndirizzi.
        If e.Managed Then Exit Sub

        Dim bOk As Boolean = True
        Dim bErrorDisplayed As Boolean = False

        ' Marked as handled up front; the final Else and the address handler's Case Else reset it
        ' for commands that are not processed here.
        e.Managed = True
        If buStatus IsNot Nothing AndAlso e.Name = buStatus.Name Then
            bOk = OnExecuteChangingStatus(sender, e)
        ElseIf e.Name.StartsWith("tbrAddress") Then
            bOk = OnExecuteAddressCommand(sender, e)
            ' The address handler only queues messages with Generate, so a failure there still has
            ' to be shown below; status failures have already displayed their own message.
            bErrorDisplayed = Not bOk
        Else
            e.Managed = False
        End If

        If Not bOk Then
            e.Cancel = True
            ' Se il comando non è stato eseguito correttamente e non è stato visualizzato un errore
            ' chiamo il gestore di eventi per visualizzare quello inserito dalle funzioni
            If bErrorDisplayed Then BaseApp.Current.EventMan.Display()
        Else
            e.Cancel = False
        End If

    End Sub


    Private Sub frmProTrasporto_FormClosed_Commands(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        ' Detaches every handler added in InitializeCommands, including this one, so the closed
        ' form is no longer referenced by uIndirizzi.
        RemoveHandler Me.ExecuteUICommand, AddressOf frmProTrasporto_ExecuteUICommand
        RemoveHandler uIndirizzi.ExecuteUICommand, AddressOf frmProTrasporto_ExecuteUICommand
        RemoveHandler Me.FormClosed, AddressOf frmProTrasporto_FormClosed_Commands
    End Sub

    'Implementazione gestione comandi manageable

    Private Sub InitializeCommands()

        Try

            ' Associazione degli eventi di gestione comandi
            AddHandler Me.ExecuteUICommand, AddressOf frmProTrasporto_ExecuteUICommand
            ' uIndirizzi must already exist, which proInitControls guarantees outside design mode.
            AddHandler uIndirizzi.ExecuteUICommand, AddressOf frmProTrasporto_ExecuteUICommand
            AddHandler Me.FormClosed, AddressOf frmProTrasporto_FormClosed_Commands

            ' Dimendione immagini
            barStatus.ImageScalingSize = Jallavik.Framework.UI.Menu.clContextMenuManager.DefaultImageScalingSize( _
                        BaseApp.Current.ThemeMan.PreferredImageSize(Jallavik.Framework.UI.EasyRender.ApplicationUIElement.ToolStripCommon))

            ' Bottone per la visualizzazione dello stato
            buStatus = proGetStatusButton("StatoTrasporto")
            ' Without a status button the whole status bar is hidden.
            If buStatus IsNot Nothing Then
                barStatus.Items.Add(buStatus)
            Else
                barStatus.Visible = False
            End If

        Catch ex As Exception

            ' Elimina le referenze se si è verificato un errimento
            RemoveHandler Me.ExecuteUICommand, AddressOf frmProTrasporto_ExecuteUICommand
            ' Undoes partial wiring so a failed initialization leaves no dangling handlers.
            RemoveHandler uIndirizzi.ExecuteUICommand, AddressOf frmProTrasporto_ExecuteUICommand
            RemoveHandler Me.FormClosed, AddressOf frmProTrasporto_FormClosed_Commands

            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub

    'Implementazione del metodo per la creazione di un nuovo elemento

    Protected Overrides Function OnNewItem() As Boolean

        ' Stays Guid.Empty when the context parameter is missing; the company is then left unset
        ' and is caught by the GUIDP_AZIENDA validation.
        Dim aGUID As Guid = Guid.Empty

        ' Crea il nuovo trasporto
        Current = New Trasporto
        ' The GUID is assigned here because the address and employee relations use it as their
        ' foreign key before the record is saved.
        Current.GUID = Guid.NewGuid

        ' Trova l'azienda del costruttore
        If Parameters.Parameters.TryGetValue(enDefaultParameters.Context.ToString, aGUID) Then _
            Current.GUIDP_Azienda = aGUID

        ' Aggiunge il trasporto al context
        Context.Trasporto.Add(Current)

        ' Descrizione dell'apertura della pagina
        Parameters.Description = BaseApp.GetString("Nuovo trasporto")

        Return True
    End Function

    'Implementazione metodo sincronizzazione generico

    Protected Overridable Function OnNewIndirizzo(ByRef cTrasporto As Trasporto, ByVal sDS As String) As Boolean
        ' Order 0 means "compute the next position" in the overload below.
        Return OnNewIndirizzo(cTrasporto, sDS, 0)
    End Function

    Protected Overridable Function OnNewIndirizzo(ByRef cTrasporto As Trasporto, ByVal sDS As String, ByVal byOrdine As Byte) As Boolean
        Dim cIndirizzo As Indirizzo
        Dim cRel As relTrasportoIndirizzo

        cIndirizzo = New Indirizzo
        cIndirizzo.GUID = Guid.NewGuid
        cRel = New relTrasportoIndirizzo

        ' Se non è stato specificato l'ordine allora calcola la prossima posizione nella collezione.
        ' L'ordine può va  da 1 a 255; gli indirizzi dovrebbero avere la seguente numerazione:
        ' 1 - Partenza
        ' Da 1 a 254 - destinazioni intermedie
        ' 255 - Destinazione
        If byOrdine = 0 Then
            ' Example: with 3 existing relations the new address gets order 4; with 255 or more it
            ' is clamped to 255, so the Byte never overflows.
            If cTrasporto.relTrasportoIndirizzo.Count < 255 Then
                byOrdine = cTrasporto.relTrasportoIndirizzo.Count + 1
            Else
                byOrdine = 255
            End If
        End If

        ' Crea la relazione
        With cRel
            ' Both navigation properties and foreign-key GUIDs are set, so the relation stays
            ' consistent before the context saves.
            .Entita = cTrasporto
            .Indirizzo = cIndirizzo
            .GUIDP_Entita = cTrasporto.GUID
            .GUIDP_Indirizzo = cIndirizzo.GUID
            .DS = sDS
            .Ordine = byOrdine
        End With

        Context.Indirizzo.Add(cIndirizzo)
        ' The relation is added alongside the new address; priViewIndirizzi reads it from the
        ' context's Local view.
        Context.relTrasportoIndirizzo.Add(cRel)

        Return True
    End Function

    Protected Overridable Function OnDelIndirizzo(ByVal cIndirizzo As Indirizzo) As Boolean

        Dim bOk As Boolean = False
        Dim aCollection As List(Of relTrasportoIndirizzo) = Nothing

        ' Collects only the links between this address and the current transport; links to other
        ' transports are kept.
        For Each cRelIndirizzo In cIndirizzo.relTrasportoIndirizzo
            If cRelIndirizzo.GUIDP_Entita = Current.GUID Then
                If aCollection Is Nothing Then
                    aCollection = New List(Of relTrasportoIndirizzo) From {cRelIndirizzo}
                Else
                    aCollection.Add(cRelIndirizzo)
                End If
            End If
        Next

        ' With no matching link the method returns False, and the caller reports the logic error.
        If aCollection IsNot Nothing Then
            ' Rimuove le relazioni con l'Indirizzo dal context
            Context.relTrasportoIndirizzo.RemoveRange(aCollection)
            ' The address itself is removed only when no company, consultant, employee or
            ' transport relation still uses it.
            If cIndirizzo.relAziendaIndirizzo.Count = 0 AndAlso _
               cIndirizzo.relConsulenteIndirizzo.Count = 0 AndAlso _
               cIndirizzo.relDipendenteIndirizzo.Count = 0 AndAlso _
               cIndirizzo.relTrasportoIndirizzo.Count = 0 Then

                ' Se l'indirizzo non ha nessun'altra relazione verrà rimosso
                Context.Indirizzo.Remove(cIndirizzo)
            End If

            ' L'operazione è stata eseguita con successo
            bOk = True
        End If

        Return bOk

    End Function

    Protected Overridable Function OnRenIndirizzo(ByVal cRelIndirizzoSelected As relTrasportoIndirizzo) As Boolean

        Dim sNewDescription As String
        Dim bOk As Boolean = False

        If cRelIndirizzoSelected IsNot Nothing Then

            sNewDescription = frmGenericInputBox.ShowModal( _
                BaseApp.GetString("Inserimento descrizione indirizzo"), _
                BaseApp.GetString("Inserisci una breve descrizione per rappresentare questo indirizzo."), _
                BaseApp.GetString("Descrizione dell'indirizzo"), cRelIndirizzoSelected.DS, 255)

            If Not String.IsNullOrEmpty(sNewDescription) Then
                cRelIndirizzoSelected.DS = sNewDescription
                bOk = True
            End If

        End If

        Return bOk

    End Function


    'Sottoscrizione impegno

    Protected Overridable Function OnGetRelDipendente(ByVal cDipendente As Dipendente) As relTrasportoDipendente

        If cDipendente IsNot Nothing Then
            ' Looks the relation up by its key values in the order transport GUID, then employee
            ' GUID. Nothing means the employee is not assigned.
            Return Context.relTrasportoDipendente.Find(Me.Current.GUID, cDipendente.GUID)
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Does no check for an existing relation; the grid is expected to call this only for employees
    ''' that are not yet linked.
    ''' </summary>
    Protected Overridable Function OnSetRelDipendente(ByRef cDipendente As Dipendente) As Boolean
        Dim cRel As relTrasportoDipendente

        cRel = New relTrasportoDipendente

        With cRel
            .GUIDP_Entita = Me.Current.GUID
            .GUIDP_Dipendente = cDipendente.GUID
            .Entita = Me.Current
            .Dipendente = cDipendente

        End With

        Context.relTrasportoDipendente.Add(cRel)

        Return True
    End Function

    Protected Overridable Function OnDelRelDipendente(ByRef cRel As relTrasportoDipendente) As Boolean

        Dim bOk As Boolean = False

        If cRel IsNot Nothing Then
            ' Removal is only staged in the context and takes effect when the base form saves.
            Context.relTrasportoDipendente.Remove(cRel)
            bOk = True
        End If

        Return bOk
    End Function

    Protected Overrides Function OnSync() As Boolean

        Dim bOk As Boolean = False

        ' Eagerly loads the addresses through their relations, plus employees and rows, so the
        ' views can read them without further queries. SingleOrDefault throws if more than one
        ' transport shares the GUID.
        Current = (From cTrasporto In Context.Trasporto.Include(Function(d) d.relTrasportoIndirizzo.Select(Function(rel As relTrasportoIndirizzo) rel.Indirizzo)). _
                                                               Include(Function(d) d.relTrasportoDipendente). _
                                                               Include(Function(t) t.TrasportoRiga) _
                   Where cTrasporto.GUID = Parameters.ObjectGUID _
                   Select cTrasporto).SingleOrDefault
        ' Exit Function returns the default False, so a missing record fails the sync.
        If Current Is Nothing Then Exit Function

        ' Uses "<null>" in the title when the transport has no CI.
        Parameters.Description = BaseApp.GetStringFormat("Modifica trasporto '{0}'", _
                                                              If(String.IsNullOrEmpty(Current.CI), "<null>", Current.CI))

        bOk = True

        Return bOk

    End Function

    Private Sub priViewTipo()
        Try

            bsLocaleTipo = New BindingSource
            comTipo.SetIconLibrary(True)

            ' Imposta la datasource dei combo della tabella localizzata

            bsLocaleTipo.DataSource = BaseApp.Current.LocaleDataSet
            bsLocaleTipo.DataMember = "TipoTrasporto"
            comTipo.DisplayMember = "DS"
            comTipo.ValueMember = "CI"
            comTipo.DataSource = bsLocaleTipo


        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    Private Sub priViewIndirizzi()
        Dim aRelations As List(Of IRelEntitaIndirizzo(Of Trasporto)) = Nothing

        Try

            ' La relazione è in: testata
            If Context.relTrasportoIndirizzo.Local IsNot Nothing _
                AndAlso Context.relTrasportoIndirizzo.Local.Count > 0 Then
                For Each rel In Context.relTrasportoIndirizzo.Local
                    If TypeOf rel Is IRelEntitaIndirizzo(Of Trasporto) Then
                        Dim relEntita As IRelEntitaIndirizzo(Of Trasporto) = rel

                        ' Local holds relations of every tracked transport; only those of the
                        ' current transport are shown.
                        If relEntita.GUIDP_Entita = Current.GUID Then
                            If aRelations Is Nothing Then
                                aRelations = New List(Of IRelEntitaIndirizzo(Of Trasporto)) From {relEntita}
                            Else
                                aRelations.Add(relEntita)
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            aRelations = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ' Always assigned, even after an error; Nothing means no addresses to show.
            uIndirizzi.Relations = aRelations
        End Try

    End Sub


    Private Sub priViewAziende()

        Try

            ' Nasconde e visualizza le colonne utili per la selezione mono/multipla
            grdAziende.ColumnCheckVisible = False
            grdAziende.ColumnRadioVisible = True
            grdAziende.ColumnIconVisible = True

            If grdAziende.Init Then
                If Not grdAziende.Sync(Context) Then
                    ' Disabled rather than left showing a partial list when it cannot load from
                    ' the context.
                    grdAziende.Enabled = False
                End If
            Else
                grdAziende.Enabled = False
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub

    Private Sub priViewDipendenti()

        Try

            ' Nasconde e visualizza le colonne utili per la selezione mono/multipla
            grdDipendenti.ColumnCheckVisible = True
            grdDipendenti.ColumnRadioVisible = False
            grdDipendenti.ColumnIconVisible = True

            If grdDipendenti.Init Then

                ' Imposta i setter e getter delle relazioni del grid con l'entita
                RemoveHandler grdDipendenti.eGetRelationWithEntityParent, AddressOf grdDipendenti_eGetRelationWithEntityParent
                AddHandler grdDipendenti.eGetRelationWithEntityParent, AddressOf grdDipendenti_eGetRelationWithEntityParent

                If Not grdDipendenti.Sync(Context) Then
                    grdDipendenti.Enabled = False
                Else

                    ' Aggiunge il collaboratore all'equipaggio
                    RemoveHandler grdDipendenti.eSetRelationWithEntityParent, AddressOf grdDipendenti_eSetRelationWithEntityParent
                    AddHandler grdDipendenti.eSetRelationWithEntityParent, AddressOf grdDipendenti_eSetRelationWithEntityParent

                    ' Rimuove il collaboratore dall'equipaggio
                    RemoveHandler grdDipendenti.eDelRelationWithEntityParent, AddressOf grdDipendenti_eDelRelationWithEntityParent
                    AddHandler grdDipendenti.eDelRelationWithEntityParent, AddressOf grdDipendenti_eDelRelationWithEntityParent

                End If
            Else
                grdDipendenti.Enabled = False
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub


    Private Sub frmProTrasporto_eSyncExternal(ByVal sender As Object, ByVal e As CancelEventArgs) _
        Handles Me.eSyncExternal
        ' Aggiorna la griglia degli indirizzi
        uIndirizzi.Context = Context
        priViewTipo()

    End Sub

    Private Sub frmProTrasporto_eAfterNewItem(ByVal sender As Object, ByVal e As CancelEventArgs(Of Trasporto)) _
    Handles Me.eAfterNewItem
        ' Only new items re-target Parameters before update, so later forms see the newly created
        ' transport as the caller.
        AddHandler Me.eBeforeUpdate, AddressOf frmProTrasporto_eBeforeUpdate
        ' Every new transport starts with a departure at order 1 and a destination at order 255,
        ' leaving 2 to 254 for intermediate stops.
        OnNewIndirizzo(e.Value, BaseApp.GetString("Partenza"), 1)
        OnNewIndirizzo(e.Value, BaseApp.GetString("Destinazione"), 255)

        ' Aggiorna tutti i controlli collegati
        proViewStatus(buStatus)

        ' Refreshes after both default addresses exist, so the grid shows them straight away.
        priViewIndirizzi()
        priViewAziende()

        ' Aggiorna la griglia dei dipendenti
        priViewDipendenti()

    End Sub

    Private Sub frmProTrasporto_eAfterSync(ByVal sender As Object, ByVal e As CancelEventArgs(Of Trasporto)) _
        Handles Me.eAfterSync

        ' Aggiorna tutti i controlli collegati
        proViewStatus(buStatus)

        ' Aggiorna la griglia degli indirizzi
        priViewIndirizzi()
        ' Aggiorna la griglia delle aziende
        priViewAziende()

        ' Aggiorna la griglia dei dipendenti
        priViewDipendenti()
    End Sub

    Private Sub frmProTrasporto_eBeforeUpdate(ByVal sender As Object, ByVal e As CancelEventArgs)

        ' Wraps the existing parameters with the current GUID; Parameters is left unchanged when
        ' there is no current item.
        If Me.Current IsNot Nothing Then
            '*** Modifica il context del documento passato ai prossimi fori; in questo modo questo form
            'diventa il chiamante
            Me.Parameters = New OpenProFormEventArgs(Me.Parameters, Me.Current.GUID)

        End If

    End Sub

    'EVENTI GRID DIPENDENTI

    ''' <summary>
    ''' Ritorna la relazione tra il dipendente e il trasporto.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grdDipendenti_eGetRelationWithEntityParent(ByVal sender As Object, ByVal e As CancelEventArgs(Of IRelDipendenteEntita(Of Trasporto)))
        ' The sender is passed on as the employee; a missing relation sets Cancel so the grid
        ' treats the row as unassigned.
        e.Value = OnGetRelDipendente(sender)
        e.Cancel = (e.Value Is Nothing)
    End Sub


    Private Sub grdDipendenti_eSetRelationWithEntityParent(ByVal sender As Object, ByVal e As CancelEventArgs(Of Dipendente))
        ' e.Value is passed ByRef, so the handler's argument object is handed over as the
        ' employee.
        e.Cancel = Not OnSetRelDipendente(e.Value)
        ' Only a successful change marks the form as modified.
        If Not e.Cancel Then _
            Binder.OnIsModiChanged()
    End Sub

    Private Sub grdDipendenti_eDelRelationWithEntityParent(ByVal sender As Object, ByVal e As CancelEventArgs(Of IRelDipendenteEntita(Of Trasporto)))
        ' A null relation cancels the removal and leaves the modified flag alone.
        e.Cancel = Not OnDelRelDipendente(e.Value)
        If Not e.Cancel Then _
            Binder.OnIsModiChanged()
    End Sub


    Private Sub binder_eValidateFieldValue(ByVal sender As Object, ByVal e As FieldValueCancelEventArgs)

        Select Case e.Field.ToUpperInvariant
            ' CI and Tipo are required; a value that is only whitespace counts as missing.
            Case "CI", "TIPO"
                e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse String.IsNullOrEmpty(e.Value.ToString.Trim), _
                    "Trasporto", e.Field, enFieldErrorType.NullValue)

            Case "GUIDP_AZIENDA"
                ' A missing company or Guid.Empty fails validation, which covers new items created
                ' without a context parameter.
                e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse CType(e.Value, Guid) = Guid.Empty, _
                    "Trasporto", e.Field, enFieldErrorType.NullValue)

            ' Checked only when both dates are set. Example: a start date two days after the end
            ' date is rejected, while an equal date passes.
            Case "DTINIZIO"
                If e.Value IsNot Nothing Then

                    If Current.dtFine IsNot Nothing Then
                        e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value > Current.dtFine, _
                        "Trasporto", e.Field, enFieldErrorType.NullValue)
                    End If

                End If

        End Select
    End Sub

    Private Sub binder_eEnablingControl(ByVal sender As Object, ByVal e As EnablingControlEventArgs)

        ' The employee grid follows the binder's enabled state, because the grid is not bound
        ' through the binder.
        If sender Is Binder Then
            ' Controlla se il trasporto è terminato, se vero blocca i controlli solo in visualizzazione
            grdDipendenti.Enabled = e.NewValue
        End If
    End Sub

    Protected Overrides Sub proBindControls()
        MyBase.proBindControls()

        If Binder Is Nothing Then Exit Sub

        ' Validation and enabling handlers are attached only after the base class has created the
        ' binder.
        AddHandler Binder.eValidatedFieldValue, AddressOf binder_eValidateFieldValue
        AddHandler Binder.eEnablingControl, AddressOf binder_eEnablingControl

        ' Same read-only rule as OnExecuteChangingStatus, applied when an already loaded transport
        ' is bound.
        If Me.Current.Stato = "TER" OrElse Me.Current.Stato = "INU" OrElse Me.Current.Stato = "DEL" Then _
            Binder.EnableControls = False

    End Sub

    Protected Overrides Sub proInitControls()

        ' Layout is suspended while controls are added, and always resumed in Finally, even if
        ' setup fails.
        Me.SuspendLayout()

        Try

            If Not BaseApp.DesignMode Then

                ' Data inizio
                Dim sDI As String = "({0})"
                Dim sCueBanner As String = String.Format(sDI, BaseApp.GetString("Data inizio"))
                ' When the native cue banner is not supported, a custom painter draws the text
                ' instead.
                If Not cCueBannerEditControlWindowsVista.SetCueBanner(comDtInizio, sCueBanner) Then
                    cusdtInizio = New ucCustomPaintTextBox(comDtInizio)
                    cusdtInizio.ShadowText = sCueBanner
                    cusdtInizio.GetDateTimeValueFromDefaultProperty = False
                End If

                ' Data fine
                sCueBanner = String.Format(sDI, BaseApp.GetString("Data fine"))
                If Not cCueBannerEditControlWindowsVista.SetCueBanner(comDtFine, sCueBanner) Then
                    cusdtFine = New ucCustomPaintTextBox(comDtFine)
                    cusdtFine.ShadowText = sCueBanner
                    cusdtFine.GetDateTimeValueFromDefaultProperty = False
                End If

                'Crea i controlli per la gestione dell'indirizzo(i)
                uIndirizzi = New ucIndirizzi(Of Trasporto)
                uIndirizzi.BarLayout = "TRASPORTO.INDIRIZZO.BAR"
                uIndirizzi.Dock = DockStyle.Fill
                ' The address control wires its own toolbar before it is added to the panel.
                uIndirizzi.InitializeCommands()
                panIndirizzi.Controls.Add(uIndirizzi)

                'Imposta l'icona nel pannello del titolo
                panTitolo.PanelIconImageList = Jallavik.Framework.UI.Icons.absIconManager.Current.Library(Jallavik.Framework.UI.Icons.enIconSize.Size32x32)
                panTitolo.PanelIconIndex = Trasporto.BASE_ICONINDEX

            End If

            ' ************** Chiama il metodo base
            MyBase.proInitControls()

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Try

    End Sub

End Class
End Namespace
