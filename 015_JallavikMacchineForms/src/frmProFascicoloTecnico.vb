' Edits one technical-file document, which is a FascicoloTecnico row, together with its single
' detail row. The detail row lives in a table chosen by the document type and is bound through
' bsOggettoEsterno. Before use, the base class runs proInit and then eInitExternal, which load
' norms, risk-assessment schemes and machines into ConsumerDataSource. A new item or a load then
' sets SelectedDocument and Tipo, and the Tipo setter rebinds the detail controls for that type.
' On save, eBeforeUpdate prepares companion rows and the thematic group, eUpdate names the tables
' to write, and eAfterUpdate reorders the machine's documents. All these steps share the GUIDP_*
' fields, Tipo and SelectedVR1, so they rely on the base class raising its events in that order.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.ComboBoxes
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.List
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Macchine.App
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework.Users
Imports System.ComponentModel

''' <summary>
''' The window registers under the key "FascicoloTecnico.pro" and customises frmPro through
''' overrides and base-class events, not through its own data access.
''' </summary>
<CALVIVANWindow("FascicoloTecnico.pro", False)> Public Class frmProFascicoloTecnico
    Inherits Core.WinManager.Forms.frmPro

#Region " Private Declarations "

    ''' <summary>
    ''' Holds the 16x16 icons created for DataMemberTable. The state combo uses them to show an icon
    ''' per state; the field stays Nothing if the locale dataset has no tables.
    ''' </summary>
    Private ilStato16 As ImageList = Nothing

    ''' <summary>
    ''' Fallback cue-text painters for the two date boxes. They are created only when the native cue
    ''' banner cannot be set, so each may remain Nothing.
    ''' </summary>
    Private cusdtDoc As ucCustomPaintTextBox = Nothing
    Private cusdtFine As ucCustomPaintTextBox = Nothing

    ''' <summary>
    ''' Created in proInit on the "Counter" connection. CIDefault reads numbers from it, and
    ''' eBeforeUpdate saves it before every update.
    ''' </summary>
    Private cCount As clContatore = Nothing

    ''' <summary>
    ''' Used by proLoadSchemi to build and fill the DOCFTVR_VIEW join table from docFTVR.
    ''' </summary>
    Private cDsHelper As clDataSetHelper = Nothing

    ''' <summary>
    ''' Name of the derived table added to ConsumerDataSource; bsSchema and comGUID_SchemaVR are
    ''' bound to it.
    ''' </summary>
    Private Const DOCFTVR_VIEW As String = "docFTVRFascicoloTecnicoView"

    ''' <summary>
    ''' Columns for the join view: docFTVR's own fields plus parent FascicoloTecnico fields reached
    ''' through the FK_docFTVR_FascicoloTecnico relation. Aliases rename them, so the view's "CI" is
    ''' the parent's Titolo and the parent's CI becomes "Maschera". That is why the scheme combo,
    ''' which displays "CI", shows titles.
    ''' </summary>
    Private Const DOCFTVR_VIEW_FIELDS As String = _
    "GUID, FK_docFTVR_FascicoloTecnico.Titolo CI, FK_docFTVR_FascicoloTecnico.Stato Stato," & _
    " FK_docFTVR_FascicoloTecnico.Tipo Tipo, FK_docFTVR_FascicoloTecnico.Revisione Revisione," & _
    " GUID_Norma, Firma, Mansione, FK_docFTVR_FascicoloTecnico.CI Maschera, FK_docFTVR_FascicoloTecnico.DS DS," & _
    " FK_docFTVR_FascicoloTecnico.Localizzazione Localizzazione"

#End Region

#Region " Private Flag "

    ''' <summary>
    ''' Read in proInit from the user's configuration. TipoParent checks it for the substring
    ''' "frmProFascicoloTecnico.Tipo" to keep the type combo editable.
    ''' </summary>
    Private sDebugFeatures As String = String.Empty

    ''' <summary>
    ''' Cache for AutorizzazioneMinimaRichiesta. It is filled on the first read and then returned
    ''' unchanged.
    ''' </summary>
    Private cAutMin As clAutorizzazioneUtente = Nothing

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Builds the controls, binds the lookup combos to the application's locale dataset and
    ''' subscribes to the base events that are not wired with Handles.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        ' Aggiornamento dell'ordine degli elementi per risolvere un 
        ' bug in cui la griglia risultava sottostare al pannello
        ' di progress situato nella base frmPro sottostante al
        ' layout principale
        ' Vds. inoltre la procedura frmPro_Layout
        MyBase.Controls.SetChildIndex(Me.panMain, 0)
        ' Lower child indexes sit in front in the z-order and are docked last, so panMain ends up
        ' above the console and title panels inherited from frmPro.
        MyBase.Controls.SetChildIndex(MyBase.panConsole, 1)
        MyBase.Controls.SetChildIndex(MyBase.panTitolo, 2)

        ' Impostazione a null per evitare l'anomala selezione automatica
        DirectCast(Me.comLocale, Control).Tag = Nothing

        'Add any initialization after the InitializeComponent() call.
        If Not BaseApp.DesignMode Then
            ' Skipped at design time so that the designer does not run font fixes or locale
            ' lookups.
            BaseApp.FixDefaultFont(MyBase.Controls)

            ' Traduzione degli elementi grafici
            If (BaseApp.Current.LocaleDataSet.Tables.Count > 0) Then
                ' Wraps each translated label in parentheses; for example, a translation "Data
                ' documento" becomes the cue text "(Data documento)".
                Const CUE_BANNER_PROMPT As String = "({0})"

                ' Date
                Dim sCueBanner As String = String.Format(CUE_BANNER_PROMPT, _
                BaseApp.GetString("Data documento"))
                ' SetCueBanner returns False when the native banner cannot be applied. Only then
                ' is a ucCustomPaintTextBox created to paint the shadow text instead.
                If cCueBannerEditControlWindowsVista.SetCueBanner(Me.comDocdtDoc, sCueBanner) = False Then
                    cusdtDoc = New ucCustomPaintTextBox(Me.comDocdtDoc)
                    cusdtDoc.ShadowText = sCueBanner
                End If

                sCueBanner = String.Format(CUE_BANNER_PROMPT, _
                BaseApp.GetString("Data di fine"))
                If cCueBannerEditControlWindowsVista.SetCueBanner(Me.comDocdtFine, sCueBanner) = False Then
                    cusdtFine = New ucCustomPaintTextBox(Me.comDocdtFine)
                    cusdtFine.ShadowText = sCueBanner
                End If

                ' Icone
                ilStato16 = _
                absIconManager.Current.CreateImageList(DataMemberTable, enIconState.IconOnly, enIconSize.Size16x16)

                ' Stato
                Me.comStato.ImageList = ilStato16

                ' Oggetto di valutazione
                Me.comDocNorma.SetIconLibrary(True)
                ' The norm and scheme combos take their icons from the library, while the state
                ' combo uses the image list built just above.
                Me.comGUID_SchemaVR.SetIconLibrary(True)

                ' Tipo
                Me.comTipo.SetIconLibrary(True)

                ' Macchine
                Me.grdMacchina.SmallImageList = _
                absIconManager.Current.Library(enIconSize.Size16x16)

                ' Stato
                Me.bsLocaleStato.DataSource = _
                CType(BaseApp.Current.LocaleDataSet, DataSet)
                ' The state list is the locale table "StatoFascicoloTecnico". The combo shows DS
                ' with the icon at IconIndex and stores CI as its value.
                Me.bsLocaleStato.DataMember = _
                "StatoFascicoloTecnico"
                Me.comStato.DisplayMember = _
                "DS"
                Me.comStato.DisplayIconMember = _
                "IconIndex"
                Me.comStato.ValueMember = _
                "CI"

                ' DataSource is assigned after the display, icon and value members, so the combo
                ' binds once with its columns already named.
                Me.comStato.DataSource = Me.bsLocaleStato

                ' Tipo
                Me.bsLocaleTipo.DataSource = _
                CType(BaseApp.Current.LocaleDataSet, DataSet)
                ' The type list is the locale table "TipoFascicoloTecnico". Its Filter is set
                ' later by TipoParent to limit the choices to children of a parent type.
                Me.bsLocaleTipo.DataMember = _
                "TipoFascicoloTecnico"
                Me.comTipo.DisplayMember = _
                "DS"
                Me.comTipo.DisplayIconMember = _
                "IconIndex"
                Me.comTipo.ValueMember = _
                "CI"

                ' Same pattern as the state combo: DS is displayed, IconIndex gives the icon and
                ' CI is the value.
                Me.comTipo.DataSource = Me.bsLocaleTipo

                ' Stato Macchina
                Me.bsLocaleStatoMacchina.DataSource = _
                CType(BaseApp.Current.LocaleDataSet, DataSet)
                ' Only the binding source is prepared here; no combo in this form is bound to it.
                Me.bsLocaleStatoMacchina.DataMember = _
                "StatoMacchina"

                ' Moves the statistics grid into the P3 container and lets it fill that space.
                Me.P3.Controls.Add(Me.grdStats)
                Me.grdStats.Dock = DockStyle.Fill

            End If
        End If

        ' These four handlers are attached by hand because they use the base events directly
        ' rather than through Handles clauses.
        AddHandler MyBase.eBeforeNewItem, AddressOf Me.frmProFascicoloTecnico_eBeforeNewItem
        AddHandler MyBase.eBeforeSync, AddressOf Me.frmProFascicoloTecnico_eBeforeSync
        AddHandler MyBase.eSync, AddressOf Me.frmProFascicoloTecnico_eSync
        AddHandler MyBase.eAfterSync, AddressOf Me.frmProFascicoloTecnico_eAfterSync
    End Sub

#End Region

#Region " Overrides "

    ''' <summary>
    ''' Must create ConsumerDataSource before the helper and the counter, because both take it in
    ''' their constructors. The base proInit is called last, once the dataset and the icon-refresh
    ''' delegate exist.
    ''' </summary>
    Protected Overrides Function proInit() As Boolean
        Me.ConsumerDataSource = New cemfuDataSet
        Me.cDsHelper = _
        New clDataSetHelper(Me.ConsumerDataSource)

        ' The counter keeps its own connection, named "Counter", separate from the document data.
        Me.cCount = _
        New clContatore( _
        BaseApp.Current.ConnectionMan.MyConnection("Counter").ConnectionString, _
        Me.ConsumerDataSource)

        ' Rimangono necessarie per aggiornare l'icona
        Me.IsModiChangedDelegate = _
        Sub(sender As Object, e As EventArgs)
            ' The base class invokes this when the modified state changes, so the document icon
            ' follows the row's state.
            Me.proUpdateIcon(Me.SelectedDocument)
        End Sub

        ' Empty when the configuration key holds nothing, in which case no debug behaviour is
        ' turned on.
        Me.sDebugFeatures = clUtente.CurrentUser.Configurazione("CEM475.System.Debug.Features")

        Return MyBase.proInit

    End Function


    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Localizable(False)> _
    Protected Overrides ReadOnly Property FactoryConfiguration() As String
        Get
            ' Name of the data-object factory configuration. Its files are looked up in the
            ' application's folder, as returned by FactoryDataPath.
            Return "cemfu.sqlclient"

        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Localizable(False)> _
    Protected Overrides ReadOnly Property FactoryDataPath() As String
        Get
            Return My.Application.Info.DirectoryPath
        End Get
    End Property

    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Localizable(False)> _
    Protected Overrides ReadOnly Property DataMemberTable() As String
        Get
            ' Main table of the form. It also names the icon set, the validation target and the
            ' data object used to fetch machines.
            Return "FascicoloTecnico"
        End Get
    End Property

#Region " Extra Parameters "

    ''' <summary>
    ''' Getting defers to the base. Setting also stores the value in the base and copies the three
    ''' parent keys into the GUIDP_* properties.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Localizable(False)> _
    Default Public Overrides Property ExtraParameters(ByVal sKey As String) As Object
        Get
            Return MyBase.ExtraParameters(sKey)
        End Get
        Set(ByVal value As Object)
            MyBase.ExtraParameters(sKey) = value

            ' Accepts a Guid or its string form. A string such as
            ' "3f2504e0-4f89-11d3-9a0c-0305e82c3301" goes through New Guid, and a malformed one
            ' throws FormatException. Values of any other type are stored but not copied.
            If sKey = "GUIDP" And (Not value Is Nothing) Then
                If TypeOf (value) Is Guid Then
                    Me.GUIDP_Macchina = CType(value, Guid)

                ElseIf TypeOf (value) Is String Then
                    Me.GUIDP_Macchina = New Guid(CType(value, String))

                End If

            ElseIf sKey = "GUIDP_AZIENDA" And (Not value Is Nothing) Then
                If TypeOf (value) Is Guid Then
                    Me.GUIDP_Azienda = CType(value, Guid)

                ElseIf TypeOf (value) Is String Then
                    Me.GUIDP_Azienda = New Guid(CType(value, String))

                End If

            ElseIf sKey = "GUIDP_PROGETTO" And (Not value Is Nothing) Then
                If TypeOf (value) Is Guid Then
                    Me.GUIDP_Progetto = CType(value, Guid)

                ElseIf TypeOf (value) Is String Then
                    Me.GUIDP_Progetto = New Guid(CType(value, String))

                End If

            End If
        End Set
    End Property

#End Region

#Region " CI "

    ''' <summary>
    ''' Gives the label of the current document in any table that contains it. The row is located by
    ''' Me.GUID; its CI is preferred, then Titolo, otherwise the result is empty.
    ''' </summary>
    Protected Overrides ReadOnly Property CI(ByVal sTable As String) As String
        Get
            Dim sReturn As String = String.Empty
            Dim dt As DataTable = Nothing
            Dim dr As DataRow = Nothing

            Try
                If (Not Me.ConsumerDataSource Is Nothing) Then
                    If (Me.ConsumerDataSource.Tables.Contains(sTable)) Then
                        dt = Me.ConsumerDataSource.Tables(sTable)
                        ' Rows.Find needs a primary key on the table. If there is none, the
                        ' exception is caught below and the result is empty.
                        dr = dt.Rows.Find(Me.GUID)
                        If (Not dr Is Nothing) Then
                            If (dt.Columns.Contains("CI")) AndAlso (dr.IsNull("CI") = False) Then
                                sReturn = CType(dr.Item("CI"), String)
                            ElseIf (dt.Columns.Contains("Titolo")) AndAlso (dr.IsNull("Titolo") = False) Then
                                sReturn = CType(dr.Item("Titolo"), String)
                            End If
                        End If
                    End If
                End If

            Catch ex As Exception
                ' Any failure is logged and the title falls back to an empty label; the form does
                ' not raise an error here.
                sReturn = String.Empty
                BaseApp.Current.GlobalLogger.Append(ex)

            Finally

            End Try

            Return sReturn
        End Get
    End Property

#End Region

#End Region

#Region " Title "

    ''' <summary>
    ''' Builds the window caption from the type description. When that part is empty, the generic
    ''' "Proprietà del documento" is used; otherwise the caption takes the type and the document's
    ''' CI.
    ''' </summary>
    Protected Overrides Sub proUpdateTitle()
        Dim sTipoFT As String = _
        sTipoDS.SubStringFromSeparator("-", sTipoDS).Trim

        Dim sTitle As String = String.Empty
        If (String.IsNullOrEmpty(sTipoFT)) Then
            sTitle = BaseApp.GetString("Proprietà del documento")

        Else
            ' A new document shows no CI yet, because its code is only set by priNewItem after the
            ' title is drawn.
            Dim sCI As String = _
            If(Me.isNew, String.Empty, Me.CI)

            sTitle = _
            BaseApp.GetStringFormat("Proprietà {0} {1}", sTipoFT, sCI)

        End If

        Me.Text = sTitle

    End Sub

#End Region

#Region " Errori "

    Protected Overrides Function proERRUnsaved() As Boolean
        ' Raises event 12350 with the document label and returns the event manager's answer
        ' unchanged.
        Return BaseApp.Current.EventMan.Generate(12350, Me.CI)
    End Function

    Protected Overrides Function proERRValidation(ByVal sDettagli As String) As Boolean
        Return BaseApp.Current.EventMan.Generate(12360, sDettagli)
    End Function

    ''' <summary>
    ''' Chooses among three events. No exception gives 12345. A DBConcurrencyException, meaning the
    ''' row was changed elsewhere, gives 12347. Any other exception gives 12346. The label is passed
    ''' in every case, and the exception too when there is one.
    ''' </summary>
    Protected Overrides Function proERRUpdateItem(ByVal ex As Exception) As Boolean
        Dim bReturn As Boolean

        If (ex Is Nothing) Then
            bReturn = BaseApp.Current.EventMan.Generate(12345, Me.CI)

        ElseIf TypeOf (ex) Is DBConcurrencyException Then
            bReturn = BaseApp.Current.EventMan.Generate(12347, ex, Me.CI)

        Else
            bReturn = BaseApp.Current.EventMan.Generate(12346, ex, Me.CI)

        End If

        Return bReturn
    End Function

#End Region

#Region " Autorizzazioni "

    ''' <summary>
    ''' Computed once per form and cached in cAutMin, so later changes to isNew or the machine do
    ''' not alter the cached authorization.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Localizable(False)> _
    Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta() As clAutorizzazioneUtente
        Get
            If (Me.cAutMin Is Nothing) Then
                If (clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_2 Or clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_1) Then
                    ' For the Config_1 and Config_2 roles, a new document without a machine needs
                    ' authorization 12355. With a machine it needs 12354, and a saved document
                    ' without a machine needs 12305.
                    If (Me.isNew And Me.GUIDP_Macchina = Guid.Empty) Then
                        Me.cAutMin = clUtente.LibreriaAutorizzazioni(12355)

                    ElseIf (Me.GUIDP_Macchina <> Guid.Empty) Then
                        ' Relations are loaded before GUIDP_Azienda and GUIDP_Progetto are read
                        ' below.
                        MyBase.proLoadRelazioni()
                        Me.cAutMin = clUtente.LibreriaAutorizzazioni(12354)

                        ' Config_2 is granted Tutto on the company, and Config_1 on the project,
                        ' so the scope check later finds the parent open.
                        If Me.cAutMin IsNot Nothing AndAlso (clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_2) Then
                            Me.cAutMin.ValorePerGUID(Me.GUIDP_Azienda) = _
                            enValoreAutorizzazione.Tutto
                        ElseIf Me.cAutMin IsNot Nothing Then
                            Me.cAutMin.ValorePerGUID(Me.GUIDP_Progetto) = _
                            enValoreAutorizzazione.Tutto
                        End If

                    ElseIf Not (Me.isNew) Then
                        Me.cAutMin = clUtente.LibreriaAutorizzazioni(12305)

                    End If

                ElseIf (Me.isNew) Then
                    ' For every other role only the new/saved split matters: 12355 for a new
                    ' document and 12305 otherwise.
                    Me.cAutMin = clUtente.LibreriaAutorizzazioni(12355)

                Else
                    Me.cAutMin = clUtente.LibreriaAutorizzazioni(12305)

                End If

                ' When the library has no entry for the chosen ID, the base class's minimum
                ' authorization is used instead.
                If (Me.cAutMin Is Nothing) Then
                    Me.cAutMin = MyBase.AutorizzazioneMinimaRichiesta
                End If
            End If

            Return Me.cAutMin
        End Get
    End Property

    ''' <summary>
    ''' Narrows the base authorization for new documents under IDs 12354 or 12374. Nothing is
    ''' returned unless the relevant parent grants Tutto and the document itself is not marked
    ''' Consenti. AbilitaControlli turns a Nothing result into a read-only form.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Localizable(False)> _
    Public Overrides Property AutorizzazioneUtente() As clAutorizzazioneUtente
        Get
            Dim cReturn As clAutorizzazioneUtente
            Dim cAutorizzazione As clAutorizzazioneUtente = MyBase.AutorizzazioneUtente

            If ((cAutorizzazione.ID = 12354 Or cAutorizzazione.ID = 12374) And Me.isNew) Then
                Me.proLoadRelazioni()

                ' Config_1 is checked on the project and Config_2 on the company. Other roles keep
                ' Guid.Empty as the key.
                Dim gGUIDP As Guid = Guid.Empty
                If (clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_1) Then
                    gGUIDP = Me.GUIDP_Progetto
                ElseIf (clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_2) Then
                    gGUIDP = Me.GUIDP_Azienda
                End If

                ' Worked case: Config_1 with the project at Tutto and the document at NonApplicato
                ' returns the authorization. With the project at anything else, or the document at
                ' Consenti, it returns Nothing.
                If Not (cAutorizzazione.ValorePerGUID(gGUIDP) = enValoreAutorizzazione.Tutto) _
                Or cAutorizzazione.ValorePerGUID(Me.GUID) = enValoreAutorizzazione.Consenti Then
                    cReturn = Nothing
                Else
                    cReturn = cAutorizzazione
                End If

            Else
                cReturn = cAutorizzazione

            End If

            Return cReturn
        End Get
        Set(ByVal value As clAutorizzazioneUtente)
            ' Before storing, a saved document whose own value is NonApplicato inherits Tutto when
            ' its company or project already has Tutto. This applies only to Config roles and to
            ' IDs 12354 or 12374.
            If (clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_1 Or clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_2) _
            AndAlso (value.ID = 12354 Or value.ID = 12374) _
            AndAlso value.ValorePerGUID(Me.GUID) = enValoreAutorizzazione.NonApplicato Then
                Me.proLoadRelazioni()

                If (value.ValorePerGUID(Me.GUIDP_Azienda) = enValoreAutorizzazione.Tutto _
                Or value.ValorePerGUID(Me.GUIDP_Progetto) = enValoreAutorizzazione.Tutto) _
                AndAlso Not Me.isNew Then
                    value.ValorePerGUID(Me.GUID) = enValoreAutorizzazione.Tutto
                End If
            End If

            MyBase.AutorizzazioneUtente = value
        End Set
    End Property

    ''' <summary>
    ''' Sets EnableControls from the authorization, then copies that flag to the signature, role,
    ''' date and locale controls, which are not covered by the base handling.
    ''' </summary>
    Public Overrides Sub AbilitaControlli()
        Dim cAutorizzazione As clAutorizzazioneUtente = Me.AutorizzazioneUtente

        ' A Nothing authorization, for example a new document outside its parent's scope, leaves
        ' the form read-only.
        If (cAutorizzazione Is Nothing) Then
            Me.EnableControls = False

        ElseIf (cAutorizzazione.ID = 12354 Or cAutorizzazione.ID = 12374) Then
            ' Tutto on the company, the project or the document itself enables editing. The
            ' machine grid stays disabled, so the document cannot be moved to another machine
            ' under this scope.
            If (cAutorizzazione.ValorePerGUID(Me.GUIDP_Azienda) = enValoreAutorizzazione.Tutto _
            Or cAutorizzazione.ValorePerGUID(Me.GUIDP_Progetto) = enValoreAutorizzazione.Tutto _
            Or cAutorizzazione.ValorePerGUID(Me.GUID) = enValoreAutorizzazione.Tutto) Then
                Me.EnableControls = True
                Me.grdMacchina.Enabled = False
            Else
                Me.EnableControls = False
            End If

        Else
            MyBase.AbilitaControlli()

        End If

        ' The read-only and enabled states are applied after both branches, so they follow
        ' whichever EnableControls value was chosen.
        Me.txtDocFirma.ReadOnly = Not Me.EnableControls
        Me.txtDocMansione.ReadOnly = Me.txtDocFirma.ReadOnly

        Me.comDocdtDoc.Enabled = Me.EnableControls
        Me.comDocdtFine.Enabled = Me.comDocdtDoc.Enabled

        Me.comLocale.Enabled = Me.EnableControls
    End Sub

    ''' <summary>
    ''' Checks preconditions for opening the form in a fixed order: database revision check 52
    ''' first, then at least one company, one project and one machine. The first failure raises its
    ''' event and stops the checks.
    ''' </summary>
    Public Overrides Function ControllaCondizioni() As Boolean
        Dim bReturn As Boolean = True

        If Not (BaseApp.Current.EventMan.DBRevisionCheck(52)) Then
            bReturn = False

        ElseIf CInt(If(BaseApp.Current.GlobalObject("CountAzienda") Is Nothing, 0, BaseApp.Current.GlobalObject("CountAzienda"))) <= 0 Then
            ' A missing global counter is read as 0. For example, CountAzienda = 3 with
            ' CountProgetto absent passes this test, then fails the next one with event 12342.
            BaseApp.Current.EventMan.Generate(12343)
            bReturn = False

        ElseIf CInt(If(BaseApp.Current.GlobalObject("CountProgetto") Is Nothing, 0, BaseApp.Current.GlobalObject("CountProgetto"))) <= 0 Then
            BaseApp.Current.EventMan.Generate(12342)
            bReturn = False

        ElseIf CInt(If(BaseApp.Current.GlobalObject("CountMacchina") Is Nothing, 0, BaseApp.Current.GlobalObject("CountMacchina"))) <= 0 Then
            BaseApp.Current.EventMan.Generate(12341)
            bReturn = False

        End If

        Return bReturn
    End Function

#End Region

#Region " Eventi "

#Region " Proprietà "

    ''' <summary>
    ''' The docFTVR row of the companion document built for new VR2/VX2 documents in
    ''' priBeforeUpdateFT. priAssegnaGruppoTematico uses it to tell the pair's rows apart.
    ''' </summary>
    Private rowSelectedVR1 As cemfuDataSet.docFTVRRow = Nothing
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Localizable(False)> _
    Public Overridable Property SelectedVR1() As cemfuDataSet.docFTVRRow
        Get
            Return Me.rowSelectedVR1
        End Get
        Protected Set(ByVal rowValue As cemfuDataSet.docFTVRRow)
            Me.rowSelectedVR1 = rowValue
        End Set
    End Property

    ' Rows (Documento selezionato)
    Private WithEvents rowSelectedDocumentExternal As DataRow = Nothing
    ''' <summary>
    ''' The detail row of the current document in the table chosen by Tipo. It is cleared before
    ''' each load and set by priNewItem or eAfterSync.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Localizable(False)> _
    Public Overridable Property SelectedDocumentExternal() As DataRow
        Get
            Return Me.rowSelectedDocumentExternal
        End Get
        Protected Set(ByVal rowValue As DataRow)
            ' Assigning the same instance again is ignored.
            If (Me.rowSelectedDocumentExternal Is rowValue) = False Then
                Me.rowSelectedDocumentExternal = CType(rowValue, DataRow)
            End If
        End Set
    End Property

    ' Rows (Documento selezionato)
    Private rowSelectedDocument As cemfuDataSet.FascicoloTecnicoRow = Nothing
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Localizable(False)> _
    Public Overridable Property SelectedDocument() As cemfuDataSet.FascicoloTecnicoRow
        Get
            Return Me.rowSelectedDocument
        End Get
        Protected Set(ByVal rowValue As cemfuDataSet.FascicoloTecnicoRow)
            ' Also derives the document's language and label. A row with Localizzazione " it "
            ' yields "IT", a null Localizzazione takes the application language in upper case, and
            ' the label becomes the row's FullName.
            Me.rowSelectedDocument = rowValue
            If (rowValue Is Nothing = False) Then
                Me.LocalizzazioneDocumento = _
                If(rowValue.IsLocalizzazioneNull, _
                    BaseApp.Localisation.ToUpperInvariant, _
                    rowValue.Localizzazione.Trim.ToUpperInvariant)

                Me.CI = rowValue.FullName

            Else
                ' Clearing the document empties both the language and the label shown on the
                ' panel.
                Me.LocalizzazioneDocumento = String.Empty

                ' Imposta il titolo del pannello in fase di chiusura
                Me.CI = String.Empty

            End If
        End Set
    End Property

    Private sLocalizzazioneDocumento As String = String.Empty
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Localizable(False)> _
    Public Overridable Property LocalizzazioneDocumento() As String
        Get
            Return Me.sLocalizzazioneDocumento
        End Get
        Protected Set(ByVal sValue As String)
            Me.sLocalizzazioneDocumento = sValue
        End Set
    End Property

    ' Tipo
    Private sTipo As String = String.Empty
    Private sTipoDS As String = String.Empty
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Localizable(False)> _
    Public Overridable Property Tipo() As String
        Get
            Return Me.sTipo
        End Get
        Protected Set(ByVal sValue As String)
            ' Acts only when the type really changes. It resolves the type description from the
            ' locale table and then rebinds the detail controls, so setting the same type again
            ' does not rebind.
            If (Me.sTipo <> sValue) Then
                Me.sTipo = sValue
                Me.sTipoDS = String.Empty

                Try
                    ' The locale table is keyed by the upper-case type code, so "vr1" and "VR1"
                    ' find the same row.
                    Dim rowLocale As DataRow = _
                    BaseApp.Current.LocaleDataSet.Tables("TipoFascicoloTecnico").Rows.Find(Me.sTipo.ToUpperInvariant)
                    If (Not rowLocale Is Nothing) Then
                        If (rowLocale.IsNull("DS") = False) Then
                            Me.sTipoDS = rowLocale.Item("DS").ToString
                        End If
                    End If

                Catch ex As Exception
                    Me.sTipoDS = String.Empty

                Finally
                    ' The Finally block runs after both a successful lookup and a failed one. A
                    ' missing row, a null DS or an exception all end with the lower-case
                    ' translation of "Documento".
                    If (String.IsNullOrEmpty(Me.sTipoDS)) Then
                        Me.sTipoDS = BaseApp.GetString("Documento").ToLowerInvariant
                    End If

                End Try

                ' Rebinding depends on the new type, so it runs only after sTipo is stored.
                Me.priBindExternalControls()

            End If
        End Set
    End Property

    Private sTipoParent As String = String.Empty
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Localizable(False)> _
    Public Overridable Property TipoParent() As String
        Get
            Return Me.sTipoParent
        End Get
        Protected Set(ByVal sValue As String)
            ' An empty parent type detaches the type-change handler and removes the type filter.
            ' The combo stays disabled unless the debug feature string enables it.
            If (String.IsNullOrEmpty(sValue) = True) Then
                RemoveHandler eChangedFieldValue, AddressOf Me.frmProFascicoloTecnico_eChangedFieldValue
                Me.sTipoParent = String.Empty

                ' HACK: abilitazione del controllo nel caso di debugging sui campi
                If (Me.sDebugFeatures.Contains("frmProFascicoloTecnico.Tipo") = True) Then
                    ' The debug exception follows the base enabled state rather than forcing the
                    ' combo on.
                    Me.comTipo.Enabled = MyBase.EnableControls

                Else
                    Me.comTipo.Enabled = False

                End If

                ' Rimozione filtro
                Me.bsLocaleTipo.Filter = String.Empty

            Else
                If (Me.sTipoParent <> sValue) Then
                    Me.sTipoParent = sValue
                    ' With a parent type the user may pick a sibling type. The handler then
                    ' rebuilds the new item when Tipo changes, and the list keeps types whose
                    ' Parents contain the code; "VR" gives " Parents LIKE '%VR%' ".
                    AddHandler eChangedFieldValue, AddressOf Me.frmProFascicoloTecnico_eChangedFieldValue

                    ' Abilitazione
                    Me.comTipo.Enabled = MyBase.EnableControls

                    ' Aggiorna il filtro
                    Me.bsLocaleTipo.Filter = _
                    String.Format(" Parents LIKE '%{0}%' ", Me.sTipoParent)

                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Norm handed over through the "GUID_Norma" extra parameter. priNewItem uses it as the detail
    ''' row's default norm.
    ''' </summary>
    Private gGUID_Norma As Guid = Guid.Empty
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Localizable(False)> _
    Public Overridable Property GUID_Norma() As Guid
        Get
            Return Me.gGUID_Norma
        End Get
        Protected Set(ByVal gValue As Guid)
            Me.gGUID_Norma = gValue
        End Set
    End Property

    ''' <summary>
    ''' The machine the document had when loaded. priBeforeUpdateFT and priAfterUpdateFT compare it
    ''' with GUIDP_Macchina to tell whether the save moves the document.
    ''' </summary>
    Private gGUIDP_MacchinaOLD As Guid = Guid.Empty
    ''' <summary>
    ''' Set from the "GUIDP" extra parameter, from the loaded row, or again from the row in
    ''' priBeforeUpdateFT. Guid.Empty means no machine.
    ''' </summary>
    Private gGUIDP_Macchina As Guid = Guid.Empty
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Localizable(False)> _
    Public Overridable Property GUIDP_Macchina() As Guid
        Get
            Return Me.gGUIDP_Macchina
        End Get
        Protected Set(ByVal gValue As Guid)
            Me.gGUIDP_Macchina = gValue
        End Set
    End Property

    Private gGUIDP_Progetto As Guid = Guid.Empty
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Localizable(False)> _
    Public Overridable Property GUIDP_Progetto() As Guid
        Get
            Return Me.gGUIDP_Progetto
        End Get
        Protected Set(ByVal gValue As Guid)
            Me.gGUIDP_Progetto = gValue
        End Set
    End Property

    Private gGUIDP_Azienda As Guid = Guid.Empty
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Localizable(False)> _
    Public Overridable Property GUIDP_Azienda() As Guid
        Get
            Return Me.gGUIDP_Azienda
        End Get
        Protected Set(ByVal gValue As Guid)
            Me.gGUIDP_Azienda = gValue
        End Set
    End Property

    ''' <summary>
    ''' Default code for the current Tipo.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Localizable(False)> _
    Public Overridable ReadOnly Property CIDefault() As String
        Get
            Return _
            Me.CIDefault(Me.Tipo)

        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string when the type is empty, when there is no machine, or when anything
    ''' fails. Otherwise the code has the form prefix-counter/counter.
    ''' </summary>
    Public Overridable ReadOnly Property CIDefault(ByVal sTipoFT As String) As String
        Get
            Dim ciReturn As String = _
            String.Empty

            Try
                ' Both conditions are evaluated because And does not short-circuit; both are
                ' simple reads here.
                If (Not String.IsNullOrEmpty(sTipoFT) And Me.GUIDP_Macchina <> Guid.Empty) Then

                    Dim sPrefix As String = _
                    String.Empty

                    ' The first counter is scoped to documents of this type on this machine, so
                    ' each machine keeps its own numbering per type.
                    Dim sFilter As String = _
                    String.Format(" Tipo = '{0}' AND GUIDP_Macchina = '{1}' ", sTipoFT, Me.GUIDP_Macchina.ToString)

                    Dim sFormat As String = _
                    "{0}-{1}/{2}"

                    ' The prefix comes from the Prefix column of the type's locale row. A missing
                    ' row, a null value or a lookup error falls back to the upper-case type code.
                    Try
                        Dim rowLocale As DataRow = _
                        BaseApp.Current.LocaleDataSet.Tables("TipoFascicoloTecnico").Rows.Find(sTipoFT.ToUpperInvariant)
                        If (Not rowLocale Is Nothing) Then
                            If (rowLocale.IsNull("Prefix") = False) Then
                                sPrefix = rowLocale.Item("Prefix").ToString
                            End If
                        End If

                    Catch ex As Exception
                        sPrefix = String.Empty

                    Finally
                        If (String.IsNullOrEmpty(sPrefix)) Then
                            sPrefix = sTipoFT.ToUpperInvariant
                        End If

                    End Try

                    ' For example, prefix "VR", a per-machine counter of 3 and a global
                    ' "FascicoloTecnico.CI" counter of 57 give "VR-3/57".
                    ciReturn = _
                    String.Format(sFormat, sPrefix, Me.cCount.GetCounter("FascicoloTecnico", sFilter), Me.cCount.GetCounter("FascicoloTecnico.CI"))

                End If

            Catch ex As Exception
                ciReturn = String.Empty
                BaseApp.Current.GlobalLogger.Append(ex)

            End Try

            Return ciReturn

        End Get
    End Property

    ''' <summary>
    ''' Filled only by proLoadSchemi for new documents. It maps a norm's GUID to the question tables
    ''' used for that norm's schemes.
    ''' </summary>
    Private dicTipoSchemaProcessi As Generic.Dictionary(Of Guid, DataSet) = Nothing
    Public ReadOnly Property TipoSchemaProcessi(ByVal gGUIDSchema As Guid) As DataSet
        Get
            Dim dsValue As DataSet = _
            Nothing

            ' Returns Nothing both when the map was never built and when the norm has no entry.
            If (Me.dicTipoSchemaProcessi Is Nothing = False AndAlso Me.dicTipoSchemaProcessi.TryGetValue(gGUIDSchema, dsValue) = False) Then
                dsValue = Nothing
            End If

            Return dsValue
        End Get
    End Property

#End Region

#Region " Delegate Filtro "

    ''' <summary>
    ''' Handler that refilters the scheme list when the norm or the locale changes. The Tipo binding
    ''' sets it to the VR or VX variant.
    ''' </summary>
    Private deleSelectedIndexChangedFilterDelegate As EventHandler = Nothing
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    <Localizable(False)> _
    Public Property SelectedIndexChangedFilterDelegate() As EventHandler
        Get
            Return Me.deleSelectedIndexChangedFilterDelegate
        End Get
        Protected Set(ByVal deleValue As EventHandler)
            ' The previous handler is detached from both combos before the new one is attached, so
            ' assigning it again never stacks handlers. Assigning Nothing only detaches.
            If (Not Me.deleSelectedIndexChangedFilterDelegate Is Nothing) Then
                RemoveHandler Me.comDocNorma.SelectedIndexChanged, Me.deleSelectedIndexChangedFilterDelegate
                RemoveHandler Me.comLocale.SelectedIndexChanged, Me.deleSelectedIndexChangedFilterDelegate
            End If

            Me.deleSelectedIndexChangedFilterDelegate = deleValue

            If (Not Me.deleSelectedIndexChangedFilterDelegate Is Nothing) Then
                AddHandler Me.comDocNorma.SelectedIndexChanged, Me.deleSelectedIndexChangedFilterDelegate
                AddHandler Me.comLocale.SelectedIndexChanged, Me.deleSelectedIndexChangedFilterDelegate
            End If
        End Set
    End Property

#End Region

#Region " Caricamento dati dinamici "

    ''' <summary>
    ''' Fetches the norms, with their statistics, into ConsumerDataSource and binds them to the norm
    ''' combo. Returns False and logs on failure.
    ''' </summary>
    Protected Function proLoadNorme() As Boolean
        Dim bReturn As Boolean = False
        Try
            Dim oFT As IDataObject(Of DataSet) = _
            Me.factory.Create(Of DataSet)("Norma")

            ' The command asks for the Norma and Statistiche tables, so both are filled in a
            ' single call.
            Using command As New DataObjectCommand("GetNorme", Nothing, New String() {"Norma", "Statistiche"})
                oFT.Fill(Me.ConsumerDataSource, command)

            End Using

            bReturn = True

            ' Impostazione sul binding source
            Me.bsNorma.DataMember = _
            "Norma"

            ' DataMember is set before DataSource so the binding source resolves the Norma table
            ' at once.
            Me.bsNorma.DataSource = _
            Me.ConsumerDataSource

            ' System norms (SYS) sort first, then by type, code and language.
            Me.bsNorma.Sort = _
            " SYS DESC, Tipo ASC, CI ASC, Localizzazione ASC "

            Me.comDocNorma.LocaleImageList = _
            absIconManager.Current.LibraryLocale(enIconSize.Size16x16)

            Me.comDocNorma.LocaleColumnName = "Localizzazione"
            Me.comDocNorma.LocaleCompatibility = "BaseApp"

            Me.comDocNorma.DisplayMember = "CI"
            Me.comDocNorma.ValueMember = "GUID"

            ' The combo stores the norm's GUID, which is bound to the detail row's GUID_Norma, and
            ' shows its CI.
            Me.comDocNorma.DataSource = Me.bsNorma

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            bReturn = False

        End Try

        Return bReturn
    End Function

    ''' <summary>
    ''' Loads the risk-assessment schemes. New documents also receive a map from norm to question
    ''' set, so new schemes can be prepared for either directive. The docFTVR join view is then
    ''' built and bound to the scheme combo.
    ''' </summary>
    Protected Function proLoadSchemi() As Boolean
        Dim bReturn As Boolean = False
        Try
            If (Me.isNew) Then
                ' Synchronised only for new documents, before the schemes are loaded.
                DataObjectFactoryAssistant.Instance(Me.factory).SyncRiepilogoRaccoltePericoli(Me.ConsumerDataSource)

                ' Guid.Empty acts as the default key for schemes with no norm. The two 2006/42
                ' spellings share one entry, and the default and 98/37/CE share another.
                Me.dicTipoSchemaProcessi = _
                New Generic.Dictionary(Of Guid, DataSet)

                Dim dsMacDom01 As DataSet = _
                New DataSet

                Dim dsMacDom02 As DataSet = _
                New DataSet

                ' Copies are added because a DataTable can belong to only one DataSet. This also
                ' leaves the application's locale tables unchanged.
                dsMacDom01.Tables.Add(BaseApp.Current.LocaleDataSet.Tables("MacchinaDomanda01").Copy)
                dsMacDom02.Tables.Add(BaseApp.Current.LocaleDataSet.Tables("MacchinaDomanda02").Copy)

                ' Default
                Me.dicTipoSchemaProcessi.Add(Guid.Empty, dsMacDom01)

                ' 98/37/CE
                Me.dicTipoSchemaProcessi.Add(BaseApp.Current.GlobalGUID("98/37/CE"), dsMacDom01)

                ' 2006/42/CE
                Me.dicTipoSchemaProcessi.Add(BaseApp.Current.GlobalGUID("2006/42/CE"), dsMacDom02)
                Me.dicTipoSchemaProcessi.Add(BaseApp.Current.GlobalGUID("2006/42/EC"), dsMacDom02)

                ' If two GlobalGUID lookups return the same GUID, Dictionary.Add throws; the Catch
                ' below then logs it and returns False.
                bReturn = _
                DataObjectFactoryAssistant.Instance(Me.factory).SyncSchemi(Me.ConsumerDataSource, Me.dicTipoSchemaProcessi)

            Else
                bReturn = _
                DataObjectFactoryAssistant.Instance(Me.factory).SyncSchemi(Me.ConsumerDataSource)

            End If

            If (bReturn) Then
                ' The join table is filled and bound only when CreateJoinDataTable returns a
                ' table. Otherwise the scheme combo stays unbound while bReturn remains True.
                If Not (Me.cDsHelper.CreateJoinDataTable(DOCFTVR_VIEW, _
                                                      Me.ConsumerDataSource.Tables("docFTVR"), DOCFTVR_VIEW_FIELDS) Is Nothing) Then
                    Me.cDsHelper.InsertJoinIntoDataTable( _
                    Me.ConsumerDataSource.Tables(DOCFTVR_VIEW), _
                    Me.ConsumerDataSource.Tables("docFTVR"), _
                    DOCFTVR_VIEW_FIELDS)

                    ' Impostazione sul binding source
                    Me.bsSchema.DataMember = _
                    DOCFTVR_VIEW

                    Me.bsSchema.DataSource = _
                    Me.ConsumerDataSource

                    ' Schemes are listed by type, code and language until a filter handler
                    ' replaces this order for new documents.
                    Me.bsSchema.Sort = " Tipo ASC, CI ASC, Localizzazione ASC "

                    Me.comGUID_SchemaVR.LocaleImageList = _
                    absIconManager.Current.LibraryLocale(enIconSize.Size16x16)

                    Me.comGUID_SchemaVR.LocaleColumnName = "Localizzazione"
                    Me.comGUID_SchemaVR.LocaleCompatibility = "BaseApp"

                    Me.comGUID_SchemaVR.DisplayMember = "CI"
                    Me.comGUID_SchemaVR.ValueMember = "GUID"

                    ' The combo stores the docFTVR GUID, which is bound to the detail row's
                    ' GUID_SchemaVR.
                    Me.comGUID_SchemaVR.DataSource = Me.bsSchema
                End If
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            bReturn = False

        End Try

        Return bReturn

    End Function

    ''' <summary>
    ''' Shows the machines as a single-choice list: radio buttons on, check boxes off. Data is
    ''' fetched only if the grid layout "DOC.PRO.MAC" loads.
    ''' </summary>
    Protected Function proLoadMacchine() As Boolean
        Dim bReturn As Boolean = False
        Try
            Me.grdMacchina.ColumnCheckVisible = False
            Me.grdMacchina.ColumnRadioVisible = True
            Me.grdMacchina.ColumnIconVisible = True

            If Me.grdMacchina.LoadLayout("DOC.PRO.MAC", True) Then
                Dim myDataObject As IDataObject(Of DataSet) = _
                        factory.Create(Of DataSet)(DataMemberTable)

                ' GetMacchine runs with no key and no explicit tables; the grid then reads
                ' MacchinaProgettoView from ConsumerDataSource.
                Using myCustomCommand As New DataObjectCommand("GetMacchine", Nothing, New String() {})
                    myDataObject.Execute(ConsumerDataSource, myCustomCommand)
                End Using
                Me.grdMacchina.SetDataSource(Me.ConsumerDataSource, "MacchinaProgettoView")
                bReturn = True
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            bReturn = False

        End Try

        Return bReturn
    End Function

#End Region

#Region " Operazioni sul binding source "

    ''' <summary>
    ''' Rebinds the detail controls for the current Tipo. It picks the detail table, the norm
    ''' filter, the language compatibility set, and whether the norm and scheme combos are shown or
    ''' editable. Nothing happens while Tipo is empty.
    ''' </summary>
    Private Sub priBindExternalControls()
        If (Not String.IsNullOrEmpty(Me.Tipo)) Then
            Dim sFilter As String = _
            String.Empty

            Dim sLocaleCompatibility As String = _
            "BaseApp"

            Dim bNormaEnabled As Boolean = _
            False

            Dim bSchemaVisible As Boolean = _
            False

            Dim bSchemaEnabled As Boolean = _
            False

            ' Reset dei bindings
            If Not (Me.bsOggettoEsterno.DataSource Is Nothing) Then
                ' Pending edits on the old detail row are dropped and its controls unbound before
                ' the table changes, so no binding points at a missing column.
                Me.bsOggettoEsterno.CancelEdit()

                Me.proUnBindControl(Me.comTipo)

                Me.proUnBindControl(Me.txtDocFirma)
                Me.proUnBindControl(Me.txtDocMansione)

                Me.proUnBindControl(Me.comDocdtDoc)
                Me.proUnBindControl(Me.comDocdtFine)

                Me.proUnBindControl(Me.comDocNorma)
                Me.proUnBindControl(Me.comGUID_SchemaVR)

                ' Setting the source to the dataset type clears the old DataMember before the real
                ' dataset is assigned back.
                Me.bsOggettoEsterno.DataSource = GetType(cemfuDataSet)

            End If

            Me.bsOggettoEsterno.DataSource = Me.ConsumerDataSource

            ' The case is chosen on the upper-case code, so lower-case types from extra parameters
            ' match as well.
            Select Case Me.Tipo.ToUpperInvariant
                ' Autocertificazioni
                Case "AS1"
                    ' AS1 uses the self-certification table with the norm combo locked and no norm
                    ' filter.
                    Me.bsOggettoEsterno.DataMember = "docFTAS"
                    sLocaleCompatibility = "AS"

                Case "AS2"
                    Me.bsOggettoEsterno.DataMember = "docFTAS"
                    ' Nuovo oggetto: si filtra il tipo per partire da quello successivo al 98/37/CE
                    If (Me.isNew) Then
                        ' For new AS2 documents the norms offered are system norms that are not
                        ' obsolete, excluding the GUID configured for 98/37/CE.
                        sFilter = _
                        String.Format( _
                        " SYS = 1 AND ( flObsoleto IS NULL OR flObsoleto = 0 ) AND GUID <> '{0}' ", _
                        BaseApp.Current.GlobalGUID("98/37/CE").ToString)

                        bNormaEnabled = True

                    End If
                    sLocaleCompatibility = "AS"

                    ' Verifica di rischio
                Case "VR1", "VR2"
                    ' Both VR types keep their detail in docFTVR. The scheme combo is shown, but
                    ' it can be changed only while the document is new.
                    Me.bsOggettoEsterno.DataMember = "docFTVR"
                    ' Nuovo oggetto: si filtra il tipo per partire da quello successivo al 98/37/CE
                    If (Me.isNew) Then
                        sFilter = _
                        String.Format( _
                        " SYS = 1 AND ( flObsoleto IS NULL OR flObsoleto = 0 ) AND GUID <> '{0}' ", _
                        BaseApp.Current.GlobalGUID("98/37/CE").ToString)

                        bNormaEnabled = True
                        ' The VR handler then refilters schemes whenever the norm or language
                        ' changes.
                        Me.SelectedIndexChangedFilterDelegate = _
                        AddressOf Me.com_SelectedIndexChanged_VR

                    End If
                    sLocaleCompatibility = "VR"
                    bSchemaVisible = True
                    bSchemaEnabled = Me.isNew

                ' Cartello
                Case "CR2"
                    Me.bsOggettoEsterno.DataMember = "docFTVR"
                    ' CR2, the companion document created for VR2/VX2, cannot be moved to another
                    ' machine from this form.
                    Me.grdMacchina.Enabled = False
                    sLocaleCompatibility = "VR"

                Case "AX1", "AX2"
                    Me.bsOggettoEsterno.DataMember = "docFTAS"
                    If (Me.isNew) Then
                        ' AX types offer only non-system norms that are not check lists and not
                        ' obsolete.
                        sFilter = " (((SYS IS NULL) OR (SYS = 0)) AND (Tipo <> 'CKL')) AND (flObsoleto IS NULL OR flObsoleto = 0) "
                        bNormaEnabled = True
                    End If
                    sLocaleCompatibility = "AS"
                    Me.labDocNorma.Text = _
                    Jallavik.Framework.App.BaseApp.GetString("Norma") & ":"

                Case "VX1", "VX2"
                    Me.bsOggettoEsterno.DataMember = "docFTVR"
                    If (Me.isNew) Then
                        ' VX uses the same non-system filter as AX but stores in docFTVR and
                        ' refilters schemes with the VX handler.
                        sFilter = " (SYS IS NULL OR  SYS = 0) AND ( Tipo <> 'CKL' ) AND (flObsoleto IS NULL OR flObsoleto = 0) "
                        bNormaEnabled = True

                        Me.SelectedIndexChangedFilterDelegate = _
                        AddressOf Me.com_SelectedIndexChanged_VX

                    End If
                    sLocaleCompatibility = "VR"
                    Me.labDocNorma.Text = _
                    Jallavik.Framework.App.BaseApp.GetString("Norma") & ":"
                    bSchemaVisible = True
                    bSchemaEnabled = Me.isNew

                ' Check list
                Case "CK1"
                    Me.bsOggettoEsterno.DataMember = "docFTVR"
                    If (Me.isNew) Then
                        ' CK1 offers only non-system check-list norms. Its scheme combo becomes
                        ' editable only for new documents, since bSchemaEnabled stays False
                        ' otherwise.
                        sFilter = " (SYS IS NULL OR  SYS = 0) AND ( Tipo = 'CKL' ) AND (flObsoleto IS NULL OR flObsoleto = 0) "
                        bNormaEnabled = True
                        bSchemaEnabled = True

                        Me.SelectedIndexChangedFilterDelegate = _
                        AddressOf Me.com_SelectedIndexChanged_VX

                    End If
                    sLocaleCompatibility = "VR"
                    Me.labDocNorma.Text = _
                    Jallavik.Framework.App.BaseApp.GetString("Check list") & ":"

                    bSchemaVisible = True

                Case "CKL"
                    Me.bsOggettoEsterno.DataMember = "docFTAS"
                    If (Me.isNew) Then
                        ' CKL picks check-list norms like CK1 but keeps its detail in docFTAS and
                        ' has no scheme.
                        sFilter = " ((( SYS IS NULL ) OR ( SYS = 0 )) AND ( Tipo = 'CKL' )) AND ( flObsoleto IS NULL OR flObsoleto = 0 ) "
                        bNormaEnabled = True
                    End If
                    sLocaleCompatibility = "AS"
                    Me.labDocNorma.Text = _
                    Jallavik.Framework.App.BaseApp.GetString("Check list") & ":"

                Case "DC1", _
                     "DC2", _
                     "DC3"
                    Me.bsOggettoEsterno.DataMember = "docFTDC"
                    ' The DC, DF, MC and LM branches set a filter but leave the norm combo locked.
                    ' Because the filter is applied only to an enabled combo, bsNorma keeps its
                    ' previous filter for these types.
                    sFilter = " (SYS = 1) AND (Tipo = 'DIR') "
                    sLocaleCompatibility = "DC"

                Case "DC4"
                    Me.bsOggettoEsterno.DataMember = "docFTDC"
                    sFilter = " (SYS = 1) AND (Tipo = 'REG') "
                    sLocaleCompatibility = "DC4"

                Case "DF1", _
                     "DF2", _
                     "DI2"
                    Me.bsOggettoEsterno.DataMember = "docFTDF"
                    sFilter = " (SYS = 1) AND (Tipo = 'DIR') "
                    sLocaleCompatibility = "DF"

                Case "DF3"
                    Me.bsOggettoEsterno.DataMember = "docFTDF"
                    sFilter = " (SYS = 1) AND (Tipo = 'REG') "
                    sLocaleCompatibility = "DF3"

                Case "MC1", "MC2"
                    Me.bsOggettoEsterno.DataMember = "docFTMC"
                    sFilter = " SYS = 1 "
                    sLocaleCompatibility = "MC"

                ' Documento Generico
                Case "LM2"
                    Me.bsOggettoEsterno.DataMember = "docFTLM"
                    sFilter = " SYS = 1 "
                    sLocaleCompatibility = "LM"

                    ' Permette l'inserimento di un titolo al tipo LM2
                    Me.proUnBindControl(Me.txtCI)
                    ' LM2 lets the user enter a title, so the code box is rebound to the main
                    ' row's Titolo column.
                    Me.txtCI.Tag = "Titolo"
                    Me.proBindControl(Me.txtCI, "Titolo", Me.bsOggetto)

                Case Else
                    ' Any other code uses docFTEsterno, the table eSync always adds to the load.
                    Me.bsOggettoEsterno.DataMember = "docFTEsterno"

            End Select

            ' The filter is applied only when the form is editable and the type allows a norm
            ' choice; otherwise the combo is simply disabled.
            If (Me.EnableControls And bNormaEnabled) Then
                Me.bsNorma.Filter = _
                sFilter

                Me.comDocNorma.Enabled = _
                bNormaEnabled

            Else
                Me.comDocNorma.Enabled = _
                False

            End If

            ' The scheme label and combo are shown or hidden together. Enabled stays False
            ' whenever they are hidden.
            If (bSchemaVisible) Then
                Me.labGUID_SchemaVR.Visible = True
                Me.comGUID_SchemaVR.Visible = True
                Me.comGUID_SchemaVR.Enabled = _
                bSchemaEnabled

            Else
                Me.labGUID_SchemaVR.Visible = False
                Me.comGUID_SchemaVR.Visible = False
                Me.comGUID_SchemaVR.Enabled = False

            End If

            ' Compilazione della localizzazione
            ' (Rimosso l'elemento vuoto)
            Me.comLocale.Filter = " flEnabled = True "
            ' Only enabled languages are listed, ordered by OrderEU, and the compatibility set
            ' narrows them to the current document family.
            Me.comLocale.Sort = " OrderEU ASC "
            Me.comLocale.Compatibility = sLocaleCompatibility

            ' Mostra i dettagli
            Me.comLocale.ShowDSExtendedValue = True
            ' For a saved document the language combo only gets the field name as its Tag and is
            ' not bound, so its language is not rewritten. A new document binds it to
            ' Localizzazione.
            If (Me.comLocale.Init) Then
                If Not (Me.isNew) Then
                    Me.comLocale.Tag = "Localizzazione"
                Else
                    Me.proBindControl(Me.comLocale, "Localizzazione", Me.bsOggetto)
                End If
            End If


            ' The type is bound to the main row (bsOggetto); all fields below belong to the detail
            ' row (bsOggettoEsterno).
            Me.proBindControl(Me.comTipo, "Tipo", Me.bsOggetto)

            Me.proBindControl(Me.txtDocFirma, "Firma", Me.bsOggettoEsterno)
            Me.proBindControl(Me.txtDocMansione, "Mansione", Me.bsOggettoEsterno)

            Me.proBindControl(Me.comDocdtDoc, "dtDoc", Me.bsOggettoEsterno)
            Me.proBindControl(Me.comDocdtFine, "dtFine", Me.bsOggettoEsterno)

            Me.proBindControl(Me.comDocNorma, "GUID_Norma", Me.bsOggettoEsterno)
            ' The scheme is bound only for types that show it, because only docFTVR rows carry
            ' GUID_SchemaVR.
            If (bSchemaVisible) Then
                Me.proBindControl(Me.comGUID_SchemaVR, "GUID_SchemaVR", Me.bsOggettoEsterno)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Fills the defaults of a new document and adds its detail row. It runs after a new item is
    ''' created and again each time the type changes. Each call adds another row through
    ''' bsOggettoEsterno.AddNew.
    ''' </summary>
    Private Function priNewItem() As Boolean
        Dim bReturn As Boolean = False

        Try
            If Not (Me.SelectedDocument Is Nothing) Then
                ' An empty application language defaults to "IT"; otherwise its upper-case form is
                ' used.
                Me.LocalizzazioneDocumento = _
                If(String.IsNullOrEmpty(BaseApp.Localisation), "IT", BaseApp.Localisation.ToUpperInvariant)

                Me.SelectedDocument.Tipo = _
                Me.Tipo

                If (Me.GUIDP_Macchina <> Guid.Empty) Then
                    Me.SelectedDocument.GUIDP_Macchina = _
                    Me.GUIDP_Macchina

                    ' A code is generated only when a machine is known, because CIDefault returns
                    ' empty without one.
                    Me.CI = _
                    Me.CIDefault

                    Me.SelectedDocument.CI = _
                    Me.CI

                End If

                ' New documents start in state "CRE" with both node positions at 0.
                ' priAfterUpdateFT reorders them later through OrderFT.
                Me.SelectedDocument.Stato = "CRE"

                Me.SelectedDocument.NodoSX = 0
                Me.SelectedDocument.NodoDX = 0

                Me.SelectedDocument.Localizzazione = _
                Me.LocalizzazioneDocumento

                Me.proUpdateIcon(Me.SelectedDocument)
                Me.bsOggetto.ResetBindings(True)

            End If

            ' AddNew on a source bound to a DataTable returns a DataRowView. The position is moved
            ' to it so the bound controls show the new row.
            Dim rowViewEsterno As DataRowView = DirectCast(Me.bsOggettoEsterno.AddNew(), DataRowView)
            Me.bsOggettoEsterno.Position = Me.bsOggettoEsterno.IndexOf(rowViewEsterno)
            Me.SelectedDocumentExternal = rowViewEsterno.Row

            If (Not Me.SelectedDocumentExternal Is Nothing) Then
                Dim dt As DataTable = _
                Me.SelectedDocumentExternal.Table

                If (dt.Columns.Contains("GUID")) Then
                    ' The detail row shares the document's GUID, which is how eAfterSync finds it
                    ' again on a later load.
                    Me.SelectedDocumentExternal.Item("GUID") = _
                    Me.GUID

                End If

                If (dt.Columns.Contains("dtDoc")) Then
                    Me.SelectedDocumentExternal.Item("dtDoc") = _
                    Now()

                End If

                If (dt.Columns.Contains("GUID_Norma")) Then
                    ' AX, VX and CK documents start with no norm, so the user must choose one from
                    ' the filtered list. Every other type gets the handed-over norm or, failing
                    ' that, the global "Direttiva" GUID.
                    If (Me.Tipo.StartsWith("AX") Or Me.Tipo.StartsWith("VX") Or Me.Tipo.StartsWith("CK")) Then
                        Me.SelectedDocumentExternal.Item("GUID_Norma") = _
                        Convert.DBNull

                    Else
                        Dim gGuidNorma As Guid = _
                        If(Me.GUID_Norma = Guid.Empty, BaseApp.Current.GlobalGUID("Direttiva"), Me.GUID_Norma)

                        Me.SelectedDocumentExternal.Item("GUID_Norma") = _
                        gGuidNorma
                    End If
                End If

                ' Aggiunta del DBNull
                If (dt.Columns.Contains("GUID_SchemaVR")) Then
                    ' The scheme starts empty, so validation of GUID_SchemaVR can require a choice
                    ' for VR, VX and CK1.
                    Me.SelectedDocumentExternal.Item("GUID_SchemaVR") = _
                    Convert.DBNull
                End If

            End If

            ' Forces the detail controls to reread the values just written into the row.
            Me.bsOggettoEsterno.ResetBindings(True)

            bReturn = True

        Catch ex As Exception
            bReturn = False
            BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        Return bReturn
    End Function

    ''' <summary>
    ''' Prepares the rows before saving. It refreshes the machine from the row, creates or finds the
    ''' CR2 companion for VR2/VX2, and sets the thematic group. It also resets node positions when
    ''' the machine changes and asks for the default risk assessment of new VR, VX and CK1
    ''' documents. A Nothing row returns True unchanged.
    ''' </summary>
    Private Function priBeforeUpdateFT( _
    ByVal rowFT As cemfuDataSet.FascicoloTecnicoRow) As Boolean

        Dim bReturn As Boolean = True
        Try
            Dim dsCEMFU As cemfuDataSet = _
            Me.ConsumerDataSource

            If Not (rowFT Is Nothing) Then
                Dim sTipoFT As String = If( _
                rowFT.IsTipoNull, _
                String.Empty, rowFT.Tipo.ToUpperInvariant)

                Dim rowFT2 As cemfuDataSet.FascicoloTecnicoRow = _
                Nothing

                ' The machine is taken from the row, so a choice made in the grid overrides the
                ' one handed in by parameters.
                Me.GUIDP_Macchina = _
                If(rowFT.IsGUIDP_MacchinaNull, _
                Guid.Empty, rowFT.GUIDP_Macchina)

                ' For a new VR2 or VX2 document, a second CR2 document with its own docFTVR row is
                ' created in the same dataset. For an existing one, the companion is reached
                ' through SelectedVR1's parent row.
                If (sTipoFT = "VR2" OrElse sTipoFT = "VX2") Then
                    If (Me.isNew) Then
                        rowFT2 = _
                        dsCEMFU.FascicoloTecnico.NewFascicoloTecnicoRow

                        rowFT2.GUID = _
                        Guid.NewGuid

                        If (Me.GUIDP_Macchina <> Guid.Empty) Then
                            rowFT2.GUIDP_Macchina = Me.GUIDP_Macchina

                        Else
                            rowFT2.SetGUIDP_MacchinaNull()

                        End If

                        rowFT2.Tipo = _
                        "CR2"

                        ' The companion's code uses the CR2 prefix and counters; without a machine
                        ' it stays empty.
                        rowFT2.CI = _
                        Me.CIDefault(rowFT2.Tipo)

                        rowFT2.SetDSNull()

                        If (rowFT.IsLocalizzazioneNull) = False Then
                            rowFT2.Localizzazione = _
                            rowFT.Localizzazione

                        Else
                            rowFT2.SetLocalizzazioneNull()

                        End If

                        rowFT2.NodoDX = _
                        0

                        rowFT2.NodoSX = _
                        0

                        rowFT2.SetRevisioneNull()

                        rowFT2.Stato = _
                        "CRE"

                        rowFT2.SetTitoloNull()

                        ' The companion's detail row shares rowFT2's GUID. Its scheme field points
                        ' at this document (Me.GUID), which ties the pair together.
                        Me.SelectedVR1 = dsCEMFU.docFTVR.NewdocFTVRRow

                        Me.SelectedVR1.GUID = rowFT2.GUID
                        Me.SelectedVR1.dtDoc = Now()
                        Me.SelectedVR1.SetdtFineNull()
                        Me.SelectedVR1.SetFirmaNull()
                        Me.SelectedVR1.SetGruppoTematicoNull()
                        ' The norm is copied only when the detail row has one; AX/VX/CK documents
                        ' are saved with a null norm.
                        If (Me.SelectedDocumentExternal.IsNull("GUID_Norma") = False) Then
                            Me.SelectedVR1.GUID_Norma = _
                            CType(Me.SelectedDocumentExternal("GUID_Norma"), Guid)
                        End If
                        Me.SelectedVR1.SetGUID_norPericoloNull()
                        Me.SelectedVR1.GUID_SchemaVR = Me.GUID
                        Me.SelectedVR1.SetMansioneNull()

                        ' Both rows are added before priAssegnaGruppoTematico runs, so its
                        ' FindByGUID lookups can locate SelectedVR1.
                        dsCEMFU.FascicoloTecnico.AddFascicoloTecnicoRow(rowFT2)
                        dsCEMFU.docFTVR.AdddocFTVRRow(Me.SelectedVR1)

                    ElseIf Not (Me.SelectedVR1 Is Nothing) Then
                        ' For a saved document this stays Nothing unless SelectedVR1 was set
                        ' earlier in this form.
                        rowFT2 = Me.SelectedVR1.FascicoloTecnicoRow()

                    End If
                End If

                If (Me.GUIDP_Macchina <> Guid.Empty) Then
                    ' Its Boolean result is not checked, so a failed thematic-group update does
                    ' not block the save.
                    Me.priAssegnaGruppoTematico( _
                    Me.SelectedDocument)
                    ' A new document, or one moved to another machine, gets node positions 0
                    ' together with its companion. The companion also follows the machine, and
                    ' priAfterUpdateFT then reorders the machine's documents.
                    If (Me.isNew OrElse Me.GUIDP_Macchina <> Me.gGUIDP_MacchinaOLD) Then
                        rowFT.NodoSX = 0
                        rowFT.NodoDX = 0

                        If (rowFT2 Is Nothing = False) Then
                            rowFT2.NodoSX = 0
                            rowFT2.NodoDX = 0
                            rowFT2.GUIDP_Macchina = _
                            Me.GUIDP_Macchina

                        End If
                    End If

                End If

                ' Creazione della verifica di rischio di default
                ' se il tipo e' VR, VX o CK1 e il documento e' di
                ' nuova creazione
                If (Me.isNew AndAlso (sTipoFT.StartsWith("VR") Or sTipoFT.StartsWith("VX") Or sTipoFT = "CK1")) Then
                    Dim myCustomObject As IDataObject(Of DataSet) = _
                    Me.factory.Create(Of DataSet)("docFTVR")

                    ' CreateDefaultVR is keyed by the document's GUID and fills docFTVR. It runs
                    ' only on the first save.
                    Using myCustomCommand As New DataObjectCommand("CreateDefaultVR", rowFT.GUID, New String() {"docFTVR"})
                        myCustomObject.Execute(Me.ConsumerDataSource, myCustomCommand)

                    End Using

                End If

                bReturn = True
            End If

        Catch ex As Exception
            bReturn = False
            BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        Return bReturn

    End Function

    ''' <summary>
    ''' Writes the selected process groups of the document's machine into the GruppoTematico of the
    ''' matching detail rows. Only AS, VR, VX and CK1 types are handled; other types return True
    ''' unchanged. It returns False without a row or machine, or when no machine data or process
    ''' table is found.
    ''' </summary>
    Private Function priAssegnaGruppoTematico( _
    ByVal rowFT As cemfuDataSet.FascicoloTecnicoRow) As Boolean

        Dim bReturn As Boolean = False
        Try
            If Not (rowFT Is Nothing) AndAlso Me.GUIDP_Macchina <> Guid.Empty Then

                Dim sTipoFT As String = If( _
                rowFT.IsTipoNull, _
                String.Empty, _
                rowFT.Tipo.ToUpperInvariant)

                ' The tests use StartsWith on the upper-case type, so "as1" and "AS2" both count
                ' as AS types.
                If (sTipoFT.StartsWith("AS") _
                Or sTipoFT.StartsWith("VR") _
                Or sTipoFT.StartsWith("VX") _
                Or sTipoFT = "CK1") Then

                    Dim dsCemfu As cemfuDataSet = _
                    Me.ConsumerDataSource

                    ' The machine's process data is synchronised into the dataset. A Nothing
                    ' result ends with False.
                    Dim dsMacchina As DataSet = _
                    DataObjectFactoryAssistant.Instance(Me.factory).SyncMacchinaProcessoMarcatura(dsCemfu, Me.GUIDP_Macchina)

                    If Not (dsMacchina Is Nothing) Then

                        Dim dtProcessi As DataTable = Nothing
                        Dim sFilter As String = String.Empty

                        ' The first table present wins, in this order:
                        ' TipoSchemaProcessoRegMac2023, TipoSchemaProcesso, MacchinaDomanda02,
                        ' MacchinaDomanda01. The two newer tables also select hazard (PER) rows;
                        ' the older ones select only groups (GRU).
                        If (dsMacchina.Tables.Contains("TipoSchemaProcessoRegMac2023")) Then
                            dtProcessi = dsMacchina.Tables("TipoSchemaProcessoRegMac2023")
                            sFilter = _
                            " ( Tipo LIKE 'GRU%' OR Tipo LIKE 'PER%' ) AND ( Check = 1 OR Check = -1 ) "

                        ElseIf (dsMacchina.Tables.Contains("TipoSchemaProcesso")) Then
                            dtProcessi = dsMacchina.Tables("TipoSchemaProcesso")
                            sFilter = _
                            " ( Tipo LIKE 'GRU%' OR Tipo LIKE 'PER%' ) AND ( Check = 1 OR Check = -1 ) "

                            ' Per registroMacchine post 1.0.15.12
                        ElseIf (dsMacchina.Tables.Contains("MacchinaDomanda02")) Then
                            dtProcessi = dsMacchina.Tables("MacchinaDomanda02")
                            sFilter = _
                            " Tipo LIKE 'GRU%' AND ( Check = 1 OR Check = -1 ) "

                            ' Compatibilita' con la precedente implementazione
                        ElseIf (dsMacchina.Tables.Contains("MacchinaDomanda01")) Then
                            dtProcessi = dsMacchina.Tables("MacchinaDomanda01")
                            sFilter = _
                            " Tipo LIKE 'GRU%' AND ( Check = 1 OR Check = -1 ) "
                        End If

                        If Not (dtProcessi Is Nothing) Then
                            Dim sbProcessi As Text.StringBuilder = Nothing
                            Dim sProcessi As String = String.Empty

                            ' Rows are taken in ID order, then CI order, so the group string keeps
                            ' a stable sequence.
                            Dim drProcessi() As DataRow = dtProcessi.Select(sFilter, " ID ASC, CI ASC ")
                            If Not (drProcessi Is Nothing) AndAlso (drProcessi.Length > 0) Then
                                Dim dstNorPericolo As DataSet = Nothing

                                For Each dr As DataRow In drProcessi
                                    Dim sTipoProcesso As String = If(dr.IsNull("Tipo"), String.Empty, dr("Tipo").ToString.ToUpperInvariant)
                                    ' Abs maps a Check of -1 to 1. A null Check gives 0 and the
                                    ' row is skipped.
                                    Dim iCheck As Integer = If(dr.IsNull("Check"), 0, Math.Abs(CInt(dr("Check"))))

                                    If (iCheck = 1) Then
                                        If (sTipoProcesso.StartsWith("GRU")) Then
                                            Dim sCI As String = dr("CI").ToString.Trim
                                            ' Group codes are rewritten from "EHSR" to "RESS"
                                            ' before being joined.
                                            If (sCI.Contains("EHSR") = True) Then
                                                sCI = sCI.Replace("EHSR", "RESS")
                                            End If

                                            If (sbProcessi Is Nothing) Then
                                                sbProcessi = New Text.StringBuilder(1024)
                                            End If

                                            sbProcessi.Append("&")
                                            sbProcessi.Append(sCI)

                                            ' Each group is prefixed with "&", and types ending in
                                            ' "2" add "&RESS 2". For example, GRU1 "EHSR 1.1"
                                            ' followed by GRU2 "EHSR 2.3" builds "&RESS 1.1&RESS
                                            ' 2.3&RESS 2", and the final "&" below closes it.
                                            If (sTipoProcesso.EndsWith("2") = True) Then
                                                sbProcessi.Append("&RESS 2")
                                            End If

                                        ElseIf (sTipoProcesso.StartsWith("PER")) Then
                                            Dim dtNorPericolo As DataTable = Nothing
                                            ' The hazard dataset "Selezione", with its single
                                            ' table "norPericolo", is created on the first PER row
                                            ' and reused for later ones.
                                            If (dstNorPericolo Is Nothing) Then
                                                dstNorPericolo = New DataSet("Selezione")

                                                dtNorPericolo = New DataTable("norPericolo")

                                                dtNorPericolo.Columns.Add("CI", GetType(String))
                                                dtNorPericolo.Columns.Add("Localizzazione", GetType(String))
                                                dtNorPericolo.Columns.Add("RootGuid", GetType(Guid))

                                                dstNorPericolo.Tables.Add(dtNorPericolo)

                                            Else
                                                dtNorPericolo = dstNorPericolo.Tables("norPericolo")

                                            End If

                                            Dim sCI As String = dr("CI").ToString.Trim
                                            ' A null DS is replaced by the application's
                                            ' upper-case language. The column is named
                                            ' Localizzazione, but it receives DS when present.
                                            Dim sDS As String = If(dr.IsNull("DS"), Jallavik.Framework.App.BaseApp.Localisation.ToUpperInvariant(), dr("DS").ToString.Trim)
                                            Dim gRoot As Guid = If(dr.IsNull("GUID"), Guid.Empty, dr("GUID"))

                                            Dim drPericolo As DataRow = dtNorPericolo.NewRow
                                            drPericolo("CI") = sCI
                                            drPericolo("Localizzazione") = sDS

                                            ' A null or empty GUID leaves RootGuid as DBNull in
                                            ' the hazard row.
                                            If (gRoot <> Guid.Empty) Then
                                                drPericolo("RootGuid") = gRoot
                                            End If

                                            dtNorPericolo.Rows.Add(drPericolo)
                                        End If

                                    End If
                                Next

                                ' The closing "&" is added only when at least one group was found.
                                If (Not sbProcessi Is Nothing) Then
                                    sbProcessi.Append("&")
                                End If

                                If (Not dstNorPericolo Is Nothing) Then
                                    Using myStringWriter As New IO.StringWriter
                                        ' IgnoreSchema writes only the rows as XML, which becomes
                                        ' the text stored for the hazards.
                                        dstNorPericolo.WriteXml(myStringWriter, XmlWriteMode.IgnoreSchema)
                                        myStringWriter.Flush()
                                        myStringWriter.Close()

                                        sProcessi = myStringWriter.ToString
                                    End Using
                                End If
                            End If

                            ' AS documents store the group string on their own docFTAS row. When
                            ' no group was found, the field is set to null.
                            If (sTipoFT.StartsWith("AS")) Then
                                Dim rowFT2 As cemfuDataSet.docFTASRow = _
                                dsCemfu.docFTAS.FindByGUID(Me.GUID)
                                If Not (rowFT2 Is Nothing) Then
                                    If Not (sbProcessi Is Nothing) Then
                                        rowFT2.GruppoTematico = sbProcessi.ToString
                                    Else
                                        rowFT2.SetGruppoTematicoNull()
                                    End If
                                End If

                            Else
                                ' If SelectedVR1 is absent or not in the table, this is a single
                                ' VR/VX/CK1 document and only its own docFTVR row gets the groups.
                                Dim rowFT2 As cemfuDataSet.docFTVRRow = _
                                If(Me.SelectedVR1 Is Nothing, Nothing, dsCemfu.docFTVR.FindByGUID(Me.SelectedVR1.GUID))

                                If (rowFT2 Is Nothing) Then
                                    rowFT2 = dsCemfu.docFTVR.FindByGUID(Me.GUID)

                                    If Not (rowFT2 Is Nothing) Then
                                        If Not (sbProcessi Is Nothing) Then
                                            rowFT2.GruppoTematico = sbProcessi.ToString
                                        Else
                                            rowFT2.SetGruppoTematicoNull()
                                        End If
                                    End If

                                Else
                                    ' For a VR2/VX2 pair, the document's own row receives the
                                    ' hazard XML rather than the group string.
                                    Dim rowFT3 As cemfuDataSet.docFTVRRow = dsCemfu.docFTVR.FindByGUID(Me.GUID)

                                    If Not (rowFT3 Is Nothing) Then
                                        If Not (String.IsNullOrEmpty(sProcessi)) Then
                                            rowFT3.GruppoTematico = sProcessi
                                        Else
                                            rowFT3.SetGruppoTematicoNull()
                                        End If
                                    End If

                                    ' The companion row gets the group string except for VX2,
                                    ' whose companion is set to null.
                                    If Not (sbProcessi Is Nothing) AndAlso (sTipoFT <> "VX2") Then
                                        rowFT2.GruppoTematico = sbProcessi.ToString
                                    Else
                                        rowFT2.SetGruppoTematicoNull()
                                    End If
                                End If

                            End If

                            bReturn = True
                        End If
                    Else
                        bReturn = False
                    End If
                Else
                    bReturn = True
                End If
            Else
                bReturn = False
            End If
        Catch ex As Exception
            bReturn = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return bReturn

    End Function


    ''' <summary>
    ''' After a save that creates the document or moves it to another machine, it runs OrderFT for
    ''' the machine. That refreshes the FascicoloTecnico, Macchina and Statistiche tables. Returns
    ''' True only when that command ran.
    ''' </summary>
    Private Function priAfterUpdateFT( _
    ByVal rowFT As cemfuDataSet.FascicoloTecnicoRow) As Boolean

        Dim bReturn As Boolean = False
        Try
            If (Me.GUIDP_Macchina <> Guid.Empty) Then
                If (Me.isNew OrElse Me.GUIDP_Macchina <> Me.gGUIDP_MacchinaOLD) Then
                    Dim myCustomObject As IDataObject(Of DataSet) = _
                    Me.factory.Create(Of DataSet)("FascicoloTecnico")

                    Using myCustomCommand As New DataObjectCommand("OrderFT", Me.GUIDP_Macchina, New String() {"FascicoloTecnico", "Macchina", "Statistiche"})
                        myCustomObject.Execute(Me.ConsumerDataSource, myCustomCommand)

                    End Using

                    bReturn = True
                End If
            End If

        Catch ex As Exception
            bReturn = False
            BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        Return bReturn
    End Function

#End Region

#Region " Eventi locali "

    ''' <summary>
    ''' The window that asks for a new document hands over, besides its machine (GUIDP), the type of
    ''' the document, the parent types whose children the type list offers and the norm; they are
    ''' taken before the new row is made, since eAfterNewItem fills its defaults from them.
    ''' </summary>
    Private Sub frmProFascicoloTecnico_eBeforeNewItem( _
    ByVal sender As Object, _
    ByVal e As System.ComponentModel.CancelEventArgs)

        Dim objTipo As Object = Me.ExtraParameters("Tipo")
        If Not (objTipo Is Nothing) Then
            ' Setting Tipo here also binds the detail table before the base creates the new row.
            Me.Tipo = objTipo.ToString
        End If

        Dim objTipoParent As Object = Me.ExtraParameters("TipoParent")
        ' An absent parent clears the type filter and the change handler.
        Me.TipoParent = If(objTipoParent Is Nothing, String.Empty, objTipoParent.ToString)

        Dim objNorma As Object = Me.ExtraParameters("GUID_Norma")
        ' Only a Guid is accepted for the norm; a string value is ignored.
        If Not (objNorma Is Nothing) AndAlso TypeOf (objNorma) Is Guid Then
            Me.GUID_Norma = CType(objNorma, Guid)
        End If

    End Sub

    ''' <summary>
    ''' A document loaded again starts without the detail row of its previous load.
    ''' </summary>
    Private Sub frmProFascicoloTecnico_eBeforeSync( _
    ByVal sender As Object, _
    ByVal e As System.ComponentModel.CancelEventArgs)

        Me.SelectedDocumentExternal = Nothing

    End Sub

    ''' <summary>
    ''' The document row brings its detail row by type (docFTAS, docFTVR, docFTDC ...); the customer's
    ''' own documents keep theirs in docFTEsterno.
    ''' </summary>
    Private Sub frmProFascicoloTecnico_eSync( _
    ByVal sender As Object, _
    ByVal e As Jallavik.DataObjects.Library.Events.FactoryConsumerOperationEventArgs)

        e.Command.ChildTables.Add("docFTEsterno")

    End Sub

    ''' <summary>
    ''' After the load the row gives the document, its type (which binds the detail controls), its
    ''' machine (kept also as loaded, so a save that moves the document to another machine reorders
    ''' both) and the detail row.
    ''' </summary>
    Private Sub frmProFascicoloTecnico_eAfterSync( _
    ByVal sender As Object, _
    ByVal e As Jallavik.DataObjects.Library.Events.FactoryConsumerCancelEventArgs)

        ' A failed load can deliver a Nothing row. The title is still refreshed below, and it then
        ' shows the generic caption.
        Me.SelectedDocument = _
        DirectCast(e.RowNew, _
        cemfuDataSet.FascicoloTecnicoRow)

        If Not (Me.SelectedDocument Is Nothing) Then
            Me.GUIDP_Macchina = _
            If(Me.SelectedDocument.IsGUIDP_MacchinaNull, Guid.Empty, Me.SelectedDocument.GUIDP_Macchina)
            ' The loaded machine is kept so that a later save can detect a move.
            Me.gGUIDP_MacchinaOLD = _
            Me.GUIDP_Macchina

            ' Tipo is set before the search below, because its setter picks the DataMember of
            ' bsOggettoEsterno.
            Me.Tipo = _
            If(Me.SelectedDocument.IsTipoNull, String.Empty, Me.SelectedDocument.Tipo.ToUpperInvariant)

            ' The detail row is looked up by the document's GUID. If it is not found,
            ' SelectedDocumentExternal stays Nothing, as eBeforeSync left it.
            If Not String.IsNullOrEmpty(Me.bsOggettoEsterno.DataMember) Then
                Dim iPosition As Integer = _
                Me.bsOggettoEsterno.Find("GUID", Me.GUID)
                If (iPosition >= 0) Then
                    Me.bsOggettoEsterno.Position = iPosition
                    Me.SelectedDocumentExternal = _
                    DirectCast(Me.bsOggettoEsterno.Current, DataRowView).Row
                End If
            End If
        End If

        Me.proUpdateTitle()

    End Sub

    Private Sub frmProFascicoloTecnico_eInitExternal( _
    ByVal sender As Object, _
    ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles MyBase.eInitExternal

        ' Norms, schemes and machines are loaded in this order. Their Boolean results are ignored,
        ' so a failed list only leaves its control empty.
        Me.proLoadNorme()

        Me.proLoadSchemi()

        Me.proLoadMacchine()

    End Sub

    Private Sub frmProFascicoloTecnico_eAfterNewItem( _
    ByVal sender As Object, _
    ByVal e As Jallavik.DataObjects.Library.Events.FactoryConsumerCancelEventArgs) _
    Handles MyBase.eAfterNewItem

        ' The row is stored first so that the title and priNewItem work on the new document. The
        ' type comes from eBeforeNewItem.
        Me.SelectedDocument = _
        DirectCast(e.RowNew, _
        cemfuDataSet.FascicoloTecnicoRow)

        Me.proUpdateTitle()

        Me.priNewItem()

    End Sub

    ''' <summary>
    ''' Commits pending edits on the detail row and saves the counter, then cancels the update when
    ''' no type is set or when priBeforeUpdateFT reports a failure.
    ''' </summary>
    Private Sub frmProFascicoloTecnico_eBeforeUpdate( _
    ByVal sender As Object, _
    ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles MyBase.eBeforeUpdate

        ' Esegue la fine delle modifiche sulla tabella esterna
        Me.bsOggettoEsterno.EndEdit()

        'Viene fatto il salvataggio del contatore prima di
        'controllare il tipo è stato indicato altrimenti viene sporcato il 
        'dataset ad ogni controllo che viene fatto
        Me.cCount.Update()

        ' A document without a type is never saved.
        If (String.IsNullOrEmpty(Me.Tipo)) Then
            e.Cancel = True

        Else
            e.Cancel = _
            Me.priBeforeUpdateFT(Me.SelectedDocument) = False

        End If

    End Sub

    Private Sub frmProFascicoloTecnico_eUpdate( _
    ByVal sender As Object, _
    ByVal e As Jallavik.DataObjects.Library.Events.FactoryConsumerOperationEventArgs) _
    Handles MyBase.eUpdate

        ' The detail table chosen by Tipo is saved with the main row. A new docFTVR document also
        ' writes its scheme, field, relation and hazard tables on the same update.
        Dim sTable As String = _
        Me.bsOggettoEsterno.DataMember

        If Not (String.IsNullOrEmpty(sTable)) Then
            e.Command.ChildTables.Add(sTable)

            If (Me.isNew AndAlso sTable = "docFTVR") Then
                e.Command.ChildTables.Add("docFTVRScheda")
                e.Command.ChildTables.Add("docFTVRSchedaAR")
                e.Command.ChildTables.Add("docFTVRSchedaARCampo")
                e.Command.ChildTables.Add("relARCampoCartello")
                e.Command.ChildTables.Add("relARCampoNorma")
                e.Command.ChildTables.Add("relARCampoPericolo")
                e.Command.ChildTables.Add("relARCampoRequisito")
                e.Command.ChildTables.Add("norPericolo")
            End If

        End If

    End Sub

    Private Sub frmProFascicoloTecnico_eAfterUpdate( _
    ByVal sender As Object, _
    ByVal e As Jallavik.DataObjects.Library.Events.FactoryConsumerCancelEventArgs) _
    Handles MyBase.eAfterUpdate

        ' Reorders the machine's documents first. The Config roles then get Tutto on the newly
        ' saved document, so they keep full access to it.
        Me.priAfterUpdateFT(Me.SelectedDocument)

        ' Inizializzazione dell'InitDataSource
        If ((clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_2 _
        Or (clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_1)) _
        AndAlso (Not Me.AutorizzazioneUtente Is Nothing)) Then
            ' @ Questa procedura imposta l'autorizzazione per gli utenti
            ' remoti sull'azienda che viene creata appositamente per l'utente
            ' remoto stesso
            Me.AutorizzazioneUtente.ValorePerGUID(Me.GUID) = _
            enValoreAutorizzazione.Tutto

        End If

    End Sub

    Private Sub frmProFascicoloTecnico_eValidateFieldValue( _
    ByVal sender As Object, _
    ByVal e As FieldValueCancelEventArgs) _
    Handles MyBase.eValidateFieldValue

        ' Field names are compared in upper case. A value made only of spaces counts as empty
        ' because it is trimmed.
        Select Case e.Field.ToUpperInvariant

            Case "CI"
                ' LM2 documents may have no code but need a title; every other type needs a code,
                ' and its title is not checked.
                If Me.Tipo = "LM2" Then
                Else
                    e.ErrorMessage = _
                    BaseApp.Current.EventMan.ValidateField(((e.Value Is Nothing) OrElse (String.IsNullOrEmpty(e.Value.ToString.Trim) = True)), Me.DataMemberTable, e.Field, enFieldErrorType.NullValue)
                End If


            Case "TITOLO"
                If Me.Tipo = "LM2" Then
                    e.ErrorMessage = _
                    BaseApp.Current.EventMan.ValidateField(((e.Value Is Nothing) OrElse (String.IsNullOrEmpty(e.Value.ToString.Trim) = True)), Me.DataMemberTable, e.Field, enFieldErrorType.NullValue)
                Else
                End If


            ' State, type, machine and norm must never be empty.
            Case "STATO", "TIPO", "GUIDP_MACCHINA", "GUID_NORMA"
                e.ErrorMessage = _
                BaseApp.Current.EventMan.ValidateField(((e.Value Is Nothing) OrElse (String.IsNullOrEmpty(e.Value.ToString.Trim) = True)), Me.DataMemberTable, e.Field, enFieldErrorType.NullValue)

            Case "GUID_SCHEMAVR"
                'Controllo di avvenuta impostazione del schema della macchina
                If (Me.Tipo.StartsWith("VR") Or Me.Tipo.StartsWith("VX") Or Me.Tipo = "CK1") AndAlso Me.isNew Then
                    ' A scheme is required only when creating VR, VX or CK1 documents. Other types
                    ' and saved documents always clear the error.
                    e.ErrorMessage = _
                    BaseApp.Current.EventMan.ValidateField(((e.Value Is Nothing) OrElse (String.IsNullOrEmpty(e.Value.ToString.Trim) = True)), Me.DataMemberTable, e.Field, enFieldErrorType.NullValue)
                Else
                    e.ErrorMessage = String.Empty
                End If
        End Select

    End Sub

    Private Sub frmProFascicoloTecnico_eChangedFieldValue( _
    ByVal sender As Object, _
    ByVal e As FieldValueCancelEventArgs)

        ' Attached only while TipoParent is set. A new type from the combo rebinds the detail
        ' controls and then fills the defaults of the new document again.
        If (e.Field = "Tipo") AndAlso (Not e.Value Is Nothing) Then
            Me.Tipo = e.Value.ToString

            Me.priNewItem()

        End If

    End Sub

#End Region

#Region " Eventi Controlli "

    Private Sub T1_SelectedIndexChanged( _
    ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles T1.SelectedIndexChanged

        Dim sb As Text.StringBuilder = _
        New Text.StringBuilder( _
        BaseApp.GetString("Proprietà del documento"))
        sb.AppendLine()

        ' Indexes 0 to 2 each add one description line. Any other tab shows only the heading.
        Select Case Me.T1.SelectedIndex
            Case 0
                sb.Append(BaseApp.GetString("Scheda ""Generale"": date di lavoro e descrizione del documento."))
            Case 1
                sb.Append(BaseApp.GetString("Scheda ""Macchina di appartenenza"": permette di specificare a quale macchina appartiene il documento."))
            Case 2
                sb.Append(BaseApp.GetString("Scheda ""Statistiche"": varie statistiche di utilizzo."))
        End Select

        Me.labJunk.Text = _
        sb.ToString

    End Sub

    ' Combo per il filtro dello Schema
    <Obsolete("Usare com_SelectedIndexChanged_VR e com_SelectedIndexChanged_VX")> _
    Private Sub com_SelectedIndexChanged( _
    ByVal sender As Object, _
    ByVal e As EventArgs)

        If Not (sender Is Nothing) Then
            Dim gGUIDNorma As Guid = Guid.Empty
            Dim sLocalizzazione As String = String.Empty

            Dim sbFilterSCH As Text.StringBuilder = Nothing

            Dim sbFilterNorma As Text.StringBuilder = Nothing

            If (Me.Tipo = "VR1" Or Me.Tipo = "VX1" Or Me.Tipo = "CK1") Then
                sbFilterSCH = _
                New System.Text.StringBuilder(" ( Stato = 'TER' ")
                sbFilterSCH.Append(" AND Tipo = 'SC1' ) ")

            ElseIf (Me.Tipo = "VR2" Or Me.Tipo = "VX2") Then
                sbFilterSCH = _
                New System.Text.StringBuilder(" ( Stato = 'TER' ")
                sbFilterSCH.Append(" AND Tipo = 'SC2' ) ")

            End If

            If (Not Me.comDocNorma.SelectedValue Is Nothing) Then
                gGUIDNorma = CType(Me.comDocNorma.SelectedValue, Guid)
            End If

            If (Not Me.comLocale.SelectedItem Is Nothing) Then
                sLocalizzazione = _
                Me.comLocale.SelectedItem.ToString.Trim.ToUpperInvariant
            End If


            If (gGUIDNorma <> Guid.Empty) Then
                sbFilterNorma = _
                New Text.StringBuilder(50)
                sbFilterNorma.AppendFormat(" GUID_Norma = '{0}' ", gGUIDNorma.ToString)
            End If


            If Not (String.IsNullOrEmpty(sLocalizzazione)) Then
                If Not (sbFilterNorma Is Nothing) Then
                    sbFilterNorma.Append(" OR ( Localizzazione = '")
                Else
                    sbFilterNorma = New Text.StringBuilder(" ( Localizzazione = '")
                End If

                sbFilterNorma.Append(sLocalizzazione)
                sbFilterNorma.Append("' AND GUID_Norma IS NULL ) ")

            End If

            If Not (sbFilterSCH Is Nothing) AndAlso Not (sbFilterNorma Is Nothing) Then
                sbFilterSCH.AppendFormat(" AND ( {0} ) ", sbFilterNorma.ToString)
            End If

            Me.bsSchema.Filter = _
            If(sbFilterSCH Is Nothing, " GUID IS NULL ", sbFilterSCH.ToString)

            ' In fase di nuovo la localizzazione viene resettata
            ' per poter consentire la creazione del nuovo
            ' documento di rischio
            If (Me.isNew) Then
                Me.comGUID_SchemaVR.SelectedItem = Nothing
            End If

        End If
    End Sub

    ' Combo per il filtro dello Schema per VR
    Private Sub com_SelectedIndexChanged_VR( _
    ByVal sender As Object, _
    ByVal e As EventArgs)

        ' Builds the scheme filter for VR types. A type ending in "1" allows SC1 schemes and one
        ' ending in "2" allows SC2, both only when in state TER. The filter is narrowed to the
        ' selected norm, plus language-only schemes when the chosen language differs from the
        ' norm's.
        If Not (sender Is Nothing) Then
            Dim sbFilterSCH As Text.StringBuilder = Nothing
            Dim sbFilter As Text.StringBuilder = Nothing

            ' This default is used when no norm is selected, and it matches no scheme that has a
            ' GUID, so the list stays empty.
            Dim sSchemaFilterDefault As String = " GUID IS NULL "

            If (Me.Tipo.EndsWith("1")) Then
                sbFilterSCH = New Text.StringBuilder(" ( Stato = 'TER' AND Tipo = 'SC1') ")

            ElseIf (Me.Tipo.EndsWith("2")) Then
                sbFilterSCH = New Text.StringBuilder(" ( Stato = 'TER' AND Tipo = 'SC2') ")

            End If

            ' The norm's language is read only to avoid adding a language clause that duplicates
            ' it.
            If Not (sbFilterSCH Is Nothing) AndAlso (Not Me.comDocNorma.SelectedItem Is Nothing) AndAlso (TypeOf (Me.comDocNorma.SelectedItem) Is DataRowView) Then

                ' Norma
                Dim dr As DataRow = _
                DirectCast(comDocNorma.SelectedItem, DataRowView).Row

                Dim gGUIDNorma As Guid = _
                CType(dr("GUID"), Guid)

                Dim sLocalizzazioneNorma As String = _
                If(dr.IsNull("Localizzazione"), String.Empty, dr("Localizzazione").ToString.ToUpperInvariant)

                ' Localizzazione
                Dim sLocalizzazione As String = _
                If(Me.comLocale.SelectedItem Is Nothing, String.Empty, Me.comLocale.SelectedItem.ToString.Trim.ToUpperInvariant)

                sbFilter = _
                New Text.StringBuilder(50)
                sbFilter.AppendFormat(" GUID_Norma = '{0}' ", gGUIDNorma.ToString)

                ' For example, VR2 with norm G in "IT" and "EN" chosen gives " ( Stato = 'TER' AND
                ' Tipo = 'SC2')  AND (  GUID_Norma = 'G'  OR ( Localizzazione = 'EN' AND
                ' GUID_Norma IS NULL )  ) ".
                If Not (String.IsNullOrEmpty(sLocalizzazione)) AndAlso _
                (sLocalizzazione <> sLocalizzazioneNorma) Then
                    sbFilter.AppendFormat(" OR ( Localizzazione = '{0}' AND GUID_Norma IS NULL ) ", sLocalizzazione)
                End If

            End If

            If Not (sbFilterSCH Is Nothing) AndAlso Not (sbFilter Is Nothing) Then
                sbFilterSCH.AppendFormat(" AND ( {0} ) ", sbFilter.ToString)
                sSchemaFilterDefault = sbFilterSCH.ToString
            End If

            ' Aggiornamento filtro e ordinamento
            ' In fase di nuovo la localizzazione viene resettata
            ' per poter consentire la creazione del nuovo
            ' documento di rischio
            If (Me.isNew) Then
                ' The filter is changed only for new documents. The selection is then cleared, so
                ' a scheme chosen under the old filter cannot remain.
                Me.bsSchema.Filter = sSchemaFilterDefault

                Me.bsSchema.Sort = " Localizzazione ASC, CI ASC "

                Me.comGUID_SchemaVR.SelectedItem = Nothing

            End If

        End If

    End Sub


    ' Combo per il filtro dello Schema per VX
    Private Sub com_SelectedIndexChanged_VX( _
    ByVal sender As Object, _
    ByVal e As EventArgs)

        ' Builds the scheme filter for VX and CK1 types. It also accepts language-only schemes in
        ' the norm's own language, and without a selected norm it offers only schemes that have no
        ' norm.
        If Not (sender Is Nothing) Then
            Dim sbFilterSCH As Text.StringBuilder = Nothing
            Dim sbFilter As Text.StringBuilder = Nothing


            Dim sSchemaFilterDefault As String = " GUID IS NULL "


            If (Me.Tipo.EndsWith("1")) Then
                sbFilterSCH = New Text.StringBuilder(" ( Stato = 'TER' AND Tipo = 'SC1') ")

            ElseIf (Me.Tipo.EndsWith("2")) Then
                sbFilterSCH = New Text.StringBuilder(" ( Stato = 'TER' AND Tipo = 'SC2') ")

            End If

            ' A type ending in neither "1" nor "2" builds no filter, and the default " GUID IS
            ' NULL " applies.
            If Not (sbFilterSCH Is Nothing) Then
                ' Localizzazione
                ' Norma
                If Not (Me.comDocNorma.SelectedItem Is Nothing) AndAlso (TypeOf (Me.comDocNorma.SelectedItem) Is DataRowView) Then
                    Dim dr As DataRow = _
                        DirectCast(comDocNorma.SelectedItem, DataRowView).Row

                    Dim gGUIDNorma As Guid = _
                        CType(dr("GUID"), Guid)

                    Dim sLocalizzazioneNorma As String = _
                        If(dr.IsNull("Localizzazione"), String.Empty, dr("Localizzazione").ToString.ToUpperInvariant)

                    Dim sLocalizzazione As String = _
                        If(Me.comLocale.SelectedItem Is Nothing, String.Empty, Me.comLocale.SelectedItem.ToString.Trim.ToUpperInvariant)

                    sbFilter = _
                        New Text.StringBuilder(255)

                    sbFilter.AppendFormat(" GUID_Norma = '{0}' ", gGUIDNorma.ToString)

                    ' For example, VX1 with norm G in "IT" and "IT" also chosen gives " GUID_Norma
                    ' = 'G'  OR ( Localizzazione = 'IT' AND GUID_Norma IS NULL ) ", since the
                    ' second language clause is skipped as equal.
                    If Not (String.IsNullOrEmpty(sLocalizzazioneNorma)) Then
                        sbFilter.AppendFormat(" OR ( Localizzazione = '{0}' AND GUID_Norma IS NULL ) ", sLocalizzazioneNorma)
                    End If

                    If Not (String.IsNullOrEmpty(sLocalizzazione)) AndAlso _
                        (sLocalizzazione <> sLocalizzazioneNorma) Then
                        sbFilter.AppendFormat(" OR ( Localizzazione = '{0}' AND GUID_Norma IS NULL ) ", sLocalizzazione)
                    End If

                Else
                    ' Without a selected norm, only schemes whose GUID_Norma is null are listed.
                    sbFilter = New Text.StringBuilder(" GUID_Norma IS NULL ")
                End If

            End If

            If Not (sbFilterSCH Is Nothing) AndAlso Not (sbFilter Is Nothing) Then
                sbFilterSCH.AppendFormat(" AND ( {0} ) ", sbFilter.ToString)
                sSchemaFilterDefault = sbFilterSCH.ToString
            End If

            ' Aggiornamento filtro e ordinamento
            If (Me.isNew) Then
                Me.bsSchema.Filter = sSchemaFilterDefault
                ' Sorting on GUID_Norma first groups norm-bound schemes and language-only schemes
                ' before ordering by language and code.
                Me.bsSchema.Sort = " GUID_Norma, Localizzazione ASC, CI ASC "
                Me.comGUID_SchemaVR.SelectedItem = Nothing
            End If

        End If

    End Sub

#End Region

#End Region

End Class
