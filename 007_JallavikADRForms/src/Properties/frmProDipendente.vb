' Drives the edit form for one employee record: it loads or creates the employee in the data
' context, shows its addresses, companies and job types, and routes toolbar and status commands to
' handlers that add, remove or rename the related records. The form and the embedded address
' control raise their commands into one dispatcher, which checks the status button first and then
' the address commands. The new-item and sync events both end by refreshing the same three views
' from the context. All edits stay in the context as added or removed entities, and each accepted
' change notifies the binder so the form is flagged as modified.
Imports Jallavik.ADR.Core.UI
Imports Jallavik.ADR.Datasets
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Forms
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.Menu
Imports System.ComponentModel
Imports System.Data.Entity

Namespace Properties
Partial Public Class frmProDipendente

    ''' <summary>
    ''' Status toolbar item returned by proGetStatusButton; it stays Nothing when no status button
    ''' is defined, and the dispatcher then skips the status branch.
    ''' </summary>
    Private buStatus As ToolStripItem
    ''' <summary>
    ''' Embedded address list, created only at runtime in proInitControls; InitializeCommands and
    ''' every address view method rely on it already existing.
    ''' </summary>
    Private uIndirizzi As ucIndirizzi(Of Dipendente)

#Region " Commands "    

#Region " Address "

    ''' <summary>
    ''' Gestione dei comandi della toolbar degli indirizzi.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function OnExecuteAddressCommand(sender As Object, e As ExecuteUICommandCancelEventArgs) As Boolean
        ' Starts at True so that an unhandled command name or an input box the user cancels still
        ' counts as success and triggers OnIsModiChanged in Finally.
        Dim bFunzReturn As Boolean = True

        Try
            Select Case e.Name
                Case "tbrAddressAdd"
                    ' The command value, if any, becomes the default text in the input box; a null
                    ' value gives an empty default.
                    Dim sDB As String = If(e.Value Is Nothing, String.Empty, e.Value.ToString)
                    Dim sDS As String = frmGenericInputBox.ShowModal(BaseApp.GetString("Inserimento descrizione indirizzo"), _
                                                                     BaseApp.GetString("Inserisci una breve descrizione per rappresentare questo indirizzo."), _
                                                                     BaseApp.GetString("Descrizione dell'indirizzo"), _
                                                                     sDB, _
                                                                     255)
                    ' An empty answer means the user cancelled, so nothing is added and the result
                    ' stays True.
                    If Not String.IsNullOrEmpty(sDS) Then
                        bFunzReturn = OnNewIndirizzo(Current, sDS)
                        If bFunzReturn Then
                            'refresh della lista degli indirizzi
                            priViewIndirizzi()
                        End If
                    End If

                Case "tbrAddressDel"
                    ' Starts at False so that a missing selection or a refused confirmation
                    ' message ends in the logic error below.
                    bFunzReturn = False
                    If Not uIndirizzi.Current Is Nothing Then
                        ' The confirmation text falls back from the address description to the
                        ' relation description and finally to "<null>", so message 11042 always
                        ' gets a non-empty argument.
                        Dim sDSIndirizzo As String = uIndirizzi.Current.DSComplete
                        If String.IsNullOrEmpty(sDSIndirizzo) AndAlso Not uIndirizzi.CurrentRelation Is Nothing Then
                            sDSIndirizzo = uIndirizzi.CurrentRelation.DSComplete
                        End If
                        If String.IsNullOrEmpty(sDSIndirizzo) Then sDSIndirizzo = "<null>"

                        If BaseApp.Current.EventMan.Generate(11042, _
                                                             sDSIndirizzo) Then
                            ' Only an explicit Yes deletes; any other answer counts as success so
                            ' that no error message is queued for a user cancel.
                            If BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes Then
                                bFunzReturn = OnDelIndirizzo(uIndirizzi.Current)
                                If bFunzReturn Then
                                    'refresh della lista degli indirizzi
                                    priViewIndirizzi()
                                End If
                            Else
                                'delete dell'indirizzo annullata dall'utente
                                bFunzReturn = True
                            End If
                        End If
                    End If
                    ' Queues a generic logic error; the dispatcher displays it because it sets
                    ' bErrMsgQueued for address commands.
                    If Not bFunzReturn Then BaseApp.Current.EventMan.Generate(enADRMessages.Main_DataAccess_LogicError)

                Case "tbrAddressRen"
                    bFunzReturn = False
                    If Not uIndirizzi.CurrentRelation Is Nothing Then
                        ' Renaming changes the description on the relation, not on the address, so
                        ' the same address can carry a different label for each employee.
                        bFunzReturn = OnRenIndirizzo(uIndirizzi.CurrentRelation)
                        If bFunzReturn Then
                            'refresh della lista degli indirizzi
                            priViewIndirizzi()
                        End If
                    End If
                    If Not bFunzReturn Then BaseApp.Current.EventMan.Generate(enADRMessages.Main_DataAccess_LogicError)

                Case Else
                    ' An unrecognised tbrAddress command is handed back to other listeners; the
                    ' result stays True.
                    e.Managed = False

            End Select

        Catch ex As Exception
            bFunzReturn = False
            BaseApp.Current.EventMan.Generate(ex)

        Finally
            ' Flags the form as modified only on success, including the unhandled-command case and
            ' a user-cancelled delete.
            If bFunzReturn Then OnIsModiChanged()

        End Try

        Return bFunzReturn
    End Function

#End Region

#Region " StatusButton "


    ''' <summary>
    ''' Gestione del cambio di stato del dipendente.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function OnExecuteChangingStatus(sender As Object, e As ExecuteUICommandCancelEventArgs) As Boolean
        ' Returns True to accept the status change; Finally maps a False result to e.Cancel so the
        ' caller sees the change refused.
        Dim bFunzReturn As Boolean = True
        Try
            ' Normalises the requested state, e.g. " del " becomes "DEL", so the comparison
            ' ignores case and padding.
            Dim sNewState As String = If(e.Value Is Nothing, String.Empty, e.Value.ToString).Trim.ToUpperInvariant
            Select Case sNewState
                Case "DEL"

                    Dim sDS As String = Current.DSComplete
                    ' The delete confirmation uses the entity's own DeleteErrorCode, with the
                    ' employee description or "<null>" as argument; if no message is generated,
                    ' the change is refused.
                    bFunzReturn = BaseApp.Current.EventMan.Generate(Current.DeleteErrorCode, If(String.IsNullOrEmpty(sDS), "<null>", sDS))
                    If bFunzReturn Then
                        ' Only a Yes accepts the DEL state, and the bound controls are then
                        ' locked, matching what proBindControls does for a record loaded already
                        ' in DEL state.
                        bFunzReturn = BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes
                        If bFunzReturn Then
                            'disabilito i controlli a video
                            Binder.EnableControls = False
                        End If
                    End If

                Case Else
                    ' Any state other than DEL unlocks the controls again, so leaving DEL
                    ' re-enables editing.
                    Binder.EnableControls = True
            End Select
        Catch ex As Exception
            bFunzReturn = False
            BaseApp.Current.EventMan.Generate(ex)
            ' Unlike the address path, errors here are displayed immediately because the
            ' dispatcher never sets bErrMsgQueued for status commands.
            BaseApp.Current.EventMan.Display()
        Finally
            e.Cancel = Not bFunzReturn
        End Try

        Return bFunzReturn
    End Function


#End Region

    Private Sub frmProDipendente_ExecuteUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs)
        ' The same handler is attached to the form and to the address control, so an event already
        ' handled upstream is ignored rather than run twice.
        If e.Managed Then Exit Sub

        Dim bFunzReturn As Boolean = True
        Dim bErrMsgQueued As Boolean = False

        'mi carico l'evento...
        e.Managed = True

        ' The status button is matched by name before the address prefix; if buStatus is Nothing,
        ' status commands fall through to the address check or to other listeners.
        If buStatus IsNot Nothing AndAlso e.Name = buStatus.Name Then
            'status
            bFunzReturn = OnExecuteChangingStatus(sender, e)
        ElseIf e.Name.StartsWith("tbrAddress") Then
            'address commands
            bFunzReturn = OnExecuteAddressCommand(sender, e)
            ' Only address commands queue messages through EventMan without showing them, so only
            ' they need an explicit Display here.
            bErrMsgQueued = Not bFunzReturn
        Else
            'e' un comando che non gestisco: lascio l'evento ai listener
            e.Managed = False
        End If

        If Not bFunzReturn Then
            e.Cancel = True
            If bErrMsgQueued Then
                BaseApp.Current.EventMan.Display()
            End If
        Else
            ' Clears any cancel flag set earlier, including by the status handler's Finally.
            e.Cancel = False
        End If

    End Sub

    Private Sub frmProDipendente_FormClosed_Commands(sender As Object, e As FormClosedEventArgs)
        ' Detaches exactly the three handlers attached in InitializeCommands, including this one,
        ' so the form and the address control stop calling back once the form is closed.
        RemoveHandler Me.ExecuteUICommand, AddressOf frmProDipendente_ExecuteUICommand
        RemoveHandler uIndirizzi.ExecuteUICommand, AddressOf frmProDipendente_ExecuteUICommand
        RemoveHandler Me.FormClosed, AddressOf frmProDipendente_FormClosed_Commands
    End Sub

    ''' <summary>
    ''' Must run after proInitControls has created uIndirizzi, because it attaches to that control's
    ''' command event.
    ''' </summary>
    Private Sub InitializeCommands()
        Try
            'mi aggancio ai comandi
            AddHandler Me.ExecuteUICommand, AddressOf frmProDipendente_ExecuteUICommand
            AddHandler uIndirizzi.ExecuteUICommand, AddressOf frmProDipendente_ExecuteUICommand
            AddHandler Me.FormClosed, AddressOf frmProDipendente_FormClosed_Commands

            'mi carico la toolstrip dello stato..
            barStatus.ImageScalingSize = clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(ApplicationUIElement.ToolStripCommon))
            buStatus = proGetStatusButton("StatoDipendente")
            If Not buStatus Is Nothing Then
                barStatus.Items.Add(buStatus)
            Else
                ' With no status button the bar is hidden, and buStatus stays Nothing for the
                ' dispatcher.
                barStatus.Visible = False
            End If
        Catch ex As Exception
            ' If any step fails, the handlers are removed again so the form is not left half
            ' wired.
            RemoveHandler Me.ExecuteUICommand, AddressOf frmProDipendente_ExecuteUICommand
            RemoveHandler uIndirizzi.ExecuteUICommand, AddressOf frmProDipendente_ExecuteUICommand
            RemoveHandler Me.FormClosed, AddressOf frmProDipendente_FormClosed_Commands
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Nuovo elemento...
    ''' </summary>
    ''' <returns>TRUE se l'operazione è andata a buon fine, FALSE altrimenti</returns>
    ''' <remarks></remarks>
    Protected Overrides Function OnNewItem() As Boolean
        ' Stays empty unless the parameters carry a parent entity GUID.
        Dim iGUID As Guid = Guid.Empty
        ' Uses the application localisation in upper case, e.g. "en" gives "EN", and falls back to
        ' "IT" when none is set.
        Dim CodLocalizzazione As String = If(String.IsNullOrEmpty(BaseApp.Localisation), "IT", BaseApp.Localisation.ToUpperInvariant)

        ' A new GUID is assigned at once because the relation rows built later reference
        ' Current.GUID as a foreign key.
        Current = New Dipendente With {.GUID = Guid.NewGuid, .Localizzazione = CodLocalizzazione}
        Context.Dipendente.Add(Current)

        'recupero eventuale parametro sull'azienda
        If Parameters.Parameters.TryGetValue(enDefaultParameters.ParentEntity.ToString, iGUID) Then
            OnSetRelAzienda(Context.Azienda.Find(iGUID))
        End If

        Parameters.Description = BaseApp.GetString("Nuovo dipendente")


        Return True
    End Function

#End Region

#Region " Indirizzi "

    Protected Overridable Function OnNewIndirizzo(ByRef cDipendente As Dipendente, sDS As String) As Boolean
        ' Passes Nothing, which for a Byte is 0, so the overload below computes the order itself.
        Return OnNewIndirizzo(cDipendente, sDS, Nothing)
    End Function

    ''' <summary>
    ''' Adds an address and its relation to the context and returns True; the order is automatic
    ''' when byOrdine is 0.
    ''' </summary>
    Protected Overridable Function OnNewIndirizzo(ByRef cDipendente As Dipendente, sDS As String, byOrdine As Byte) As Boolean
        Dim cIndirizzo As Indirizzo
        Dim cRel As relDipendenteIndirizzo

        cIndirizzo = New Indirizzo With {.GUID = Guid.NewGuid}
        cRel = New relDipendenteIndirizzo

        ' For a Byte, Nothing equals 0, so an explicit order of 0 is also replaced by the
        ' automatic one.
        If byOrdine = Nothing Then
            ' Appends after the existing relations, capped at the Byte range: 3 relations give 4,
            ' 254 give 255, and 255 or more stay at 255.
            If cDipendente.relDipendenteIndirizzo.Count < 255 Then
                byOrdine = cDipendente.relDipendenteIndirizzo.Count + 1
            Else
                byOrdine = 255
            End If
        End If

        ' Both the navigation properties and the GUID keys are set, so the relation is consistent
        ' whether it is read through objects or through keys.
        cRel.Entita = cDipendente
        cRel.Indirizzo = cIndirizzo
        cRel.GUIDP_Entita = cDipendente.GUID
        cRel.GUIDP_Indirizzo = cIndirizzo.GUID
        cRel.DS = sDS
        cRel.Ordine = byOrdine

        ' Both entities are added to the context only; nothing is saved here, so the address shows
        ' up through the Local collection read by priViewIndirizzi.
        Context.Indirizzo.Add(cIndirizzo)
        Context.relDipendenteIndirizzo.Add(cRel)

        Return True
    End Function

    ''' <summary>
    ''' Returns False when the address has no relation to the current employee; the command handler
    ''' then queues a logic error.
    ''' </summary>
    Protected Overridable Function OnDelIndirizzo(ByVal cIndirizzo As Indirizzo) As Boolean
        Dim bFunzReturn As Boolean = False
        Dim lst As List(Of relDipendenteIndirizzo) = Nothing

        'recupero le relazioni attive con il dipendente
        For Each rel In cIndirizzo.relDipendenteIndirizzo
            ' Only relations belonging to the current employee are collected; links from other
            ' employees to the same address are kept.
            If rel.GUIDP_Entita = Current.GUID Then
                If lst Is Nothing Then
                    lst = New List(Of relDipendenteIndirizzo) From {rel}
                Else
                    lst.Add(rel)
                End If
            End If
        Next

        'effettuo la destroy delle relazioni con l'indirizzo
        If Not lst Is Nothing Then
            Context.relDipendenteIndirizzo.RemoveRange(lst)
            'cancello l'indirizzo solo se non è collegato con nessun'altra entità
            If cIndirizzo.relAziendaIndirizzo.Count = 0 AndAlso _
               cIndirizzo.relConsulenteIndirizzo.Count = 0 AndAlso _
               cIndirizzo.relDipendenteIndirizzo.Count = 0 AndAlso _
               cIndirizzo.relTrasportoIndirizzo.Count = 0 Then

                Context.Indirizzo.Remove(cIndirizzo)
            End If
            bFunzReturn = True
        End If

        Return bFunzReturn
    End Function

    Protected Overridable Function OnRenIndirizzo(cRelIndirizzoSelected As relDipendenteIndirizzo) As Boolean
        Dim bFunzReturn As Boolean = False

        ' A null selection returns False, which the command handler reports as a logic error.
        If Not cRelIndirizzoSelected Is Nothing Then
            Dim sDS As String = frmGenericInputBox.ShowModal(BaseApp.GetString("Inserimento descrizione indirizzo"), _
                                                             BaseApp.GetString("Inserisci una breve descrizione per rappresentare questo indirizzo."), _
                                                             BaseApp.GetString("Descrizione dell'indirizzo"), _
                                                             cRelIndirizzoSelected.DS, _
                                                             255)
            ' An empty answer from the input box leaves the description unchanged and returns
            ' False.
            If Not String.IsNullOrEmpty(sDS) Then
                cRelIndirizzoSelected.DS = sDS
                bFunzReturn = True
            End If
        End If

        Return bFunzReturn
    End Function

#End Region

#Region " Aziende "

    Protected Overridable Function OnGetRelAzienda(cAzienda As Azienda) As relAziendaDipendente
        If cAzienda Is Nothing Then
            Return Nothing
        Else
            ' The key values are passed as (company GUID, employee GUID); this order must match
            ' the key of relAziendaDipendente.
            Return Context.relAziendaDipendente.Find(cAzienda.GUID, Current.GUID)
        End If
    End Function

    ''' <summary>
    ''' Creates the company relation for the current employee in the context and always returns
    ''' True.
    ''' </summary>
    Protected Overridable Function OnSetRelAzienda(ByRef cAzienda As Azienda) As Boolean
        Dim cRel As New relAziendaDipendente With {.GUIDP_Azienda = cAzienda.GUID, .GUIDP_Entita = Current.GUID}
        cRel.Azienda = cAzienda
        cRel.Entita = Current
        Context.relAziendaDipendente.Add(cRel)
        Return True
    End Function

    Protected Overridable Function OnDelRelAzienda(ByRef cRel As relAziendaDipendente) As Boolean
        Dim bFunzReturn As Boolean = False
        ' A null relation returns False, which cancels the grid's delete event.
        If Not cRel Is Nothing Then
            Context.relAziendaDipendente.Remove(cRel)
            bFunzReturn = True
        End If
        Return bFunzReturn
    End Function


#End Region

#Region " Mansioni "

    Protected Overridable Function OnGetRelMansione(cTipoMansione As TipoMansione) As relDipendenteTipoMansione
        If cTipoMansione Is Nothing Then
            Return Nothing
        Else
            ' Here the key order is (employee GUID, task GUID), the reverse of the company
            ' relation, to match relDipendenteTipoMansione's key.
            Return Context.relDipendenteTipoMansione.Find(Current.GUID, cTipoMansione.GUID)
        End If
    End Function

    ''' <summary>
    ''' Creates the job type relation for the current employee in the context and always returns
    ''' True.
    ''' </summary>
    Protected Overridable Function OnSetRelMansione(ByRef cTipoMansione As TipoMansione) As Boolean
        Dim cRel As New relDipendenteTipoMansione With {.GUIDP_TipoMansione = cTipoMansione.GUID, .GUIDP_Entita = Current.GUID}
        cRel.TipoMansione = cTipoMansione
        cRel.Entita = Current
        Context.relDipendenteTipoMansione.Add(cRel)
        Return True
    End Function

    Protected Overridable Function OnDelRelMansione(ByRef cRel As relDipendenteTipoMansione) As Boolean
        Dim bFunzReturn As Boolean = False
        ' A null relation returns False, which cancels the grid's delete event.
        If Not cRel Is Nothing Then
            Context.relDipendenteTipoMansione.Remove(cRel)
            bFunzReturn = True
        End If
        Return bFunzReturn
    End Function

#End Region

#Region " Synchronize "

    ''' <summary>
    ''' Loads the employee named by Parameters.ObjectGUID, eager loading its address relations with
    ''' their addresses, its company relations and its job type relations, so the views can read
    ''' them without further queries.
    ''' </summary>
    Protected Overrides Function OnSync() As Boolean
        Dim bFunzReturn As Boolean = False

        Dim select1 = From dipendente In Context.Dipendente.Include(Function(d) d.relDipendenteIndirizzo.Select(Function(rel) rel.Indirizzo)).Include(Function(d) d.relAziendaDipendente).Include(Function(d) d.relDipendenteTipoMansione)
                      Where dipendente.GUID = Parameters.ObjectGUID
                      Select dipendente

        ' No match leaves Current as Nothing and returns False; a duplicate GUID makes
        ' SingleOrDefault throw.
        Current = select1.SingleOrDefault
        If Not Current Is Nothing Then
            ' The title uses the surname, or "<null>" when it is empty.
            Parameters.Description = BaseApp.GetStringFormat("Modifica dipendente '{0}'", If(String.IsNullOrEmpty(Current.Cognome), "<null>", Current.Cognome))
            bFunzReturn = True
        End If

        Return bFunzReturn
    End Function

    Protected Overrides Function proERRValidation(sErrorMessage As String) As Boolean
        ' Checks the context's Local set, so company relations added in this session but not yet
        ' saved count toward the requirement.
        If Context.relAziendaDipendente.Local.FirstOrDefault(Function(rel) rel.GUIDP_Entita = Current.GUID) Is Nothing Then
            ' The company message is put in front of any message already collected before the base
            ' validation runs.
            sErrorMessage = BaseApp.GetString("Occorre selezionare almeno un'azienda di appartenenza.") + Environment.NewLine + sErrorMessage
        End If

        Return MyBase.proERRValidation(sErrorMessage)
    End Function

    Private Sub priViewLocalizzazione()
        Try
            ' The localisation combo lists only enabled entries, sorted by OrderEU, showing the
            ' extended description.
            comLocalizzazione.Filter = " flEnabled = True "
            comLocalizzazione.Sort = " OrderEU ASC "
            comLocalizzazione.Compatibility = "BaseApp"
            comLocalizzazione.ShowDSExtendedValue = True
            comLocalizzazione.Init()

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the address list from the context's Local set; when there is no matching relation,
    ''' the control receives Nothing instead of an empty list.
    ''' </summary>
    Private Sub priViewIndirizzi()
        Dim lst As List(Of IRelEntitaIndirizzo(Of Dipendente)) = Nothing
        Try
            If Not Context.relDipendenteIndirizzo.Local Is Nothing AndAlso _
               Context.relDipendenteIndirizzo.Local.Count > 0 Then

                'carico le relazioni con gli indirizzi dalla local, perchè le relazioni del contesto non sono aggiornate
                'nel momento in cui si inserisce una nuova entità.
                For Each rel In Context.relDipendenteIndirizzo.Local
                    ' The type check skips any local entry that does not implement the employee
                    ' address relation interface.
                    If TypeOf rel Is IRelEntitaIndirizzo(Of Dipendente) Then
                        Dim relEnt As IRelEntitaIndirizzo(Of Dipendente) = CType(rel, IRelEntitaIndirizzo(Of Dipendente))
                        ' Keeps only relations for the current employee, since Local may also hold
                        ' relations of other employees loaded in the same context.
                        If relEnt.GUIDP_Entita = Current.GUID Then
                            If lst Is Nothing Then
                                lst = New List(Of IRelEntitaIndirizzo(Of Dipendente)) From {relEnt}
                            Else
                                lst.Add(relEnt)
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            lst = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)

        Finally
            ' Runs in Finally so the control is always updated, getting Nothing after an error.
            uIndirizzi.Relations = lst
        End Try

    End Sub

    ''' <summary>
    ''' Can run more than once (after a new item and after each sync), so handlers are removed
    ''' before being added to avoid duplicate subscriptions.
    ''' </summary>
    Private Sub priViewAziende()
        Try
            grdAziende.ColumnCheckVisible = True
            grdAziende.ColumnRadioVisible = False
            grdAziende.ColumnIconVisible = True
            If grdAziende.Init Then
                'assegno la lista di aziende abbinabili
                RemoveHandler grdAziende.eGetRelationWithEntityParent, AddressOf grdAziende_eGetRelationWithEntityParent
                RemoveHandler grdAziende.eSetRelationWithEntityParent, AddressOf grdAziende_eSetRelationWithEntityParent
                RemoveHandler grdAziende.eDelRelationWithEntityParent, AddressOf grdAziende_eDelRelationWithEntityParent
                ' The get handler is attached before Sync runs; set and delete are attached only
                ' when Sync succeeds, otherwise the grid stays disabled and read-only.
                AddHandler grdAziende.eGetRelationWithEntityParent, AddressOf grdAziende_eGetRelationWithEntityParent
                If Not grdAziende.Sync(Context) Then
                    grdAziende.Enabled = False
                Else
                    AddHandler grdAziende.eSetRelationWithEntityParent, AddressOf grdAziende_eSetRelationWithEntityParent
                    AddHandler grdAziende.eDelRelationWithEntityParent, AddressOf grdAziende_eDelRelationWithEntityParent
                End If
            Else
                grdAziende.Enabled = False
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same wiring pattern as priViewAziende, applied to the job type grid and its handlers.
    ''' </summary>
    Private Sub priViewMansioni()
        Try
            grdMansioni.ColumnCheckVisible = True
            grdMansioni.ColumnRadioVisible = False
            grdMansioni.ColumnIconVisible = True
            If grdMansioni.Init Then
                'assegno la lista di mansioni abbinabili
                RemoveHandler grdMansioni.eGetRelationWithEntityParent, AddressOf grdMansioni_eGetRelationWithEntityParent
                RemoveHandler grdMansioni.eSetRelationWithEntityParent, AddressOf grdMansioni_eSetRelationWithEntityParent
                RemoveHandler grdMansioni.eDelRelationWithEntityParent, AddressOf grdMansioni_eDelRelationWithEntityParent
                AddHandler grdMansioni.eGetRelationWithEntityParent, AddressOf grdMansioni_eGetRelationWithEntityParent
                ' A failed Sync disables the grid and leaves it without set and delete handlers,
                ' so no job type relation can be changed.
                If Not grdMansioni.Sync(Context) Then
                    grdMansioni.Enabled = False
                Else
                    AddHandler grdMansioni.eSetRelationWithEntityParent, AddressOf grdMansioni_eSetRelationWithEntityParent
                    AddHandler grdMansioni.eDelRelationWithEntityParent, AddressOf grdMansioni_eDelRelationWithEntityParent
                End If
            Else
                grdMansioni.Enabled = False
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on external sync: prepares the localisation combo and shares the form's context with
    ''' the address control, so the control works on the same tracked entities.
    ''' </summary>
    Private Sub frmProDipendente_eSyncExternal(ByVal sender As Object, e As CancelEventArgs) Handles Me.eSyncExternal

        priViewLocalizzazione()
        'indirizzi
        uIndirizzi.Context = Context


    End Sub

    Private Sub frmProDipendente_eAfterNewItem(sender As Object, e As CancelEventArgs(Of Dipendente)) Handles Me.eAfterNewItem
        ' Attached only for a new item, so that before the update the parameters are rebuilt
        ' around the new employee's GUID.
        AddHandler Me.eBeforeUpdate, AddressOf frmProDipendente_eBeforeUpdate

        'indirizzi
        OnNewIndirizzo(e.Value, BaseApp.GetString("Residenza"))

        'stato
        proViewStatus(buStatus)

        priViewIndirizzi()
        priViewAziende()
        priViewMansioni()
    End Sub

    Private Sub frmProDipendente_eAfterSync(ByVal sender As Object, e As CancelEventArgs(Of Dipendente)) Handles Me.eAfterSync
        proViewStatus(buStatus)

        priViewIndirizzi()
        priViewAziende()
        priViewMansioni()
    End Sub


    Private Sub frmProDipendente_eBeforeUpdate(sender As Object, e As CancelEventArgs)
        ' Replaces Parameters with a copy that carries the current GUID.
        If Not Current Is Nothing Then Parameters = New OpenProFormEventArgs(Parameters, Current.GUID)
    End Sub

    ''' <summary>
    ''' Nuova azienda selezionata
    ''' </summary>
    ''' <param name="sender">Azienda da abbinare</param>
    ''' <param name="e">TRUE se la query di SELECT deve essere annullata, FALSE altrimenti.</param>
    ''' <remarks></remarks>
    Private Sub grdAziende_eGetRelationWithEntityParent(ByVal sender As Object, ByVal e As CancelEventArgs(Of IRelAziendaEntita(Of Dipendente)))
        ' The grid passes the company as sender; Cancel is True when the employee has no relation
        ' to it, which tells the grid the row is not linked.
        e.Value = OnGetRelAzienda(sender)
        e.Cancel = (e.Value Is Nothing)
    End Sub

    Private Sub grdAziende_eSetRelationWithEntityParent(ByVal sender As Object, ByVal e As CancelEventArgs(Of Azienda))
        e.Cancel = Not OnSetRelAzienda(e.Value)
        ' A successful link flags the form as modified through the binder.
        If Not e.Cancel Then Binder.OnIsModiChanged()
    End Sub

    Private Sub grdAziende_eDelRelationWithEntityParent(ByVal sender As Object, ByVal e As CancelEventArgs(Of IRelAziendaEntita(Of Dipendente)))
        ' Removes the relation from the context; a null relation cancels the event and leaves the
        ' modified flag untouched.
        e.Cancel = Not OnDelRelAzienda(e.Value)
        If Not e.Cancel Then Binder.OnIsModiChanged()
    End Sub

    ''' <summary>
    ''' Nuova mansione selezionata
    ''' </summary>
    ''' <param name="sender">Mansione da abbinare</param>
    ''' <param name="e">TRUE se la query di SELECT deve essere annullata, FALSE altrimenti.</param>
    ''' <remarks></remarks>
    Private Sub grdMansioni_eGetRelationWithEntityParent(ByVal sender As Object, ByVal e As CancelEventArgs(Of IRelTipoMansioneEntita(Of Dipendente)))
        ' Same contract as the company grid: the job type arrives as sender, and Cancel marks it
        ' as not linked.
        e.Value = OnGetRelMansione(sender)
        e.Cancel = (e.Value Is Nothing)
    End Sub

    Private Sub grdMansioni_eSetRelationWithEntityParent(ByVal sender As Object, ByVal e As CancelEventArgs(Of TipoMansione))
        e.Cancel = Not OnSetRelMansione(e.Value)
        ' A successful link flags the form as modified through the binder.
        If Not e.Cancel Then Binder.OnIsModiChanged()
    End Sub

    Private Sub grdMansioni_eDelRelationWithEntityParent(ByVal sender As Object, ByVal e As CancelEventArgs(Of IRelTipoMansioneEntita(Of Dipendente)))
        ' A null relation cancels the event; otherwise the form is flagged as modified.
        e.Cancel = Not OnDelRelMansione(e.Value)
        If Not e.Cancel Then Binder.OnIsModiChanged()
    End Sub

    Private Sub binder_eValidateFieldValue(sender As Object, e As FieldValueCancelEventArgs)
        ' Field names are compared in upper case, so "Cognome" and "COGNOME" both match.
        Select Case e.Field.ToUpperInvariant

            Case "COGNOME", "NOME"
                ' Surname and first name are required: a null value, or one that is empty after
                ' trimming such as "   ", gives a NullValue error for the Dipendente entity.
                e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse String.IsNullOrEmpty(e.Value.ToString.Trim), _
                                                                         "Dipendente", _
                                                                         e.Field, _
                                                                         enFieldErrorType.NullValue)

        End Select
    End Sub

    Private Sub binder_eEnablingControl(sender As Object, e As EnablingControlEventArgs)
        ' The grids are not bound fields, so they follow the binder's enable state by hand;
        ' locking for DEL status therefore also locks them.
        If sender Is Binder Then
            grdAziende.Enabled = e.NewValue
            grdMansioni.Enabled = e.NewValue
        End If
    End Sub


    Protected Overrides Sub proBindControls()
        ' The base binding must run first, since the handlers below attach to the Binder it
        ' creates.
        MyBase.proBindControls()

        If Not Binder Is Nothing Then
            AddHandler Binder.eValidatedFieldValue, AddressOf Me.binder_eValidateFieldValue
            AddHandler Binder.eEnablingControl, AddressOf Me.binder_eEnablingControl
            ' A record already in DEL state opens read-only, the same lock applied when the user
            ' switches to DEL.
            If Current.Stato = "DEL" Then Binder.EnableControls = False
        End If

    End Sub


    Protected Overrides Sub proInitControls()
        ' Layout is suspended while the address control is built and added, and resumed in Finally
        ' even if initialisation fails.
        SuspendLayout()

        Try
            ' The address control and the title icon are set up only at runtime, before the base
            ' initialisation runs.
            If Not BaseApp.DesignMode Then
                uIndirizzi = New ucIndirizzi(Of Dipendente)
                ' This layout key selects the address toolbar whose tbrAddress commands reach the
                ' dispatcher.
                uIndirizzi.BarLayout = "DIPENDENTE.INDIRIZZO.BAR"
                uIndirizzi.Dock = DockStyle.Fill
                uIndirizzi.InitializeCommands()
                panIndirizzi.Controls.Add(uIndirizzi)

                panTitolo.PanelIconImageList = absIconManager.Current.Library(enIconSize.Size32x32)
                ' The title shows the employee base icon from the 32x32 icon library.
                panTitolo.PanelIconIndex = Dipendente.BASE_ICONINDEX
            End If

            MyBase.proInitControls()

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)

        Finally
            ResumeLayout(False)
            PerformLayout()

        End Try
    End Sub

#End Region

End Class
End Namespace
