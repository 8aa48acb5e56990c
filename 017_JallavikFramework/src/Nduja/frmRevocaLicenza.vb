' Presents a licence-revocation dialog: the caller fills Licenze, and optionally
' FiltroCodiceAccesso, before the form loads, and the grid then lists those licences with one
' radio selection. Picking a row copies its computer name, key and access code into the read-only
' properties, and OK becomes usable only when a key and an access code are both present. When the
' form closes, the code asks the user to confirm through the application's event manager, with a
' different question for OK and for any other result. The answer decides whether the close goes
' ahead and which DialogResult the caller receives.
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.List
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.List
Imports BrightIdeasSoftware

Namespace Jallavik.Framework.Nduja
Public Class frmRevocaLicenza
    Implements IAppWinStyle

    ''' <summary>
    ''' The private setter of CodiceChiave also re-evaluates whether the OK button is enabled.
    ''' </summary>
    Private sCodiceChiave As String = String.Empty
    Public Property CodiceChiave() As String
        Get
            Return sCodiceChiave
        End Get
        Private Set(ByVal value As String)
            sCodiceChiave = value
            ' Both setters repeat the same check, so after the selection handler has assigned key
            ' and access code, the button reflects both values whatever order they were set in.
            buOk.Enabled = Not String.IsNullOrEmpty(sCodiceChiave) And Not String.IsNullOrEmpty(sCodiceAccesso)
        End Set
    End Property
    Private sCodiceAccesso As String = String.Empty
    Public Property CodiceAccesso() As String
        Get
            Return sCodiceAccesso
        End Get
        Private Set(ByVal value As String)
            sCodiceAccesso = value
            buOk.Enabled = Not String.IsNullOrEmpty(sCodiceChiave) And Not String.IsNullOrEmpty(sCodiceAccesso)
        End Set
    End Property
    ''' <summary>
    ''' This is read only in Load, so it must be set before the form is shown to take effect.
    ''' </summary>
    Private sFiltroCodiceAccesso As String = String.Empty
    Public Property FiltroCodiceAccesso() As String
        Get
            Return sFiltroCodiceAccesso
        End Get
        Set(ByVal value As String)
            sFiltroCodiceAccesso = value
        End Set
    End Property
    ''' <summary>
    ''' Holds the selected row's computer name, which is passed into the OK confirmation message.
    ''' </summary>
    Private sComputer As String = String.Empty
    Public Property Computer() As String
        Get
            Return sComputer
        End Get
        Private Set(ByVal value As String)
            sComputer = value
        End Set
    End Property
    ''' <summary>
    ''' The caller must supply this before the form loads, because Load binds the grid to it once.
    ''' </summary>
    Private dsLicenze As DataSet = Nothing
    Public Property Licenze() As DataSet
        Get
            Return dsLicenze
        End Get
        Set(ByVal value As DataSet)
            dsLicenze = value
        End Set
    End Property

#Region " Events "
    Private Sub frmRevocaLicenza_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Confirming OK names the selected key and computer; any other close result asks whether
        ' to abandon the installation instead.
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            'Conferma la revoca della licenza selezionata:      Se la nduja precedente possiede una licenza per "'Computer'" ed una licenza con Codice Chiave "'CodiceChiave'" attiva, conferma se intendi revocare la licenza specificata affinchè sia possibile riutilizzare uno dei tuoi codici di accesso con la presente nduja.
            App.BaseApp.Current.EventMan.Generate(88118, {CodiceChiave, Computer})
            Dim risp As Log.enMsgBoxResult = App.BaseApp.Current.EventMan.Display()
            ' Yes lets the form close with OK, and No keeps it open. Cancel changes the result to
            ' Cancel, so the caller sees the dialog as cancelled.
            Select Case risp
                Case Log.enMsgBoxResult.Yes
                    e.Cancel = False
                Case Log.enMsgBoxResult.No
                    e.Cancel = True
                Case Log.enMsgBoxResult.Cancel
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End Select
        Else
            'Conferma l'annullamento dell'installazione della presente nduja:  Sei sicuro di voler annullare l'operazione di installazione di una nduja dal Codice di Accesso corrente?
            App.BaseApp.Current.EventMan.Generate(88119)
            Dim risp As Log.enMsgBoxResult = App.BaseApp.Current.EventMan.Display()
            ' Yes closes the form and forces the result to Cancel, while No keeps the form open.
            Select Case risp
                Case Log.enMsgBoxResult.Yes
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    e.Cancel = False
                Case Log.enMsgBoxResult.No
                    e.Cancel = True
                ' Any other answer leaves the close request as it is.
                Case Else
                    Return
            End Select

        End If
    End Sub
    Private Sub frmRevocaLicenza_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            'Carico il Layout:
            grdLicences.ColumnCheckVisible = False
            grdLicences.ColumnRadioVisible = True
            grdLicences.ColumnIconVisible = False
            ' The data is bound only if the saved layout loads, so if it fails the grid stays
            ' empty.
            If grdLicences.LoadLayout("NDUJA.REVOKE", False) Then
                grdLicences.SetDataSource(Licenze, "Used")
                If Not String.IsNullOrEmpty(FiltroCodiceAccesso) Then
                    labWarning1.Text = BaseApp.GetStringFormat("Hai esaurito tutte le tue licenze per l'ordine con codice '{0}'. Se stai eseguendo una re-installazione, devi prima selezionare la licenza che intendi sostituire.", FiltroCodiceAccesso)
                    ' Single quotes are doubled for the filter expression, so an access code such
                    ' as AB'1 becomes 'AB''1'.
                    grdLicences.BindingSourceFilter = " CODICEACCESSO = '" & FiltroCodiceAccesso.Replace("'", "''") & "' "
                End If
            End If
        Catch ex As Exception
            ' Any failure while loading is logged as a warning, and the form still opens.
            App.BaseApp.Current.GlobalLogger.Append(Log.enGlobalLoggerSeverity.Warning, ex)
        End Try

    End Sub
    Private Sub grdLicences_CustomAspectToStringConverting(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.DataListViewValueEventArgs) Handles grdLicences.CustomAspectToStringConverting
        If Not e.Value Is Nothing Then
            If TypeOf e.Value Is DateTime Then
                ' DATA_ATTIVAZIONE shows only the local date, while every other date column shows
                ' the full local date and time.
                e.Format = If(e.Column = "DATA_ATTIVAZIONE", CType(e.Value, DateTime).ToLocalTime.ToShortDateString, CType(e.Value, DateTime).ToLocalTime.ToString)
            Else
                If e.Column = "TIPO" Then
                    ' A TIPO value of "DKT" is shown as Desktop, and any other non-null value is
                    ' shown as Client.
                    e.Format = If(e.Value = "DKT", "Desktop", "Client")
                End If
            End If
        End If
    End Sub
    Private Sub grdLicences_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdLicences.SelectedIndexChanged
        If Not grdLicences.SelectedObject Is Nothing AndAlso TypeOf grdLicences.SelectedObject Is DataRowView Then
            Dim row As DataRow = CType(grdLicences.SelectedObject, DataRowView).Row
            ' A row without a computer name shows a localized placeholder, and a missing key or
            ' access code becomes empty, which keeps OK disabled.
            Computer = If(row.IsNull("ComputerName"), BaseApp.GetString("(senzanome)"), row("ComputerName").ToString)
            CodiceChiave = If(row.IsNull("CHIAVE"), String.Empty, row("CHIAVE").ToString)
            CodiceAccesso = If(row.IsNull("CODICEACCESSO"), String.Empty, row("CODICEACCESSO").ToString)
        Else
            ' With no row selected, all three values are cleared, so OK is disabled.
            Computer = String.Empty
            CodiceChiave = String.Empty
            CodiceAccesso = String.Empty
        End If
    End Sub
    Private Sub buHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buHelp.Click
        Help.ShowHelp(Me, Me.hlpProv.HelpNamespace, Me.hlpProv.GetHelpKeyword(Me))
    End Sub
#End Region

#Region " Interface "
    Public ReadOnly Property TitleControls() As Control() Implements Jallavik.Framework.App.IAppWinStyle.TitleControls
        Get
            ' Exposes the title panel to the application's window-style handling.
            Return New Control() {Me.panTitolo}
        End Get
    End Property
#End Region

#Region " Constructors "
    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        If BaseApp.DesignMode Then Return

        BaseApp.FixDefaultFont(Controls)

        Text &= " - " & BaseApp.Current.WindowsTitle
        If BaseApp.Current.ThemeMan IsNot Nothing Then
            Icon = BaseApp.Current.ThemeMan.ApplicationIcon(EasyRender.ApplicationUIElement.Default)
            BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
        End If
        grdLicences.HighlightBackgroundColor = Color.OrangeRed
        grdLicences.HighlightForegroundColor = Color.Black

        ' The help entry is looked up by the form's name. The Help button is shown only when such
        ' an entry exists, and its value becomes the help topic keyword.
        Dim res As Object = BaseApp.Current.GlobalObject("HelpPage." & Name)
        If res IsNot Nothing Then
            'Carica la pagina di Help:
            hlpProv.HelpNamespace = BaseApp.HelpFile
            hlpProv.SetHelpKeyword(Me, res.ToString)
            hlpProv.SetHelpNavigator(Me, HelpNavigator.Topic)
            hlpProv.SetShowHelp(Me, True)
            buHelp.Visible = True
        Else
            buHelp.Visible = False
        End If
    End Sub
#End Region

End Class
End Namespace
