Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.Reports.Enums
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Jallavik.Framework.UI.Reports.Attributes
Imports Jallavik.Framework.UI.Reports.Events
Imports System.Text
Imports Jallavik.Framework.Users

Namespace Reports

    ''' <summary>
    ''' Classe per la gestione dei REPORT
    ''' </summary>
    Public MustInherit Class absReportMan

#Region " Constants & Variables "

        ''' <summary>
        ''' Area di logging
        ''' </summary>
        Public Const AREA As String = "Report"
        ''' <summary>
        ''' Tabella predefinita per importazione report
        ''' </summary>
        Public Const TABLE_NAME As String = "TipoReport"
        ''' <summary>
        ''' Tabella provvisoria report
        ''' </summary>
        Public Const TABLE_NAME_PREVIEW As String = "TipoReportPreview"

        ''' <summary>
        ''' Sentinel filter value. A constructor receiving it leaves FilterTypes empty and skips the
        ''' folder scan.
        ''' </summary>
        Public Const PREVIEW_TYPE As String = "@PREVIEW@"

#End Region

#Region " Sub & Functions for Autorusation Control "
        ''' <summary>
        ''' The event IDs below start at 0, which CanPrintPreview and CanPrint read as "use the
        ''' authorization's own ID".
        ''' </summary>
        Private cAutorizzazioneMinimaRichiestaAnteprima As clAutorizzazioneUtente = Nothing
        Private iAutorizzazioneMinimaRichiestaAnteprimaIDEvento As Integer = 0
        Private cAutorizzazioneMinimaRichiestaStampa As clAutorizzazioneUtente = Nothing
        Private iAutorizzazioneMinimaRichiestaStampaIDEvento As Integer = 0
        Private cAutorizzazioneUtente As clAutorizzazioneUtente = Nothing

        ''' <summary>
        ''' Rende o imposta la valutazione della autorizzazione minima richiesta
        ''' per la visualizzazione del report in anteprima o preview.
        ''' </summary>
        Public Overridable Property AutorizzazioneMinimaRichiestaAnteprima() As clAutorizzazioneUtente
            Get
                Return cAutorizzazioneMinimaRichiestaAnteprima
            End Get
            Protected Set(value As clAutorizzazioneUtente)
                cAutorizzazioneMinimaRichiestaAnteprima = value
                ' The ID is copied only for a non-null value. Assigning Nothing keeps the previous
                ' event ID, which is then used by nobody, because the checks return True for a
                ' Nothing requirement.
                If cAutorizzazioneMinimaRichiestaAnteprima IsNot Nothing Then
                    iAutorizzazioneMinimaRichiestaAnteprimaIDEvento = value.ID
                End If
            End Set
        End Property

        ''' <summary>
        ''' Rende o imposta la valutazione della autorizzazione minima richiesta
        ''' per la stampa del report.
        ''' </summary>
        Public Overridable Property AutorizzazioneMinimaRichiestaStampa() As clAutorizzazioneUtente
            Get
                Return cAutorizzazioneMinimaRichiestaStampa
            End Get
            Protected Set(value As clAutorizzazioneUtente)
                cAutorizzazioneMinimaRichiestaStampa = value
                If cAutorizzazioneMinimaRichiestaStampa IsNot Nothing Then
                    iAutorizzazioneMinimaRichiestaStampaIDEvento = value.ID
                End If
            End Set
        End Property

        ''' <summary>
        ''' Rende o imposta la valutazione della autorizzazione dell'utente
        ''' interscambiabile come autorizzazione del Report
        ''' </summary>
        Public Overridable Property AutorizzazioneUtente() As clAutorizzazioneUtente
            Get
                Return cAutorizzazioneUtente
            End Get
            Set(value As clAutorizzazioneUtente)
                cAutorizzazioneUtente = value
            End Set
        End Property

        ''' <summary>
        ''' Inizializza le autorizzazioni dell'utente corrente e del report corrente.
        ''' </summary>
        ''' <param name="iIDAutAnteprima">Identificativo dell'autorizzazione
        ''' minima richiesta per il report.</param>
        ''' <param name="iIDAutStampa">Identificativo dell'autorizzazione
        ''' minima richiesta per la stampa.</param>
        ''' <param name="cAutUtente">Autorizzazione interscambiabile 
        ''' dell'utente corrente.</param>
        ''' <returns>Se l'operazione risulta non valida viene sollevata
        ''' un'eccezione.
        ''' In caso di inizializzazione qualsiasi viene restituito True</returns>
        Public Function InitAutorizzazioni(ByVal iIDAutAnteprima As Integer, _
                                           ByVal iIDAutStampa As Integer, _
                                           ByVal cAutUtente As clAutorizzazioneUtente) As Boolean

            ' An ID of 0 or below means no minimum requirement. The resulting Nothing makes the
            ' matching check return True.
            Dim cAutAnteprima As clAutorizzazioneUtente = _
                    If(iIDAutAnteprima > 0, _
                       clUtente.LibreriaAutorizzazioni(iIDAutAnteprima), _
                       Nothing)

            Dim cAutStampa As clAutorizzazioneUtente = _
                    If(iIDAutStampa > 0, _
                       clUtente.LibreriaAutorizzazioni(iIDAutStampa), _
                       Nothing)

            ' The event IDs come from the property setters, each equal to the looked-up
            ' authorization's ID.
            Return InitAutorizzazioni(cAutAnteprima, cAutStampa, cAutUtente)

        End Function

        ''' <summary>
        ''' Inizializza le autorizzazioni dell'utente corrente ed del report corrente.
        ''' </summary>
        ''' <param name="iIDAutAnteprima">Identificativo dell'autorizzazione
        ''' minima richiesta per il report.</param>
        ''' <param name="iIDAutStampa">Identificativo dell'autorizzazione
        ''' minima richiesta per la stampa.</param>
        ''' <param name="cAutUtente">Autorizzazione interscambiabile 
        ''' dell'utente corrente.</param>
        ''' <param name="iIDAutAnteprimaEvent">Identificativo alternativo
        ''' dell'autorizzazione minima richiesta per il report utilizzabile 
        ''' per la gestione degli autorizzazionie e gli eventi specifici (Es. LOG).</param>
        ''' <param name="iIDAutStampaEvent">Identificativo alternativo
        ''' dell'autorizzazione minima richiesta per la stampa utilizzabile 
        ''' per la gestione degli autorizzazionie e gli eventi specifici (Es. LOG).</param>
        ''' <returns>Se l'operazione risulta non valida viene sollevata
        ''' un'eccezione.
        ''' In caso di inizializzazione qualsiasi viene restituito True</returns>
        Public Function InitAutorizzazioni(ByVal iIDAutAnteprima As Integer, _
                                           ByVal iIDAutStampa As Integer, _
                                           ByVal cAutUtente As clAutorizzazioneUtente, _
                                           ByVal iIDAutAnteprimaEvent As Integer, _
                                           ByVal iIDAutStampaEvent As Integer) As Boolean

            ' Same rule as the three-argument overload: IDs of 0 or below map to Nothing, meaning
            ' no requirement.
            Dim cAutAnteprima As clAutorizzazioneUtente = _
                    If(iIDAutAnteprima > 0, _
                       clUtente.LibreriaAutorizzazioni(iIDAutAnteprima), _
                       Nothing)

            Dim cAutStampa As clAutorizzazioneUtente = _
                    If(iIDAutStampa > 0, _
                       clUtente.LibreriaAutorizzazioni(iIDAutStampa), _
                       Nothing)

            ' The explicit event IDs are passed on and take precedence over the IDs the setters
            ' derive.
            Return InitAutorizzazioni(cAutAnteprima, cAutStampa, cAutUtente, iIDAutAnteprimaEvent, iIDAutStampaEvent)

        End Function

        ''' <summary>
        ''' Inizializza le autorizzazioni dell'utente corrente ed del 
        ''' report corrente.
        ''' I parametri di input vengono impostati come valori di default per 
        ''' l'autorizzazione dell'anteprima, stampa e dell'utente interscambiabile.
        ''' </summary>
        ''' <param name="cAutAnteprima">Autorizzazione minima richiesta per la visualizzazione
        ''' del report in anteprima o preview.</param>
        ''' <param name="cAutStampa">Autorizzazione minima richiesta per la 
        ''' stampa del report.</param>
        ''' <param name="cAutUtente">Autorizzazione interscambiabile 
        ''' dell'utente corrente.</param>
        ''' <returns>In qualunque caso di inizializzazione restituisce True</returns>
        Public Function InitAutorizzazioni(ByVal cAutAnteprima As clAutorizzazioneUtente, _
                                           ByVal cAutStampa As clAutorizzazioneUtente, _
                                           ByVal cAutUtente As clAutorizzazioneUtente) As Boolean

            ' Assigned through the properties so that the setters record each authorization's ID
            ' as its event ID. A Nothing argument keeps the previous event ID.
            Me.AutorizzazioneMinimaRichiestaAnteprima = cAutAnteprima
            Me.AutorizzazioneMinimaRichiestaStampa = cAutStampa
            Me.AutorizzazioneUtente = cAutUtente

            ' Always True. The result carries no failure information.
            Return True

        End Function

        ''' <summary>
        ''' Inizializza le autorizzazioni dell'utente corrente ed del 
        ''' report corrente.
        ''' I parametri di input vengono impostati come valori di default per 
        ''' l'autorizzazione dell'anteprima, stampa e dell'utente interscambiabile.
        ''' </summary>
        ''' <param name="cAutAnteprima">Autorizzazione minima richiesta per la visualizzazione
        ''' del report in anteprima o preview.</param>
        ''' <param name="cAutStampa">Autorizzazione minima richiesta per la 
        ''' stampa del report.</param>
        ''' <param name="cAutUtente">Autorizzazione interscambiabile 
        ''' dell'utente corrente.</param>
        ''' <param name="iIDAutAnteprimaEvent">Identificativo alternativo
        ''' dell'autorizzazione minima richiesta per il report utilizzabile 
        ''' per la gestione degli autorizzazionie e gli eventi specifici (Es. LOG).</param>
        ''' <param name="iIDAutStampaEvent">Identificativo alternativo
        ''' dell'autorizzazione minima richiesta per la stampa utilizzabile 
        ''' per la gestione degli autorizzazionie e gli eventi specifici (Es. LOG).</param>
        ''' <returns>In qualunque caso di inizializzazione restituisce True</returns>
        Public Function InitAutorizzazioni(ByVal cAutAnteprima As clAutorizzazioneUtente, _
                                           ByVal cAutStampa As clAutorizzazioneUtente, _
                                           ByVal cAutUtente As clAutorizzazioneUtente, _
                                           ByVal iIDAutAnteprimaEvent As Integer, _
                                           ByVal iIDAutStampaEvent As Integer) As Boolean

            Me.AutorizzazioneMinimaRichiestaAnteprima = cAutAnteprima
            Me.AutorizzazioneMinimaRichiestaStampa = cAutStampa
            Me.AutorizzazioneUtente = cAutUtente
            ' Must run after the three property assignments above. Those setters copy each
            ' authorization's own ID into the event ID, so swapping the order would overwrite the
            ' event IDs passed in. An event ID of 0 still falls back to the authorization's ID at
            ' check time.
            Me.iAutorizzazioneMinimaRichiestaAnteprimaIDEvento = iIDAutAnteprimaEvent
            Me.iAutorizzazioneMinimaRichiestaStampaIDEvento = iIDAutStampaEvent

            Return True

        End Function

        ''' <summary>
        ''' Controllo se il Report può essere eseguito in anteprima (Preview)
        ''' Se l'autorizzazione per l'anteprima non è stata inizializzata 
        ''' restituisce SEMPRE True.
        ''' </summary>
        ''' <returns>Se l'utente può visualizzare il report in Preview 
        ''' restituisce True.</returns>
        Public Function CanPrintPreview() As Boolean

            ' Grant order: no requirement set; the user's own entry is Superuser; a Neutral entry
            ' combined with the report-level rule below; otherwise the delegated lookup.
            Dim boToReturn As Boolean

            Dim cAutorizzazione As clAutorizzazioneUtente = _
                    Me.AutorizzazioneMinimaRichiestaAnteprima

            'Nessuna autorizzazione specificata per accedere al report.
            boToReturn = cAutorizzazione Is Nothing

            If Not boToReturn Then

                'l'utente genera un cAutorizzazione diversa 
                'perchè possiede autorizzazioni per un altra impresa
                Dim cAutorizzazioneUtente As clAutorizzazioneUtente = _
                    clUtente.CurrentUser.Autorizzazioni(cAutorizzazione.ID)

                ' Nothing means the current user has no entry for this ID. Only the delegated
                ' lookup can still grant access.
                If cAutorizzazioneUtente IsNot Nothing Then

                    If cAutorizzazioneUtente.Valore = enValoreAutorizzazione.Tutto Then

                        'Autorizzazione massima: accesso garantito
                        'indipendantemente dalla autorizzazione jallavik.
                        boToReturn = True

                    ElseIf cAutorizzazioneUtente.Valore = enValoreAutorizzazione.NonApplicato Then

                        'Se l'utente possiede attribuita una SuperAutorizzazione
                        'valore 'D' e quindi ha l'accessibilità garantita 
                        'dall'impresa per visualizzare tutte le autorizzazioni.
                        'C'è da verificare se l'accessibilità sia limitata.

                        If Me.AutorizzazioneUtente IsNot Nothing AndAlso _
                           Me.AutorizzazioneUtente.Valore = enValoreAutorizzazione.Tutto Then

                            ' A Neutral entry grants nothing by itself. It is enough only when the
                            ' report-level AutorizzazioneUtente is Superuser and its access type
                            ' is not ReadOnly.
                            boToReturn = (Me.AutorizzazioneUtente.TipoAccesso <> enTipoAccessoAutorizzazione.Sola_Lettura)
                        End If

                    End If

                End If

            End If

            ' Reached only with a non-null requirement, because a Nothing requirement already set
            ' the result to True. cAutorizzazione.ID is therefore never read on Nothing.
            If Not boToReturn Then
                'Controllo autorizzazioni da evento jallavik
                Dim iIDCalvivanAutRicercato As Integer = If(iAutorizzazioneMinimaRichiestaAnteprimaIDEvento = 0, cAutorizzazione.ID, iAutorizzazioneMinimaRichiestaAnteprimaIDEvento)
                ' Access counts as granted at Read level or above in the
                ' enTipoAccessoAutorizzazione ordering. The event ID is used when set, otherwise
                ' the authorization's own ID.
                boToReturn = clUtente.CurrentUser.GetAuthorizationFromAnotherUser(iIDCalvivanAutRicercato, cAutorizzazione, clUtente.CurrentUser.ToString) >= enTipoAccessoAutorizzazione.Sola_Lettura
            End If

            'Restituisce l'esito.
            Return boToReturn

        End Function

        ''' <summary>
        ''' Controllo se il Report può essere eseguito in modo
        ''' predefinito.
        ''' L'utente deve possedere l'autorizzazione massima Report in anteprima
        ''' e possedere la massima autorizzazione per la sua stampa.
        ''' Se le due autorizzazioni non sono state inizializzate
        ''' restituisce SEMPRE True.
        ''' </summary>
        ''' <returns>Se l'utente può stampare il report restituisce True.</returns>
        Public Function CanPrint() As Boolean

            ' The preview requirement is checked first. The print entry is looked up only when the
            ' preview entry is Superuser or Neutral.
            Dim cAutRepAnteprima As clAutorizzazioneUtente = Me.AutorizzazioneMinimaRichiestaAnteprima
            Dim cAutRepStampa As clAutorizzazioneUtente = Me.AutorizzazioneMinimaRichiestaStampa

            ' If either requirement is unset, printing is allowed without checking the other one.
            ' Or evaluates both operands, which is harmless here because neither has side effects.
            Dim boToReturn As Boolean = cAutRepAnteprima Is Nothing Or cAutRepStampa Is Nothing
            'Evento Log da visuallizare in caso di nego
            Dim iIDEventoJallavik As Integer = 435

            If boToReturn = False Then

                'l'utente genera due autorizzazioni diverse
                'perchè possiede autorizzazioni per un altra impresa
                Dim cUserAutRepAnteprima As clAutorizzazioneUtente = _
                    clUtente.CurrentUser.Autorizzazioni(cAutRepAnteprima.ID)

                ' No preview entry for the user: the result stays False, and the denial event is
                ' generated below.
                If cUserAutRepAnteprima IsNot Nothing Then

                    ' Preview entry values other than Superuser or Neutral skip both the print
                    ' check and the delegated lookup, and end in the denial event below.
                    If cUserAutRepAnteprima.Valore = enValoreAutorizzazione.Tutto Or cUserAutRepAnteprima.Valore = enValoreAutorizzazione.NonApplicato Then

                        Dim cUserAutStampa As clAutorizzazioneUtente = _
                            clUtente.CurrentUser.Autorizzazioni(cAutRepStampa.ID)

                        ' A missing print entry does not deny at once. It falls through to the
                        ' delegated lookup below.
                        If cUserAutStampa IsNot Nothing Then

                            If cUserAutStampa.Valore = enValoreAutorizzazione.Tutto Then

                                'Autorizzazione massima: accesso garantito
                                'indipendantemente dalla autorizzazione jallavik.
                                boToReturn = True

                            ElseIf cUserAutStampa.Valore = enValoreAutorizzazione.NonApplicato Then

                                'Se l'utente possiede attribuita una SuperAutorizzazione
                                'valore 'D' e quindi ha l'accessibilità garantita 
                                'dall'impresa per visualizzare tutte le autorizzazioni.
                                'C'è da verificare se l'accessibilità sia limitata.

                                If Me.AutorizzazioneUtente IsNot Nothing AndAlso _
                                   Me.AutorizzazioneUtente.Valore = enValoreAutorizzazione.Tutto Then

                                    ' Same Neutral rule as in CanPrintPreview, applied to the
                                    ' print entry.
                                    boToReturn = (Me.AutorizzazioneUtente.TipoAccesso <> enTipoAccessoAutorizzazione.Sola_Lettura)

                                End If

                            End If

                        End If

                        ' The delegated lookup uses the print requirement and its event ID, or the
                        ' requirement's own ID when that is 0.
                        If boToReturn = False Then

                            'Controllo autorizzazioni da evento jallavik
                            Dim iIDCalvivanAutRicercato As Integer = If(iAutorizzazioneMinimaRichiestaStampaIDEvento = 0, cAutRepStampa.ID, iAutorizzazioneMinimaRichiestaStampaIDEvento)
                            boToReturn = clUtente.CurrentUser.GetAuthorizationFromAnotherUser(iIDCalvivanAutRicercato, cAutRepStampa, clUtente.CurrentUser.ToString) >= enTipoAccessoAutorizzazione.Sola_Lettura
                            ' Once the delegated lookup has decided, no denial event is shown,
                            ' even if it returned False. The event below fires only for denials
                            ' decided by the preview entry.
                            iIDEventoJallavik = 0

                        End If

                    End If

                End If

            End If

            'Visualizzazione Evento Negato
            If boToReturn = False And iIDEventoJallavik <> 0 Then
                ' The event is generated with the preview requirement, not the print one, and only
                ' then displayed.
                BaseApp.Current.EventMan.Generate(iIDEventoJallavik, cAutRepAnteprima, clUtente.CurrentUser.ToString)
                BaseApp.Current.EventMan.Display()
            End If

            Return boToReturn

        End Function


#End Region

#Region " Sub & Functions for PrintReport "

        ''' <summary>
        ''' Stampare il documento con le proprietà di default e ritorna un 
        ''' valore boolean in funzione dell'esito dello stesso.
        ''' </summary>
        ''' <param name="args">Parametri di report</param>
        ''' <returns>restituisce True se lo stampa è avvenuta correttamente.</returns>
        Public Overridable Overloads Function PrintReport(ByVal args As ReportManagerParametersCancelEventArgs) As Boolean

            Dim boDone As Boolean = False

            ' Overloads pass Me.Parameters itself, so nothing is replaced. A different object
            ' replaces the stored parameters for every later call on this instance.
            If args IsNot Me.Parameters Then Me.Parameters = args

            ' Both checks throw before any dialog opens, so a missing class name or dataset never
            ' prompts the user.
            If String.IsNullOrEmpty(Me.Parameters.ReportClassName) Then
                Throw New ArgumentNullException("Parameters.ReportClassName", "Report class name must be specified")
            End If

            If Me.Parameters.DataSetSource Is Nothing Then
                Throw New ArgumentNullException("Parameters.DataSetSource", "Source dataset must be specified")
            End If

            ' The printer dialog appears only when no PrinterSettings are stored. Its result is
            ' kept in Parameters, so later calls on this instance print straight to the same
            ' printer without asking.
            If Me.Parameters.PrintSettings Is Nothing Then

                Using dlgPrinting As New PrintDialog

                    With dlgPrinting
                        .AllowCurrentPage = False
                        .AllowPrintToFile = True
                        .AllowSelection = True
                        .AllowSomePages = True
                        .ShowNetwork = True
                        .UseEXDialog = True
                    End With

                    If dlgPrinting.ShowDialog = DialogResult.OK Then

                        If dlgPrinting.PrinterSettings IsNot Nothing Then

                            Me.Parameters.PrintSettings = dlgPrinting.PrinterSettings

                            Try
                                ' The wait window is closed in Finally, so it does not stay open
                                ' after an exception.
                                frmLoadingWaitWin.ShowWaitWin(BaseApp.GetString("Stampa in corso..."), BaseApp.GetStringFormat("Attendere la stampa del report '{0}' su '{1}'", Me.Parameters.ReportTitle, Me.Parameters.PrintSettings.PrinterName))
                                boDone = Me.proPrintReportInternal()
                            Catch err As Exception
                                ' The caller sees only False. The exception is logged and stored
                                ' in LastException, which raises ExceptionThrown.
                                boDone = False
                                BaseApp.Current.GlobalLogger.Append(AREA, err)
                                Me.LastException = err
                            Finally
                                frmLoadingWaitWin.CloseForm()
                            End Try

                            Return boDone

                        End If

                    End If

                    ' Reached when the dialog is cancelled or returns no settings. Nothing is
                    ' printed and the result is True, so True does not prove that anything was
                    ' printed.
                    boDone = True

                End Using

            Else

                ' There is no wait window and no Try here. Exceptions from proPrintReportInternal
                ' reach the caller, and LastException is not set.
                boDone = Me.proPrintReportInternal()

            End If

            Return boDone

        End Function

        ''' <summary>
        ''' Stampa il documento con le proprietà predefinite.
        ''' Visualizza la Finestra di Windows per la scelta della stampante da 
        ''' utilizzare per la stampa (Selezione Settings Stampante) e ritorna 
        ''' un valore boolean in funzione dell'esito dello stesso.
        ''' </summary>
        ''' <returns>restituisce True se lo stampa è avvenuta correttamente</returns>
        Public Overridable Overloads Function PrintReport() As Boolean

            ' Resets the options to one collated copy of pages 1 to 1000, discarding any range set
            ' by an earlier call.
            Me.Parameters.PrintNumberOfCopies = 1
            Me.Parameters.PrintIsCollated = True
            Me.Parameters.PrintNumberOfStartPage = 1
            Me.Parameters.PrintNumberOfEndPage = 1000

            Return Me.PrintReport(Me.Parameters)

        End Function

        ''' <summary>
        ''' Stampa il documento con le proprietà predefinite.
        ''' Visualizza la Finestra di Windows per la scelta della stampante da 
        ''' utilizzare per la stampa (Selezione Settings Stampante) e ritorna 
        ''' un valore boolean in funzione dell'esito dello stesso.
        ''' </summary>
        ''' <param name="sReportClassName">Nome della classe del report da stampare.</param>
        ''' <returns>restituisce True se lo stampa è avvenuta correttamente.</returns>
        Public Overridable Overloads Function PrintReport(ByVal sReportClassName As String, _
                                                          ByVal dsDataSetSource As DataSet) As Boolean

            ' The class name and dataset are written into the stored Parameters and stay there for
            ' later calls.
            Me.Parameters.ReportClassName = sReportClassName
            Me.Parameters.DataSetSource = dsDataSetSource

            Me.Parameters.PrintNumberOfCopies = 1
            Me.Parameters.PrintIsCollated = True
            Me.Parameters.PrintNumberOfStartPage = 1
            Me.Parameters.PrintNumberOfEndPage = 1000

            Return Me.PrintReport(Me.Parameters)

        End Function

        ''' <summary>
        ''' Stampa il documento con le proprietà in ingresso e ritorna un 
        ''' valore boolean in funzione dell'esito dello stesso.
        ''' </summary>
        ''' <param name="iPrintNumberOfCopies">Numero di copie.</param>
        ''' <param name="boPrintIsCollated">Deve essere stampato assemblato?</param>
        ''' <param name="iPrintNumberOfStartPage">Inizio pagine da stampare.</param>
        ''' <param name="iPrintNumberOfEndPage">Fine pagine da stampare.</param>
        ''' <returns>restituisce True se lo stampa è avvenuta correttamente.</returns>
        Public Overridable Overloads Function PrintReport(ByVal iPrintNumberOfCopies As Integer, _
                                                          ByVal boPrintIsCollated As Boolean, _
                                                          ByVal iPrintNumberOfStartPage As Integer, _
                                                          ByVal iPrintNumberOfEndPage As Integer) As Boolean


            ' Values are stored as given with no range check. For example, start 5 and end 2 reach
            ' proPrintReportInternal unchanged.
            Me.Parameters.PrintNumberOfCopies = iPrintNumberOfCopies
            Me.Parameters.PrintIsCollated = boPrintIsCollated
            Me.Parameters.PrintNumberOfStartPage = iPrintNumberOfStartPage
            Me.Parameters.PrintNumberOfEndPage = iPrintNumberOfEndPage

            Return Me.PrintReport(Me.Parameters)

        End Function

        ''' <summary>
        ''' Stampa il documento con le proprietà in ingresso e ritorna un 
        ''' valore boolean in funzione dell'esito dello stesso.
        ''' </summary>
        ''' <param name="iPrintNumberOfCopies">Numero di copie.</param>
        ''' <param name="boPrintIsCollated">Deve essere stampato assemblato?</param>
        ''' <param name="iPrintNumberOfStartPage">Inizio pagine da stampare.</param>
        ''' <param name="iPrintNumberOfEndPage">Fine pagine da stampare.</param>
        ''' <returns>restituisce True se lo stampa è avvenuta correttamente.</returns>
        Public Overridable Overloads Function PrintReport(ByVal sReportClassName As String, _
                                                          ByVal dsDataSetSource As DataSet, _
                                                          ByVal iPrintNumberOfCopies As Integer, _
                                                          ByVal boPrintIsCollated As Boolean, _
                                                          ByVal iPrintNumberOfStartPage As Integer, _
                                                          ByVal iPrintNumberOfEndPage As Integer) As Boolean

            Me.Parameters.ReportClassName = sReportClassName
            Me.Parameters.DataSetSource = dsDataSetSource

            Me.Parameters.PrintNumberOfCopies = iPrintNumberOfCopies
            Me.Parameters.PrintIsCollated = boPrintIsCollated
            Me.Parameters.PrintNumberOfStartPage = iPrintNumberOfStartPage
            Me.Parameters.PrintNumberOfEndPage = iPrintNumberOfEndPage

            Return Me.PrintReport(Me.Parameters)

        End Function

#End Region

#Region " Sub & Functions for PrintPreviewControl "


        ''' <summary>
        ''' Restituisce un oggetto Control, il quale contine il report formattato 
        ''' per la visualizzazione in Anteprima.
        ''' </summary>
        ''' <param name="args">Parametri di report</param>
        ''' <param name="ctrlParent">Parent Control del controllo di Preview</param>
        ''' <returns>Control contenente l'anteprima del report</returns>
        Public Overridable Overloads Function PrintPreviewControl(ByVal args As ReportManagerParametersCancelEventArgs, _
                                                                  ByVal ctrlParent As Control) As Control

            Dim iReportTypesCount As Integer = Me.ReportTypesCount

            If args IsNot Me.Parameters Then Me.Parameters = args

            ' The Integer is used as a Boolean, so any non-zero count takes the class-name branch.
            ' With no report types loaded, ReportClassName is treated as the path of a report
            ' file, which must exist, and no dataset is required.
            If iReportTypesCount Then

                If String.IsNullOrEmpty(Me.Parameters.ReportClassName) Then
                    Throw New ArgumentNullException("Parameters.ReportClassName", "Report class name must be specified")
                End If

                If Me.Parameters.DataSetSource Is Nothing Then
                    Throw New ArgumentNullException("Parameters.DataSetSource", "Source dataset must be specified")
                End If

            Else

                If String.IsNullOrEmpty(Me.Parameters.ReportClassName) Then
                    Throw New ArgumentNullException("Parameters.ReportClassName", "File name of the report must be specified")
                End If

                If Not File.Exists(Me.Parameters.ReportClassName) Then
                    Throw New FileNotFoundException("Specified file name of the report not found", Me.Parameters.ReportClassName)
                End If

            End If

            ' No Try here: exceptions from the internal call reach the caller, and LastException
            ' is not set.
            Return Me.proPrintPreviewControlInternal(ctrlParent)

        End Function

        ''' <summary>
        ''' Restituisce un oggetto Control, il quale contine il report formattato
        ''' per la visualizzazione in Anteprima.
        ''' </summary>
        ''' <returns>Control contenente l'anteprima del report.</returns>
        ''' <param name="args">Parametri di report</param>
        Public Overridable Overloads Function PrintPreviewControl(ByVal args As ReportManagerParametersCancelEventArgs) As Control

            Return Me.PrintPreviewControl(args, Nothing)

        End Function

        ''' <summary>
        ''' Restituisce un oggetto Control, il quale contine il report formattato
        ''' per la visualizzazione in Anteprima.
        ''' </summary>
        ''' <returns>Control contenente l'anteprima del report.</returns>
        Public Overridable Overloads Function PrintPreviewControl() As Control

            Return Me.PrintPreviewControl(Me.Parameters, Nothing)

        End Function

        ''' <summary>
        ''' Restituisce un oggetto Control, il quale contine il report formattato
        ''' per la visualizzazione in Anteprima.
        ''' </summary>
        ''' <returns>Control contenente l'anteprima del report.</returns>
        ''' <param name="ctrlParent">Parent Control del controllo di Preview</param>
        Public Overridable Overloads Function PrintPreviewControl(ByVal ctrlParent As Control) As Control

            Return Me.PrintPreviewControl(Me.Parameters, ctrlParent)

        End Function

        ''' <summary>
        ''' Restituisce un oggetto Control, il quale contine il report formattato
        ''' per la visualizzazione in Anteprima.
        ''' </summary>
        ''' <returns>Control contenente l'anteprima del report.</returns>
        ''' <param name="sReportClassName">Nome della classe del report da 
        ''' rappresentare in anteprima.</param>
        ''' <param name="ctrlParent">Parent Control del controllo di Preview</param>
        Public Overridable Overloads Function PrintPreviewControl(ByVal sReportClassName As String, _
                                                                  ByVal ctrlParent As Control) As Control

            ' Only the class name changes. The dataset from earlier calls is reused, and in the
            ' class-name branch it must already be set.
            Me.Parameters.ReportClassName = sReportClassName

            Return Me.PrintPreviewControl(Me.Parameters, ctrlParent)

        End Function

        ''' <summary>
        ''' Restituisce un oggetto Control, il quale contine il report formattato
        ''' per la visualizzazione in Anteprima.
        ''' </summary>
        ''' <returns>Control contenente l'anteprima del report.</returns>
        ''' <param name="sReportClassName">Nome della classe del report da 
        ''' rappresentare in anteprima.</param>
        ''' <param name="dsDataSetSource">Oggetto dataset contenente le tabelle 
        ''' dati da utilizzare per la visualizzazione del report.</param>
        ''' <param name="ctrlParent">Parent Control del controllo di Preview</param>
        Public Overridable Overloads Function PrintPreviewControl(ByVal sReportClassName As String, _
                                                                  ByVal dsDataSetSource As DataSet, _
                                                                  ByVal ctrlParent As Control) As Control

            Me.Parameters.ReportClassName = sReportClassName
            Me.Parameters.DataSetSource = dsDataSetSource

            Return Me.PrintPreviewControl(Me.Parameters, ctrlParent)

        End Function

#End Region

#Region " Sub & Functions for PrintPreview "

        ''' <summary>
        ''' Visualizza il documento con le proprietà predefinite.
        ''' </summary>
        ''' <param name="args">Parametri di report</param>
        Public Overridable Overloads Function PrintPreview(ByVal args As ReportManagerParametersCancelEventArgs) As Boolean

            Dim boDone As Boolean = False
            Dim iReportTypesCount As Integer = Me.ReportTypesCount

            If args IsNot Me.Parameters Then Me.Parameters = args

            ' Same two-way validation as PrintPreviewControl: class name and dataset when report
            ' types are loaded, otherwise an existing report file.
            If iReportTypesCount Then

                If String.IsNullOrEmpty(Me.Parameters.ReportClassName) Then
                    Throw New ArgumentNullException("Parameters.ReportClassName", "Report class name must be specified")
                End If

                If Me.Parameters.DataSetSource Is Nothing Then
                    Throw New ArgumentNullException("Parameters.DataSetSource", "Source dataset must be specified")
                End If

            Else

                If String.IsNullOrEmpty(Me.Parameters.ReportClassName) Then
                    Throw New ArgumentNullException("Parameters.ReportClassName", "File name of the report must be specified")
                End If

                If Not File.Exists(Me.Parameters.ReportClassName) Then
                    Throw New FileNotFoundException("Specified file name of the report not found", Me.Parameters.ReportClassName)
                End If

            End If

            Try
                frmLoadingWaitWin.ShowWaitWin()
                boDone = Me.proPrintPreviewInternal()
            Catch ex As Exception
                ' Errors give False, are logged, and are stored in LastException.
                boDone = False
                BaseApp.Current.GlobalLogger.Append(AREA, ex)
                Me.LastException = ex
            Finally
                frmLoadingWaitWin.CloseForm()
            End Try

            Return boDone

        End Function


        ''' <summary>
        ''' Visualizza il documento con le proprietà predefinite.
        ''' </summary>
        Public Overridable Overloads Function PrintPreview() As Boolean

            Return Me.PrintPreview(Me.Parameters)

        End Function

        ''' <summary>
        ''' Visualizza il documento con le proprietà predefinite.
        ''' </summary>
        ''' <param name="frmFormParent">Form Parent del report visualizzato.</param>
        Public Overridable Overloads Function PrintPreview(ByVal frmFormParent As Form) As Boolean

            ' The parent form stays in Parameters and also becomes the owner of ExportReport's
            ' save dialog.
            Me.Parameters.FormParent = frmFormParent

            Return Me.PrintPreview(Me.Parameters)

        End Function

        ''' <summary>
        ''' Visualizza il documento con le proprietà predefinite.
        ''' </summary>
        ''' <param name="sReportClassName">Nome della classe del report da 
        ''' rappresentare in anteprima.</param>
        ''' <param name="frmFormParent">Form Parent del report visualizzato.</param>
        Public Overridable Overloads Function PrintPreview(ByVal sReportClassName As String, _
                                                           ByVal frmFormParent As Form) As Boolean

            Me.Parameters.ReportClassName = sReportClassName
            Me.Parameters.FormParent = frmFormParent

            Return Me.PrintPreview(Me.Parameters)

        End Function

        ''' <summary>
        ''' Visualizza il documento con le proprietà predefinite.
        ''' </summary>
        ''' <param name="sReportClassName">Nome della classe del report da 
        ''' rappresentare in anteprima.</param>
        ''' <param name="dsDataSetSource">Oggetto dataset contenente le tabelle 
        ''' dati da utilizzare per la visualizzazione del report.</param>
        ''' <param name="frmFormParent">Form Parent del report visualizzato.</param>
        Public Overridable Overloads Function PrintPreview(ByVal sReportClassName As String, _
                                                           ByVal dsDataSetSource As DataSet, _
                                                           ByVal frmFormParent As Form) As Boolean

            Me.Parameters.ReportClassName = sReportClassName
            Me.Parameters.DataSetSource = dsDataSetSource
            Me.Parameters.FormParent = frmFormParent

            Return Me.PrintPreview(Me.Parameters)

        End Function

#End Region

#Region " Sub & Functions for ExportReport "

        ''' <summary>
        ''' Esporta il documento con le proprietà in ingresso; se il nome del file
        ''' o il formato di esportazione non sono impostati viene visualizzata
        ''' la finestra di salvataggio per la loro scelta.
        ''' </summary>
        ''' <param name="args">Parametri di report</param>
        ''' <returns>restituisce True se l'esportazione è avvenuta correttamente.</returns>
        Public Overridable Overloads Function ExportReport(ByVal args As ReportManagerParametersCancelEventArgs) As Boolean

            Dim boDone As Boolean = False

            If args IsNot Me.Parameters Then Me.Parameters = args

            If String.IsNullOrEmpty(Me.Parameters.ReportClassName) Then
                Throw New ArgumentNullException("Parameters.ReportClassName", "Report class name must be specified")
            End If

            If Me.Parameters.DataSetSource Is Nothing Then
                Throw New ArgumentNullException("Parameters.DataSetSource", "Source dataset must be specified")
            End If

            ' The dialog opens when either the file name or the format is missing. Both must be
            ' set for a silent export.
            If String.IsNullOrEmpty(Me.Parameters.ExportFileName) OrElse _
               Me.Parameters.ExportFileFormat = ExportFormatType.NoFormat Then

                Using dlgExport As New SaveFileDialog

                    With dlgExport
                        .AddExtension = True
                        .DefaultExt = "pdf"
                        If Not String.IsNullOrEmpty(Me.Parameters.ExportDefaultFileName) Then
                            .FileName = Me.Parameters.ExportDefaultFileName
                        End If
                        ' Filled in the constructor from GetDialogFilter("RPT"). Its entry order
                        ' must match the Select Case below.
                        .Filter = Me.FilterDialogExport
                        ' The first entry is preselected, matching DefaultExt "pdf" and Case 1.
                        .FilterIndex = 1
                    End With

                    ' The dialog gets an owner only when FormParent is set. An OK with an empty
                    ' file name counts as cancel.
                    If If(Me.Parameters.FormParent Is Nothing, _
                          dlgExport.ShowDialog, _
                          dlgExport.ShowDialog(Me.Parameters.FormParent)) = DialogResult.OK AndAlso _
                       Not String.IsNullOrEmpty(dlgExport.FileName) Then

                        ' The chosen name and format stay in Parameters, so the next ExportReport
                        ' call on this instance skips the dialog and writes to the same file.
                        Me.Parameters.ExportFileName = dlgExport.FileName

                        ' FilterIndex is 1-based and follows the entry order of
                        ' FilterDialogExport. For example, the third entry gives RichText. Above 8
                        ' the index is cast straight to ExportFormatType, so a ninth entry maps to
                        ' whatever member has the value 9.
                        Select Case dlgExport.FilterIndex
                            Case 1
                                Me.Parameters.ExportFileFormat = ExportFormatType.PortableDocFormat
                            Case 2
                                Me.Parameters.ExportFileFormat = ExportFormatType.WordForWindows
                            Case 3
                                Me.Parameters.ExportFileFormat = ExportFormatType.RichText
                            Case 4
                                Me.Parameters.ExportFileFormat = ExportFormatType.CrystalReport
                            Case 5
                                Me.Parameters.ExportFileFormat = ExportFormatType.Excel
                            Case 6
                                Me.Parameters.ExportFileFormat = ExportFormatType.ExcelRecord
                            Case 7
                                Me.Parameters.ExportFileFormat = ExportFormatType.HTML32
                            Case 8
                                Me.Parameters.ExportFileFormat = ExportFormatType.HTML40
                            Case Else
                                Me.Parameters.ExportFileFormat = CType(dlgExport.FilterIndex, ExportFormatType)
                        End Select

                    End If

                End Using

                ' Checked again because a cancelled dialog leaves the previous values, which may
                ' still be empty or NoFormat.
                If Not String.IsNullOrEmpty(Me.Parameters.ExportFileName) AndAlso _
                   Me.Parameters.ExportFileFormat <> ExportFormatType.NoFormat Then

                    Try
                        frmLoadingWaitWin.ShowWaitWin(BaseApp.GetString("Esportazione in corso..."), BaseApp.GetStringFormat("Attendere l'esportazione del report '{0}'", Me.Parameters.ReportTitle))
                        boDone = Me.proExportReportInternal()
                    Catch ex As Exception
                        boDone = False
                        BaseApp.Current.GlobalLogger.Append(AREA, ex)
                        Me.LastException = ex
                    Finally
                        frmLoadingWaitWin.CloseForm()
                    End Try

                    Return boDone

                End If

                ' Reached when the dialog was cancelled or left the name or format unset. Nothing
                ' is exported and the result is True.
                boDone = True

            Else

                ' No Try here: exceptions from proExportReportInternal reach the caller instead of
                ' being stored in LastException.
                boDone = Me.proExportReportInternal()

            End If

            Return boDone

        End Function

        ''' <summary>
        ''' Esporta il documento con le proprietà predefinite.
        ''' </summary>
        Public Overridable Overloads Function ExportReport() As Boolean

            Return Me.ExportReport(Me.Parameters)

        End Function

        ''' <summary>
        ''' Esporta il documento con le proprietà predefinite.
        ''' </summary>
        ''' <param name="frmFormParent">Form Parent della finestra di salvataggio.</param>
        Public Overridable Overloads Function ExportReport(ByVal frmFormParent As Form) As Boolean

            Me.Parameters.FormParent = frmFormParent

            Return Me.ExportReport(Me.Parameters)

        End Function

        ''' <summary>
        ''' Esporta il documento con le proprietà predefinite.
        ''' </summary>
        ''' <param name="sReportClassName">Nome della classe del report da esportare.</param>
        ''' <param name="frmFormParent">Form Parent della finestra di salvataggio.</param>
        Public Overridable Overloads Function ExportReport(ByVal sReportClassName As String, _
                                                           ByVal frmFormParent As Form) As Boolean

            Me.Parameters.ReportClassName = sReportClassName
            Me.Parameters.FormParent = frmFormParent

            Return Me.ExportReport(Me.Parameters)

        End Function

        ''' <summary>
        ''' Esporta il documento con le proprietà predefinite.
        ''' </summary>
        ''' <param name="sReportClassName">Nome della classe del report da esportare.</param>
        ''' <param name="dsDataSetSource">Oggetto dataset contenente le tabelle 
        ''' dati da utilizzare per il report.</param>
        ''' <param name="frmFormParent">Form Parent della finestra di salvataggio.</param>
        Public Overridable Overloads Function ExportReport(ByVal sReportClassName As String, _
                                                           ByVal dsDataSetSource As DataSet, _
                                                           ByVal frmFormParent As Form) As Boolean

            Me.Parameters.ReportClassName = sReportClassName
            Me.Parameters.DataSetSource = dsDataSetSource
            Me.Parameters.FormParent = frmFormParent

            Return Me.ExportReport(Me.Parameters)

        End Function

        ''' <summary>
        ''' Esporta il documento nel file e nel formato indicati.
        ''' </summary>
        ''' <param name="sExportFileName">Nome del file di destinazione.</param>
        ''' <param name="iExportFileFormat">Formato di esportazione.</param>
        Public Overridable Overloads Function ExportReport(ByVal sExportFileName As String, _
                                                           ByVal iExportFileFormat As ExportFormatType) As Boolean

            ' Setting both lets the call skip the dialog, unless the name is empty or the format
            ' is NoFormat.
            Me.Parameters.ExportFileName = sExportFileName
            Me.Parameters.ExportFileFormat = iExportFileFormat

            Return Me.ExportReport(Me.Parameters)

        End Function

        ''' <summary>
        ''' Esporta il documento nel file e nel formato indicati.
        ''' </summary>
        ''' <param name="sReportClassName">Nome della classe del report da esportare.</param>
        ''' <param name="dsDataSetSource">Oggetto dataset contenente le tabelle 
        ''' dati da utilizzare per il report.</param>
        ''' <param name="sExportFileName">Nome del file di destinazione.</param>
        ''' <param name="iExportFileFormat">Formato di esportazione.</param>
        Public Overridable Overloads Function ExportReport(ByVal sReportClassName As String, _
                                                           ByVal dsDataSetSource As DataSet, _
                                                           ByVal sExportFileName As String, _
                                                           ByVal iExportFileFormat As ExportFormatType) As Boolean

            Me.Parameters.ReportClassName = sReportClassName
            Me.Parameters.DataSetSource = dsDataSetSource
            Me.Parameters.ExportFileName = sExportFileName
            Me.Parameters.ExportFileFormat = iExportFileFormat

            Return Me.ExportReport(Me.Parameters)

        End Function

#End Region

#Region " Properties "


        ''' <summary>
        ''' Shared: one status for all instances, including the preview instance that
        ''' GetReportLibraryPreview creates. A folder scan resets it to Installed, and a type-load
        ''' failure with boThrow False sets it to Uninstalled.
        ''' </summary>
        Private Shared iReportManagerStatus As enReportManagerStatus = enReportManagerStatus.Installed

        ''' <summary>
        ''' Restituisce lo Stato di Validità del ReportMan
        ''' </summary>
        Public Shared Property ReportManagerStatus() As enReportManagerStatus
            Get
                Return iReportManagerStatus
            End Get
            Protected Set(value As enReportManagerStatus)
                iReportManagerStatus = value
            End Set
        End Property

        ''' <summary>
        ''' Restituisce un dizionario in funzione delle informazioni delle 
        ''' stringhe passate nella IReportSummaryInfo.ReportComments, con localizzazione
        ''' delle informazioni.
        ''' </summary>
        ''' <param name="sReportSummaryInfoReportComments">Attributo descrizione del report.</param>
        ''' <returns>Restituisce la descrizione in base alla lingua se l'informazione è localizzata,
        ''' altrimenti la persona l'informazione, senza localizzazione.</returns>
        ''' <remarks>Il carattere § evidenzia l'inizio di una lingua, i successivi due caratteri 
        ''' rappresentano la lingua "it" per la lingua italiana, "en" per la lingua inglese.
        ''' Il carattere § combinato alla lingua (§en) dichiara l'inizio dell'informazione della specifica lingua.</remarks>
        Public Shared Function SplitComments(ByVal sReportSummaryInfoReportComments As String) As IDictionary(Of String, String)
            ' Returns Nothing, not an empty dictionary, when the text has no "§". A Nothing input
            ' throws inside the Try and is logged, and the result is also Nothing.
            Dim dicitToReturn As IDictionary(Of String, String) = Nothing
            Try
                If sReportSummaryInfoReportComments.Contains("§") Then
                    Dim arrSpiltReportSummary As String() = sReportSummaryInfoReportComments.Split("§"c)
                    ' Text before the first marker is filed under "it". Example: "Ciao§enHello"
                    ' splits into "Ciao", "en" and "Hello", giving it = "Ciao" and en = "Hello".
                    Dim sCurrentLanguage As String = "it"
                    If arrSpiltReportSummary IsNot Nothing AndAlso arrSpiltReportSummary.Length > 0 Then
                        dicitToReturn = New Dictionary(Of String, String)(arrSpiltReportSummary.Length)
                        For Each sItemArrSpiltReportSummary As String In arrSpiltReportSummary
                            ' Any segment of exactly two characters is taken as a language code,
                            ' including a two-character text such as "OK".
                            If sItemArrSpiltReportSummary.Length = 2 Then
                                sCurrentLanguage = sItemArrSpiltReportSummary
                            Else
                                ' The first text per language wins, and later texts for the same
                                ' code are ignored. A code with no text after it gets no entry.
                                If Not dicitToReturn.ContainsKey(sCurrentLanguage) Then
                                    dicitToReturn.Add(sCurrentLanguage, sItemArrSpiltReportSummary)
                                End If
                            End If
                        Next
                    End If
                End If
            Catch ex As Exception
                dicitToReturn = Nothing
                BaseApp.Current.GlobalLogger.Append(AREA, ex)
            End Try
            Return dicitToReturn
        End Function


        ''' <summary>
        ''' Created on first use through the Events property. The On... methods test this field
        ''' first, so checking for subscribers does not create an empty list.
        ''' </summary>
        Private [cEvents] As EventHandlerList = Nothing
        Protected ReadOnly Property [Events]() As EventHandlerList
            Get
                If [cEvents] Is Nothing Then [cEvents] = New EventHandlerList
                Return [cEvents]
            End Get
        End Property

        Public Custom Event ExceptionThrown As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs)
            AddHandler(ByVal value As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
                ' The first handler is added to the list. Later ones are combined with the stored
                ' delegate, which replaces it under the same key.
                Dim evtExceptionThrownEventHandler As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = DirectCast([Events]("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
                If evtExceptionThrownEventHandler Is Nothing Then
                    [Events].AddHandler("ExceptionThrown", value)
                Else
                    [Events]("ExceptionThrown") = DirectCast([Delegate].Combine(evtExceptionThrownEventHandler, value), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
                End If
            End AddHandler

            RemoveHandler(ByVal value As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
                Dim evtExceptionThrownEventHandler As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = DirectCast([Events]("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
                If evtExceptionThrownEventHandler Is Nothing Then
                    [Events].RemoveHandler("ExceptionThrown", value)
                Else
                    [Events]("ExceptionThrown") = DirectCast([Delegate].Remove(evtExceptionThrownEventHandler, value), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
                End If
            End RemoveHandler

            RaiseEvent(ByVal sender As Object, ByVal e As ExceptionThrownEventArgs)
                Dim evtExceptionThrownEventHandler As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = DirectCast([Events]("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
                ' Handlers run synchronously on the raising thread, and an exception thrown by a
                ' handler reaches the code that raised the event.
                If evtExceptionThrownEventHandler IsNot Nothing Then evtExceptionThrownEventHandler(sender, e)
            End RaiseEvent
        End Event

        Protected Sub OnEndJob()

            ' The field is tested before the property so that raising with no subscribers never
            ' creates the list.
            If [cEvents] Is Nothing OrElse [Events]("EndJob") Is Nothing Then Exit Sub

            RaiseEvent EndJob(Me, EventArgs.Empty)

        End Sub

        Public Custom Event EndJob As EventHandler(Of EventArgs)
            AddHandler(ByVal value As EventHandler(Of EventArgs))
                Dim evtEndJobEventHandler As EventHandler(Of EventArgs) = DirectCast([Events]("EndJob"), EventHandler(Of EventArgs))
                If evtEndJobEventHandler Is Nothing Then
                    [Events].AddHandler("EndJob", value)
                Else
                    [Events]("EndJob") = DirectCast([Delegate].Combine(evtEndJobEventHandler, value), EventHandler(Of EventArgs))
                End If
            End AddHandler

            RemoveHandler(ByVal value As EventHandler(Of EventArgs))
                Dim evtEndJobEventHandler As EventHandler(Of EventArgs) = DirectCast([Events]("EndJob"), EventHandler(Of EventArgs))
                If evtEndJobEventHandler Is Nothing Then
                    [Events].RemoveHandler("EndJob", value)
                Else
                    [Events]("EndJob") = DirectCast([Delegate].Remove(evtEndJobEventHandler, value), EventHandler(Of EventArgs))
                End If
            End RemoveHandler

            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
                Dim evtEndJobEventHandler As EventHandler(Of EventArgs) = DirectCast([Events]("EndJob"), EventHandler(Of EventArgs))
                If evtEndJobEventHandler IsNot Nothing Then evtEndJobEventHandler(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Returns True when nobody subscribed. Handlers run in subscription order on the same
        ''' args, so the value of Cancel after the last handler decides, and False means creation
        ''' was cancelled.
        ''' </summary>
        Protected Function OnReportCreating(ByVal objReport As Object) As Boolean

            Dim boDone As Boolean = True

            If [cEvents] IsNot Nothing AndAlso [Events]("ReportCreating") IsNot Nothing Then

                Dim eEventArgs As New Jallavik.Framework.CancelEventArgs(Of Object)(objReport)

                eEventArgs.Cancel = False

                RaiseEvent ReportCreating(Me, eEventArgs)

                If eEventArgs.Cancel Then boDone = False

            End If

            Return boDone

        End Function

        Public Custom Event ReportCreating As EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Object))
            AddHandler(ByVal value As EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Object)))
                Dim evtReportCreatingEventHandler As EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Object)) = DirectCast([Events]("ReportCreating"), EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Object)))
                If evtReportCreatingEventHandler Is Nothing Then
                    [Events].AddHandler("ReportCreating", value)
                Else
                    [Events]("ReportCreating") = DirectCast([Delegate].Combine(evtReportCreatingEventHandler, value), EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Object)))
                End If
            End AddHandler

            RemoveHandler(ByVal value As EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Object)))
                Dim evtReportCreatingEventHandler As EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Object)) = DirectCast([Events]("ReportCreating"), EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Object)))
                If evtReportCreatingEventHandler Is Nothing Then
                    [Events].RemoveHandler("ReportCreating", value)
                Else
                    [Events]("ReportCreating") = DirectCast([Delegate].Remove(evtReportCreatingEventHandler, value), EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Object)))
                End If
            End RemoveHandler

            RaiseEvent(ByVal sender As Object, ByVal e As Jallavik.Framework.CancelEventArgs(Of Object))
                Dim evtReportCreatingEventHandler As EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Object)) = DirectCast([Events]("ReportCreating"), EventHandler(Of Jallavik.Framework.CancelEventArgs(Of Object)))
                If evtReportCreatingEventHandler IsNot Nothing Then evtReportCreatingEventHandler(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' The ByRef argument replaces Parameters before the handlers run, so handlers and later
        ''' print and export calls see the new parameters. Without subscribers, Parameters is left
        ''' untouched.
        ''' </summary>
        Public Overridable Function OnPreparingDataForReport(ByRef cNewParameters As ReportManagerParametersCancelEventArgs) As Boolean

            If [cEvents] IsNot Nothing AndAlso [Events]("ePreparingDataForReport") IsNot Nothing Then
                Me.Parameters = cNewParameters
                Dim eCancelEventArgs As New PrepareDataForReportCancelEventArgs(Me.Parameters.ReportTarget)
                RaiseEvent ePreparingDataForReport(Me, eCancelEventArgs)
                ' Cleared after the handlers, whether or not they cancelled.
                Me.Parameters.ButtonToPress = Nothing
                Return (Not eCancelEventArgs.Cancel)
            Else
                Return True
            End If

        End Function

        ''' <summary>The same by the name of the report's class (ADR's ONU search wizard).</summary>
        Public Overridable Function OnPreparingDataForReport(ByVal sReportClassName As String) As Boolean
            If [cEvents] IsNot Nothing AndAlso [Events]("ePreparingDataForReport") IsNot Nothing Then
                Dim eCancelEventArgs As New PrepareDataForReportCancelEventArgs(sReportClassName)
                RaiseEvent ePreparingDataForReport(Me, eCancelEventArgs)
                Me.Parameters.ButtonToPress = Nothing
                Return (Not eCancelEventArgs.Cancel)
            End If
            Return True
        End Function

        Public Overridable Function OnPreparingDataForReport(ByVal rowSelectedReportClassName As DataRow) As Boolean

            If [cEvents] IsNot Nothing AndAlso [Events]("ePreparingDataForReport") IsNot Nothing Then

                ' This overload passes the selected TipoReport row instead of the report target
                ' and leaves Parameters as it is.
                Dim eCancelEventArgs As New PrepareDataForReportCancelEventArgs(rowSelectedReportClassName)

                RaiseEvent ePreparingDataForReport(Me, eCancelEventArgs)

                Me.Parameters.ButtonToPress = Nothing

                Return (Not eCancelEventArgs.Cancel)

            Else

                Return True

            End If

        End Function

        ''' <summary>
        ''' Evento generato quando bisogna impostare i dati 
        ''' del report obambiato
        ''' </summary>
        Public Custom Event ePreparingDataForReport As EventHandler(Of PrepareDataForReportCancelEventArgs)
            AddHandler(ByVal value As EventHandler(Of PrepareDataForReportCancelEventArgs))
                Dim evtPreparingDataEventHandler As EventHandler(Of PrepareDataForReportCancelEventArgs) = DirectCast([Events]("ePreparingDataForReport"), EventHandler(Of PrepareDataForReportCancelEventArgs))
                If evtPreparingDataEventHandler Is Nothing Then
                    [Events].AddHandler("ePreparingDataForReport", value)
                Else
                    [Events]("ePreparingDataForReport") = DirectCast([Delegate].Combine(evtPreparingDataEventHandler, value), EventHandler(Of PrepareDataForReportCancelEventArgs))
                End If
            End AddHandler

            RemoveHandler(ByVal value As EventHandler(Of PrepareDataForReportCancelEventArgs))
                Dim evtPreparingDataEventHandler As EventHandler(Of PrepareDataForReportCancelEventArgs) = DirectCast([Events]("ePreparingDataForReport"), EventHandler(Of PrepareDataForReportCancelEventArgs))
                If evtPreparingDataEventHandler Is Nothing Then
                    [Events].RemoveHandler("ePreparingDataForReport", value)
                Else
                    [Events]("ePreparingDataForReport") = DirectCast([Delegate].Remove(evtPreparingDataEventHandler, value), EventHandler(Of PrepareDataForReportCancelEventArgs))
                End If
            End RemoveHandler

            RaiseEvent(ByVal sender As Object, ByVal e As PrepareDataForReportCancelEventArgs)
                Dim evtPreparingDataEventHandler As EventHandler(Of PrepareDataForReportCancelEventArgs) = DirectCast([Events]("ePreparingDataForReport"), EventHandler(Of PrepareDataForReportCancelEventArgs))
                If evtPreparingDataEventHandler IsNot Nothing Then evtPreparingDataEventHandler(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Restituisce un Dictionary contenente al gli indici i nomi della 
        ''' classe (NomeClasse) del report e come valore il tipo.
        ''' Questo Dictionary verrà utilizzato per caricare tutte le classi dei 
        ''' report 
        ''' </summary>
        Private dicReportTypesStandard As Dictionary(Of String, Type) = Nothing
        ''' <summary>
        ''' Keys are lower-case class names as stored by AddReportType. The 200 below is only the
        ''' initial capacity.
        ''' </summary>
        Public Overridable ReadOnly Property ReportTypesStandard() As Dictionary(Of String, Type)
            Get
                If dicReportTypesStandard Is Nothing Then
                    dicReportTypesStandard = New Dictionary(Of String, Type)(200)
                End If
                Return dicReportTypesStandard
            End Get
        End Property
        ''' <summary>
        ''' Restituisce un Dictionary contenente al gli indici i nomi della 
        ''' classe (NomeClasse) del report e come valore il tipo.
        ''' Questo Dictionary verrà utilizzato per caricare tutte le classi dei 
        ''' report, prima del caricamento del Dictionary <see cref="ReportTypesStandard"/>
        ''' </summary>
        Private dicReportTypesOverride As Dictionary(Of String, Type) = Nothing
        ''' <summary>
        ''' Same key rule as ReportTypesStandard. This dictionary is emptied on every folder scan,
        ''' the standard one is not.
        ''' </summary>
        Public Overridable ReadOnly Property ReportTypesOverride() As Dictionary(Of String, Type)
            Get
                If dicReportTypesOverride Is Nothing Then
                    dicReportTypesOverride = New Dictionary(Of String, Type)(10)
                End If
                Return dicReportTypesOverride
            End Get
        End Property

        ''' <summary>
        ''' Restituisce il conto dei report caricati sia in modo standard
        ''' e overrided.
        ''' </summary>
        Public Overridable ReadOnly Property ReportTypesCount() As Integer
            Get
                ' Reads the fields directly so that counting does not create empty dictionaries.
                ' The count is 0 before any scan.
                Dim iToReturn As Integer = 0
                If dicReportTypesStandard IsNot Nothing Then
                    iToReturn = dicReportTypesStandard.Count
                End If
                If dicReportTypesOverride IsNot Nothing Then
                    iToReturn += dicReportTypesOverride.Count
                End If
                Return iToReturn
            End Get
        End Property

        Private dsTipoReport As DataSet = Nothing

        ''' <summary>
        ''' Restituisce DataSet contenente il caricamento delle tabelle 
        ''' TipoReport e TipoReportPreview. 
        ''' La Classe <see cref="absReportMan"/> ricercherà tutti i report disponibili
        ''' e provvederà ad aggiornare la tabella TipoReport.
        ''' Si può usare la stessa strttura della tabella TipoReportPreview 
        ''' per prelevare i dati dalla libreria e aggiornare 
        ''' il Dict
        ''' </summary>
        Public Overridable ReadOnly Property TipoReport() As System.Data.DataSet
            Get
                ' The two tables are added by priInternalInit in the constructor. TABLE_NAME must
                ' exist before any AddReportTypes call clears or fills it.
                If dsTipoReport Is Nothing Then
                    dsTipoReport = New DataSet
                End If
                Return dsTipoReport
            End Get
        End Property

        Private sFilterTypes As String = String.Empty
        ''' <summary>
        ''' Restituisce o imposta, se inizializzato nel costruttore 
        ''' <see cref="absReportMan.New(String)"/>, il filtro utilizzato dal 
        ''' TipoReport correntemente collegato.
        ''' </summary>
        ''' <value>Passare una stringa vuota per assegnare il filtro predefinito, 
        ''' previsto dall'assembly della classe.</value>
        ''' <returns>Stringa corrispondente al filtro configurato</returns>
        Public Overridable Property FilterTypes() As String
            Get
                ' Empty means no category filtering in AddReportType. A trailing "*" turns the
                ' value into a prefix filter there.
                Return sFilterTypes
            End Get
            Protected Set(value As String)
                sFilterTypes = value
            End Set
        End Property


        Private cParameters As ReportManagerParametersCancelEventArgs = Nothing
        ''' <summary>
        ''' Restituisce o imposta i parametri correntemente assegnati al report
        ''' utilizzato
        ''' </summary>
        ''' <returns>Gestisce <see cref="IReportManagerParameters"/></returns>
        Public Overridable Property Parameters() As ReportManagerParametersCancelEventArgs
            Get
                ' The getter never returns Nothing. After Nothing is assigned, the next read
                ' creates a fresh empty instance.
                If cParameters Is Nothing Then
                    cParameters = New ReportManagerParametersCancelEventArgs
                End If
                Return cParameters
            End Get
            Set(value As ReportManagerParametersCancelEventArgs)
                cParameters = value
            End Set
        End Property

        ''' <summary>
        ''' Restituisce o imposta la selezione di record del report
        ''' </summary>
        Private sRecordSelectionFormula As String = String.Empty
        Public Overridable Property RecordSelectionFormula() As String
            Get
                Return sRecordSelectionFormula
            End Get
            Set(value As String)
                sRecordSelectionFormula = value
            End Set
        End Property

        Private sRecordSelectionFormulaDefault As String = String.Empty
        ''' <summary>
        ''' Restituisce la selezione record predefinita in base al filtro impostato
        ''' </summary>
        Public Overridable Property RecordSelectionFormulaDefault() As String
            Get
                Return sRecordSelectionFormulaDefault
            End Get
            Protected Set(value As String)
                sRecordSelectionFormulaDefault = value
            End Set
        End Property


        Private dicReportParameter As Dictionary(Of String, Object) = Nothing

        ''' <summary>
        ''' Imposta o restituisce le impostazioni dei parametri del report da visualizzare.
        ''' </summary>
        ''' <param name="sName">Nome del parametro della classe.</param>
        ''' <value>Oggetto da passare come parametro.</value>
        ''' <returns>Object contenente il valore del parametro voluto.</returns>
        ''' <remarks>Nel caso in cui sValue fosse diverso da Nothing, 
        ''' e sName esista già all'interno della classe viene aggiornata con il 
        ''' valore del secondo parametro sValue; nel caso in cui il nome di sName 
        ''' non esista viene aggiunto il parametro all'interno della classe.</remarks>
        Default Public Overridable Property ReportParameter(ByVal sName As String) As Object
            Get
                ' Missing keys and an empty or absent dictionary all read as Nothing, so a stored
                ' value cannot be told apart from a missing one by the getter.
                Dim objReturn As Object = Nothing
                If dicReportParameter IsNot Nothing AndAlso dicReportParameter.Count > 0 Then
                    If Not dicReportParameter.TryGetValue(sName, objReturn) Then
                        objReturn = Nothing
                    End If
                End If
                Return objReturn
            End Get
            Set(value As Object)
                ' The dictionary never holds Nothing, because assigning Nothing removes the key.
                ' Example: r("A") = 1 adds A, r("A") = Nothing removes it, and reading a missing
                ' key gives Nothing. Keys are compared case-sensitively.
                If dicReportParameter IsNot Nothing Then
                    If Not dicReportParameter.ContainsKey(sName) Then
                        If value IsNot Nothing Then
                            dicReportParameter.Add(sName, value)
                        End If
                    Else
                        If value IsNot Nothing Then
                            dicReportParameter(sName) = value
                        Else
                            dicReportParameter.Remove(sName)
                        End If
                    End If
                Else
                    If value IsNot Nothing Then
                        dicReportParameter = New Dictionary(Of String, Object) From {{sName, value}}
                    End If
                End If
            End Set
        End Property

        Private sDefaultLocalisation As String
        Public Overridable Property DefaultLocalisation() As String
            Get
                Return sDefaultLocalisation
            End Get
            Protected Set(value As String)
                sDefaultLocalisation = value
            End Set
        End Property


        Private exLastException As Exception = Nothing
        ''' <summary>
        ''' Imposta o restituisce l'ultima eccezione verificata nell'elaborazione 
        ''' del report.
        ''' </summary>
        Public Overridable Property LastException() As Exception
            Get
                Return exLastException
            End Get
            Set(value As Exception)
                exLastException = value
                ' Every non-null assignment raises ExceptionThrown, even when the same exception
                ' is set again. Assigning Nothing raises nothing.
                If value IsNot Nothing AndAlso _
                   [Events]("ExceptionThrown") IsNot Nothing Then
                    RaiseEvent ExceptionThrown(Me, New ExceptionThrownEventArgs(exLastException))
                End If
            End Set
        End Property

        Private sFilterDialogExport As String
        ''' <summary>
        ''' Imposta o restituisce il dialog filter configurato per il processo
        ''' di ExportReport ePreExportReport.
        ''' Il processo ePreExportReport nasce POST ExportReport e viene 
        ''' visualizzata una MsgBox per la scelta del formato di uscita
        ''' che popolerà il parametro ReportManagerParametersCancelEventArgs.ExportFileFormat
        ''' con la scelta inserita.
        ''' </summary>
        Public Overridable Property FilterDialogExport() As String
            Get
                Return sFilterDialogExport
            End Get
            Protected Set(value As String)
                sFilterDialogExport = value
            End Set
        End Property

        Private sFilterDialogAddReport As String
        ''' <summary>
        ''' Imposta o restituisce il dialog filter per la configurazione della openDialg 
        ''' </summary>
        Public Overridable Property FilterDialogAddReport() As String
            Get
                Return sFilterDialogAddReport
            End Get
            Protected Set(value As String)
                sFilterDialogAddReport = value
            End Set
        End Property

#End Region

#Region " Sub & Functions  - Install & UnInstall "

        ''' <summary>
        ''' Install Reports.
        ''' </summary>
        Public Overridable Function AddReportTypes() As Boolean

            ' AddReportTypes() always scans the application folder.
            Dim sFolderPath As String = My.Application.Info.DirectoryPath
            ' The handler that applies parameters, query, translation and custom methods to new
            ' reports is attached only here. An instance that never runs this overload, such as
            ' one built with PREVIEW_TYPE, does not get it.
            RemoveHandler Me.ReportCreating, AddressOf Me.absReportMan_ReportCreating
            AddHandler Me.ReportCreating, AddressOf Me.absReportMan_ReportCreating
            Return AddReportTypes(sFolderPath)

        End Function


        ''' <summary>
        ''' Aggiorna l'elenco dei report in base alla location passata ed al filtro configurato.
        ''' Se un report è aleady loaded o vuene aggiornato il Dictionary <see cref="ReportTypesStandard"/>
        ''' o viene aggiornato il Dictionary <see cref="ReportTypesOverride"/> e successivamente <see cref="ReportTypesStandard"/>
        ''' la classe provvederà ad aggiornare il Dictionary <see cref="TipoReport"/> tabella <see cref="TABLE_NAME"/>.
        ''' </summary>
        ''' <param name="sFolderPath">Cartella di ricerca</param>
        Public Overridable Function AddReportTypes(ByVal sFolderPath As String) As Boolean

            Dim boDone As Boolean = False
            'Svuota tutto
            Me.TipoReport.Tables(TABLE_NAME).Clear()
            ' Only the override dictionary and the table are emptied. Standard entries from
            ' earlier scans remain, and because AddReportType never replaces an existing key, the
            ' type found first for a class name is kept.
            Me.ReportTypesOverride.Clear()
            BaseApp.Current.GlobalLogger.AppendFormatLine(AREA, enGlobalLoggerSeverity.Info, _
                                                          "Searching path '{0}' for reports (filter: '{1}'; localisation: '{2}')...", _
                                                          sFolderPath, Me.FilterTypes, Me.DefaultLocalisation)

            'Stato inizializzazione oggetto
            Me.ReportManagerStatus = enReportManagerStatus.Installed
            ' Only the top folder is searched, using this name pattern. When no file matches, the
            ' table stays empty and the result is False.
            ' Matched without regard to case, as on Windows (a file system such as Linux's tells JallavikADRReports.dll from *reports*).
            Dim arrFiles As String() = Directory.GetFiles(sFolderPath, "*.dll").Where(Function(f) Path.GetFileName(f).ToLowerInvariant() Like "jallavik*reports*.dll").ToArray()

            If arrFiles IsNot Nothing AndAlso arrFiles.Length > 0 Then
                For Each item As String In arrFiles
                    ' Each file is loaded with boThrow False, so one bad library is logged and
                    ' skipped without stopping the scan.
                    AddReportTypes(item, False)
                Next
                ' True as soon as one file matched, even if no file held a report.
                boDone = True
            End If

            BaseApp.Current.GlobalLogger.AppendFormatLine(AREA, enGlobalLoggerSeverity.Info, _
                                                          "Found {0} report(s) for path {1}", _
                                                          Me.TipoReport.Tables(TABLE_NAME).Rows.Count, _
                                                          sFolderPath)

            Return boDone

        End Function

        ''' <summary>
        ''' Aggiorna l'elenco dei report gestiti in base al file o location passata 
        ''' con i relativi tipi.
        ''' </summary>
        ''' <param name="sASMFile">Filename di cui caricare e trattare gli attributi report.</param>
        ''' <param name="boThrow">Deve essere emessa un'eccezione se il file in ingresso non è di tipo Tipo Report?</param>
        Public Overridable Function AddReportTypes(ByVal sASMFile As String, ByVal boThrow As Boolean) As Boolean

            Dim boDone As Boolean = False

            Try

                BaseApp.Current.GlobalLogger.AppendFormatLine(AREA, enGlobalLoggerSeverity.Info, _
                                                              "Searching assembly '{0}' for reports...", _
                                                              sASMFile)

                Dim asmAssembly As Assembly = Assembly.LoadFile(sASMFile)

                'Verifica pesistenza report in connessione.
                boDone = Me.AddReportType(asmAssembly)

            Catch exREFLexception As ReflectionTypeLoadException When Not boThrow

                ' Type-load failures are not logged. They only set the shared status to
                ' Uninstalled.
                Me.ReportManagerStatus = enReportManagerStatus.Uninstalled

            Catch ex As Exception When Not boThrow

                ' With boThrow True, both exception filters are false and the exception reaches
                ' the caller. The Finally block still logs that no report was found.
                BaseApp.Current.GlobalLogger.Append(AREA, ex)

            Finally

                If boDone = False Then BaseApp.Current.GlobalLogger.AppendFormatLine(AREA, enGlobalLoggerSeverity.Info, _
                                                                                     "No report found for assembly '{0}'.", _
                                                                                     sASMFile)

            End Try

            Return boDone

        End Function

        ''' <summary>
        ''' Cerca tutte le classi che sono identificate per la gestione dei report
        ''' per poi aggiornare le proprietà: <i>ReportTypesOverride</i>,
        ''' <i>ReportTypesStandard</i> e la tabella <i>TipoReport</i>.
        ''' </summary>
        ''' <param name="ASM">Assebly di cui ritrovare gli attributi 
        ''' report del tipo indicato alla chiamata del metodo 
        ''' 'AddReportTypes( Of ...)(...)' 
        ''' </param>
        Public Overridable Function AddReportType(ByVal ASM As System.Reflection.Assembly) As Boolean

            ' ASM.GetTypes throws ReflectionTypeLoadException when any type in the library cannot
            ' be loaded. The callers handle it. The result is True when at least one attribute
            ' survives all three filters.
            Dim boDone As Boolean = False

            For Each OneExportedType As Type In ASM.GetTypes

                'Lettura attributi orementati alla classe OneExportedType
                Dim attr() As FMWReportAttribute = Attribute.GetCustomAttributes(OneExportedType, GetType(FMWReportAttribute), False)

                ' GetCustomAttributes is called with inherit False, so a class counts only if the
                ' attribute is declared on it directly, not on a base report class. Each attribute
                ' on a type is checked and may add its own row.
                If attr IsNot Nothing AndAlso attr.Length > 0 Then

                    'Loop di verifica per aggiornamento Dictionary e della DataTable "TipoReport"
                    Dim iFilterDiscartedReport As Integer = 0
                    Dim iVersionDiscartedReport As Integer = 0
                    Dim iLocalisationDiscartedReport As Integer = 0
                    Dim iReportLoadedStandard As Integer = 0
                    Dim iReportLoadedOverride As Integer = 0

                    For Each attrItem As FMWReportAttribute In attr

                        'Se attributo nullo o classe non 'OWNER' del tipo cercato 
                        'per l'esportazione del libreria report in ingresso
                        'Il controllo deve prevedere un tipo (TypeTarget) impostato 
                        'nella classe che viene customizzata e deve essere 
                        'redatta per la ricerca dei attributi *.
                        'Es. la classe che esporta i report personalizzata in absReportMan
                        'deve prevedere una variabile privata Protected readonly Property TypeTarget...
                        'Per tutti gli altri report come ad esempio
                        'Framework.UI.Autodate.Reports, la variabile TypeTarget deve 
                        'rappresentare l'assembly cercato di appartenenza dei report
                        'che al suo tipo.
                        '*** La verifica non può essere effettuata con IsAssignableFrom
                        '*** verso la classe base FMWReport in quanto il framework UI
                        '*** deve importare gli attributi delle classe base presenti
                        '*** nella cartella generale.
                        If attrItem IsNot Nothing AndAlso _
                           Me.TypeTarget.IsAssignableFrom(OneExportedType) Then

                            ' Reached only for types assignable to TypeTarget. The default
                            ' TypeTarget is Object, which admits every attributed type.
                            Dim boDiscartedReport As Boolean = False

                            If Not String.IsNullOrEmpty(Me.FilterTypes) Then
                                boDiscartedReport = Me.FilterTypes <> attrItem.ReportObject

                                If boDiscartedReport And Me.FilterTypes.EndsWith("*") Then
                                    ' Example: filter "Sales*" keeps ReportObject "Sales" and
                                    ' "SalesOrder", while filter "Sales" keeps only "Sales".
                                    ' TrimEnd removes every trailing "*", not just one.
                                    boDiscartedReport = Not attrItem.ReportObject.StartsWith(Me.FilterTypes.TrimEnd("*"c))
                                End If

                                If boDiscartedReport Then
                                    iFilterDiscartedReport += 1
                                End If
                            End If

                            'Se non ci sono stati aventi filtri di report scartati verifica la versione del report.
                            If Not boDiscartedReport Then
                                ' A report is discarded only when it needs a higher database
                                ' version. An equal version passes.
                                boDiscartedReport = attrItem.DBVersionRequired > BaseApp.Current.EventMan.DBVersion
                                If boDiscartedReport Then
                                    iVersionDiscartedReport += 1
                                End If
                            End If

                            'Se non ci sono stati aventi filtri di report scartati verifica la localizzazione del report.
                            If (Not String.IsNullOrEmpty(Me.DefaultLocalisation)) AndAlso _
                               (Not boDiscartedReport) AndAlso _
                               (Not String.IsNullOrEmpty(attrItem.ReportLocalisation)) Then
                                ' Compared only when both sides have text, so a report without a
                                ' localisation is kept under any setting. Case is ignored, so "IT"
                                ' matches "it".
                                boDiscartedReport = Me.DefaultLocalisation.ToUpperInvariant <> attrItem.ReportLocalisation.ToUpperInvariant
                                If boDiscartedReport Then
                                    iLocalisationDiscartedReport += 1
                                End If
                            End If

                            If Not boDiscartedReport Then

                                boDone = True
                                ' The row is added before the dictionary check. A class name
                                ' already present in a dictionary still gets another row in
                                ' TipoReport.
                                Me.proAddAttributeToDataTable(attrItem)
                                ' Lower-cased so that lookups ignore case. For example,
                                ' "InvoiceReport" and "invoicereport" share one key, and callers
                                ' must lower-case names before looking up either dictionary.
                                Dim strReportClassName As String = attrItem.ReportClassName.ToLowerInvariant()
                                'Verificare esistenza classe ed eventuale aggiornamento del Dictionary
                                If Not attrItem.ReportOverride Then
                                    ' The first type registered under a name wins. Later types
                                    ' with the same name only add table rows.
                                    If Not Me.ReportTypesStandard.ContainsKey(strReportClassName) Then
                                        Me.ReportTypesStandard.Add(strReportClassName, OneExportedType)
                                        iReportLoadedStandard += 1
                                    End If
                                Else
                                    If Not Me.ReportTypesOverride.ContainsKey(strReportClassName) Then
                                        Me.ReportTypesOverride.Add(strReportClassName, OneExportedType)
                                        iReportLoadedOverride += 1
                                    End If
                                End If

                            End If

                        End If

                    Next
                End If

            Next

            Return boDone

        End Function

#End Region

#Region " Functions - ChooseReport "

        ''' <summary>
        ''' Permette all'utente di scegliere da lista quale report utilizzare.
        ''' </summary>
        ''' <returns>Restituisce il Nome della classe del Report selezionata.</returns>
        Public Overridable Overloads Function ChooseReport() As String

            Return ChooseReport(Nothing)

        End Function

        ''' <summary>   
        ''' Permette all'utente di scegliere da lista quale report utilizzare.
        ''' </summary>
        ''' <param name="frmParent">Form Parent della MsgForm di Scelta Report.</param>
        ''' <returns>Restituisce il Nome della classe del Report selezionata.</returns>
        Public Overridable Overloads Function ChooseReport(ByVal frmParent As Form) As String

            ' Empty string when nothing was chosen or the chosen row has no class name.
            Dim sToReturn As String = String.Empty
            Dim rowSelected As DataRow = ChooseReportExtended(frmParent)

            If rowSelected IsNot Nothing AndAlso _
                Not rowSelected.IsNull("NomeClasse") Then
                sToReturn = rowSelected("NomeClasse").ToString
            End If

            Return sToReturn

        End Function

        ''' <summary>
        ''' Permette all'utente di scegliere da lista quale report utilizzare.
        ''' </summary>
        ''' <returns>Restituisce la DataRoe del report selezionato.</returns>
        Public Overridable Overloads Function ChooseReportExtended() As DataRow

            Return Me.ChooseReportExtended(Nothing)

        End Function

        ''' <summary>
        ''' Permette all'utente di scegliere da lista quale report utilizzare.
        ''' </summary>
        ''' <param name="frmParent">Form Parent della MsgForm di Scelta Report.</param>
        ''' <returns>Restituisce la DataRoe del report selezionato.</returns>
        Public MustOverride Overloads Function ChooseReportExtended(frmParent As System.Windows.Forms.Form) As DataRow


        ''' <summary>
        ''' Restituisce la DataRow che descrive il report della categoria indicata.
        ''' La DataRow viene prelevata dalla tabella TipoReport.
        ''' </summary>
        ''' <param name="sOggetto">Oggetto di ricerca del report</param>
        ''' <returns>Restituisce DataRow o Nothing in caso di esito negativo</returns>
        Public Overridable Overloads Function ChooseReportFromOggetto(ByVal sOggetto As String) As DataRow

            ' An empty sOggetto leaves no criteria, and the result is Nothing.
            Return ChooseReportFromQuery(sOggetto, String.Empty, 0)

        End Function

        ''' <summary>
        ''' Restituisce la DataRow che descrive il report della categoria indicata.
        ''' La DataRow viene prelevata dalla tabella TipoReport.
        ''' </summary>
        ''' <param name="sNomeClasse">Classe del Report di ricerca.</param>
        ''' <returns>Restituisce DataRowo Nothing in caso di esito negativo.</returns>
        Public Overridable Overloads Function ChooseReportFromNomeClasse(ByVal sNomeClasse As String) As DataRow

            ' FilterTypes is matched literally here. A trailing "*" is not expanded, and an empty
            ' FilterTypes leaves only the class name as a criterion.
            Return ChooseReportFromQuery(Me.FilterTypes, sNomeClasse, 0)

        End Function

        ''' <summary>
        ''' Restituisce la DataRow che descrive il report della categoria indicata.
        ''' La DataRow viene prelevata dalla tabella TipoReport.
        ''' </summary>
        ''' <param name="sOggetto">Oggetto di ricerca del report</param>
        ''' <param name="sNomeClasse">Classe del Report di ricerca.</param>
        ''' <returns>Restituisce DataRow o Nothing in caso di esito negativo</returns>
        Public Overridable Overloads Function ChooseReportFromQuery(ByVal sOggetto As String, _
                                                                    ByVal sNomeClasse As String) As DataRow

            Return ChooseReportFromQuery(sOggetto, sNomeClasse, 0)

        End Function

        ''' <summary>
        ''' Restituisce la DataRow che descrive il report della categoria indicata.
        ''' La DataRow viene prelevata dalla tabella TipoReport.
        ''' </summary>
        ''' <param name="sOggetto">Oggetto di ricerca del report</param>
        ''' <param name="sNomeClasse">Classe del Report di ricerca.</param>
        ''' <param name="iOrdine">Ordine di ricerca con valore >= 0 (In caso 
        ''' di valore minore di 0 non verrà apportata alcuna modifica al 
        ''' filtro impostato).</param>
        ''' <returns>Restituisce DataRow o Nothing in caso di esito negativo</returns>
        Public Overridable Overloads Function ChooseReportFromQuery(ByVal sOggetto As String, _
                                                                    ByVal sNomeClasse As String, _
                                                                    ByVal iOrdine As Integer) As DataRow

            Dim rowToReturn As DataRow = Nothing
            Dim rowsFound() As DataRow = ChooseReportsFromQuery(sOggetto, sNomeClasse, iOrdine)
            If rowsFound IsNot Nothing AndAlso rowsFound.Length > 0 Then
                ' Rows are sorted with Override first, so for the same criteria an override report
                ' wins over the standard one.
                rowToReturn = rowsFound.First
            End If
            Return rowToReturn

        End Function

        ''' <summary>
        ''' Restituisce un dizionario contenente le DataRow che descrivono 
        ''' il report della categoria indicata.
        ''' Il dizionario viene prelevato dalla tabella TipoReport.
        ''' </summary>
        ''' <param name="iOrdine">Ordine di ricerca con valore >= 0 (In caso 
        ''' di valore minore di 0 non verrà apportata alcuna modifica al 
        ''' filtro impostato).</param>
        ''' <returns>Restituisce DataRow() o Nothing in caso di esito negativo</returns>
        Public Overridable Overloads Function ChooseReportsFromQuery(ByVal iOrdine As Integer) As DataRow()

            Return ChooseReportsFromQuery(Me.FilterTypes, String.Empty, iOrdine)
        End Function

        ''' <summary>
        ''' Restituisce un dizionario contenente le DataRow che descrivono 
        ''' il report della categoria indicata.
        ''' Il dizionario viene prelevato dalla tabella TipoReport.
        ''' </summary>
        ''' <param name="sOggetto">Oggetto di ricerca del report</param>
        ''' <param name="sNomeClasse">Classe del Report di ricerca.</param>
        ''' <param name="iOrdine">Ordine di ricerca con valore >= 0 (In caso 
        ''' di valore minore di 0 non verrà apportata alcuna modifica al 
        ''' filtro impostato).</param>
        ''' <returns>Restituisce DataRow() o Nothing in caso di esito negativo</returns>
        Public Overridable Overloads Function ChooseReportsFromQuery(ByVal sOggetto As String, _
                                                                     ByVal sNomeClasse As String, _
                                                                     ByVal iOrdine As Integer) As DataRow()

            ' Returns Nothing, not an empty array, when all three criteria are empty. Otherwise
            ' the result may be an empty array.
            Dim [arrRowReturn]() As DataRow = Nothing
            Dim sbQuery As StringBuilder = Nothing
            Dim sbOrderBy As String = " Override DESC "

            If Not String.IsNullOrEmpty(sOggetto) Then
                sbQuery = New StringBuilder(1024)
                ' Single quotes are doubled for DataTable.Select literals, so "Dell'Ordine"
                ' becomes 'Dell''Ordine'. The match is on the whole value.
                sbQuery.AppendFormat( _
                    " Oggetto = '{0}' ", _
                    sOggetto.Replace("'", "''"))
            End If

            If Not String.IsNullOrEmpty(sNomeClasse) Then
                If sbQuery Is Nothing Then
                    sbQuery = New StringBuilder(1024)
                    sbQuery.AppendFormat( _
                        " NomeClasse = '{0}' ", _
                        sNomeClasse.Replace("'", "''"))
                Else
                    sbQuery.AppendFormat( _
                        " AND NomeClasse = '{0}' ", _
                        sNomeClasse.Replace("'", "''"))
                End If
            End If

            ' The order filter is added only for values above 0, so 0 and negatives add none.
            ' Example: 3 gives "Ordine >= '3'" and sorts by Override DESC, then Ordine ASC.
            If iOrdine > 0 Then
                If sbQuery Is Nothing Then
                    sbQuery = New StringBuilder(1024)
                    sbQuery.AppendFormat( _
                        " Ordine >= '{0}' ", _
                        iOrdine)
                Else
                    sbQuery.AppendFormat( _
                        " AND Ordine >= '{0}' ", _
                        iOrdine)
                End If
                sbOrderBy += ", Ordine ASC "
            End If

            If sbQuery IsNot Nothing Then
                [arrRowReturn] = Me.TipoReport.Tables(TABLE_NAME).Select(sbQuery.ToString, sbOrderBy)
            End If

            Return [arrRowReturn]

        End Function


#End Region

#Region " Function for specific actions "

        Public Overridable Function GetReportLibraryPreview(ByVal sFileName As String, ByRef sPreview As String) As Boolean

            Dim boDone As Boolean = False
            Try

                Dim cReportMan As absReportMan = Nothing
                If Me.TypeReportManager IsNot Nothing AndAlso _
                   GetType(absReportMan).IsAssignableFrom(Me.TypeReportManager) Then
                    ' TypeReportManager needs a public constructor taking one String. PREVIEW_TYPE
                    ' makes that instance skip the folder scan and category filter, so its table
                    ' holds only the given file's reports and this instance's tables are
                    ' untouched. A missing constructor throws, and the Catch below handles it.
                    cReportMan = DirectCast(Activator.CreateInstance(Me.TypeReportManager, New Object() {PREVIEW_TYPE}), absReportMan)
                End If

                If cReportMan IsNot Nothing AndAlso _
                   cReportMan.AddReportTypes(sFileName, True) Then

                    Dim dtTipoReport = cReportMan.TipoReport.Tables(TABLE_NAME)

                    Dim iReportCount = dtTipoReport.Rows.Count
                    Dim iOrdine = 0
                    ' sPreview is cleared only once the library has loaded. On every failure path
                    ' the caller's value is left as it was.
                    sPreview = String.Empty
                    If iReportCount > 0 Then
                        Dim sbPreview As New StringBuilder(1024)
                        For Each drReport As DataRow In dtTipoReport.Rows
                            iOrdine += 1
                            ' Entries are numbered from 1 in table order. Each entry is a "1 -
                            ' Title" line, then the description line, then a blank line.
                            sbPreview.AppendFormat("{0} - {1}", iOrdine, drReport.Item("Titolo").ToString)
                            sbPreview.AppendLine()
                            sbPreview.AppendLine(drReport.Item("Descrizione").ToString)
                            sbPreview.AppendLine()
                        Next
                        sPreview = sbPreview.ToString
                        BaseApp.Current.EventMan.Generate(401, String.Format("{0} report", iReportCount))
                        For Each lnkItem In BaseApp.Current.EventMan.LinkPara
                            ' The full preview text is attached to every LinkPara entry after
                            ' event 401 has been generated.
                            lnkItem.LinkData = sPreview
                        Next
                        boDone = True
                    Else
                        ' No report in the library raises the same event as a library that failed
                        ' to load.
                        BaseApp.Current.EventMan.Generate(410)
                    End If
                Else
                    BaseApp.Current.EventMan.Generate(410)
                End If

            Catch ex As Exception

                boDone = False
                BaseApp.Current.GlobalLogger.Append(AREA, ex)
                BaseApp.Current.EventMan.Generate(419, sFileName, ex.Message)
                Me.LastException = ex

            End Try

            Return boDone

        End Function

        Public Overridable Function InstallReportLibrary(ByVal sFileName As String) As Boolean

            Dim boDone As Boolean = False
            Try

                Dim asmReportLibrary = Assembly.LoadFile(sFileName)
                'Controlla se non è la libreria base del FMW
                Dim asmFMWLibrary = System.Reflection.Assembly.GetExecutingAssembly()
                ' Both the reference and the module name are compared, so a copy of the framework
                ' library at another path is refused too.
                If asmReportLibrary Is asmFMWLibrary Or _
                   asmReportLibrary.ManifestModule.Name = asmFMWLibrary.ManifestModule.Name Then
                    BaseApp.Current.EventMan.Generate(418, asmReportLibrary.ManifestModule.Name)
                    boDone = False
                Else
                    ' The destination is the application folder, the same folder AddReportTypes()
                    ' scans, under the assembly's module name rather than the source file name. A
                    ' later full scan finds the copy only if that name matches the GetFiles
                    ' pattern.
                    Dim sNewFileInReportsFolder As String = Path.Combine(My.Application.Info.DirectoryPath, asmReportLibrary.ManifestModule.Name)
                    ' No overwrite: an existing file with the same name throws IOException. The
                    ' Catch handles it with event 419, and nothing is installed.
                    File.Copy(sFileName, sNewFileInReportsFolder)
                    ' The copy is loaded, not the original. When it holds no report, the copied
                    ' file stays in the folder and the result is False.
                    If Me.AddReportTypes(sNewFileInReportsFolder, True) Then
                        BaseApp.Current.EventMan.Generate(400)
                        boDone = True
                    Else
                        BaseApp.Current.EventMan.Generate(410)
                        boDone = False
                    End If
                End If

            Catch ex As Exception

                boDone = False
                BaseApp.Current.GlobalLogger.Append(AREA, ex)
                BaseApp.Current.EventMan.Generate(419, ex, sFileName)
                Me.LastException = ex

            End Try

            Return boDone

        End Function

#End Region

#Region " MustInherited Class "

        Protected Overridable ReadOnly Property TypeTarget() As Type
            Get
                ' Object admits every attributed type. Override this property to restrict scans to
                ' one report base type.
                Return GetType(Object)
            End Get
        End Property

        Protected Overridable ReadOnly Property TypeReportManager() As Type
            Get
                ' The runtime type, so the preview instance created by GetReportLibraryPreview is
                ' of the same subclass.
                Return Me.GetType
            End Get
        End Property

        ''' <summary>
        ''' Column names must match the schema built in priInternalInit. A mismatch throws inside
        ''' the Try, and the result is False, with the exception logged and stored.
        ''' </summary>
        Protected Overridable Function proAddAttributeToDataTable( _
            ByVal calvivanAttr As FMWReportAttribute) As Boolean

            Dim boDone As Boolean = False

            Try
                If calvivanAttr IsNot Nothing Then
                    Dim dttTipoReport = Me.TipoReport.Tables(TABLE_NAME)
                    Dim drwTipoReport = dttTipoReport.NewRow

                    drwTipoReport("NomeClasse") = calvivanAttr.ReportClassName
                    drwTipoReport("Oggetto") = calvivanAttr.ReportObject
                    drwTipoReport("Override") = calvivanAttr.ReportOverride
                    drwTipoReport("Titolo") = calvivanAttr.ReportTitle
                    drwTipoReport("Descrizione") = calvivanAttr.ReportDescription
                    drwTipoReport("RecordSelectionFormula") = calvivanAttr.RecordSelectionFormula
                    drwTipoReport("Preview") = calvivanAttr.ReportPreview
                    drwTipoReport("OggettoBLOB") = Nothing
                    drwTipoReport("DefaultFileName") = calvivanAttr.ReportDefaultFileName
                    drwTipoReport("Localizzazione") = calvivanAttr.ReportLocalisation
                    drwTipoReport("Ordine") = calvivanAttr.ReportDefaultOrder

                    dttTipoReport.Rows.Add(drwTipoReport)

                    boDone = True

                End If

            Catch ex As Exception
                boDone = False
                BaseApp.Current.GlobalLogger.Append(AREA, ex)
                Me.LastException = ex
            End Try

            Return boDone
        End Function

        Protected MustOverride Function proExportReportInternal() As Boolean

        Protected MustOverride Function proPrintReportInternal() As Boolean

        Protected MustOverride Function proPrintPreviewControlInternal(ByVal ctrlParent As Control) As Control

        Protected MustOverride Function proPrintPreviewInternal() As Boolean


        ''' <summary>
        ''' Restituisce se presente un Nome del file opportunamente formattato 
        ''' in base alla localizzazione del report (ReportSummaryInfo.ReportComments).
        ''' </summary>
        ''' <param name="sReportSummaryInfoReportComments">Attributo descrizione del report.</param>
        Protected Overridable Function proGetExportDefaultFileName(ByVal sReportSummaryInfoReportComments As String) As String
            Dim strToReturn As String = String.Empty
            Dim diciReportSummarryInfoReportComments As IDictionary(Of String, String) = SplitComments(sReportSummaryInfoReportComments)
            If diciReportSummarryInfoReportComments IsNot Nothing AndAlso diciReportSummarryInfoReportComments.Count > 0 Then
                ' Any localisation other than "en", compared case-insensitively, reads the "it"
                ' entry. When the chosen language has no entry, the result is an empty string.
                If Not diciReportSummarryInfoReportComments.TryGetValue(If(BaseApp.Localisation.ToLowerInvariant = "en", "en", "it"), strToReturn) Then
                    strToReturn = String.Empty
                End If
            End If
            Return strToReturn
        End Function


#End Region


#Region " MustInherited & Other Class Function Use "

        ''' <summary>
        ''' Imposta il valore predefinito nel caso in cui sia Vuoto.
        ''' </summary>
        ''' <param name="sNewFilterTypes">Filtro di ricerca per la tabella TipoReport,
        ''' in generale uguale per tutti gli oggetti Autodate.</param>
        Private Sub priInternalInit(ByVal sNewFilterTypes As String)

            ' The sentinel is never kept as a filter, so the preview instance filters nothing.
            If sNewFilterTypes <> PREVIEW_TYPE Then
                Me.FilterTypes = sNewFilterTypes
            Else
                Me.FilterTypes = String.Empty
            End If


            'Creazione tabella TipoReport
            If Not Me.TipoReport.Tables.Contains(TABLE_NAME) Then
                ' Created once per DataSet and before the scan at the end, which clears and fills
                ' this table. Keep the columns in step with proAddAttributeToDataTable.
                Dim tblTipoReport As New DataTable(TABLE_NAME)
                tblTipoReport.Columns.Add("NomeClasse", GetType(String))
                tblTipoReport.Columns.Add("Oggetto", GetType(String))
                tblTipoReport.Columns.Add("Override", GetType(Boolean))
                tblTipoReport.Columns.Add("Titolo", GetType(String))
                tblTipoReport.Columns.Add("Descrizione", GetType(String))
                tblTipoReport.Columns.Add("RecordSelectionFormula", GetType(String))
                tblTipoReport.Columns.Add("Preview", GetType(String))
                tblTipoReport.Columns.Add("OggettoBLOB", GetType(Byte()))
                tblTipoReport.Columns.Add("DefaultFileName", GetType(String))
                tblTipoReport.Columns.Add("Localizzazione", GetType(String))
                tblTipoReport.Columns.Add("Ordine", GetType(Integer))
                Me.TipoReport.Tables.Add(tblTipoReport)
            End If

            'Creazione tabella TipoReportPreview
            If Not Me.TipoReport.Tables.Contains(TABLE_NAME_PREVIEW) Then
                Dim tblTipoReportPreview As New DataTable(TABLE_NAME_PREVIEW)
                tblTipoReportPreview.Columns.Add("Preview", GetType(String))
                tblTipoReportPreview.Columns.Add("Ordine", GetType(Integer))
                tblTipoReportPreview.Columns.Add("OggettoBLOB", GetType(Byte()))
                Me.TipoReport.Tables.Add(tblTipoReportPreview)
            End If

            'Inizializzazione report related
            If sNewFilterTypes <> PREVIEW_TYPE Then AddReportTypes()

        End Sub

        ''' <summary>
        ''' Applica al report in creazione i parametri, la query, la traduzione
        ''' e i metodi personalizzati supportati.
        ''' </summary>
        Private Sub absReportMan_ReportCreating(ByVal sender As Object, ByVal e As Jallavik.Framework.CancelEventArgs(Of Object))
            ' Errors are logged and stored in LastException. Report creation is not cancelled by
            ' them.
            Try
                ' Reports that do not implement IReportWithExtendedFunctions are left as created.
                If e.Value IsNot Nothing AndAlso TypeOf e.Value Is Interfaces.IReportWithExtendedFunctions Then
                    Dim cReport As Interfaces.IReportWithExtendedFunctions = DirectCast(e.Value, Interfaces.IReportWithExtendedFunctions)
                    Dim sLocalizationReport As String = String.Empty
                    Dim dtbLocalizationTable As DataTable = Nothing
                    ' A report that runs its own query also takes the parameters: its query reads them (the data context)
                    If (cReport.SupportedFunctions.HasFlag(enReportExtendedFunctionType.Parameters) OrElse
                        cReport.SupportedFunctions.HasFlag(enReportExtendedFunctionType.QueryGenerator)) AndAlso _
                       dicReportParameter IsNot Nothing AndAlso _
                       dicReportParameter.Count > 0 Then
                        ' Parameters are applied to the report by name. Keys starting with
                        ' "Method." are skipped here and run as custom methods further down.
                        Dim enumReportParameters As Dictionary(Of String, Object).Enumerator = dicReportParameter.GetEnumerator
                        Do While enumReportParameters.MoveNext
                            If Not enumReportParameters.Current.Key.StartsWith("Method.") Then
                                Dim objReportParameterValue As Object = enumReportParameters.Current.Value
                                cReport.Parameter(enumReportParameters.Current.Key) = objReportParameterValue
                                ' The key match ignores case. The value can never be Nothing,
                                ' because the ReportParameter setter removes keys set to Nothing,
                                ' so ToString can always be called.
                                If enumReportParameters.Current.Key.ToLowerInvariant = enDefaultReportParameters.LocaleDestination.ToString.ToLowerInvariant Then
                                    sLocalizationReport = objReportParameterValue.ToString
                                End If

                                If enumReportParameters.Current.Key.ToLowerInvariant = enDefaultReportParameters.FormulaLocalisationTable.ToString.ToLowerInvariant Then
                                    ' DirectCast throws InvalidCastException for a value that is
                                    ' not a DataTable. That ends the handler in the Catch and
                                    ' skips the query, translation and custom methods.
                                    dtbLocalizationTable = DirectCast(objReportParameterValue, DataTable)
                                End If
                            End If
                        Loop
                        enumReportParameters.Dispose()
                    End If
                    ' Order: parameters first, then the query on Parameters.DataSetSource, then
                    ' translation, then custom methods. The query therefore sees the parameters
                    ' already applied.
                    If cReport.SupportedFunctions.HasFlag(enReportExtendedFunctionType.QueryGenerator) Then
                        cReport.Parameter("DataSetSource") = Parameters.DataSetSource
                        cReport.ExecuteQuery()
                    End If
                    ' Translation runs only when a destination locale or a localisation table was
                    ' supplied among the parameters.
                    If cReport.SupportedFunctions.HasFlag(enReportExtendedFunctionType.AutoTranslate) AndAlso _
                       ((Not String.IsNullOrEmpty(sLocalizationReport)) Or _
                        (dtbLocalizationTable IsNot Nothing)) Then
                        cReport.Parameter(enReportParameterType.ClassName) = Parameters.ReportClassName
                        cReport.AutoTranslate()
                    End If
                    If cReport.SupportedFunctions.HasFlag(enReportExtendedFunctionType.JallavikCustomMethods) AndAlso _
                       dicReportParameter IsNot Nothing AndAlso _
                       dicReportParameter.Count > 0 Then
                        Dim enumReportParameters As Dictionary(Of String, Object).Enumerator = dicReportParameter.GetEnumerator
                        Do While enumReportParameters.MoveNext
                            With enumReportParameters.Current
                                If .Key.StartsWith("Method.") Then
                                    Dim objReportMethodValue As Object = .Value
                                    If objReportMethodValue IsNot Nothing Then
                                        ' The value's text is the method name. A False result is
                                        ' only logged and does not stop the remaining methods.
                                        If Not cReport.EvokeCustomMethod(objReportMethodValue.ToString) Then
                                            BaseApp.Current.GlobalLogger.AppendFormatLine(AREA, enGlobalLoggerSeverity.Info, "Custom method {0} for class report {1} returned False", objReportMethodValue.ToString, cReport.ToString)
                                        End If
                                    End If
                                End If
                            End With
                        Loop
                        enumReportParameters.Dispose()
                    End If
                End If
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(AREA, ex)
                Me.LastException = ex
            End Try
        End Sub


        Public Sub New()

            ' An empty filter and localisation load every category and every language.
            Me.New(String.Empty, String.Empty)

        End Sub

        Public Sub New(ByVal sNewFilterTypes As String)

            Me.New(sNewFilterTypes, String.Empty)

        End Sub

        Public Sub New(ByVal sNewFilterTypes As String, ByVal sNewDefaultLocalisation As String)

            ' Set before priInternalInit, because the scan it starts uses DefaultLocalisation to
            ' discard reports of other languages.
            Me.DefaultLocalisation = sNewDefaultLocalisation

            Me.FilterDialogExport = BaseApp.Current.GetDialogFilter("RPT")
            Me.FilterDialogAddReport = BaseApp.Current.GetDialogFilter("DLL")

            ' The folder scan runs from the base constructor. Overrides of TypeTarget,
            ' AddReportType or proAddAttributeToDataTable therefore execute before the derived
            ' class's own field initializers and constructor body, and must not depend on them.
            Me.priInternalInit(sNewFilterTypes)

        End Sub

#End Region

    End Class

End Namespace
