' A dialog for linking standards (rows of the Norma table) to one machine, where ticking a grid
' row writes straight into relMacchinaNorma of the injected dataset. The caller sets DataSource
' and MacchinaGUID, and optionally SelezioneIniziale as ";"-separated CI codes, before the form
' loads. On Load, priInit pre-ticks those codes through SetSelezioneIniziale, binds the grid to
' Norma and applies the tab filter from GetFilter. The grid reads each tick from
' CheckStateGetting, which looks up the link row, and writes it through CheckStatePutting, which
' calls priToggleNorma to add or delete that row. OK and Cancel both build SelezioneRitorno from
' the linked CI codes plus the unmatched codes kept in sbScarti; Cancel always rolls back
' relMacchinaNorma, and OK does so only when flDiscardChanges is set.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.List.Events
Imports Jallavik.Macchine.Datasets
Imports System.ComponentModel


''' <summary>
''' Form di selezione e modifica {RelMacchinaNorma]
''' </summary>
''' <remarks></remarks>
Public Class frmToolNorme
    Inherits Form
    Implements IAppWinStyle

#Region " Const "

    ''' <summary>
    ''' Separator added before every item after the first, so joining "A" and then "B" gives "A; B".
    ''' </summary>
    Private Const MASK As String = "; {0}"

#End Region

#Region " Property "

    ''' <summary>
    ''' Punto di accesso del datasource. N.B. va iniettato un comodo, comunque deve contenere
    ''' almeno le tabelle [Norma], [CKL], [relCKL_Norma], [relMacchinaNorma]
    ''' E' la via del comodo, poi si laverà lo stemma :-)
    ''' </summary>
    ''' <remarks></remarks>
    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DataSource() As cemfuDataSet
        Get
            Return dsDataSource
        End Get
        Set(value As cemfuDataSet)
            dsDataSource = value
        End Set
    End Property
    ''' <summary>
    ''' Must be set before Load, or priInit gives up and the grid stays disabled; every lookup in
    ''' the form reads through it.
    ''' </summary>
    Private dsDataSource As cemfuDataSet = Nothing

    ''' <summary>
    ''' Identificativo unico della macchina
    ''' </summary>
    ''' <remarks></remarks>
    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property MacchinaGUID() As System.Guid
        Get
            Return gMacchinaGUID
        End Get
        Set(value As System.Guid)
            gMacchinaGUID = value
        End Set
    End Property
    ''' <summary>
    ''' Guid.Empty counts as not set: priInit refuses to initialise while it holds that value.
    ''' </summary>
    Private gMacchinaGUID As System.Guid = Guid.Empty

    ''' <summary>
    ''' Lista "Ix" delle normative selezionate , separate da ";"
    ''' </summary>
    ''' <remarks></remarks>
    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelezioneIniziale() As String
        Get
            Return sSelezioneIniziale
        End Get
        Set(value As String)
            sSelezioneIniziale = value
        End Set
    End Property
    ''' <summary>
    ''' Read only once, by priInit during Load, so a change made after the form has loaded is not
    ''' applied.
    ''' </summary>
    Private sSelezioneIniziale As String = String.Empty

    ''' <summary>
    ''' Lista "Ix" delle (nuove) normative selezionate
    ''' </summary>
    ''' <remarks></remarks>
    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelezioneRitorno() As String
        Get
            Return sSelezioneRitorno
        End Get
        Protected Set(value As String)
            sSelezioneRitorno = value
        End Set
    End Property
    ''' <summary>
    ''' Set only by the OK and Cancel handlers, so it stays empty if initialisation failed and those
    ''' handlers were never attached.
    ''' </summary>
    Private sSelezioneRitorno As String = String.Empty

    ''' <summary>
    ''' Segnala se effettuere un roll-back dopo premuto OK
    ''' </summary>
    ''' <remarks></remarks>
    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property flDiscardChanges() As Boolean
        Get
            Return boDiscardChanges
        End Get
        Set(value As Boolean)
            boDiscardChanges = value
        End Set
    End Property
    ''' <summary>
    ''' When True, OK still builds SelezioneRitorno from the edited links and only then rolls them
    ''' back, so the caller gets the selection while the dataset keeps none of the edits.
    ''' </summary>
    Private boDiscardChanges As Boolean = False

#End Region

#Region " Private "

    ''' <summary>
    ''' CI codes from the initial selection that match no Norma row; they are kept so they come back
    ''' in the returned list instead of being lost. SetSelezioneIniziale resets this to Nothing on
    ''' every call.
    ''' </summary>
    Private sbScarti As Text.StringBuilder = Nothing
    ''' <summary>
    ''' Becomes True only after the grid layout loaded and the grid was bound; this prevents a
    ''' second initialisation.
    ''' </summary>
    Private boInit As Boolean = False

    ''' <summary>
    ''' Applica un filtro in base alla tab-pagina selezionata
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetFilter() As String
        Return GetFilter(TabFiltro.SelectedTab)
    End Function

    ''' <summary>
    ''' Applica un filtro in base alla tab-pagina selezionata
    ''' </summary>
    ''' <param name="page"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetFilter(page As Framework.UI.Tabs.TabStripButton) As String
        Dim sFilter As String
        ' Every branch keeps only non-system rows (SYS 0 or NULL). P2 keeps types starting with
        ' "TE", which leaves out CKL as well. P3 keeps the other types except CKL, and P1 or any
        ' other tab removes only CKL.
        Select Case page.Name
            Case P1.Name ' TUTTE / MODIFICABILI
                sFilter = " ( Tipo <> 'CKL' ) AND ( ( SYS = 0 ) OR ( SYS IS NULL ) ) "
            Case P2.Name ' SOLO TESTI
                sFilter = " ( ( SYS = 0 ) OR ( SYS IS NULL ) ) AND ( TIPO LIKE 'TE%' ) "
            Case P3.Name ' SOLO CODICI
                sFilter = " ( ( SYS = 0 ) OR ( SYS IS NULL ) ) AND ( TIPO NOT LIKE 'TE%' ) AND ( TIPO <> 'CKL' ) "
            Case Else ' TUTTE
                sFilter = " ( Tipo <> 'CKL' ) AND ( ( SYS = 0 ) OR ( SYS IS NULL ) ) "
        End Select
        Return sFilter
    End Function

    ''' <summary>
    ''' Ritorna (Agg, Del)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSelezioneRitorno() As String
        Dim sbRet As Text.StringBuilder = Nothing, sOut As String
        ' Selecting only Unchanged and Added rows skips the link rows that unticking has marked
        ' Deleted.
        Dim oRows() As cemfuDataSet.relMacchinaNormaRow = _
            DataSource.relMacchinaNorma.Select(String.Format(" GUIDP_Macchina = '{0}' ", MacchinaGUID.ToString), String.Empty, DataViewRowState.Unchanged Or DataViewRowState.Added)
        If Not (oRows Is Nothing) AndAlso (oRows.Length > 0) Then
            For Each oRow As cemfuDataSet.relMacchinaNormaRow In oRows
                ' A link whose standard is missing from Norma, or whose CI is null or blank, adds
                ' nothing to the result.
                Dim oNorma As cemfuDataSet.NormaRow = DataSource.Norma.FindByGUID(oRow.GUID_Norma)
                If Not (oNorma Is Nothing) Then
                    sOut = If(oNorma.IsCINull, String.Empty, oNorma.CI.Trim)
                    If (Not String.IsNullOrEmpty(sOut)) Then
                        If (sbRet Is Nothing) Then
                            sbRet = New System.Text.StringBuilder(sOut)
                        Else
                            sbRet.AppendFormat(MASK, sOut)
                        End If
                    End If
                End If
            Next
        End If
        ' Unmatched codes go after the linked ones: linked "A" and "B" with sbScarti "X; Y" give
        ' "A; B; X; Y".
        If Not (sbScarti Is Nothing) Then
            If (sbRet Is Nothing) Then
                sbRet = sbScarti
            Else
                sbRet.AppendFormat(MASK, sbScarti.ToString)
            End If
        End If
        If Not (sbRet Is Nothing) Then Return sbRet.ToString
        Return String.Empty
    End Function

    ''' <summary>
    ''' Segna le norme preinserite nella griglia
    ''' </summary>
    ''' <param name="sSelezione"></param>
    ''' <remarks></remarks>
    Public Sub SetSelezioneIniziale(sSelezione As String)
        Try
            Dim sTest As String
            sbScarti = Nothing
            If Not (String.IsNullOrEmpty(sSelezione)) Then
                ' Empty pieces are dropped and each code is trimmed, so " A ; ;B" yields "A" and
                ' "B".
                For Each sKey As String In sSelezione.Split(New String() {";"}, StringSplitOptions.RemoveEmptyEntries)
                    sKey = sKey.Trim
                    If Not (String.IsNullOrEmpty(sKey)) Then
                        ' Doubling the quote escapes it inside the DataTable expression: the code
                        ' O'X becomes CI = 'O''X'.
                        sTest = String.Format(" CI = '{0}' ", sKey.Replace("'", "''"))
                        ' Every Norma row with this CI gets ticked; a code with no match goes into
                        ' sbScarti instead.
                        Dim oRows() As cemfuDataSet.NormaRow = DataSource.Norma.Select(sTest)
                        If (oRows IsNot Nothing) AndAlso (oRows.Length > 0) Then
                            For Each oRow As cemfuDataSet.NormaRow In oRows
                                priToggleNorma(oRow.GUID, True)
                            Next
                        Else
                            ' Il CI non esiste???
                            If (sbScarti Is Nothing) Then
                                sbScarti = New System.Text.StringBuilder(sKey)
                            Else
                                sbScarti.AppendFormat(MASK, sKey)
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' Errors are logged and swallowed, and any ticks applied before the exception stay in
            ' the dataset.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Preinserimenti dati
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function priInit() As Boolean
        Try
            ' All three conditions must hold; otherwise the method returns the current boInit,
            ' which is False on the first call.
            If (MacchinaGUID <> System.Guid.Empty) _
                    AndAlso (Not (DataSource Is Nothing)) _
                    AndAlso (Not boInit) Then
                ' Pre-ticking runs before the grid is bound, so the grid's first CheckStateGetting
                ' calls already find the link rows it created.
                SetSelezioneIniziale(SelezioneIniziale)
                ' Preinserimento colonne
                grdNorme.ColumnCheckVisible = True
                grdNorme.ColumnRadioVisible = False
                grdNorme.ColumnIconVisible = True
                ' The grid is bound and boInit set only if the "NORMA.TOOL" layout loads;
                ' otherwise Load disables the grid.
                If (grdNorme.LoadLayout("NORMA.TOOL", True)) Then
                    grdNorme.SetDataSource(DataSource, "Norma")
                    grdNorme.BindingSourceFilter = GetFilter()
                    boInit = True
                End If
                ' priToggleNorma enables OK on every tick, so OK is disabled again here, after
                ' pre-ticking, and only a user change turns it back on.
                buOk.Enabled = False
            End If
        Catch ex As Exception
            ' Any exception counts as a failed initialisation, and Load then disables the grid and
            ' OK.
            boInit = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boInit
    End Function

    ''' <summary>
    ''' Elabora la selezione/deselezione normativa sui dati
    ''' </summary>
    ''' <param name="gGUIDNorma"></param>
    ''' <param name="boCheck"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function priToggleNorma(gGUIDNorma As System.Guid, boCheck As Boolean) As Boolean
        ' Returns True whenever no exception occurs; a Guid.Empty argument changes nothing but
        ' still returns True and enables OK.
        Dim flRet As Boolean = False
        Try
            If (gGUIDNorma <> System.Guid.Empty) Then
                With DataSource.relMacchinaNorma
                    ' The lookup uses the machine and standard pair, so ticking an already linked
                    ' standard adds no second row.
                    Dim oRow As cemfuDataSet.relMacchinaNormaRow = .FindByGUIDP_MacchinaGUID_Norma(MacchinaGUID, gGUIDNorma)
                    Dim boFound As Boolean = Not (oRow Is Nothing)
                    ' Delete removes an Added row outright and marks an Unchanged row as Deleted,
                    ' which RejectChanges can later restore.
                    If (boCheck) Then
                        ' Spunta => Devo agg.re se non esiste
                        If Not (boFound) Then
                            oRow = .NewrelMacchinaNormaRow
                            oRow.GUIDP_Macchina = MacchinaGUID
                            oRow.GUID_Norma = gGUIDNorma
                            .AddrelMacchinaNormaRow(oRow)
                        End If
                    Else
                        ' Sbuca => Devo cancellare se esiste
                        If (boFound) Then oRow.Delete()
                    End If
                End With
            End If
            flRet = True
            ' The first successful tick or untick lets the user confirm.
            If Not buOk.Enabled Then buOk.Enabled = True
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return flRet
    End Function

#End Region

#Region " Event Listeners "

    ''' <summary>
    ''' Load form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmToolNorme_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' The button handlers are attached only after a successful initialisation, so OK and
        ' Cancel never read a DataSource or MacchinaGUID that was not set.
        If Not (priInit()) Then
            grdNorme.Enabled = False
            buOk.Enabled = False
        Else
            AddHandler buOk.Click, New EventHandler(AddressOf buOk_Click)
            AddHandler buCancel.Click, New EventHandler(AddressOf buCancel_Click)
            grdNorme.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Conferma le eventuali modifiche.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub buOk_Click(sender As System.Object, e As System.EventArgs)
        ' The result is built before any rollback, so it reflects the user's ticks even when
        ' flDiscardChanges then discards them.
        SelezioneRitorno = GetSelezioneRitorno()
        ' HasChanges checks the whole dataset, but RejectChanges undoes every pending change in
        ' relMacchinaNorma, including changes made before this dialog opened.
        If flDiscardChanges AndAlso DataSource.HasChanges Then DataSource.relMacchinaNorma.RejectChanges()
    End Sub

    ''' <summary>
    ''' Annulla e CHIUDE senza confermare qualsiasi eventuale modifica: [RollBack]
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub buCancel_Click(sender As System.Object, e As System.EventArgs)
        ' The rollback runs first, so the returned list shows the links as they were before the
        ' pending edits, plus the unmatched codes.
        If DataSource.HasChanges Then DataSource.relMacchinaNorma.RejectChanges()
        SelezioneRitorno = GetSelezioneRitorno()
    End Sub

    ''' <summary>
    ''' Cambio di filtro dati
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TabFiltro_SelectedTabChanged(sender As Object, e As Framework.UI.Tabs.SelectedTabChangedEventArgs) Handles TabFiltro.SelectedTabChanged
        ' Re-filters the already bound grid to match the newly selected tab.
        grdNorme.BindingSourceFilter = GetFilter()
    End Sub

    ''' <summary>
    ''' Determina lo stato della checkbox
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grdNorme_CheckStateGetting(sender As Object, e As DataListViewCheckStateCancelEventArgs) Handles grdNorme.CheckStateGetting
        ' The tick is not stored in the grid; it is worked out on each request from whether a link
        ' row exists for this machine and standard.
        If (Not (e.RowObject Is Nothing)) AndAlso TypeOf (e.RowObject) Is System.Data.DataRowView Then
            Dim oRowView As System.Data.DataRowView = DirectCast(e.RowObject, System.Data.DataRowView)
            Dim gGUIDNorma As System.Guid = CType(oRowView.Row("GUID"), System.Guid)
            Dim oRow As cemfuDataSet.relMacchinaNormaRow = DataSource.relMacchinaNorma.FindByGUIDP_MacchinaGUID_Norma(Me.MacchinaGUID, gGUIDNorma)
            Dim boLink As Boolean = Not (oRow Is Nothing)
            e.CheckValue = If(boLink, CheckState.Checked, CheckState.Unchecked)
        End If
    End Sub

    ''' <summary>
    ''' Elabora la checkbox
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grdNorme_CheckStatePutting(sender As Object, e As DataListViewCheckStateCancelEventArgs) Handles grdNorme.CheckStatePutting
        ' A third, indeterminate state has no meaning for a link, so it is treated as an untick.
        If (e.CheckValue = CheckState.Indeterminate) Then
            e.CheckValue = CheckState.Unchecked
        End If
        If (Not (e.RowObject Is Nothing)) AndAlso TypeOf (e.RowObject) Is System.Data.DataRowView Then
            Dim oRowView As System.Data.DataRowView = DirectCast(e.RowObject, System.Data.DataRowView)
            Dim gGUIDNorma As System.Guid = CType(oRowView.Row("GUID"), System.Guid)
            Select Case e.CheckValue
                Case CheckState.Checked
                    ' If the data change fails, the tick shown is reverted so the grid matches the
                    ' dataset.
                    If Not (priToggleNorma(gGUIDNorma, True)) Then e.CheckValue = CheckState.Unchecked
                Case CheckState.Unchecked
                    If Not (priToggleNorma(gGUIDNorma, False)) Then e.CheckValue = CheckState.Checked
            End Select
        End If
    End Sub

#End Region

#Region " Construction "

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

        If Not (BaseApp.DesignMode) Then
            ' Theming, the icon list and the font fix are skipped in design mode.
            If (Not (BaseApp.Current.ThemeMan Is Nothing)) Then
                BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            End If
            ' Imposta ImageList
            grdNorme.SmallImageList = Framework.UI.Icons.absIconManager.Current.Library(Framework.UI.Icons.enIconSize.Size16x16)
            grdNorme.AllowWordWrap = False

            BaseApp.FixDefaultFont(Me.Controls)
        End If

    End Sub

#End Region

#Region " Implements IAppWinStyle "

    Public ReadOnly Property TitleControls() As Control() Implements Framework.App.IAppWinStyle.TitleControls
        Get
            ' Exposes the title panel as the title area used by IAppWinStyle.
            Return New Control() {panTitolo}
        End Get
    End Property

#End Region

End Class
