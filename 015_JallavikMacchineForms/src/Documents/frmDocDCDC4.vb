' Edits one conformity-declaration document (a docFTDC row in a cemfuDataSet) and shows it as a
' read-only RTF preview. The form also shows its parent FascicoloTecnico row and read-only machine
' and company data from the ReportHeaderViewer row. Init creates the data source, report manager
' and binding sources, and proBindControls wires the fields. After each sync, eAfterSync caches
' CI, language and revision through SelectedDocument, sets the mandatary fields and renders the
' preview; Load then shapes the controls from the header row. While EnableControls is True, field
' edits reach frmDocDCDC4_eChangedFieldValue and refresh dependent tabs. Saving runs
' eBeforeUpdate, eUpdate and eAfterUpdate, and the tree node is reloaded when CI, language or
' revision changed; for Utente and Tecnico roles, edit rights on the document are derived from the
' company and project GUIDs passed in through ExtraParameters.
Imports System.ComponentModel
Imports Jallavik.Macchine.Core.Export.RTF
Imports Jallavik.Macchine.App
Imports Jallavik.Framework
Imports Jallavik.Framework.Core.Log
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework.UI.ComboBoxes
Imports Jallavik.Framework.UI.Data
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Framework.UI

Namespace Documents
<CALVIVANWindowAttribute("docFTDC.DC4.doc", False)>
Public Class frmDocDCDC4
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc
    Implements Framework.UI.Menu.ISupportsEdit

    ''' <summary>
    ''' Holds the machine logo GUID taken off the header row when the attach-image box is unchecked,
    ''' so checking it again can put the same GUID back; Guid.Empty means no logo is known.
    ''' </summary>
    Private gMacchinaLogoGUID As Guid = Guid.Empty
    ''' <summary>
    ''' Created and inserted into barMain by InitializeMoreComponent; EnableControls checks it for
    ''' Nothing before enabling it.
    ''' </summary>
    Private tbrReset As ToolStripButton = Nothing
    ''' <summary>
    ''' Read-only preview box built in InitializeMoreComponent; priViewRTF fills it and the
    ''' ISupportsEdit copy and select-all members act on it.
    ''' </summary>
    Private WithEvents rtfText As Framework.UI.RTF.ExtendedRichTextBox = Nothing

    ''' <summary>
    ''' Points at the FascicoloTecnico table of the consumer dataset, so its bindings edit the
    ''' parent row of the document rather than the document row itself.
    ''' </summary>
    Private bsFascicoloTecnico As BindingSource = Nothing

#Region " Campi per gestire USERPROMPT su testo vuoto "

    ''' <summary>
    ''' Painter for the date placeholder text; it is created only when the native cue banner cannot
    ''' be set on comDtDoc.
    ''' </summary>
    Private cusdtDoc As ucCustomPaintTextBox = Nothing
    ''' <summary>
    ''' Same fallback as cusdtDoc, for the long hint shown in the empty installation-address box.
    ''' </summary>
    Private custxtInstallazione As ucCustomPaintTextBox = Nothing

#End Region
#Region " Implementazione Abstract Class clGenericMDIChildrenForm "

    ''' <summary>
    ''' Assigns the data source, report manager and binding sources before calling the base Init, so
    ''' they already exist when the base initialisation runs; the IsModiChangedDelegate re-renders
    ''' the preview whenever the modification flag comes on.
    ''' </summary>
    Public Overrides Function Init() As Boolean
        MyBase.ConsumerDataSource = New cemfuDataSet()
        IsModiChangedDelegate = Sub(sender As Object, e As EventArgs)
                                    If isModi Then priViewRTF()
                                End Sub
        ' The report key is DataMemberTable plus "004", giving "DOCFTDC004". The language falls
        ' back to "it" when BaseApp.Localisation is null or empty and is otherwise lower-cased, so
        ' "EN" becomes "en".
        MyBase.ReportManager = New Reports.clReportMan(DataMemberTable & "004", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant()))
        ' Detached again in frmDocDCDC4_FormClosed.
        AddHandler ReportManager.ePreparingDataForReport, AddressOf Me.ReportManager_ePreparingDataForReport
        ' Report permissions are set up from the two fixed identifiers together with the current
        ' user authorisation.
        ReportManager.InitAutorizzazioni(11434, 11435, AutorizzazioneUtente)

        ' The language combo lists only enabled entries, ordered by OrderEU, with DC compatibility
        ' and the extended description shown; all of these are set before its Init call.
        Me.comFascicoloTecnicoLocalizzazione.Filter = " flEnabled = True "
        Me.comFascicoloTecnicoLocalizzazione.Sort = " OrderEU ASC "
        Me.comFascicoloTecnicoLocalizzazione.Compatibility = "DC"
        Me.comFascicoloTecnicoLocalizzazione.ShowDSExtendedValue = True
        Me.comFascicoloTecnicoLocalizzazione.Init()

        ' Shares ConsumerDataSource with the form, so edits made through this source land in the
        ' same dataset that the base update saves.
        bsFascicoloTecnico = New BindingSource()
        bsFascicoloTecnico.DataSource = ConsumerDataSource
        bsFascicoloTecnico.DataMember = "FascicoloTecnico"

        ' The notified-body list comes from the application-wide locale dataset, not from the
        ' document dataset; Load and priResetMacchina later filter it by the first available
        ' procedure.
        bsOrganismoDC.DataSource = BaseApp.Current.LocaleDataSet
        bsOrganismoDC.DataMember = "OrganismoDC4"

        Return MyBase.Init()
    End Function

    ''' <summary>
    ''' Binds the extra fields only when the base binding succeeds, and returns IsBound rather than
    ''' the base result.
    ''' </summary>
    Protected Overrides Function proBindControls() As Boolean
        If MyBase.proBindControls Then
            proBindingControl(Me.txtFascicoloTecnicoCI, "CI", bsFascicoloTecnico)
            proBindingControl(Me.txtFascicoloTecnicoRevisione, "Revisione", bsFascicoloTecnico)
            proBindingControl(Me.txtFascicoloTecnicoDS, "DS", bsFascicoloTecnico)
            proBindingControl(Me.comFascicoloTecnicoLocalizzazione, "Localizzazione", bsFascicoloTecnico)

            ' Every header binding below uses DataSourceUpdateMode.Never, so machine and company
            ' data are display-only and edits in these boxes are never written back; a null value
            ' shows as an empty string.
            bsHeader.DataMember = "ReportHeaderViewer"
            bsHeader.DataSource = ConsumerDataSource

            Me.txtCI.DataBindings.Add("Text", bsHeader, "MacchinaCI", True, DataSourceUpdateMode.Never, String.Empty)
            Me.txtProdotto.DataBindings.Add("Text", bsHeader, "MacchinaTipoProdotto", True, DataSourceUpdateMode.Never, String.Empty)
            Me.txtTipo.DataBindings.Add("Text", bsHeader, "MacchinaTipo", True, DataSourceUpdateMode.Never, String.Empty)
            ' The revision date is formatted as two-digit day, two-digit month and four-digit
            ' year, separated by slashes.
            Me.txtdtRevisione.DataBindings.Add("Text", bsHeader, "dtRevisione", True, DataSourceUpdateMode.Never, String.Empty, "dd/MM/yyyy")
            Me.txtRevisione.DataBindings.Add("Text", bsHeader, "MacchinaRevisione", True, DataSourceUpdateMode.Never, String.Empty)
            Me.txtAnno.DataBindings.Add("Text", bsHeader, "MacchinaAnno", True, DataSourceUpdateMode.Never, String.Empty)

            ' The company name is the only header binding with formatting disabled, so its value
            ' is shown without the binding's format and null handling.
            Me.txtRagioneSociale.DataBindings.Add("Text", bsHeader, "AziendaRagionesociale", False, DataSourceUpdateMode.Never, String.Empty)
            Me.txtPIVA.DataBindings.Add("Text", bsHeader, "AziendaPIVA", True, DataSourceUpdateMode.Never, String.Empty)
            Me.txtIndirizzo.DataBindings.Add("Text", bsHeader, "AziendaIndirizzo", True, DataSourceUpdateMode.Never, String.Empty)
            Me.txtCitta.DataBindings.Add("Text", bsHeader, "AziendaCitta", True, DataSourceUpdateMode.Never, String.Empty)
            Me.txtCAP.DataBindings.Add("Text", bsHeader, "AziendaCAP", True, DataSourceUpdateMode.Never, String.Empty)
            Me.txtProvincia.DataBindings.Add("Text", bsHeader, "AziendaProvincia", True, DataSourceUpdateMode.Never, String.Empty)
            Me.txtNazione.DataBindings.Add("Text", bsHeader, "AziendaNazione", True, DataSourceUpdateMode.Never, String.Empty)

        End If
        Return IsBound
    End Function

#End Region
#Region " Proprietà Astratte "

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Protected Overrides ReadOnly Property FactoryConfiguration As String
        Get
            Return "cemfu.sqlclient"
        End Get
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Protected Overrides ReadOnly Property FactoryDataPath As String
        Get
            Return My.Application.Info.DirectoryPath
        End Get
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides ReadOnly Property DataMemberTable() As String
        Get
            ' Also forms the prefix of the report key built in Init.
            Return "DOCFTDC"
        End Get
    End Property

#End Region
#Region " Implementazione proprietà/metodi Form Objects "

    ''' <summary>
    ''' Explicit CI set through SelectedDocument; while it is empty, the CI getter falls back to the
    ''' base lookup on the FascicoloTecnico table.
    ''' </summary>
    Private sCI As String = String.Empty
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides Property CI() As String
        Get
            If Not String.IsNullOrEmpty(sCI) Then Return sCI
            Return MyBase.CI("FascicoloTecnico")
        End Get
        Protected Set(ByVal Value As String)
            sCI = Value
        End Set
    End Property

    ''' <summary>
    ''' A new document (ObjectGUID empty) shows only the localised long title. An existing one with
    ''' CI "X1" gets the caption "X1 (Dichiarazione)", localised, and the tooltip "X1 (long title)".
    ''' </summary>
    Protected Overrides Sub proUpdateTitle()
        Dim sTitle As String = BaseApp.GetString("Dichiarazione di Conformità (UE) macchine/prodotti correlati")
        If Not Me.Parameters.ObjectGUID = Guid.Empty Then
            Dim sFormat As String = "{0} ({1})"
            Me.ToolTipText = String.Format(sFormat, Me.CI, sTitle)
            sTitle = String.Format(sFormat, Me.CI, BaseApp.GetString("Dichiarazione"))
        End If
        Me.Text = sTitle
        Me.TabText = sTitle
    End Sub

    ''' <summary>
    ''' Tries the base tree reveal first and, if that returns False, reveals the FascicoloTecnico
    ''' node with the same ObjectGUID. An exception is logged and the method then returns False.
    ''' </summary>
    Protected Overrides Function proEnsureVisibleInTree() As Boolean
        Dim bRes As Boolean = False
        Try
            bRes = MyBase.proEnsureVisibleInTree
            If Not bRes Then
                bRes = Jallavik.Framework.UI.FormManager.FormManager(Of Jallavik.Macchine.Core.WinManager.WinManager).Current.EnsureVisibleInTree("FascicoloTecnico", Me.Parameters.ObjectGUID, False, False)
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return bRes
    End Function

    ''' <summary>
    ''' Raises the unsaved-changes event with the document CI and returns its outcome.
    ''' </summary>
    Protected Overrides Function proERRUnsaved() As Boolean
        Return BaseApp.Current.EventMan.Generate(11450, Me.CI)
    End Function

    ''' <summary>
    ''' Chooses the event by kind of failure: no exception, a DBConcurrencyException (the row
    ''' changed in the database after it was loaded), or any other exception. Each call passes the
    ''' CI, and the method returns what Generate returns.
    ''' </summary>
    Protected Overrides Function proErrUpdateItem(ex As Exception) As Boolean
        If ex Is Nothing Then
            Return BaseApp.Current.EventMan.Generate(11445, Me.CI)
        ElseIf TypeOf ex Is DBConcurrencyException Then
            Return BaseApp.Current.EventMan.Generate(11447, ex, Me.CI)
        Else
            Return BaseApp.Current.EventMan.Generate(11446, ex, Me.CI)
        End If
    End Function

    ''' <summary>
    ''' The two combos bind SelectedValue with OnPropertyChanged, so each new selection is written
    ''' to the row at once. A null column shows as Integer 0 for comOrgScelta and as Byte 0 for
    ''' comComponenti; every other control uses the base binding.
    ''' </summary>
    Protected Overrides Sub proBindingControl(ctrl As Control, sCampo As String, ByRef bs As BindingSource)
        If ctrl Is Me.comOrgScelta Then
            Dim bind1 As New Binding("SelectedValue", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, 0)
            proBindControl(ctrl, sCampo, bind1)

        ElseIf ctrl Is Me.comComponenti Then
            Dim bind1 As New Binding("SelectedValue", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, CByte(0))
            proBindControl(ctrl, sCampo, bind1)

        Else
            MyBase.proBindingControl(ctrl, sCampo, bs)
        End If
    End Sub

    ''' <summary>
    ''' The setter always stores the value in the base collection. It then copies the keys GUIDP,
    ''' GUIDP_AZIENDA and GUIDP_PROGETTO into the typed GUID properties, accepting a Guid or a
    ''' string parsed by the Guid constructor, which throws FormatException on malformed text. Any
    ''' other type, or Nothing, is only stored in the base.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Default Public Overrides Property ExtraParameters(ByVal sKey As String) As Object
        Get
            Return MyBase.ExtraParameters(sKey)
        End Get
        Set(ByVal value As Object)
            MyBase.ExtraParameters(sKey) = value

            If sKey = "GUIDP" And Not value Is Nothing Then
                If TypeOf value Is Guid Then
                    Me.GUIDP_Macchina = CType(value, Guid)
                ElseIf TypeOf value Is String Then
                    Me.GUIDP_Macchina = New Guid(CType(value, String))
                End If

            ElseIf sKey = "GUIDP_AZIENDA" And Not value Is Nothing Then
                If TypeOf value Is Guid Then
                    Me.GUIDP_Azienda = CType(value, Guid)
                ElseIf TypeOf value Is String Then
                    Me.GUIDP_Azienda = New Guid(CType(value, String))
                End If

            ElseIf sKey = "GUIDP_PROGETTO" And Not value Is Nothing Then
                If TypeOf value Is Guid Then
                    Me.GUIDP_Progetto = CType(value, Guid)
                ElseIf TypeOf value Is String Then
                    Me.GUIDP_Progetto = New Guid(CType(value, String))
                End If

            End If
        End Set
    End Property

#End Region
#Region " Proprietà e Metodi Abstract Class 'absAutWin' "

    ''' <summary>
    ''' Caches the minimum authorisation, so the role-based lookup below runs at most once while it
    ''' returns a non-Nothing value.
    ''' </summary>
    Private cAutMin As clAutorizzazioneUtente = Nothing
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta() As clAutorizzazioneUtente
        Get
            If cAutMin Is Nothing Then
                ' For Utente and Tecnico, the relations are loaded before the parent GUIDs are
                ' read. The declaration-window authorisation then receives Tutto on the company
                ' GUID for Utente, or on the project GUID for Tecnico, because the ElseIf branch
                ' is reached only by Tecnico. Other roles take the technical-file authorisation.
                If clUtente.CurrentUser.Ruolo = enRuoliUtente.Utente Or clUtente.CurrentUser.Ruolo = enRuoliUtente.Tecnico Then
                    MyBase.proLoadRelazioni()

                    cAutMin = clUtente.LibreriaAutorizzazioni(enObjectItem.DocFTDCDC_Win)
                    If cAutMin IsNot Nothing AndAlso clUtente.CurrentUser.Ruolo = enRuoliUtente.Utente Then
                        cAutMin.ValorePerGUID(GUIDP_Azienda) = enValoreAutorizzazione.Tutto
                    ElseIf cAutMin IsNot Nothing Then
                        cAutMin.ValorePerGUID(GUIDP_Progetto) = enValoreAutorizzazione.Tutto
                    End If
                Else
                    cAutMin = clUtente.LibreriaAutorizzazioni(enObjectItem.DocFascicoloTecnico_Win)
                End If
            End If
            ' Falls back to the base requirement when the authorisation library returns Nothing.
            If cAutMin Is Nothing Then cAutMin = MyBase.AutorizzazioneMinimaRichiesta
            Return cAutMin
        End Get
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides Property AutorizzazioneUtente() As clAutorizzazioneUtente
        Get
            Return MyBase.AutorizzazioneUtente
        End Get
        Set(ByVal value As clAutorizzazioneUtente)
            ' Acts only for Utente or Tecnico, only for the two declaration-window IDs, and only
            ' when no value is set yet for this document's GUID. Otherwise the value goes to the
            ' base unchanged.
            If (clUtente.CurrentUser.Ruolo = enRuoliUtente.Tecnico Or clUtente.CurrentUser.Ruolo = enRuoliUtente.Utente) AndAlso
                (value.ID = enObjectItem.DocFTDCDC_Win Or value.ID = enObjectItem.DocCompilatoDC_Win) AndAlso value.ValorePerGUID(Me.Parameters.ObjectGUID) = enValoreAutorizzazione.NonApplicato Then  ' Rinominato 'Dichiarazione di Conformità'

                Me.proLoadRelazioni()

                ' Tutto on either the company or the project is copied onto the document GUID. A
                ' new document (Guid.Empty) is skipped, so it never receives a per-GUID grant.
                If (value.ValorePerGUID(Me.GUIDP_Azienda) = enValoreAutorizzazione.Tutto Or value.ValorePerGUID(Me.GUIDP_Progetto) = enValoreAutorizzazione.Tutto) AndAlso Not Me.Parameters.ObjectGUID = Guid.Empty Then
                    value.ValorePerGUID(Me.Parameters.ObjectGUID) = enValoreAutorizzazione.Tutto
                End If
            End If
            MyBase.AutorizzazioneUtente = value
        End Set
    End Property

    ''' <summary>
    ''' The form opens only if the database revision check called with 52 passes.
    ''' </summary>
    Public Overrides Function ControllaCondizioni() As Boolean
        Return BaseApp.Current.EventMan.DBRevisionCheck(52)
    End Function

#End Region
#Region " Implementazione Propietà e Metodi Menu.ISupportsEdit "

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides Property EnableControls As Boolean
        Get
            Return MyBase.EnableControls
        End Get
        Set(ByVal value As Boolean)
            ' The language combo stays disabled whatever the value is; every other listed editor
            ' follows value.
            MyBase.EnableControls = value
            Me.txtFascicoloTecnicoCI.ReadOnly = Not value
            Me.txtFascicoloTecnicoDS.ReadOnly = Not value
            Me.txtFascicoloTecnicoRevisione.ReadOnly = Not value
            Me.comFascicoloTecnicoLocalizzazione.Enabled = False
            Me.buNormeN.Enabled = value
            Me.buNormeT.Enabled = value
            Me.buLegislazione.Enabled = value
            Me.comOrgScelta.Enabled = value
            Me.txtOrgNome.Enabled = value
            Me.txtOrgNumero.Enabled = value
            Me.txtOrgIndirizzo.Enabled = value
            Me.txtOrgCE.Enabled = value
            Me.cheFlNorma01.Enabled = value
            Me.cheFlNorma02.Enabled = value
            If Me.tbrReset IsNot Nothing Then Me.tbrReset.Enabled = value
            ' The handler is removed before it is added, so repeated True assignments never
            ' subscribe it twice. On False it is removed, so field changes no longer refresh the
            ' mandatary and procedure tabs.
            If value Then
                RemoveHandler eChangedFieldValue, AddressOf Me.frmDocDCDC4_eChangedFieldValue
                AddHandler eChangedFieldValue, AddressOf Me.frmDocDCDC4_eChangedFieldValue
            Else
                RemoveHandler eChangedFieldValue, AddressOf Me.frmDocDCDC4_eChangedFieldValue
            End If
        End Set
    End Property

    ''' <summary>
    ''' For the two declaration authorisations, editing is allowed when Tutto applies to the
    ''' company, the project or the document GUID; any other authorisation uses the base rule.
    ''' </summary>
    Public Overrides Sub AbilitaControlli()
        Dim Autorizzazioni As clAutorizzazioneUtente = Me.AutorizzazioneUtente()
        If Autorizzazioni.ID = enObjectItem.DocFTDCDC_Win Or
            Autorizzazioni.ID = enObjectItem.DocCompilatoDC_Win Then ' Rinominato 'Dichiarazione di Conformità'
            If Autorizzazioni.ValorePerGUID(Me.GUIDP_Azienda) = enValoreAutorizzazione.Tutto Or
                Autorizzazioni.ValorePerGUID(Me.GUIDP_Progetto) = enValoreAutorizzazione.Tutto Or
                Autorizzazioni.ValorePerGUID(Me.Parameters.ObjectGUID) = enValoreAutorizzazione.Tutto Then
                Me.EnableControls = True
            Else
                Me.EnableControls = False
            End If
        Else
            MyBase.AbilitaControlli()
        End If
    End Sub

#End Region
    ''' <summary>
    ''' Parent GUIDs filled through ExtraParameters. Load also fills the machine GUID from the
    ''' header row when it is still empty; Guid.Empty means unknown.
    ''' </summary>
    Private gGUIDP_Macchina As Guid = Guid.Empty
    Private gGUIDP_Progetto As Guid = Guid.Empty
    Private gGUIDP_Azienda As Guid = Guid.Empty

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property GUIDP_Macchina As Guid
        Get
            Return gGUIDP_Macchina
        End Get
        Protected Set(value As Guid)
            gGUIDP_Macchina = value
        End Set
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property GUIDP_Progetto As Guid
        Get
            Return gGUIDP_Progetto
        End Get
        Protected Set(value As Guid)
            gGUIDP_Progetto = value
        End Set
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property GUIDP_Azienda As Guid
        Get
            Return gGUIDP_Azienda
        End Get
        Protected Set(value As Guid)
            gGUIDP_Azienda = value
        End Set
    End Property

    Private rowSelectedDocument As cemfuDataSet.FascicoloTecnicoRow = Nothing
    ''' <summary>
    ''' Setting a row copies its language (trimmed and upper-cased, "IT" when null), its CI and its
    ''' revision into the form properties, so " en " becomes "EN"; Nothing clears all three.
    ''' eAfterUpdate assigns the current row to itself to re-read these values after a save.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SelectedDocument() As cemfuDataSet.FascicoloTecnicoRow
        Get
            Return Me.rowSelectedDocument
        End Get
        Protected Set(value As cemfuDataSet.FascicoloTecnicoRow)
            Me.rowSelectedDocument = value
            If value IsNot Nothing Then
                Me.LocalizzazioneDocumento = If(value.IsLocalizzazioneNull, "IT", value.Localizzazione.Trim.ToUpperInvariant())
                Me.CI = If(value.IsCINull, String.Empty, value.CI)
                Me.RevisioneDocumento = If(value.IsRevisioneNull, String.Empty, value.Revisione)
            Else
                Me.LocalizzazioneDocumento = String.Empty
                Me.CI = String.Empty
                Me.RevisioneDocumento = String.Empty
            End If
        End Set
    End Property

    ''' <summary>
    ''' Document language used by the RTF preview and by the report handler, which treats "IT" as
    ''' needing no translation.
    ''' </summary>
    Private sLocalizzazioneDocumento As String = String.Empty
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property LocalizzazioneDocumento() As String
        Get
            Return Me.sLocalizzazioneDocumento
        End Get
        Protected Set(value As String)
            Me.sLocalizzazioneDocumento = value
        End Set
    End Property

    ''' <summary>
    ''' Cached revision that eAfterUpdate compares against the saved row to decide whether the tree
    ''' needs a reload.
    ''' </summary>
    Private sRevisioneDocumento As String = String.Empty
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property RevisioneDocumento As String
        Get
            Return Me.sRevisioneDocumento
        End Get
        Protected Set(value As String)
            Me.sRevisioneDocumento = value
        End Set
    End Property

#Region " Private Methods "

    ''' <summary>
    ''' Finds the document row by ObjectGUID and renders it. Returns False when the data source is
    ''' not a cemfuDataSet or the row is missing.
    ''' </summary>
    Private Function priViewRTF() As Boolean
        Dim bRes As Boolean = False
        If Me.ConsumerDataSource IsNot Nothing AndAlso TypeOf Me.ConsumerDataSource Is cemfuDataSet Then
            Dim rdcDC As cemfuDataSet.docFTDCRow = CType(Me.ConsumerDataSource, cemfuDataSet).docFTDC.FindByGUID(Me.Parameters.ObjectGUID)
            If Not rdcDC Is Nothing Then
                bRes = priViewRTF(rdcDC)
            End If
        End If

        Return bRes
    End Function

    ''' <summary>
    ''' Renders the row in the document language. The Rtf property is assigned last, so if
    ''' formatting throws, the previous preview stays, the error is logged and the result is False.
    ''' </summary>
    Private Function priViewRTF(rowDC As cemfuDataSet.docFTDCRow) As Boolean
        Dim bRes As Boolean = False
        Try
            If Not rowDC Is Nothing Then
                Dim clPreviewRTF As New clDCPreviewRTF(Of cemfuDataSet.docFTDCRow)
                clPreviewRTF.Localizzazione = Me.LocalizzazioneDocumento
                Me.rtfText.Rtf = clPreviewRTF.ToFormattedString(rowDC)
                bRes = True
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            bRes = False
        End Try
        Return bRes
    End Function

    ''' <summary>
    ''' Does nothing when the document row is not found.
    ''' </summary>
    Private Sub priViewTabMandatario()
        Dim rowDC As cemfuDataSet.docFTDCRow = CType(ConsumerDataSource, cemfuDataSet).docFTDC.FindByGUID(Parameters.ObjectGUID)
        If Not rowDC Is Nothing Then priViewTabMandatario(rowDC)
    End Sub

    Private Sub priViewTabMandatario(rowDC As cemfuDataSet.docFTDCRow)
        ' The six mandatary fields are writable only when flNorma01 is non-null and True and the
        ' form is in edit mode. A null flag counts as False, so those fields stay read-only.
        Dim bEnable As Boolean = Not (Not rowDC.IsflNorma01Null AndAlso rowDC.flNorma01)
        If Not bEnable AndAlso Not EnableControls Then bEnable = True
        txtUteCap.ReadOnly = bEnable
        txtUteCitta.ReadOnly = bEnable
        txtUteIndirizzo.ReadOnly = bEnable
        txtUteNazione.ReadOnly = bEnable
        txtUteNome.ReadOnly = bEnable
        txtUteProvincia.ReadOnly = bEnable
    End Sub

    ''' <summary>
    ''' Does nothing when the document row is not found.
    ''' </summary>
    Private Sub priViewTabProcedura()
        Dim rowDC As cemfuDataSet.docFTDCRow = CType(ConsumerDataSource, cemfuDataSet).docFTDC.FindByGUID(Parameters.ObjectGUID)
        If Not rowDC Is Nothing Then priViewTabProcedura(rowDC)
    End Sub

    Private Sub priViewTabProcedura(rowDC As cemfuDataSet.docFTDCRow)
        ' Reloads the localised captions of the controls on page P6 for the chosen body. A null
        ' OrgScelta counts as 0, and OrgScelta 2 gives the filter " Filter =
        ' 'DOCDC.DOC.ORGSCELTA.2' ", read in ID order.
        Dim iOrgScelta As Integer = If(rowDC.IsOrgSceltaNull, 0, rowDC.OrgScelta)
        Dim sFilter As String = String.Format(" Filter = 'DOCDC.DOC.ORGSCELTA.{0}' ", iOrgScelta)
        BaseApp.Current.LoadWindowsPropertyValues("DocDCDC4Strings", sFilter, " ID ASC ", Me.P6.Controls)
    End Sub

    ''' <summary>
    ''' Checking the box puts the remembered logo GUID back on an empty header row; unchecking it
    ''' stores the current GUID and then nulls the column. AcceptChanges leaves the header row
    ''' Unchanged, so the toggle is not recorded as a pending modification; errors go to EventMan.
    ''' </summary>
    Private Sub priEditFlagAllegaImmagine()
        Try
            Dim rowRHV As cemfuDataSet.ReportHeaderViewerRow = CType(Me.ConsumerDataSource, cemfuDataSet).ReportHeaderViewer.FindByDocGUID(Me.Parameters.ObjectGUID)
            If Not rowRHV Is Nothing Then
                If Me.cheflAllegaImmagine.Checked Then
                    If rowRHV.IsMacchinaLogoGUIDNull AndAlso Not Me.gMacchinaLogoGUID = Guid.Empty Then
                        rowRHV.MacchinaLogoGUID = Me.gMacchinaLogoGUID
                        rowRHV.AcceptChanges()
                    End If
                Else
                    If Not rowRHV.IsMacchinaLogoGUIDNull Then
                        Me.gMacchinaLogoGUID = rowRHV.MacchinaLogoGUID
                        rowRHV.SetMacchinaLogoGUIDNull()
                        rowRHV.AcceptChanges()
                    End If
                End If
            End If
        Catch ex As Exception
            BaseApp.Current.EventMan.Generate(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Re-reads the header row from the database with the SyncReportHeaderViewer command for this
    ''' document. It then copies serial number, use and trade name onto the document row, writing
    ''' null where the header holds null, and redoes the logo, installation and procedure setup that
    ''' Load performs. Returns True when no exception occurred.
    ''' </summary>
    Private Function priResetMacchina() As Boolean
        Dim bRes As Boolean = False
        Try
            Dim fact As IDataObject(Of DataSet) = factory.Create(Of DataSet)("ReportHeaderViewer")
            ' The Using block disposes the command once Fill has merged the header table into the
            ' consumer dataset.
            Using cmd As New DataObjectCommand("SyncReportHeaderViewer", Me.Parameters.ObjectGUID, {"ReportHeaderViewer"})
                fact.Fill(Me.ConsumerDataSource, cmd)
            End Using

            If Me.ConsumerDataSource IsNot Nothing AndAlso TypeOf Me.ConsumerDataSource Is cemfuDataSet Then
                Dim dsDC3 As cemfuDataSet = CType(Me.ConsumerDataSource, cemfuDataSet)
                Dim rowDC As cemfuDataSet.docFTDCRow = dsDC3.docFTDC.FindByGUID(Parameters.ObjectGUID)
                Dim rowRHV As cemfuDataSet.ReportHeaderViewerRow = dsDC3.ReportHeaderViewer.FindByDocGUID(rowDC.GUID)
#Region " cheflAllegaImmagine "
                'da migliorare un po di più
                If Not rowRHV.IsMacchinaLogoGUIDNull Then
                    RemoveHandler Me.cheflAllegaImmagine.CheckedChanged, AddressOf Me.cheflAllegaImmagine_CheckedChanged
                    Me.cheflAllegaImmagine.Text = BaseApp.GetString("Allega immagine presente nelle proprietà della macchina")
                    Me.cheflAllegaImmagine.Checked = True
                    Me.cheflAllegaImmagine.Enabled = Me.EnableControls
                    Me.gMacchinaLogoGUID = rowRHV.MacchinaLogoGUID
                    If Me.EnableControls Then AddHandler Me.cheflAllegaImmagine.CheckedChanged, AddressOf Me.cheflAllegaImmagine_CheckedChanged
                Else
                    RemoveHandler Me.cheflAllegaImmagine.CheckedChanged, AddressOf Me.cheflAllegaImmagine_CheckedChanged
                    Me.cheflAllegaImmagine.Text = BaseApp.GetString("Nessuna immagine presente nelle proprietà della macchina")
                    Me.cheflAllegaImmagine.Checked = False
                    Me.cheflAllegaImmagine.Enabled = False
                    Me.gMacchinaLogoGUID = Guid.Empty
                End If
#End Region
                If rowDC IsNot Nothing AndAlso rowRHV IsNot Nothing Then
                    Dim sMacchinaTipoProdotto As String = If(rowRHV.IsMacchinaTipoProdottoNull, String.Empty, rowRHV.MacchinaTipoProdotto)
                    ' Only the first procedure tuple is used; its Item2 is both the localisation
                    ' key of the label and the text searched for in the body list.
                    Dim arrTuple() As Tuple(Of String, String) = rowRHV.ProcedureDisponibili 'String da risolvere

                    '--- dati Prodotto
                    If Not rowRHV.IsMacchinaMatricolaNull Then rowDC.Matricola = rowRHV.MacchinaMatricola Else rowDC.SetMatricolaNull()
                    If Not rowRHV.IsMacchinaUsoNull Then rowDC.Uso = rowRHV.MacchinaUso Else rowDC.SetUsoNull()
                    If Not rowRHV.IsDenoCommercialeNull Then rowDC.DenoCommerciale = rowRHV.DenoCommerciale Else rowDC.SetDenoCommercialeNull()
                    '--- dati Macchine/prodotti analoghi
                    If sMacchinaTipoProdotto.StartsWith("M.S.") Or sMacchinaTipoProdotto.StartsWith("L.M.") Then
                        Me.cheFlNorma03.Visible = True
                        Me.txtInstallazione.Visible = True
                    Else
                        Me.cheFlNorma03.Visible = False
                        Me.txtInstallazione.Visible = False
                    End If
                    '--- procedure applicabili
                    If Not arrTuple Is Nothing AndAlso arrTuple.Length > 0 Then
                        Me.panOrg.Visible = True
                        labAllegatoIV.Text = BaseApp.GetString(arrTuple(0).Item2)

                        If bsOrganismoDC.DataSource IsNot Nothing Then
                            ' Item2 is placed inside a LIKE pattern, so Item2 "ABC" keeps bodies
                            ' whose DS contains "ABC"; the procedure texts on P6 are then reloaded
                            ' for the current choice.
                            Me.bsOrganismoDC.Filter = String.Format(" DS LIKE '%{0}%' ", arrTuple(0).Item2)
                            priViewTabProcedura(rowDC)
                        End If
                    End If
                    ' Makes the bound controls re-read the current header and document rows, which
                    ' were changed in place above.
                    Me.bsHeader.ResetCurrentItem()
                    Me.bsOggetto.ResetCurrentItem()
                End If
            End If
            bRes = True

        Catch ex As Exception
            BaseApp.Current.EventMan.Generate(ex)
            bRes = False
        End Try
        Return bRes
    End Function
#End Region
#Region " Private Managed Event Handlers - FORM "

    ''' <summary>
    ''' Loads the parent technical file, the norms and the header row together with the document;
    ''' the bindings, the norms dialog and Load all read these tables.
    ''' </summary>
    Private Sub frmDocDCDC4_eSync(sender As Object, e As FactoryConsumerOperationEventArgs) Handles Me.eSync
        e.Command.ChildTables.Add("FascicoloTecnico")
        e.Command.ChildTables.Add("Norma")
        e.Command.ChildTables.Add("ReportHeaderViewer")
    End Sub

    ''' <summary>
    ''' SelectedDocument is set before the preview is rendered because priViewRTF reads
    ''' LocalizzazioneDocumento, which that setter assigns.
    ''' </summary>
    Private Sub frmDocDCDC4_eAfterSync(sender As Object, e As FactoryConsumerCancelEventArgs) Handles Me.eAfterSync
        If Me.ConsumerDataSource IsNot Nothing AndAlso TypeOf Me.ConsumerDataSource Is cemfuDataSet Then
            Dim rowDC As cemfuDataSet.docFTDCRow = CType(Me.ConsumerDataSource, cemfuDataSet).docFTDC.FindByGUID(Parameters.ObjectGUID)
            If Not rowDC Is Nothing Then
                Me.SelectedDocument = rowDC.FascicoloTecnicoRow

                priViewTabMandatario(rowDC)
                priViewRTF(rowDC)
            End If
        End If
    End Sub

    Private Sub frmDocDCDC4_eBeforeUpdate(sender As Object, e As CancelEventArgs) Handles Me.eBeforeUpdate
        ' Pushes any edit still pending in the CI, revision or description boxes into the
        ' FascicoloTecnico row, so it is part of the save.
        Me.bsFascicoloTecnico.EndEdit()

    End Sub

    ''' <summary>
    ''' Only FascicoloTecnico and Norma are saved with the document; the header table loaded in
    ''' eSync is not passed on.
    ''' </summary>
    Private Sub frmDocDCDC4_eUpdate(sender As Object, e As FactoryConsumerOperationEventArgs) Handles Me.eUpdate
        e.Command.ChildTables.Add("FascicoloTecnico")
        e.Command.ChildTables.Add("Norma")
    End Sub

    ''' <summary>
    ''' Compares the saved CI, language and revision with the cached values. A change in any one,
    ''' such as revision "0" becoming "1", refreshes the cache and reloads the FascicoloTecnico
    ''' node; otherwise nothing happens.
    ''' </summary>
    Private Sub frmDocDCDC4_eAfterUpdate(sender As Object, e As FactoryConsumerCancelEventArgs) Handles Me.eAfterUpdate
        If Not Me.SelectedDocument Is Nothing Then
            Dim sCI As String = If(Me.SelectedDocument.IsCINull, String.Empty, Me.SelectedDocument.CI)
            Dim sLocalizzazione As String = If(Me.SelectedDocument.IsLocalizzazioneNull, "IT", Me.SelectedDocument.Localizzazione.Trim.ToUpperInvariant())
            Dim sRevisione As String = If(Me.SelectedDocument.IsRevisioneNull, String.Empty, Me.SelectedDocument.Revisione)

            If Not sCI = Me.sCI Or Not sLocalizzazione = Me.LocalizzazioneDocumento Or Not sRevisione = Me.RevisioneDocumento Then
                Me.SelectedDocument = Me.SelectedDocument
                Jallavik.Framework.UI.FormManager.FormManager.Current.OnReload("FascicoloTecnico", Me.Parameters.ObjectGUID)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Shapes the controls from the header row of the document; if either the document row or the
    ''' header row is missing, the form keeps its designer state.
    ''' </summary>
    Private Sub frmDocDCDC4_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Me.ConsumerDataSource IsNot Nothing AndAlso TypeOf Me.ConsumerDataSource Is cemfuDataSet Then
            Dim dsDC3 As cemfuDataSet = CType(Me.ConsumerDataSource, cemfuDataSet)
            Dim rowDC As cemfuDataSet.docFTDCRow = dsDC3.docFTDC.FindByGUID(Me.Parameters.ObjectGUID)
            If rowDC IsNot Nothing Then
                Dim rowRHV As cemfuDataSet.ReportHeaderViewerRow = dsDC3.ReportHeaderViewer.FindByDocGUID(rowDC.GUID)
                If rowRHV IsNot Nothing Then
                    Dim sMacchinaTipoProdotto As String = If(rowRHV.IsMacchinaTipoProdottoNull, String.Empty, rowRHV.MacchinaTipoProdotto)
                    ' A null flLinea counts as False.
                    Dim bflLinea As Boolean = Not rowRHV.IsflLineaNull AndAlso rowRHV.flLinea
                    Dim arrTuple() As Tuple(Of String, String) = rowRHV.ProcedureDisponibili 'String da risolvere
                    ' Used only when ExtraParameters did not supply GUIDP; buNorme_Click passes
                    ' this GUID to the norms dialog.
                    If Me.GUIDP_Macchina = Guid.Empty Then Me.GUIDP_Macchina = rowRHV.MacchinaGUID
                    '--- macchine analoghe e installazione
                    If sMacchinaTipoProdotto.StartsWith("M.S.") Or sMacchinaTipoProdotto.StartsWith("L.M.") Then
                        Me.cheFlNorma03.Visible = True
                        Me.txtInstallazione.Visible = True
                    Else
                        Me.cheFlNorma03.Visible = False
                        Me.txtInstallazione.Visible = False
                    End If
#Region " cheflAllegaImmagine "
                    'da migliorare un po di più
                    If Not rowRHV.IsMacchinaLogoGUIDNull Then
                        RemoveHandler Me.cheflAllegaImmagine.CheckedChanged, AddressOf Me.cheflAllegaImmagine_CheckedChanged
                        Me.cheflAllegaImmagine.Text = BaseApp.GetString("Allega immagine presente nelle proprietà della macchina")
                        Me.cheflAllegaImmagine.Checked = True
                        Me.cheflAllegaImmagine.Enabled = Me.EnableControls
                        Me.gMacchinaLogoGUID = rowRHV.MacchinaLogoGUID
                        If Me.EnableControls Then AddHandler Me.cheflAllegaImmagine.CheckedChanged, AddressOf Me.cheflAllegaImmagine_CheckedChanged
                    Else
                        RemoveHandler Me.cheflAllegaImmagine.CheckedChanged, AddressOf Me.cheflAllegaImmagine_CheckedChanged
                        Me.cheflAllegaImmagine.Text = BaseApp.GetString("Nessuna immagine presente nelle proprietà della macchina")
                        Me.cheflAllegaImmagine.Checked = False
                        Me.cheflAllegaImmagine.Enabled = False
                        Me.gMacchinaLogoGUID = Guid.Empty
                    End If
#End Region
#Region " TabCornice - Reset della macchina "
                    ' For line machines, the reset button gets its alternate image and the
                    ' component combo lists StatoComponentiDCF entries, bound to the Componenti
                    ' column with a Byte 0 null value. DisplayMember and ValueMember are set
                    ' before DataSource.
                    If bflLinea Then
                        Me.tbrReset.Image = My.Resources.Resources.tbrResetMa1s24
                        bsStatoComponenti.DataSource = BaseApp.Current.LocaleDataSet
                        bsStatoComponenti.DataMember = "StatoComponentiDCF"

                        Me.comComponenti.DisplayMember = ("DS")
                        Me.comComponenti.ValueMember = ("Value")
                        Me.comComponenti.DataSource = Me.bsStatoComponenti
                        Me.comComponenti.Enabled = Me.EnableControls

                        proBindingControl(Me.comComponenti, "Componenti", Me.bsOggetto)
                    End If
#End Region
                    ' With no available procedures, the notified-body panel is hidden and its
                    ' label cleared.
                    If Not arrTuple Is Nothing AndAlso arrTuple.Length > 0 Then
                        Me.panOrg.Visible = True
                        labAllegatoIV.Text = BaseApp.GetString(arrTuple(0).Item2)

                        If bsOrganismoDC.DataSource IsNot Nothing Then
                            Me.bsOrganismoDC.Filter = String.Format(" DS LIKE '%{0}%' ", arrTuple(0).Item2)
                            ' The combo shows each body's CI and writes its ID into OrgScelta
                            ' through the Integer binding set in proBindingControl.
                            Me.comOrgScelta.DisplayMember = ("CI")
                            Me.comOrgScelta.ValueMember = ("ID")
                            Me.comOrgScelta.DataSource = Me.bsOrganismoDC

                            proBindingControl(Me.comOrgScelta, "OrgScelta", Me.bsOggetto)

                            priViewTabProcedura(rowDC)
                        End If
                    Else
                        Me.panOrg.Visible = False
                        labAllegatoIV.Text = String.Empty
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Detaches the handler added in Init, so the report manager keeps no delegate pointing at the
    ''' closed form.
    ''' </summary>
    Private Sub frmDocDCDC4_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If Not Me.ReportManager Is Nothing Then
            RemoveHandler Me.ReportManager.ePreparingDataForReport, AddressOf Me.ReportManager_ePreparingDataForReport
        End If
    End Sub

    ''' <summary>
    ''' Called only while EnableControls is True, since that setter subscribes it; other field names
    ''' are ignored.
    ''' </summary>
    Private Sub frmDocDCDC4_eChangedFieldValue(sender As Object, e As FieldValueCancelEventArgs)
        Select Case e.Field
            Case "flNorma01"
                priViewTabMandatario()
            Case "OrgScelta"
                priViewTabProcedura()
        End Select
    End Sub

    ''' <summary>
    ''' Hands the formula table and the locale placeholder to the report. For a language other than
    ''' IT, when ReportDC4 exists and the supported language differs from the document's, the user
    ''' is asked. Yes translates both tables and refreshes the preview, Cancel cancels the report,
    ''' and any other answer prints without translating.
    ''' </summary>
    Private Sub ReportManager_ePreparingDataForReport(sender As Object, e As PrepareDataForReportCancelEventArgs)
        '-- selezione delle tabelle per gestire la traduzione
        Dim dsReport As DataSet = CType(BaseApp.Current, CEMApp).LocalReportDataSource
        Dim dtbReportDC4 As DataTable = If(dsReport.Tables.Contains("ReportDC4"), dsReport.Tables("ReportDC4"), Nothing)
        Dim dtbLocalReportFormula As DataTable = If(dsReport.Tables.Contains("LocalReportFormula"), dsReport.Tables("LocalReportFormula"), Nothing)

        If Not dtbLocalReportFormula Is Nothing Then
            ReportManager.ReportParameter(enDefaultReportParameters.ReportLocaleFormulas.ToString) = dtbLocalReportFormula
            ReportManager.ReportParameter(enDefaultReportParameters.ReportLocale.ToString) = "{@ReportLocale}"

            If Not Me.LocalizzazioneDocumento = "IT" And Not dtbReportDC4 Is Nothing Then

                ' True when the base application supports the document language; it chooses
                ' whether 11433 or 11432 is passed with the report title.
                Dim bValid As Boolean = BaseApp.Current.GetSupportedLocalisation(Me.LocalizzazioneDocumento, "BaseApp") = Me.LocalizzazioneDocumento

                Dim sLocalizzazione As String = BaseApp.Current.GetSupportedLocalisation(
                    Me.LocalizzazioneDocumento,
                    "DC4", If(bValid, 11433, 11432), e.ReportTitle
                )
                If Not sLocalizzazione = Me.LocalizzazioneDocumento Then
                    Dim enuRes As enMsgBoxResult = BaseApp.Current.EventMan.Display(Me.ReportManager.Parameters.ButtonToPress)
                    Dim bRes As Boolean = False
                    If enuRes = enMsgBoxResult.Yes Then
                        bRes = Me.TranslateMe(dtbLocalReportFormula, Me.LocalizzazioneDocumento)
                        ' Uses And rather than AndAlso, so the second table is translated even if
                        ' the first failed; bRes is True only when both succeed.
                        bRes = Me.TranslateMe(dtbReportDC4, Me.LocalizzazioneDocumento) And bRes
                    ElseIf enuRes = enMsgBoxResult.Cancel Then
                        e.Cancel = True
                    End If
                    If bRes Then
                        Dim sLocaleCurr As String = Me.LocalizzazioneDocumento
                        Me.priViewRTF()
                    End If
                End If
            End If

        End If

    End Sub
#Region "T3 TabMacchina"

    ''' <summary>
    ''' The three buttons share this handler, and the sender selects the column: NormeTDS, NormeNDS
    ''' or Legislazione. Pending bsOggetto edits are committed first, so the dialog starts from the
    ''' current value, with null shown as empty. On OK an empty result stores DBNull and any other
    ''' result stores the text; Cancel leaves the column unchanged.
    ''' </summary>
    Private Sub buNorme_Click(sender As Object, e As EventArgs) Handles buLegislazione.Click, buNormeN.Click, buNormeT.Click
        Dim ds As cemfuDataSet = CType(Me.ConsumerDataSource, cemfuDataSet)
        Dim rowDC As cemfuDataSet.docFTDCRow = ds.docFTDC.FindByGUID(Me.Parameters.ObjectGUID)
        If rowDC IsNot Nothing Then
            Dim frm As New Macchine.Core.frmToolNorme
            Dim sCampo As String = String.Empty
            If sender Is Me.buNormeT Then
                sCampo = "NormeTDS"
            ElseIf sender Is Me.buNormeN Then
                sCampo = "NormeNDS"
            ElseIf sender Is Me.buLegislazione Then
                sCampo = "Legislazione"
            End If

            Me.bsOggetto.EndEdit()
            frm.DataSource = ds
            frm.MacchinaGUID = Me.GUIDP_Macchina
            frm.flDiscardChanges = True
            frm.SelezioneIniziale = If(rowDC.IsNull(sCampo), String.Empty, rowDC.Item(sCampo).ToString)
            If frm.ShowDialog(Me) = DialogResult.OK Then
                Dim sSelezioneRitorno As String = frm.SelezioneRitorno
                If String.IsNullOrEmpty(sSelezioneRitorno) Then
                    rowDC.Item(sCampo) = DBNull.Value
                Else
                    rowDC.Item(sCampo) = sSelezioneRitorno
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switches to page P3 and raises the confirmation event with the CI. On Yes it runs the reset,
    ''' and on failure it displays the event that priResetMacchina generated in its Catch.
    ''' </summary>
    Private Sub tbrReset_Click(sender As Object, e As EventArgs)
        Me.T1.SelectedTab = Me.P3
        BaseApp.Current.EventMan.Generate(11441, Me.CI)
        If BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes Then
            If Not priResetMacchina() Then BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub comComponenti_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comComponenti.SelectedIndexChanged
        ' txtMacchine is editable only when the second combo entry (index 1) is selected; index 0
        ' or -1 leaves it read-only and disabled.
        Me.txtMacchine.ReadOnly = Not Me.comComponenti.SelectedIndex = 1
        Me.txtMacchine.Enabled = Not Me.txtMacchine.ReadOnly
    End Sub

    ''' <summary>
    ''' Attached only in edit mode. It updates the header logo and then re-renders the preview, so
    ''' the change shows at once.
    ''' </summary>
    Private Sub cheflAllegaImmagine_CheckedChanged(sender As Object, e As EventArgs)
        priEditFlagAllegaImmagine()
        priViewRTF()
    End Sub

#End Region

#End Region
#Region " Constructor "

    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent.
        Me.Controls.SetChildIndex(Me.panMain, 0)
        Me.Controls.SetChildIndex(Me.barMain, 1)
        Me.Controls.SetChildIndex(Me.barMenu, 2)

        ' The extra setup needs the running application, so it is skipped in the designer.
        If Not BaseApp.DesignMode Then
            BaseApp.FixDefaultFont(Me.Controls)
            InitializeMoreComponent()
        End If
    End Sub

    Private Sub InitializeMoreComponent()
        ' Layout is suspended for the whole setup; the Finally block resumes it even when an
        ' exception is logged.
        Me.SuspendLayout()
        Try
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocDCDC4))

            '--- tbrResetDC ---
            Me.tbrReset = New ToolStripButton
            Me.tbrReset.Image = My.Resources.Resources.tbrResetMa0s24
            ' Inserted directly at position 1 of barMain; MergeAction and MergeIndex 16 place it
            ' when this toolbar is merged into another.
            Me.tbrReset.MergeAction = MergeAction.Insert
            Me.tbrReset.MergeIndex = 16
            Me.tbrReset.TextImageRelation = TextImageRelation.ImageAboveText
            Me.tbrReset.Name = "tbrReset"
            Me.tbrReset.Text = BaseApp.GetString("Re-imposta macchina")
            AddHandler Me.tbrReset.Click, AddressOf Me.tbrReset_Click
            Me.barMain.Items.Insert(1, tbrReset)

            '--- cusdtDoc ---
            Dim sTag As String = String.Format("({0})", BaseApp.GetString("Data documento"))
            ' Tries the native cue banner first; when that returns False, an overlay control
            ' paints the placeholder text instead.
            Dim bRes As Boolean = cCueBannerEditControlWindowsVista.SetCueBanner(Me.comDtDoc, sTag)
            If Not bRes Then
                Me.cusdtDoc = New ucCustomPaintTextBox(Me.comDtDoc)
                cusdtDoc.ShadowText = sTag
            End If
            '--- custxtInstallazione ---
            sTag = BaseApp.GetString("Per le macchine di sollevamento destinate ad essere installate in modo permanente in un edificio o in una struttura e che non possono essere assemblate nei locali del fabbricante ma che possono essere montate solo sul luogo di utilizzazione, l'indirizzo di tale luogo")
            ' Same fallback for the installation-address hint.
            bRes = cCueBannerEditControlWindowsVista.SetCueBanner(Me.txtInstallazione, sTag)
            If Not bRes Then
                Me.custxtInstallazione = New ucCustomPaintTextBox(Me.txtInstallazione)
                custxtInstallazione.ShadowText = sTag
            End If

            '
            'rtfText
            '
            Me.rtfText = New Framework.UI.RTF.ExtendedRichTextBox()
            Me.rtfText.Dock = System.Windows.Forms.DockStyle.Fill
            Me.rtfText.BorderStyle = System.Windows.Forms.BorderStyle.None
            ' Read-only, with shortcuts disabled, so the preview cannot be edited. HideSelection
            ' False keeps a selection made by Copy or SelectAll visible after focus leaves.
            Me.rtfText.HideSelection = False
            Me.rtfText.ShortcutsEnabled = False
            Me.rtfText.ReadOnly = True

            Me.panPreview.Controls.Add(Me.rtfText)
            ' Index 0 makes the Fill-docked box take the space left by the other children of
            ' panPreview.
            Me.panPreview.Controls.SetChildIndex(Me.rtfText, 0)

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Try

    End Sub

#End Region
#Region " Implementazione 'cRTFEditor' in 'Preview.vb' "

    ''' <summary>
    ''' Of the edit commands, only copy and select-all are offered, and only once the preview box
    ''' exists; the others report False and their methods do nothing.
    ''' </summary>
    Public ReadOnly Property CanCopy As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanCopy
        Get
            Return Me.rtfText IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property CanCut As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanCut
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanDelete As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanDelete
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanPaste As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanPaste
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanRedo As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanRedo
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanSelectAll As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanSelectAll
        Get
            Return Me.rtfText IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property CanShowProperties As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanShowProperties
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanUndo As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanUndo
        Get
            Return False
        End Get
    End Property

    Public Sub Copy() Implements Framework.UI.Menu.ISupportsEdit.Copy
        ' Selects everything before copying, so Copy always puts the whole preview on the
        ' clipboard, whatever was selected.
        If Me.rtfText IsNot Nothing Then
            Me.rtfText.SelectAll()
            Me.rtfText.Copy()
        End If
    End Sub

    Public Sub Cut() Implements Framework.UI.Menu.ISupportsEdit.Cut

    End Sub

    Public Sub Delete() Implements Framework.UI.Menu.ISupportsEdit.Delete

    End Sub

    Public Sub Paste() Implements Framework.UI.Menu.ISupportsEdit.Paste

    End Sub

    Public Sub Redo() Implements Framework.UI.Menu.ISupportsEdit.Redo

    End Sub

    Public ReadOnly Property RedoVisible As Boolean Implements Framework.UI.Menu.ISupportsEdit.RedoVisible
        Get
            Return False
        End Get
    End Property

    Public Sub SelectAll() Implements Framework.UI.Menu.ISupportsEdit.SelectAll
        If Me.rtfText IsNot Nothing Then Me.rtfText.SelectAll()
    End Sub

    Public Sub ShowProperties() Implements Framework.UI.Menu.ISupportsEdit.ShowProperties

    End Sub

    Public Sub Undo() Implements Framework.UI.Menu.ISupportsEdit.Undo

    End Sub

    Public ReadOnly Property UndoVisible As Boolean Implements Framework.UI.Menu.ISupportsEdit.UndoVisible
        Get
            Return False
        End Get
    End Property


#End Region
End Class

End Namespace
