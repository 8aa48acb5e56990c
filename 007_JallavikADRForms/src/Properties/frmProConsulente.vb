' Edits one Consulente record and its links to addresses and companies, all tracked in a shared
' Entity Framework context. The base form calls OnNewItem or OnSync to set Current, and the
' after-item and after-sync handlers then refresh the status button, the address control and the
' company grid. Address toolbar commands and the status button reach the single ExecuteUICommand
' dispatcher. Grid relation events reach OnGetRelAzienda, OnSetRelAzienda and OnDelRelAzienda.
' Current, Context and uIndirizzi are shared by all of these. uIndirizzi is built in
' proInitControls and must exist before InitializeCommands, eSyncExternal or priViewIndirizzi
' touch it.
Imports System.Drawing
Imports System.Windows.Forms
Imports Jallavik.ADR.Core.UI
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Collections
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Forms
Imports System.Data.Entity
Imports Jallavik.Framework.UI.Menu
Imports System.ComponentModel
Imports System.Linq.Expressions

Namespace Properties
<CALVIVANWindow("Consulente.pro", False)>
<CALVIVANWindowDescription("Consulente.pro", "  Tutti;Anagrafica", "Consulente", 5)>
Public Class frmProConsulente

    ''' <summary>
    ''' Status toolbar button from proGetStatusButton. It stays Nothing when none is defined, so the
    ''' command dispatcher checks it before comparing names.
    ''' </summary>
    Private buStatus As System.Windows.Forms.ToolStripItem
    ''' <summary>
    ''' Created only when the native cue banner can't be set on comdtInizio. It then paints the
    ''' shadow text itself.
    ''' </summary>
    Private cusdtInizioCFP As ucCustomPaintTextBox
    Private cusdtScadenzaCFP As ucCustomPaintTextBox
    ''' <summary>
    ''' Address editor docked inside panIndirizzi. It gets the form's Context on each eSyncExternal
    ''' and its relation list from priViewIndirizzi.
    ''' </summary>
    Private uIndirizzi As ucIndirizzi(Of Consulente)

#Region "frmPro"
    ''' <summary>
    ''' Adds a new Consulente with a fresh GUID to the context so it is tracked as Added. If the
    ''' parameters carry ParentGUID, it links that company at once, so a consultant opened from a
    ''' company already passes the company check in proERRValidation.
    ''' </summary>
    Protected Overrides Function OnNewItem() As Boolean
        Dim idConsulente As New Guid

        Current = New Consulente With {.GUID = Guid.NewGuid}
        Context.Consulente.Add(Current)

        If Parameters.Parameters.TryGetValue(enDefaultParameters.ParentGUID.ToString, idConsulente) Then OnSetRelAzienda(Context.Azienda.Find(idConsulente))
        Parameters.Description = BaseApp.GetString("Nuovo consulente")

        Return True
    End Function

    ''' <summary>
    ''' Filters the context's Local relations, not the database, so links added or removed but not
    ''' yet saved show up. It keeps only those whose GUIDP_Entita matches Current.
    ''' </summary>
    Private Sub priViewIndirizzi()
        Dim cRelations As List(Of IRelEntitaIndirizzo(Of Consulente)) = Nothing
        Try

            ' Exit Sub inside Try still runs Finally, so with no local relations the control gets
            ' Nothing instead of keeping an old list.
            If Context.relConsulenteIndirizzo.Local Is Nothing OrElse Context.relConsulenteIndirizzo.Local.Count <= 0 Then Exit Sub

            For Each cRel As relConsulenteIndirizzo In Context.relConsulenteIndirizzo.Local
                If TypeOf cRel Is IRelEntitaIndirizzo(Of Consulente) Then
                    With DirectCast(cRel, IRelEntitaIndirizzo(Of Consulente))
                        If .GUIDP_Entita = Current.GUID Then
                            If cRelations Is Nothing Then
                                cRelations = New List(Of IRelEntitaIndirizzo(Of Consulente)) From {cRel}
                            Else
                                cRelations.Add(cRel)
                            End If
                        End If
                    End With
                End If

            Next
        Catch ex As Exception
            ' After a failure the control shows no addresses rather than a partial list.
            cRelations = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            'Dare gli indirizzi che sono agganciati a questo consulente.
            uIndirizzi.Relations = cRelations
        End Try

    End Sub

    ''' <summary>
    ''' An order of 0 tells the full overload to compute the position itself.
    ''' </summary>
    Protected Overridable Function OnNewIndirizzo(ByRef cConsulente As Consulente, ByVal sDS As String) As Boolean
        Return OnNewIndirizzo(cConsulente, sDS, 0)
    End Function
    ''' <summary>
    ''' Creates an Indirizzo and the link row and adds both to the context. Navigation properties
    ''' and GUID keys are both set, so the link is consistent before saving and matches the
    ''' GUIDP_Entita filter in priViewIndirizzi.
    ''' </summary>
    Protected Overridable Function OnNewIndirizzo(ByRef cConsulente As Consulente, ByVal sDS As String, ByVal byOrdine As Byte) As Boolean
        Dim cIndirizzo As New Indirizzo With {.GUID = Guid.NewGuid},
            cRelConsulenteIndirizzo As New relConsulenteIndirizzo

        If byOrdine = 0 Then
            ' The check keeps Count + 1 within Byte range for CByte. With 2 links the order is 3,
            ' with 254 it is 255, and with 255 or more it stays at 255.
            If cConsulente.relConsulenteIndirizzo.Count < Byte.MaxValue Then
                byOrdine = CByte(cConsulente.relConsulenteIndirizzo.Count + 1)
            Else
                byOrdine = Byte.MaxValue
            End If
        End If

        cRelConsulenteIndirizzo.Entita = cConsulente
        cRelConsulenteIndirizzo.Indirizzo = cIndirizzo

        cRelConsulenteIndirizzo.GUIDP_Entita = cConsulente.GUID
        cRelConsulenteIndirizzo.GUIDP_Indirizzo = cIndirizzo.GUID

        cRelConsulenteIndirizzo.DS = sDS
        cRelConsulenteIndirizzo.Ordine = byOrdine

        Context.Indirizzo.Add(cIndirizzo)
        Context.relConsulenteIndirizzo.Add(cRelConsulenteIndirizzo)

        Return True
    End Function
    ''' <summary>
    ''' Copies this address's links to Current into a list first, so removal doesn't change the
    ''' collection being walked. Returns False when the address isn't linked to Current.
    ''' </summary>
    Protected Overridable Function OnDelIndirizzo(cIndirizzo As Indirizzo) As Boolean
        Dim cLocalRels As List(Of relConsulenteIndirizzo) = Nothing
        For Each cRelConsulenteIndirizzo As relConsulenteIndirizzo In cIndirizzo.relConsulenteIndirizzo
            If cRelConsulenteIndirizzo.GUIDP_Entita = Current.GUID Then
                If cLocalRels Is Nothing Then
                    cLocalRels = New List(Of relConsulenteIndirizzo) From {cRelConsulenteIndirizzo}
                Else
                    cLocalRels.Add(cRelConsulenteIndirizzo)
                End If
            End If
        Next cRelConsulenteIndirizzo

        If cLocalRels IsNot Nothing Then
            Context.relConsulenteIndirizzo.RemoveRange(cLocalRels)
            ' The four counts are read after the removal, and the address row is deleted only when
            ' no company, consultant, employee or transport link still refers to it. An address
            ' shared with other entities survives.
            If cIndirizzo.relAziendaIndirizzo.Count = 0 AndAlso cIndirizzo.relConsulenteIndirizzo.Count = 0 AndAlso cIndirizzo.relDipendenteIndirizzo.Count = 0 AndAlso cIndirizzo.relTrasportoIndirizzo.Count = 0 Then
                'Cancello l'indirizzo
                Context.Indirizzo.Remove(cIndirizzo)
            End If
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Prompts with the current description prefilled, limited to 255 characters. Cancelled or
    ''' empty input leaves DS unchanged and returns False, as does a Nothing relation.
    ''' </summary>
    Protected Overridable Function OnRenIndirizzo(ByVal cRelIndirizzoSelected As relConsulenteIndirizzo) As Boolean
        Dim bReturn As Boolean = False
        Dim sDS As String

        If cRelIndirizzoSelected IsNot Nothing Then
            'Chiedere la descrizione dell'indirizzo all'utente
            sDS = frmGenericInputBox.ShowModal(BaseApp.GetString("Inserimento descrizione indirizzo"), BaseApp.GetString("Inserisci una breve descrizione per rappresentare questo indirizzo."), BaseApp.GetString("Descrizione dell'indirizzo"), cRelIndirizzoSelected.DS, 255)

            If Not String.IsNullOrEmpty(sDS) Then
                cRelIndirizzoSelected.DS = sDS
                bReturn = True
            End If
        End If

        Return bReturn
    End Function

    ''' <summary>
    ''' Looks up the link by the company GUID and Current's GUID. DbSet.Find checks tracked entities
    ''' before querying, so unsaved links are found. Returns Nothing when there is no company or no
    ''' link.
    ''' </summary>
    Protected Overridable Function OnGetRelAzienda(cAzienda As Azienda) As relAziendaConsulente
        If cAzienda IsNot Nothing Then
            Return Context.relAziendaConsulente.Find(cAzienda.GUID, Current.GUID)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' cAzienda is dereferenced at once, so callers must pass a company. Keys, navigations and
    ''' flagInterno = False are all set before adding the link.
    ''' </summary>
    Protected Overridable Function OnSetRelAzienda(ByRef cAzienda As Azienda) As Boolean
        Dim cRel As New relAziendaConsulente With {.GUIDP_Azienda = cAzienda.GUID, .GUIDP_Entita = Current.GUID, .flagInterno = False}

        cRel.Azienda = cAzienda        'Setto prima l'azienda in modo tale che i dati vengano ricopiati anche prima del salvataggio.
        cRel.Entita = Current

        Context.relAziendaConsulente.Add(cRel)

        Return True
    End Function
    ''' <summary>
    ''' Nothing returns False, which the grid handler turns into a cancelled removal.
    ''' </summary>
    Protected Overridable Function OnDelRelAzienda(ByRef cRel As relAziendaConsulente) As Boolean
        If cRel Is Nothing Then Return False
        Context.relAziendaConsulente.Remove(cRel)
        Return True
    End Function

    ''' <summary>
    ''' Loads the consultant whose GUID is the ObjectGUID in the parameters. It eager-loads the
    ''' address links with their addresses, plus the company links, so later Local scans see them.
    ''' SingleOrDefault yields Nothing when no row matches, and the method then returns False.
    ''' </summary>
    Protected Overrides Function OnSync() As Boolean
        Dim bReturn As Boolean = False

        Current = Context.Consulente _
            .Include(Function(c As Consulente) c.relConsulenteIndirizzo.Select(Function(rel As relConsulenteIndirizzo) rel.Indirizzo)) _
            .Include(Function(c As Consulente) c.relAziendaConsulente) _
            .Where(Function(consulente As Consulente) consulente.GUID = CType(Parameters, OpenDocFormEventArgs).ObjectGUID) _
            .Select(Function(consulente As Consulente) consulente) _
            .SingleOrDefault

        If Current IsNot Nothing Then
            Parameters.Description = BaseApp.GetStringFormat("Modifica consulente '{0}'", If(String.IsNullOrEmpty(Current.Cognome), "<null>", Current.Cognome))
            bReturn = True
        End If

        Return bReturn
    End Function
    ''' <summary>
    ''' The company check uses Local, so links added but not yet saved count. The message is
    ''' prepended to sErrorMessage, and the base validation decides the outcome.
    ''' </summary>
    Protected Overrides Function proERRValidation(sErrorMessage As String) As Boolean
        'Consulente deve essere vincolato ad almeno un'azienda
        If Context.relAziendaConsulente.Local.FirstOrDefault(Function(rel As relAziendaConsulente) rel.GUIDP_Entita = Current.GUID) Is Nothing Then
            sErrorMessage = BaseApp.GetString("Occorre selezionare almeno un'azienda di appartenenza.") & Environment.NewLine & sErrorMessage
        End If

        Return MyBase.proERRValidation(sErrorMessage)
    End Function

    ''' <summary>
    ''' Grid handlers are removed before being added, so calls after every new item and every sync
    ''' never subscribe twice. The get handler is attached before Sync, since Sync may ask for
    ''' relations. Set and delete are attached only after a successful Sync. A failed Init or Sync
    ''' leaves the grid disabled.
    ''' </summary>
    Private Sub priViewAziende()
        Try

            grdAziende.ColumnCheckVisible = True
            grdAziende.ColumnRadioVisible = False
            grdAziende.ColumnIconVisible = True

            If grdAziende.Init Then

                RemoveHandler grdAziende.eGetRelationWithEntityParent, AddressOf grdAziende_eGetRelationWithEntityParent
                RemoveHandler grdAziende.eSetRelationWithEntityParent, AddressOf grdAziende_eSetRelationWithEntityParent
                RemoveHandler grdAziende.eDelRelationWithEntityParent, AddressOf grdAziende_eDelRelationWithEntityParent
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
#Region "frmPro event"
    ''' <summary>
    ''' Keeps the address control on the same context instance as the form, so the addresses it
    ''' edits are the ones tracked and saved here.
    ''' </summary>
    Private Sub frmProConsulente_eSyncExternal(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.eSyncExternal
        'Non va assolutamente toccata questa riga.
        uIndirizzi.Context = Context
    End Sub
    ''' <summary>
    ''' Runs only for new records. It hooks eBeforeUpdate, creates a default "Sede legale" address,
    ''' and refreshes status, addresses and companies.
    ''' </summary>
    Private Sub frmProConsulente_eAfterNewItem(sender As Object, e As CancelEventArgs(Of Consulente)) Handles Me.eAfterNewItem
        AddHandler Me.eBeforeUpdate, AddressOf frmProConsulente_eBeforeUpdate
        OnNewIndirizzo(e.Value, BaseApp.GetString("Sede legale"))
        proViewStatus(buStatus)
        priViewIndirizzi()
        priViewAziende()
    End Sub
    Private Sub frmProConsulente_eAfterSync(sender As Object, e As CancelEventArgs(Of Consulente)) Handles Me.eAfterSync
        proViewStatus(buStatus)
        priViewIndirizzi()
        priViewAziende()
    End Sub
    ''' <summary>
    ''' Replaces Parameters with arguments that carry Current's GUID, so from the first save on the
    ''' form's parameters identify the record just created.
    ''' </summary>
    Private Sub frmProConsulente_eBeforeUpdate(sender As Object, e As System.ComponentModel.CancelEventArgs)
        If Current IsNot Nothing Then Parameters = New OpenProFormEventArgs(Parameters, Current.GUID)
    End Sub

#End Region
#End Region

#Region "Aziende"
    ''' <summary>
    ''' The grid passes the company as sender. A missing link sets Cancel, telling the grid the
    ''' company isn't related.
    ''' </summary>
    Private Sub grdAziende_eGetRelationWithEntityParent(sender As Object, e As CancelEventArgs(Of IRelAziendaEntita(Of Consulente)))
        e.Value = OnGetRelAzienda(sender)
        e.Cancel = e.Value Is Nothing
    End Sub

    ''' <summary>
    ''' A successful link marks the binder as modified so the form reflects the unsaved change. A
    ''' failure cancels the grid's change.
    ''' </summary>
    Private Sub grdAziende_eSetRelationWithEntityParent(sender As Object, e As CancelEventArgs(Of Azienda))

        e.Cancel = Not OnSetRelAzienda(e.Value)

        If Not e.Cancel Then
            Binder.OnIsModiChanged()
        End If
    End Sub
    Private Sub grdAziende_eDelRelationWithEntityParent(sender As Object, e As CancelEventArgs(Of IRelAziendaEntita(Of Consulente)))

        e.Cancel = Not OnDelRelAzienda(e.Value)

        If Not e.Cancel Then
            Binder.OnIsModiChanged()
        End If
    End Sub

#End Region
    ''' <summary>
    ''' Cognome and Nome are required, and whitespace-only text counts as empty. The start date is
    ''' checked only when both it and dtScadenza are set, and a start later than the expiry yields
    ''' an error message.
    ''' </summary>
    Private Sub binder_eValidateFieldValue(sender As Object, e As FieldValueCancelEventArgs)
        Select Case e.Field.ToUpperInvariant
            Case "COGNOME", "NOME"
                e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse String.IsNullOrEmpty(e.Value.ToString.Trim), "Consulente", e.Field, enFieldErrorType.NullValue)
            Case "DTINIZIO"
                If e.Value IsNot Nothing Then
                    If Current.dtScadenza IsNot Nothing Then
                        e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value > Current.dtScadenza, "Consulente", e.Field, enFieldErrorType.NullValue)
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' The company grid isn't a bound field, so it follows the binder's enabled state here.
    ''' </summary>
    Private Sub binder_eEnablingControl(ByVal sender As Object, ByVal e As EnablingControlEventArgs)
        'Personalizzazione della gestione dello stato.

        If sender Is Binder Then
            grdAziende.Enabled = e.NewValue
        End If
    End Sub
    ''' <summary>
    ''' Current is dereferenced, so a record must be loaded before binding. Records in BLO or DEL
    ''' status open with controls disabled.
    ''' </summary>
    Protected Overrides Sub proBindControls()
        MyBase.proBindControls()
        If Binder IsNot Nothing Then
            AddHandler Binder.eValidatedFieldValue, AddressOf binder_eValidateFieldValue
            AddHandler Binder.eEnablingControl, AddressOf binder_eEnablingControl
            If Current.Stato = "BLO" OrElse Current.Stato = "DEL" Then
                Binder.EnableControls = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Custom controls are skipped in design mode. Layout is suspended around the whole setup, and
    ''' Finally resumes it even when initialisation throws. The base initialisation runs after the
    ''' custom controls are built.
    ''' </summary>
    Protected Overrides Sub proInitControls()
        Dim sFormat As String
        Dim sShadowText As String

        Me.SuspendLayout()
        Try
            If Not BaseApp.DesignMode Then
                sFormat = "({0})"

                sShadowText = String.Format(sFormat, BaseApp.GetString("Data di rilascio del Certificato"))
                ' SetCueBanner returns False when the native banner can't be used. A
                ' ucCustomPaintTextBox then draws the text, with
                ' GetDateTimeValueFromDefaultProperty turned off.
                If Not cCueBannerEditControlWindowsVista.SetCueBanner(comdtInizio, sShadowText) Then
                    cusdtInizioCFP = New ucCustomPaintTextBox(comdtInizio)
                    cusdtInizioCFP.ShadowText = sShadowText
                    cusdtInizioCFP.GetDateTimeValueFromDefaultProperty = False
                End If

                sShadowText = String.Format(sFormat, BaseApp.GetString("Data di scadenza del Certificato"))
                If Not cCueBannerEditControlWindowsVista.SetCueBanner(comdtScadenza, sShadowText) Then
                    cusdtScadenzaCFP = New ucCustomPaintTextBox(comdtScadenza)
                    cusdtScadenzaCFP.ShadowText = sShadowText
                    cusdtScadenzaCFP.GetDateTimeValueFromDefaultProperty = False
                End If

                uIndirizzi = New ucIndirizzi(Of Consulente)
                uIndirizzi.BarLayout = "CONSULENTE.INDIRIZZO.BAR"
                uIndirizzi.Dock = DockStyle.Fill
                uIndirizzi.InitializeCommands()
                panIndirizzi.Controls.Add(uIndirizzi)

                panTitolo.PanelIconImageList = Jallavik.Framework.UI.Icons.absIconManager.Current.Library(Jallavik.Framework.UI.Icons.enIconSize.Size32x32)
                panTitolo.PanelIconIndex = Consulente.BASE_ICONINDEX
            End If
            MyBase.proInitControls()
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Routes the form's and the address control's commands to one dispatcher, and unhooks both on
    ''' FormClosed. On any failure all three handlers are removed so no half-wired state remains.
    ''' uIndirizzi must already exist. With no status button the status bar is hidden.
    ''' </summary>
    Private Sub InitializeCommands()
        Try
            AddHandler ExecuteUICommand, AddressOf frmProConsulente_ExecuteUICommand
            AddHandler uIndirizzi.ExecuteUICommand, AddressOf frmProConsulente_ExecuteUICommand
            AddHandler Me.FormClosed, AddressOf frmProConsulente_FormClosed_Commands
            barStatus.ImageScalingSize = clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(Jallavik.Framework.UI.EasyRender.ApplicationUIElement.Toolbar))
            buStatus = proGetStatusButton("StatoConsulente")
            If buStatus IsNot Nothing Then
                barStatus.Items.Add(buStatus)
            Else
                barStatus.Visible = False
            End If

        Catch ex As Exception
            'Potrel levarlo, da inserire appena parte l'applicazione.
            RemoveHandler ExecuteUICommand, AddressOf frmProConsulente_ExecuteUICommand
            RemoveHandler uIndirizzi.ExecuteUICommand, AddressOf frmProConsulente_ExecuteUICommand
            RemoveHandler Me.FormClosed, AddressOf frmProConsulente_FormClosed_Commands
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    Private Sub frmProConsulente_FormClosed_Commands(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        RemoveHandler ExecuteUICommand, AddressOf frmProConsulente_ExecuteUICommand
        RemoveHandler uIndirizzi.ExecuteUICommand, AddressOf frmProConsulente_ExecuteUICommand
        RemoveHandler Me.FormClosed, AddressOf frmProConsulente_FormClosed_Commands
    End Sub

#Region "Commands"
    ''' <summary>
    ''' Commands already handled elsewhere are ignored. Others are claimed first and released again
    ''' when the name isn't recognised, so later handlers can take them. Only address failures show
    ''' the queued message here. Status errors are shown inside OnExecuteChangingStatus. Cancel
    ''' mirrors the result.
    ''' </summary>
    Private Sub frmProConsulente_ExecuteUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs)
        Dim bAllGood As Boolean = True
        Dim bShowError As Boolean = False

        If e.Managed Then Exit Sub      'Se il comando è gestito, non faccio nulla in questa gestione.
        e.Managed = True

        If buStatus IsNot Nothing AndAlso e.Name = buStatus.Name Then
            bAllGood = OnExecuteChangingStatus(sender, e)
        ElseIf e.Name.StartsWith("tbrAddress") Then
            bAllGood = OnExecuteAddressCommand(sender, e)
            bShowError = Not bAllGood
        Else
            e.Managed = False
        End If

        If Not bAllGood Then
            e.Cancel = True
            If bShowError Then BaseApp.Current.EventMan.Display()
        Else
            e.Cancel = False
        End If

    End Sub

    ''' <summary>
    ''' Each successful branch, including a cancelled add prompt or a refused delete, ends in
    ''' OnIsModiChanged from Finally. An unknown name releases the command and returns True.
    ''' </summary>
    Protected Overridable Function OnExecuteAddressCommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean
        Dim bAllGood As Boolean = True
        Dim sDS As String
        Dim sOldDS As String

        Try

            Select Case e.Name
                Case "tbrAddressAdd"
                    ' The prompt is prefilled with the command's value, or empty when it carries
                    ' none.
                    sOldDS = If(e.Value Is Nothing, String.Empty, e.Value.ToString)
                    sDS = frmGenericInputBox.ShowModal(BaseApp.GetString("Inserimento descrizione indirizzo"), BaseApp.GetString("Inserisci una breve descrizione per rappresentare questo indirizzo."), BaseApp.GetString("Descrizione dell'indirizzo"), sOldDS, 255)
                    If String.IsNullOrEmpty(sDS) Then Exit Select
                    bAllGood = OnNewIndirizzo(Current, sDS)
                    If bAllGood Then priViewIndirizzi()

                Case "tbrAddressDel"

                    bAllGood = False
                    If uIndirizzi.Current IsNot Nothing Then
                        ' The delete prompt names the address by its description, then the
                        ' relation's description, then "<null>".
                        sDS = uIndirizzi.Current.DSComplete

                        If String.IsNullOrEmpty(sDS) AndAlso uIndirizzi.CurrentRelation IsNot Nothing Then sDS = uIndirizzi.CurrentRelation.DSComplete
                        If String.IsNullOrEmpty(sDS) Then sDS = "<null>"

                        If BaseApp.Current.EventMan.Generate(enADRMessages.Main_DataAccess_DelRelConsulenteIndirizzo_Request, sDS) Then
                            ' Answering anything but Yes counts as success without deleting
                            ' anything.
                            If BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes Then
                                bAllGood = OnDelIndirizzo(uIndirizzi.Current)
                                If bAllGood Then priViewIndirizzi()
                            Else
                                bAllGood = True
                            End If
                        End If
                    End If
                    ' Reached with False when there is no selection, the prompt message wasn't
                    ' generated, or OnDelIndirizzo found no link to Current. A logic error is then
                    ' queued for the dispatcher to display.
                    If bAllGood Then Exit Select


                    BaseApp.Current.EventMan.Generate(enADRMessages.Main_DataAccess_LogicError)
                Case "tbrAddressRen"
                    bAllGood = False
                    ' Renaming needs a selected relation. Otherwise, or when the prompt is
                    ' cancelled, a logic error is queued.
                    If uIndirizzi.CurrentRelation IsNot Nothing Then
                        bAllGood = OnRenIndirizzo(uIndirizzi.CurrentRelation)
                        If bAllGood Then priViewIndirizzi()
                    End If
                    If bAllGood Then Exit Select

                    BaseApp.Current.EventMan.Generate(enADRMessages.Main_DataAccess_LogicError)

                Case Else
                    e.Managed = False
            End Select

        Catch ex As Exception
            bAllGood = False
            BaseApp.Current.EventMan.Generate(ex)
        Finally
            If bAllGood Then OnIsModiChanged()
        End Try

        Return bAllGood
    End Function
    ''' <summary>
    ''' The value is trimmed and upper-cased before matching. BLO locks the controls. DEL asks for
    ''' confirmation and locks only on Yes. Any other status unlocks. Cancel is set in Finally, so a
    ''' refused or failed change is rejected.
    ''' </summary>
    Protected Overridable Function OnExecuteChangingStatus(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean
        Dim bAllGood As Boolean = True
        Dim sValue As String
        Dim sDS As String

        Try
            sValue = If(e.Value Is Nothing, String.Empty, e.Value.ToString).Trim.ToUpperInvariant
            Select Case sValue

                Case "BLO"
                    Binder.EnableControls = False
                Case "DEL"
                    sDS = Current.DSComplete
                    ' When Generate returns False no prompt appears, and the status change is
                    ' cancelled.
                    bAllGood = BaseApp.Current.EventMan.Generate(Current.DeleteErrorCode, If(String.IsNullOrEmpty(sDS), "<null>", sDS))
                    'Se mi sono scritto al volo un messaggio, chiedo che cosa fare se no non faccio nulla perchè presumo che se ne sia occupato il metodo delete.

                    If bAllGood Then
                        bAllGood = BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes
                        'Non faccio null'altro perchè se ho accettato al volo la cancellazione, ci penserà il metodo OnDelete.
                        If bAllGood Then Binder.EnableControls = False
                    End If

                Case Else
                    Binder.EnableControls = True
            End Select
        Catch ex As Exception
            ' The dispatcher doesn't display errors for status commands, so the exception message
            ' is shown here.
            bAllGood = False
            BaseApp.Current.EventMan.Generate(ex)
            BaseApp.Current.EventMan.Display()
        Finally
            e.Cancel = Not bAllGood
        End Try

        Return bAllGood
    End Function

#End Region

End Class
End Namespace
