' Shows an about window with product, version, license and legal information. The constructor
' applies font and theme fixes, then builds the product name and version text from the assembly
' version. The Load handler fills the activation grid from BaseApp.Current.TasteSpicy license
' values, binds the developers grid to the "AboutDevs" table, and loads three text boxes from
' files under Resources. Because the Load body is guarded by boInit, it runs only once per
' instance. The URL property supplies a lazily defaulted address to both the site button and the
' site link. Each click handler calls EventMan.Display when OpenURL returns False.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Nduja.Core.Enums

Namespace App
Public Class frmAbout
    Implements IAppWinStyle

    ''' <summary>
    ''' Set to True only as the last step of the Load body. If an exception interrupts that body, it
    ''' stays False and a later Load runs everything again, adding the grid rows a second time.
    ''' </summary>
    Private boInit As Boolean = False

    Private sURL As String = String.Empty
    ''' <summary>
    ''' A null or empty backing field falls back to the "Link.2" string and caches it. The setter
    ''' reads URL back into lnkSito, so assigning an empty string makes the link show that fallback.
    ''' </summary>
    Public Property URL As String
        Get
            If String.IsNullOrEmpty(sURL) Then
                sURL = BaseApp.GetString("Link.2")
            End If
            Return sURL
        End Get
        Set(ByVal value As String)
            sURL = value
            lnkSito.Text = URL
        End Set
    End Property

    ''' <summary>
    ''' Both images are centred rather than stretched: img32 goes on the icon box and img256 on the
    ''' logo box.
    ''' </summary>
    Public Sub SetImages(ByVal img32 As System.Drawing.Image, ByVal img256 As System.Drawing.Image)
        picIco.BackgroundImage = img32
        picIco.BackgroundImageLayout = ImageLayout.Center
        picLogo.BackgroundImage = img256
        picLogo.BackgroundImageLayout = ImageLayout.Center
    End Sub

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If Not boInit Then
                ' When there is no license object, the whole activation frame is hidden instead of
                ' showing an empty grid.
                If BaseApp.Current.TasteSpicy IsNot Nothing Then
                    With BaseApp.Current.TasteSpicy
                        If Not .IsDemo Then
                            ' Each field is read from the linked row with a typed default. If the
                            ' row is Nothing, none of the eight license rows are added, but the
                            ' two rows after the If block still are.
                            Dim drLinkedValue As DataRow = .GetLicenseValue(Of DataRow)(enNdujaValueType.LICENSE_LINKED, Nothing)
                            If drLinkedValue IsNot Nothing Then
                                grdActivation.Rows.Add(BaseApp.GetString("Codice di accesso"), .GetLicenseValue(Of String)(enNdujaValueType.LICENSE_KEY_ACCESSO, String.Empty, drLinkedValue))
                                grdActivation.Rows.Add(BaseApp.GetString("Codice licenza"), .GetLicenseValue(Of String)(enNdujaValueType.LICENSE_NUMBER, String.Empty, drLinkedValue))
                                grdActivation.Rows.Add(BaseApp.GetString("Codice prodotto"), .GetLicenseValue(Of String)(enNdujaValueType.PRODUCT_NUMBER, String.Empty, drLinkedValue))
                                ' The Nothing default for a Date is Date.MinValue, so a missing
                                ' date shows that value rather than a blank. Date rows also pass
                                ' an extra True cell.
                                grdActivation.Rows.Add(BaseApp.GetString("Data di inizio abbonamento"), .GetLicenseValue(Of Date)(enNdujaValueType.OFFER_START_DATE, Nothing, drLinkedValue), True)
                                grdActivation.Rows.Add(BaseApp.GetString("Data di fine abbonamento"), .GetLicenseValue(Of Date)(enNdujaValueType.OFFER_END_DATE, Nothing, drLinkedValue), True)
                                grdActivation.Rows.Add(BaseApp.GetString("Giorni rinnovabilità"), .GetLicenseValue(Of Integer)(enNdujaValueType.RENEW_DAYS, 0, drLinkedValue))
                                grdActivation.Rows.Add(BaseApp.GetString("Tipo licenza"), .GetLicenseValue(Of String)(enNdujaValueType.LICENSE_TYPE, String.Empty, drLinkedValue))
                                grdActivation.Rows.Add(BaseApp.GetString("Stato"), .GetLicenseValue(Of String)(enNdujaValueType.STATE, String.Empty, drLinkedValue))
                            End If
                        Else
                            grdActivation.Rows.Add(BaseApp.GetString("Data inizio periodo di prova"), .GetLicenseValue(Of Date)(enNdujaValueType.TRIAL_START_DATE, Nothing), True)
                            grdActivation.Rows.Add(BaseApp.GetString("Data termine periodo di prova"), .GetLicenseValue(Of Date)(enNdujaValueType.TRIAL_END_DATE, Nothing), True)
                        End If
                        ' Both the demo and licensed branches end with these two rows. The version
                        ' text always gets the "NDJ " prefix, even when the lookup returns an
                        ' empty string.
                        grdActivation.Rows.Add(BaseApp.GetString("Sistema di attivazione"), "NDJ " & .GetLicenseValue(Of String)(enNdujaValueType.NDJ_VERSION, String.Empty))
                        grdActivation.Rows.Add(BaseApp.GetString("Dettagli"), .GetLicenseValue(Of String)(enNdujaValueType.NOTES, String.Empty))
                    End With
                Else
                    fraActivation.Visible = False
                End If

                ' The current year is appended to the designer text; the boInit guard keeps it
                ' from repeating on later loads.
                labInfo01.Text = labInfo01.Text & " - " & Now.Year & " Jallavik s.r.l."

                If BaseApp.Current.LocaleDataSet.Tables.Contains("AboutDevs") Then
                    ' Data is bound only if the saved layout loads. Otherwise the grid stays
                    ' visible but empty.
                    If grdSviluppatori.LoadLayout("ABOUT.DEVS", True) Then
                        grdSviluppatori.SetDataSource(BaseApp.Current.LocaleDataSet, "AboutDevs")
                    End If
                Else
                    labSviluppo.Visible = False
                    grdSviluppatori.Visible = False
                End If

                ' The file names themselves pass through GetString before being joined under
                ' Resources.
                priLoadFile("Resources\" & BaseApp.GetString("Changelog.txt"), txtChangelog)
                priLoadFile("Resources\" & BaseApp.GetString("Eula.txt"), txtEula)
                priLoadFile("Resources\" & BaseApp.GetString("Disclaimer.txt"), txtDisclaimer)
                txtPrivacy.Text = BaseApp.GetString(Nothing, "privacy", String.Empty)

                boInit = True
            End If
        Catch ex As Exception
            ' Errors are logged and swallowed, so the form still opens with whatever was filled
            ' before the failure.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    Private Sub buSito_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buSito.Click
        If Not BaseApp.OpenURL(URL) Then
            BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub lnkEmail_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkEmail.LinkClicked
        If Not BaseApp.OpenURL(BaseApp.GetString("mailto://info@jallavik.com")) Then
            BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub lnkSito_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSito.LinkClicked
        If Not BaseApp.OpenURL(URL) Then
            BaseApp.Current.EventMan.Display()
        End If
    End Sub

    ''' <summary>
    ''' Builds the path as application directory + "\" + relative name and reads the whole file with
    ''' Encoding.Default. On any failure, the exception message is written into the text box instead
    ''' of the contents.
    ''' </summary>
    Private Sub priLoadFile(ByVal sNomeFile As String, ByRef txtRef As TextBox)
        Dim sFullNameFile As String = String.Empty

        Try
            sFullNameFile = My.Application.Info.DirectoryPath & "\" & sNomeFile
            Using oStr As New System.IO.StreamReader(sFullNameFile, System.Text.Encoding.Default)
                txtRef.Text = oStr.ReadToEnd()
            End Using
        Catch ex As Exception
            txtRef.Text = ex.Message
        End Try
    End Sub

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Fonts and theme are applied before the captions are changed below.
        BaseApp.FixDefaultFont(Me.Controls)

        If BaseApp.Current.ThemeMan IsNot Nothing Then
            BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
        End If

        Me.Text = Me.Text & " " & BaseApp.Current.WindowsTitle
        Me.labJunk.Text = Me.labJunk.Text & " " & BaseApp.Current.WindowsTitle

        ' Example: Major 2024 gives "Name 2024", while Major 3 gives just "Name".
        If My.Application.Info.Version.Major >= 2000 Then
            Me.labNomeProdotto.Text = BaseApp.Current.PublicName & " " & My.Application.Info.Version.Major
        Else
            Me.labNomeProdotto.Text = BaseApp.Current.PublicName
        End If

        Dim sVers As String = String.Empty

        With My.Application.Info
            sVers = BaseApp.GetStringFormat("Versione {0}.{1}.{2}", .Version.Major.ToString(), .Version.Minor.ToString(), .Version.Build.ToString())
            If BaseApp.Current.PublicBeta Then
                sVers &= " BETA"
            End If
            sVers &= " (Build " & .Version.Revision & ")"
        End With

        Me.labNoteProdotto.Text = sVers
        If BaseApp.Current.PublicBeta Then
            labVersione.Text = "Versione Beta Pubblica"
        Else
            labVersione.Text = "Versione completa"
        End If
    End Sub

    ''' <summary>
    ''' Only panTitolo is reported as a title control.
    ''' </summary>
    Public ReadOnly Property TitleControls() As Control() Implements IAppWinStyle.TitleControls
        Get
            Return New Control() {panTitolo}
        End Get
    End Property
End Class
End Namespace
