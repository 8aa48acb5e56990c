' Edits one DC document row of the docFTDC table and the FascicoloTecnico row it belongs to, with
' a read-only RTF preview and report settings. Init creates the typed dataset and the
' FascicoloTecnico binding source. On sync, eSync asks for extra child tables. eAfterSync then
' finds the docFTDC row by Parameters.ObjectGUID and stores its parent in SelectedDocument, which
' snapshots CI, localisation and revision. It also configures the layout for the row's norm in
' priImpostaDirettiva, pushes data to the view and renders the preview. On update, eBeforeUpdate
' commits edits and pulls view data back, and eAfterUpdate compares the snapshots with the row to
' decide whether the FascicoloTecnico tree node must reload. The authorisation properties raise DC
' rights to Tutto through the company, project or object GUID, and AbilitaControlli enables the
' editors when any of those grants Tutto.
Imports System.ComponentModel

<Jallavik.Framework.App.CALVIVANWindowAttribute("docFTDC.doc", False),
 Jallavik.Framework.App.CALVIVANWindowAttribute("docFTDC.DC1.doc", False),
 Jallavik.Framework.App.CALVIVANWindowAttribute("docFTDC.DC2.doc", False),
 Jallavik.Framework.App.CALVIVANWindowAttribute("docFTDC.DC3.doc", False)>
Partial Class frmDocDC
    Implements Framework.UI.Menu.ISupportsEdit

#Region "Fields"

    ''' <summary>
    ''' Built in InitializeMoreComponent only outside design mode and inserted into barMain, so it
    ''' can still be Nothing when EnableControls runs; its image is swapped for line projects.
    ''' </summary>
    Private tbrReset As ToolStripButton = Nothing
    ''' <summary>
    ''' Read-only preview box created in InitializeMoreComponent; its Rtf is replaced wholesale by
    ''' each priRefreshRTF call.
    ''' </summary>
    Private WithEvents rtfText As Jallavik.Framework.UI.RTF.ExtendedRichTextBox = Nothing
    ''' <summary>
    ''' Produces the preview RTF from a docFTDC row and the dataset; its Localizzazione is set from
    ''' LocalizzazioneDocumento immediately before every GetDC call.
    ''' </summary>
    Private WithEvents rtfGenerator As New Macchine.Core.Export.clPreviewRTF
    ''' <summary>
    ''' Points at the FascicoloTecnico table of ConsumerDataSource (set in Init); the CI, revision
    ''' and localisation editors bind to it, and eBeforeUpdate ends its edit before saving.
    ''' </summary>
    Private bsFascicoloTecnico As BindingSource = Nothing
    ''' <summary>
    ''' Chosen in priImpostaDirettiva together with the report manager: "ReportDC1" for directive 1
    ''' and "ReportDC2" for directives 2 and 3; the report handler uses it to pick the table to
    ''' translate.
    ''' </summary>
    Private sLocaleTableName As String = String.Empty
    ''' <summary>
    ''' Only created when the native cue banner cannot be set on comDtDoc; it then paints the same
    ''' hint text instead.
    ''' </summary>
    Private cusdtDoc As Jallavik.Framework.UI.ucCustomPaintTextBox = Nothing
    ''' <summary>
    ''' When not empty, this wins over the base CI lookup; it is written through the CI setter by
    ''' SelectedDocument and compared in eAfterUpdate.
    ''' </summary>
    Private sCI As String = String.Empty
    ''' <summary>
    ''' Lazily built minimum authorisation; once computed it is reused for the life of the form.
    ''' </summary>
    Private cAutMin As Framework.Users.clAutorizzazioneUtente = Nothing
    ''' <summary>
    ''' Filled from ExtraParameters("GUIDP") or, if still empty, from the header row's MacchinaGUID;
    ''' passed to the norms dialog.
    ''' </summary>
    Private gGUIDP_Macchina As Guid = Guid.Empty
    ''' <summary>
    ''' Filled from ExtraParameters("GUIDP_PROGETTO"); a Tutto grant on this GUID lets non-admin
    ''' users edit the document.
    ''' </summary>
    Private gGUIDP_Progetto As Guid = Guid.Empty
    ''' <summary>
    ''' Filled from ExtraParameters("GUIDP_AZIENDA"); a Tutto grant on this GUID is what admins
    ''' receive in AutorizzazioneMinimaRichiesta.
    ''' </summary>
    Private gGUIDP_Azienda As Guid = Guid.Empty
    ''' <summary>
    ''' Parent FascicoloTecnico row of the current docFTDC row, set through SelectedDocument so the
    ''' three snapshots below stay in step with it.
    ''' </summary>
    Private rowSelectedDocument As Macchine.Datasets.cemfuDataSet.FascicoloTecnicoRow = Nothing
    ''' <summary>
    ''' Upper-cased, trimmed snapshot of the row's Localizzazione, defaulting to "IT" when the
    ''' column is null; drives RTF generation and report translation.
    ''' </summary>
    Private sLocalizzazioneDocumento As String = String.Empty
    Private sRevisioneDocumento As String = String.Empty

#End Region ' Fields

#Region " Overrides "

    ''' <summary>
    ''' Order matters here: the dataset must exist before the binding source below points at it and
    ''' before the base Init runs.
    ''' </summary>
    Public Overrides Function Init() As Boolean
        ' set the datasource to work with
        Me.ConsumerDataSource = New Datasets.cemfuDataSet
        ' Whenever the modify state changes into modify mode, the preview is regenerated from the
        ' current docFTDC row; leaving modify mode keeps the last preview.
        Me.IsModiChangedDelegate = New EventHandler(Of EventArgs)(Sub(sender As Object, e As EventArgs)
                                                                      If Me.isModi Then
                                                                          Me.priRefreshRTF()
                                                                      End If
                                                                  End Sub)

        ' Imposta il filtro e ordinamento del combo localizzazioni (filtra per compatibilita')
        Me.comFascicoloTecnicoLocalizzazione.Filter = " flEnabled = True "
        ' Filter, Sort, Compatibility and ShowDSExtendedValue are all assigned before the combo's
        ' own Init call that follows them.
        Me.comFascicoloTecnicoLocalizzazione.Sort = " OrderEU ASC " 'deve essere preventivamente inizializzato l'ordinamento della tabella
        Me.comFascicoloTecnicoLocalizzazione.Compatibility = "DC"
        Me.comFascicoloTecnicoLocalizzazione.ShowDSExtendedValue = True
        Me.comFascicoloTecnicoLocalizzazione.Init()

        ' A new binding source on the FascicoloTecnico member; proBindControls binds the three
        ' fascicolo editors to it.
        bsFascicoloTecnico = New BindingSource
        bsFascicoloTecnico.DataSource = Me.ConsumerDataSource
        bsFascicoloTecnico.DataMember = "FascicoloTecnico"

        ' The base initialisation runs last, after the dataset, delegate and binding source are in
        ' place.
        Return MyBase.Init()
    End Function

    ''' <summary>
    ''' Adds this form's bindings only when the base binding succeeded, and reports the form's
    ''' IsBound state rather than the base result.
    ''' </summary>
    Protected Overrides Function proBindControls() As Boolean
        If MyBase.proBindControls Then
            ' The grid shows docFTDCDatoView rows; the check-state and format handlers below cast
            ' each row to that typed view row.
            grdDirettive.SetDataSource(Me.ConsumerDataSource, "docFTDCDatoView")

            ' These three editors go through the proBindingControl override, which forwards
            ' anything other than the two special combos to the base class.
            proBindingControl(txtFascicoloTecnicoCI, "CI", bsFascicoloTecnico)
            proBindingControl(txtFascicoloTecnicoRevisione, "Revisione", bsFascicoloTecnico)
            proBindingControl(comFascicoloTecnicoLocalizzazione, "Localizzazione", bsFascicoloTecnico)

            ' Header fields are display-only: every binding uses DataSourceUpdateMode.Never, so
            ' edits never flow back, and a null column shows as an empty string.
            bsHeader.DataMember = "ReportHeaderViewer"
            bsHeader.DataSource = Me.ConsumerDataSource
            txtCI.DataBindings.Add("Text", Me.bsHeader, "MacchinaCI", True, System.Windows.Forms.DataSourceUpdateMode.Never, String.Empty)
            txtProdotto.DataBindings.Add("Text", Me.bsHeader, "MacchinaTipoProdotto", True, System.Windows.Forms.DataSourceUpdateMode.Never, String.Empty)
            txtTipo.DataBindings.Add("Text", Me.bsHeader, "MacchinaTipo", True, System.Windows.Forms.DataSourceUpdateMode.Never, String.Empty)
            ' The revision date is formatted as day/month/year regardless of the current culture.
            txtdtRevisione.DataBindings.Add("Text", Me.bsHeader, "dtRevisione", True, DataSourceUpdateMode.Never, String.Empty, "dd/MM/yyyy")
            txtRevisione.DataBindings.Add("Text", Me.bsHeader, "MacchinaRevisione", True, DataSourceUpdateMode.Never, String.Empty)
            txtAnno.DataBindings.Add("Text", Me.bsHeader, "MacchinaAnno", True, DataSourceUpdateMode.Never, String.Empty)
            ' Unlike the other header bindings, this one has formatting disabled, so the company
            ' name is shown through plain conversion only.
            txtRagioneSociale.DataBindings.Add("Text", Me.bsHeader, "AziendaRagionesociale", False, DataSourceUpdateMode.Never, String.Empty)
            txtPIVA.DataBindings.Add("Text", Me.bsHeader, "AziendaPIVA", True, DataSourceUpdateMode.Never, String.Empty)
            txtIndirizzo.DataBindings.Add("Text", Me.bsHeader, "AziendaIndirizzo", True, DataSourceUpdateMode.Never, String.Empty)
            txtCitta.DataBindings.Add("Text", Me.bsHeader, "AziendaCitta", True, DataSourceUpdateMode.Never, String.Empty)
            txtCAP.DataBindings.Add("Text", Me.bsHeader, "AziendaCAP", True, DataSourceUpdateMode.Never, String.Empty)
            txtProvincia.DataBindings.Add("Text", Me.bsHeader, "AziendaProvincia", True, DataSourceUpdateMode.Never, String.Empty)
            txtNazione.DataBindings.Add("Text", Me.bsHeader, "AziendaNazione", True, DataSourceUpdateMode.Never, String.Empty)

        End If
        ' Returns IsBound, so a failed base binding yields False without the header bindings being
        ' added.
        Return Me.IsBound
    End Function

#End Region ' Overrides

#Region " Public "

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(False)>
    Protected Overrides ReadOnly Property FactoryConfiguration As String
        Get
            Return "cemfu.sqlclient"
        End Get
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(False)>
    Protected Overrides ReadOnly Property FactoryDataPath As String
        Get
            Return My.Application.Info.DirectoryPath
        End Get
    End Property

    ''' <summary>
    ''' Also used as the report name prefix: priImpostaDirettiva builds "DOCFTDC001", "DOCFTDC002"
    ''' or "DOCFTDC003" from it.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(False)>
    Public Overrides ReadOnly Property DataMemberTable As String
        Get
            Return "DOCFTDC"
        End Get
    End Property

    ''' <summary>
    ''' Prefers the CI cached from SelectedDocument; while that is empty (before the first sync, or
    ''' when the row's CI is null) it falls back to the base CI looked up with "FascicoloTecnico".
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(False)>
    Public Overrides Property CI As String
        Get
            If Not String.IsNullOrEmpty(sCI) Then
                Return sCI
            Else
                Return MyBase.CI("FascicoloTecnico")
            End If
        End Get
        Protected Set(ByVal value As String)
            sCI = value
        End Set
    End Property

    ''' <summary>
    ''' Example with CI "M-01" and a non-empty ObjectGUID: the tooltip becomes "M-01 (&lt;localised
    ''' Dichiarazione di Conformità&gt;)" and the tab text "M-01 (&lt;localised Dichiarazione&gt;)";
    ''' for an empty GUID only the localised long title is shown and the tooltip is left unchanged.
    ''' </summary>
    Protected Overrides Sub proUpdateTitle()
        Dim sTitle As String = Framework.App.BaseApp.GetString("Dichiarazione di Conformità")
        If Me.Parameters.ObjectGUID <> Guid.Empty Then
            Dim sFormat As String = "{0} ({1})"
            ToolTipText = String.Format(sFormat, Me.CI, sTitle)
            sTitle = String.Format(sFormat, Me.CI, Framework.App.BaseApp.GetString("Dichiarazione"))
        End If
        Me.Text = sTitle
        Me.TabText = sTitle
    End Sub

    ''' <summary>
    ''' Tries the base tree lookup first and only then searches the tree as a FascicoloTecnico node
    ''' with the same ObjectGUID; any exception is logged and the last result, initially False, is
    ''' returned.
    ''' </summary>
    Protected Overrides Function proEnsureVisibleInTree() As Boolean
        Dim lRit As Boolean = False
        Try
            lRit = MyBase.proEnsureVisibleInTree
            If Not lRit Then
                'in caso di documento "DC" il protocollo di ricerca può contenere due valori:
                '• "FascicoloTecnico" Modalità di ricerca utilizzata qudndo è indicato il fascicolo tecnico di cui il DC è un documento.
                '• "OggettoTecnico" Modalità di ricerca utilizzata qundo il documento, DC, è autonomo e lega contestualmente, fascicolo ed
                '  oggetto.
                lRit = Framework.UI.FormManager.FormManager(Of Core.WinManager.WinManager).Current.EnsureVisibleInTree("FascicoloTecnico", Parameters.ObjectGUID, False, False)
            End If
        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return lRit
    End Function

    ''' <summary>
    ''' Raises the unsaved-changes event with this document's CI as its argument.
    ''' </summary>
    Protected Overrides Function proERRUnsaved() As Boolean
        Return Framework.App.BaseApp.Current.EventMan.Generate(11450, Me.CI)
    End Function

    ''' <summary>
    ''' Chooses the event by failure kind: no exception, a DBConcurrencyException, or any other
    ''' exception; the last two also pass the exception on.
    ''' </summary>
    Protected Overrides Function proErrUpdateItem(ex As Exception) As Boolean
        'print error only, no other options here
        If ex Is Nothing Then
            Return Framework.App.BaseApp.Current.EventMan.Generate(11445, Me.CI)
        ElseIf TypeOf ex Is DBConcurrencyException Then
            Return Framework.App.BaseApp.Current.EventMan.Generate(11447, ex, Me.CI)
        Else
            Return Framework.App.BaseApp.Current.EventMan.Generate(11446, ex, Me.CI)
        End If
    End Function

    ''' <summary>
    ''' The two combos bind SelectedValue and write on every property change; a DBNull column is
    ''' shown as 0, Integer for comOrgScelta and Byte for comComponenti to match their value
    ''' members.
    ''' </summary>
    Protected Overloads Overrides Sub proBindingControl(ctrl As Control, sCampo As String, ByRef bs As System.Windows.Forms.BindingSource)
        If ctrl Is comOrgScelta Then
            Dim binComOrgScelta As New System.Windows.Forms.Binding("SelectedValue", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, 0)
            proBindControl(ctrl, sCampo, binComOrgScelta)
        ElseIf ctrl Is comComponenti Then
            Dim binComComponenti As New System.Windows.Forms.Binding("SelectedValue", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, CByte(0))
            proBindControl(ctrl, sCampo, binComComponenti)
        Else
            MyBase.proBindingControl(ctrl, sCampo, bs)
        End If
    End Sub

    ''' <summary>
    ''' The setter always stores the value in the base collection, then mirrors three keys into the
    ''' GUID properties; a Guid is copied as is, a string is parsed with New Guid (a malformed
    ''' string throws FormatException), and other types or Nothing leave the property unchanged.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(False)>
    Default Public Overrides Property ExtraParameters(ByVal sKey As String) As Object
        Get
            Return MyBase.ExtraParameters(sKey)
        End Get
        Set(ByVal value As Object)
            MyBase.ExtraParameters(sKey) = value

            If sKey = "GUIDP" And Not value Is Nothing Then
                If TypeOf value Is Guid Then
                    Me.GUIDP_Macchina = CType(value, System.Guid)
                ElseIf TypeOf value Is String Then
                    Me.GUIDP_Macchina = New Guid(CType(value, String))
                End If

            ElseIf sKey = "GUIDP_AZIENDA" And Not value Is Nothing Then
                If TypeOf value Is Guid Then
                    Me.GUIDP_Azienda = CType(value, System.Guid)
                ElseIf TypeOf value Is String Then
                    Me.GUIDP_Azienda = New Guid(CType(value, String))
                End If

            ElseIf sKey = "GUIDP_PROGETTO" And Not value Is Nothing Then
                If TypeOf value Is Guid Then
                    Me.GUIDP_Progetto = CType(value, System.Guid)
                ElseIf TypeOf value Is String Then
                    Me.GUIDP_Progetto = New Guid(CType(value, String))
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Computed on first read only: administrators and users get the DC view authorisation with
    ''' Tutto for the company GUID (admins) or the project GUID (users), other roles get the
    ''' fascicolo view authorisation; the GUIDs current at that first read are the ones written in.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(False)>
    Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta As Framework.Users.clAutorizzazioneUtente
        Get
            If cAutMin Is Nothing Then
                If Framework.Users.clUtente.CurrentUser.Ruolo = Framework.Users.enRuoliUtente.Amministratore Or Framework.Users.clUtente.CurrentUser.Ruolo = Framework.Users.enRuoliUtente.Utente Then
                    ' Relations are loaded before the grants are written, because the grants below
                    ' are keyed on GUIDP_Azienda and GUIDP_Progetto.
                    Me.proLoadRelazioni()

                    'l'utente deve avere almeno l'autorizzazione in modifica per la nazione corrente
                    cAutMin = Framework.Users.clUtente.LibreriaAutorizzazioni(Framework.Users.enAutUtenteMacchina.Documento_DC_Visualizza)

                    'per gli utente non admin, poiche' particolari autorizzazioni relative al fascicolo/dc sono valide a livello di progetto/azienda
                    'e' necessario modificare i parametri per
                    ' -   admin       -> "tutto (255)" per la GUID specifica
                    ' -   utente1     -> "tutto (255)" per il GUID del progetto corrente

                    If cAutMin IsNot Nothing AndAlso Framework.Users.clUtente.CurrentUser.Ruolo = Framework.Users.enRuoliUtente.Amministratore Then
                        cAutMin.ValorePerGUID(Me.GUIDP_Azienda) = Framework.Users.enValoreAutorizzazione.Tutto
                    ElseIf cAutMin IsNot Nothing Then
                        cAutMin.ValorePerGUID(Me.GUIDP_Progetto) = Framework.Users.enValoreAutorizzazione.Tutto
                    End If
                Else
                    cAutMin = Framework.Users.clUtente.LibreriaAutorizzazioni(Framework.Users.enAutUtenteMacchina.Fascicolo_Tecnico_Visualizza)
                End If
            End If

            'fascicolo tecnico -> documento xxx
            If cAutMin Is Nothing Then cAutMin = MyBase.AutorizzazioneMinimaRichiesta
            ' If the library returned no authorisation, the base minimum is cached and returned
            ' instead.
            Return cAutMin
        End Get
    End Property

    ''' <summary>
    ''' The setter only adjusts DC view/modify authorisations of users and administrators whose
    ''' value for this object is NonApplicato; value must not be Nothing for those roles since its
    ''' ID is read.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(False)>
    Public Overrides Property AutorizzazioneUtente As Framework.Users.clAutorizzazioneUtente
        Get
            Return MyBase.AutorizzazioneUtente
        End Get
        Set(ByVal value As Framework.Users.clAutorizzazioneUtente)
            'se l'utente e' admin e il form e' associato ad un progetto allora imposta "tutto (255)" per il GUID specifico
            If (Framework.Users.clUtente.CurrentUser.Ruolo = Framework.Users.enRuoliUtente.Utente Or
                Framework.Users.clUtente.CurrentUser.Ruolo = Framework.Users.enRuoliUtente.Amministratore) AndAlso
                (value.ID = Framework.Users.enAutUtenteMacchina.Documento_DC_Visualizza Or value.ID = Framework.Users.enAutUtenteMacchina.Documento_DC_Modifica) AndAlso
                value.ValorePerGUID(Me.Parameters.ObjectGUID) = Framework.Users.enValoreAutorizzazione.NonApplicato Then
                'precedentemente andava colllocato prima di assegnare il valore al parametro minimo richiesto in quanto la ricerca veniva svolta
                'sulle impostazioni a livello di progetto
                proLoadRelazioni()

                ' Example: value is Tutto for the project GUID and NonApplicato for the object
                ' GUID, so the object GUID is raised to Tutto; with an empty ObjectGUID nothing is
                ' written.
                If (value.ValorePerGUID(Me.GUIDP_Azienda) = Framework.Users.enValoreAutorizzazione.Tutto Or
                    value.ValorePerGUID(Me.GUIDP_Progetto) = Framework.Users.enValoreAutorizzazione.Tutto) AndAlso
                    Not Me.Parameters.ObjectGUID = Guid.Empty Then
                    value.ValorePerGUID(Me.Parameters.ObjectGUID) = Framework.Users.enValoreAutorizzazione.Tutto
                End If
            End If

            ' The possibly adjusted value is always handed to the base property, even when none of
            ' the conditions applied.
            MyBase.AutorizzazioneUtente = value
        End Set
    End Property

    Public Overrides Function ControllaCondizioni() As Boolean
        Return Framework.App.BaseApp.Current.EventMan.DBRevisionCheck(22)
    End Function

    ''' <summary>
    ''' The setter mirrors the edit state onto each editor; the localisation combo is always
    ''' disabled whatever the value, and tbrReset is skipped while it does not exist yet.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(False)>
    Public Overrides Property EnableControls As Boolean
        Get
            Return MyBase.EnableControls
        End Get
        Set(ByVal value As Boolean)
            MyBase.EnableControls = value
            txtFascicoloTecnicoCI.ReadOnly = Not value
            txtFascicoloTecnicoRevisione.ReadOnly = Not value
            comFascicoloTecnicoLocalizzazione.Enabled = False
            buNormeN.Enabled = value
            buNormeT.Enabled = value
            comOrgScelta.Enabled = value
            txtOrgNome.Enabled = value
            txtOrgNumero.Enabled = value
            txtOrgIndirizzo.Enabled = value
            txtOrgCE.Enabled = value
            cheFlNorma01.Enabled = value
            cheFlNorma02.Enabled = value
            grdDirettive.Enabled = value
            If Not tbrReset Is Nothing Then tbrReset.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' For DC authorisations, editing is enabled when any of the company, project or object GUID
    ''' holds Tutto; example: Tutto on the project and NonApplicato on the object still enables the
    ''' controls. Other authorisation IDs use the base rule.
    ''' </summary>
    Public Overrides Sub AbilitaControlli()
        'permette la modifica dei campi solo se GUIDP corrisponde a quello indicato dal ruolo utente
        Dim lAut As Framework.Users.clAutorizzazioneUtente = Me.AutorizzazioneUtente
        If lAut.ID = Framework.Users.enAutUtenteMacchina.Documento_DC_Visualizza Or lAut.ID = Framework.Users.enAutUtenteMacchina.Documento_DC_Modifica Then
            If lAut.ValorePerGUID(Me.GUIDP_Azienda) = Framework.Users.enValoreAutorizzazione.Tutto Or
                lAut.ValorePerGUID(Me.GUIDP_Progetto) = Framework.Users.enValoreAutorizzazione.Tutto Or
                lAut.ValorePerGUID(Me.Parameters.ObjectGUID) = Framework.Users.enValoreAutorizzazione.Tutto Then
                Me.EnableControls = True
            Else
                Me.EnableControls = False
            End If
        Else
            MyBase.AbilitaControlli()
        End If
    End Sub

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(False)>
    Public Property GUIDP_Macchina() As System.Guid
        Get
            Return gGUIDP_Macchina
        End Get
        Protected Set(value As System.Guid)
            gGUIDP_Macchina = value
        End Set
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(False)>
    Public Property GUIDP_Progetto() As System.Guid
        Get
            Return gGUIDP_Progetto
        End Get
        Protected Set(value As System.Guid)
            gGUIDP_Progetto = value
        End Set
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(False)>
    Public Property GUIDP_Azienda() As System.Guid
        Get
            Return gGUIDP_Azienda
        End Get
        Protected Set(value As System.Guid)
            gGUIDP_Azienda = value
        End Set
    End Property

    ''' <summary>
    ''' Setting the row refreshes the localisation, CI and revision snapshots used by RTF
    ''' generation, the title and eAfterUpdate; Nothing clears all three to empty strings.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(False)>
    Public Property SelectedDocument() As Datasets.cemfuDataSet.FascicoloTecnicoRow
        Get
            Return rowSelectedDocument
        End Get
        Protected Set(value As Datasets.cemfuDataSet.FascicoloTecnicoRow)
            rowSelectedDocument = value
            If Not value Is Nothing Then
                ' Example: a stored Localizzazione of " en " becomes "EN"; a null column becomes
                ' "IT".
                Me.LocalizzazioneDocumento = If(value.IsLocalizzazioneNull, "IT", value.Localizzazione.Trim.ToUpperInvariant)
                Me.CI = If(value.IsCINull, String.Empty, value.CI)
                Me.RevisioneDocumento = If(value.IsRevisioneNull, String.Empty, value.Revisione)
            Else
                Me.LocalizzazioneDocumento = String.Empty
                Me.CI = String.Empty
                Me.RevisioneDocumento = String.Empty
            End If
        End Set
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(False)>
    Public Property LocalizzazioneDocumento() As String
        Get
            Return sLocalizzazioneDocumento
        End Get
        Protected Set(value As String)
            sLocalizzazioneDocumento = value
        End Set
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(False)>
    Public Property RevisioneDocumento() As String
        Get
            Return sRevisioneDocumento
        End Get
        Protected Set(value As String)
            sRevisioneDocumento = value
        End Set
    End Property

#End Region ' Public

#Region " Private "

    'genera/aggiorna la Direttiva corrente
    Private Function priRefreshRTF() As Boolean
        ' Finds the docFTDC row by ObjectGUID and renders it; returns False when the dataset is of
        ' another type, the row is missing, or generation throws (the exception is logged).
        Dim lRit As Boolean = False
        Try
            If Not Me.ConsumerDataSource Is Nothing AndAlso TypeOf Me.ConsumerDataSource Is Datasets.cemfuDataSet Then
                Dim dsDatiMacchina As Datasets.cemfuDataSet = CType(Me.ConsumerDataSource, Datasets.cemfuDataSet)
                ' This overload is used where no row is at hand: by the modify-state delegate and
                ' after a successful report translation.
                Dim rowSelected As Datasets.cemfuDataSet.docFTDCRow = dsDatiMacchina.docFTDC.FindByGUID(Me.Parameters.ObjectGUID)
                If Not rowSelected Is Nothing Then
                    rtfGenerator.Localizzazione = Me.LocalizzazioneDocumento
                    rtfText.Rtf = rtfGenerator.GetDC(rowSelected, dsDatiMacchina)
                    lRit = True
                End If
            End If
        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            lRit = False
        End Try

        Return lRit
    End Function

    'genera/aggiorna la Direttiva corrente
    Private Function priRefreshRTF(ByVal rowDC As Datasets.cemfuDataSet.docFTDCRow) As Boolean
        Dim lRit As Boolean = False
        Try
            If Not Me.ConsumerDataSource Is Nothing AndAlso TypeOf Me.ConsumerDataSource Is Datasets.cemfuDataSet AndAlso Not rowDC Is Nothing Then
                Dim dsDatiMacchina As Datasets.cemfuDataSet = CType(Me.ConsumerDataSource, Datasets.cemfuDataSet)
                rtfGenerator.Localizzazione = Me.LocalizzazioneDocumento
                rtfText.Rtf = rtfGenerator.GetDC(rowDC, dsDatiMacchina)
                lRit = True
            End If
        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            lRit = False
        End Try

        Return lRit
    End Function

    ''' <summary>
    ''' Derives the directive number from the row's norm: 1 when the norm is null or equals the
    ''' GlobalGUID for the key shown, otherwise 2, raised to 3 when SelectedDocument is of Tipo
    ''' "DC3"; SelectedDocument must therefore be set before this is called.
    ''' </summary>
    Private Sub priImpostaDirettiva(ByVal rowDC As Datasets.cemfuDataSet.docFTDCRow)
        Dim iDirettiva As Integer = 1
        Dim lAltridati As Boolean = False
        Dim sDataMember As String = "OrganismoDC1"
        Dim sTitoloNorma As String

        If Not rowDC.IsGUID_NormaNull Then
            'in base alla norma
            If rowDC.GUID_Norma = Framework.App.BaseApp.Current.GlobalGUID("98/37/CE") Then
                'Direttiva 98/37
                iDirettiva = 1
            Else
                'Direttiva 89/392
                iDirettiva = 2
                ' Directives 2 and 3 share the second organism table; only directive 1 uses
                ' "OrganismoDC1".
                sDataMember = "OrganismoDC2"

                'se il ds non e' vuoto ed e' un documento di tipo DC3
                If Not Me.SelectedDocument Is Nothing AndAlso Not Me.SelectedDocument.IsTipoNull AndAlso Me.SelectedDocument.Tipo = "DC3" Then
                    iDirettiva = 3
                End If
            End If
        End If

        'imposta il reportmanager
        If Me.ReportManager Is Nothing Then
            ' The report manager is created only once per form, so it keeps the directive chosen
            ' at the first call; its culture is the lower-cased application localisation, or "it"
            ' when that is empty.
            If iDirettiva = 1 Then
                Me.ReportManager = New Macchine.Reports.clReportMan(Me.DataMemberTable & "001", If(String.IsNullOrEmpty(Framework.App.BaseApp.Localisation), "it", Framework.App.BaseApp.Localisation.ToLowerInvariant))
                sLocaleTableName = "ReportDC1"
            ElseIf iDirettiva = 2 Then
                Me.ReportManager = New Macchine.Reports.clReportMan(Me.DataMemberTable & "002", If(String.IsNullOrEmpty(Framework.App.BaseApp.Localisation), "it", Framework.App.BaseApp.Localisation.ToLowerInvariant))
                sLocaleTableName = "ReportDC2"
            Else
                Me.ReportManager = New Macchine.Reports.clReportMan(Me.DataMemberTable & "003", If(String.IsNullOrEmpty(Framework.App.BaseApp.Localisation), "it", Framework.App.BaseApp.Localisation.ToLowerInvariant))
                sLocaleTableName = "ReportDC2"
            End If
            ' The handler is attached only here, where the manager is created, and removed in
            ' FormClosed, so it is registered once per manager.
            AddHandler Me.ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
            Me.ReportManager.InitAutorizzazioni(Framework.Users.enAutUtenteMacchina.Documento_DC_Stampa, Framework.Users.enAutUtenteMacchina.Allegato_Pubblica_per_Stampa, Me.AutorizzazioneUtente)
        End If

        ' The extra recipient fields are shown for directives 2 and 3 and hidden for directive 1.
        lAltridati = (iDirettiva <> 1)

        labUte.Visible = lAltridati
        labUteNome.Visible = lAltridati
        txtUteNome.Visible = lAltridati
        labUteIndirizzo.Visible = lAltridati
        txtUteIndirizzo.Visible = lAltridati
        labUteCitta.Visible = lAltridati
        panDocUteCitta.Visible = lAltridati
        labUteNazione.Visible = lAltridati
        txtUteNazione.Visible = lAltridati

        Dim styAlto As RowStyle = Me.panDirettive.RowStyles(0)
        Dim styBasso As RowStyle = Me.panDirettive.RowStyles(1)
        ' Directive 3 collapses the top row to 0 and gives the directive grid 60 percent of the
        ' bottom row; the other directives do the reverse and show the fixed norm list in
        ' panScroller instead.
        If iDirettiva = 3 Then
            Me.panScroller.Visible = False
            Me.grdDirettive.Visible = True
            styAlto.SizeType = SizeType.Absolute
            styAlto.Height = 0
            styBasso.SizeType = SizeType.Percent
            styBasso.Height = 60
        Else
            Dim sTitoliNormeApplicabili(4) As String

            sTitoloNorma = If(iDirettiva = 1, "ProprietaDC1", "ProprietaDC2")
            ' Row titles come from the locale table keyed by primary key values 10 to 50; a
            ' missing key leaves that slot Nothing, so its label shows empty text.
            With Framework.App.BaseApp.Current.LocaleDataSet.Tables(sTitoloNorma)
                Dim rowDirettiva As DataRow = Nothing

                rowDirettiva = .Rows.Find(10)
                If Not rowDirettiva Is Nothing Then sTitoliNormeApplicabili(0) = rowDirettiva.Item("DS").ToString

                rowDirettiva = .Rows.Find(20)
                If Not rowDirettiva Is Nothing Then sTitoliNormeApplicabili(1) = rowDirettiva.Item("DS").ToString

                rowDirettiva = .Rows.Find(30)
                If Not rowDirettiva Is Nothing Then sTitoliNormeApplicabili(2) = rowDirettiva.Item("DS").ToString

                rowDirettiva = .Rows.Find(40)
                If Not rowDirettiva Is Nothing Then sTitoliNormeApplicabili(3) = rowDirettiva.Item("DS").ToString

                rowDirettiva = .Rows.Find(50)
                If Not rowDirettiva Is Nothing Then sTitoliNormeApplicabili(4) = rowDirettiva.Item("DS").ToString
            End With

            'aggiorna la lista delle proprieta'
            Me.labNorma00.Text = sTitoliNormeApplicabili(0)
            Me.labNorma01.Text = sTitoliNormeApplicabili(1)
            Me.labNorma02.Text = sTitoliNormeApplicabili(2)
            Me.labNorma03.Text = sTitoliNormeApplicabili(3)
            Me.labNorma04.Text = sTitoliNormeApplicabili(4)

            ' The second norms label repeats the first one's text so both panes show the same
            ' heading.
            Me.labNormebis.Text = Me.labNorme.Text

            Me.panScroller.Visible = True
            Me.grdDirettive.Visible = False
            styAlto.SizeType = SizeType.Percent
            styAlto.Height = 60
            styBasso.SizeType = SizeType.Absolute
            styBasso.Height = 0
        End If

        'imposta la tabella dei dati di organismo notificato
        If Not String.IsNullOrEmpty(sDataMember) Then
            ' The notified-organism binding source reads the locale table chosen above; the load
            ' and legacy handlers only bind the organism combo when this data source is set.
            bsOrganismoDC.DataSource = Framework.App.BaseApp.Current.LocaleDataSet
            bsOrganismoDC.DataMember = sDataMember
        Else
            bsOrganismoDC.DataSource = Nothing
            bsOrganismoDC.DataMember = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Re-reads the header view for this document, then copies serial number, use and trade name
    ''' from the header row into the docFTDC row, keeping nulls as nulls; returns False and raises
    ''' an event on any exception.
    ''' </summary>
    Private Function priImpostaMacchina() As Boolean
        Dim lRit As Boolean = False
        Try
            Dim doHeader As Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = factory.Create(Of DataSet)("ReportHeaderViewer")
            ' The command is disposed by Using once the fill has run.
            Using cParDC As New Jallavik.DataObjects.Library.DataObjectCommand("SyncReportHeaderViewer", Me.Parameters.ObjectGUID, {"ReportHeaderViewer"})
                doHeader.Fill(Me.ConsumerDataSource, cParDC)
            End Using

            'dopo l'esecuzione della fill, ricerca la macchina corrente legata ai dati DC
            If Not Me.ConsumerDataSource Is Nothing AndAlso TypeOf Me.ConsumerDataSource Is Datasets.cemfuDataSet Then
                Dim dsDatiMacchina As Datasets.cemfuDataSet = CType(Me.ConsumerDataSource, Datasets.cemfuDataSet)
                Dim rowDC As Datasets.cemfuDataSet.docFTDCRow = dsDatiMacchina.docFTDC.FindByGUID(Me.Parameters.ObjectGUID)
                ' The header row is looked up by the document's GUID, so both rows must exist for
                ' any value to be copied.
                Dim rowDatiMacchina As Datasets.cemfuDataSet.ReportHeaderViewerRow = If(rowDC Is Nothing, Nothing, dsDatiMacchina.ReportHeaderViewer.FindByDocGUID(rowDC.GUID))

                'copia il contenuto == la macchina collegata al DC è stata cambiata
                If Not rowDC Is Nothing AndAlso Not rowDatiMacchina Is Nothing Then
                    'matricola
                    If Not rowDatiMacchina.IsMacchinaMatricolaNull Then
                        rowDC.Matricola = rowDatiMacchina.MacchinaMatricola
                    Else
                        rowDC.SetMatricolaNull()
                    End If

                    'uso
                    If Not rowDatiMacchina.IsMacchinaUsoNull Then
                        rowDC.Uso = rowDatiMacchina.MacchinaUso
                    Else
                        rowDC.SetUsoNull()
                    End If

                    'denominazione commerciale
                    If Not rowDatiMacchina.IsDenoCommercialeNull Then
                        rowDC.DenoCommerciale = rowDatiMacchina.DenoCommerciale
                    Else
                        rowDC.SetDenoCommercialeNull()
                    End If

                    ' Both binding sources are told to re-read their current item so the copied
                    ' values appear in the bound controls.
                    bsHeader.ResetCurrentItem()
                    bsOggetto.ResetCurrentItem()
                End If
            End If

            lRit = True
        Catch ex As Exception
            Framework.App.BaseApp.Current.EventMan.Generate(ex)
            lRit = False
        End Try
        Return lRit
    End Function

    'evento di processing piu' esterno rispetto al form associato (utilizzato per eventuali chiamate in inner form)
    Private Sub frmDocDC_eAfterSync(sender As Object, e As Jallavik.DataObjects.Library.Events.FactoryConsumerCancelEventArgs) Handles Me.eAfterSync
        If Not Me.ConsumerDataSource Is Nothing AndAlso
                TypeOf ConsumerDataSource Is Datasets.cemfuDataSet Then
            Dim rowSelected As Datasets.cemfuDataSet.docFTDCRow = CType(ConsumerDataSource, Datasets.cemfuDataSet).docFTDC.FindByGUID(Parameters.ObjectGUID)

            If Not rowSelected Is Nothing Then
                ' The fascicolo row is reached through the docFTDC row's parent relation.
                Me.SelectedDocument = rowSelected.FascicoloTecnicoRow
                'la visibilità dipende dalla norma associata
                priImpostaDirettiva(rowSelected)

                'importa i dati sulla vista
                Macchine.App.DataObjectFactoryAssistant.Instance(factory).ToView(Me.ConsumerDataSource, Me.SelectedDocument)
                priRefreshRTF(rowSelected)
            End If
        End If
    End Sub

    <Obsolete("Use OpenDOC defined in WinManager")>
    Private Sub frmDocDC_eAfterSync_Legacy(sender As Object, e As Jallavik.DataObjects.Library.Events.FactoryConsumerCancelEventArgs)
        If Not Me.ConsumerDataSource Is Nothing AndAlso
                TypeOf ConsumerDataSource Is Datasets.cemfuDataSet Then
            Dim dsDatiMacchina As Datasets.cemfuDataSet = CType(ConsumerDataSource, Datasets.cemfuDataSet)
            Dim rowSelected As Datasets.cemfuDataSet.docFTDCRow = dsDatiMacchina.docFTDC.FindByGUID(Parameters.ObjectGUID)

            If Not rowSelected Is Nothing Then
                Me.SelectedDocument = rowSelected.FascicoloTecnicoRow
                'la visibilità dipende dalla norma associata
                priImpostaDirettiva(rowSelected)

                'importa i dati sulla vista
                Macchine.App.DataObjectFactoryAssistant.Instance(factory).ToView(Me.ConsumerDataSource, Me.SelectedDocument)

                priRefreshRTF(rowSelected)

                ' The header row is found by the document GUID; without it the organism and line
                ' settings are left as they were.
                Dim rowDatiMacchina As Datasets.cemfuDataSet.ReportHeaderViewerRow = dsDatiMacchina.ReportHeaderViewer.FindByDocGUID(rowSelected.GUID)
                If Not rowDatiMacchina Is Nothing Then
                    'guid macchina
                    If GUIDP_Macchina = Guid.Empty Then GUIDP_Macchina = rowDatiMacchina.MacchinaGUID

                    'controllo per la macchina "in allegato IV"?
                    Dim lAllegatoIV As Boolean = Not rowDatiMacchina.IsflAllegatoIVNull AndAlso rowDatiMacchina.flAllegatoIV
                    ' A null Allegato IV flag counts as False, which hides the organism panel.
                    panOrg.Visible = lAllegatoIV
                    If lAllegatoIV Then
                        labAllegatoIV.Text = Framework.App.BaseApp.GetString("La macchina rientra in Allegato IV")
                        If Not bsOrganismoDC.DataSource Is Nothing Then
                            comOrgScelta.DisplayMember = "CI"
                            comOrgScelta.ValueMember = "ID"
                            comOrgScelta.DataSource = bsOrganismoDC
                            proBindingControl(comOrgScelta, "OrgScelta", bsOggetto)

                            ' When the bound DS column is null, the label shows the localised "not
                            ' applicable" text followed by a space.
                            labConsiglio.DataBindings.Add("Text", Me.bsOrganismoDC, "DS", True, DataSourceUpdateMode.Never, String.Concat(Framework.App.BaseApp.GetString("Dettagli dell'organismo notificato (non applicabile):"), " "))

                            ' Each organism text box's ReadOnly state follows the matching column
                            ' of the selected organism row; a null column leaves the box editable.
                            txtOrgNome.DataBindings.Add("ReadOnly", Me.bsOrganismoDC, "OrgNome", True, DataSourceUpdateMode.Never, False)
                            txtOrgNumero.DataBindings.Add("ReadOnly", Me.bsOrganismoDC, "OrgNumero", True, DataSourceUpdateMode.Never, False)
                            txtOrgIndirizzo.DataBindings.Add("ReadOnly", Me.bsOrganismoDC, "OrgIndirizzo", True, DataSourceUpdateMode.Never, False)
                            txtOrgCE.DataBindings.Add("ReadOnly", Me.bsOrganismoDC, "OrgCE", True, DataSourceUpdateMode.Never, False)
                        End If
                    End If

                    'controllo per la macchina di tipo "linea"
                    Dim lProgettoLinea As Boolean = (Not rowDatiMacchina.IsflLineaNull AndAlso rowDatiMacchina.flLinea)
                    ' Line projects swap the reset icon and bind the component-state combo; its
                    ' enabled state is copied from EnableControls at this moment and is not
                    ' toggled by that property later.
                    If lProgettoLinea Then
                        Me.tbrReset.Image = My.Resources.tbrResetMa1s24
                        bsStatoComponenti.DataSource = Framework.App.BaseApp.Current.LocaleDataSet
                        bsStatoComponenti.DataMember = "StatoComponentiDCF"

                        comComponenti.DisplayMember = "DS"
                        comComponenti.ValueMember = "Value"
                        comComponenti.DataSource = bsStatoComponenti

                        comComponenti.Enabled = Me.EnableControls
                        proBindingControl(comComponenti, "Componenti", bsOggetto)
                    End If
                End If
            End If
        End If
    End Sub

    'evento di processing piu' esterno rispetto al form associato (utilizzato per eventuali chiamate in inner form)
    Private Sub frmDocDC_eAfterUpdate(sender As Object, e As Jallavik.DataObjects.Library.Events.FactoryConsumerCancelEventArgs) Handles Me.eAfterUpdate

        'in caso di duplicazione: una volta create le copie associate al documento
        'deve verificare se è presente una localizzazione differente rispetto a quella
        'originale, in quel caso viene considerata la procedura di "traduzione"

        If Not Me.SelectedDocument Is Nothing Then
            ' This local sCI shadows the field, which is why the comparison below reads the field
            ' through Me.sCI.
            Dim sCI As String = If(Me.SelectedDocument.IsCINull, String.Empty, Me.SelectedDocument.CI)
            Dim sLocalizzazione As String = If(Me.SelectedDocument.IsLocalizzazioneNull, "IT", Me.SelectedDocument.Localizzazione.Trim.ToUpperInvariant)
            Dim sRevisione As String = If(Me.SelectedDocument.IsRevisioneNull, String.Empty, Me.SelectedDocument.Revisione)

            If sCI <> Me.sCI Or sLocalizzazione <> Me.LocalizzazioneDocumento Or sRevisione <> Me.RevisioneDocumento Then
                ' Reassigning the same row re-runs the setter so the snapshots match the saved
                ' values, then the FascicoloTecnico node for this object is reloaded.
                Me.SelectedDocument = Me.SelectedDocument
                Framework.UI.FormManager.FormManager.Current.OnReload("FascicoloTecnico", Me.Parameters.ObjectGUID)
            End If
        End If
    End Sub

    Private Sub frmDocDC_eBeforeUpdate(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.eBeforeUpdate
        ' Pending edits in both binding sources must be committed before FromView copies the view
        ' back into the dataset, or the last typed value would not be saved.
        Me.bsFascicoloTecnico.EndEdit()
        Me.grdDirettive.BindingSourceInstance.EndEdit()

        'esporta i dati modificati dalla vista
        Macchine.App.DataObjectFactoryAssistant.Instance(factory).FromView(Me.ConsumerDataSource, Me.SelectedDocument)
    End Sub

    ''' <summary>
    ''' ReportHeaderViewer is requested on sync for the header fields; the update handler below
    ''' sends only the other three tables, so header data is never written back.
    ''' </summary>
    Private Sub frmDocDC_eSync(sender As Object, e As Jallavik.DataObjects.Library.Events.FactoryConsumerOperationEventArgs) Handles Me.eSync
        'aggiungi le tabelle ai dati richiesti
        e.Command.ChildTables.Add("FascicoloTecnico")
        e.Command.ChildTables.Add("docFTDCDato")
        e.Command.ChildTables.Add("Norma")
        e.Command.ChildTables.Add("ReportHeaderViewer")

    End Sub

    Private Sub frmDocDC_eUpdate(sender As Object, e As Jallavik.DataObjects.Library.Events.FactoryConsumerOperationEventArgs) Handles Me.eUpdate
        'aggiungi le tabelle ai dati inviati
        e.Command.ChildTables.Add("FascicoloTecnico")
        e.Command.ChildTables.Add("docFTDCDato")
        e.Command.ChildTables.Add("Norma")
    End Sub

    ''' <summary>
    ''' Runs when the form loads and performs the same header-dependent setup as the legacy
    ''' after-sync handler: machine GUID, Allegato IV organism panel and line-project component
    ''' combo.
    ''' </summary>
    Private Sub frmDocDC_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Not Me.ConsumerDataSource Is Nothing AndAlso TypeOf Me.ConsumerDataSource Is Datasets.cemfuDataSet Then
            Dim dsDatiMacchina As Datasets.cemfuDataSet = CType(Me.ConsumerDataSource, Datasets.cemfuDataSet)
            Dim rowSelected As Datasets.cemfuDataSet.docFTDCRow = dsDatiMacchina.docFTDC.FindByGUID(Me.Parameters.ObjectGUID)
            If Not rowSelected Is Nothing Then
                Dim rowDatiMacchina As Datasets.cemfuDataSet.ReportHeaderViewerRow = dsDatiMacchina.ReportHeaderViewer.FindByDocGUID(rowSelected.GUID)
                If Not rowDatiMacchina Is Nothing Then
                    'guid macchina
                    If GUIDP_Macchina = Guid.Empty Then GUIDP_Macchina = rowDatiMacchina.MacchinaGUID

                    'controllo per la macchina "in allegato IV"?
                    Dim lAllegatoIV As Boolean = Not rowDatiMacchina.IsflAllegatoIVNull AndAlso rowDatiMacchina.flAllegatoIV
                    panOrg.Visible = lAllegatoIV
                    If lAllegatoIV Then
                        labAllegatoIV.Text = Framework.App.BaseApp.GetString("La macchina rientra in Allegato IV")
                        ' Binding is skipped when priImpostaDirettiva has not yet given the
                        ' organism binding source a data source.
                        If Not bsOrganismoDC.DataSource Is Nothing Then
                            comOrgScelta.DisplayMember = "CI"
                            comOrgScelta.ValueMember = "ID"
                            comOrgScelta.DataSource = bsOrganismoDC
                            proBindingControl(comOrgScelta, "OrgScelta", bsOggetto)

                            labConsiglio.DataBindings.Add("Text", Me.bsOrganismoDC, "DS", True, DataSourceUpdateMode.Never, String.Concat(Framework.App.BaseApp.GetString("Dettagli dell'organismo notificato (non applicabile):"), " "))


                            txtOrgNome.DataBindings.Add("ReadOnly", Me.bsOrganismoDC, "OrgNome", True, DataSourceUpdateMode.Never, False)
                            txtOrgNumero.DataBindings.Add("ReadOnly", Me.bsOrganismoDC, "OrgNumero", True, DataSourceUpdateMode.Never, False)
                            txtOrgIndirizzo.DataBindings.Add("ReadOnly", Me.bsOrganismoDC, "OrgIndirizzo", True, DataSourceUpdateMode.Never, False)
                            txtOrgCE.DataBindings.Add("ReadOnly", Me.bsOrganismoDC, "OrgCE", True, DataSourceUpdateMode.Never, False)
                        End If
                    End If

                    'controllo per la macchina di tipo "linea"
                    Dim lProgettoLinea As Boolean = (Not rowDatiMacchina.IsflLineaNull AndAlso rowDatiMacchina.flLinea)
                    If lProgettoLinea Then
                        Me.tbrReset.Image = My.Resources.tbrResetMa1s24
                        bsStatoComponenti.DataSource = Framework.App.BaseApp.Current.LocaleDataSet
                        bsStatoComponenti.DataMember = "StatoComponentiDCF"

                        comComponenti.DisplayMember = "DS"
                        comComponenti.ValueMember = "Value"
                        comComponenti.DataSource = bsStatoComponenti

                        ' The component combo takes the edit state current at load time.
                        comComponenti.Enabled = Me.EnableControls
                        proBindingControl(comComponenti, "Componenti", bsOggetto)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub frmDocDC_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Detaches the handler added in priImpostaDirettiva; when no report manager was created
        ' there is nothing to remove.
        If Not ReportManager Is Nothing Then RemoveHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
    End Sub

    'per evitare chiamate multiple viene registrato/rimosso come evento durante la creazione del report DC
    Private Sub ReportManager_ePreparingDataForReport(sender As Object, e As Framework.UI.Reports.Events.PrepareDataForReportCancelEventArgs)
        'sono disponibili da subito nella tabella "LocalReportXXX" il risutato del processing degli strumenti per cui è necessario solo tradurre le direttive

        'Imposta sempre la tabella della formula di traduzione e invalida la relativa
        'riga di relazione in modo da NON effettuare alcuna traduzione da parte della
        'fuznione di export
        Dim cemDS As System.Data.DataSet = CType(Framework.App.BaseApp.Current, Macchine.App.CEMApp).LocalReportDataSource
        ' LocalReportDataSource is read through a cast of the current application to CEMApp; the
        ' table name comes from priImpostaDirettiva.
        Dim tabDC As System.Data.DataTable = If(cemDS.Tables.Contains(sLocaleTableName), cemDS.Tables(sLocaleTableName), Nothing)
        Dim tabFormule As System.Data.DataTable = If(cemDS.Tables.Contains("LocalReportFormula"), cemDS.Tables("LocalReportFormula"), Nothing)

        If Not tabFormule Is Nothing Then
            Me.ReportManager.ReportParameter(Framework.UI.Reports.Enums.enDefaultReportParameters.LocaleTable.ToString) = tabFormule
            Me.ReportManager.ReportParameter(Framework.UI.Reports.Enums.enDefaultReportParameters.LocaleXPATHSourceColumn.ToString) = "{@ReportLocale}"
            If Me.LocalizzazioneDocumento <> "IT" AndAlso Not tabDC Is Nothing Then
                'traduci le direttive??
                Dim lTraduco As Boolean = Framework.App.BaseApp.Current.GetSupportedLocalisation(Me.LocalizzazioneDocumento, "Bing") = Me.LocalizzazioneDocumento
                Dim sLocalizzazione As String = Framework.App.BaseApp.Current.GetSupportedLocalisation(Me.LocalizzazioneDocumento, "DC", If(lTraduco, Framework.Users.enAutUtenteMacchina.Localizzazione_Esportazione_Modifica_Bing, Framework.Users.enAutUtenteMacchina.Localizzazione_Esportazione_Modifica_Tutte), e.ReportTitle)
                ' Example: document "EN", supported result "EN" means no prompt and destination
                ' "EN"; supported result "IT" with the user answering No gives "IT" and the
                ' destination is cleared.
                If sLocalizzazione <> Me.LocalizzazioneDocumento Then
                    Dim msgResult As Framework.Core.Log.enMsgBoxResult = Framework.App.BaseApp.Current.EventMan.Display(Me.ReportManager.Parameters.ButtonToPress)
                    Dim lTradotto As Boolean = False
                    If msgResult = Framework.Core.Log.enMsgBoxResult.Yes Then
                        'effettua la traduzione
                        lTradotto = TranslateMe(tabFormule, Me.LocalizzazioneDocumento)
                        ' TranslateMe runs on both tables in turn, and the result is True only if
                        ' both calls succeed.
                        lTradotto = TranslateMe(tabDC, Me.LocalizzazioneDocumento) And lTradotto
                    ElseIf msgResult = Framework.Core.Log.enMsgBoxResult.Cancel Then
                        'interrompi il lavoro
                        e.Cancel = True
                    End If

                    ' After a successful translation the document's localisation is used and the
                    ' preview is rebuilt, since the translated tables may change the RTF.
                    If lTradotto Then
                        sLocalizzazione = Me.LocalizzazioneDocumento
                        priRefreshRTF()
                    End If
                End If
                ' A cancelled prompt, an "IT" result or an empty result all clear
                ' LocaleDestination; only other localisations pass the DC table and target.
                If Not e.Cancel AndAlso sLocalizzazione <> "IT" And Not String.IsNullOrEmpty(sLocalizzazione) Then
                    Me.ReportManager.ReportParameter("LocalisationTable") = tabDC
                    Me.ReportManager.ReportParameter("LocaleDestination") = sLocalizzazione
                Else
                    Me.ReportManager.ReportParameter("LocaleDestination") = Nothing
                End If
            Else
                Me.ReportManager.ReportParameter("LocaleDestination") = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' The check box mirrors the row's flSelezione flag; rows that are not DataRowView are left to
    ''' the grid's default.
    ''' </summary>
    Private Sub grdDirettive_CheckStateGetting(sender As Object, e As Framework.UI.List.Events.DataListViewCheckStateCancelEventArgs) Handles grdDirettive.CheckStateGetting
        If Not e.RowObject Is Nothing AndAlso TypeOf e.RowObject Is DataRowView Then
            If DirectCast(CType(e.RowObject, DataRowView).Row, Datasets.cemfuDataSet.docFTDCDatoViewRow).flSelezione Then
                e.CheckValue = CheckState.Checked
            Else
                e.CheckValue = CheckState.Unchecked
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clicks are honoured only while controls are enabled; the flag is toggled rather than set
    ''' from the proposed value, and the resulting state is reported back to the grid.
    ''' </summary>
    Private Sub grdDirettive_CheckStatePutting(sender As Object, e As Framework.UI.List.Events.DataListViewCheckStateCancelEventArgs) Handles grdDirettive.CheckStatePutting
        If EnableControls AndAlso Not e.RowObject Is Nothing AndAlso TypeOf e.RowObject Is DataRowView Then
            Dim rowRigaSelezionata As Datasets.cemfuDataSet.docFTDCDatoViewRow

            rowRigaSelezionata = CType(e.RowObject, DataRowView).Row
            rowRigaSelezionata.flSelezione = Not rowRigaSelezionata.flSelezione

            If rowRigaSelezionata.flSelezione Then
                e.CheckValue = CheckState.Checked
            Else
                e.CheckValue = CheckState.Unchecked
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rows with an end date get the theme's Control colour as foreground; rows without one keep
    ''' the default.
    ''' </summary>
    Private Sub grdDirettive_FormatRow(sender As Object, e As BrightIdeasSoftware.FormatRowEventArgs) Handles grdDirettive.FormatRow
        If Not e.Model Is Nothing AndAlso TypeOf e.Model Is DataRowView Then
            Dim rowRigaSelezionata As Datasets.cemfuDataSet.docFTDCDatoViewRow = DirectCast(CType(e.Model, DataRowView).Row, Datasets.cemfuDataSet.docFTDCDatoViewRow)
            'imposta il colore della RIGA in funzione dell'esito
            If Not rowRigaSelezionata.IsdtFineNull Then
                e.Item.ForeColor = Framework.App.BaseApp.Current.ThemeMan.ApplicationColor(Framework.UI.EasyRender.ApplicationUIElement.Control)
            End If
        End If
    End Sub

    ''' <summary>
    ''' DateTime cells are shown as short dates in the current culture; other values keep their
    ''' default text.
    ''' </summary>
    Private Sub grdDirettive_CustomAspectToStringConverting(sender As Object, e As Framework.UI.List.Events.DataListViewValueCancelEventArgs) Handles grdDirettive.CustomAspectToStringConverting
        If Not e.Value Is Nothing Then
            If TypeOf e.Value Is DateTime Then
                e.Format = CDate(e.Value).ToShortDateString
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared by both norm buttons: the sender picks the NormeTDS or NormeNDS column as the
    ''' dialog's initial selection and as the target of its result.
    ''' </summary>
    Private Sub buNorme_Click(sender As Object, e As EventArgs) Handles buNormeT.Click, buNormeN.Click
        Dim dsDoc As Datasets.cemfuDataSet = CType(Me.ConsumerDataSource, Datasets.cemfuDataSet)
        Dim rowRigaSelezionata As Datasets.cemfuDataSet.docFTDCRow = dsDoc.docFTDC.FindByGUID(Parameters.ObjectGUID)
        If Not rowRigaSelezionata Is Nothing Then
            Dim sRit As String = String.Empty, frm As New Core.frmToolNorme
            ' Pending edits are committed first so the dialog works on current values.
            Me.bsOggetto.EndEdit()
            With frm
                .DataSource = dsDoc
                .MacchinaGUID = GUIDP_Macchina
                .flDiscardChanges = True
                If sender Is buNormeT Then
                    .SelezioneIniziale = If(rowRigaSelezionata.IsNormeTDSNull, String.Empty, rowRigaSelezionata.NormeTDS)
                Else
                    .SelezioneIniziale = If(rowRigaSelezionata.IsNormeNDSNull, String.Empty, rowRigaSelezionata.NormeNDS)
                End If
                ' Only OK writes back; an empty selection sets the column to null, and Cancel
                ' leaves it untouched.
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    sRit = .SelezioneRitorno
                    If sender Is buNormeT Then
                        If String.IsNullOrEmpty(sRit) Then
                            rowRigaSelezionata.SetNormeTDSNull()
                        Else
                            rowRigaSelezionata.NormeTDS = sRit
                        End If
                    Else
                        If String.IsNullOrEmpty(sRit) Then
                            rowRigaSelezionata.SetNormeNDSNull()
                        Else
                            rowRigaSelezionata.NormeNDS = sRit
                        End If
                    End If
                End If
            End With
            frm.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Switches to tab P3, raises the reset-confirmation event with the CI and, on Yes, re-copies
    ''' machine data into the document; if that copy fails, the event it raised is displayed.
    ''' </summary>
    Private Sub tbrReset_Click(sender As Object, e As EventArgs)
        Me.T1.SelectedTab = Me.P3
        'Macchina ripristinata alla configurazione iniziale.
        Framework.App.BaseApp.Current.EventMan.Generate(11441, Me.CI)
        If Framework.App.BaseApp.Current.EventMan.Display() = Framework.Core.Log.enMsgBoxResult.Yes Then
            If Not priImpostaMacchina() Then Framework.App.BaseApp.Current.EventMan.Display()
        End If
    End Sub

    ''' <summary>
    ''' The free-text machines field is editable only when the second entry (index 1) is selected;
    ''' any other index, including -1 for no selection, makes it read-only and disabled.
    ''' </summary>
    Private Sub comComponenti_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comComponenti.SelectedIndexChanged
        'imposta la possibilità di modificare la descrizione separatamente
        txtMacchine.ReadOnly = Not (Me.comComponenti.SelectedIndex = 1) ' document verra popolato dallo stato del componente "Macchine complesse"
        txtMacchine.Enabled = Not txtMacchine.ReadOnly
    End Sub

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'nasconde le intestazioni di CI e LOC
        Me.Controls.SetChildIndex(panMain, 0)
        Me.Controls.SetChildIndex(barMain, 1)
        Me.Controls.SetChildIndex(barMenu, 2)

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

        If Not Framework.App.BaseApp.DesignMode Then

            ' imposta font minimale richiesta per il funzionamento del form
            Framework.App.BaseApp.FixDefaultFont(Me.Controls)

            'esegui qui le specializzazioni dopo la costruzione del form
            InitializeMoreComponent()
        End If
    End Sub

    ''' <summary>
    ''' Adds the controls not created by the designer; layout is suspended throughout and resumed in
    ''' Finally, so an exception is logged without leaving layout suspended.
    ''' </summary>
    Private Sub InitializeMoreComponent()

        Me.SuspendLayout()
        Try
            'resetta lo stile editabile da qui
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocDC))

            'imposta l'immagine associata alla TAG specifica
            Me.tbrReset = New System.Windows.Forms.ToolStripButton
            Me.tbrReset.Image = My.Resources.tbrResetMa0s24
            ' The button is inserted at position 1 of barMain; MergeAction and MergeIndex take
            ' effect when this tool strip is merged into another.
            Me.tbrReset.MergeAction = System.Windows.Forms.MergeAction.Insert
            Me.tbrReset.MergeIndex = 16
            Me.tbrReset.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            Me.tbrReset.Name = "tbrReset"
            Me.tbrReset.Text = Framework.App.BaseApp.GetString("Re-imposta macchina")

            ' The click handler is attached here because the button exists only from this point,
            ' not in the designer code.
            AddHandler tbrReset.Click, AddressOf tbrReset_Click

            Me.barMain.Items.Insert(1, tbrReset)

            Dim sCue As String = String.Format("({0})", Framework.App.BaseApp.GetString("Data documento"))
            ' Tries the native cue banner first; only if that fails is the custom-painted fallback
            ' created with the same text.
            If Not Framework.UI.cCueBannerEditControlWindowsVista.SetCueBanner(Me.comDtDoc, sCue) Then
                Me.cusdtDoc = New Framework.UI.ucCustomPaintTextBox(Me.comDtDoc)
                cusdtDoc.ShadowText = sCue
            End If

            Me.rtfText = New Framework.UI.RTF.ExtendedRichTextBox
            Me.rtfText.Dock = DockStyle.Fill
            Me.rtfText.BorderStyle = BorderStyle.None
            Me.rtfText.HideSelection = False
            Me.rtfText.ShortcutsEnabled = False
            Me.rtfText.ReadOnly = True
            ' The preview is placed at child index 0 of panPreview, so it docks last and fills
            ' whatever space the panel's other controls leave.
            Me.panPreview.Controls.Add(Me.rtfText)
            Me.panPreview.Controls.SetChildIndex(Me.rtfText, 0)

            Me.grdDirettive.AllowWordWrap = True
            Me.grdDirettive.EmptyListMsg = Framework.App.BaseApp.GetString("Nessuna direttiva trovata per questa localizzazione")

            Me.grdDirettive.ColumnCheckVisible = True
            Me.grdDirettive.ColumnIconVisible = False
            Me.grdDirettive.ColumnRadioVisible = False

            ' Visual Effects.
            Me.grdDirettive.FullRowSelect = True
            Me.grdDirettive.GridLines = True
            Me.grdDirettive.HideSelection = False
            Me.grdDirettive.MultiSelect = False
            Me.grdDirettive.HeaderStyle = ColumnHeaderStyle.None
            Me.grdDirettive.RowHeight = 32
            Me.grdDirettive.OwnerDraw = True

            ' If the saved column layout cannot be loaded, the grid starts disabled.
            If Not Me.grdDirettive.LoadLayout("DC3.DOC.DAT") Then
                Me.grdDirettive.Enabled = False
            End If
        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Try
    End Sub

#End Region ' Private

#Region " Interface ISupportsEdit "
    ''' <summary>
    ''' Every edit capability below reports False and every edit command is an empty method, so this
    ''' form reports no clipboard, undo, selection or properties support through ISupportsEdit.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(False), System.ComponentModel.DesignerSerializationVisibility(0)> Public ReadOnly Property CanCopy As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanCopy
        Get
            Return False
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(False), System.ComponentModel.DesignerSerializationVisibility(0)> Public ReadOnly Property CanCut As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanCut
        Get
            Return False
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(False), System.ComponentModel.DesignerSerializationVisibility(0)> Public ReadOnly Property CanDelete As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanDelete
        Get
            Return False
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(False), System.ComponentModel.DesignerSerializationVisibility(0)> Public ReadOnly Property CanPaste As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanPaste
        Get
            Return False
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(False), System.ComponentModel.DesignerSerializationVisibility(0)> Public ReadOnly Property CanRedo As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanRedo
        Get
            Return False
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(False), System.ComponentModel.DesignerSerializationVisibility(0)> Public ReadOnly Property CanSelectAll As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanSelectAll
        Get
            Return False
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(False), System.ComponentModel.DesignerSerializationVisibility(0)> Public ReadOnly Property CanShowProperties As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanShowProperties
        Get
            Return False
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(False), System.ComponentModel.DesignerSerializationVisibility(0)> Public ReadOnly Property CanUndo As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanUndo
        Get
            Return False
        End Get
    End Property

    Public Sub Copy() Implements Framework.UI.Menu.ISupportsEdit.Copy
    End Sub

    Public Sub Cut() Implements Framework.UI.Menu.ISupportsEdit.Cut
    End Sub

    Public Sub Delete() Implements Framework.UI.Menu.ISupportsEdit.Delete
    End Sub

    Public Sub Paste() Implements Framework.UI.Menu.ISupportsEdit.Paste
    End Sub

    Public Sub Redo() Implements Framework.UI.Menu.ISupportsEdit.Redo
    End Sub

    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(False), System.ComponentModel.DesignerSerializationVisibility(0)> Public ReadOnly Property RedoVisible As Boolean Implements Framework.UI.Menu.ISupportsEdit.RedoVisible
        Get
            Return False
        End Get
    End Property

    Public Sub SelectAll() Implements Framework.UI.Menu.ISupportsEdit.SelectAll
    End Sub

    Public Sub ShowProperties() Implements Framework.UI.Menu.ISupportsEdit.ShowProperties
    End Sub

    Public Sub Undo() Implements Framework.UI.Menu.ISupportsEdit.Undo
    End Sub

    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(False), System.ComponentModel.DesignerSerializationVisibility(0)> Public ReadOnly Property UndoVisible As Boolean Implements Framework.UI.Menu.ISupportsEdit.UndoVisible
        Get
            Return False
        End Get
    End Property
#End Region ' Interface ISupportsEdit
End Class
