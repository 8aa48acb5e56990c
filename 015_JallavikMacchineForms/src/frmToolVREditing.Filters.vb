' Builds DataTable filter expressions for the hazard (Pericoli) and sign (Cartelli) grids and for
' the requirement and image tables, and records which thematic collections have already been
' loaded from the data factory. SyncPericoliByRaccolta and SyncCartelliByRaccolta first make sure
' the chosen collection, or every named collection in the group view, is loaded through
' DataObjectFactoryAssistant. They mark each successful load in a per-kind list, then set the
' current collection, which recaptions the dropdown button, and reapply the grid filter.
' SyncRiepilogoRaccoltePericoli rebuilds the hazard collection menu from the group summary rows
' and clears the load mark of any group whose count changed. Every filter depends on
' LocalizzazioneDocumento and on the selected filter tab.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.PropertyTree
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Framework.UI
Imports Jallavik.Macchine.Forms.UI.Common.PropertyTree
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.App
Imports TipoAllegato = Jallavik.Macchine.Datasets.cemfuDataSet.norAllegatoRow.TipoAllegato
Imports BrightIdeasSoftware
Imports System.Text
Imports Jallavik.Framework.UI.Tabs
Imports System.ComponentModel

Partial Public Class frmToolVREditing
    Inherits DockContent
    Implements IWinManagerToolWindow

#Region " Private "

#End Region

#Region " Protected "

#Region "Filtri Pericoli"

    ''' <summary>
    ''' Plain pass-through to sTipologia; the attributes keep this and the other properties here out
    ''' of the property grid and out of designer-generated code.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Tipologia() As String
        Get
            Return sTipologia
        End Get
        Set(ByVal value As String)
            sTipologia = value
        End Set
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property RaccoltaPericoli() As String
        Get
            Return sRaccoltaPericoli
        End Get
        Set(ByVal value As String)
            ' Acts only on a real change, so assigning the same collection again leaves the button
            ' caption alone; in VB a Nothing string compares equal to an empty one, so switching
            ' between them counts as no change.
            If value <> sRaccoltaPericoli Then
                If String.IsNullOrEmpty(value) Then
                    buFiltroRaccoltaPericoli.Text = BaseApp.GetString("Raccolta: tutte")
                Else
                    buFiltroRaccoltaPericoli.Text = BaseApp.GetStringFormat("Raccolta: {0}", value)
                End If
                sRaccoltaPericoli = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Default collection; SyncRiepilogoRaccoltePericoli fills it with the first group that has
    ''' hazards, but only while it is empty.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property RaccoltaPericoliPredefinita() As String
        Get
            Return sRaccoltaPericoliPredefinita
        End Get
        Set(ByVal value As String)
            sRaccoltaPericoliPredefinita = value
        End Set
    End Property

    ''' <summary>
    ''' Parameterised property used as a set-membership test over lisIsSyncRaccoltaPericoli: the
    ''' getter returns False whenever the list is Nothing or empty, so an unset list means no
    ''' collection is marked as loaded.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property IsSyncRaccoltaPericoli(ByVal sRaccoltaSelezionata As String) As Boolean
        Get
            Dim mReturn As Boolean = False
            If Not lisIsSyncRaccoltaPericoli Is Nothing AndAlso lisIsSyncRaccoltaPericoli.Count > 0 Then
                mReturn = lisIsSyncRaccoltaPericoli.Contains(sRaccoltaSelezionata)
            End If
            Return mReturn
        End Get
        Private Set(ByVal value As Boolean)
            ' The list is created lazily on the first True for a non-empty name. An empty or
            ' Nothing name discards the whole list whatever the value, and True adds a name only
            ' once. Example: set "A" True gives {A}, set "B" True gives {A,B}, set "A" False gives
            ' {B}, set "" False gives Nothing; setting False while the list is Nothing does
            ' nothing.
            If lisIsSyncRaccoltaPericoli Is Nothing Then
                If value = True AndAlso Not String.IsNullOrEmpty(sRaccoltaSelezionata) Then
                    lisIsSyncRaccoltaPericoli = New List(Of String) From {sRaccoltaSelezionata}
                End If
            ElseIf String.IsNullOrEmpty(sRaccoltaSelezionata) Then
                lisIsSyncRaccoltaPericoli.Clear()
                lisIsSyncRaccoltaPericoli = Nothing
            ElseIf value = True AndAlso Not lisIsSyncRaccoltaPericoli.Contains(sRaccoltaSelezionata) Then
                lisIsSyncRaccoltaPericoli.Add(sRaccoltaSelezionata)
            ElseIf value = False AndAlso lisIsSyncRaccoltaPericoli.Contains(sRaccoltaSelezionata) Then
                lisIsSyncRaccoltaPericoli.Remove(sRaccoltaSelezionata)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same change-only rule and captions as RaccoltaPericoli, applied to the sign collection
    ''' button.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property RaccoltaCartelli() As String
        Get
            Return sRaccoltaCartelli
        End Get
        Set(ByVal value As String)
            If value <> sRaccoltaCartelli Then
                If String.IsNullOrEmpty(value) Then
                    buFiltroRaccoltaCartelli.Text = BaseApp.GetString("Raccolta: tutte")
                Else
                    buFiltroRaccoltaCartelli.Text = BaseApp.GetStringFormat("Raccolta: {0}", value)
                End If
                sRaccoltaCartelli = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Default sign collection, kept only as stored; nothing in this part of the class assigns it.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property RaccoltaCartelliPredefinita() As String
        Get
            Return sRaccoltaCartelliPredefinita
        End Get
        Set(ByVal value As String)
            sRaccoltaCartelliPredefinita = value
        End Set
    End Property

    ''' <summary>
    ''' Same membership rules as IsSyncRaccoltaPericoli, kept in a separate list so hazard and sign
    ''' load marks never mix.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property IsSyncRaccoltaCartelli(ByVal sRaccoltaSelezionata As String) As Boolean
        Get
            Dim mReturn As Boolean = False
            If Not lisIsSyncRaccoltaCartelli Is Nothing AndAlso lisIsSyncRaccoltaCartelli.Count > 0 Then
                mReturn = lisIsSyncRaccoltaCartelli.Contains(sRaccoltaSelezionata)
            End If
            Return mReturn
        End Get
        Private Set(ByVal value As Boolean)
            If lisIsSyncRaccoltaCartelli Is Nothing Then
                If value = True AndAlso Not String.IsNullOrEmpty(sRaccoltaSelezionata) Then
                    lisIsSyncRaccoltaCartelli = New List(Of String) From {sRaccoltaSelezionata}
                End If
            ElseIf String.IsNullOrEmpty(sRaccoltaSelezionata) Then
                lisIsSyncRaccoltaCartelli.Clear()
                lisIsSyncRaccoltaCartelli = Nothing
            ElseIf value = True AndAlso Not lisIsSyncRaccoltaCartelli.Contains(sRaccoltaSelezionata) Then
                lisIsSyncRaccoltaCartelli.Add(sRaccoltaSelezionata)
            ElseIf value = False AndAlso lisIsSyncRaccoltaCartelli.Contains(sRaccoltaSelezionata) Then
                lisIsSyncRaccoltaCartelli.Remove(sRaccoltaSelezionata)
            End If
        End Set
    End Property

#End Region

#End Region

#Region " Public "

    ''' <summary>
    ''' The node argument is not consulted; the pane is enabled whenever a VR row is selected.
    ''' </summary>
    Public ReadOnly Property IsEnabled(ByVal node As PaneNode) As Boolean
        Get
            Return Not SelectedVR Is Nothing
        End Get
    End Property

    ''' <summary>
    ''' Fornisce la corretta condizione di filtro per i Requisiti Essenziali per la Sicurezza.
    ''' </summary>
    Public Function GetFilterRequisiti() As String
        ' The template drops CAP rows and keeps only the norm whose GUID GlobalGUID returns for
        ' the key. IT uses the "CE" key, while EN and every other locale use the "EC" key, so the
        ' last two branches produce the same text.
        Dim mReturn As String = " ( Tipo <> 'CAP' ) AND ( GUIDP_Norma = '{0}') "
        If LocalizzazioneDocumento = "IT" Then
            mReturn = String.Format(mReturn, BaseApp.Current.GlobalGUID("2006/42/CE").ToString)
        ElseIf LocalizzazioneDocumento = "EN" Then
            mReturn = String.Format(mReturn, BaseApp.Current.GlobalGUID("2006/42/EC").ToString)
        Else
            mReturn = String.Format(mReturn, BaseApp.Current.GlobalGUID("2006/42/EC").ToString)
        End If
        Return mReturn
    End Function

    ''' <summary>
    ''' Fornisce la corretta condizione di filtro per la tatella delle immagini.
    ''' </summary>
    Public Function GetFilterImmagini() As String
        Dim mReturn As String
        ' The selected tab's Tag, when set, is used as the complete filter expression; otherwise
        ' only PIC rows are shown. A tab must be selected, since SelectedTab is dereferenced
        ' directly.
        If Not tabFiltroPic.SelectedTab.Tag Is Nothing Then
            mReturn = tabFiltroPic.SelectedTab.Tag.ToString
        Else
            mReturn = " Tipo = 'PIC' "
        End If
        Return mReturn
    End Function

    ''' <summary>
    ''' Esegue la traduzione di una lista in una stringa composta
    ''' </summary>
    Public Function GetListString(ByVal lisSource As IList(Of String)) As String
        ' Joins the non-empty entries with USERCONDS_SEP, skipping Nothing and empty items so no
        ' leading or doubled separator appears. For example, {"a", "", "b"} gives "a" &
        ' USERCONDS_SEP & "b". A Nothing or empty list returns String.Empty.
        Dim mReturn As String = String.Empty
        If Not lisSource Is Nothing AndAlso lisSource.Count > 0 Then
            For Each sVoce As String In lisSource
                If Not String.IsNullOrEmpty(sVoce) Then
                    If String.IsNullOrEmpty(mReturn) Then
                        mReturn = sVoce
                    Else
                        mReturn &= USERCONDS_SEP & sVoce
                    End If
                End If
            Next
        End If
        Return mReturn
    End Function

    ''' <summary>
    ''' Esegue la sincronizzazione del filtro per Categorie Pericolo
    ''' </summary>
    Public Function SyncPericoliByRaccolta(ByVal sRaccoltaSelezionata As String) As Boolean
        ' Non-empty name: the factory is called only when the collection is not yet marked, and
        ' the mark is set only when the factory reports success.
        Dim mReturn As Boolean = False
        Try
            If Not String.IsNullOrEmpty(sRaccoltaSelezionata) Then
                mReturn = IsSyncRaccoltaPericoli(sRaccoltaSelezionata)
                If Not mReturn Then
                    Using New clWaitCursor()
                        ' Freeze and Unfreeze sit in Try/Finally, so the grid is unfrozen even
                        ' when the factory call throws.
                        grdPericoliRaccolte.Freeze()
                        Try
                            mReturn = DataObjectFactoryAssistant.Instance(Factory).SyncPericoliByRaccoltaAndLocale(DataSourceInternal, sRaccoltaSelezionata, LocalizzazioneDocumento)
                            If mReturn Then
                                IsSyncRaccoltaPericoli(sRaccoltaSelezionata) = True
                            End If
                        Finally
                            grdPericoliRaccolte.Unfreeze()
                        End Try
                    End Using
                End If
            Else
                ' Empty name means every collection: each named group row in norPericoloGruppoView
                ' that is not yet marked is loaded. A failed load just stays unmarked and does not
                ' affect the result, which is True even when the view has no rows.
                If DataSourceInternal.norPericoloGruppoView.Rows.Count > 0 Then
                    Using New clWaitCursor()
                        grdPericoliRaccolte.Freeze()
                        Try
                            For Each gView As norPericoloGruppoViewRow In DataSourceInternal.norPericoloGruppoView.Rows
                                Dim sGruppoTematico As String = If(gView.IsGruppoTematicoNull(), String.Empty, gView.GruppoTematico)
                                If Not String.IsNullOrEmpty(sGruppoTematico) Then
                                    If Not IsSyncRaccoltaPericoli(sGruppoTematico) Then
                                        If DataObjectFactoryAssistant.Instance(Factory).SyncPericoliByRaccoltaAndLocale(DataSourceInternal, sGruppoTematico, LocalizzazioneDocumento) Then
                                            IsSyncRaccoltaPericoli(sGruppoTematico) = True
                                        End If
                                    End If
                                End If
                            Next
                        Finally
                            grdPericoliRaccolte.Unfreeze()
                        End Try
                    End Using
                End If
                mReturn = True
            End If
            ' Only after a successful load is the collection stored, which updates the button
            ' caption, and the filter reapplied; the final result is whatever ApplyFilterPericoli
            ' returns. An exception is logged and returns False.
            If mReturn Then
                RaccoltaPericoli = sRaccoltaSelezionata
                mReturn = ApplyFilterPericoli()
            End If
        Catch ex As Exception
            mReturn = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return mReturn
    End Function

    ''' <summary>
    ''' Reconciles the hazard collection dropdown with the current group summary, adding, retitling
    ''' and removing menu items.
    ''' </summary>
    Public Function SyncRiepilogoRaccoltePericoli() As Boolean
        Dim mReturn As Boolean = False
        Try
            ' Existing collection items are indexed by Name; any still left in this dictionary
            ' after the loop are stale and are removed at the end. Dropdown items without the
            ' prefix are never touched.
            Dim mRaccoltaPericoli As New Dictionary(Of String, ToolStripMenuItem)
            Dim sNamePrefix As String = "mnuRaccoltaPericoli"
            For Each mnuItem As ToolStripItem In buFiltroRaccoltaPericoli.DropDownItems
                If TypeOf mnuItem Is ToolStripMenuItem AndAlso mnuItem.Name.StartsWith(sNamePrefix) Then
                    mRaccoltaPericoli.Add(mnuItem.Name, DirectCast(mnuItem, ToolStripMenuItem))
                End If
            Next
            ' With no collection items present, the default is reset so that the first qualifying
            ' group below becomes the new default.
            If mRaccoltaPericoli.Count = 0 Then
                RaccoltaPericoliPredefinita = String.Empty
            End If
            ' Rows are read only when the summary sync succeeds; if it fails, every existing item
            ' stays in the dictionary and so is removed below.
            If DataObjectFactoryAssistant.Instance(Factory).SyncRiepilogoRaccoltePericoli(DataSourceInternal, LocalizzazioneDocumento) Then
                If DataSourceInternal.norPericoloGruppoView.Rows.Count > 0 Then
                    For Each gView As norPericoloGruppoViewRow In DataSourceInternal.norPericoloGruppoView.Rows
                        Dim sGruppoTematico As String = If(gView.IsGruppoTematicoNull(), String.Empty, gView.GruppoTematico)
                        Dim iTotalePericoli As Integer = If(gView.IsTotalePericoliNull(), 0, gView.TotalePericoli)
                        ' Groups with no name or with zero hazards get no item, and an item they
                        ' already had is left in the dictionary and removed.
                        If Not String.IsNullOrEmpty(sGruppoTematico) AndAlso iTotalePericoli > 0 Then
                            Dim sKeyName As String = sNamePrefix & sGruppoTematico
                            ' Singular or plural wording by count, passed through
                            ' BaseApp.GetStringFormat; for example group "Meccanici" with 3
                            ' hazards gives "Meccanici (3 pericoli)", and with 1 gives "Meccanici
                            ' (1 pericolo)".
                            Dim sTitle As String = BaseApp.GetStringFormat(If(iTotalePericoli = 1, "{0} ({1} pericolo)", "{0} ({1} pericoli)"), sGruppoTematico, iTotalePericoli)
                            Dim mnu As ToolStripMenuItem = Nothing
                            If Not mRaccoltaPericoli.TryGetValue(sKeyName, mnu) Then
                                ' A new item is named prefix plus group so the next run finds it
                                ' again. Its Tag holds the bare group name, and its click goes to
                                ' mnuAllRaccoltePericoli_Click.
                                mnu = New ToolStripMenuItem(sTitle, Nothing, AddressOf mnuAllRaccoltePericoli_Click, sKeyName)
                                mnu.Tag = sGruppoTematico
                                buFiltroRaccoltaPericoli.DropDownItems.Add(mnu)
                            Else
                                ' A changed title means the count changed, so the group's load
                                ' mark is cleared and the next SyncPericoliByRaccolta for it
                                ' reloads from the factory. Removing the key marks the item as
                                ' kept.
                                If Not sTitle = mnu.Text Then
                                    mnu.Text = sTitle
                                    IsSyncRaccoltaPericoli(sGruppoTematico) = False
                                End If
                                mRaccoltaPericoli.Remove(sKeyName)
                            End If
                            If String.IsNullOrEmpty(RaccoltaPericoliPredefinita) Then
                                RaccoltaPericoliPredefinita = sGruppoTematico
                            End If
                            ' The check mark follows the current collection, so at most the item
                            ' of RaccoltaPericoli is checked.
                            mnu.Checked = sGruppoTematico = RaccoltaPericoli
                        End If
                    Next
                End If
            End If
            ' Leftover items are taken off the dropdown and their click handler is detached.
            If mRaccoltaPericoli.Values.Count > 0 Then
                For Each mnu As ToolStripMenuItem In mRaccoltaPericoli.Values
                    If buFiltroRaccoltaPericoli.DropDownItems.Contains(mnu) Then
                        buFiltroRaccoltaPericoli.DropDownItems.Remove(mnu)
                        RemoveHandler mnu.Click, AddressOf mnuAllRaccoltePericoli_Click
                        mnu = Nothing
                    End If
                Next
            End If
            mRaccoltaPericoli.Clear()
            ' Reached even when the factory summary returned False; only an exception makes the
            ' result False.
            mReturn = True
        Catch ex As Exception
            mReturn = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return mReturn
    End Function

    ''' <summary>
    ''' Applica il filtro corrente alla griglia dei Pericoli
    ''' </summary>
    Public Function ApplyFilterPericoli() As Boolean
        ' Builds the filter in a fixed order of locale, tab type, collection, then exclusion of
        ' hazards already linked to the selected VR, and applies it only if the whole build
        ' succeeds.
        Dim mReturn As Boolean = False
        Dim sbFilter As New StringBuilder
        Try
            Dim mTab As Object = tabFiltroPer.SelectedTab
            Dim modRel() As relVRPericoloRow = If(SelectedVR Is Nothing, Nothing, SelectedVR.GetrelVRPericoloRows)
            ' IT also accepts rows with a null Localizzazione, and EN accepts only EN. Any other
            ' locale accepts itself or EN; for example, "FR" gives (Localizzazione = 'FR' OR
            ' Localizzazione = 'EN').
            If LocalizzazioneDocumento = "IT" Then
                sbFilter.Append(" (Localizzazione = 'IT' or Localizzazione is null) ")
            ElseIf LocalizzazioneDocumento = "EN" Then
                sbFilter.Append(" (Localizzazione = 'EN' ) ")
            Else
                sbFilter.AppendFormat(" (Localizzazione = '{0}' OR Localizzazione = 'EN' ) ", LocalizzazioneDocumento)
            End If
            ' P0Per shows every CRE row except CAP, while P1Per to P3Per each show one type. Any
            ' other tab adds no state or type condition.
            If mTab Is P0Per Then
                sbFilter.Append(" AND ((Stato = 'CRE') AND (Tipo <> 'CAP')) ")
            ElseIf mTab Is P1Per Then
                sbFilter.Append(" AND ((Stato = 'CRE') AND (Tipo = 'PER')) ")
            ElseIf mTab Is P2Per Then
                sbFilter.Append(" AND ((Stato = 'CRE') AND (Tipo = 'PEV')) ")
            ElseIf mTab Is P3Per Then
                sbFilter.Append(" AND ((Stato = 'CRE') AND (Tipo = 'PES')) ")
            End If
            If Not String.IsNullOrEmpty(RaccoltaPericoli) Then
                ' Single quotes are doubled for the expression literal, so a group named
                ' Dell'operatore becomes 'Dell''operatore'.
                Dim sTitolo As String = If(RaccoltaPericoli.Contains("'"), RaccoltaPericoli.Replace("'", "''"), RaccoltaPericoli)
                sbFilter.AppendFormat(" AND (GruppoTematico = '{0}') ", sTitolo)
            End If
            ' Joins the VR's relVRPericolo rows to non-deleted norPericolo rows and excludes each
            ' matched hazard's GUIDP_norPericoloMaster. With masters g1 and g2 this appends " AND
            ' (  GUID <> 'g1'  AND GUID <> 'g2'  ) ", and links without a matching row add
            ' nothing.
            If Not modRel Is Nothing AndAlso modRel.Length > 0 Then
                Dim sbPericolo As StringBuilder = Nothing
                Try
                    Dim dsSource As cemfuDataSet = CType(DataSourceReference, cemfuDataSet)
                    Dim qPericolo = From rel In modRel
                                    Join per In dsSource.norPericolo.Where(Function(perRow) perRow.RowState <> DataRowState.Deleted) On rel.GUID_norPericolo Equals per.GUID
                                    Select per.GUIDP_norPericoloMaster
                    For Each sGUIDPericolo As Guid In qPericolo
                        If sbPericolo Is Nothing Then
                            sbPericolo = New StringBuilder(String.Format(" GUID <> '{0}' ", sGUIDPericolo.ToString))
                        Else
                            sbPericolo.AppendFormat(" AND GUID <> '{0}' ", sGUIDPericolo.ToString)
                        End If
                    Next
                Catch ex As Exception
                    ' An error here drops only the exclusion part; the rest of the filter is still
                    ' applied.
                    sbPericolo = Nothing
                    BaseApp.Current.GlobalLogger.Append(ex)
                Finally
                    If Not sbPericolo Is Nothing Then
                        sbFilter.AppendFormat(" AND ( {0} ) ", sbPericolo.ToString)
                    End If
                End Try
            End If
            mReturn = True
        Catch ex As Exception
            mReturn = False
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ' On any failure the grid keeps its previous filter, because the new one is assigned
            ' only when mReturn is True.
            If mReturn AndAlso Not sbFilter Is Nothing Then
                grdPericoliRaccolte.BindingSourceFilter = sbFilter.ToString
            End If
        End Try
        Return mReturn
    End Function

    ''' <summary>
    ''' Shows in the selection grid exactly the hazards linked to the selected VR, OR-ing their
    ''' GUID_norPericolo values. Unlike ApplyFilterPericoli, it uses the link GUID rather than the
    ''' master GUID.
    ''' </summary>
    Public Function ApplyFilterSelectedPericoli() As Boolean
        Dim mReturn As Boolean = False
        Dim sbFilter As StringBuilder = Nothing
        Try
            Dim rels() As relVRPericoloRow = If(SelectedVR Is Nothing, Nothing, SelectedVR.GetrelVRPericoloRows)
            If Not rels Is Nothing AndAlso rels.Length > 0 Then
                For Each rel As relVRPericoloRow In rels
                    Dim g As Guid = rel.GUID_norPericolo
                    If sbFilter Is Nothing Then
                        sbFilter = New StringBuilder(String.Format(" GUID = '{0}' ", g.ToString))
                    Else
                        sbFilter.AppendFormat(" OR GUID = '{0}' ", g.ToString)
                    End If
                Next
            Else
                ' With no VR or no links, "GUID IS NULL" leaves only rows with a null GUID able to
                ' match.
                sbFilter = New StringBuilder(" GUID IS NULL ")
            End If
            mReturn = True
        Catch ex As Exception
            mReturn = False
            ' On error the grid is given the same fallback filter instead of keeping a stale list,
            ' and the result is False.
            sbFilter = New StringBuilder(" GUID IS NULL ")
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            If Not sbFilter Is Nothing Then
                grdPericoliSelezione.BindingSourceFilter = sbFilter.ToString
            End If
        End Try
        Return mReturn
    End Function

    ''' <summary>
    ''' Esegue la sincronizzazione del filtro per Categorie Cartello
    ''' </summary>
    Public Function SyncCartelliByRaccolta(ByVal sRaccoltaSelezionata As String) As Boolean
        ' Same flow as SyncPericoliByRaccolta, using norCartelloGruppoView, grdCartelliRaccolte,
        ' the sign load marks and ApplyFilterCartelli.
        Dim mReturn As Boolean = False
        Try
            If Not String.IsNullOrEmpty(sRaccoltaSelezionata) Then
                mReturn = IsSyncRaccoltaCartelli(sRaccoltaSelezionata)
                If Not mReturn Then
                    Using New clWaitCursor()
                        grdCartelliRaccolte.Freeze()
                        Try
                            mReturn = DataObjectFactoryAssistant.Instance(Factory).SyncCartelliByRaccoltaAndLocale(DataSourceInternal, sRaccoltaSelezionata, LocalizzazioneDocumento)
                            If mReturn Then
                                IsSyncRaccoltaCartelli(sRaccoltaSelezionata) = True
                            End If
                        Finally
                            grdCartelliRaccolte.Unfreeze()
                        End Try
                    End Using
                End If
            Else
                ' Empty name loads every named, not yet marked sign group. Individual failures
                ' stay unmarked, and the result is True even when the view is empty.
                If DataSourceInternal.norCartelloGruppoView.Rows.Count > 0 Then
                    Using New clWaitCursor()
                        grdCartelliRaccolte.Freeze()
                        Try
                            For Each gView As norCartelloGruppoViewRow In DataSourceInternal.norCartelloGruppoView.Rows
                                Dim sGruppoTematico As String = If(gView.IsGruppoTematicoNull(), String.Empty, gView.GruppoTematico)
                                If Not String.IsNullOrEmpty(sGruppoTematico) Then
                                    If Not IsSyncRaccoltaCartelli(sGruppoTematico) Then
                                        If DataObjectFactoryAssistant.Instance(Factory).SyncCartelliByRaccoltaAndLocale(DataSourceInternal, sGruppoTematico, LocalizzazioneDocumento) Then
                                            IsSyncRaccoltaCartelli(sGruppoTematico) = True
                                        End If
                                    End If
                                End If
                            Next
                        Finally
                            grdCartelliRaccolte.Unfreeze()
                        End Try
                    End Using
                End If
                mReturn = True
            End If
            ' The sign collection is stored and the filter reapplied only after a successful load;
            ' exceptions are logged and return False.
            If mReturn Then
                RaccoltaCartelli = sRaccoltaSelezionata
                mReturn = ApplyFilterCartelli()
            End If
        Catch ex As Exception
            mReturn = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return mReturn
    End Function

#End Region

#Region " Friend "

#End Region

End Class
