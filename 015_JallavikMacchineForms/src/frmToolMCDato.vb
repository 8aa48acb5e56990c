Imports System.ComponentModel
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.App

''' <summary>
'''  classe utilizzata nei tool ( acquisizione misuratore ) per la selezione di una proprieta'
'''  utilizzata per indicare il tipo di dato acquisito da misuratore,
'''  utilizzata anche in ambito AM per indicare le proprieta'/parametri di macchine. 
'''  nella versione attuale i dati sono memorizzati sulla tabella 'ReportMC1Properties'
''' </summary>
Public Class frmToolMCDato
    Inherits Form
    Implements IAppWinStyle

    Private sLocalizzazioneDocumento As String

    Public ReadOnly Property TitleControls() As Control() Implements IAppWinStyle.TitleControls
        Get
            Return New Control() {Me.panTitolo}
        End Get
    End Property
    ''' <summary>
    ''' Dato selezionato ( essenzialmente e' la descrizione della proprieta rintracciata sulla tabella 'ReportMC1Properties' )
    ''' </summary>
    Public Property Dato As String
        Get
            Return comDato.Text
        End Get
        Set(value As String)
            comDato.Text = value
            ' Setting Text to empty may leave the previous list item selected. Resetting
            ' SelectedIndex clears the selection too.
            If String.IsNullOrEmpty(value) Then comDato.SelectedIndex = -1
        End Set
    End Property
    ''' <summary>
    '''  dato associato 
    ''' </summary>
    Public Property Valore As String
        Get
            Return txtValore.Text
        End Get
        Set(value As String)
            txtValore.Text = value
        End Set
    End Property
    ''' <summary>
    ''' Localizzazione corrente utilizzata per selezionare la struttura di acquisizione misure
    ''' </summary>
    Public Property LocalizzazioneDocumento As String
        Get
            Return sLocalizzazioneDocumento
        End Get
        Protected Set(value As String)
            sLocalizzazioneDocumento = value
        End Set
    End Property
    ''' <summary>
    '''  Caricamento proprieta' acquisite durante l'impegno
    ''' </summary>
    Private Function priPopulateCombo() As Boolean
        Dim bRet As Boolean = False
        Try
            ' Single quotes are doubled so the locale can sit inside the DataTable.Select filter.
            ' A Nothing locale becomes an empty string, which matches only rows whose Locale is
            ' empty.
            Dim rsDato As DataRow() = CType(BaseApp.Current, CEMApp).LocalReportDataSource.Tables("ReportMC1Properties").Select(String.Format(" Locale = '{0}' ", If(LocalizzazioneDocumento, String.Empty).Replace("'", "''")))
            If rsDato IsNot Nothing AndAlso rsDato.Length > 0 Then
                Dim sElencoDato As String() = New String(rsDato.Length - 1) {}
                Dim i As Integer = 0
                For Each drDato As DataRow In rsDato
                    ' A null DS becomes an empty string, so the list keeps one entry per matching
                    ' row, in filter order.
                    sElencoDato(i) = If(drDato.IsNull("DS"), String.Empty, drDato("DS").ToString())
                    i = i + 1
                Next
                comDato.Items.AddRange(sElencoDato)
                bRet = True
            End If
        Catch ex As Exception
            ' Any failure, such as a missing table or column or a failed CEMApp cast, returns
            ' False. The combo is left as it was, and the constructor ignores the result.
            bRet = False
        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' Controllo sul campo immissione dato: non permettere di accedere al form se non si indica il dato acquisito 
    ''' </summary>
    Private Sub comDato_TextChanged(sender As Object, e As EventArgs) Handles comDato.TextChanged
        ' Whitespace-only text counts as empty, so OK stays disabled until a non-blank value is
        ' entered.
        buOk.Enabled = Not String.IsNullOrEmpty(comDato.Text.Trim())
    End Sub
    ''' <summary>
    ''' Price localizzazione: serve per poterefiltrare sui dati relativi al misuratore.
    ''' </summary>
    ''' <param name="sLocalizzazioneDocumentoNew">Price localizzazione: serve per poterefiltrare sui dati relativi al misuratore.</param>
    Public Sub New(ByVal sLocalizzazioneDocumentoNew As String)
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent()
        If (Not BaseApp.DesignMode) Then
            ' These steps run only at runtime. In the designer the combo stays empty.
            BaseApp.FixDefaultFont(Controls)
            If CObj(BaseApp.Current.ThemeMan) IsNot Nothing Then BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            ' The requested localisation is first mapped to a supported "MC" one. It must be set
            ' before priPopulateCombo, which filters on it.
            Me.LocalizzazioneDocumento = BaseApp.Current.GetSupportedLocalisation(sLocalizzazioneDocumentoNew, "MC")
            priPopulateCombo()
        End If
    End Sub
End Class
