' Serves as the property window for one schema field record, built on frmPro. The constructor
' orders the panels. When a locale dataset is loaded, it also binds the status, type and format
' combo boxes to lookup tables and puts the statistics grid in P3. At initialization the form
' reuses its parent's dataset when one exists and otherwise creates its own. The remaining
' overrides give the base class its data configuration, title text, error event codes and required
' authorization.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.DataObjects.Library

<CALVIVANWindow("docFTVRSchedaARCampo.SCX.pro", False)> _
Partial Public Class frmProVRSchedaARCampoSCX
   Inherits frmPro

#Region "Costruttore"
   Public Sub New()

      ' Chiamata richiesta da Progettazione Windows Form.
      InitializeComponent()
      ' Index 0 is the front of the z-order, and WinForms docks controls in reverse z-order, so
      ' panTitolo and panConsole are laid out before panMain.
      Controls.SetChildIndex(panMain, 0)
      Controls.SetChildIndex(panConsole, 1)
      Controls.SetChildIndex(panTitolo, 2)

      ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent()
      If Not Framework.App.BaseApp.DesignMode Then
         Framework.App.BaseApp.FixDefaultFont(Controls)

         ' With an empty locale dataset all bindings are skipped, so the combos stay unbound and
         ' grdStats is never added to P3.
         If Framework.App.BaseApp.Current.LocaleDataSet.Tables.Count > 0 Then
            bsLocaleStato.DataSource = Framework.App.BaseApp.Current.LocaleDataSet
            bsLocaleStato.DataMember = "StatoSchemaCampo"
            ' Every lookup shows column DS and stores column CI, and DataSource is assigned last
            ' so both members are already set when binding happens.
            comStato.DisplayMember = "DS"
            comStato.ValueMember = "CI"
            comStato.DataSource = bsLocaleStato

            bsLocaleTipo.DataSource = Framework.App.BaseApp.Current.LocaleDataSet
            bsLocaleTipo.DataMember = "TipoSchemaCampo"
            comTipo.DisplayMember = "DS"
            comTipo.ValueMember = "CI"
            comTipo.DataSource = bsLocaleTipo

            bsLocaleFormato.DataSource = Framework.App.BaseApp.Current.LocaleDataSet
            bsLocaleFormato.DataMember = "FormatoSchemaCampo"
            comFormato.DisplayMember = "DS"
            comFormato.ValueMember = "CI"
            comFormato.DataSource = bsLocaleFormato

            P3.Controls.Add(grdStats)
            grdStats.Dock = DockStyle.Fill
         End If
      End If
   End Sub
#End Region

#Region "Proprietà"
#Region "DataConsumer"
   Protected Overrides Function proInit() As Boolean
      ' Assumo come origine dati questa form quella del genitore, se il genitore ce l'ha,
      ' altrimenti ne creo una specifica
      If Not ParentConsumer Is Nothing AndAlso
            Not ParentConsumer.ConsumerDataSource Is Nothing Then
         ConsumerDataSource = ParentConsumer.ConsumerDataSource
      Else
         ConsumerDataSource = New Jallavik.Macchine.Datasets.cemfuDataSet
      End If

      Return MyBase.proInit()
   End Function

   Protected Overrides ReadOnly Property FactoryConfiguration() As String
      Get
         Return "cemfu.sqlclient"
      End Get
   End Property
   Protected Overrides ReadOnly Property FactoryDataPath() As String
      Get
         Return My.Application.Info.DirectoryPath
      End Get
   End Property
   Protected Overrides ReadOnly Property DataMemberTable() As String
      Get
         Return "docFTVRSchedaARCampo"
      End Get
   End Property
   ''' <summary>
   ''' The getter always returns an empty string, whatever the setter stored in the base, so the
   ''' title and the error events built from CI all receive an empty value.
   ''' </summary>
   Public Overrides Property CI() As String
      Get
         Return String.Empty
      End Get
      Protected Set(ByVal value As String)
         MyBase.CI = value
      End Set
   End Property

#End Region

#Region "Titolo"
   Protected Overrides Sub proUpdateTitle()
      Dim sTitle As String = "Proprietà campo {0}"
      Dim sCI As String = If(isNew, String.Empty, CI)
      sTitle = Framework.App.BaseApp.GetStringFormat(sTitle, sCI)
      Text = sTitle
   End Sub
#End Region

#Region "Errori"
   Protected Overrides Function proERRUnsaved() As Boolean
      Return Framework.App.BaseApp.Current.EventMan.Generate(12350, CI)
   End Function
   Protected Overrides Function proERRValidation(ByVal sDettagli As String) As Boolean
      Return Framework.App.BaseApp.Current.EventMan.Generate(12360, sDettagli)
   End Function
   Protected Overrides Function proERRUpdateItem(ByVal ex As Exception) As Boolean
      ' Concurrency conflicts get their own event code (12347), other exceptions get 12346, and a
      ' missing exception gets 12345. The result of Generate is returned to the caller.
      If ex Is Nothing Then
         Return Framework.App.BaseApp.Current.EventMan.Generate(12345, CI)
      ElseIf TypeOf (ex) Is DBConcurrencyException Then
         Return Framework.App.BaseApp.Current.EventMan.Generate(12347, ex, CI)
      Else
         Return Framework.App.BaseApp.Current.EventMan.Generate(12346, ex, CI)
      End If
   End Function
#End Region

#Region "Autorizzazione"
   Private cAutMin As clAutorizzazioneUtente = Nothing
   Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta() As clAutorizzazioneUtente
      Get
         ' The authorization is looked up in the library on first read and cached in cAutMin for
         ' later reads.
         If cAutMin Is Nothing Then
            cAutMin = clUtente.LibreriaAutorizzazioni(14905)
         End If

         Return cAutMin
      End Get
   End Property
#End Region

#End Region


End Class
