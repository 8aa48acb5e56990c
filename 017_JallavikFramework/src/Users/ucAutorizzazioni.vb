' User control that lists a user's authorizations in the grdAut grid, lets the selected row's
' value be changed through comValore, and narrows the list by role with the tabs P1 to P6 of
' tabFiltro. Utente must be set before Init, which binds the grid and the detail controls once.
' ReadOnlyTable and AbilitaControlli then decide which tabs are shown, marking shown ones with Tag
' "*" so the property setter can move away from a tab that was just hidden. Changing tabs rewrites
' the grid's binding source filter through GetFilter, but only after Init has cleared the "!" that
' the constructor puts in Me.Tag. Edits set IsModi, which raises IsModiChangedTrue, the help
' button raises NeedHelp with the row's ID, and all three events keep their delegates in the
' component's Events list under string keys.
Imports Jallavik.Framework.App

Namespace Jallavik.Framework.Users
Public Class ucAutorizzazioni
    Implements IUserSupportInterface
    ''' <summary>
    ''' Maps raw Oggetto and GruppoOperazioni values to display text; when Nothing or empty, cells
    ''' show the raw values and Init sets up no grouping.
    ''' </summary>
    Private dicLocalisationStrings As Generic.Dictionary(Of String, String)

    ''' <summary>
    ''' Handlers live in Me.Events under the key "ReadOnlyTableChanged"; the ReadOnlyTable setter
    ''' checks that key before raising, so nothing is raised when there are no subscribers.
    ''' </summary>
    Public Custom Event ReadOnlyTableChanged As EventHandler(Of System.EventArgs)
        AddHandler(ByVal value As EventHandler(Of System.EventArgs))
            Dim handler As EventHandler(Of System.EventArgs) = CType(Me.Events("ReadOnlyTableChanged"), EventHandler(Of System.EventArgs))
            If handler Is Nothing Then
                Me.Events.AddHandler("ReadOnlyTableChanged", value)
            Else
                ' With a handler already stored, the new one is combined into the same delegate
                ' and written back under the key.
                Me.Events("ReadOnlyTableChanged") = CType([Delegate].Combine(handler, value), EventHandler(Of System.EventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of System.EventArgs))
            Dim handler As EventHandler(Of System.EventArgs) = CType(Me.Events("ReadOnlyTableChanged"), EventHandler(Of System.EventArgs))
            If handler Is Nothing Then
                Me.Events.RemoveHandler("ReadOnlyTableChanged", value)
            Else
                ' Delegate.Remove yields Nothing once the last handler goes, leaving the key
                ' holding Nothing, so the IsNot Nothing checks before each raise still skip it.
                Me.Events("ReadOnlyTableChanged") = CType([Delegate].Remove(handler, value), EventHandler(Of System.EventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim handler As EventHandler(Of System.EventArgs) = CType(Me.Events("ReadOnlyTableChanged"), EventHandler(Of System.EventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Raised by the IsModi setter each time it is set to True, even when it was already True;
    ''' setting False raises nothing.
    ''' </summary>
    Public Custom Event IsModiChangedTrue As EventHandler(Of System.EventArgs)
        AddHandler(ByVal value As EventHandler(Of System.EventArgs))
            Dim handler As EventHandler(Of System.EventArgs) = CType(Me.Events("IsModiChangedTrue"), EventHandler(Of System.EventArgs))
            If handler Is Nothing Then
                Me.Events.AddHandler("IsModiChangedTrue", value)
            Else
                Me.Events("IsModiChangedTrue") = CType([Delegate].Combine(handler, value), EventHandler(Of System.EventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of System.EventArgs))
            Dim handler As EventHandler(Of System.EventArgs) = CType(Me.Events("IsModiChangedTrue"), EventHandler(Of System.EventArgs))
            If handler Is Nothing Then
                Me.Events.RemoveHandler("IsModiChangedTrue", value)
            Else
                Me.Events("IsModiChangedTrue") = CType([Delegate].Remove(handler, value), EventHandler(Of System.EventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim handler As EventHandler(Of System.EventArgs) = CType(Me.Events("IsModiChangedTrue"), EventHandler(Of System.EventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Wraps the reference string in EventArgs(Of String) for NeedHelp; buHelp passes the ID shown
    ''' in labID, so handlers receive the selected authorization's ID.
    ''' </summary>
    Friend Sub OnNeedHelp(ByVal sRiferimento As String)
        If Me.Events("NeedHelp") IsNot Nothing Then
            Dim e As New EventArgs(Of String)(sRiferimento)
            RaiseEvent NeedHelp(Me, e)
        End If
    End Sub

    Public Custom Event NeedHelp As EventHandler(Of EventArgs(Of String))
        AddHandler(ByVal value As EventHandler(Of EventArgs(Of String)))
            Dim handler As EventHandler(Of EventArgs(Of String)) = CType(Me.Events("NeedHelp"), EventHandler(Of EventArgs(Of String)))
            If handler Is Nothing Then
                Me.Events.AddHandler("NeedHelp", value)
            Else
                Me.Events("NeedHelp") = CType([Delegate].Combine(handler, value), EventHandler(Of EventArgs(Of String)))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of String)))
            Dim handler As EventHandler(Of EventArgs(Of String)) = CType(Me.Events("NeedHelp"), EventHandler(Of EventArgs(Of String)))
            If handler Is Nothing Then
                Me.Events.RemoveHandler("NeedHelp", value)
            Else
                Me.Events("NeedHelp") = CType([Delegate].Remove(handler, value), EventHandler(Of EventArgs(Of String)))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim handler As EventHandler(Of EventArgs(Of String)) = CType(Me.Events("NeedHelp"), EventHandler(Of EventArgs(Of String)))
            If handler IsNot Nothing Then
                ' A plain EventArgs would fail this cast, so raising must go through OnNeedHelp,
                ' which always builds EventArgs(Of String).
                handler.Invoke(sender, CType(e, EventArgs(Of String)))
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' True makes the grid view-only: comValore and buDefault are disabled, the grid turns
    ''' ButtonFace, and only tab P1 can show. AbilitaControlli also forces it to True when Utente is
    ''' Nothing.
    ''' </summary>
    Private boReadOnlyTable As Boolean = False

    Public Property ReadOnlyTable() As Boolean
        Get
            Return boReadOnlyTable
        End Get
        Set(ByVal value As Boolean)
            boReadOnlyTable = value
            ' AbilitaControlli must run first, because it rewrites each tab's Tag, which the check
            ' below reads to see whether the selected tab has just been hidden.
            AbilitaControlli()
            ' Example: going from read-only to editable while on P1 hides P1, so P2 is chosen, or
            ' P6 for a Sistema user whose only shown tab is P6; going to read-only from another
            ' tab picks P1 when shown. Assigning SelectedTab fires tabFiltro_SelectedTabChanged,
            ' which reapplies the filter.
            If Me.tabFiltro.SelectedTab IsNot Nothing AndAlso String.IsNullOrEmpty(CStr(Me.tabFiltro.SelectedTab.Tag)) Then
                If Me.tabFiltro.SelectedTab Is Me.P1 Then
                    If Me.P2.Tag = "*" Then
                        Me.tabFiltro.SelectedTab = Me.P2
                    ElseIf Me.P6.Tag = "*" Then
                        Me.tabFiltro.SelectedTab = Me.P6
                    End If
                Else
                    If Me.P1.Tag = "*" Then
                        Me.tabFiltro.SelectedTab = Me.P1
                    End If
                End If
            End If
            If Me.Events("ReadOnlyTableChanged") IsNot Nothing Then
                RaiseEvent ReadOnlyTableChanged(Me, System.EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Passes straight through to the value combo, whose items take their icon from the IconIndex
    ''' column bound in Init.
    ''' </summary>
    Public Property ImageList() As ImageList
        Get
            Return Me.comValore.ImageList
        End Get
        Set(ByVal value As ImageList)
            Me.comValore.ImageList = value
        End Set
    End Property

    Private cUtente As clUtente = Nothing
    Public Property Utente() As clUtente
        Get
            Return cUtente
        End Get
        Set(ByVal value As clUtente)
            cUtente = value
            ' A new user starts unmodified; no event is raised because IsModiChangedTrue fires
            ' only for True. The grid is not rebound here, only in the first Init.
            Me.IsModi = False
        End Set
    End Property


    ''' <summary>
    ''' Dirty flag set by comValore clicks and by buDefault, cleared whenever Utente is assigned.
    ''' </summary>
    Private flModi As Boolean = False
    Public Property IsModi() As Boolean
        Get
            Return flModi
        End Get
        Set(ByVal value As Boolean)
            flModi = value
            If flModi Then
                If Me.Events("IsModiChangedTrue") IsNot Nothing Then
                    RaiseEvent IsModiChangedTrue(Me, System.EventArgs.Empty)
                End If
            End If
        End Set
    End Property


    ''' <summary>
    ''' Once True, Init does nothing more, which keeps DataBindings.Add from binding the same
    ''' properties twice; it is set even when the layout or Utente was missing, so binding never
    ''' happens on a later call.
    ''' </summary>
    Private boInit As Boolean = False
    Public Function Init(ByRef dicLocalisationStringsPara As Generic.Dictionary(Of String, String)) As Boolean
        ' The dictionary is replaced even on a repeat call, changing cell text and group keys, but
        ' grouping is only wired during the first Init.
        dicLocalisationStrings = dicLocalisationStringsPara
        Return Init()
    End Function

    Public Function Init() As Boolean
        If Not boInit Then
            'Gestione dell'interfaccia grafica
            Me.grdAut.ColumnCheckVisible = False
            Me.grdAut.ColumnRadioVisible = False
            ' The value combo lists the AutorizzazioneValore table of the locale dataset: DS as
            ' text, IconIndex as icon, CI as the value matched against the row's ValoreINT32.
            Me.bsLocaleValore.DataSource = BaseApp.Current.LocaleDataSet
            bsLocaleValore.DataMember = "AutorizzazioneValore"
            Me.comValore.DisplayMember = "DS"
            Me.comValore.DisplayIconMember = "IconIndex"
            Me.comValore.ValueMember = "CI"
            Me.comValore.DataSource = Me.bsLocaleValore
            ' Binding needs both the saved layout "UTE.PRO.AUT" and a user, so Utente has to be
            ' set before Init.
            If Me.grdAut.LoadLayout("UTE.PRO.AUT", True) AndAlso Me.Utente IsNot Nothing Then
                'Legge le autorizzazioni dell'utente
                If dicLocalisationStrings IsNot Nothing AndAlso dicLocalisationStrings.Count > 0 AndAlso Me.grdAut.AllColumns(0) IsNot Nothing Then
                    'Aggiuntta gestione dei gruppi
                    With Me.grdAut.AllColumns(0)
                        ' Grouping on the first column uses the localised Oggetto as key, so rows
                        ' for the same object sit under one title.
                        .GroupKeyGetter = AddressOf grdAut_GroupKeyGetter
                        .GroupKeyToTitleConverter = AddressOf grdAut_GroupKeyToTitleConverter
                        .Sortable = True
                        .Groupable = True
                    End With
                End If
                Me.grdAut.SetDataSource(Me.Utente.ListaAutorizzazioni(), String.Empty)
                ' Detail controls follow the grid's current row; only comValore writes back, as
                ' soon as its SelectedValue changes, with a null value mapped to 0. buDefault
                ' keeps ValoreDefault in its Tag for buDefault_Click.
                Me.txtDS.DataBindings.Add("Text", Me.grdAut.BindingSourceInstance, "DS", True, DataSourceUpdateMode.Never)
                Me.labID.DataBindings.Add("Text", Me.grdAut.BindingSourceInstance, "ID", True, DataSourceUpdateMode.Never)
                Me.labOperazione.DataBindings.Add("Text", Me.grdAut.BindingSourceInstance, "Operazione", True, DataSourceUpdateMode.Never)
                Me.comValore.DataBindings.Add("SelectedValue", Me.grdAut.BindingSourceInstance, "ValoreINT32", True, DataSourceUpdateMode.OnPropertyChanged, 0)
                Me.buDefault.DataBindings.Add("Tag", Me.grdAut.BindingSourceInstance, "ValoreDefault", True, DataSourceUpdateMode.Never)
            End If
            ' Clearing the "!" set in New lets tab changes apply filters from now on.
            Me.Tag = String.Empty
            boInit = True
        End If
        Return boInit
    End Function

    ''' <summary>
    ''' Builds the binding source filter from the tab; an enum's ToString gives the member name, so
    ''' P3 yields " Ruolo = Tecnico". P1 and any other tab give an empty string, so no Ruolo
    ''' condition is applied.
    ''' </summary>
    Public Function GetFilter(pg As UI.Tabs.TabStripButton) As String
        If pg Is Me.P2 Then
            Return " Ruolo = " + enRuoliUtente.Ospite.ToString
        ElseIf pg Is Me.P3 Then
            Return " Ruolo = " + enRuoliUtente.Tecnico.ToString
        ElseIf pg Is Me.P4 Then
            Return " Ruolo = " + enRuoliUtente.Progettista.ToString
        ElseIf pg Is Me.P5 Then
            Return " Ruolo = " + enRuoliUtente.Amministratore.ToString
        ElseIf pg Is Me.P6 Then
            Return " Ruolo = " + enRuoliUtente.Sistema.ToString
        Else
            Return String.Empty
        End If
    End Function

    Public Function GetFilter() As String
        Return GetFilter(Me.tabFiltro.SelectedTab)
    End Function

    Private Sub buDefault_Click(sender As Object, e As EventArgs) Handles buDefault.Click
        ' Needs both a default value bound to Tag and a current selection; setting SelectedValue
        ' pushes the default into ValoreINT32 through the binding made in Init.
        If Me.buDefault.Tag IsNot Nothing AndAlso Me.comValore.SelectedValue IsNot Nothing Then
            Me.comValore.SelectedValue = Me.buDefault.Tag
            Me.IsModi = True
        End If
    End Sub

    Private Sub buHelp_Click(sender As Object, e As EventArgs) Handles buHelp.Click
        OnNeedHelp(Me.labID.Text)
    End Sub

    Private Sub tabFiltro_SelectedTabChanged(sender As System.Object, e As Jallavik.Framework.UI.Tabs.SelectedTabChangedEventArgs) Handles tabFiltro.SelectedTabChanged
        ' Me.Tag is "!" from New until Init ends, so tab changes during construction and setup
        ' leave the filter alone.
        If Me.Tag <> "!" Then
            Me.grdAut.BindingSourceFilter = Me.GetFilter
        End If
    End Sub

    Private Sub comValore_Click(sender As Object, e As EventArgs) Handles comValore.Click
        ' Any click counts as a change, even if the same value is kept.
        Me.IsModi = True
    End Sub

    Private Sub grdAut_CustomAspectToStringConverting(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.DataListViewValueEventArgs) Handles grdAut.CustomAspectToStringConverting
        If e.Value IsNot Nothing Then
            ' TipoAccesso values become localised labels through BaseApp.GetString; unlisted enum
            ' values and non-enum values fall back to ToString.
            If e.Column = "TipoAccesso" Then
                If TypeOf e.Value Is enTipoAccesso Then
                    Select Case DirectCast(e.Value, enTipoAccesso)
                        Case enTipoAccesso.Admin
                            e.Format = BaseApp.GetString("Amministrazione")
                        Case enTipoAccesso.ReadOnlyAccess
                            e.Format = BaseApp.GetString("Lettura")
                        Case enTipoAccesso.ReadWriteAccess
                            e.Format = BaseApp.GetString("Lettura/scrittura")
                        Case enTipoAccesso.WriteOnlyAccess
                            e.Format = BaseApp.GetString("Scrittura")
                        Case Else
                            e.Format = e.Value.ToString
                    End Select
                Else
                    e.Format = e.Value.ToString
                End If
            ElseIf dicLocalisationStrings IsNot Nothing AndAlso dicLocalisationStrings.Count > 0 Then
                If e.Column = "Oggetto" Or e.Column = "GruppoOperazioni" Then
                    Dim sInp As String = e.Value.ToString
                    Dim sOut As String = String.Empty
                    If dicLocalisationStrings.TryGetValue(sInp, sOut) Then
                        e.Format = sOut
                    Else
                        e.Format = sInp
                    End If
                End If
            Else
                ' Without a dictionary every column except TipoAccesso shows plain ToString.
                e.Format = e.Value.ToString
            End If
        Else
            ' Null values display as empty text.
            e.Format = String.Empty
        End If
    End Sub

#Region "Gestione  GruppiI"
    ''' <summary>
    ''' Rows that are not clAutorizzazioneUtente, and any exception such as a missing dictionary,
    ''' end up under the empty group key.
    ''' </summary>
    Private Function grdAut_GroupKeyGetter(ByVal rowObject As Object) As Object
        Try
            If rowObject IsNot Nothing AndAlso TypeOf (rowObject) Is clAutorizzazioneUtente Then
                Dim sInp As String = DirectCast(rowObject, clAutorizzazioneUtente).Oggetto
                Dim sOut As String = String.Empty
                If Not dicLocalisationStrings.TryGetValue(sInp, sOut) Then
                    Return sInp
                Else
                    Return sOut
                End If
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    Private Function grdAut_GroupKeyToTitleConverter(ByVal groupKey As Object) As String
        Try
            If groupKey IsNot Nothing Then
                Return groupKey.ToString
            Else
                ' A null key gets the title "*".
                Return "*"
            End If
        Catch ex As Exception
            Return "*"
        End Try
    End Function
#End Region


    ''' <summary>
    ''' Decides which role tabs are shown from boReadOnlyTable, the edited user's role and whether
    ''' the system user may change roles, and stores the result in each tab's Tag ("*" shown, empty
    ''' hidden).
    ''' </summary>
    Public Sub AbilitaControlli() Implements IUserSupportInterface.AbilitaControlli
        Dim enRuoloUtente As enRuoliUtente = enRuoliUtente.Ospite
        Dim enRuoloAdmin As enRuoliUtente = enRuoliUtente.Amministratore
        ' Indexes 1 to 6 match tabs P1 to P6; index 0 is unused.
        Dim ArbilitaRuolo(6) As Boolean

        If Me.Utente Is Nothing Then
            ' With no user everything is read-only and the role stays Ospite, so only P1 is shown.
            Me.boReadOnlyTable = True
        Else
            'Controlla le autorizzazioni
            enRuoloUtente = Me.Utente.Ruolo
            ' enRuoloAdmin is the highest role tab allowed; without the role-change right it is
            ' capped at the edited user's own role.
            If enRuoloUtente <> enRuoliUtente.Sistema Then
                'Leggi l'autorizzazione di "cambia ruolo"
                If clUtente.SystemUser.Autorizzazioni(enAutorizzazioni.ModificaRuoloUtente) IsNot Nothing AndAlso clUtente.SystemUser.Autorizzazioni(enAutorizzazioni.ModificaRuoloUtente).Valore = enValoreAutorizzazione.Consenti Then
                    'Quindi è possibile convertire qualunque utente in amministratore
                    enRuoloAdmin = enRuoliUtente.Amministratore
                Else
                    'Non può convertire nessuno a livelli superiori a quello suo
                    enRuoloAdmin = enRuoloUtente
                End If
            End If
        End If

        ' Example: an editable Tecnico user with no ModificaRuoloUtente right gives enRuoloAdmin
        ' Tecnico, so P2 and P3 show while P1, P4, P5 and P6 hide. The >= tests compare the enum's
        ' underlying values. A Sistema user sees P6 alone.
        ArbilitaRuolo(1) = Me.boReadOnlyTable And (enRuoloUtente <> enRuoliUtente.Sistema)
        ArbilitaRuolo(2) = Not Me.boReadOnlyTable And (enRuoloUtente <> enRuoliUtente.Sistema)
        ArbilitaRuolo(3) = Not Me.boReadOnlyTable And (enRuoloUtente <> enRuoliUtente.Sistema) And (enRuoloAdmin >= enRuoliUtente.Tecnico)
        ArbilitaRuolo(4) = Not Me.boReadOnlyTable And (enRuoloUtente <> enRuoliUtente.Sistema) And (enRuoloAdmin >= enRuoliUtente.Progettista)
        ArbilitaRuolo(5) = Not Me.boReadOnlyTable And (enRuoloUtente <> enRuoliUtente.Sistema) And (enRuoloAdmin = enRuoliUtente.Amministratore)
        ArbilitaRuolo(6) = (enRuoloUtente = enRuoliUtente.Sistema)

        For i As Integer = 1 To 6
            ' Tabs are fetched by the keys "P1" to "P6"; visibility and Tag always change
            ' together.
            Me.tabFiltro.Items("P" + i.ToString).Visible = ArbilitaRuolo(i)
            If ArbilitaRuolo(i) Then
                Me.tabFiltro.Items("P" + i.ToString).Tag = "*"
            Else
                Me.tabFiltro.Items("P" + i.ToString).Tag = String.Empty
            End If
        Next
        ' The editing controls and the grid colour follow the same read-only flag.
        Me.comValore.Enabled = Not Me.boReadOnlyTable
        Me.buDefault.Enabled = Not Me.boReadOnlyTable
        'Colori
        If Me.boReadOnlyTable Then
            Me.grdAut.BackColor = SystemColors.ButtonFace
        Else
            Me.grdAut.BackColor = SystemColors.Window
        End If
    End Sub


#Region "Metodi di controllo autorizzazioni"
    ''' <summary>
    ''' The control declares no minimum authorization, reports no elevation error, and
    ''' ControllaCondizioni always passes.
    ''' </summary>
    Public ReadOnly Property AutorizzazioneMinimaRichiesta() As clAutorizzazioneUtente Implements IUserSupportInterface.AutorizzazioneMinimaRichiesta
        Get
            Return Nothing
        End Get
    End Property

    Public Property AutorizzazioneUtente() As clAutorizzazioneUtente Implements IUserSupportInterface.AutorizzazioneUtente
        Get
            Return Nothing
        End Get
        Set(value As clAutorizzazioneUtente)
        End Set
    End Property

    Public Function GeneraMostraErrore() As enAutorizzazioneElevata Implements IUserSupportInterface.GeneraMostraErrore
        Return enAutorizzazioneElevata.NonApplicato
    End Function

    Public Function ControllaCondizioni() As Boolean Implements IUserSupportInterface.ControllaCondizioni
        Return True
    End Function
#End Region


    Public Sub New()

        ' Set before InitializeComponent so the SelectedTabChanged handler ignores tab events
        ' until Init clears it.
        Me.Tag = "!"

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        'Per problemi con FlatStyle abbiamo dovuto sostituire il Font dei controlli con questa istruzione
        If Not BaseApp.DesignMode Then
            ' The font replacement runs only at run time, never in the designer.
            BaseApp.FixDefaultFont(Me.Controls)
        End If

    End Sub

End Class
End Namespace
