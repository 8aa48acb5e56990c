' Shows the licences of a caller-supplied DataSet in a radio-button grid and exposes the chosen
' access code and its available count. The caller must assign Licenze before the form loads,
' because Load binds it to the grid once, sorted by the "Order" column. Each selection change goes
' through the two private setters, which keep buttons in step: OK needs a code with Available
' above zero, Revoke a code with Available of zero. The constructor applies the font, title, theme
' and optional help.
Namespace Jallavik.Framework.Nduja
Public Class frmScegliLicenza
    Implements App.IAppWinStyle

    ' Licenza scelta
    Private sCodiceAccesso As String = String.Empty
    ''' <summary>
    ''' Read by both property setters alongside sCodiceAccesso; zero disables OK and is the only
    ''' count that enables Revoke.
    ''' </summary>
    Private iTotAvailable As Integer = 0
    ' Dataset con tutte le licenze
    Private dsLicenze As DataSet = Nothing

    ''' <summary>
    ''' CodiceAccesso scelto
    ''' </summary>
    Public Property CodiceAccesso() As String
        Get
            Return sCodiceAccesso
        End Get
        Private Set(ByVal value As String)
            sCodiceAccesso = value
            ' With code "X" and Available 3 only OK is enabled. With Available 0 only Revoke is
            ' enabled. An empty code disables both.
            buOk.Enabled = Not String.IsNullOrEmpty(sCodiceAccesso) AndAlso iTotAvailable > 0
            buRevoke.Enabled = Not String.IsNullOrEmpty(sCodiceAccesso) AndAlso iTotAvailable = 0
        End Set
    End Property
    ''' <summary>
    ''' Numero di licenze disponibili per il codice scelto
    ''' </summary>
    Public Property TotAvailable() As Integer
        Get
            Return iTotAvailable
        End Get
        Private Set(ByVal value As Integer)
            iTotAvailable = value
            buOk.Enabled = Not String.IsNullOrEmpty(sCodiceAccesso) AndAlso iTotAvailable > 0
            buRevoke.Enabled = Not String.IsNullOrEmpty(sCodiceAccesso) AndAlso iTotAvailable = 0
        End Set
    End Property
    ''' <summary>
    ''' Ritorna le licenze disponibili
    ''' </summary>
    Public Property Licenze() As DataSet
        Get
            Return dsLicenze
        End Get
        Set(ByVal value As DataSet)
            ' Load reads this only once, so a DataSet assigned after the form is shown is never
            ' bound.
            dsLicenze = value
        End Set
    End Property

    Private Sub frmScegliLicenza_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub frmScegliLicenza_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            grdLicences.ColumnCheckVisible = False
            ' Radio column instead of check boxes, so exactly one licence row drives the
            ' selection.
            grdLicences.ColumnRadioVisible = True
            grdLicences.ColumnIconVisible = False
            ' When the "NDUJA.CHOOSE" layout fails to load, no data is bound and the grid stays
            ' empty.
            If grdLicences.LoadLayout("NDUJA.CHOOSE", False) Then
                grdLicences.SetDataSource(Licenze, "Order")
            End If

        Catch ex As Exception
            ' Errors are only logged, so the form still opens, possibly with an empty grid.
            App.BaseApp.Current.GlobalLogger.Append(Framework.Core.Log.enGlobalLoggerSeverity.Critical, ex)
        End Try
    End Sub

    Private Sub grdLicences_CustomAspectToStringConverting(ByVal sender As Object, ByVal e As Framework.UI.DataListViewValueEventArgs) Handles grdLicences.CustomAspectToStringConverting
        ' Only DateTime values are reformatted, as a local-time short date. Other types keep the
        ' grid's default text.
        If Not e.Value Is Nothing AndAlso TypeOf e.Value Is DateTime Then
            e.Format = CDate(e.Value).ToLocalTime.ToShortDateString
        End If
    End Sub

    Private Sub grdLicences_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdLicences.SelectedIndexChanged
        If Not grdLicences.SelectedObject Is Nothing AndAlso TypeOf grdLicences.SelectedObject Is DataRowView Then
            Dim dr As DataRow = DirectCast(grdLicences.SelectedObject, DataRowView).Row
            ' Code is set before count, so buttons are briefly computed with the previous row's
            ' count until TotAvailable is assigned next.
            CodiceAccesso = If(dr.IsNull("CODICEACCESSO"), String.Empty, dr("CODICEACCESSO").ToString)
            ' A DBNull count becomes 0, which enables Revoke rather than OK.
            TotAvailable = If(dr.IsNull("Available"), 0, CInt(dr("Available")))
        Else
            ' No selection, or a selected object that is not a DataRowView, clears both values and
            ' disables OK and Revoke.
            CodiceAccesso = String.Empty
            TotAvailable = 0
        End If
    End Sub

    Private Sub buHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buHelp.Click
        Help.ShowHelp(Me, hlpProv.HelpNamespace, hlpProv.GetHelpKeyword(Me))
    End Sub

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Se non si è in modalità design
        If Not App.BaseApp.DesignMode Then
            App.BaseApp.FixDefaultFont(Controls)
            Text &= " - " & App.BaseApp.Current.WindowsTitle
            ' Icona principale della licenza
            If Not App.BaseApp.Current.ThemeMan Is Nothing Then
                Icon = App.BaseApp.Current.ThemeMan.ApplicationIcon(UI.EasyRender.ApplicationUIElement.Default)
                ' Applico lo stile del tema corrente
                App.BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            End If

            Dim o As Object
            ' Carico l'help della pagina
            o = App.BaseApp.Current.GlobalObject("HelpPage." & Name)
            If Not o Is Nothing Then
                hlpProv.HelpNamespace = App.BaseApp.HelpFile
                hlpProv.SetHelpKeyword(Me, o.ToString)
                hlpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
                hlpProv.SetShowHelp(Me, True)
                buHelp.Visible = True
            Else
                buHelp.Visible = False
            End If

        End If


    End Sub

    ''' <summary>
    ''' Controlli che gestiscono i titoli della finestra
    ''' </summary>
    Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() Implements App.IAppWinStyle.TitleControls
        Get
            ' Only panTitolo is reported as a title area for window styling.
            Return New System.Windows.Forms.Control() {panTitolo}
        End Get
    End Property
End Class
End Namespace
