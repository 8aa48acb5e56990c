Option Explicit On
Imports System.ComponentModel
Imports System.Data.Common
Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Security.Principal
Imports System.Text
Imports System.Windows.Forms
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log.EventDumper
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.Users
Imports Microsoft.Win32

Namespace Jallavik.Framework.Core.Log
    ''' <summary>
    ''' Classe di gestione errori e di comunicazione con l'utente.
    ''' Come leggere:
    ''' - I metodi <c>protected virtual</c> sono "override-ables". Cioè possono essere sovrascritti nelle sottoclassi.
    ''' </summary>
    ''' <remarks>
    ''' All'interno dell'applicazione Framework sono già presenti degli errori inseriti nella tabella <c>EventType</c>. Il codice di questi eventi è:
    ''' 
    ''' - <c>Nel database</c>: compreso tra 101 e 299;
    ''' - <c>Sotto codice</c>: compreso tra 301 e 400. 
    ''' 
    ''' Il codice di questi eventi *non deve essere modificato* nella tabella <c>EventType</c> del database applicativo.
    ''' </remarks>
    Public Class clEvent : Implements IDisposable
        Public Const AREA_INDICATE As String = "Indicate"         ' Controllo già pushato
        Public Const AREA_INDICATE_RTF As String = "Indicate.RTF"         ' Controllo già pushato
        Public Const AREA_INDICATE_HTML As String = "Indicate.HTML"         ' Controllo già pushato
        Public Const AREA_EVENT As String = "Event"
        ''' <summary>
        ''' Area that receives the displayed prompt text of each shown event.
        ''' </summary>
        Public Const PROMPTS As String = "Prompts"
        Private sDSFormatMask As String


        ' Id degli errori di upload relativi alla versione richiesta in upload
        Private lsPatchID As List(Of Integer)

        ''' <summary>
        ''' Collezione di Eventi sollevabili dalla classe
        ''' </summary>
        ''' <remarks>
        ''' E' l'unica parte standard, che deve essere utilizzata per aggiungere/rimuovere eventi agli oggetti dischiarati con <c>WithEvents</c> nel codice. Es:
        ''' <code>
        ''' Private WithEvents _myObject As clMyObject
        ''' Public Overrides Event _myObj_MyEvent(Sender As Object, e As MyEventArgs)
        ''' 
        ''' Private Sub _myObject_MyEvent(Sender As Object, e As MyEventArgs) Handles _myObject.MyEvent
        '''   RaiseEvent _myObj_MyEvent(Me, e)
        ''' End Sub
        ''' </code>
        ''' </remarks>
        Private cEvents As EventHandlerList           ' Collezione degli eventi
        ''' <summary>
        ''' Typed as Object, so the calls on Events below bind late against EventHandlerList. The
        ''' list is created on first access.
        ''' </summary>
        Protected ReadOnly Property Events As Object
            Get
                ' Creo la collezione.
                If cEvents Is Nothing Then cEvents = New EventHandlerList
                Return cEvents
            End Get
        End Property

        ''' <summary>
        ''' Permette a chi sottoscrive l'evento <c>ExceptionAppendDetail</c> di aggiungere dettagli alla descrizione dell'eccezione.
        ''' </summary>
        Protected Friend Function OnExceptionAppendDetail(ByVal exCurrentException As Exception, ByVal sbDetails As StringBuilder) As String
            Dim sReturn As String = String.Empty

            Try
                ' Checking cEvents first avoids creating the handler list only to find it empty.
                ' Exceptions thrown by handlers are swallowed and give an empty result.
                If (cEvents IsNot Nothing) AndAlso (Events("ExceptionAppendDetail") IsNot Nothing) Then
                    Dim e As ExceptionAppendDetailsEventArgs = If(sbDetails Is Nothing, New ExceptionAppendDetailsEventArgs(exCurrentException), New ExceptionAppendDetailsEventArgs(exCurrentException, sbDetails))
                    RaiseEvent ExceptionAppendDetail(Me, e)
                    sReturn = e.Details.ToString
                End If

            Catch ex As Exception
                sReturn = String.Empty
            End Try

            Return sReturn
        End Function

        Public Custom Event ExceptionAppendDetail As ExceptionAppendDetailsEventHandler(Of ExceptionAppendDetailsEventArgs)
            AddHandler(ByVal value As ExceptionAppendDetailsEventHandler(Of ExceptionAppendDetailsEventArgs))
                Dim deleCurrent As ExceptionAppendDetailsEventHandler(Of ExceptionAppendDetailsEventArgs) = CType(Events("ExceptionAppendDetail"), ExceptionAppendDetailsEventHandler(Of ExceptionAppendDetailsEventArgs))
                If deleCurrent Is Nothing Then
                    Events.[AddHandler]("ExceptionAppendDetail", value)
                Else
                    ' Handlers are chained into one multicast delegate stored under the key, so
                    ' RaiseEvent invokes them in subscription order with the same arguments.
                    Events("ExceptionAppendDetail") = CType([Delegate].Combine(deleCurrent, value), ExceptionAppendDetailsEventHandler(Of ExceptionAppendDetailsEventArgs))
                End If
            End AddHandler

            RemoveHandler(ByVal value As ExceptionAppendDetailsEventHandler(Of ExceptionAppendDetailsEventArgs))
                Dim deleCurrent As ExceptionAppendDetailsEventHandler(Of ExceptionAppendDetailsEventArgs) = CType(Events("ExceptionAppendDetail"), ExceptionAppendDetailsEventHandler(Of ExceptionAppendDetailsEventArgs))
                If deleCurrent Is Nothing Then
                    Events.[RemoveHandler]("ExceptionAppendDetail", value)
                Else
                    ' Removing the last handler stores Nothing under the key, which reads back as
                    ' no subscriber.
                    Events("ExceptionAppendDetail") = CType([Delegate].Remove(deleCurrent, value), ExceptionAppendDetailsEventHandler(Of ExceptionAppendDetailsEventArgs))
                End If
            End RemoveHandler

            RaiseEvent(ByVal sender As Object, ByVal e As ExceptionAppendDetailsEventArgs)
                Dim deleCurrent As ExceptionAppendDetailsEventHandler(Of ExceptionAppendDetailsEventArgs) = CType(Events("ExceptionAppendDetail"), ExceptionAppendDetailsEventHandler(Of ExceptionAppendDetailsEventArgs))
                If deleCurrent IsNot Nothing Then deleCurrent.Invoke(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Ultimo errore generato.
        ''' </summary>
        Public LastError As strOneError             ' Errore corrente

        Private boAdvMsgBox As Boolean
        Private frmOwner As Form
        Private dicFrm As Dictionary(Of Integer, frmMsgBox)
        ''' <summary>
        ''' Keys appear in prompts as %{Key} for plain text or #{Key} for a link.
        ''' </summary>
        Private dicConstants As Dictionary(Of String, String)


        ''' <summary>
        ''' Lista dei collegamenti presenti nel prompt.
        ''' </summary>
        Private lisLinkPara As List(Of LinkLabel.Link)

        ''' <summary>
        ''' Within this class it only stops proErrSave from writing to the database.
        ''' </summary>
        Private boSilentMode As Boolean
        ''' <summary>
        ''' quando <c>True</c> allora sia la libreria che l'applicazione dovranno gestire la modalità <i>Silenziosa</i>. Quindi :
        ''' 
        ''' - tentare di NON visualizzare alcuna MsgBox sullo schermo;
        ''' - salvare all'interno dei Log ogni errore verificatosi in modo da poter essere notificato via <i>mail</i>.
        ''' </summary>
        Public Property SilentMode As Boolean
            Get
                Return boSilentMode
            End Get
            Set(value As Boolean)
                If value = boSilentMode Then Exit Property
                boSilentMode = value
                BaseApp.Current.GlobalLogger.AppendFormatLine(AREA_EVENT, enGlobalLoggerSeverity.DBGInfo, "SilentMode changed to: {0}", CStr(value))
            End Set
        End Property


        Private boUseFrameworkUsers As Boolean
        ''' <summary>
        ''' Quando <c>True</c>, gli utenti sono gestiti dalla libreria.
        ''' </summary>
        Public Property UseFrameworkUsers() As Boolean
            Get
                Return boUseFrameworkUsers
            End Get
            Set(value As Boolean)
                If boUseFrameworkUsers = value Then Exit Property

                boUseFrameworkUsers = value
                ' Registration refuses duplicates, so switching back and forth does not add the
                ' user dumpers twice.
                If boUseFrameworkUsers Then
                    ' Users incapsulati nei Framework: allora devo include gli EventDumper necessari
                    RegisterEventDumperExtensionType(GetType(clUtenteEventDumperExtension))
                    RegisterEventDumperExtensionType(GetType(clUtenteConfigEventDumperExtension))
                Else
                    UnRegisterEventDumperExtensionType(GetType(clUtenteEventDumperExtension))
                    UnRegisterEventDumperExtensionType(GetType(clUtenteConfigEventDumperExtension))
                End If
            End Set
        End Property

        ''' <summary>
        ''' Ricavato dalla proprietà <c><![CDATA[WebBrowser.ProductName]]></c>. Possiamo ottenerla lanciando uno dei comandi:
        ''' 
        ''' - <c><![CDATA[pBase.Generate(clEvent.AREA_EVENT, enGlobalLoggerSeverity.DBGInfo, "Proprietà sw: {0} - {1}", _lastError.NETProductName, _lastError.NETProductVersion)]]></c>
        ''' - <c><![CDATA[pBase.Exceptions.NETProductName]]></c>
        ''' 
        ''' Quest'ultima dovrebbe essere preferita, per ragioni di efficienza.
        ''' </summary>
        Private sNETProductName, sNETProductVersion As String
        ''' <summary>
        ''' Nothing means not read yet.
        ''' </summary>
        Private vIEVersion As Version

        Private sVCProductVersion As String
        Private sCRProductVersion As String
        Private iCRPrintJobLimit As Integer

        ''' <summary>
        ''' Set in the constructor; the exit event reports the session length from it.
        ''' </summary>
        Private dtStartSessionDate As Date
        Public ReadOnly Property StartSessionDate As Date
            Get
                Return dtStartSessionDate
            End Get
        End Property


        Public Property NETProductName As String
            Get
                ' Read lazily from a WebBrowser control. Off an STA thread nothing is read, the
                ' value stays empty, and every get tries again.
                If String.IsNullOrEmpty(sNETProductName) Then priInitWebBrowserProperties()
                Return sNETProductName
            End Get
            Set(value As String)
                sNETProductName = value
            End Set
        End Property

        Public Property NETProductVersion As String
            Get
                If String.IsNullOrEmpty(sNETProductVersion) Then priInitWebBrowserProperties()
                Return sNETProductVersion
            End Get
            Set(value As String)
                sNETProductVersion = value
            End Set
        End Property

        Public Property IEVersion As Version
            Get
                If vIEVersion Is Nothing Then priInitWebBrowserProperties()
                Return vIEVersion
            End Get
            Set(value As Version)
                vIEVersion = value
            End Set
        End Property

        ''' <summary>
        ''' Restituisce la versione di installazione della Redistributable di Visual C++ (recuperata dal registro di sistema).
        ''' </summary>
        Public Property VCProductVersion As String
            Get
                If String.IsNullOrEmpty(sVCProductVersion) Then
                    ' Recupero la versione di installazione e la restituisce
                    ' Es.: "9.0.40780"
                    ' Oppure '<not found>', se non trovata versione minima, non presente
                    ' Possibile exception nella chiamata, in corrispondenza di altre release .NET Framework
                    Try
                        Dim space As Object
                        Dim key64bit As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\VisualStudio\14.0\VC\Runtimes\X64"
                        Dim key32bit As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\VisualStudio\14.0\VC\Runtimes\X86"

                        ' Registry.GetValue returns Nothing when the key is missing, which leaves
                        ' the field empty so the registry is read again on the next get. A missing
                        ' value caches '<not found>'. A failure also leaves the field empty.
                        space = Registry.GetValue(If(Environment.Is64BitProcess, key64bit, key32bit), "Version", "<not found>")
                        If space IsNot Nothing Then
                            sVCProductVersion = space.ToString
                        End If
                    Catch ex As Exception
                        sVCProductVersion = String.Empty
                    End Try
                End If
                Return sVCProductVersion
            End Get
            Protected Set(value As String)
                sVCProductVersion = value
            End Set
        End Property



        ''' <summary>
        ''' Restituisce la versione di installazione della Redistributable di Crystal Reports.
        ''' </summary>
        Public Property CRProductVersion As String
            Get
                If String.IsNullOrEmpty(sCRProductVersion) Then
                    ' Recupero la versione di installazione e la restituisce
                    ' Possibile exception nella chiamata, in corrispondenza di altre release .NET Framework
                    Try
                        Dim space As Object
                        Dim key64bit As String = "HKEY_LOCAL_MACHINE\SOFTWARE\SAP BusinessObjects\Crystal Reports for .NET Framework 4.0\Crystal Reports"
                        Dim key32bit As String = "HKEY_LOCAL_MACHINE\SOFTWARE\SAP BusinessObjects\Crystal Reports for .NET Framework 4.0\Crystal Reports"
                        ' The key path is the same for both bitnesses; only the value name depends
                        ' on the process.
                        Dim valFound As String = If(Environment.Is64BitProcess, "CRRuntime64Version", "CRRuntime32Version")

                        ' Same caching as VCProductVersion: a missing key is retried on the next
                        ' get, and a missing value caches '<not found>'.
                        space = Registry.GetValue(If(Environment.Is64BitProcess, key64bit, key32bit), valFound, "<not found>")
                        If space IsNot Nothing Then
                            sCRProductVersion = space.ToString
                        End If
                    Catch ex As Exception
                        sCRProductVersion = String.Empty
                    End Try
                End If
                Return sCRProductVersion
            End Get
            Protected Set(value As String)
                sCRProductVersion = value
            End Set
        End Property

        ''' <summary>
        ''' Restituisce il limite di stampa(<c>> 0</c>) delle Stampe Crystal gestite con Server di Stampa.
        ''' </summary>
        ''' <returns>Restituisce un numero positivo che esprime il numero di copie stampate contemporaneamente. Oppure 
        ''' <c>0</c> se il valore non è presente (o non è stato possibile determinarlo).</returns>
        ''' <example>
        ''' <code>
        ''' Dim myEvent As Jallavik.Framework.Core.Log.clEvent = Jallavik.Framework.App.BaseApp.Current.BaseApp.Exceptions
        ''' Dim myResult As Integer = 0
        ''' 
        ''' myResult = myEvent.CRPrintJobLimit
        ''' </code>
        ''' </example>
        Public Property CRPrintJobLimit As Integer
            Get
                ' Integer.MinValue from the constructor means not read yet. After the first read
                ' the value is never negative, so the registry is read only once. A missing key, a
                ' non-numeric or negative value, or a failure all end as 0.
                If iCRPrintJobLimit < 0 Then
                    ' Recupero la versione di installazione e la restituisce
                    ' Possibile exception nella chiamata, in corrispondenza di altre release .NET Framework
                    Try
                        Dim space As Object
                        Dim key64bit As String = "HKEY_LOCAL_MACHINE\SOFTWARE\SAP BusinessObjects\Crystal Reports for .NET Framework 4.0\Report Application Server\InprocServer"
                        Dim key32bit As String = "HKEY_LOCAL_MACHINE\SOFTWARE\SAP BusinessObjects\Crystal Reports for .NET Framework 4.0\Report Application Server\InprocServer"
                        Dim valFound As String = "PrintJobLimit"

                        space = Registry.GetValue(If(Environment.Is64BitProcess, key64bit, key32bit), valFound, 0)
                        If (space IsNot Nothing) AndAlso IsNumeric(space) Then
                            iCRPrintJobLimit = CInt(space)
                        End If

                    Catch ex As Exception
                        iCRPrintJobLimit = 0
                    Finally
                        If iCRPrintJobLimit < 0 Then iCRPrintJobLimit = 0
                    End Try
                End If
                Return iCRPrintJobLimit
            End Get
            Protected Set(value As Integer)
                iCRPrintJobLimit = value
            End Set
        End Property


        ''' <summary>
        ''' Numero di errori generati dal software
        ''' </summary>
        Private iCounterGenerated As Integer
        Public Property CounterGenerated() As Integer
            Get
                Return iCounterGenerated
            End Get
            Protected Set(value As Integer)
                iCounterGenerated = value
            End Set
        End Property

        ''' <summary>
        ''' Numero di errori <i>salvati</i> sul database.
        ''' </summary>
        Private iCounterSaved As Integer
        Public Property CounterSaved() As Integer
            Get
                Return iCounterSaved
            End Get
            Protected Set(value As Integer)
                iCounterSaved = value
            End Set
        End Property

        ''' <summary>
        ''' Numero di errori <i>mostrati</i> all'utente.
        ''' </summary>
        Private iCounterDisplayed As Integer
        Public Property CounterDisplayed() As Integer
            Get
                Return iCounterDisplayed
            End Get
            Protected Set(value As Integer)
                iCounterDisplayed = value
            End Set
        End Property

        ''' <summary>
        ''' Numero di eccezioni <i>gestite</i> che si sono verificate.
        ''' </summary>
        Private iCounterExHandled As Integer
        Public Property CounterExHandled() As Integer
            Get
                Return iCounterExHandled
            End Get
            Protected Set(value As Integer)
                iCounterExHandled = value
            End Set
        End Property

        ''' <summary>
        ''' Numero di eccezioni <i>non gestite</i> che si sono verificate.
        ''' </summary>
        Private iCounterExUnHandled As Integer
        Public Property CounterExUnHandled() As Integer
            Get
                Return iCounterExUnHandled
            End Get
            Protected Set(value As Integer)
                iCounterExUnHandled = value
            End Set
        End Property

        ''' <summary>
        ''' Numero di de errori di sicurezza che si sono verificati.
        ''' </summary>
        Private iCounterAccessErrors As Integer
        Public Property CounterAccessErrors() As Integer
            Get
                Return iCounterAccessErrors
            End Get
            Protected Set(value As Integer)
                iCounterAccessErrors = value
            End Set
        End Property


        ''' <summary>
        ''' Numero di dump creati.
        ''' </summary>
        Private iCounterDumps As Integer
        Public Property CounterDumps() As Integer
            Get
                Return iCounterDumps
            End Get
            Friend Set(value As Integer)
                iCounterDumps = value
            End Set
        End Property


        ''' <summary>
        ''' Nothing until the first registration; Dispose sets it back to Nothing.
        ''' </summary>
        Private lisEventDumperExtensionsTypes As List(Of Type)
        Friend ReadOnly Property EventDumperExtensionsTypes As List(Of Type)
            Get
                Return lisEventDumperExtensionsTypes
            End Get
        End Property


#Region "Public API"
        Public Function Generate(ByVal iID As Integer, ByVal ParamArray sPara As String()) As Boolean
            Dim boReturn As Boolean = False
            Try
                ' proErrException, reached for IDs 1 and 2, needs LastError.LastException after
                ' this reset. The exception overload of Generate sets DoNotResetException and
                ' LastException before calling here.
                LastError.Reset()
                LastError.IDRif = iID
                LastError.Para = sPara

                ' Order matters. The body is formatted first with links on, which rebuilds
                ' LinkPara. The title is formatted second with links off, so LinkPara keeps only
                ' the body's links. DS fills the five-slot mask built in the constructor. Saving
                ' runs before logging, so a failed save's '*' title marker reaches the log.
                If proErrFind(iID) Then
                    ' Mostro un testo più comprensibile per l'utente
                    LastError.DisplayedPrompt = proErrFormat(LastError.OriginalPrompt)

                    ' Anche il Titolo può contenere riferimenti a VariabiliLocali/Parametri
                    LastError.TitlePrompt = proErrFormat(LastError.TitlePrompt, False)

                    ' Mascheramento descrizione evento per salvataggio e visualizzazione
                    LastError.DS = String.Format(sDSFormatMask, LastError.TitleWIN, LastError.TitlePrompt, LastError.WinStyle.ToString, LastError.Severity.ToString, LastError.DisplayedPrompt)


                    ' Salvo il nuovo errore nel Database e/o in uno Stream
                    proErrSave()

                    ' Salvo l'evento in Log
                    proErrLog()

                    boReturn = True
                End If

            Catch ex As Exception
                ' Any failure returns False; nothing is rethrown to the caller.
                boReturn = False
            End Try
            Return boReturn
        End Function

        ''' <summary>
        ''' Genera gli errori necessari a seguito di una richiesta di autorizzazione da parte di un utente.
        ''' </summary>
        ''' <param name="iID"></param>
        ''' <param name="cAutRichiesta"></param>
        ''' <param name="sPara"></param>
        ''' <returns></returns>
        ''' <remarks>Questa versione fornita per ragioni di retro-compatibilità.</remarks>
        Public Function Generate(ByVal iID As Integer, ByVal cAutRichiesta As clAutorizzazioneUtente, ByVal ParamArray sPara As String()) As Boolean
            Dim dele As deleEventAuthorizationRequired = Nothing
            Return Generate(iID, cAutRichiesta, dele, sPara)
        End Function


        ''' <summary>
        ''' Genera gli errori necessari a seguito di una richiesta di autorizzazione da parte di un utente.
        ''' </summary>
        ''' <param name="iID"></param>
        ''' <param name="cAutRichiesta"></param>
        ''' <param name="deleRequest"></param>
        ''' <param name="sPara"></param>
        ''' <returns></returns>
        ''' <remarks>Questa versione è da favorire.</remarks>
        Public Function Generate(ByVal iID As Integer, ByVal cAutRichiesta As clAutorizzazioneUtente, deleRequest As deleEventAuthorizationRequired, ByVal ParamArray sPara As String()) As Boolean
            Dim boGen As Boolean
            Dim i As Integer

            ' Aggiungo la stringa che contiene gli informazioni sull'autorizzazione richiesta.
            If cAutRichiesta IsNot Nothing Then
                ' The authorization text becomes the last parameter. With n parameters, ReDim
                ' Preserve grows the array to n+1 entries and the text is %(n+1) or #(n+1) in the
                ' prompt. sPara must not be Nothing; an omitted ParamArray arrives as an empty
                ' array.
                i = sPara.Length
                ReDim Preserve sPara(i)
                sPara(i) = cAutRichiesta.ToString
            End If

            boGen = Generate(iID, sPara)
            ' Only a found event gets the authorization attached and counts as an access error.
            If boGen And (cAutRichiesta IsNot Nothing) Then
                ' Aggiorno le informazioni relative alla richiesta
                LastError.SecurityAuthorization = cAutRichiesta

                ' The authorization text was appended as the last parameter, and constant links
                ' are created after numbered ones, so the code looks for the authorization's link
                ' at the end of LinkPara.
                If (LinkPara IsNot Nothing) AndAlso LinkPara.Count > 0 Then
                    ' Il link nel prompt, relativo all'autorizzazione richiesta, è l'ultimo generato.
                    i = LinkPara.Count - 1
                    Dim lnkRichiesta As LinkLabel.Link = LinkPara(i)
                    ' The last link is taken as the authorization's. If it is a constant link, the
                    ' prompt follows the 'authorization, then link' convention: the link just
                    ' before it gets the authorization, and the constant link carries the request
                    ' delegate, enabled only when one was passed. A multi-line text has one link
                    ' per line, so only its last line's link receives this data.
                    If lnkRichiesta.Name.StartsWith("linkConstant") Then
                        ' Il Link dell'autorizzazione è preceduto dal LinkData.
                        ' Devo aggiungere qui anche quella.
                        If i > 0 Then LinkPara(i - 1).LinkData = cAutRichiesta
                        lnkRichiesta.LinkData = deleRequest
                        lnkRichiesta.Enabled = Not (deleRequest Is Nothing)
                    Else
                        ' Escluso il caso che sia preceduto da una "linkCostant..."
                        lnkRichiesta.LinkData = cAutRichiesta
                        lnkRichiesta.Enabled = True
                    End If
                End If
                CounterAccessErrors += 1
            End If
            Return boGen
        End Function

        Public Function Generate(ByVal iID As Integer, exRef As Exception, ByVal ParamArray sPara As String()) As Boolean
            Dim i As Integer
            Dim sbDetails As StringBuilder

            If exRef IsNot Nothing Then
                ' Aggiungo alle stringhe anche quella che contiene la descrizione
                ' dei particolari dell'eccezione.
                i = sPara.Length
                ' The exception details are added as one extra, last parameter: the message, a
                ' blank line, any text from ExceptionAppendDetail handlers, then the type and the
                ' stack trace. With two caller parameters the details become %3.
                sbDetails = New StringBuilder(1024)
                ReDim Preserve sPara(i)

                sbDetails.AppendLine(exRef.Message)
                sbDetails.AppendLine()

                ' Opportunità di aggiunger a questo punto informazioni all'errore
                OnExceptionAppendDetail(exRef, sbDetails)

                ' Common statistic info
                sbDetails.AppendFormat("Type: {0}", exRef.GetType.ToString)
                ' Only what is in sbDetails reaches the prompt; the string returned by
                ' OnExceptionAppendDetail is discarded.
                sbDetails.AppendLine()
                sbDetails.AppendLine("Stack: ")
                sbDetails.AppendLine(exRef.StackTrace)

                sPara(i) = sbDetails.ToString

                ' IDs up to 100, which include the fixed IDs 1 and 2 used by the short overloads
                ' and by the unhandled-exception path, count as unhandled. Table events from 101
                ' up count as handled.
                If iID <= 100 Then
                    CounterExUnHandled += 1
                Else
                    CounterExHandled += 1
                End If

                ' Aggiorno le informazioni dettagliate
                LastError.DoNotResetException = True
                LastError.LastException = exRef
                LastError.DebugInfo = exRef.StackTrace
            End If

            Return Generate(iID, sPara)
        End Function

        Public Function Generate(ByRef exRef As Exception) As Boolean
            ' ID 1 gives the fatal style with no extra buttons and counts as an unhandled
            ' exception.
            Return Generate(1, exRef)
        End Function

        Public Function Generate(ByVal sPrompt As String, ByRef exRef As Exception) As Boolean
            ' The prompt becomes %1 and the exception details %2, shown with a blank line between
            ' them.
            Return Generate(1, exRef, sPrompt)
        End Function

        ''' <summary>
        ''' Genera un Errore per segnalare la fase di chiusura applicazione. 
        ''' La creazione di questo errore permette di segnalare nei <u>Logs</u> dati quali:
        '''
        ''' - Identificazione Utente e Computer della chiusura;
        ''' - Tempo di sessione e CounterErrors.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>Questo evento non viene segnalato durante la procedura di chiusura ma solo durante
        '''          le fasi <i>operative</i> dell'Applicazione.</remarks>
        Public Function GenerateExitMessage() As Boolean
            ' ID 0 is the internal exit event: it is saved and logged, but Display never shows it.
            Return Generate(0)
        End Function

        Public Function Display() As enMsgBoxResult
            ' None means no preset answer, so the box is shown.
            Return Display(enMsgBoxResult.None)
        End Function

        ''' <summary>
        ''' Mostra in videata l'errore appena generato.
        ''' </summary>
        ''' <returns></returns>
        Public Function Display(ByVal iButtonToPress As enMsgBoxResult) As enMsgBoxResult
            Dim boIsSplashClosed As Boolean

            Try
                ' Internal events are never shown. Exit Try still runs the Finally block, so
                ' ButtonPressed takes the given value and CounterDisplayed grows even when no box
                ' appears.
                If LastError.IsInternal Then Exit Try

                ' Chiudo una eventuale SplashScreen
                UI.SplashScreen.SplashScreen.CloseForm(True)

                ' Prima registro il Prompt nell'Sript generale dell'applicazione
                boIsSplashClosed = proErrLog(AREA_INDICATE)
                proErrLog(PROMPTS)

                ' When the caller supplies a button, no box is shown. The prompt is still logged
                ' and that button is recorded as if pressed.
                If iButtonToPress = enMsgBoxResult.None Then
                    iButtonToPress = proMsgBox(LastError.DisplayedPrompt, LastError.WinStyle, LastError.IDRif.ToString & " - " & LastError.TitleWIN, LastError.TitlePrompt)
                End If

                If boIsSplashClosed Then BaseApp.Current.GlobalLogger.Clear(AREA_INDICATE)

            Catch ex As Exception

            Finally
                ' Marking the event internal after showing it means a second Display call on the
                ' same event shows nothing until Generate loads a new one.
                LastError.IsInternal = True
                LastError.ButtonPressed = iButtonToPress

                ' Registro la visualizzazione
                CounterDisplayed += 1
            End Try
            Return iButtonToPress
        End Function

        ''' <summary>
        ''' Sovraccarico per garantire l'utilizzo del codice in modo asincrono. Oltre a mostare il prompt, segnala a chi ha
        ''' generato l'errore quale è stato il bottone premuto, in modalita <i>asincrona</i>.
        ''' </summary>
        ''' <param name="dele">Istanzia di un delegate da richiamare al termine del processo</param>
        ''' <returns>SOLO in caso di utilizzo Async, sarà <c>Ok</c></returns>
        ''' <remarks>
        ''' Per tenere aggiornato il controllo e permetterne il riutilizzo dopo un DoEvent, pusho il riferimento al controllo prima di effettuare il Dispose().
        ''' </remarks>
        Public Function Display(ByVal dele As deleEventDisplayAsyncronous) As enMsgBoxResult
            Dim boIsSplashClosed As Boolean
            ' No is returned when the event is internal or something fails before the box is
            ' shown.
            Dim iRisp As enMsgBoxResult = enMsgBoxResult.No     ' Valore di default se il ciclo non si esegue

            Try
                If LastError.IsInternal Then Exit Try

                ' Chiudo una eventuale SplashScreen
                UI.SplashScreen.SplashScreen.CloseForm(True)

                ' Prima registro il Prompt nell'Sript generale dell'applicazione
                boIsSplashClosed = proErrLog(AREA_INDICATE)
                proErrLog(PROMPTS)

                ' With a delegate, proMsgBox shows the box without blocking and returns Ok at
                ' once; the pressed button reaches dele later.
                iRisp = proMsgBox(LastError.DisplayedPrompt, LastError.WinStyle, LastError.IDRif.ToString & " - " & LastError.TitleWIN, LastError.TitlePrompt, dele)

                If boIsSplashClosed Then BaseApp.Current.GlobalLogger.Clear(AREA_INDICATE)

            Catch ex As Exception

            Finally
                LastError.IsInternal = True
                LastError.ButtonPressed = iRisp

                ' Registro la visualizzazione
                CounterDisplayed += 1
            End Try
            Return iRisp
        End Function

        ''' <summary>
        ''' Sovraccarico per garantire l'utilizzo del codice in modo asincrono. Oltre a mostare il prompt, segnala a chi ha
        ''' generato l'errore quale è stato il bottone premuto, in modalita <i>asincrona</i>.
        ''' </summary>
        Public Function DisplayAsync() As Task(Of enMsgBoxResult)
            Return DisplayAsync(CType(Nothing, deleEventDisplayAsyncronous))
        End Function

        ''' <summary>
        ''' Sovraccarico per garantire l'utilizzo del codice in modo asincrono. Oltre a mostare il prompt, segnala a chi ha
        ''' generato l'errore quale è stato il bottone premuto, in modalita <i>asincrona</i>.
        ''' </summary>
        Public Async Function DisplayAsync(ByVal dele As deleEventDisplayAsyncronous) As Task(Of enMsgBoxResult)
            Dim boIsSplashClosed As Boolean
            ' None is returned when nothing was shown: for internal events, when a box for the
            ' same ID is already open, or after a failure.
            Dim iRisp As enMsgBoxResult = enMsgBoxResult.None     ' Valore di default se il ciclo non si esegue
            Dim frm As frmMsgBox = Nothing

            Try
                If LastError.IsInternal Then Exit Try

                ' Chiudo una eventuale SplashScreen
                UI.SplashScreen.SplashScreen.CloseForm(True)

                ' Prima registro il Prompt nell'Sript generale dell'applicazione
                If Not LastError.IsInternal Then proErrLog(PROMPTS)
                ' Only one asynchronous box per event ID can be open. While FormList holds a form
                ' for this ID, nothing is shown. The Finally block still marks the event as
                ' displayed and returns None, and the Indicate area is left as it is.
                If FormList(LastError.IDRif) IsNot Nothing Then Exit Try
                boIsSplashClosed = proErrLog(AREA_INDICATE)


                ' Modalità asincrona OBBLIGATORIO UI (per come è il codice)
                frm = New frmMsgBox

                ' Async code
                ' http://stackoverflow.com/questions/28760908/asynchronous-programming-why-use-tcs-rather-than-awaiting-a-task

                Dim tcs As TaskCompletionSource(Of enMsgBoxResult) = New TaskCompletionSource(Of enMsgBoxResult)(TaskCreationOptions.RunContinuationsAsynchronously)
                Dim deleFin As deleEventDisplayAsyncronous = Sub(ByVal iIDRif As Integer, iRis As enMsgBoxResult)
                                                                 ' Codifico la classe in modo da memorizzare, per ID, il valore del bottone premuto nel MsgBox
                                                                 BaseApp.Current.GlobalLogger.AppendLine(AREA_EVENT, String.Format("Event ID: {0}; button pressed: {1}", iIDRif, iRis.ToString))

                                                                 If dele IsNot Nothing Then dele(iIDRif, iRis)

                                                                 ' This delegate and the FormClosed handler below
                                                                 ' complete the same task. TrySetResult lets
                                                                 ' whichever runs first set the result and turns the
                                                                 ' second call into a no-op, so a button press
                                                                 ' followed by the close does not throw.
                                                                 tcs.TrySetResult(iRis)
                                                             End Sub

                ' Memorizzo il form
                FormList(LastError.IDRif) = frm

                ' Muovo il codice del delegate in modo da garantire l'accesso alle cariabili locali
                ' IDRif, LastError.TitlePrompt, LastError.DisplayedPrompt
                proInitMsgBox(frm, LastError.DisplayedPrompt, LastError.WinStyle, LastError.IDRif.ToString & " - " & LastError.TitleWIN, LastError.TitlePrompt, deleFin)

                AddHandler frm.FormClosed, Sub(sender As Object, e As FormClosedEventArgs)
                                               If sender Is Nothing Then Exit Sub
                                               If Not (TypeOf sender Is Form) Then Exit Sub
                                               Dim frmClosed As Form = CType(sender, Form)
                                               ' The form's DialogResult is cast straight to
                                               ' enMsgBoxResult, so the two enumerations must share
                                               ' numeric values.
                                               tcs.TrySetResult(CType(frmClosed.DialogResult, enMsgBoxResult))
                                           End Sub

                ' Compare l'MsgBox
                If Not frm.Visible Then
                    If OwnerForm IsNot Nothing Then
                        ' Show runs through ThreadSafeCalls on the owner's thread, with the owner
                        ' as parent when one is set.
                        BaseApp.Current.ThreadSafeCalls.InvokeSafeMethod1(OwnerForm, frm, "Show", New Object() {OwnerForm})
                    Else
                        BaseApp.Current.ThreadSafeCalls.InvokeSafeMethod1(frm, frm, "Show", Nothing)
                    End If
                End If
                ' Non posso qui leggere il DialogResult: BloccherebbeIn attesa.

                iRisp = Await tcs.Task


            Catch ex As Exception

            Finally
                ' The form is disposed only after the awaited result is set, on the continuation
                ' rather than inside one of the form's handlers.
                If frm IsNot Nothing Then frm.Dispose()
                LastError.IsInternal = True
                LastError.ButtonPressed = iRisp


                ' Registro la visualizzazione
                CounterDisplayed += 1

                If boIsSplashClosed Then BaseApp.Current.GlobalLogger.Clear(AREA_INDICATE)
            End Try
            Return iRisp
        End Function


        Public Function ValidateField(ByVal boAssertion As Boolean, ByVal sOggetto As String, ByVal sCampo As String, Optional ByVal iType As enFieldErrorType = enFieldErrorType.NullValue) As String
            Dim sError As String

            sError = String.Empty
            ' A False assertion means the field is valid, and an empty string is returned. A
            ' missing translation also returns an empty string.
            If boAssertion Then
                ' Il messaggio di errore deve essere accodato a quello già presente
                ' nella stringa sError. Quindi solo se l'assegnamento va a buon fine,
                ' il messaggio di errore viene aggiunto a quelli presenti.
                Try
                    Dim sMsg As String

                    If iType = enFieldErrorType.BindFailed Then
                        ' Es: "Il campo 'Valuta.Simbolo' non è correttamente assegnato."
                        sMsg = "Il campo '{0}.{1}' non è correttamente assegnato."

                        ' Do la possibilità di configurare il messaggio mediante
                        ' un prompt localizzato
                        sMsg = BaseApp.GetStringFormat(sMsg, sOggetto, sCampo)
                        sError = sMsg
                    Else
                        ' Cerco il prompt localizzato
                        Dim sKey As String = String.Format("{0}.{1}.{2}", sOggetto, sCampo, CStr(iType)).ToUpper
                        ' The key is the object, the field and the enum's numeric value,
                        ' upper-cased; for example 'VALUTA.SIMBOLO.2' for type value 2. Rows.Find
                        ' needs a primary key on FieldErrorMessage; without one it throws and an
                        ' empty string is returned.
                        If BaseApp.Current.LocaleDataSet.Tables.Contains("FieldErrorMessage") Then
                            ' Cerco la riga con la chiave di ricerca
                            Dim dr As DataRow
                            dr = BaseApp.Current.LocaleDataSet.Tables("FieldErrorMessage").Rows.Find(sKey)

                            If (dr IsNot Nothing) AndAlso (Not dr.IsNull("DS")) Then
                                ' Ho trovato la traduzione
                                sError = dr("DS").ToString
                            Else
                                BaseApp.Current.GlobalLogger.AppendFormatLine(AREA_EVENT, enGlobalLoggerSeverity.DBGInfo, "Required ValidateField key not found: {0}", sKey)
                            End If
                        End If
                    End If

                Catch ex As Exception
                    ' Non ho lasciato scelta...
                End Try
            End If

            Return sError
        End Function

        ''' <summary>
        ''' Verifica se lo script con ID specificato a parametro è stato eseguito.
        ''' </summary>
        ''' <param name="iID"></param>
        ''' <returns><c>True</c> se tutte le patch sin a qui sono state eseguite.</returns>
        Public Overridable Function DBRevisionCheck(iID As Integer) As Boolean
            Dim boReturn As Boolean = True

            Try
                ' The fraVersione check runs only while the database version is below the required
                ' one. Otherwise every script counts as run, and True is returned without a query.
                If BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).Version < BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).VersionRequired Then
                    ' Versione del DB minore di quella richiesta:
                    ' allora controllo se è stata già lanciata dal DB.
                    ' Di questo ho bisogno se l'update genera altri eventi che richiamano questa funzione.

                    ' Creo le estensioni per gestire i parametri durante l'aggiornamento della patch
                    If lsPatchID Is Nothing Then lsPatchID = New List(Of Integer)
                    ' IDs already found are remembered, so repeated checks skip the query. An ID
                    ' not found is queried again, and raises event 354 again, on each call.
                    If lsPatchID.Contains(iID) Then Exit Try

                    Dim connMan As clConnectionManager = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey)
                    Dim cString As String = connMan.MyConnection("DBRevisionCheck").ConnectionString
                    Dim dataTool As DataToolsFactory = DataToolsFactory.Current(connMan.DatabaseType)
                    Using dbConn As DbConnection = dataTool.Activate(Of DbConnection)(cString)

                        ' Apro la connessione sul Database
                        dbConn.Open()

                        Dim sSQL As String = " SELECT COUNT(ID) FROM fraVersione WHERE ID = " & CStr(iID)
                        Using sqlCmd As DbCommand = dataTool.Activate(Of DbCommand)(sSQL, dbConn)
                            ' Any fraVersione row with this ID means the script has run.
                            boReturn = CInt(sqlCmd.ExecuteScalar) > 0
                        End Using

                        ' Chiudo la connessione sul Database
                        If dbConn.State = ConnectionState.Open Then dbConn.Close()
                    End Using
                    If boReturn Then
                        ' Registro che l'ho già lanciata
                        lsPatchID.Add(iID)
                    Else
                        Generate(354)
                    End If
                End If

            Catch ex As Exception
                ' Che cosa può essere andato storto ?
            End Try
            ' A failure anywhere above leaves the initial True.
            Return boReturn
        End Function




        ''' <summary>
        ''' Simile alla  proprietà <see cref="clUtente.CI">clUtente.CI</see> indica chi, e su quale macchina, sta utilizzando
        ''' il sistema software.
        ''' </summary>
        Public Function UserCI(boComputerCI As Boolean) As String
            Dim sb As StringBuilder = Nothing

            Try
                ' With framework users the result is 'CI - Nominativo (WinUser)', or '(WinUser @
                ' ComputerCI)' with boComputerCI. Without them it is 'WinUser' or 'WinUser @
                ' ComputerCI'. A user not logged in shows the localized 'Scollegato' text,
                ' lower-cased, in angle brackets.
                If Me.UseFrameworkUsers Then
                    If (clUtente.CurrentUser Is Nothing) OrElse (Not clUtente.CurrentUser.IsLogged) Then
                        ' L'utente attualmente non è registrato:
                        ' gestisco il caso in cui il suo nominativo == null
                        sb = New StringBuilder("<")
                        sb.AppendFormat("{0}>", BaseApp.GetString("Scollegato").ToLowerInvariant())
                    Else
                        sb = New StringBuilder(clUtente.CurrentUser.Campi("CI", String.Empty).ToString)

                        Dim o = clUtente.CurrentUser.Campi("Nominativo")
                        If o IsNot Nothing Then sb.AppendFormat(" - {0}", o)
                    End If

                    If Not boComputerCI Then
                        sb.AppendFormat(" ({0})", LastError.UserWIN)
                    Else
                        sb.AppendFormat(" ({0} @ {1})", LastError.UserWIN, LastError.ComputerCI)
                    End If
                Else
                    ' Lo uso anche a vuoto, per inizializzare lo StringBuilder...
                    sb = New StringBuilder(LastError.UserWIN)

                    If boComputerCI Then sb.AppendFormat(" @ {0}", LastError.ComputerCI)
                End If

            Catch ex As Exception
                ' Any failure returns an empty string.
                sb = Nothing
            End Try

            If sb Is Nothing Then
                Return String.Empty
            Else
                Return sb.ToString
            End If
        End Function

        Public Function UserCI() As String
            Return UserCI(False)
        End Function

        ''' <summary>
        ''' Aggiunge un tipo che estende la classe <see cref="absEventDumperExtensionBase">absEventDumperExtensionBase</see>.
        ''' Le estensioni permettono di creare dump in file differenti, in relazione al tipo. Quindi è possibile creare dump per
        ''' modulo/macro-funzione, utente, oppure database.
        ''' </summary>
        ''' <param name="tyExtension"></param>
        ''' <returns></returns>
        Public Function RegisterEventDumperExtensionType(tyExtension As Type) As Boolean
            Dim boReturn As Boolean = False

            ' Devo registrare una classe che sia tra quelle di ""Extension in DumpBag
            If GetType(absEventDumperExtensionBase).IsAssignableFrom(tyExtension) Then
                If EventDumperExtensionsTypes Is Nothing Then
                    lisEventDumperExtensionsTypes = New List(Of Type) From {tyExtension}
                    boReturn = True
                Else
                    If Not EventDumperExtensionsTypes.Contains(tyExtension) Then
                        EventDumperExtensionsTypes.Add(tyExtension)
                        boReturn = True
                    End If
                End If
            End If

            Return boReturn
        End Function

        Public Function UnRegisterEventDumperExtensionType(tyExtension As Type) As Boolean
            Dim boReturn As Boolean = False

            If (EventDumperExtensionsTypes IsNot Nothing) AndAlso EventDumperExtensionsTypes.Contains(tyExtension) Then
                EventDumperExtensionsTypes.Remove(tyExtension)
                boReturn = True
            End If

            Return boReturn
        End Function



#End Region


#Region "Private Code"


#Region "Applicazione Base: raccolta informazioni di base"

        ''' <summary>
        ''' Cerca l'EventType nel campo <see cref="MyBase.LocaleDataSet">LocaleDataSet</see> e ne carica i dati all'interno del campo <see cref="LastError">LastError</see>
        ''' </summary>
        ''' <param name="iID">Codice identificativo dell'evento da verificare</param>
        ''' <returns>
        ''' Se restituisce <c>False</c>:
        ''' 
        ''' - l'evento non è stato trovato (quindi il framework non ha segnalato un errore);
        ''' - oppure si è verificata un'eccezzione.
        ''' </returns>
        Protected Overridable Function proErrFind(ByVal iID As Integer) As Boolean
            Dim boReturn As Boolean = False

            Try
                ' IDs below 100 are fixed and never read the EventType table: 0 is the exit event,
                ' and 1 and 2 are exception events. IDs from 100 up are looked up in the table.
                If iID < 100 Then
                    ' Sono con ID fisso
                    Select Case iID
                        Case (0) : boReturn = proErrExit()

                        Case (1), (2) : boReturn = proErrException(iID)
                    End Select

                Else
                    ' L'ID è memorizzato nella tabella EventType
                    Dim dt As DataTable = BaseApp.Current.LocaleDataSet.Tables("EventType")
                    If (dt Is Nothing) OrElse (dt.Rows.Count = 0) Then
                        Throw New Exception(BaseApp.GetString("La tabella 'EventType' non contiene righe."))
                    End If

                    ' Rows.Find needs a primary key, so one is set on ID at every lookup.
                    ' Duplicate or null IDs in the table make these settings throw, and every
                    ' lookup then ends in the fallback event below.
                    Dim col As DataColumn = dt.Columns("ID")
                    col.AllowDBNull = False
                    col.ReadOnly = False
                    col.Unique = True
                    dt.PrimaryKey = New DataColumn() {col}


                    Dim dr As DataRow = dt.Rows.Find(iID)
                    If dr IsNot Nothing Then
                        LastError.TitleWIN = dr.Item("TitleWin").ToString
                        LastError.TitlePrompt = dr.Item("TitlePrompt").ToString

                        ' Carico queste per "storicizzare" il prompt originale
                        LastError.OriginalPrompt = dr.Item("Prompt").ToString
                        ' A null or non-numeric WinStyle or Severity throws here, and the lookup
                        ' ends in the fallback event.
                        LastError.WinStyle = CType(dr.Item("WinStyle"), enMsgBoxStyle)
                        LastError.Severity = CType(dr.Item("Severity"), enGlobalLoggerSeverity)

                        ' Segnalazione che riguarda direttamente il Framework
                        If Not dr.IsNull("Internal") Then
                            ' Only a stored 1 marks the event internal; any other value, or a
                            ' null, makes it public.
                            LastError.IsInternal = CType(dr("Internal"), Byte) = 1
                        Else
                            LastError.IsInternal = False
                        End If

                        ' Carico eventuali pulsanti personalizzati
                        If dt.Columns.Contains("CustomButtons") AndAlso (Not dr.IsNull("CustomButtons")) Then
                            Dim sButtons As String = dr("CustomButtons").ToString.Trim
                            If Not String.IsNullOrEmpty(sButtons) Then
                                ' The text is split on ';' with empty entries kept. For example,
                                ' 'Yes;;Cancel' gives three texts with an empty second one.
                                LastError.CustomButtons = sButtons.Split(CChar(";"))
                            End If
                        End If

                        ' Carico eventuali aree collegate o aggiuntive che devono
                        ' recuperare il messaggio generato da questo evento nella loro bolgia
                        If dr.IsNull("Area") Then
                            LastError.Area = String.Empty
                        Else
                            LastError.Area = dr.Item("Area").ToString
                        End If

                        boReturn = True
                    Else
                        Throw New Exception(BaseApp.GetString("Nessuna riga in 'EventType' corrisponde a questo criterio."))
                    End If
                End If

            Catch ex As Exception
                ' The fallback uses fixed ID 1, which never reads the EventType table, so a broken
                ' table cannot recurse here. It replaces LastError, so after a failed lookup
                ' LastError describes the lookup failure rather than iID, and the calling Generate
                ' returns False.
                Generate(BaseApp.GetString("Non è stato possibile trovare l'errore con codice") & " " & CStr(iID) & ".", ex)
                boReturn = False
            End Try

            Return boReturn
        End Function

        Protected Overridable Function proErrExit() As Boolean
            Dim boReturn As Boolean = False

            LastError.TitleWIN = String.Empty
            LastError.TitlePrompt = String.Empty
            LastError.OriginalPrompt = String.Empty
            LastError.DisplayedPrompt = String.Empty

            LastError.WinStyle = enMsgBoxStyle.Information
            ' Internal, so Display never shows the exit event; it is only saved and logged.
            LastError.IsInternal = True

            Try
                Dim sb As New StringBuilder(1024)
                Dim ts As TimeSpan = Now - StartSessionDate

                sb.AppendLine(BaseApp.GetStringFormat("L'utente {0} ha ordinato la chiusura di {1}.", UserCI, LastError.AppCI))
                sb.AppendLine()
                ' Environment.TickCount is an Int32 and turns negative after about 24.9 days of
                ' system uptime.
                sb.AppendLine(BaseApp.GetStringFormat("{0}: Millisecondi trascorsi dall'avvio del S.O.", Environment.TickCount))
                sb.AppendLine(BaseApp.GetStringFormat("{0}: Millisecondi trascorsi dall'avvio del software", CLng(ts.TotalMilliseconds)))
                If Application.OpenForms.Count > 0 Then
                    sb.AppendLine(BaseApp.GetStringFormat("{0}: Finestre del software attualmente aperte", Application.OpenForms.Count))
                End If
                ' CounterGenerated is read before proErrSave increments it for this event, hence
                ' 'excluding this'.
                sb.AppendLine(BaseApp.GetStringFormat("{0}: Errori generati (escluso questo)", CounterGenerated))
                sb.AppendLine(BaseApp.GetStringFormat("{0}: Errori salvati sul DB", CounterSaved))
                sb.AppendLine(BaseApp.GetStringFormat("{0}: Errori mostrati all'utente", CounterDisplayed))
                sb.AppendLine(BaseApp.GetStringFormat("{0}: Errori di sicurezza", CounterAccessErrors))
                sb.AppendLine(BaseApp.GetStringFormat("{0}: Eccezioni gestite", CounterExHandled))
                sb.AppendLine(BaseApp.GetStringFormat("{0}: Eccezioni non gestite", CounterExUnHandled))

                LastError.DS = sb.ToString

            Catch ex As Exception
                LastError.DS = BaseApp.GetStringFormat("{0} è stato chiuso.", LastError.AppCI)

            Finally
                ' The exit event always counts as found, with a one-line summary if building the
                ' full one failed.
                boReturn = True
            End Try

            Return boReturn

        End Function

        Protected Overridable Function proErrException(ByVal iID As Integer) As Boolean
            Dim boReturn As Boolean = False

            ' Without a stored exception nothing is loaded and False is returned.
            If LastError.LastException IsNot Nothing Then
                ' Carico la descrizione dell'errore nel relativo campo
                LastError.TitleWIN = BaseApp.GetString("Eccezione")
                LastError.TitlePrompt = BaseApp.GetString("Errore fatale dell'applicazione")
                If (LastError.Para IsNot Nothing) AndAlso (LastError.Para.Length > 0) Then
                    ' Builds one placeholder per parameter joined by '§§'. For example, two
                    ' parameters give '%1§§%2', which proErrFormat shows as the first value, a
                    ' blank line, then the second.
                    Dim i As Integer = 1
                    Dim sb As StringBuilder = Nothing
                    For Each sPara As String In LastError.Para
                        If sb Is Nothing Then
                            sb = New StringBuilder("%" & i.ToString)
                        Else
                            sb.Append("§§")
                            sb.Append("%")
                            sb.Append(i.ToString)
                        End If
                        i += 1
                    Next
                    LastError.OriginalPrompt = If(sb Is Nothing, String.Empty, sb.ToString)
                Else
                    LastError.OriginalPrompt = String.Empty
                End If

                ' ID 2, used for unhandled exceptions, adds Abort/Retry/Ignore so
                ' priHandleUnhandledException can end the application on Abort. ID 1 shows only
                ' the fatal style.
                LastError.WinStyle = If(iID = 1, enMsgBoxStyle.FatalException, enMsgBoxStyle.FatalException Or enMsgBoxStyle.AbortRetryIgnore)
                LastError.Severity = enGlobalLoggerSeverity.Fatal
                LastError.IsInternal = False
                boReturn = True
            End If

            Return boReturn
        End Function

#End Region


#Region "Elaborazione Args e formattazione errore per la visualizzazione"

        ''' <summary>
        ''' Incapsula un <see cref="proErrFormat(String, Boolean)">proErrFormat</see>.
        ''' Formatta il testo inserito nella stringa <i>Prompt</i> in modo da renderlo più leggibile all'utente.
        ''' In particolare serve per sostituire al posto dei parametri attesi (nel formato <c>%1%2%3..%9</c>) il
        ''' testo formattato nelle variabili locali contenute nel campo <see cref="clEvent.LastError">LastError.Para</see>.
        ''' </summary>
        ''' <param name="sOriginal">Stringa originale da formattare.</param>
        ''' <returns>Stringa formattata</returns>
        Protected Overridable Function proErrFormat(ByVal sOriginal As String) As String
            Return proErrFormat(sOriginal, True)
        End Function

        ''' <summary>
        ''' Formatta il testo inserito nella stringa <i>Prompt</i> in modo da renderlo più leggibile all'utente.
        ''' In particolare serve per sostituire al posto dei parametri attesi (nel formato <c>%1%2%3..%9</c>) il
        ''' testo formattato nelle variabili locali contenute nel campo <see cref="clEvent.LastError">LastError.Para</see>.
        ''' </summary>
        ''' <param name="sOriginal">Stringa originale da formattare.</param>
        ''' <param name="boLinksSupported">Se il supporto ai link è attivo o meno</param>
        ''' <returns>Stringa formattata</returns>
        ''' <remarks>Può essere sovrascritta in modo da formattare il testo inserito.
        ''' I parametri iniziano sempre con il carattere <c>%</c> e sono formati da:
        ''' 
        ''' - un numero sequenziale da 1 a 9;
        ''' - oppure da <c>{ChiaveCostante}</c>.
        ''' 
        ''' Di questi parametri possiamo identificare:
        ''' 
        ''' - testo estratto a run-time tramite codice VB.Net;
        ''' - testo in cchiaro (costante non sottolineata");
        ''' - link ed autorzzazione (costante sottolineata).
        ''' 
        ''' I link possono prevedere due casi possibili:
        ''' 
        ''' - costante di tipo <c>Link</c>: richiede l'utilizzo del carattere <c>#</c> (invece di <c>%</c>) inizialmente. La descrizione potrebbe essere un'autorizzazione.
        ''' - costante di tipo <c>AutorizzazioneUtente</c>: occorre aggiungere un Link subito dopo la costante richiesta.
        '''
        ''' I metodi che possono essere sovrascritti nel caso di estensione della classe, sono:
        ''' 
        ''' - <see cref="clEvent.proErrFormat(String)">proErrFormat</see>;
        ''' - <see cref="clEvent.proErrFormat(String, Boolean)">proErrFormat</see>
        ''' </remarks>
        Protected Overridable Function proErrFormat(ByVal sOriginal As String, boLinksSupported As Boolean) As String
            Dim sMsg As String = sOriginal

            ' A prompt that is Nothing or empty is returned as it is, and LinkPara is left
            ' untouched.
            If Not String.IsNullOrEmpty(sMsg) Then
                ' Per prima cosa formatto i newLine
                Try
                    ' LinkPara is rebuilt only when links are on, so title formatting with links
                    ' off keeps the body's links.
                    If boLinksSupported Then lisLinkPara = Nothing

                    ' Newlines are expanded before the parameters go in, so a '§' inside a
                    ' parameter value stays as it is.
                    sMsg = sMsg.Replace("§", Environment.NewLine)

                    ' Scorro tutti i parametri
                    If (LastError.Para IsNot Nothing) AndAlso (LastError.Para.Length > 0) Then
                        Dim i As Integer = 1
                        For Each sPara As String In LastError.Para
                            Dim sOld As String = sMsg
                            ' Placeholders are plain text matched in parameter order, so '%1' also
                            ' matches the start of '%10'; prompts can use only %1 to %9. A value
                            ' inserted earlier that itself contains text like '%2' is replaced
                            ' again on the next pass.
                            Dim sTempFrom As String = "%" & i
                            Dim sTempTo As String = sPara

                            ' (1/2) Sostituisco il contenuto del parametri alle stringa di riferimento
                            ' il simbolo di Percento ha valenza pari a "Costante normale"
                            sMsg = sMsg.Replace(sTempFrom, sTempTo)

                            If sMsg = sOld Then
                                ' Non è stata trovata alcuna sostituzione di testo.
                                If boLinksSupported Then
                                    ' Potrebbe trattarsi di un link, che per convenzione inizia con
                                    ' il carattere "#".
                                    sTempFrom = "#" & i
                                    sMsg = sMsg.Replace(sTempFrom, sTempTo)

                                    If sMsg <> sOld Then
                                        ' Il parametro è un link di tipo AutorizzazioneUtente
                                        Dim rifInizio As Integer = InStr(sOld, sTempFrom, CompareMethod.Text) - 1
                                        ' InStr is 1-based, hence the -1 for the 0-based LinkLabel
                                        ' offset. The offset is taken from the text at this step,
                                        ' with earlier parameters already expanded. Only the first
                                        ' '#n' occurrence gets links, although Replace changed
                                        ' every occurrence.
                                        proErrLink(rifInizio, sPara, String.Empty)
                                    End If
                                End If
                            End If

                            ' Incremento parametro
                            i += 1
                        Next
                    End If

                    ' Scorro tutti i parametri "chiave"
                    ' Le costanti potrebbero essere dei Link ad Aree o a Finestre dell'applicazione
                    If dicConstants IsNot Nothing AndAlso dicConstants.Count > 0 AndAlso sMsg.Contains("{") Then
                        ' Constants run after all numbered parameters, so their links come last in
                        ' LinkPara. The '{' test is only a quick skip for prompts without any
                        ' constant.
                        For Each kvp As KeyValuePair(Of String, String) In dicConstants
                            Dim sTempFrom As String = "%{" & kvp.Key & "}"
                            Dim sTempTo As String = kvp.Value
                            Dim sOld As String = sMsg
                            ' Sostituisco il contenuto del parametri alla stringa di riferimento
                            ' il simbolo di Percento ha valenza pari a "Costante normale"
                            sMsg = sMsg.Replace(sTempFrom, sTempTo)

                            If sMsg = sOld Then
                                ' Non è stata trovata alcuna sostituzione di testo.
                                If boLinksSupported Then
                                    ' Potrebbe trattarsi di un link, che per convenzione inizia con
                                    ' il carattere "#".
                                    sTempFrom = "#{" & kvp.Key & "}"
                                    sMsg = sMsg.Replace(sTempFrom, sTempTo)

                                    If sMsg <> sOld Then
                                        ' Il parametro è un link di tipo AutorizzazioneUtente
                                        Dim rifInizio As Integer = InStr(sOld, sTempFrom, CompareMethod.Text) - 1
                                        ' Constant links are named 'linkConstant', then the key,
                                        ' then the line index; for example, key Help gives
                                        ' linkConstantHelp0. The authorization overload of
                                        ' Generate recognises constant links by this prefix.
                                        proErrLink(rifInizio, sTempTo, "linkConstant" & kvp.Key & "{0}")
                                    End If
                                End If
                            End If
                        Next

                    End If

                Catch ex As Exception
                    ' On failure the error is logged and the text formatted so far is returned.
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try
            End If

            Return sMsg
        End Function

        ''' <summary>
        ''' Aggiunge nella lista <see cref="lisLinkPara">LisLinkPara</see> una serie di collegamenti che coprano all'indirizzo di
        ''' partenza specificato la lunghezza della variabile corrente ( indicata anch essa dal parametro
        ''' <c>sPara</c> )\n
        ''' La variabile può essere costituita da più linee e quindi occorrerà procedere alla creazione
        ''' di più <see cref="LinkLabel.Link">collegamenti</see> che dovranno essere letti
        ''' </summary>
        ''' <param name="iStartPara">Offset di ingresso.\n
        '''                    Al termine della definizione dei
        '''                    collegamenti il valore passato a parametro sarà modificato per riflettere
        '''                    l'ingresso necessario per la successiva definizione di link</param>
        ''' <param name="sPara">Variabile\Link per la quale si desidera creare i collegamenti</param>
        ''' <param name="sLinkNameMask">Maschera che sarà utilizzata per la definizione del
        '''                     Nome della variabile.<br/>
        '''                     Poiché la definizione del link necessità di un nome univoco e
        '''                     la variabile può essere suddivisa in più linee, sarà utilizzata
        '''                     una maschera generica per indicare l'infisso che garantirà
        '''                     l'univocità necessaria alla definizione del Nome della variabile.</param>
        ''' <returns><c>True</c> se non si sono verificate eccezzioni nell'aggiunta del Collegamento
        '''          <c>False</c> in caso contrario.</returns>
        Protected Overridable Function proErrLink(ByVal iStartPara As Integer,
                                                  ByVal sPara As String,
                                                  ByVal sLinkNameMask As String) As Boolean
            ' Adds to lisLinkPara one link per line of sPara, starting at iStartPara in the
            ' formatted prompt. Returns False only when adding throws, and links already added
            ' stay in the list.
            Dim boReturn As Boolean = True

            ' Inizializzo gli array usati per la visualizzazione del Prompt
            If lisLinkPara Is Nothing Then lisLinkPara = New List(Of LinkLabel.Link)
            If String.IsNullOrEmpty(sLinkNameMask) Then sLinkNameMask = "link{0}"

            Try
                ' Analizzo linea per linea la variabile
                Using lrd As New StringReader(sPara)
                    Dim sLinea As String = Nothing
                    Dim iRif As Integer = 0
                    Do
                        ' Cerco una sottostringa nella linea iniziale
                        sLinea = lrd.ReadLine
                        If sLinea IsNot Nothing Then
                            ' One link per line, named from the mask with the line index, for
                            ' example link0 and link1. An empty line yields a zero-length link.
                            ' LinkData stays Nothing until a caller fills it.
                            Dim lnk As New LinkLabel.Link(iStartPara, sLinea.Length, Nothing) With {
                                .Description = sLinea,
                                .Enabled = True,
                                .Name = String.Format(sLinkNameMask, iRif)
                            }
                            lisLinkPara.Add(lnk)

                            ' The +2 steps over a CRLF line break. Example: 'ab' CRLF 'cd' at
                            ' offset 10 gives links (10,2) and (14,2). A value broken by a lone LF
                            ' would place every later link one character early.
                            iStartPara = iStartPara + sLinea.Length + 2
                            iRif += 1
                        End If
                    Loop While sLinea IsNot Nothing
                    lrd.Close()

                End Using
            Catch ex As Exception
                boReturn = False
            End Try

            Return boReturn
        End Function

#End Region


#Region "Registrazione dell'evento e visualizzazione dati all'interno del Database (funzionalità opzionale)"

        Protected Overridable Function proErrSave() As Boolean
            Dim boReturn As Boolean = False
            Try
                ' SilentMode skips only the database write. The event is still counted, and
                ' Generate still logs it.
                If Not SilentMode Then
                    Dim connMan As clConnectionManager = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey)
                    Dim cString As String = connMan.MyConnection("Eventlog Update").ConnectionString

                    ' An empty connection string skips the insert. The event then counts as
                    ' generated but not saved, and its window title gets the '*' marker.
                    If Not String.IsNullOrEmpty(cString) Then
                        Dim dataTool As DataToolsFactory = DataToolsFactory.Current(connMan.DatabaseType)
                        Dim sSQL As String =
                                    " INSERT INTO fraEventLog " &
                                    " ( dtStamp, IDRif, DS, Debug, ButtonPressed, Severity, " &
                                    "   AppCI, ComputerCI, UserCI ) " &
                                    " VALUES " &
                                    " ( @dtStamp, @IDRif, @DS, @Debug, @ButtonPressed, @Severity, " &
                                    "   @AppCI, @ComputerCI, @UserCI ) "

                        Using dbConn As DbConnection = dataTool.Activate(Of DbConnection)(cString)

                            ' Apro la connessione sul Database
                            dbConn.Open()

                            Using sqlCmd As DbCommand = dataTool.Activate(Of DbCommand)(sSQL, dbConn)
                                ' Aggiungo i parametri da compilare nella query.
                                Dim dbParas As DbParameter() =
                                                New DbParameter() {
                                                    dataTool.Activate(Of DbParameter)("@dtStamp", LastError.dtStamp),
                                                    dataTool.Activate(Of DbParameter)("@IDRif", LastError.IDRif),
                                                    dataTool.Activate(Of DbParameter)("@DS", LastError.DS),
                                                    dataTool.Activate(Of DbParameter)("@Debug", LastError.DebugInfo),
                                                    dataTool.Activate(Of DbParameter)("@ButtonPressed", LastError.ButtonPressed),
                                                    dataTool.Activate(Of DbParameter)("@Severity", LastError.Severity),
                                                    dataTool.Activate(Of DbParameter)("@AppCI", LastError.AppCI),
                                                    dataTool.Activate(Of DbParameter)("@ComputerCI", LastError.ComputerCI),
                                                    dataTool.Activate(Of DbParameter)("@UserCI", Mid$(UserCI(), 1, 254))
                                                }
                                ' Mid$ cuts UserCI to its first 254 characters and leaves shorter
                                ' strings unchanged. ButtonPressed is stored as it is at
                                ' generation time, before any Display.
                                sqlCmd.Parameters.AddRange(dbParas)

                                ' Salvo il messaggio nel DB
                                boReturn = sqlCmd.ExecuteNonQuery > 0
                            End Using
                        End Using
                    End If
                End If

            Catch ex As Exception
                boReturn = False

            Finally
                ' A failed or skipped save adds a trailing '*' to the window title. Generate logs
                ' after saving, so the log and any later box show the marker.
                If boReturn Then
                    ' Tutto ok
                Else
                    ' Qualcosa è andato storto...
                    LastError.TitleWIN = LastError.TitleWIN & "*"
                End If

                ' Conta gli errori generati (anche quelli "interni")
                CounterGenerated += 1
                ' CounterGenerated grows for every found event, internal and silent ones included;
                ' CounterSaved grows only when a row was inserted.
                If boReturn Then CounterSaved += 1
            End Try
            Return boReturn
        End Function

        Protected Overridable Function proErrLog() As Boolean
            Return proErrLog(AREA_EVENT)
        End Function

        Protected Overridable Function proErrLog(ByVal sTargetArea As String) As Boolean
            Dim boReturn As Boolean = False

            Try
                Dim sev As enGlobalLoggerSeverity = LastError.Severity
                ' Below the logger's MinimalSeverity nothing is written and False is returned.
                ' Display relies on this to skip clearing the Indicate area.
                If sev >= BaseApp.Current.GlobalLogger.MinimalSeverity Then
                    If String.IsNullOrEmpty(sTargetArea) Then sTargetArea = AREA_EVENT

                    Select Case sTargetArea

                        Case (AREA_INDICATE)
                            ' Promemoria per l'utente in ambito utilizzo.
                            boReturn = BaseApp.Current.GlobalLogger.AppendLine(sTargetArea, sev, LastError.TitlePrompt)

                        Case (PROMPTS)
                            ' Aggiungo la coppia Sommario-Dettaglio senza nessuna dumpina extensions.
                            ' Lo scopo è raccogliere i messaggi che registrano i fallimenti delle reinizializzazioni.
                            boReturn = BaseApp.Current.GlobalLogger.AppendLine(sTargetArea, sev, LastError.DisplayedPrompt)

                        ' The full record is a header marking the event internal or public, the
                        ' summary fields, then any attached exception. Events without a displayed
                        ' prompt, such as the exit event, log DS as their prompt.
                        Case Else
                            ' Inizio la compilazione del Log
                            Dim dicInfo As Dictionary(Of Object, Object) = New Dictionary(Of Object, Object) From {
                                {"IDRif", LastError.IDRif},
                                {"TitleWIN", LastError.TitleWIN},
                                {"TitlePrompt", LastError.TitlePrompt},
                                {"Prompt", If(String.IsNullOrEmpty(LastError.DisplayedPrompt), LastError.DS, LastError.DisplayedPrompt)},
                                {"ComputerCI", LastError.ComputerCI},
                                {"UserCI", UserCI()}
                            }


                            ' Dumper extension chimate con Targe Area
                            If Not String.IsNullOrEmpty(LastError.Area) Then sTargetArea = sTargetArea & ";" & LastError.Area
                            ' The event's Area is appended after a ';', for example 'Event;Sales',
                            ' so the same record reaches the extra area too.
                            If LastError.IsInternal Then
                                boReturn = BaseApp.Current.GlobalLogger.AppendLine(sTargetArea, sev, "_____ Internal Event _____")
                            Else
                                boReturn = BaseApp.Current.GlobalLogger.AppendLine(sTargetArea, sev, "_____ Public Event _____")
                            End If
                            ' And keeps the result True only when every append succeeded. It does
                            ' not short-circuit, so each part is still written.
                            boReturn = BaseApp.Current.GlobalLogger.Append(sTargetArea, sev, dicInfo) And boReturn

                            If LastError.LastException IsNot Nothing Then
                                boReturn = BaseApp.Current.GlobalLogger.Append(sTargetArea, sev, "_____ Event Attached Exception _____", LastError.LastException) And boReturn
                            End If

                    End Select
                End If

            Catch ex As Exception
                boReturn = False
            End Try

            Return boReturn
        End Function

        Protected Overridable Function proMsgBox(ByVal sPrompt As String, ByVal iButtons As enMsgBoxStyle, ByVal sTitleWIN As String, ByVal sTitlePrompt As String, dele As deleEventDisplayAsyncronous) As enMsgBoxResult
            Dim boAdvMsg As Boolean

            ' The custom form is used whenever flAdvancedMsgBox is set (True by default from the
            ' constructor) or the &HF0 bits of the style equal FatalException. Fatal styles
            ' therefore always get it, whatever the other bits hold.
            boAdvMsg = (flAdvancedMsgBox) Or ((iButtons And CType(&HF0, enMsgBoxStyle)) = enMsgBoxStyle.FatalException)

            If String.IsNullOrEmpty(sTitleWIN) Then sTitleWIN = BaseApp.Current.WindowsTitle

            If Not boAdvMsg Then
                ' The plain MsgBox receives iButtons cast to MsgBoxStyle, so enMsgBoxStyle values
                ' used without the custom form must match MsgBoxStyle. A title prompt goes above
                ' the text with a blank line between them.
                Return CType(MsgBox(If(String.IsNullOrEmpty(sTitlePrompt), sPrompt, sTitlePrompt & Environment.NewLine & Environment.NewLine & sPrompt), CType(iButtons, MsgBoxStyle), sTitleWIN), enMsgBoxResult)
            Else
                Dim frm As frmMsgBox = Nothing
                ' Se sono già passato da qui, allora avrò memorizzato lo specifico controllo con relativo Id:
                ' se riesumo quello posso porre la UI nello stato di visibilità che quell'utente ha deciso.
                If dele Is Nothing Then
                    ' Modal use always builds a new form. In asynchronous use the form is kept per
                    ' event ID in FormList and reused, so a box still open for that ID keeps the
                    ' state its user left it in.
                    frm = New frmMsgBox
                Else
                    If FormList(LastError.IDRif) Is Nothing Then
                        ' E' il primo giro: istanzio e memorizzo! 
                        frm = New frmMsgBox
                        FormList(LastError.IDRif) = frm
                    Else
                        frm = FormList(LastError.IDRif)
                    End If
                End If

                ' Inizializzo il messaggio
                frm = CType(proInitMsgBox(frm, sPrompt, iButtons, sTitleWIN, sTitlePrompt, dele), frmMsgBox)

                If dele Is Nothing Then
                    ' Utilizzo normale  Modal
                    Try
                        Return CType(frm.ShowDialog, enMsgBoxResult)
                    Finally
                        frm.Dispose()
                    End Try
                Else
                    ' Modalità asincrona OBBLIGATORIO UI (per come è il codice)
                    If Not frm.Visible Then
                        ' Show goes through ThreadSafeCalls so it runs on the thread owning the
                        ' target control. The call returns Ok at once, and the real button reaches
                        ' the caller through dele.
                        If OwnerForm IsNot Nothing Then
                            BaseApp.Current.ThreadSafeCalls.InvokeSafeMethod1(OwnerForm, frm, "Show", New Object() {OwnerForm})
                        Else
                            BaseApp.Current.ThreadSafeCalls.InvokeSafeMethod1(frm, frm, "Show", Nothing)
                        End If
                    End If

                    ' Risultato sempre pusitivo nel caso di utilizzo asincrono.
                    ' La gestione vera avverrà dal Sender del messaggio grazie allo specifico evento associato
                    Return enMsgBoxResult.Ok
                End If
            End If
        End Function

        Protected Overridable Function proMsgBox(ByVal sPrompt As String, ByVal iButtons As enMsgBoxStyle, ByVal sTitleWIN As String, ByVal sTitlePrompt As String) As enMsgBoxResult
            Return proMsgBox(sPrompt, iButtons, sTitleWIN, sTitlePrompt, Nothing)
        End Function

        Protected Overridable Function proMsgBox(ByVal sPrompt As String) As enMsgBoxResult
            Return proMsgBox(sPrompt, enMsgBoxStyle.ApplicationModal, String.Empty, String.Empty, Nothing)
        End Function

        Protected Overridable Function proMsgBox(ByVal sPrompt As String, ByVal iButtons As enMsgBoxStyle) As enMsgBoxResult
            Return proMsgBox(sPrompt, iButtons, String.Empty, String.Empty, Nothing)
        End Function

        Protected Overridable Function proMsgBox(ByVal sPrompt As String, ByVal sTitleWIN As String) As enMsgBoxResult
            Return proMsgBox(sPrompt, enMsgBoxStyle.ApplicationModal, sTitleWIN, String.Empty, Nothing)
        End Function

        Protected Overridable Function proMsgBox(ByVal sPrompt As String, ByVal iButtons As enMsgBoxStyle, ByVal sTitleWIN As String) As enMsgBoxResult
            ' The window title is also passed as the prompt title.
            Return proMsgBox(sPrompt, iButtons, sTitleWIN, sTitleWIN, Nothing)
        End Function

        Protected Overridable Function proInitMsgBox(ByVal frmTarget As Form, ByVal sPrompt As String, ByVal iButtons As enMsgBoxStyle, ByVal sTitleWIN As String, ByVal sTitlePrompt As String, dele As deleEventDisplayAsyncronous) As Form
            ' Preparo il form
            BaseApp.Current.ThreadSafeCalls.SetObjectProperty(frmTarget, frmTarget, "TitlePrompt", sTitlePrompt)
            ' Properties are set by name through ThreadSafeCalls, so these strings must match
            ' frmMsgBox's property names.
            BaseApp.Current.ThreadSafeCalls.SetObjectProperty(frmTarget, frmTarget, "TitleWIN", sTitleWIN)
            BaseApp.Current.ThreadSafeCalls.SetObjectProperty(frmTarget, frmTarget, "Buttons", iButtons)
            BaseApp.Current.ThreadSafeCalls.SetObjectProperty(frmTarget, frmTarget, "Prompt", sPrompt)

            ' Personalizzo eventuali pulsanti
            If (LastError.CustomButtons IsNot Nothing) AndAlso (LastError.CustomButtons.Length >= 1) Then
                ' Only the first three custom button texts are used; further entries in
                ' CustomButtons are ignored.
                BaseApp.Current.ThreadSafeCalls.SetObjectProperty(frmTarget, frmTarget, "ButtonText0", LastError.CustomButtons(0))

                If LastError.CustomButtons.Length >= 2 Then
                    BaseApp.Current.ThreadSafeCalls.SetObjectProperty(frmTarget, frmTarget, "ButtonText1", LastError.CustomButtons(1))

                    If LastError.CustomButtons.Length >= 3 Then
                        BaseApp.Current.ThreadSafeCalls.SetObjectProperty(frmTarget, frmTarget, "ButtonText2", LastError.CustomButtons(2))
                    End If
                End If
            End If

            ' Preparo l'eventuale tentativo di atutorizzazione
            BaseApp.Current.ThreadSafeCalls.SetObjectProperty(frmTarget, frmTarget, "SecurityAuthorization", LastError.SecurityAuthorization)

            ' Preparo l'eventuale messaggio asincrono
            If dele IsNot Nothing Then
                ' OBBLIGATORIO UI (per come è il codice)
                BaseApp.Current.ThreadSafeCalls.SetObjectProperty(frmTarget, frmTarget, "IDRif", LastError.IDRif)
                ' IDRif is set only for asynchronous boxes; Msgbox_FormClosed needs it to remove
                ' the form from FormList.
                BaseApp.Current.ThreadSafeCalls.SetObjectProperty(frmTarget, frmTarget, "Action", dele)
            End If

            Return frmTarget
        End Function

#End Region


#Region "Eventi di AppDomain, Form"

        Public Property flAdvancedMsgBox As Boolean
            Get
                Return boAdvMsgBox
            End Get
            Set(value As Boolean)
                boAdvMsgBox = value
            End Set
        End Property

        Public Property OwnerForm As Form
            Get
                Return frmOwner
            End Get
            Set(value As Form)
                frmOwner = value
            End Set
        End Property

        Default Public Property FormList(iIDRif As Integer) As frmMsgBox
            Get
                Dim frm As frmMsgBox = Nothing

                If dicFrm Is Nothing Then dicFrm = New Dictionary(Of Integer, frmMsgBox)
                ' The dictionary is created on first access, and an unknown ID returns Nothing.
                If Not dicFrm.TryGetValue(iIDRif, frm) Then Return Nothing

                Return frm
            End Get
            Protected Set(value As frmMsgBox)
                If dicFrm Is Nothing Then dicFrm = New Dictionary(Of Integer, frmMsgBox)

                If value Is Nothing Then
                    ' Opzione 1 Rimozione
                    If dicFrm.ContainsKey(iIDRif) Then
                        RemoveHandler dicFrm(iIDRif).FormClosed, AddressOf Msgbox_FormClosed
                        dicFrm.Remove(iIDRif)
                    End If
                Else
                    ' Opzione 2 aggiunta
                    If Not dicFrm.ContainsKey(iIDRif) Then
                        ' An ID already present keeps its form; the new one is neither stored nor
                        ' hooked.
                        AddHandler value.FormClosed, AddressOf Msgbox_FormClosed
                        dicFrm.Add(iIDRif, value)
                    End If
                End If
            End Set
        End Property

        Public Property Constants(sKey As String) As String
            Get
                Dim sValue As String = String.Empty

                If (dicConstants IsNot Nothing) AndAlso (dicConstants.Count > 0) Then
                    If Not dicConstants.TryGetValue(sKey, sValue) Then sValue = String.Empty
                End If

                Return sValue
            End Get
            Set(value As String)
                If dicConstants Is Nothing Then dicConstants = New Dictionary(Of String, String)(10)

                If dicConstants.ContainsKey(sKey) Then
                    ' An empty or Nothing value removes the constant, so the getter returns an
                    ' empty string both for unset constants and for empty ones.
                    If Not String.IsNullOrEmpty(value) Then
                        dicConstants(sKey) = value
                    Else
                        dicConstants.Remove(sKey)
                    End If
                Else
                    If Not String.IsNullOrEmpty(value) Then dicConstants.Add(sKey, value)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Elenco di link inseriti nell'evento.<br/>
        ''' La proprietà viene usata <u>esclusivamente</u> per memorizzare i dati riferiti ai collegamenti ipertestuali inseriti
        ''' nelle <i>variabili locali</i> dell'evento.
        ''' </summary>
        ''' <seealso cref="strEventLog.LastError.Para"></seealso>
        Public ReadOnly Property LinkPara As List(Of LinkLabel.Link)
            Get
                Return lisLinkPara
            End Get
        End Property

        ''' <summary>
        ''' Recupera la versione del database in uso
        ''' </summary>
        ''' <seealso cref="DBVersionRequired">DBVersionRequired</seealso>
        <Obsolete("Preferire BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).Version")>
        Public Property DBVersion As Integer
            Get
                Return BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).Version
            End Get
            Set(value As Integer)
                BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).Version = value
            End Set
        End Property

        ''' <summary>
        ''' Recupera la <u>minima</u> versione de database (un file <i>Script</i>)
        ''' </summary>
        <Obsolete("Preferire BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).VersionRequired")>
        Public Property DBVersionRequired As Integer
            Get
                Return BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).VersionRequired
            End Get
            Set(value As Integer)
                BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).VersionRequired = value
            End Set
        End Property
#End Region

#End Region

#Region " IDisposable Support "
        Private disposedValue As Boolean ' Per rilevare chiamate ridondanti

        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    ' Application.ThreadException and AppDomain.UnhandledException are static
                    ' events. Without this removal a disposed instance would stay reachable and
                    ' keep handling exceptions.
                    RemoveHandler Application.ThreadException, AddressOf Application_ThreadException
                    RemoveHandler AppDomain.CurrentDomain.UnhandledException, AddressOf AppDomain_UnhandledException

                    ' Pulisco le collezioni
                    If EventDumperExtensionsTypes IsNot Nothing Then
                        EventDumperExtensionsTypes.Clear()
                        lisEventDumperExtensionsTypes = Nothing
                    End If

                End If
            End If
            Me.disposedValue = True
        End Sub

        ' Codice aggiunto da Visual Basic per implementare in modo corretto il modello Disposable.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Non modificare questo codice. Inserire il codice di pulitura in Dispose(disposing As Boolean).
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

#Region "Framework Internals"

        ''' <summary>
        ''' Inizializza la classe e sottoscrive gli eventi di eccezione non gestita.
        ''' </summary>
        Friend Sub New()
            ' Each instance subscribes to both global exception events at the end, so every
            ' undisposed instance handles every unhandled exception. BaseApp.Current must already
            ' exist, because the title, the strings and the logger come from it.
            dtStartSessionDate = Now

            ' Carico le informazioni di base
            LastError.UserWIN = priGetUserWIN()
            ' The Windows user, application title and computer text are read once here and shared
            ' by all later events. ComputerCI is the computer name, ' - ', then the OS full name.
            LastError.AppCI = BaseApp.Current.WindowsTitle
            LastError.ComputerCI = My.Computer.Name & " - " & My.Computer.Info.OSFullName
            ' The mask has five slots, which Generate fills in this order: window title, prompt
            ' title, style, severity, displayed prompt.
            sDSFormatMask = BaseApp.GetString("Titolo finestra") & ": {0} " & Environment.NewLine &
                            BaseApp.GetString("Sottotitolo") & ": {1} " & Environment.NewLine &
                            BaseApp.GetString("Tipo messaggio") & ": {2} " & Environment.NewLine &
                            BaseApp.GetString("Severità") & ": {3} " & Environment.NewLine &
                            BaseApp.GetString("Testo messaggio") & ": {4}"

            ' Carico le informazioni di default
            boAdvMsgBox = True
            frmOwner = Nothing
            dicFrm = Nothing
            dicConstants = Nothing
            lisLinkPara = Nothing
            boSilentMode = False
            boUseFrameworkUsers = False
            sNETProductName = String.Empty
            sNETProductVersion = String.Empty
            vIEVersion = Nothing
            sVCProductVersion = String.Empty
            sCRProductVersion = String.Empty
            ' Negative marks CRPrintJobLimit as not read yet; the getter never leaves it negative.
            iCRPrintJobLimit = Integer.MinValue
            iCounterGenerated = 0
            iCounterSaved = 0
            iCounterDisplayed = 0
            iCounterExHandled = 0
            iCounterExUnHandled = 0
            iCounterAccessErrors = 0
            iCounterDumps = 0
            lisEventDumperExtensionsTypes = Nothing

            lsPatchID = Nothing

            ' Sottoscrivo gli eventi dell'AppDomain
            AddHandler Application.ThreadException, AddressOf Application_ThreadException
            AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf AppDomain_UnhandledException
        End Sub

        Private Sub Msgbox_FormClosed(sender As Object, e As FormClosedEventArgs)
            If sender Is Nothing Then Exit Sub
            ' The form's IDRif is the key it was stored under, set by proInitMsgBox from the same
            ' LastError.IDRif.
            If TypeOf sender Is frmMsgBox Then
                Dim frm As frmMsgBox = CType(sender, frmMsgBox)

                ' Rimuovo il form senza dispose, perché a questo punto è già sicuramente avvenuta.
                FormList(frm.IDRif) = Nothing
            End If
        End Sub

        Private Sub Application_ThreadException(sender As Object, e As Threading.ThreadExceptionEventArgs)
            If e.Exception IsNot Nothing Then priHandleUnhandledException(e.Exception)
        End Sub

        Private Sub AppDomain_UnhandledException(sender As Object, e As UnhandledExceptionEventArgs)
            ' ExceptionObject is typed Object and need not be an Exception; other objects are
            ' ignored. When the exception is terminating, the runtime ends the process after the
            ' handlers return.
            If (e.ExceptionObject IsNot Nothing) AndAlso TypeOf e.ExceptionObject Is Exception Then
                priHandleUnhandledException(CType(e.ExceptionObject, Exception))
            End If
        End Sub

        ''' <summary>
        ''' Metodo centralizzato per la gestione degli errori non previsti.
        ''' </summary>
        ''' <param name="ex">Eccezione verificatasi per causare l'errore del programma.</param>
        Private Sub priHandleUnhandledException(ByVal ex As Exception)
            Try
                ' Abort ends the application; any other answer returns from the handler.
                If priGenerateAndDisplayUnhandledExceptionDialog(ex) = enMsgBoxResult.Abort Then
                    BaseApp.Current.Exit()
                End If

            Catch ex2 As Exception
                Try
                    ' Last resort when generating or showing the dialog failed. The title is
                    ' changed after Generate, so the saved and logged record keeps the standard
                    ' title and only the box shows the new one. The application exits whatever
                    ' happens.
                    Generate(BaseApp.GetString("Si è verificato un errore fatale. L'applicazione sarà terminata."), ex2)
                    LastError.TitleWIN = BaseApp.GetString("Errore fatale dell'applicazione")
                    Display()

                Finally
                    BaseApp.Current.Exit()
                End Try
            End Try
        End Sub

        ''' <summary>
        ''' Crea la sequenza per la generazione e visualizzazione di un eccezione non prevista. Invocato dal gestore <see cref="Application.ThreadException">Application.ThreadException</see>.
        ''' </summary>
        ''' <param name="ex"></param>
        Private Function priGenerateAndDisplayUnhandledExceptionDialog(ByVal ex As Exception) As enMsgBoxResult
            Dim mbr As enMsgBoxResult

            ' ID 2 gives Abort/Retry/Ignore buttons. If the event cannot be generated, Ignore is
            ' returned and the application carries on.
            If Generate(2, ex, BaseApp.GetString("Si è verificata un'eccezione non gestita.")) Then
                ' The known Crystal viewer exception is still generated, saved and logged above;
                ' only the box is skipped.
                If (TypeOf ex Is NullReferenceException) AndAlso
                   (ex.StackTrace.Contains("CrystalDecisions.Windows.Forms.PageControl.OnMouseMove")) Then

                    ' Eccezione nota del visualizzatore Crystal: viene ignorata
                    mbr = enMsgBoxResult.Ignore
                Else
                    mbr = Display()
                End If
            Else
                ' Non sono riuscito a registrare nessun errore!
                mbr = enMsgBoxResult.Ignore
            End If

            Return mbr
        End Function

        ''' <summary>
        ''' Recupera il nome dell'utente Windows attuale.
        ''' </summary>
        ''' <returns><c>Domain\UserName</c></returns>
        Private Function priGetUserWIN() As String
            Dim sRet As String = String.Empty

            Try
                Dim winUsr As WindowsIdentity = Nothing

                If Threading.Thread.CurrentPrincipal.Identity.IsAuthenticated AndAlso
                    TypeOf (Threading.Thread.CurrentPrincipal.Identity) Is WindowsIdentity Then

                    winUsr = CType(Threading.Thread.CurrentPrincipal.Identity, WindowsIdentity)
                Else
                    winUsr = WindowsIdentity.GetCurrent
                End If

                If winUsr IsNot Nothing Then sRet = winUsr.Name

            Catch ex As Exception
                sRet = String.Empty
            End Try

            Return sRet
        End Function

        ''' <summary>
        ''' Inizializza le proprietà di base relative a <c>WebBrowser</c>.
        ''' </summary>
        Private Sub priInitWebBrowserProperties()
            ' Creo l'oggetto che identifica la versione di installazione 
            Try
                ' The WebBrowser control is an ActiveX control and can only be created on an STA
                ' thread.
                If Threading.Thread.CurrentThread.GetApartmentState() = Threading.ApartmentState.STA Then
                    Using objWb As New WebBrowserStandIn.WebBrowser
                        NETProductName = objWb.ProductName
                        NETProductVersion = objWb.ProductVersion
                        IEVersion = objWb.Version
                        objWb.Dispose()
                    End Using
                End If

            Catch ex As Exception

            End Try
        End Sub


#End Region


    End Class
End Namespace
