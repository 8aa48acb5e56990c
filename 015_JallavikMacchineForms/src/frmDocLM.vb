' Edits one record of the docFTLM table through four rich-text editors, under a title citing EN
' ISO 12100 clause 5.3. After the base sync, eAfterSync finds the record by Parameters.ObjectGUID,
' then its parent FascicoloTecnico row and its machine. Load then copies the stored columns into
' the editors, and RTFTextChanged writes edits back into the same row. The authorisation overrides
' grant full rights on this record when the company or project GUID, received through
' ExtraParameters, already holds full rights. Init must create the data source and the report
' manager before the base Init runs; report preparation passes the formula catalogue and may offer
' to translate.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Framework.NetSpell.SpellChecker
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Events

Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Events

Imports Jallavik.Macchine.App
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Reports

Imports System.ComponentModel


<CALVIVANWindow("docFTLM.doc", False)> _
Partial Public Class frmDocLM
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc
    Implements IAppWinStyle

#Region "Private Fields"
    ''' <summary>
    ''' Cached minimum authorisation. AutorizzazioneMinimaRichiesta fills it on first read, and
    ''' InitializeMultiUser clears it so the next read computes it again.
    ''' </summary>
    Private cAutMin As clAutorizzazioneUtente

    ''' <summary>
    ''' Minimal empty RTF document. priViewEditorField loads it when a column is empty, and also
    ''' loads it before assigning plain text, so the editor always starts from a valid RTF body.
    ''' </summary>
    Private sEmptyRTF As String = "{\rtf1\ansi\ansicpg1252\deff0\deflang1040{\fonttbl{\f0\fnil\fcharset0 Tahoma;}}" & _
         Environment.NewLine & _
         "{\*\generator CEM4;}\viewkind4\uc1\pard\qj\f0\fs16\par" & _
         Environment.NewLine & _
         "}"

    ''' <summary>
    ''' The four editors are built in InitializeMoreComponent rather than by the designer, and only
    ''' outside design mode, so until then they are Nothing; EnableControls checks each one before
    ''' use. Each editor maps to the docFTLM column named after it: LimitiUso, LimitiSpazio,
    ''' LimitiTempo and AltriLimiti.
    ''' </summary>
    Private rtfEditorLimitiUso As rtfEditor = Nothing
    Private rtfEditorLimitiSpazio As rtfEditor = Nothing
    Private rtfEditorLimitiTempo As rtfEditor = Nothing
    Private rtfEditorAltriLimiti As rtfEditor = Nothing

#End Region

#Region "New() and Dispose()"
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' In design mode, font fixing, theming and editor creation are all skipped, so the
        ' designer shows the form without the rich-text editors.
        If (BaseApp.DesignMode = False) Then
            BaseApp.FixDefaultFont(Controls)

            If BaseApp.Current.ThemeMan IsNot Nothing Then
                BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            End If

            ' Must run after InitializeComponent because it sets the texts of designer labels and
            ' adds the editors into the designer's panMain.
            Me.InitializeMoreComponent()
        End If

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Detaches the handler attached in Init, so the report manager's event no longer holds a
    ''' reference to the closed form.
    ''' </summary>
    Private Sub frmDocLM_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If ReportManager Is Nothing = False Then
            RemoveHandler ReportManager.ePreparingDataForReport, AddressOf Me.ReportManager_ePreparingDataForReport
        End If
    End Sub

#End Region

#Region "Protected Properties"

#Region "Form Properties"

    ''' <summary>
    ''' Computed once per instance and reused until InitializeMultiUser resets it. Amministratore
    ''' and Sistema users get library entry 12354: an Amministratore gets Tutto on the company GUID,
    ''' a Sistema user gets Tutto on the project GUID. Every other role gets entry 12305. Relations
    ''' are loaded first, before the company or project GUID is used as a key.
    ''' </summary>
    Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta As clAutorizzazioneUtente
        Get
            If cAutMin Is Nothing Then
                If clUtente.CurrentUser.Ruolo = enRuoliUtente.Amministratore Or _
                   clUtente.CurrentUser.Ruolo = enRuoliUtente.Sistema Then

                    'Carica le relazioni una tantum
                    MyBase.proLoadRelazioni()

                    ' The library lookup can return Nothing, so both branches below check for it
                    ' before writing a value.
                    cAutMin = clUtente.LibreriaAutorizzazioni(12354)

                    If cAutMin IsNot Nothing AndAlso clUtente.CurrentUser.Ruolo = enRuoliUtente.Amministratore Then
                        cAutMin.ValorePerGUID(Me.GUIDP_Azienda) = enValoreAutorizzazione.Tutto
                    ElseIf cAutMin IsNot Nothing Then
                        cAutMin.ValorePerGUID(Me.GUIDP_Progetto) = enValoreAutorizzazione.Tutto
                    End If

                Else
                    cAutMin = clUtente.LibreriaAutorizzazioni(12305)

                End If
            End If

            ' Fallback to the base class value when the library lookup returned Nothing, for any
            ' role.
            If cAutMin Is Nothing Then
                cAutMin = MyBase.AutorizzazioneMinimaRichiesta
            End If

            Return cAutMin
        End Get
    End Property

    ''' <summary>
    ''' Before the base stores the value, an Amministratore or Sistema user may have the passed
    ''' object changed in place. Example: an administrator, value.ID 12354, ObjectGUID at
    ''' NonApplicato and GUIDP_Azienda at Tutto gives ObjectGUID set to Tutto, which
    ''' AbilitaControlli then reads as editable.
    ''' </summary>
    Public Overrides Property AutorizzazioneUtente As clAutorizzazioneUtente
        Get
            Return MyBase.AutorizzazioneUtente
        End Get
        Set(ByVal value As clAutorizzazioneUtente)
            If clUtente.CurrentUser.Ruolo = enRuoliUtente.Amministratore Or _
                   clUtente.CurrentUser.Ruolo = enRuoliUtente.Sistema Then

                'Autorizzazioni Leggi LM che Modifica LM
                If (value.ID = 12354 Or value.ID = 12374) AndAlso value.ValorePerGUID(Me.Parameters.ObjectGUID) = enValoreAutorizzazione.NonApplicato Then
                    'Carica le relazioni una tantum
                    Me.proLoadRelazioni()

                    ' The ObjectGUID must not be Guid.Empty, so a form without a record never
                    ' writes a grant under the empty key.
                    If (value.ValorePerGUID(Me.GUIDP_Azienda) = enValoreAutorizzazione.Tutto Or _
                    value.ValorePerGUID(Me.GUIDP_Progetto) = enValoreAutorizzazione.Tutto) _
                    AndAlso Not Me.Parameters.ObjectGUID = Guid.Empty Then
                        'Ottiene l'autorizzazione su questa LM
                        value.ValorePerGUID(Me.Parameters.ObjectGUID) = enValoreAutorizzazione.Tutto
                    End If
                End If
            End If

            MyBase.AutorizzazioneUtente = value
        End Set
    End Property

    ''' <summary>
    ''' Enables or disables modifications according to the user's authorisation
    ''' </summary>
    Public Overrides Sub AbilitaControlli()
        ' Authorisations 12354 and 12374 are resolved here: Tutto on the company, the project or
        ' this record's GUID is enough to enable editing. Example: project at Tutto and record at
        ' NonApplicato gives enabled. Every other ID uses the base logic.
        Dim myAut As clAutorizzazioneUtente = Me.AutorizzazioneUtente

        'Gestico direttamente le autorizzazioni su singola LM
        If myAut.ID = 12354 Or myAut.ID = 12374 Then
            If myAut.ValorePerGUID(GUIDP_Azienda) = enValoreAutorizzazione.Tutto Or _
            myAut.ValorePerGUID(GUIDP_Progetto) = enValoreAutorizzazione.Tutto Or _
            myAut.ValorePerGUID(Me.Parameters.ObjectGUID) = enValoreAutorizzazione.Tutto Then
                'Attiva i controlli grazie all'autorizzazione su elenco docMLM che ha precedenza
                Me.EnableControls = True
            Else
                ' Goes through the EnableControls setter, which makes every created editor
                ' read-only.
                Me.EnableControls = False
            End If
        Else
            'Usa la gestione standard delle autorizzazioni (e se utente è un progettista? )
            MyBase.AbilitaControlli()
        End If

    End Sub

    ''' <summary>
    ''' The result comes entirely from the event manager's database revision check with code 35.
    ''' </summary>
    Public Overrides Function ControllaCondizioni() As Boolean
        'Specificare se e documento gestisce applicazione di layout operativi e/o sicurezza
        Return BaseApp.Current.EventMan.DBRevisionCheck(35)
    End Function

    ''' <summary>
    ''' The base runs first, then the cache is cleared, so the next read of
    ''' AutorizzazioneMinimaRichiesta recomputes the value instead of reusing the old one.
    ''' </summary>
    Protected Overrides Sub InitializeMultiUser()
        MyBase.InitializeMultiUser()

        'Reset autorizzazione minima richiesta
        cAutMin = Nothing

    End Sub

    ''' <summary>
    ''' The order matters: ConsumerDataSource and ReportManager must exist before MyBase.Init. The
    ''' report manager gets the "docFTLM" table and the lower-cased localisation, or "it" when that
    ''' is empty; for example "EN" becomes "en".
    ''' </summary>
    Public Overrides Function Init() As Boolean
        'Specify the Form's DataSource here (that means, *before* MyBase.Init() is called)
        MyBase.ConsumerDataSource = New cemfuDataSet

        MyBase.ReportManager = New clReportMan(DataMemberTable, If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant()))

        ' Paired with the RemoveHandler in frmDocLM_FormClosed.
        AddHandler ReportManager.ePreparingDataForReport, AddressOf Me.ReportManager_ePreparingDataForReport

        Return MyBase.Init()
    End Function
#End Region

#Region "Hidden Data Properties"
    ''' <summary>
    ''' Must name the same configuration as the *.sqlclient file used by the data access layer.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overrides ReadOnly Property FactoryConfiguration() As String
        Get
            'Specify the config string for DAC consistent with the *.sqlclient file
            Return "cemfu.sqlclient"
        End Get
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overrides ReadOnly Property FactoryDataPath() As String
        Get
            'Directory relativa alla working directory (è inutilizzato a favore del WAD path)
            Return My.Application.Info.DirectoryPath
        End Get
    End Property

    ''' <summary>
    ''' Init also passes this name to the report manager, so data binding and reports use the same
    ''' table.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides ReadOnly Property DataMemberTable() As String
        Get
            'Specify the Type (table) of the underlying DataSource (cemfuDataSet.docFTLM)
            Return "docFTLM"
        End Get
    End Property

    ''' <summary>
    ''' Builds one title from a localised label plus a fixed clause reference. It sets that title on
    ''' the caption label, tooltip, window text and tab text, and sets the 32x32 icon keyed
    ''' "Ma0ZZZ".
    ''' </summary>
    Protected Overrides Sub proUpdateTitle()
        Dim sTitle As String = BaseApp.GetString("Limiti macchina") & " EN ISO 12100 p. 5.3"
        Dim myImg As Image = absIconManager.Current.Library(enIconSize.Size32x32).Images("Ma0ZZZ")

        Me.picIco.BackgroundImage = myImg
        Me.labJunk.Text = sTitle
        Me.ToolTipText = sTitle
        Me.Text = sTitle
        Me.TabText = sTitle
    End Sub

    ''' <summary>
    ''' Tries the base lookup first. If that finds nothing, it asks the window manager to reveal the
    ''' "FascicoloTecnico" node for ObjectGUID.
    ''' </summary>
    Protected Overrides Function proEnsureVisibleInTree() As Boolean
        Dim bVisibile As Boolean = False

        Try
            bVisibile = MyBase.proEnsureVisibleInTree()
            If bVisibile = False Then
                'Seleziona macchina
                bVisibile = Jallavik.Framework.UI.FormManager.FormManager(Of Jallavik.Macchine.Core.WinManager.WinManager).Current.EnsureVisibleInTree("FascicoloTecnico", Me.Parameters.ObjectGUID, False, False)
            End If

        Catch ex As Exception
            ' Any exception is logged and swallowed. bVisibile keeps whatever was assigned before
            ' the throw, which is False if the base call threw.
            BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        Return bVisibile
    End Function

    ''' <summary>
    ''' Raises event 18450 with the machine's CI, or the form's own CI when no machine is loaded.
    ''' </summary>
    Protected Overrides Function proERRUnsaved() As Boolean
        Dim msID As String = If(Me.SelectedMacchina Is Nothing, Me.CI, Me.SelectedMacchina.CI)

        Return BaseApp.Current.EventMan.Generate(18450, New String() {msID})
    End Function

    ''' <summary>
    ''' Three cases: no exception raises 18445, a DBConcurrencyException raises 18447, and anything
    ''' else raises 18446. Each passes the same CI, chosen as in proERRUnsaved, and the result is
    ''' the event manager's return value.
    ''' </summary>
    Protected Overrides Function proErrUpdateItem(ex As Exception) As Boolean
        'SecondaryID required: CI of causing Document.
        Dim msID As String = If(Me.SelectedMacchina Is Nothing, Me.CI, Me.SelectedMacchina.CI)

        If ex Is Nothing Then
            Return BaseApp.Current.EventMan.Generate(18445, New String() {msID})

        ElseIf TypeOf ex Is DBConcurrencyException Then
            Return BaseApp.Current.EventMan.Generate(18447, ex, New String() {msID})

        Else 'It's something else
            Return BaseApp.Current.EventMan.Generate(18446, ex, New String() {msID})

        End If

    End Function
#End Region

#End Region

#Region "Public Properties"
    ''' <summary>
    ''' The setter always stores the value in the base dictionary first. Only for the keys "GUIDP",
    ''' "GUIDP_AZIENDA" and "GUIDP_PROGETTO" does it also copy a GUID into GUIDP_Macchina,
    ''' GUIDP_Azienda or GUIDP_Progetto.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Default Public Overrides Property ExtraParameters(sKey As String) As Object
        Get
            Return MyBase.ExtraParameters(sKey)
        End Get
        Set(value As Object)
            MyBase.ExtraParameters(sKey) = value

            If (value IsNot Nothing) Then
                ' A boxed Guid is used directly. Any other value is tried through its ToString
                ' text, so a GUID passed as a string also works.
                Dim guidTemp As Guid = If(TypeOf value Is Guid, DirectCast(value, Guid), Guid.Empty)

                If guidTemp = Guid.Empty AndAlso Guid.TryParse(value.ToString, guidTemp) = False Then
                    guidTemp = Guid.Empty
                End If

                ' Nothing, Guid.Empty and unparsable text leave the three GUID properties
                ' unchanged rather than clearing them.
                If guidTemp <> Guid.Empty Then
                    Select Case sKey
                        Case "GUIDP"
                            Me.GUIDP_Macchina = guidTemp

                        Case "GUIDP_AZIENDA"
                            Me.GUIDP_Azienda = guidTemp

                        Case "GUIDP_PROGETTO"
                            Me.GUIDP_Progetto = guidTemp

                    End Select
                End If
            End If

        End Set
    End Property

    ''' <summary>
    ''' The setter pushes the inverse value to ReadOnlyText on each editor already created.
    ''' rtfEditorField_RTFTextChanged also checks this flag, so edits reach the row only while it is
    ''' True.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property EnableControls() As Boolean
        Get
            Return boEnableControls
        End Get
        Set(ByVal value As Boolean)
            boEnableControls = value

            If rtfEditorLimitiUso IsNot Nothing Then
                rtfEditorLimitiUso.ReadOnlyText = Not value
            End If
            If rtfEditorLimitiSpazio IsNot Nothing Then
                rtfEditorLimitiSpazio.ReadOnlyText = Not value
            End If
            If rtfEditorLimitiTempo IsNot Nothing Then
                rtfEditorLimitiTempo.ReadOnlyText = Not value
            End If
            If rtfEditorAltriLimiti IsNot Nothing Then
                rtfEditorAltriLimiti.ReadOnlyText = Not value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Backing field; False until AbilitaControlli or Load sets it.
    ''' </summary>
    Private boEnableControls As Boolean

#End Region

#Region "Protected Properties"

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property GUIDP_Macchina As Guid
        Get
            Return gGUIDP_Macchina
        End Get
        Protected Set(ByVal value As Guid)
            gGUIDP_Macchina = value
        End Set
    End Property
    ''' <summary>
    ''' Stays Guid.Empty unless ExtraParameters receives a valid GUID under the "GUIDP" key.
    ''' </summary>
    Private gGUIDP_Macchina As Guid = Guid.Empty

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property GUIDP_Progetto As Guid
        Get
            Return gGUIDP_Progetto
        End Get
        Protected Set(ByVal value As Guid)
            gGUIDP_Progetto = value
        End Set
    End Property
    ''' <summary>
    ''' Used as a key in the authorisation checks; Guid.Empty until ExtraParameters supplies
    ''' "GUIDP_PROGETTO".
    ''' </summary>
    Private gGUIDP_Progetto As Guid = Guid.Empty

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property GUIDP_Azienda As Guid
        Get
            Return gGUIDP_Azienda
        End Get
        Protected Set(ByVal value As Guid)
            gGUIDP_Azienda = value
        End Set
    End Property
    ''' <summary>
    ''' Used as a key in the authorisation checks; Guid.Empty until ExtraParameters supplies
    ''' "GUIDP_AZIENDA".
    ''' </summary>
    Private gGUIDP_Azienda As Guid = Guid.Empty


    ''' <summary>
    ''' Setting the parent row also sets LocalizzazioneDocumento, trimmed and upper-cased, with "IT"
    ''' when the column is null; " en " becomes "EN". It also sets CI, which is empty when null.
    ''' Setting Nothing clears both to empty strings.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedDocument As cemfuDataSet.FascicoloTecnicoRow
        Get
            Return rowSelectedDocument
        End Get
        Protected Set(ByVal value As cemfuDataSet.FascicoloTecnicoRow)
            rowSelectedDocument = value

            If value Is Nothing = False Then
                'Aggiorna localizzazione diocumento attivo
                LocalizzazioneDocumento = If(value.IsLocalizzazioneNull, "IT", value.Localizzazione.Trim.ToUpperInvariant)

                'Aggiorna C.I. ... serve per gestire le autorizzazioni gerarchiche
                CI = If(value.IsCINull, String.Empty, value.CI)
            Else
                LocalizzazioneDocumento = String.Empty
                CI = String.Empty

            End If

        End Set
    End Property
    Private rowSelectedDocument As cemfuDataSet.FascicoloTecnicoRow = Nothing

    ''' <summary>
    ''' Set in eAfterSync. priViewEditorField and rtfEditorField_RTFTextChanged read and write its
    ''' columns by name and do not check it for Nothing themselves.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedLM As cemfuDataSet.docFTLMRow
        Get
            Return rowSelectedLM
        End Get
        Set(ByVal value As cemfuDataSet.docFTLMRow)
            rowSelectedLM = value
        End Set
    End Property
    Private rowSelectedLM As cemfuDataSet.docFTLMRow = Nothing

    ''' <summary>
    ''' Set by priLoadMacchina. It is Nothing when the machine row is not found, and the error
    ''' handlers then fall back to the form's CI.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedMacchina As cemfuDataSet.MacchinaRow
        Get
            Return rowSelectedMacchina
        End Get
        Set(ByVal value As cemfuDataSet.MacchinaRow)
            rowSelectedMacchina = value
        End Set
    End Property
    Private rowSelectedMacchina As cemfuDataSet.MacchinaRow

    ''' <summary>
    ''' Locator for current document to use to set 'LM' application
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property LocalizzazioneDocumento As String
        Get
            Return sLocalizzazioneDocumento
        End Get
        Protected Set(ByVal value As String)
            sLocalizzazioneDocumento = value
        End Set
    End Property
    ''' <summary>
    ''' Compared with "IT" in ReportManager_ePreparingDataForReport to decide whether translation
    ''' may be offered.
    ''' </summary>
    Private sLocalizzazioneDocumento As String = String.Empty
#End Region

#Region "Methods"
    ''' <summary>
    ''' The change handler is detached while a column is loaded, so setting Rtf from code does not
    ''' write back into the row. It is reattached in Finally even if loading fails. This is the only
    ''' place the handler is attached, so an editor starts saving edits only after its first load.
    ''' </summary>
    Private Sub priViewEditorField(ByVal sField As String, ByVal rtfEditorField As rtfEditor)
        ' DBNull becomes an empty string; any other value is converted to String.
        Dim sText As String = If(Me.SelectedLM.IsNull(sField), String.Empty, Me.SelectedLM.Item(sField))

        Try
            RemoveHandler rtfEditorField.RTFTextChanged, AddressOf rtfEditorField_RTFTextChanged
            ' Three cases: an empty value loads the blank RTF; text beginning "{\rtf" loads as
            ' RTF; anything else is plain text, placed through Text on top of the blank RTF.
            If String.IsNullOrEmpty(sText) Then
                rtfEditorField.Rtf = sEmptyRTF
            ElseIf sText.StartsWith("{\rtf") Then
                rtfEditorField.Rtf = sText
            Else
                rtfEditorField.Rtf = sEmptyRTF
                rtfEditorField.Text = sText
            End If

        Catch ex As Exception
            ' If the RTF cannot be loaded, the raw stored string is shown as plain text.
            rtfEditorField.Text = sText

        Finally
            AddHandler rtfEditorField.RTFTextChanged, AddressOf rtfEditorField_RTFTextChanged

        End Try
    End Sub
    ''' <summary>
    ''' Loads only the parent document's machine, replacing any rows already in Macchina, then
    ''' selects it by GUID. It then appends the Norma row for the machine's directive, or for the
    ''' application's global "Direttiva" GUID when no machine is found. Errors are logged and
    ''' swallowed.
    ''' </summary>
    Private Sub priLoadMacchina()
        Try
            If Me.SelectedDocument Is Nothing = False Then

                Dim cemDS As cemfuDataSet = Me.ConsumerDataSource
                Dim guidMACC As Guid = Me.SelectedDocument.GUIDP_Macchina

                Using da As New cemfuDataSetTableAdapters.MacchinaTableAdapter
                    ' ClearBeforeFill True empties Macchina first, so FindByGUID sees only this
                    ' machine.
                    da.ClearBeforeFill = True
                    da.FillByMacchinaGUID(cemDS.Macchina, guidMACC)
                End Using

                'Select Right machine
                Me.SelectedMacchina = cemDS.Macchina.FindByGUID(guidMACC)

                'We have a machine, then set the right Direttiva
                Dim guiNoMacc As Guid = If(Me.SelectedMacchina Is Nothing, BaseApp.Current.GlobalGUID("Direttiva"), Me.SelectedMacchina.GUIDDirettiva)

                Using da As New cemfuDataSetTableAdapters.NormaTableAdapter
                    ' ClearBeforeFill False keeps Norma rows already loaded and adds the directive
                    ' row to them.
                    da.ClearBeforeFill = False
                    da.FillByNormaGUID(cemDS.Norma, guiNoMacc)
                End Using

            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)

        End Try
    End Sub
#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' Runs after the base sync has filled the data set. It only locates the rows and the machine;
    ''' the editors are filled in frmDocLM_Load, which reads SelectedLM. When no record matches
    ''' ObjectGUID, SelectedLM stays Nothing and Load disables editing.
    ''' </summary>
    Private Sub frmDocLM_eAfterSync(ByVal sender As Object, ByVal e As FactoryConsumerCancelEventArgs) Handles Me.eAfterSync
        'Get Document Data
        If Me.ConsumerDataSource Is Nothing = False AndAlso TypeOf Me.ConsumerDataSource Is cemfuDataSet Then
            Dim cemDS As cemfuDataSet = DirectCast(Me.ConsumerDataSource, cemfuDataSet)

            'select the right LM
            Me.SelectedLM = cemDS.docFTLM.FindByGUID(Me.Parameters.ObjectGUID)

            'Check if LM is available
            If Me.SelectedLM Is Nothing = False Then
                'Get related Doc
                Me.SelectedDocument = Me.SelectedLM.FascicoloTecnicoRow

                Me.priLoadMacchina()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as frmDocLM_eAfterSync, but it also fills the four editors itself and disables
    ''' editing when the record is missing. It has no Handles clause.
    ''' </summary>
    <Obsolete("Use OpenDOC defined in WinManager")> _
    Private Sub frmDocLM_eAfterSync_Legacy(ByVal sender As Object, ByVal e As FactoryConsumerCancelEventArgs)
        'Get Document Data
        If Me.ConsumerDataSource Is Nothing = False AndAlso TypeOf Me.ConsumerDataSource Is cemfuDataSet Then
            Dim cemDS As cemfuDataSet = DirectCast(Me.ConsumerDataSource, cemfuDataSet)

            'select the right LM
            Me.SelectedLM = cemDS.docFTLM.FindByGUID(Me.Parameters.ObjectGUID)

            'Check if LM is available
            If Me.SelectedLM Is Nothing = False Then
                'Get related Doc
                Me.SelectedDocument = Me.SelectedLM.FascicoloTecnicoRow

                'Load related macchina
                Me.priLoadMacchina()

                'View RTF fields
                Me.priViewEditorField("LimitiUso", rtfEditorLimitiUso)
                Me.priViewEditorField("LimitiSpazio", rtfEditorLimitiSpazio)
                Me.priViewEditorField("LimitiTempo", rtfEditorLimitiTempo)
                Me.priViewEditorField("AltriLimiti", rtfEditorAltriLimiti)
            Else
                'Parent document might not be available => Disabilita controlli
                Me.EnableControls = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds FascicoloTecnico to the sync command so that the parent row reached through
    ''' FascicoloTecnicoRow in eAfterSync is present in the data set. ReportHeaderViewer is added as
    ''' well.
    ''' </summary>
    Private Sub frmDocLM_eSync(ByVal sender As Object, ByVal e As FactoryConsumerOperationEventArgs) Handles Me.eSync
        'Aggiungi tabella gerarchica (in alto)
        e.Command.ChildTables.Add("FascicoloTecnico")

        'Aggiunge possibilità di comporre intestazione personalizzata nei documenti e in revisione
        e.Command.ChildTables.Add("ReportHeaderViewer")
    End Sub
    ''' <summary>
    ''' Updates include the same parent table as the sync.
    ''' </summary>
    Private Sub frmDocLM_eUpdate(ByVal sender As Object, ByVal e As FactoryConsumerOperationEventArgs) Handles Me.eUpdate
        'Aggiungi tabella gerarchica (in alto)
        e.Command.ChildTables.Add("FascicoloTecnico")
    End Sub

    ''' <summary>
    ''' Fills each editor from the matching column of the selected record. Without a record, all
    ''' editors become read-only.
    ''' </summary>
    Private Sub frmDocLM_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        If Me.SelectedLM Is Nothing = False Then
            'View RTF fields
            Me.priViewEditorField("LimitiUso", rtfEditorLimitiUso)
            Me.priViewEditorField("LimitiSpazio", rtfEditorLimitiSpazio)
            Me.priViewEditorField("LimitiTempo", rtfEditorLimitiTempo)
            Me.priViewEditorField("AltriLimiti", rtfEditorAltriLimiti)

        Else
            'Parent document might not be available => Disabilita controlli
            Me.EnableControls = False
        End If

    End Sub
    ''' <summary>
    ''' Takes the application's local report data set, which assumes BaseApp.Current is a CEMApp.
    ''' Nothing happens unless that set contains a "LocalReportFormula" table.
    ''' </summary>
    Private Sub ReportManager_ePreparingDataForReport(sender As Object, e As PrepareDataForReportCancelEventArgs)
        'Get underlaying data set from the Application
        Dim repDS As DataSet = DirectCast(BaseApp.Current, CEMApp).LocalReportDataSource

        'Retrieve formula catalogue as DataTable
        Dim dtFormula As DataTable = If(repDS.Tables.Contains("LocalReportFormula"), repDS.Tables("LocalReportFormula"), Nothing)

        If dtFormula Is Nothing = False Then
            'Pass formulas to report manager
            ReportManager.ReportParameter(enDefaultReportParameters.LocalReportFormula.ToString()) = dtFormula
            ReportManager.ReportParameter(enDefaultReportParameters.ReportLocale.ToString()) = "{@ReportLocale}"

            'Check for language mismatch and perform translation when asked
            If Me.LocalizzazioneDocumento <> "IT" Then
                ' Checks whether the document language is supported under the "Bing" key. The
                ' answer only chooses which message code, 18433 or 18432, goes with the "LM"
                ' lookup.
                Dim boUseBing As Boolean = (BaseApp.Current.GetSupportedLocalisation(Me.LocalizzazioneDocumento, "Bing") = Me.LocalizzazioneDocumento)

                ' The user is prompted only when the "LM" lookup for this language returns a
                ' different language. Example: for document "EN" and a result of "IT", the prompt
                ' appears.
                If BaseApp.Current.GetSupportedLocalisation(Me.LocalizzazioneDocumento, "LM", If(boUseBing, 18433, 18432), _
                                                            New String() {e.ReportTitle}) <> Me.LocalizzazioneDocumento Then

                    'Only ask when current document language/incarico isn't available/translatable in requested language for this Document
                    Dim eTrans As enMsgBoxResult = BaseApp.Current.EventMan.Display(ReportManager.Parameters.ButtonToPress)
                    Dim bTranslateLM As Boolean = False

                    ' Yes runs TranslateMe with the formula table, and Cancel cancels the report.
                    ' Any other answer lets the report continue untranslated.
                    If eTrans = enMsgBoxResult.Yes Then
                        'Perform translation of StandardTexts
                        bTranslateLM = Me.TranslateMe(dtFormula, Me.LocalizzazioneDocumento)

                    ElseIf eTrans = enMsgBoxResult.Cancel Then
                        'Cancel operation
                        e.Cancel = True

                    End If

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes editor changes into SelectedLM, but only while editing is enabled. The editor is
    ''' identified by comparing the sender's grandparent with each editor field.
    ''' </summary>
    Private Sub rtfEditorField_RTFTextChanged(sender As Object, e As EventArgs)
        If Me.EnableControls = True AndAlso TypeOf sender Is Control Then
            ' The sender is a control nested two levels inside an rtfEditor; the comparisons below
            ' rely on that nesting.
            Dim cPan As Control = DirectCast(sender, Control).Parent.Parent
            Dim rtfEditorTarget As rtfEditor = Nothing
            Dim sField As String = String.Empty

            'Figure out which field is it
            If cPan Is Me.rtfEditorLimitiUso Then
                rtfEditorTarget = rtfEditorLimitiUso
                sField = "LimitiUso"
            ElseIf cPan Is Me.rtfEditorLimitiSpazio Then
                rtfEditorTarget = rtfEditorLimitiSpazio
                sField = "LimitiSpazio"
            ElseIf cPan Is Me.rtfEditorLimitiTempo Then
                rtfEditorTarget = rtfEditorLimitiTempo
                sField = "LimitiTempo"
            ElseIf cPan Is Me.rtfEditorAltriLimiti Then
                rtfEditorTarget = rtfEditorAltriLimiti
                sField = "AltriLimiti"
            End If

            If rtfEditorTarget Is Nothing = False Then
                Dim sOrig As String = If(Me.SelectedLM.IsNull(sField), String.Empty, Me.SelectedLM.Item(sField))

                ' Three cases. No visible text but embedded pictures ("\pict") keeps the RTF. No
                ' text and no pictures stores DBNull, but only if the column was not already
                ' empty. Typed text stores the RTF when it differs. Example: clearing all text
                ' from LimitiUso that held RTF sets that column to DBNull.
                If String.IsNullOrEmpty(rtfEditorTarget.Text) Then
                    'No text typed

                    If rtfEditorTarget.Rtf.Contains("\pict") Then
                        If sOrig <> rtfEditorTarget.Rtf Then
                            'Sicuramente la tabella contiene dei pict che voglio persistere così
                            Me.SelectedLM.Item(sField) = rtfEditorTarget.Rtf
                        End If
                    Else
                        If Not String.IsNullOrEmpty(sOrig) Then
                            Me.SelectedLM.Item(sField) = DBNull.Value
                        End If
                    End If

                ElseIf sOrig <> rtfEditorTarget.Rtf Then
                    Me.SelectedLM.Item(sField) = rtfEditorTarget.Rtf
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' A click on the label or the icon shows the HTML help tooltip keyed by the field name. The
    ''' three handlers below follow the same pattern.
    ''' </summary>
    Private Sub picLimitiUso_Click(sender As System.Object, e As System.EventArgs) Handles labLimitiUso.Click, picLimitiUso.Click
        Core.Bridge.ShowHtmlResourceToolTip("LimitiUso")
    End Sub
    Private Sub pcLimitiSpazio_Click(sender As System.Object, e As System.EventArgs) Handles labLimitiSpazio.Click, picLimitiSpazio.Click
        Core.Bridge.ShowHtmlResourceToolTip("LimitiSpazio")
    End Sub
    Private Sub picLimitiTempo_Click(sender As System.Object, e As System.EventArgs) Handles labLimitiTempo.Click, picLimitiTempo.Click
        Core.Bridge.ShowHtmlResourceToolTip("LimitiTempo")
    End Sub
    Private Sub picAltriLimiti_Click(sender As System.Object, e As System.EventArgs) Handles labAltriLimiti.Click, picAltriLimiti.Click
        Core.Bridge.ShowHtmlResourceToolTip("AltriLimiti")
    End Sub

#End Region
#Region "Demand Initialization"
    ''' <summary>
    ''' Completes the initialization started by <see cref="InitializeComponent"/>.
    ''' </summary>
    ''' <remarks>
    ''' The rtfEditors are constructed and configured here, outside the designer.
    ''' </remarks>
    Private Sub InitializeMoreComponent()
        ' Layout is suspended while the labels are set and the editors are created and placed. It
        ' is resumed in Finally, so a failure is only logged and the form still lays out.
        Me.SuspendLayout()

        Try
            Me.labLimitiUso.Text = BaseApp.GetString("5.3.2 Limiti d'uso") & ":"
            Me.labLimitiSpazio.Text = BaseApp.GetString("5.3.3 Limiti di spazio") & ":"
            Me.labLimitiTempo.Text = BaseApp.GetString("5.3.4 Limiti di tempo") & ":"
            Me.labAltriLimiti.Text = BaseApp.GetString("5.3.5 Altri limiti") & ":"

            'Initialize rtfEditor fields
            Me.rtfEditorLimitiUso = New rtfEditor
            Me.rtfEditorLimitiSpazio = New rtfEditor
            Me.rtfEditorLimitiTempo = New rtfEditor
            Me.rtfEditorAltriLimiti = New rtfEditor

            ' Each editor goes in column 2 of panMain, in rows 0 to 3, beside its label.
            Me.panMain.Controls.Add(Me.rtfEditorLimitiUso, 2, 0)
            Me.panMain.Controls.Add(Me.rtfEditorLimitiSpazio, 2, 1)
            Me.panMain.Controls.Add(Me.rtfEditorLimitiTempo, 2, 2)
            Me.panMain.Controls.Add(Me.rtfEditorAltriLimiti, 2, 3)

            Me.rtfEditorLimitiUso.Dock = DockStyle.Fill
            ' All four editors share the application's single spell checker; SetMenu follows
            ' SetChecker for each editor.
            Me.rtfEditorLimitiUso.SetChecker((BaseApp.Current.MySpellChecker))
            Me.rtfEditorLimitiUso.SetMenu()

            Me.rtfEditorLimitiSpazio.Dock = DockStyle.Fill
            Me.rtfEditorLimitiSpazio.SetChecker((BaseApp.Current.MySpellChecker))
            Me.rtfEditorLimitiSpazio.SetMenu()

            Me.rtfEditorLimitiTempo.Dock = DockStyle.Fill
            Me.rtfEditorLimitiTempo.SetChecker((BaseApp.Current.MySpellChecker))
            Me.rtfEditorLimitiTempo.SetMenu()

            Me.rtfEditorAltriLimiti.Dock = DockStyle.Fill
            Me.rtfEditorAltriLimiti.SetChecker((BaseApp.Current.MySpellChecker))
            Me.rtfEditorAltriLimiti.SetMenu()

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)

        Finally
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Try

    End Sub

#End Region
    ''' <summary>
    ''' Returns only panTitolo to the application window style code.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property TitleControls() As Control() Implements IAppWinStyle.TitleControls
        Get
            Return {Me.panTitolo}
        End Get
    End Property
End Class
