' Provides an image insertion dialog built on frmImagePreview that can hold up to three versions
' of the same picture: an RTF preview, a print preview and the original. Each property setter
' shows the matching link only when an image is present. Each link calls a Show method, which
' disables its own link, re-enables the other visible links and passes the image to the base
' Preview. On Load, the first available image is shown, in the order RTF, original, print. The
' print preview also controls whether the report checkbox and the caption box can be edited.
Imports Jallavik.Framework.App

Public Partial Class frmImagePreviewAdv
		Inherits Jallavik.Framework.UI.frmImagePreview


#Region " Codice generato da Jallavik "
		''' <summary>
		''' Captions are localised through BaseApp.GetString only at run time, so the designer keeps
		''' the literal texts.
		''' </summary>
		Public Sub New()
			MyBase.New()

			'Chiamata richiesta da Progettazione Windows Form.
			InitializeComponent()

			'Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent()
			If BaseApp.DesignMode = False Then
				'
				'-- Standard
				'
				Me.Text = BaseApp.GetString("Inserimento immagine")
				'
				'-- Specifico
				'
				Me.cheflReport.Text = BaseApp.GetString("Visualizza questa immagine nella sezione ""Immagini allegate"" del report di stampa")
				Me.labDidascalia.Text = BaseApp.GetString("Didascalia:")
				Me.labJunk.Text = BaseApp.GetString("Premi ""OK"" per utilizzare questa immagine, oppure ""Annulla""")
			End If
		End Sub
#End Region


#Region " Variabili di istanza "
		''' <summary>
		''' Each field is Nothing until set through its property, and a value of Nothing keeps the
		''' matching link hidden.
		''' </summary>
		Private imaRTFPreview As Image = Nothing
		Private imaPrintPreview As Image = Nothing
		Private imaOriginalPicture As Image = Nothing
#End Region

#Region " Proprietà "
		Public Overridable Property RTFPreview() As Image
			Get
				Return imaRTFPreview
			End Get
			Set(ByVal value As Image)
				imaRTFPreview = value
				Me.labRTFPreview.Visible = (value Is Nothing = False)
			End Set
		End Property

		Public Overridable Property PrintPreview() As Image
			Get
				Return imaPrintPreview
			End Get
			Set(ByVal value As Image)
				' Without a print image, the report option and the caption are disabled. Setting
				' this property after flReportEnabled overrides that value.
				imaPrintPreview = value
				Me.labPrintPreview.Visible = (value Is Nothing = False)
				cheflReport.Enabled = (value Is Nothing = False)
				txtDidascalia.Enabled = (value Is Nothing = False)
			End Set
		End Property

		Public Overridable Property OriginalPicture() As Image
			Get
				Return imaOriginalPicture
			End Get
			Set(ByVal value As Image)
				imaOriginalPicture = value
				Me.labOriginalPicture.Visible = (value Is Nothing = False)
			End Set
		End Property

		''' <summary>
		''' Reads and writes the caption text box directly, with no separate backing field.
		''' </summary>
		Public Overridable Property DS() As String
			Get
				Return txtDidascalia.Text
			End Get
			Set(ByVal value As String)
				txtDidascalia.Text = value
			End Set
		End Property

		Public Overridable Property flReport() As Boolean
			Get
				Return cheflReport.Checked
			End Get
			Set(ByVal Value As Boolean)
				cheflReport.Checked = Value
			End Set
		End Property

		''' <summary>
		''' Lets callers lock or unlock the report checkbox. A later assignment to PrintPreview
		''' resets it from whether that image is present.
		''' </summary>
		Public Overridable Property flReportEnabled() As Boolean
			Get
				Return cheflReport.Enabled
			End Get
			Set(ByVal Value As Boolean)
				cheflReport.Enabled = Value
			End Set
		End Property

#End Region

#Region " Metodi "
		''' <summary>
		''' Does nothing when no RTF image is set. A hidden link is never touched, so it stays
		''' hidden whatever its Enabled value.
		''' </summary>
		Public Sub ShowRTFPreview()
			If imaRTFPreview Is Nothing = False Then
				If labRTFPreview.Visible Then labRTFPreview.Enabled = False
				If labOriginalPicture.Visible Then labOriginalPicture.Enabled = True
				If labPrintPreview.Visible Then labPrintPreview.Enabled = True

				' Showing an image goes through the base class Preview property. The disabled link
				' marks which version is currently on screen.
				Me.Preview = RTFPreview
			End If
		End Sub

		''' <summary>
		''' The same switching pattern as ShowRTFPreview, with the print image as the current one.
		''' </summary>
		Public Sub ShowPrintPreview()
			If imaPrintPreview Is Nothing = False Then
				If labPrintPreview.Visible Then labPrintPreview.Enabled = False
				If labRTFPreview.Visible Then labRTFPreview.Enabled = True
				If labOriginalPicture.Visible Then labOriginalPicture.Enabled = True

				Me.Preview = PrintPreview
			End If
		End Sub

		''' <summary>
		''' The same switching pattern, with the original picture as the current one.
		''' </summary>
		Public Sub ShowOriginal()
			If imaOriginalPicture Is Nothing = False Then
				If labOriginalPicture.Visible Then labOriginalPicture.Enabled = False
				If labPrintPreview.Visible Then labPrintPreview.Enabled = True
				If labRTFPreview.Visible Then labRTFPreview.Enabled = True

				Me.Preview = OriginalPicture
			End If
		End Sub
#End Region


#Region " Event Handler "
		''' <summary>
		''' The three link handlers only forward to their Show methods, so any switching logic
		''' belongs there.
		''' </summary>
		Private Sub labRTFPreview_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labRTFPreview.LinkClicked
			ShowRTFPreview()
		End Sub

		Private Sub labOriginalPicture_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labOriginalPicture.LinkClicked
			ShowOriginal()
		End Sub

		Private Sub labPrintPreview_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labPrintPreview.LinkClicked
			ShowPrintPreview()
		End Sub

		Private Sub cheflReport_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
			If Me.cheflReport.Checked = False Then
				Me.labPrintPreview.Visible = False
			Else
				Me.labPrintPreview.Visible = (PrintPreview Is Nothing = False)
			End If
		End Sub

		''' <summary>
		''' With RTFPreview Nothing and both OriginalPicture and PrintPreview set, ShowOriginal
		''' runs: the original link is disabled, the print link is enabled, and the hidden RTF link
		''' is left alone. With no image set, nothing is shown.
		''' </summary>
		Private Sub frmImagePreviewAdv_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
			If RTFPreview Is Nothing = False Then
				ShowRTFPreview()
			ElseIf Me.OriginalPicture Is Nothing = False Then
				ShowOriginal()
			ElseIf PrintPreview Is Nothing = False Then
				ShowPrintPreview()
			End If
		End Sub
#End Region

End Class
