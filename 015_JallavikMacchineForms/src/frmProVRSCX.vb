' This form edits the properties of one schema record from the "docFTVR" table. It edits a linked
' row in the "FascicoloTecnico" table of a cemfuDataSet and an attached marking-process dataset,
' which uProcesso shows. proInit creates the dataset, and eInitExternal loads the norm list.
' eAfterNewItem fills a new row with defaults, and eAfterSync reloads the process dataset. Both
' then call priBindExternalControls. Menu commands from uProcesso go through priEditProcesso and
' priDelProcesso, which replace ProcessoMarcatura, raise IsProcessoMarcaturaModi and report the
' change through sLastParseField, objLastParseValue and OnChangedFieldValue. eBeforeUpdate saves
' the process dataset only when that flag or its pending changes say so.
Imports System.ComponentModel
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.Users
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces

<CALVIVANWindow("docFTVR.SCX.pro", False)>
Public Class frmProVRSCX

    Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiunge le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        '
        Controls.SetChildIndex(panMain, 0)
        ' Child index 0 is the front of the z-order and is laid out last among docked controls, so
        ' panMain is placed after panConsole and panTitolo have taken their space.
        Controls.SetChildIndex(panConsole, 1)
        Controls.SetChildIndex(panTitolo, 2)
        comFTLocale.Tag = Nothing
        '
        ' Inizializzazione della griglia icone
        If Not BaseApp.DesignMode Then
            BaseApp.FixDefaultFont(Controls)
            ' When the locale dataset has no tables, nothing below runs: the combos stay unbound
            ' and grdStats is not moved.
            If BaseApp.Current.LocaleDataSet.Tables.Count > 0 Then
                ' The state list is built with IconStateOver and the type list with IconOnly; both
                ' combos pick their icon through the IconIndex column set below.
                ilStato16 = absIconManager.Current.CreateImageList("StatoSchema", enIconState.IconStateOver, enIconSize.Size16x16, True)
                ilTipo16 = absIconManager.Current.CreateImageList("TipoSchema", enIconState.IconOnly, enIconSize.Size16x16, True)
                comFTStato.ImageList = ilStato16
                comFTTipo.ImageList = ilTipo16
                comGUIDNorma.SetIconLibrary(True)
                '
                bsLocaleStato.DataSource = BaseApp.Current.LocaleDataSet
                bsLocaleStato.DataMember = "StatoSchema"
                comFTStato.DisplayMember = "DS"
                comFTStato.DisplayIconMember = "IconIndex"
                comFTStato.ValueMember = "CI"
                ' DataSource is assigned after the member names, so the combo binds once with
                ' DisplayMember, DisplayIconMember and ValueMember already in place; comFTTipo
                ' below follows the same order.
                comFTStato.DataSource = bsLocaleStato
                '
                bsLocaleTipo.DataSource = BaseApp.Current.LocaleDataSet
                bsLocaleTipo.DataMember = "TipoSchema"
                comFTTipo.DisplayMember = "DS"
                comFTTipo.DisplayIconMember = "IconIndex"
                comFTTipo.ValueMember = "CI"
                comFTTipo.DataSource = bsLocaleTipo
                '
                uProcesso.EmptyMessagePicture = absIconManager.Current.Library(enIconSize.Size32x32).Images(260)
                uProcesso.EmptyMessage = BaseApp.GetString("Nessun Processo di Marcatura CE impostato")
                '
                P2.Controls.Add(grdStats)
                grdStats.Dock = DockStyle.Fill
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates a fresh cemfuDataSet and points bsOggettoEsterno at its FascicoloTecnico table
    ''' before the base initialisation. Later bindings in priBindExternalControls and the norm load
    ''' in priLoadNorme both rely on this dataset already existing.
    ''' </summary>
    Protected Overrides Function proInit() As Boolean

        ConsumerDataSource = New Jallavik.Macchine.Datasets.cemfuDataSet
        '
        With bsOggettoEsterno
            .DataMember = "FascicoloTecnico"
            .DataSource = ConsumerDataSource
        End With
        '
        Return MyBase.proInit

    End Function

#Region " Variabili di modulo "
    Private ilStato16 As ImageList = Nothing
    Private ilTipo16 As ImageList = Nothing
    ''' <summary>
    ''' Cached on first read by AutorizzazioneMinimaRichiesta.
    ''' </summary>
    Private cAutMin As clAutorizzazioneUtente = Nothing
    ''' <summary>
    ''' Backing field of ProcessoMarcatura; Nothing means no process is attached.
    ''' </summary>
    Private dsProcessoMarcatura As DataSet = Nothing
    ''' <summary>
    ''' Explicit modified flag; when True it wins over HasChanges in IsProcessoMarcaturaModi.
    ''' </summary>
    Private boIsProcessoMarcaturaModi As Boolean = False
#End Region

#Region " Overrides "

    ''' <summary>Factory di riferimento.</summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Protected Overrides ReadOnly Property FactoryConfiguration As String
        Get
            Return "cemfu.sqlclient"
        End Get
    End Property

    ''' <summary>Path dei dati.</summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Protected Overrides ReadOnly Property FactoryDataPath As String
        Get
            Return My.Application.Info.DirectoryPath
        End Get
    End Property

    ''' <summary>DataTable dei dati.</summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Protected Overrides ReadOnly Property DataMemberTable As String
        Get
            Return "docFTVR"
        End Get
    End Property

    ''' <summary>CI dello schema corrente</summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides Property CI As String
        Get
            ' The getter returns the text of txtFTTitolo, not MyBase.CI, while the setter writes
            ' to the base; a value set here is therefore not what is read back.
            Return txtFTTitolo.Text
        End Get
        Protected Set(value As String)
            MyBase.CI = value
        End Set
    End Property

#End Region

#Region " Form state "

    Protected Overrides Sub proUpdateTitle()
        Dim sDoc As String = "Proprietà schema {0}"
        ' A new item shows the title with an empty CI; otherwise the current title text is passed
        ' as the format argument.
        Dim sCI As String = If(isNew, String.Empty, CI)
        sDoc = BaseApp.GetStringFormat(sDoc, sCI)
        Me.Text = sDoc
    End Sub

    Protected Overrides Function proERRUnsaved() As Boolean
        Return BaseApp.Current.EventMan.Generate(12350, CI)
    End Function

    Protected Overrides Function proERRValidation(sDettagli As String) As Boolean
        Return BaseApp.Current.EventMan.Generate(12360, sDettagli)
    End Function

    Protected Overrides Function proERRUpdateItem(ex As Exception) As Boolean
        ' Three cases each raise their own event with the CI: no exception, a concurrency conflict
        ' from DBConcurrencyException, and any other exception.
        If ex Is Nothing Then
            Return BaseApp.Current.EventMan.Generate(12345, CI)
        ElseIf TypeOf ex Is DBConcurrencyException Then
            Return BaseApp.Current.EventMan.Generate(12347, ex, CI)
        Else
            Return BaseApp.Current.EventMan.Generate(12346, ex, CI)
        End If
    End Function

    ''' <summary>
    ''' Attaches the uProcesso handlers and grants Admin access when controls are enabled; otherwise
    ''' it detaches them and sets access to Nessuno, so a read-only form ignores tree commands and
    ''' node changes.
    ''' </summary>
    Public Overrides Sub AbilitaControlli()
        '
        If EnableControls Then
            '
            AddHandler uProcesso.ExecuteUICommand, AddressOf uProcesso_ExecuteUICommand
            AddHandler uProcesso.NodesChanged, AddressOf uProcesso_NodesChanged
            uProcesso.AccessType = enTipoAccesso.Admin
        Else
            '
            RemoveHandler uProcesso.ExecuteUICommand, AddressOf uProcesso_ExecuteUICommand
            RemoveHandler uProcesso.NodesChanged, AddressOf uProcesso_NodesChanged
            uProcesso.AccessType = enTipoAccesso.Nessuno
        End If
        '
    End Sub

#End Region

#Region " Processo di verifica macchina marcatura "

    ''' <summary>Authorization piu' alta per accesso dati</summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta() As clAutorizzazioneUtente
        Get
            ' The authorization is looked up once per form instance and reused afterwards.
            If cAutMin Is Nothing Then
                ' EDIT della maschera (per la modifica della licenza)
                cAutMin = clUtente.LibreriaAutorizzazioni(14905)
            End If
            Return cAutMin
        End Get
    End Property

    ''' <summary>Dataset schede</summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ProcessoMarcatura() As DataSet
        Get
            Return dsProcessoMarcatura
        End Get
        Protected Set(ByVal value As DataSet)
            '
            ' Se null resetta la proprietà
            If value Is Nothing Then
                ' LoadTable without arguments clears the tree before the reference is dropped.
                uProcesso.LoadTable()
                dsProcessoMarcatura = Nothing
                Return
            End If
            '
            ' Assegna
            If value IsNot dsProcessoMarcatura Then
                Try
                    Dim tb As DataTable = Nothing
                    Dim strFilter As String = String.Empty
                    ' The RegMac2023 table is preferred when both tables exist. If neither exists,
                    ' tb stays Nothing with an empty filter, and that pair is still passed to
                    ' LoadTable and the dataset is stored.
                    If value.Tables.Contains("TipoSchemaProcessoRegMac2023") Then
                        tb = value.Tables("TipoSchemaProcessoRegMac2023")
                        strFilter = " flVisible = True "
                    ElseIf value.Tables.Contains("TipoSchemaProcesso") Then
                        tb = value.Tables("TipoSchemaProcesso")
                        strFilter = " flVisible = True "
                    End If
                    uProcesso.LoadTable(tb, strFilter)
                    ' The dataset is stored only after LoadTable succeeds; on an exception it is
                    ' only logged and the previous dataset stays. priEditProcesso detects this by
                    ' comparing references.
                    dsProcessoMarcatura = value
                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try
            End If
            '
        End Set
    End Property

    ''' <summary>Indica se è stato modificato il ciclo di verifica</summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property IsProcessoMarcaturaModi As Boolean
        Get
            ' The explicit flag counts when True; otherwise the dataset's pending changes decide.
            ' For example, right after eAfterSync calls AcceptChanges both are False, and an edit
            ' in the tree that modifies rows makes HasChanges, and so this property, True.
            If ProcessoMarcatura Is Nothing Then
                Return boIsProcessoMarcaturaModi
            Else
                If Not boIsProcessoMarcaturaModi Then
                    Return ProcessoMarcatura.HasChanges()
                Else
                    Return boIsProcessoMarcaturaModi
                End If
            End If
        End Get
        Protected Set(ByVal value As Boolean)
            boIsProcessoMarcaturaModi = value
        End Set
    End Property

    ''' <summary>Modifica proprietà dello schema processo</summary>
    Private Function priEditProcesso() As Boolean
        ' With both arguments empty, the parameterless default load is chosen.
        Return priEditProcesso(String.Empty, String.Empty)
    End Function

    ''' <summary>Modifica proprietà dello schema processo</summary>
    Private Function priEditProcesso(ByVal sFilter As String) As Boolean
        ' An empty table name with a filter selects the filter-only load overload.
        Return priEditProcesso(String.Empty, sFilter)
    End Function

    ''' <summary>Modifica proprietà dello schema processo</summary>
    Private Function priEditProcesso(ByVal sTableName As String, sFilter As String) As Boolean
        Dim boRetVal As Boolean = False
        Try
            Dim dt As DataTable = Nothing
            ' 
            ' MODIFY (1)
            If String.IsNullOrEmpty(sTableName) AndAlso String.IsNullOrEmpty(sFilter) Then
                dt = uProcesso.LoadTipoSchemaProcessoDefault()
            ElseIf String.IsNullOrEmpty(sTableName) Then
                dt = uProcesso.LoadTipoSchemaProcessoDefault(sFilter)
            Else
                dt = uProcesso.LoadTipoSchemaProcessoDefault(sTableName, sFilter)
            End If
            '
            If dt Is Nothing Then
                ' A Nothing table is handled as removing the process. The result is the negation
                ' of priDelProcesso, so a successful removal returns False and the command handler
                ' then calls EventMan.Display.
                boRetVal = Not priDelProcesso()
            Else
                ' MODIFY (2)
                Dim dsLocal As New DataSet
                ' Tables.Add throws when dt already belongs to another DataSet; that exception is
                ' caught below and gives False.
                dsLocal.Tables.Add(dt)
                ProcessoMarcatura = dsLocal
                ' The setter swallows its own exceptions, so the reference check is the only way
                ' to tell that loading into uProcesso failed.
                If ProcessoMarcatura IsNot dsLocal Then Return False
                '
                boRetVal = True
                ' Field "FT" with the new dataset as its value is reported to the base through
                ' OnChangedFieldValue; priDelProcesso and uProcesso_NodesChanged use the same
                ' three steps.
                sLastParseField = "FT"
                objLastParseValue = dsLocal
                ' Set explicitly so eBeforeUpdate saves the new dataset even if it has no pending
                ' row changes.
                IsProcessoMarcaturaModi = True
                OnChangedFieldValue()
                '
            End If
            ' 
        Catch ex As Exception
            boRetVal = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        '
        Return boRetVal
        '
    End Function

    ''' <summary>Elimina scheda per ciclo di verifica</summary>
    Private Function priDelProcesso() As Boolean
        '
        Dim boRetVal As Boolean = False
        Try
            '
            ProcessoMarcatura = Nothing
            boRetVal = True
            sLastParseField = "FT"
            objLastParseValue = Nothing
            ' The flag makes eBeforeUpdate call the save with ProcessoMarcatura equal to Nothing.
            IsProcessoMarcaturaModi = True
            OnChangedFieldValue()
            ' 
        Catch ex As Exception
            boRetVal = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        '
        Return boRetVal
        '
    End Function

#End Region

#Region " Overrides (form) "

    ''' <summary>
    ''' Fills the "Norma" table of ConsumerDataSource with the GetNorme command and binds
    ''' comGUIDNorma to it through bsNorma. It needs the dataset from proInit and runs from
    ''' eInitExternal. Failures are logged and give False.
    ''' </summary>
    Private Function priLoadNorme() As Boolean
        '
        Dim boRetVal As Boolean = False
        Try
            ' Carica l'elenco delle norme
            Dim factoryObj As IDataObject(Of DataSet) = Me.factory.Create(Of DataSet)("Norma")
            ' The command is disposed as soon as Fill returns.
            Using cmd As New DataObjectCommand("GetNorme", Nothing, "Norma", "Statistiche")
                factoryObj.Fill(ConsumerDataSource, cmd)
            End Using
            ' Ordina il datatable delle norme
            With bsNorma
                .DataMember = "Norma"
                .DataSource = ConsumerDataSource
                ' Sorted by SYS descending, then Tipo, CI and Localizzazione ascending.
                .Sort = " SYS DESC, Tipo ASC, CI ASC, Localizzazione ASC "
            End With
            ' Assegna la datasource della GUID della norma
            comGUIDNorma.LocaleImageList = absIconManager.Current.LibraryLocale(enIconSize.Size16x16)
            comGUIDNorma.LocaleColumnName = "Localizzazione"
            comGUIDNorma.LocaleCompatibility = "BaseApp"
            comGUIDNorma.DisplayMember = "CI"
            comGUIDNorma.ValueMember = "GUID"
            ' DataSource is set last, after the locale settings and member names.
            comGUIDNorma.DataSource = bsNorma
            boRetVal = True
            '
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            boRetVal = False
        End Try
        '
        Return boRetVal
        '
    End Function

    ''' <summary>
    ''' comFTLocale gets its filter, sort and compatibility before Init, and is bound to
    ''' Localizzazione only when Init returns True. The other controls are always bound. Both
    ''' eAfterNewItem and eAfterSync call this after the current row is ready.
    ''' </summary>
    Private Sub priBindExternalControls()
        '
        comFTLocale.Filter = " flEnabled = True "
        comFTLocale.Sort = " OrderEU ASC "
        comFTLocale.Compatibility = "Norma"
        comFTLocale.ShowDSExtendedValue = True
        If comFTLocale.Init Then
            proBindControl(comFTLocale, "Localizzazione", bsOggettoEsterno)
        End If
        proBindControl(txtFTTitolo, "Titolo", bsOggettoEsterno)
        proBindControl(txtFTCI, "CI", bsOggettoEsterno)
        proBindControl(comFTStato, "Stato", bsOggettoEsterno)
        proBindControl(comFTTipo, "Tipo", bsOggettoEsterno)
        proBindControl(txtFTDS, "DS", bsOggettoEsterno)
        '
    End Sub

    ''' <summary>Visualizzazione delle icone</summary>
    Private Sub priViewIcon()
        '
        Dim csIDStato As String = If(comFTStato.SelectedValue Is Nothing, "ZZZ", comFTStato.SelectedValue.ToString.ToUpperInvariant)
        Dim csIDTipo As String = If(comFTTipo.SelectedValue Is Nothing, "SC2", comFTTipo.SelectedValue.ToString.ToUpperInvariant)
        Dim key As String = String.Format("FTVR{0}{1}", csIDTipo, csIDStato)
        Dim img As Image = absIconManager.Current.Library(enIconSize.Size24x24).Images(key)
        ' When no image has that key, picIco keeps its current picture.
        If img IsNot Nothing Then picIco.BackgroundImage = img
        '
    End Sub

    ''' <summary>
    ''' Preselects the norm with the Direttiva GUID and writes it to the new row, clears any
    ''' process, adds the external row with default values and binds the controls. comFTStato is
    ''' disabled, so a new schema keeps the state "CRE".
    ''' </summary>
    Private Sub frmProVRSCX_eAfterNewItem(sender As Object, e As Jallavik.DataObjects.Library.Events.FactoryConsumerCancelEventArgs) Handles Me.eAfterNewItem
        '
        ' GUID direttiva
        Dim nRow As Integer = bsNorma.Find("GUID", BaseApp.Current.GlobalGUID("Direttiva"))
        ' When no norm has that GUID, GUID_Norma stays unset and the GUID_NORMA check in
        ' eValidateFieldValue reports it as empty.
        If nRow >= 0 Then
            bsNorma.Position = nRow
            e.RowNew.Item("GUID_Norma") = BaseApp.Current.GlobalGUID("Direttiva")
        End If
        ProcessoMarcatura = Nothing
        ' Inizializzazione
        bsOggettoEsterno.AddNew()
        With CType(bsOggettoEsterno.Current, DataRowView)
            .Item("GUID") = GUID
            .Item("Tipo") = "SC2"
            .Item("Stato") = "CRE"
            .Item("NodoSX") = 0
            .Item("NodoDX") = 0
            ' Localizzazione is the application locale in upper case, or "IT" when that locale is
            ' empty.
            If String.IsNullOrEmpty(BaseApp.Localisation) Then
                .Item("Localizzazione") = "IT"
            Else
                .Item("Localizzazione") = BaseApp.Localisation.ToUpperInvariant
            End If
        End With
        priBindExternalControls()
        ' Abilita disabilita
        comFTStato.Enabled = False
        '
    End Sub

    Private Sub frmProVRSCX_eAfterSync(sender As Object, e As Jallavik.DataObjects.Library.Events.FactoryConsumerCancelEventArgs) Handles Me.eAfterSync
        '
        Dim dsCEMFU As Jallavik.Macchine.Datasets.cemfuDataSet = CType(ConsumerDataSource, Jallavik.Macchine.Datasets.cemfuDataSet)
        ' Loads the process dataset for this GUID; AcceptChanges clears its pending changes so
        ' that HasChanges starts False.
        Dim dt As DataSet = Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance(factory).SyncSchemaProcessoMarcatura(dsCEMFU, GUID, False)
        If dt IsNot Nothing Then dt.AcceptChanges()
        ProcessoMarcatura = dt
        ' 
        Me.priBindExternalControls()
        '
    End Sub

    ''' <summary>
    ''' EndEdit pushes pending control edits into the FascicoloTecnico row before saving. The
    ''' process is then saved only when it is marked modified and the update is not already
    ''' cancelled, and a failed save cancels the update.
    ''' </summary>
    Private Sub frmProVRSCX_eBeforeUpdate(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.eBeforeUpdate
        '
        bsOggettoEsterno.EndEdit()
        If IsProcessoMarcaturaModi And (Not e.Cancel) Then
            Dim dsCEMFU As Jallavik.Macchine.Datasets.cemfuDataSet = CType(ConsumerDataSource, Jallavik.Macchine.Datasets.cemfuDataSet)
            If Not Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance(factory).SaveSchemaProcessoMarcatura(dsCEMFU, GUID, ProcessoMarcatura) Then
                e.Cancel = True
            End If
        End If
        '
    End Sub

    Private Sub frmProVRSCX_eSync(sender As Object, e As Jallavik.DataObjects.Library.Events.FactoryConsumerOperationEventArgs) Handles Me.eSync
        ' The FascicoloTecnico child table is added to both sync and update commands, so the
        ' external row is loaded and saved with the docFTVR record.
        e.Command.ChildTables.Add("FascicoloTecnico")
    End Sub

    Private Sub frmProVRSCX_eUpdate(sender As Object, e As Jallavik.DataObjects.Library.Events.FactoryConsumerOperationEventArgs) Handles Me.eUpdate
        e.Command.ChildTables.Add("FascicoloTecnico")
    End Sub

    Private Sub frmProVRSCX_eInitExternal(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.eInitExternal
        ' The result of priLoadNorme is ignored here; the init is never cancelled.
        priLoadNorme()
    End Sub

    Private Sub frmProVRSCX_eValidateFieldValue(sender As Object, e As FieldValueCancelEventArgs) Handles Me.eValidateFieldValue
        '
        Dim objEventMan As clEvent = BaseApp.Current.EventMan
        '
        Select Case e.Field.ToUpperInvariant
            ' Titolo, Stato, Tipo and GUID_Norma are required: Nothing, an empty string or only
            ' spaces (such as "  ", which trims to empty) is reported as a null value. All other
            ' fields pass unchecked.
            Case "TITOLO", "STATO", "TIPO"
                e.ErrorMessage = objEventMan.ValidateField((e.Value Is Nothing) OrElse String.IsNullOrEmpty(e.Value.ToString.Trim), Me.DataMemberTable, e.Field, enFieldErrorType.NullValue)
            Case "GUID_NORMA"
                e.ErrorMessage = objEventMan.ValidateField((e.Value Is Nothing) OrElse String.IsNullOrEmpty(e.Value.ToString.Trim), Me.DataMemberTable, e.Field, enFieldErrorType.NullValue)
            Case Else
                '
        End Select
        objEventMan = Nothing
        '
    End Sub

#End Region

#Region " Form Events "

    Private Sub T1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles T1.SelectedIndexChanged
        '
        Dim varStr As String = BaseApp.GetString("Proprietà dello schema") & " " & Environment.NewLine
        ' The header line is always shown; indexes 0 to 2 add a localized description, and any
        ' other index leaves only the header.
        Select Case T1.SelectedIndex
            Case 0
                varStr &= BaseApp.GetString("Scheda ""Generale"": tipo e descrizione dello schema di valutazione.")
            Case 1
                varStr &= BaseApp.GetString("Scheda ""Processo di Marcatura CE"": determina il metodo di valutazione dei rischi e il processo di Marcatura CE da seguire.")
            Case 2
                varStr &= BaseApp.GetString("Scheda ""Statistiche"": varie statistiche di utilizzo.")
            Case Else
                'Nessuna scheda
        End Select
        labJunk.Text = varStr
        '
    End Sub

    Private Sub comFTStato_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comFTStato.SelectedIndexChanged
        priViewIcon()
    End Sub

    Private Sub comFTTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comFTTipo.SelectedIndexChanged
        priViewIcon()
    End Sub

    ''' <summary>
    ''' Only commands not yet handled are processed. Recognised commands stay marked as handled, and
    ''' a False result shows the pending events. Names starting with "mnuAdd" are marked handled
    ''' with no action, while unknown names are marked unhandled again.
    ''' </summary>
    Private Sub uProcesso_ExecuteUICommand(sender As Object, e As Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs)
        '
        If Not e.Managed Then
            Dim boRetVal As Boolean = True
            ' Avvenuta gestione del comando
            e.Managed = True
            ' Names are matched by prefix, so suffixed variants match too; e.Value, when present,
            ' is passed on as the filter. The Reg command loads from the
            ' TipoSchemaProcessoRegMac2023 table.
            If e.Name.StartsWith("mnuToolLoadTipoSchemaProcessoDefaultDir") Then
                boRetVal = If(e.Value Is Nothing, priEditProcesso(), priEditProcesso(e.Value.ToString))
            ElseIf e.Name.StartsWith("mnuToolLoadTipoSchemaProcessoDefaultReg") Then
                boRetVal = If(e.Value Is Nothing, priEditProcesso("TipoSchemaProcessoRegMac2023", String.Empty), priEditProcesso("TipoSchemaProcessoRegMac2023", e.Value.ToString))
            ElseIf e.Name.StartsWith("mnuToolRemoveTipoSchema") Then
                boRetVal = priDelProcesso()
            ElseIf e.Name.StartsWith("mnuAdd") Then
            Else
                ' Non gestisce il comando
                e.Managed = False
            End If
            '
            If Not boRetVal Then BaseApp.Current.EventMan.Display()
            '
        End If
        '
    End Sub

    ''' <summary>
    ''' Edits in the tree are reported as field "FT", with the event arguments as the value; the
    ''' explicit flag is not set, so IsProcessoMarcaturaModi then depends on HasChanges.
    ''' </summary>
    Private Sub uProcesso_NodesChanged(sender As Object, e As Aga.Controls.Tree.TreeModelEventArgs)
        sLastParseField = "FT"
        objLastParseValue = e
        OnChangedFieldValue()
    End Sub

    Private Sub buGUIDNormaNull_Click(sender As Object, e As EventArgs) Handles buGUIDNormaNull.Click
        ' Clears the norm selection in the binding source and in the combo.
        bsNorma.Position = -1
        comGUIDNorma.SelectedIndex = -1
    End Sub

#End Region

End Class
