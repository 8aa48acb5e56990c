Imports Jallavik.Framework
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.Net.RSS
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.UI.FormManager.Forms
Imports System.ComponentModel
Imports Jallavik.Framework.Core.Time
Imports Jallavik.Framework.Logging
Imports System.Drawing

Namespace Documents

    ''' <summary>
    ''' Visualizzatore RSS
    ''' </summary>
    <CALVIVANWindow("RSS.doc", False)>
    Public Class frmDocRSS : Inherits frmDoc : Implements IAppWinStyle

#Region "Attributi"

        ''' <summary>
        ''' This stays Nothing until the first successful sync.
        ''' </summary>
        Private feedItems As ArrayList = Nothing

#End Region

#Region "Eventi"

        Private Sub frmDocRSS_Load(sender As Object, e As EventArgs) Handles Me.Load

            BaseApp(Of App.ADRApp).Current.Indicate("HTML_frmRSSViewer_Load")

        End Sub

        Private Sub frmDocRSS_Activated(sender As Object, e As EventArgs) _
        Handles Me.Activated

            ' Called on every activation as well as on Load, since Deactivate clears the
            ' "Indicate" entries.
            BaseApp(Of App.ADRApp).Current.Indicate("HTML_frmRSSViewer_Load")

        End Sub

        Private Sub frmDocRAA_Deactivate(sender As Object, e As EventArgs) _
        Handles Me.Deactivate

            BaseApp.Current.GlobalLogger.Clear("Indicate")
            BaseApp.Current.GlobalLogger.Clear("Indicate.HTML")

        End Sub

        Private Sub frmDocRSS_FormClosed(sender As Object, e As FormClosedEventArgs) _
        Handles MyBase.FormClosed

            BaseApp.Current.GlobalLogger.Clear("Indicate")
            BaseApp.Current.GlobalLogger.Clear("Indicate.HTML")

        End Sub

        Private Sub grdNews_CellContentClick(sender As Object,
                                             e As DataGridViewCellEventArgs) Handles grdNews.CellContentClick

            ' A RowIndex of -1 is the header row, which has no link.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex = Me.colLink.Index Then

                BaseApp.OpenURL(Me.grdNews(e.ColumnIndex, e.RowIndex).Value.ToString)

            End If

        End Sub

        Private Sub grdNews_CellDoubleClick(sender As Object,
                                            e As DataGridViewCellEventArgs) Handles grdNews.CellDoubleClick

            If e.RowIndex >= 0 Then

                ' A double click anywhere in the row opens that row's link, whatever column was
                ' clicked.
                BaseApp.OpenURL(Me.grdNews(Me.colLink.Index, e.RowIndex).Value.ToString)

            End If

        End Sub

        Private Sub grdNews_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles grdNews.CellFormatting

            ' A Nothing value is left unformatted, so CDate never sees it.
            If e.RowIndex >= 0 AndAlso e.Value IsNot Nothing Then

                If e.ColumnIndex = Me.colLink.Index Then

                    ' This changes only the display text. The cell Value still holds the URL read
                    ' by the click handlers.
                    e.Value = BaseApp.GetString("Apri")
                    e.FormattingApplied = True

                ElseIf e.ColumnIndex = Me.colPubDate.Index Then

                    ' A non-date value would make CDate throw here.
                    e.Value = TimeUtils.DateDS(CDate(e.Value), True)
                    e.FormattingApplied = True

                End If
            End If

        End Sub

        Private Sub linkSito_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) _
        Handles linkSito.LinkClicked

            BaseApp.OpenURL(Me.linkSito.Links.Item(0).LinkData.ToString)

        End Sub

#End Region

#Region "Costruttore"

        ''' <summary>
        ''' Costruttore predefinito
        ''' </summary>
        Public Sub New()

            InitializeComponent()

            Me.proInitControls()

        End Sub

#End Region

#Region "Metodi"

        ''' <summary>
        ''' inizializza i controlli
        ''' </summary>
        ''' <remarks>
        ''' Il metodo deve essere sovrascritto nelle classi derivate.
        ''' In ogni caso, occorre richiamare sempre il metodo base alla fine di questo
        ''' </remarks>
        Protected Overrides Sub proInitControls()

            Me.SuspendLayout()

            Try

                ' In design mode the header keeps the designer values.
                If Not BaseApp.DesignMode Then

                    ' imposta le proprietà dell'header
                    Me.uHeaderPage.Size = New System.Drawing.Size(Me.uHeaderPage.Width, 80)
                    Me.uHeaderPage.CaptionHeight = 46
                    ' Keeps the header font family and style but sets the size to 20, overriding
                    ' the designer's 9.
                    Me.uHeaderPage.CaptionFont = New Font(Me.uHeaderPage.Font.FontFamily, 20, Me.uHeaderPage.Font.Style)
                    Me.uHeaderPage.BorderStyle = BorderStyles.SingleLine
                    Me.uHeaderPage.CaptionText = BaseApp.GetString("Caricamento in corso...")

                End If

                ' Per the remarks, the base method is called after the derived setup.
                MyBase.proInitControls()

            Catch ex As Exception

                BaseApp.Current.GlobalLogger.Append(ex)

            Finally

                Me.ResumeLayout(False)
                Me.PerformLayout()

            End Try

        End Sub
#End Region

#Region "Metodi ereditati da frmDoc"

        ''' <summary>
        ''' Gestisce l'attivazione del documento mediante i suoi parametri di inizializzazione
        ''' </summary>
        ''' <param name="args">Parametri di inizializzazione della finestra</param>
        ''' <remarks>
        ''' Usato principalmente per passare parametri al documento come Search, Filtri, ...
        ''' </remarks>
        Public Overrides Function ActivateWithParameters(ByVal args As Framework.UI.FormManager.Events.OpenDocFormEventArgs) As Boolean

            Dim bolRet As Boolean = False

            Try

                Using New clWaitCursor()

                    ' The list bound to the grid is unbound and emptied before reloading, so the
                    ' old items are not shown if the sync fails.
                    If Me.feedItems IsNot Nothing Then

                        Me.grdNews.DataSource = Nothing
                        Me.feedItems.Clear()

                    End If

                    ' ripristina i parametri di caricamento
                    Me.Parameters = args

                    ' sincronizza
                    bolRet = Me.Sync()

                    ' aggiorna il titolo
                    proUpdateTitle()

                End Using

            Catch ex As Exception

                bolRet = False

                ' inserisce l'errore di sincronizzazione
                Me.proErrSync(ex)

            Finally

                ' attiva il form
                Me.Activate()

                ' se non implementata o non riuscita, mostra il notification center
                If Not bolRet Then BaseApp.Current.EventMan.Display()

            End Try

            Return bolRet

        End Function

        ''' <summary>
        ''' Gestisce la creazione di un nuovo elemento 
        ''' </summary>
        ''' <returns>
        ''' Torna TRUE se l'elemento è stato creato. In tal caso, il documento si attiva
        '''  </returns>
        Protected Overrides Function OnNewItem() As Boolean

            Return False

        End Function

        ''' <summary>
        ''' Gestisce la sincronizzazione con il server dei dati.
        ''' </summary>
        ''' <returns>
        ''' Torna TRUE se la sincronizzazione è andata a buon fine.
        ''' </returns>
        ''' <remarks>
        ''' Il metodo sovrascritto nella classe derivata deve farsi carico di ricevere le informazioni
        ''' e di gestirne il caricamento sui controlli del form.
        ''' </remarks>
        Protected Overrides Function OnSync() As Boolean

            Dim bolRet As Boolean = False

            Try

                Dim url As String = "https://news.example/it/trasporto-adr?format=feed&type=rss"

                ' When parameters exist but hold no "URL" key, the default address is restored,
                ' since the lookup may have overwritten url. With no parameters at all, url keeps
                ' its initial default.
                If CType(Me.Parameters, OpenFormEventArgs).HasParameters AndAlso
                       Not CType(Me.Parameters, OpenFormEventArgs).Parameters.
                       TryGetValue("URL", url) Then

                    url = "https://news.example/it/trasporto-adr?format=feed&type=rss"

                End If

                ' An empty "URL" parameter skips loading. OnSync then returns False, so
                ' ActivateWithParameters shows the notification center.
                If Not String.IsNullOrEmpty(url) Then

                    Dim chan As New clRSSChannel(url)


                    CType(Me.Parameters, OpenFormEventArgs).Description =
                        BaseApp.GetStringFormat("Notizie online {0}", chan.Title)
                    ' A feed that can't be read (its error is logged) leaves the channel's link empty: the sync
                    ' fails, and the notification center says so.
                    If String.IsNullOrEmpty(chan.Link) Then Return False

                    Me.uHeaderPage.CaptionText = chan.Title

                    Me.labDescription.Text = chan.Description

                    Me.linkSito.Text = chan.Link
                    ' This assumes the label already has one link. The link spans the whole text
                    ' and keeps the URL in LinkData, which linkSito_LinkClicked reads.
                    Me.linkSito.Links.Item(0).Start = 0
                    Me.linkSito.Links.Item(0).Length = chan.Link.Length
                    Me.linkSito.Links.Item(0).LinkData = chan.Link

                    Me.feedItems = chan.GetChannelItems()

                    ' Columns are mapped only on the first binding. Later syncs just rebind the
                    ' new list.
                    If Me.grdNews.DataSource Is Nothing Then

                        ' This must be set before DataSource, or the grid adds its own columns for
                        ' every item property.
                        Me.grdNews.AutoGenerateColumns = False

                        Me.grdNews.DataSource = Me.feedItems

                        Me.colIcona.DefaultCellStyle.NullValue = Nothing
                        ' These names must match the item properties returned by GetChannelItems.
                        ' A wrong name leaves the column empty without any error.
                        Me.colPubDate.DataPropertyName = "pubDate"
                        Me.colTitolo.DataPropertyName = "Title"
                        Me.colLink.DataPropertyName = "Link"
                        ' The cell value must stay the item URL, because the click handlers pass
                        ' it to OpenURL. Only the displayed text is replaced, in CellFormatting.
                        Me.colLink.UseColumnTextForLinkValue = False

                    Else

                        Me.grdNews.DataSource = Me.feedItems

                    End If

                    bolRet = True

                End If

            Catch ex As Exception

                bolRet = False

                ' On failure the description falls back to the plain text, with no channel title.
                CType(Me.Parameters, OpenFormEventArgs).Description =
                    BaseApp.GetString("Notizie online")

                Me.proErrSync(ex)

            End Try

            Return bolRet

        End Function

        ''' <summary>
        ''' Gestisce l'aggiornamento del record corrente.
        ''' </summary>
        ''' <returns>Torna TRUE se l'aggiornamento è andato a buon fine</returns>
        Protected Overrides Function OnUpdate() As Boolean

            Return False

        End Function

#End Region

#Region "Proprietà"

        ''' <summary>
        ''' Torna il menu layout assegnato al form
        ''' </summary>
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never),
         DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overrides ReadOnly Property MenuLayout As String
            Get
                Return String.Empty
            End Get
        End Property


        ''' <summary>
        ''' Torna il bar layout assegnato al form
        ''' </summary>
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overrides ReadOnly Property BarLayout As String
            Get
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' Torna la collezione di controlli che formano il titolo della finestra.
        ''' Questi controlli verranno formattati con il font del titolo
        ''' </summary>
        Public ReadOnly Property TitleControls() As Control() Implements IAppWinStyle.TitleControls
            Get
                Return {Me.uHeaderPage}
            End Get
        End Property

#End Region

    End Class

End Namespace
