' Shows an about window: the constructor fills the title, product name and version labels from the
' assembly version and BaseApp settings, and the Load handler fills the activation grid, the
' developers grid and the changelog, EULA, disclaimer and privacy boxes. Which activation rows
' appear depends on the runtime type of BaseApp.Current.TasteSpicy: one set for a clWasabiGUI and
' another for a clBaseNdujaGUI. In a public beta, or for any other type, the activation frame is
' hidden. Load work runs once, guarded by boInit, and any exception there is logged rather than
' shown. The site button and site link both open the URL property.
Imports Jallavik.Framework.Nduja

Namespace Jallavik.Framework.App
Public Class frmAbout
  Implements IAppWinStyle

#Region " Codice "

  ''' <summary>
  ''' Set only at the end of a Load that finishes without error, so grid rows are not appended twice
  ''' if Load fires again; after an exception it stays False and a later Load repeats the work.
  ''' </summary>
  Private boInit As Boolean = False
  Private sURL As String = String.Empty

  ''' <summary>
  ''' Resolved lazily: when the backing value is Nothing or empty, the localized "Link.2" string is
  ''' read and cached on first access. Setting an empty value makes lnkSito show that fallback,
  ''' because the setter reads the property back.
  ''' </summary>
  Public Property URL As String
    Get
      If String.IsNullOrEmpty(sURL) Then
        sURL = BaseApp.GetString("Link.2")
      End If
      Return sURL
    End Get
    Set(sValue As String)
      sURL = sValue
      lnkSito.Text = URL
    End Set
  End Property

  ''' <summary>
  ''' The caller supplies both images; each is drawn centered in its picture box without stretching.
  ''' </summary>
  Public Sub SetImages(ByVal img32 As Image, ByVal img256 As Image)
    picIco.BackgroundImage = img32
    picIco.BackgroundImageLayout = ImageLayout.Center
    picLogo.BackgroundImage = img256
    picLogo.BackgroundImageLayout = ImageLayout.Center
  End Sub
#End Region

#Region " Init "

  Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As EventArgs) Handles Me.Load
    Try
      If boInit = False Then
        Dim oSpicy As Framework.Security.ISpicyGUI
        Dim oWasabi As Framework.Wasabi.clWasabi
        Dim oNduja As clBaseNdujaGUI
        Dim dr As DataRow
        Dim sTmp As String
        Dim dTmp As Date
        ' Activation details are shown only outside a public beta and only when a license object
        ' exists; otherwise the frame is hidden further down.
        If Not BaseApp.Current.PublicBeta AndAlso Not BaseApp.Current.TasteSpicy Is Nothing Then
          oSpicy = BaseApp.Current.TasteSpicy
          ' Informazioni Wasabi\Nduja
          If TypeOf oSpicy Is Framework.Wasabi.clWasabiGUI Then
            oWasabi = DirectCast(oSpicy, Framework.Wasabi.clWasabiGUI).Wasabi
            ' When TrovaChiave returns False, no rows are added, but the frame stays visible and
            ' empty.
            If oWasabi.TrovaChiave Then
              If oWasabi.WADemo = False Then
                grdActivation.Rows.Add(BaseApp.GetString("Nominativo"), oWasabi.WANominativo)
                grdActivation.Rows.Add(BaseApp.GetString("Ragione sociale"), oWasabi.WARagioneSociale)
                grdActivation.Rows.Add(BaseApp.GetString("Codice cliente"), oWasabi.WACodiceCliente)
                grdActivation.Rows.Add(BaseApp.GetString("Codice prodotto"), oWasabi.WACodiceProdotto)
                grdActivation.Rows.Add(BaseApp.GetString("Codice di accesso"), oWasabi.WACodiceAccesso.ToUpperInvariant)
                grdActivation.Rows.Add(BaseApp.GetString("Codice di sblocco"), oWasabi.WACodiceWasabi.ToUpperInvariant)
                grdActivation.Rows.Add(BaseApp.GetString("Data di registrazione"), oWasabi.WADataCreazione, True)
                grdActivation.Rows.Add(BaseApp.GetString("Data di inizio abbonamento"), oWasabi.WADataAbbInizio, True)
                grdActivation.Rows.Add(BaseApp.GetString("Data di fine abbonamento"), oWasabi.WADataAbbScadenza, True)
                grdActivation.Rows.Add(BaseApp.GetString("Sistema di attivazione"), "Wasabi")
                grdActivation.Rows.Add(BaseApp.GetString("Dettagli abbonamento"), oWasabi.WADescrizioneAbbonamento)
              Else
                ' Demo
                grdActivation.Rows.Add(BaseApp.GetString("Data inizio periodo di prova"), oWasabi.WADataAbbInizio, True)
                grdActivation.Rows.Add(BaseApp.GetString("Data termine periodo di prova"), oWasabi.WADataAbbScadenza, True)
                grdActivation.Rows.Add(BaseApp.GetString("Dettagli"), oWasabi.WADescrizioneAbbonamento)
              End If
            End If
          ElseIf TypeOf BaseApp.Current.TasteSpicy Is clBaseNdujaGUI Then
            oNduja = DirectCast(BaseApp.Current.TasteSpicy, clBaseNdujaGUI)
            If (Not oNduja.IsDemo) Then
              dr = oNduja.LicenceRow
              If Not dr Is Nothing Then
                grdActivation.Rows.Add(BaseApp.GetString("Codice di accesso"), dr("CODICEACCESSO").ToString)
                grdActivation.Rows.Add(BaseApp.GetString("Codice licenza"), dr("CHIAVE").ToString)
                grdActivation.Rows.Add(BaseApp.GetString("Codice prodotto"), dr("CODICE_PRODOTTO").ToString)
                ' CDate throws on a DBNull date, which ends Load in the outer handler with boInit
                ' still False. ToLocalTime treats a date of unspecified kind as UTC.
                grdActivation.Rows.Add(BaseApp.GetString("Data di inizio abbonamento"), CDate(dr("DATA_ATTIVAZIONE")).ToLocalTime, True)
                grdActivation.Rows.Add(BaseApp.GetString("Data di fine abbonamento"), CDate(dr("DATA_SCADENZA")).ToLocalTime, True)
                grdActivation.Rows.Add(BaseApp.GetString("Giorni rinnovabilità"), dr("GIORNI_RINNOVABILITA").ToString)
                grdActivation.Rows.Add(BaseApp.GetString("Tipo licenza"), dr("TIPO").ToString)
                grdActivation.Rows.Add(BaseApp.GetString("Sistema di attivazione"), "NDJ")
                ' A null status becomes empty, quotes are stripped and the text is uppercased, so
                ' "ok" in quotes becomes OK and adds no row. Any other value, including empty,
                ' adds a Stato row whose text is looked up as a localized string key.
                sTmp = (If(dr.IsNull("ULTIMO_GET_STATUS_001"), String.Empty, dr("ULTIMO_GET_STATUS_001"))).ToString.Replace("""", String.Empty).ToUpperInvariant
                If sTmp <> "OK" Then
                  grdActivation.Rows.Add(BaseApp.GetString("Stato"), BaseApp.GetString(sTmp))
                End If
                grdActivation.Rows.Add(BaseApp.GetString("Dettagli"), oNduja.LicenceDetailedDescription)
              Else
                ' Without a license row, only the detailed description is listed.
                grdActivation.Rows.Add(BaseApp.GetString("Dettagli"), oNduja.LicenceDetailedDescription)
              End If
            Else
              grdActivation.Rows.Add(BaseApp.GetString("Data inizio periodo di prova"), oNduja.Nduja.DemoStartDate.ToLocalTime, True)
              grdActivation.Rows.Add(BaseApp.GetString("Data termine periodo di prova"), oNduja.Nduja.DemoEndDate.ToLocalTime, True)
              grdActivation.Rows.Add(BaseApp.GetString("Dettagli"), oNduja.LicenceDetailedDescription)
            End If
          Else
            ' Aprifila \ Nessun Aprifila \ Nessuna Licenza 
            Me.fraActivation.Visible = False
          End If
        Else
          Me.fraActivation.Visible = False
        End If

        ' The current year is appended only once, because this block runs once per form instance.
        Me.labInfo01.Text &= " - " & Now.Year & " Jallavik s.r.l."
        If BaseApp.Current.LocaleDataSet.Tables.Contains("AboutDevs") Then
          ' If LoadLayout returns False, the grid stays visible but gets no data source.
          If Me.grdSviluppatori.LoadLayout("ABOUT.DEVS", True) Then
            Me.grdSviluppatori.SetDataSource(BaseApp.Current.LocaleDataSet, "AboutDevs")
          End If
        Else
          Me.labSviluppo.Visible = False
          Me.grdSviluppatori.Visible = False
        End If
        ' Each file name passes through GetString, so a locale can point to a different file.
        ' Paths are relative to Resources under the application directory.
        priLoadFile("Resources\" & BaseApp.GetString("Changelog.txt"), txtChangelog)
        priLoadFile("Resources\" & BaseApp.GetString("Eula.txt"), txtEula)
        priLoadFile("Resources\" & BaseApp.GetString("Disclaimer.txt"), txtDisclaimer)
        txtPrivacy.Text = BaseApp.GetString("privacy")

        boInit = True
      End If

    Catch oErr As Exception
      ' Only logged, so controls filled before the failure keep their content.
      BaseApp.Current.GlobalLogger.Append(oErr)
    End Try
  End Sub
#End Region

#Region " Console "

  Private Sub buSito_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles buSito.Click
    ' When OpenURL reports failure, the application's event manager is displayed instead of
    ' raising an error.
    If Not BaseApp.OpenURL(URL) Then
      BaseApp.Current.EventMan.Display()
    End If
  End Sub
#End Region

#Region " LinkBox "

  Private Sub lnkEmail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkEmail.LinkClicked
    ' The target goes through GetString, so each locale can supply its own mail link.
    If Not BaseApp.OpenURL(BaseApp.GetString("mailto://info@jallavik.com")) Then
      BaseApp.Current.EventMan.Display()
    End If
  End Sub
  Private Sub lnkSito_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSito.LinkClicked
    If Not BaseApp.OpenURL(URL) Then
      BaseApp.Current.EventMan.Display()
    End If
  End Sub
#End Region

#Region " File "
  ''' <summary>
  ''' Reads the whole file with Encoding.Default. Any failure, such as a missing file, puts the
  ''' exception message into the text box instead of throwing, so Load goes on to the next file.
  ''' </summary>
  Private Sub priLoadFile(ByVal sNomeFile As String, ByRef txtRef As TextBox)
    Dim sFile As String = String.Empty
    Try
      sFile = My.Application.Info.DirectoryPath & "\" & sNomeFile
      Using oRdr As IO.StreamReader = New IO.StreamReader(sFile, System.Text.Encoding.Default)
        txtRef.Text = oRdr.ReadToEnd
      End Using
    Catch oErr As Exception
      txtRef.Text = oErr.Message
    End Try
  End Sub
#End Region

#Region " IAppWinStyle "

  Public Sub New()
    MyBase.New()

    ' Font and theme fixes need the designer controls, so they run after InitializeComponent; the
    ' theme is applied only when a ThemeMan exists.
    Me.InitializeComponent()

    BaseApp.FixDefaultFont(Me.Controls)
    If BaseApp.Current.ThemeMan IsNot Nothing Then
      BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
    End If

    ' Il titolo
    Me.Text = Me.Text & " " & BaseApp.Current.WindowsTitle
    Me.labJunk.Text &= " " & BaseApp.Current.WindowsTitle
    ' A major version of 2000 or more is appended to the product name, so version 2500.1.0.7 gives
    ' "PublicName 2500". A major of 3 shows the name alone.
    If My.Application.Info.Version.Major >= 2000 Then
      Me.labNomeProdotto.Text = BaseApp.Current.PublicName & " " & My.Application.Info.Version.Major
    Else
      Me.labNomeProdotto.Text = BaseApp.Current.PublicName
    End If
    ' Assembly info...
    Dim sTmp As String = String.Empty
    With My.Application.Info
      ' For version 3.1.4 with revision 159 in a beta, this yields "Versione 3.1.4 BETA (Build
      ' 159)" when the format string resolves unchanged.
      sTmp = BaseApp.GetStringFormat("Versione {0}.{1}.{2}", .Version.Major.ToString(), .Version.Minor.ToString(), .Version.Build.ToString())
      If BaseApp.Current.PublicBeta Then sTmp &= " BETA"
      sTmp &= " (Build " & .Version.Revision & ")"
    End With
    Me.labNoteProdotto.Text = sTmp
    If BaseApp.Current.PublicBeta Then
      ' Unlike the other labels, these texts are literal and do not pass through GetString.
      Me.labVersione.Text = "Versione Beta Pubblica"
    Else
      Me.labVersione.Text = "Versione completa"
    End If
  End Sub

  ''' <summary>
  ''' The title panel is the only control reported to IAppWinStyle as a title control.
  ''' </summary>
  Public ReadOnly Property TitleControls As System.Windows.Forms.Control() Implements IAppWinStyle.TitleControls
    Get
      Return New Control() {panTitolo}
    End Get
  End Property

#End Region

End Class
End Namespace
