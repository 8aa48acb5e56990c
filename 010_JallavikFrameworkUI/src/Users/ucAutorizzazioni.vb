' Shows and edits one user's authorizations. Init binds a grid to the user's authorization list
' and ties the detail labels, value combo and default button to the grid's current row. A six-page
' tab strip filters the rows by role. AbilitaControlli decides which pages are visible from the
' user's role and the read-only flag, and the ReadOnlyTable setter moves the selection off a page
' that has just been hidden. Assign Utente before the first Init call, because Init runs only once
' and binds only when a user is present. Edits through the combo or the default button set IsModi,
' which raises IsModiChangedTrue for the host.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports System.ComponentModel
Imports Jallavik.Framework.UI.Tabs
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI.List


Namespace Users
Public Class ucAutorizzazioni
    Implements Jallavik.Framework.Users.IUserSupportInterface
    ''' <summary>
    ''' Maps raw Oggetto and GruppoOperazioni keys to display text. Only the reference is stored, so
    ''' later changes the caller makes to the dictionary show up in formatting and grouping.
    ''' </summary>
    Private dicLocalisationStrings As Dictionary(Of String, String)

    ''' <summary>
    ''' Can also be forced to True by AbilitaControlli when no user is assigned.
    ''' </summary>
    Private boReadOnlyTable As Boolean = False
    Public Property ReadOnlyTable As Boolean
        Get
            Return boReadOnlyTable
        End Get
        Set(ByVal value As Boolean)
            boReadOnlyTable = value
            ' Must run before the selection check below, because it rewrites every page's Tag to
            ' "*" (visible) or empty (hidden).
            AbilitaControlli()
            ' An empty Tag means the selected page has just been hidden. For example, switching to
            ' read-only hides P2 to P5, so the selection moves to P1 when P1 is now visible.
            If tabFiltro.SelectedTab IsNot Nothing AndAlso String.IsNullOrEmpty(tabFiltro.SelectedTab.Tag) Then
                ' Leaving P1 tries P2 for a non-administrator first, then P6, which is the only
                ' page an administrator sees.
                If tabFiltro.SelectedTab Is P1 Then
                    If P2.Tag = "*" Then
                        tabFiltro.SelectedTab = P2
                    ElseIf P6.Tag = "*" Then
                        tabFiltro.SelectedTab = P6
                    End If
                Else
                    If P1.Tag = "*" Then
                        tabFiltro.SelectedTab = P1
                    End If
                End If
            End If
            ' The Events check avoids raising the event when nobody is subscribed.
            If Me.Events("ReadOnlyTableChanged") IsNot Nothing Then
                RaiseEvent ReadOnlyTableChanged(Me, System.EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Handlers live in the component's Events list under the event name rather than in a backing
    ''' field. All three custom events here follow the same pattern.
    ''' </summary>
    Public Custom Event ReadOnlyTableChanged As EventHandler(Of System.EventArgs)
        AddHandler(ByVal value As EventHandler(Of System.EventArgs))
            Dim handler As EventHandler(Of System.EventArgs) = CType(Me.Events("ReadOnlyTableChanged"), EventHandler(Of System.EventArgs))
            If handler Is Nothing Then
                Me.Events.AddHandler("ReadOnlyTableChanged", value)
            Else
                Me.Events("ReadOnlyTableChanged") = CType([Delegate].Combine(handler, value), EventHandler(Of System.EventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of System.EventArgs))
            Dim handler As EventHandler(Of System.EventArgs) = CType(Me.Events("ReadOnlyTableChanged"), EventHandler(Of System.EventArgs))
            If handler Is Nothing Then
                ' With no handler stored there is nothing to remove, so this call leaves the list
                ' unchanged.
                Me.Events.RemoveHandler("ReadOnlyTableChanged", value)
            Else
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

    Public Property ImageList As ImageList
        Get
            Return comValore.ImageList
        End Get
        Set(value As ImageList)
            comValore.ImageList = value
        End Set
    End Property

    Private cUtente As clUtente = Nothing
    Public Property Utente() As clUtente
        Get
            Return cUtente
        End Get
        Set(ByVal value As clUtente)
            cUtente = value
            ' A newly assigned user starts unmodified. Setting False raises no event.
            IsModi = False
        End Set
    End Property

    Private flModi As Boolean = False
    Public Property IsModi() As Boolean
        Get
            Return flModi
        End Get
        Set(ByVal Value As Boolean)
            flModi = Value
            ' Only a transition to True is announced, and each assignment of True raises the event
            ' again, even if the flag was already True.
            If flModi Then
                If Me.Events("IsModiChangedTrue") IsNot Nothing Then
                    RaiseEvent IsModiChangedTrue(Me, System.EventArgs.Empty)
                End If
            End If
        End Set
    End Property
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
    ''' Stores the dictionary before Init, so the grouping setup and the cell formatting can see it.
    ''' If Init has already run, only the dictionary is replaced.
    ''' </summary>
    Public Function Init(ByRef dicLocalisationStringsPara As Dictionary(Of String, String)) As Boolean
        dicLocalisationStrings = dicLocalisationStringsPara
        Return Init()
    End Function
    Private boInit As Boolean = False
    Public Function Init() As Boolean
        ' Guard so that bindings are added only once. A second pass would add duplicate
        ' DataBindings and throw.
        If boInit = False Then
            grdAut.ColumnCheckVisible = False
            grdAut.ColumnRadioVisible = False
            ' The combo lists rows of the application's LocaleDataSet table, showing DS with the
            ' IconIndex icon and storing CI as its value.
            bsLocaleValore.DataSource = BaseApp.Current.LocaleDataSet
            bsLocaleValore.DataMember = "AutorizzazioneValore"
            comValore.DisplayMember = "DS"
            comValore.DisplayIconMember = "IconIndex"
            comValore.ValueMember = "CI"
            comValore.DataSource = bsLocaleValore

            ' Grid setup and binding happen only when the saved layout loads.
            If grdAut.LoadLayout("UTE.PRO.AUT", True) Then
                If Utente IsNot Nothing Then
                    ' Grouping by localized Oggetto is attached to the first column only when
                    ' translations exist, so the group key getter never runs without a dictionary.
                    If Not dicLocalisationStrings Is Nothing AndAlso dicLocalisationStrings.Count > 0 Then
                        If Not grdAut.AllColumns(0) Is Nothing Then
                            With grdAut.AllColumns(0)
                                .GroupKeyGetter = AddressOf grdAut_GroupKeyGetter
                                .GroupKeyToTitleConverter = AddressOf grdAut_GroupKeyToTitleConverter
                                .Sortable = True
                                .Groupable = True
                            End With
                        End If
                    End If
                    ' All detail controls bind to the grid's own binding source, so they follow
                    ' the grid's current row.
                    grdAut.SetDataSource(Utente.ListaAutorizzazioni(), String.Empty)
                    txtDS.DataBindings.Add("Text", grdAut.BindingSourceInstance, "DS", True, DataSourceUpdateMode.Never)
                    labID.DataBindings.Add("Text", grdAut.BindingSourceInstance, "ID", True, DataSourceUpdateMode.Never)
                    labOperazione.DataBindings.Add("Text", grdAut.BindingSourceInstance, "Operazione", True, DataSourceUpdateMode.Never)
                    ' Two-way binding with OnPropertyChanged writes the chosen CI straight into
                    ' the row's ValoreINT32. A null value is shown as 0.
                    comValore.DataBindings.Add("SelectedValue", grdAut.BindingSourceInstance, "ValoreINT32", True, DataSourceUpdateMode.OnPropertyChanged, 0)
                    buDefault.DataBindings.Add("Tag", grdAut.BindingSourceInstance, "ValoreDefault", True, DataSourceUpdateMode.Never)
                End If
            End If
            ' Clearing the "!" set by the constructor lets tab changes apply filters from now on.
            Me.Tag = String.Empty
            boInit = True
        End If
        Return boInit
    End Function

    Public Function GetFilter(ByVal pg As TabStripButton) As String
        Dim strFilter As String


        ' Builds a binding-source filter from the page's role name. For example, P3 gives " Ruolo
        ' = Config_1".
        If pg Is P2 Then
            strFilter = " Ruolo = " & CType(enRuoliUtente.Utente, enRuoliUtente).ToString
        ElseIf pg Is P3 Then
            strFilter = " Ruolo = " & CType(enRuoliUtente.Config_1, enRuoliUtente).ToString
        ElseIf pg Is P4 Then
            strFilter = " Ruolo = " & CType(enRuoliUtente.Config_2, enRuoliUtente).ToString
        ElseIf pg Is P5 Then
            strFilter = " Ruolo = " & CType(enRuoliUtente.Configuratore, enRuoliUtente).ToString
        ElseIf pg Is P6 Then
            strFilter = " Ruolo = " & CType(enRuoliUtente.Amministratore, enRuoliUtente).ToString
        Else
            ' P1 and any other page give no filter, so every row is shown.
            strFilter = String.Empty
        End If
        Return strFilter
    End Function
    Public Function GetFilter() As String
        Return GetFilter(tabFiltro.SelectedTab)
    End Function

    Private Sub buDefault_Click(sender As Object, e As System.EventArgs) Handles buDefault.Click
        ' Acts only when the current row has a default and the combo has a selection. The bound
        ' combo then writes the default back into ValoreINT32.
        If Not buDefault.Tag Is Nothing Then
            If Not comValore.SelectedValue Is Nothing Then
                comValore.SelectedValue = buDefault.Tag
                IsModi = True
            End If
        End If
    End Sub

    Private Sub buHelp_Click(sender As Object, e As System.EventArgs) Handles buHelp.Click
        ' labID is bound to the current row's ID, so the help request refers to the selected
        ' authorization.
        OnNeedHelp(labID.Text)
    End Sub
    Friend Sub OnNeedHelp(ByVal sRiferimento As String)
        If Me.Events("NeedHelp") IsNot Nothing Then
            ' The arguments are built only when there are subscribers.
            Dim args As EventArgs(Of String) = New EventArgs(Of String)(sRiferimento)
            RaiseEvent NeedHelp(Me, args)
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
                ' RaiseEvent takes plain EventArgs, so callers must pass an EventArgs(Of String)
                ' for this cast to succeed, as OnNeedHelp does.
                handler.Invoke(sender, CType(e, EventArgs(Of String)))
            End If
        End RaiseEvent
    End Event

    Private Sub tabFiltro_SelectedTabChanged(ByVal sender As Object, ByVal e As SelectedTabChangedEventArgs) Handles tabFiltro.SelectedTabChanged
        ' Skipped while Tag is "!", that is, from construction until Init finishes, while the
        ' designer selects tabs before the grid is bound.
        If Me.Tag <> "!" Then
            grdAut.BindingSourceFilter = GetFilter()
        End If
    End Sub

    Private Sub comValore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comValore.Click
        ' Marks the control as modified on any click, even if the value ends up unchanged.
        IsModi = True
    End Sub

    Private Sub grdAut_CustomAspectToStringConverting(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.List.Events.DataListViewValueCancelEventArgs) Handles grdAut.CustomAspectToStringConverting
        If e.Value IsNot Nothing Then
            ' TipoAccesso values are shown as localized access labels. Unknown enum values and
            ' non-enum values fall back to ToString.
            If e.Column = "TipoAccesso" Then
                If TypeOf e.Value Is enTipoAccesso Then
                    Select Case CType(e.Value, enTipoAccesso)
                        Case enTipoAccesso.ReadOnlyAccess
                            e.Format = BaseApp.GetString("Lettura")
                        Case enTipoAccesso.WriteOnlyAccess
                            e.Format = BaseApp.GetString("Scrittura")
                        Case enTipoAccesso.ReadWriteAccess
                            e.Format = BaseApp.GetString("Lettura/scrittura")
                        Case enTipoAccesso.Admin
                            e.Format = BaseApp.GetString("Amministrazione")
                        Case Else
                            e.Format = e.Value.ToString
                    End Select
                Else
                    e.Format = e.Value.ToString
                End If
            Else
                If Not dicLocalisationStrings Is Nothing AndAlso dicLocalisationStrings.Count > 0 Then
                    ' With translations present, only these two columns are translated, falling
                    ' back to the raw key. Other columns keep the grid's default text.
                    If e.Column = "Oggetto" Or e.Column = "GruppoOperazioni" Then
                        Dim sK As String = e.Value.ToString
                        Dim s As String = String.Empty
                        If (dicLocalisationStrings.TryGetValue(sK, s)) Then
                            e.Format = s
                        Else
                            e.Format = sK
                        End If
                    End If
                Else
                    ' Without translations, every other column uses plain ToString.
                    e.Format = e.Value.ToString
                End If
            End If
        Else
            ' A null cell shows as empty text.
            e.Format = String.Empty
        End If
    End Sub
    Private Function grdAut_GroupKeyGetter(ByVal rowObject As Object) As Object
        Try
            ' Rows group under the translated Oggetto, or under the raw Oggetto when it has no
            ' translation. Rows of any other type go into the empty-key group.
            If rowObject IsNot Nothing AndAlso TypeOf rowObject Is clAutorizzazioneUtente Then
                Dim sK As String = (CType(rowObject, clAutorizzazioneUtente)).Oggetto
                Dim s As String = String.Empty
                If (dicLocalisationStrings.TryGetValue(sK, s)) Then
                    Return s
                Else
                    Return sK
                End If
            End If
            Return String.Empty
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function
    Private Function grdAut_GroupKeyToTitleConverter(ByVal groupKey As Object) As String
        Try
            If groupKey IsNot Nothing Then
                Return groupKey.ToString
            End If
            ' A null group key gets the title "*".
            Return "*"
        Catch ex As Exception
            Return "*"
        End Try
    End Function
    Public Sub AbilitaControlli() Implements IUserSupportInterface.AbilitaControlli
        ' Without a user this stays at the enum's zero value, which the checks below compare
        ' against Amministratore.
        Dim pRuolo As enRuoliUtente = Nothing
        ' Administrators keep this value. A non-administrator gets Configuratore only when the
        ' system user's authorization 9699 holds Amministratore, and otherwise gets their own
        ' role.
        Dim aRuolo As enRuoliUtente = enRuoliUtente.Configuratore
        Dim abilita(6) As Boolean
        ' Having no user always forces read-only, and this persists in the field read by
        ' ReadOnlyTable.
        If Utente Is Nothing Then
            boReadOnlyTable = True
        Else
            pRuolo = CType(Utente.Ruolo, enRuoliUtente)
            If pRuolo <> enRuoliUtente.Amministratore Then
                If clUtente.SystemUser.Autorizzazioni(9699) IsNot Nothing AndAlso
                    clUtente.SystemUser.Autorizzazioni(9699).Valore = enRuoliUtente.Amministratore Then
                    aRuolo = enRuoliUtente.Configuratore
                Else
                    aRuolo = pRuolo
                End If
            End If
        End If
        ' P1 (unfiltered) appears only for a read-only non-administrator. P2 to P5 appear only
        ' when editable. For example, an editable user whose aRuolo is Configuratore sees P2 to
        ' P5, assuming the enum orders Config_1 and Config_2 at or below Configuratore.
        abilita(1) = boReadOnlyTable And pRuolo <> enRuoliUtente.Amministratore
        abilita(2) = Not boReadOnlyTable And pRuolo <> enRuoliUtente.Amministratore
        ' P3 and P4 depend on the enum's numeric ordering of roles through >=.
        abilita(3) = Not boReadOnlyTable And pRuolo <> enRuoliUtente.Amministratore And aRuolo >= enRuoliUtente.Config_1
        abilita(4) = Not boReadOnlyTable And pRuolo <> enRuoliUtente.Amministratore And aRuolo >= enRuoliUtente.Config_2
        abilita(5) = Not boReadOnlyTable And pRuolo <> enRuoliUtente.Amministratore And aRuolo = enRuoliUtente.Configuratore
        ' An administrator sees only P6, whether or not the table is read-only.
        abilita(6) = pRuolo = enRuoliUtente.Amministratore


        ' Pages are looked up by the names P1 to P6. Element 0 of abilita is unused.
        For ciclo As Integer = 1 To 6
            tabFiltro.Items("P" & ciclo).Visible = abilita(ciclo)
            If abilita(ciclo) Then
                ' "*" marks a visible page. The ReadOnlyTable setter reads this mark to pick a new
                ' selection.
                tabFiltro.Items("P" & ciclo).Tag = "*"
            Else
                tabFiltro.Items("P" & ciclo).Tag = String.Empty
            End If
        Next
        ' In read-only mode the value cannot be edited and the grid is shaded with the button-face
        ' color.
        comValore.Enabled = Not boReadOnlyTable
        buDefault.Enabled = Not boReadOnlyTable
        If boReadOnlyTable Then
            grdAut.BackColor = System.Drawing.SystemColors.ButtonFace
        Else
            grdAut.BackColor = System.Drawing.SystemColors.Window
        End If
    End Sub
    Public ReadOnly Property AutorizzazioneMinimaRichiesta As clAutorizzazioneUtente Implements IUserSupportInterface.AutorizzazioneMinimaRichiesta
        Get
            ' Returns Nothing, so no minimum authorization object is offered through the
            ' interface.
            Return Nothing
        End Get
    End Property

    Public Property AutorizzazioneUtente As clAutorizzazioneUtente Implements IUserSupportInterface.AutorizzazioneUtente
        Get
            ' Returns Nothing, and the setter discards any value assigned to it.
            Return Nothing
        End Get
        Set(value As clAutorizzazioneUtente)

        End Set
    End Property

    Public Function GeneraMostraErrore() As enAutorizzazioneElevata Implements IUserSupportInterface.GeneraMostraErrore
        ' Nothing yields the enum's default value.
        Return Nothing
    End Function

    Public Function ControllaCondizioni() As Boolean Implements IUserSupportInterface.ControllaCondizioni
        ' Always reports that the conditions are met.
        Return True
    End Function

    Public Sub New()
        ' Set before InitializeComponent so that tab selections made during designer setup do not
        ' apply a filter.
        Me.Tag = "!"

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' The default font is adjusted only at run time, not in the designer.
        If BaseApp.DesignMode = False Then
            BaseApp.FixDefaultFont(Me.Controls)
        End If
    End Sub
End Class
End Namespace
