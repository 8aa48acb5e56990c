' The property window of a company (Azienda.pro): the archive and the main window's
' new-item list ask for it by name, its base class stands in Helpers/forms.vb. Like the consultant's window
' (frmProConsulente), it shows the company's data, its addresses (ucIndirizzi) and its state.
Imports Jallavik.ADR.Core.UI
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.Forms
Imports System.Data.Entity
Imports Jallavik.Framework.UI.Menu
Imports System.ComponentModel

Namespace Properties
<CALVIVANWindow("Azienda.pro", False)>
<CALVIVANWindowDescription("Azienda.pro", "  Tutti;Anagrafica", "Azienda", 54)>
<CALVIVANWindowDescription("Azienda.pro;Consulente.pro", "  Tutti;Anagrafica", "Azienda e consulente", 54)>
Partial Public Class frmProAzienda

    ''' <summary>
    ''' This is the status command from proGetStatusButton("StatoAzienda"); when it is Nothing, the
    ''' status bar is hidden and the status branch of the command handler never matches.
    ''' </summary>
    Private buStatus As System.Windows.Forms.ToolStripItem
    ''' <summary>
    ''' Made in proInitControls, and only outside design mode; InitializeCommands and the close
    ''' handler attach to its ExecuteUICommand, so it must exist before they run.
    ''' </summary>
    Private uIndirizzi As ucIndirizzi(Of Azienda)

    Public Sub New()
        InitializeComponent()
        If Not BaseApp.DesignMode Then
            proInitControls()
            InitializeCommands()
        End If
    End Sub

#Region "frmPro"

    ''' <summary>
    ''' A new company gets a fresh GUID and is added to the context, so it is inserted when the
    ''' context saves; eAfterNewItem then gives it its first address.
    ''' </summary>
    Protected Overrides Function OnNewItem() As Boolean
        Current = New Azienda With {.GUID = Guid.NewGuid}
        Context.Azienda.Add(Current)
        Parameters.Description = BaseApp.GetString("Nuova azienda")
        Return True
    End Function

    Protected Overrides Function OnSync() As Boolean
        ' The addresses are loaded with the company, as the address control reads Local only.
        Current = Context.Azienda _
            .Include(Function(a As Azienda) a.relAziendaIndirizzo.Select(Function(rel As relAziendaIndirizzo) rel.Indirizzo)) _
            .Where(Function(a As Azienda) a.GUID = CType(Parameters, OpenDocFormEventArgs).ObjectGUID) _
            .SingleOrDefault

        ' When no company has the GUID from the opening parameters, the window reports failure
        ' instead of showing an empty record; an empty name shows as "<null>" in the title.
        If Current Is Nothing Then Return False
        Parameters.Description = BaseApp.GetStringFormat("Modifica azienda '{0}'", If(String.IsNullOrEmpty(Current.NomeImpresa), "<null>", Current.NomeImpresa))
        Return True
    End Function

    ''' <summary>
    ''' Rebuilds the address list from the relations the context tracks and keeps those of the
    ''' current company; relations added but not yet saved count too, because Local holds them.
    ''' </summary>
    Private Sub priViewIndirizzi()
        Dim cRelations As List(Of IRelEntitaIndirizzo(Of Azienda)) = Nothing
        Try
            For Each cRel As relAziendaIndirizzo In Context.relAziendaIndirizzo.Local
                If cRel.GUIDP_Entita = Current.GUID Then
                    ' The list is created only on the first match, so a company with no addresses
                    ' hands Nothing, not an empty list, to the control; the Finally always
                    ' reassigns Relations, with Nothing after an exception.
                    If cRelations Is Nothing Then cRelations = New List(Of IRelEntitaIndirizzo(Of Azienda))
                    cRelations.Add(cRel)
                End If
            Next
        Catch ex As Exception
            cRelations = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            uIndirizzi.Relations = cRelations
        End Try
    End Sub

    Protected Overridable Function OnNewIndirizzo(ByRef cAzienda As Azienda, ByVal sDS As String) As Boolean
        Dim cIndirizzo As New Indirizzo With {.GUID = Guid.NewGuid},
            cRel As New relAziendaIndirizzo

        ' Appended after the company's addresses (order 1, 2, ...), at most 255.
        cRel.Entita = cAzienda
        cRel.Indirizzo = cIndirizzo
        cRel.GUIDP_Entita = cAzienda.GUID
        cRel.GUIDP_Indirizzo = cIndirizzo.GUID
        cRel.DS = sDS
        ' Math.Min keeps the value within a Byte before CByte: with Count at 3 the order is 4, and
        ' with Count at 300 it is Min(301, 255) = 255, so CByte never overflows.
        cRel.Ordine = CByte(Math.Min(cAzienda.relAziendaIndirizzo.Count + 1, Byte.MaxValue))

        Context.Indirizzo.Add(cIndirizzo)
        Context.relAziendaIndirizzo.Add(cRel)
        Return True
    End Function

    Protected Overridable Function OnDelIndirizzo(cIndirizzo As Indirizzo) As Boolean
        ' Only the links between this address and the current company are removed, so links to
        ' other companies stay; an address not linked to this company returns False, which the
        ' caller reports as a logic error.
        Dim cLocalRels As List(Of relAziendaIndirizzo) = cIndirizzo.relAziendaIndirizzo.Where(Function(r) r.GUIDP_Entita = Current.GUID).ToList()
        If cLocalRels.Count = 0 Then Return False

        Context.relAziendaIndirizzo.RemoveRange(cLocalRels)
        ' The address itself goes only when nothing else points to it.
        If cIndirizzo.relAziendaIndirizzo.Count = 0 AndAlso cIndirizzo.relConsulenteIndirizzo.Count = 0 AndAlso cIndirizzo.relDipendenteIndirizzo.Count = 0 AndAlso cIndirizzo.relTrasportoIndirizzo.Count = 0 Then
            Context.Indirizzo.Remove(cIndirizzo)
        End If
        Return True
    End Function

    Protected Overridable Function OnRenIndirizzo(ByVal cRel As relAziendaIndirizzo) As Boolean
        If cRel Is Nothing Then Return False
        ' The prompt starts from the current description and accepts at most 255 characters; an
        ' empty answer leaves the description unchanged and returns False.
        Dim sDS As String = frmGenericInputBox.ShowModal(BaseApp.GetString("Inserimento descrizione indirizzo"), BaseApp.GetString("Inserisci una breve descrizione per rappresentare questo indirizzo."), BaseApp.GetString("Descrizione dell'indirizzo"), cRel.DS, 255)
        If String.IsNullOrEmpty(sDS) Then Return False
        cRel.DS = sDS
        Return True
    End Function

    ''' <summary>
    ''' The address control works on the same context as the window, so the relations it reads
    ''' through Local are the ones this window adds and removes.
    ''' </summary>
    Private Sub frmProAzienda_eSyncExternal(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.eSyncExternal
        uIndirizzi.Context = Context
    End Sub

    Private Sub frmProAzienda_eAfterNewItem(sender As Object, e As CancelEventArgs(Of Azienda)) Handles Me.eAfterNewItem
        ' A new company starts with its registered office; saved, its parameters name it.
        AddHandler Me.eBeforeUpdate, AddressOf frmProAzienda_eBeforeUpdate
        ' e.Value is the company just created, so the registered office is linked to it before the
        ' status and address lists are shown.
        OnNewIndirizzo(e.Value, BaseApp.GetString("Sede legale"))
        proViewStatus(buStatus)
        priViewIndirizzi()
    End Sub

    Private Sub frmProAzienda_eAfterSync(sender As Object, e As CancelEventArgs(Of Azienda)) Handles Me.eAfterSync
        proViewStatus(buStatus)
        priViewIndirizzi()
    End Sub

    Private Sub frmProAzienda_eBeforeUpdate(sender As Object, e As CancelEventArgs)
        ' Rebuilds the parameters from the old ones plus the company's GUID; if there is no
        ' current company, they are left unchanged.
        If Current IsNot Nothing Then Parameters = New OpenProFormEventArgs(Parameters, Current.GUID)
    End Sub

#End Region

    Private Sub binder_eValidateFieldValue(sender As Object, e As FieldValueCancelEventArgs)
        ' Field names are compared in upper case, so the binder's casing does not matter; only the
        ' company name is checked, and Nothing, empty or all-blank values give the NullValue
        ' error.
        Select Case e.Field.ToUpperInvariant
            Case "NOMEIMPRESA"
                e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse String.IsNullOrEmpty(e.Value.ToString.Trim), "Azienda", e.Field, enFieldErrorType.NullValue)
        End Select
    End Sub

    ''' <summary>
    ''' This reads Current.Stato, so a current company must be set before binding; when Binder is
    ''' Nothing, neither the validation handler nor the read-only rule is applied.
    ''' </summary>
    Protected Overrides Sub proBindControls()
        MyBase.proBindControls()
        If Binder IsNot Nothing Then
            AddHandler Binder.eValidatedFieldValue, AddressOf binder_eValidateFieldValue
            ' Blocked or deleted companies open read-only.
            If Current.Stato = "BLO" OrElse Current.Stato = "DEL" Then Binder.EnableControls = False
        End If
    End Sub

    Protected Overrides Sub proInitControls()
        Me.SuspendLayout()
        ' Errors are logged and the window still opens, and layout is resumed in Finally so it
        ' never stays suspended.
        Try
            If Not BaseApp.DesignMode Then
                uIndirizzi = New ucIndirizzi(Of Azienda)
                uIndirizzi.BarLayout = "AZIENDA.INDIRIZZO.BAR"
                uIndirizzi.Dock = DockStyle.Fill
                uIndirizzi.InitializeCommands()
                panIndirizzi.Controls.Add(uIndirizzi)

                panTitolo.PanelIconImageList = Jallavik.Framework.UI.Icons.absIconManager.Current.Library(Jallavik.Framework.UI.Icons.enIconSize.Size32x32)
                panTitolo.PanelIconIndex = Azienda.BASE_ICONINDEX
            End If
            MyBase.proInitControls()
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Try
    End Sub

    Private Sub InitializeCommands()
        Try
            ' The window and the address control share one command handler, and its e.Managed
            ' check lets an earlier handler claim a command first.
            AddHandler ExecuteUICommand, AddressOf frmProAzienda_ExecuteUICommand
            AddHandler uIndirizzi.ExecuteUICommand, AddressOf frmProAzienda_ExecuteUICommand
            AddHandler Me.FormClosed, AddressOf frmProAzienda_FormClosed_Commands
            barStatus.ImageScalingSize = clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(Jallavik.Framework.UI.EasyRender.ApplicationUIElement.Toolbar))
            buStatus = proGetStatusButton("StatoAzienda")
            If buStatus IsNot Nothing Then
                barStatus.Items.Add(buStatus)
            Else
                barStatus.Visible = False
            End If
        Catch ex As Exception
            ' On failure all three handlers are removed, so a half-built window reacts to no
            ' command; removing a handler that was never added does nothing.
            RemoveHandler ExecuteUICommand, AddressOf frmProAzienda_ExecuteUICommand
            RemoveHandler uIndirizzi.ExecuteUICommand, AddressOf frmProAzienda_ExecuteUICommand
            RemoveHandler Me.FormClosed, AddressOf frmProAzienda_FormClosed_Commands
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Detaches the same three handlers on close, this one included, so the address control keeps
    ''' no delegate pointing back to the closed window.
    ''' </summary>
    Private Sub frmProAzienda_FormClosed_Commands(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        RemoveHandler ExecuteUICommand, AddressOf frmProAzienda_ExecuteUICommand
        RemoveHandler uIndirizzi.ExecuteUICommand, AddressOf frmProAzienda_ExecuteUICommand
        RemoveHandler Me.FormClosed, AddressOf frmProAzienda_FormClosed_Commands
    End Sub

    Private Sub frmProAzienda_ExecuteUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs)
        ' A command that is already managed is left alone; otherwise this handler claims it, and
        ' the last branch sets it back to unmanaged when its name is not one handled here.
        If e.Managed Then Exit Sub
        e.Managed = True

        Dim bAllGood As Boolean = True
        Try
            If buStatus IsNot Nothing AndAlso e.Name = buStatus.Name Then
                ' Blocked and deleted lock the company; any other state unlocks it.
                Select Case If(e.Value Is Nothing, String.Empty, e.Value.ToString).Trim.ToUpperInvariant
                    Case "BLO"
                        Binder.EnableControls = False
                    Case "DEL"
                        ' Deleting asks first: the company's delete message names it by
                        ' DSComplete, and only a Yes locks the controls, while any other answer
                        ' sets bAllGood False and cancels the command.
                        bAllGood = BaseApp.Current.EventMan.Generate(Current.DeleteErrorCode, If(String.IsNullOrEmpty(Current.DSComplete), "<null>", Current.DSComplete))
                        If bAllGood Then bAllGood = BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes
                        If bAllGood Then Binder.EnableControls = False
                    Case Else
                        Binder.EnableControls = True
                End Select
            ElseIf e.Name = "tbrAddressAdd" Then
                Dim sDS As String = frmGenericInputBox.ShowModal(BaseApp.GetString("Inserimento descrizione indirizzo"), BaseApp.GetString("Inserisci una breve descrizione per rappresentare questo indirizzo."), BaseApp.GetString("Descrizione dell'indirizzo"), String.Empty, 255)
                ' An empty description adds nothing, yet OnIsModiChanged is called either way.
                If Not String.IsNullOrEmpty(sDS) AndAlso OnNewIndirizzo(Current, sDS) Then priViewIndirizzi()
                OnIsModiChanged()
            ElseIf e.Name = "tbrAddressDel" Then
                ' Fails when no address is selected or the selected one is not linked to this
                ' company, and both cases show the logic-error message (11040).
                bAllGood = uIndirizzi.Current IsNot Nothing AndAlso OnDelIndirizzo(uIndirizzi.Current)
                If bAllGood Then
                    priViewIndirizzi()
                    OnIsModiChanged()
                Else
                    BaseApp.Current.EventMan.Generate(enADRMessages.Main_DataAccess_LogicError)
                    BaseApp.Current.EventMan.Display()
                End If
            ElseIf e.Name = "tbrAddressRen" Then
                ' No message is shown here: a missing relation or an empty description leaves the
                ' list as it was.
                If OnRenIndirizzo(CType(uIndirizzi.CurrentRelation, relAziendaIndirizzo)) Then
                    priViewIndirizzi()
                    OnIsModiChanged()
                End If
            Else
                e.Managed = False
            End If
        Catch ex As Exception
            bAllGood = False
            BaseApp.Current.EventMan.Generate(ex)
            BaseApp.Current.EventMan.Display()
        End Try
        ' An unrecognised command keeps bAllGood True, so this handler never cancels it; only a
        ' failed branch or an exception sets Cancel.
        e.Cancel = Not bAllGood
    End Sub

End Class
End Namespace
