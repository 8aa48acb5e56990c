' Shows a notice form whose texts depend on whether the current clWasabiGUI reports a demo. The
' constructor sets images, hover colours and link texts, and Load fills in the product name and
' version. Setting Giorni stores the day count and calls Aggiorna, which rewrites the labels and
' buttons from the GUI's subscription data.
Namespace Jallavik.Framework.Wasabi
Public Class frmRegistraAvviso

   ''' <summary>
   ''' The day count stays at 30 until Giorni is set, and Aggiorna rounds it with CInt for display.
   ''' </summary>
   Private dbGiorni As Double = 30
   Public Property Giorni() As Double
      Get
         Return dbGiorni
      End Get
      Set(ByVal value As Double)
         dbGiorni = value
         Me.Aggiorna()
      End Set
   End Property

   Public Sub Aggiorna()
      Try
         If Not App.BaseApp.Current.TasteSpicy Is Nothing AndAlso TypeOf App.BaseApp.Current.TasteSpicy Is clWasabiGUI Then
            Dim cGui As clWasabiGUI = _
                  CType(App.BaseApp.Current.TasteSpicy, clWasabiGUI)
            If cGui.IsDemo Then
               ' With zero or fewer days the cancel button is hidden; e.g. Giorni = 0 hides it,
               ' while Giorni = 0.4 keeps it visible yet displays 0.
               If dbGiorni <= 0 Then
                  buCancel.Visible = False ' Possibilità di uscire
               End If
               Me.labJunk.Text = cGui.Wasabi.WADescrizioneAbbonamento
               ' The button's current text serves as the format template, so its {0} placeholder
               ' receives the rounded day count; CInt rounds halves to even, so 2.5 shows 2.
               Me.buCancel.Text = String.Format(Me.buCancel.Text, CInt(dbGiorni))
               Me.labLogo.Text = String.Empty
            Else
               Me.Text = App.BaseApp.GetString("Avviso licenza aggiornamento")
               Me.labJunk.Text = cGui.Wasabi.WADescrizioneAbbonamento
               ' The label's existing text is the template, and the expiry date goes in as
               ' day/month/year.
               Me.labLogo.Text = String.Format(Me.labLogo.Text, _
                                               Format(cGui.Wasabi.WADataAbbScadenza, "dd/MM/yyyy"))
               Me.buCancel.Text = App.BaseApp.GetString("Continua senza aggiornare")
               Me.buOK.Text = App.BaseApp.GetString("Acquista licenza aggiornamento")
            End If
         End If
      Catch ex As Exception
      End Try
   End Sub

   Private Sub lnk1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnk1.LinkClicked
      Jallavik.Framework.App.BaseApp.OpenURL(Jallavik.Framework.App.BaseApp.GetString("Link.1"))
   End Sub

   Private Sub lnk2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnk2.LinkClicked
      Jallavik.Framework.App.BaseApp.OpenURL(Jallavik.Framework.App.BaseApp.GetString("Link.2"))
   End Sub

   Private Sub frmRegistraAvviso_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      ' Major versions of 2000 or more are appended to the public name: 2021 shows "Name 2021",
      ' while 5 shows just "Name".
      If My.Application.Info.Version.Major >= 2000 Then
         Me.labNomeProdotto.Text = App.BaseApp.Current.PublicName & " " & My.Application.Info.Version.Major
      Else
         Me.labNomeProdotto.Text = App.BaseApp.Current.PublicName
      End If
      Dim sVersione As String = String.Empty
      With My.Application.Info
         sVersione = App.BaseApp.GetStringFormat("Versione {0}.{1}.{2}", _
               .Version.Major.ToString, _
               .Version.Minor.ToString, _
               .Version.Build.ToString)
         If App.BaseApp.Current.PublicBeta Then
            sVersione += " BETA"
         End If
         sVersione += " (Build " & .Version.Revision & ")"
      End With
      Me.labInfo2.Text = sVersione
   End Sub


   Public Sub New()

      ' Chiamata richiesta da Progettazione Windows Form.
      InitializeComponent()

      ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
      App.BaseApp.FixDefaultFont(Me.Controls)

      ' Products whose internal code starts with ADR get their own OK image and a lighter cancel
      ' hover colour; all others also get pressed-state colours for both buttons.
      If App.BaseApp.Current.ProductInternalCode.StartsWith("ADR") Then
         Me.buOK.Image = My.Resources.pigs24ADR
         Me.buCancel.FlatAppearance.MouseOverBackColor = Color.FromArgb(255, 224, 192)
      Else
         Me.buOK.Image = My.Resources.pigs24CEM
         Me.buCancel.FlatAppearance.MouseOverBackColor = Color.FromArgb(255, 0, 51)
         Me.buCancel.FlatAppearance.MouseDownBackColor = Color.FromArgb(255, 0, 51)
         Me.buOK.FlatAppearance.MouseOverBackColor = Color.FromArgb(12, 135, 22)
         Me.buOK.FlatAppearance.MouseDownBackColor = Color.FromArgb(12, 135, 22)
      End If

      ' The link texts come from the same resource keys that the click handlers open, so each link
      ' opens the address it displays.
      Me.lnk1.Text = Jallavik.Framework.App.BaseApp.GetString("Link.1")
      Me.lnk2.Text = Jallavik.Framework.App.BaseApp.GetString("Link.2")

   End Sub
End Class
End Namespace
