' Shows a calendar page with licence dates and document dates, drawn by FullCalendar in the
' browser. Init reads the TipoDoc lookup table, builds the event list from licence data and a
' database query, puts it into a script template and writes that script as a page resource. The
' same pass stores the event count in iTotEvents, which the content-header handler reads later for
' the subtitle. The page then emits the vendor CSS in the head, the vendor and generated scripts
' in the body, and a card with an empty calendar element. The DateStart and DateEnd window is
' shared by the query and the subtitle.
Imports System.ComponentModel
Imports System.Data.Common
Imports System.IO
Imports System.Text
Imports Navajo = Jallavik.Framework.UI.Navajo
Imports Jallavik.ADR.Web.Pages.AdminLTE.Core
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.App
Imports Jallavik.ADR.Core.Database.Tables
Imports Jallavik.Framework.Nduja.Core
Imports Jallavik.Framework.Nduja.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.Users

Namespace Home.Tools

    <Navajo.Attributes.NAVPageAttribute("/home/tools/calendar.html", "Home | Calendario", "it")>
    <Navajo.Attributes.NAVPageAttribute("/home/tools/calendar.html", "Home | Calendar", "en")>
    Public Class pageToolsCalendar
        Inherits pageHomeEmpty

#Region " constants "

        ''' <summary>
        ''' Prefisso chiave sezione per la configurazione della tabella eventi calendario
        ''' </summary>
        ''' <remarks></remarks>
        Protected Const CFG_CALENDAR_PREFIX As String = "navajo.fws.config.home.admin.calendar."

        ''' <summary>
        ''' Chiave della configurazione dell'Html Header del calendario
        ''' </summary>
        ''' <remarks></remarks>
        Protected Const CFG_CALENDAR_HEADER As String = CFG_CALENDAR_PREFIX & "header"

#End Region

#Region " properties "

        ''' <summary>
        ''' Holds the number of events found by the last proGenerateEventsArray run, so it stays 0
        ''' until Init has built the script.
        ''' </summary>
        Dim iTotEvents As Integer = 0
        ''' <summary>
        ''' Holds the TipoDoc lookup table that turns a document type code into its description;
        ''' stays Nothing when the locale data set has no such table.
        ''' </summary>
        Dim tableTipoDoc As DataTable = Nothing

        ''' <summary>
        ''' Holds the path returned by Parent.Resources.WriteResource; empty means no generated
        ''' script has been written yet.
        ''' </summary>
        Dim sCalendarScriptPath As String = String.Empty
        ''' <summary>
        ''' Script dynamic path
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CalendarScriptPath As String
            Get
                Return sCalendarScriptPath
            End Get
            Protected Set(value As String)
                sCalendarScriptPath = value
            End Set
        End Property

        ''' <summary>
        ''' Caches the header once it is found, so later reads skip the configuration lookups.
        ''' </summary>
        Dim sCalendarHeader As String = String.Empty
        ''' <summary>
        ''' Html Header per del calendario provenienti dalle configurazioni
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CalendarHeader As String
            Get
                ' Looks in three places in order: the current user's configuration, then the
                ' application string table, then falls back to no header.
                If String.IsNullOrEmpty(sCalendarHeader) Then
                    sCalendarHeader = clUtente.CurrentUser.Configurazione(CFG_CALENDAR_HEADER)
                    If String.IsNullOrEmpty(sCalendarHeader) Then
                        sCalendarHeader = BaseApp.GetString(CFG_CALENDAR_HEADER)
                        ' A lookup result equal to the key itself is taken as "no string defined",
                        ' so the key text never shows as a header.
                        If sCalendarHeader = CFG_CALENDAR_HEADER Then sCalendarHeader = String.Empty
                    End If
                End If
                Return sCalendarHeader
            End Get
            Set(value As String)
                ' Writes to the user configuration only on a real change, which saves the value
                ' for this user's later visits.
                If sCalendarHeader <> value Then
                    sCalendarHeader = value
                    clUtente.CurrentUser.Configurazione(CFG_CALENDAR_HEADER) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' TimeSpan.MinValue marks "not set yet", so the getter can apply the default lazily.
        ''' </summary>
        Dim tsInterval As TimeSpan = TimeSpan.MinValue
        ''' <summary>
        ''' Intervallo temporale di visualizzazione
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Interval As TimeSpan
            Get
                ' Defaults to 360 days, which with DateStart and DateEnd gives a window of about
                ' 720 days centred on today.
                If tsInterval = TimeSpan.MinValue Then tsInterval = TimeSpan.FromDays(360)
                Return tsInterval
            End Get
            Set(value As TimeSpan)
                ' Setting Interval after DateStart or DateEnd has been read does not move them,
                ' because both cache their first computed value.
                If value <> tsInterval Then tsInterval = value
            End Set
        End Property

        ''' <summary>
        ''' Date.MinValue marks "not computed"; the first read fixes the value for the lifetime of
        ''' the page object.
        ''' </summary>
        Dim dtDateStart As Date = Date.MinValue
        ''' <summary>
        ''' Data inizio intervallo di visualizzazione
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property DateStart As Date
            Get
                ' With the default Interval, a first read today gives a date 360 days back.
                If dtDateStart = Date.MinValue Then dtDateStart = Now.Subtract(Interval)
                Return dtDateStart
            End Get
            Protected Set(value As Date)
                If dtDateStart <> value Then dtDateStart = value
            End Set
        End Property

        Dim dtDateEnd As Date = Date.MinValue
        ''' <summary>
        ''' Data fine intervallo di visualizzazione
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property DateEnd As Date
            Get
                ' Uses its own call to Now, so DateStart and DateEnd are not taken at exactly the
                ' same instant.
                If dtDateEnd = Date.MinValue Then dtDateEnd = Now.Add(Interval)
                Return dtDateEnd
            End Get
            Protected Set(value As Date)
                If dtDateEnd <> value Then dtDateEnd = value
            End Set
        End Property

        ''' <summary>
        ''' Indica che la pagina usa la libreria JQueryUI
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property UseJQueryUI As Boolean
            Get
                ' Asks the base page to include jQuery UI.
                Return True
            End Get
        End Property

#End Region

#Region " constructor "

        Public Sub New()
            ' The content handler is attached here with AddHandler, while the other handlers use
            ' Handles clauses.
            AddHandler GeneratingContent, AddressOf pageToolsCalendar_GeneratingContent
        End Sub

#End Region

#Region " methods "

        ''' <summary>
        ''' Inizializza del Tag
        ''' </summary>
        ''' <returns></returns>
        Public Overrides Function Init() As Boolean
            ' All page-specific setup runs only after the base initialisation succeeds; a base
            ' failure returns False with no script written.
            If MyBase.Init Then

                ' If the locale data set has no TipoDoc table, tableTipoDoc stays Nothing and every
                ' document takes the generic label.
                If BaseApp.Current.LocaleDataSet.Tables.Contains("TipoDoc") Then
                    ' Must be set before proGenerateScript runs, because proGetDocumentEvents
                    ' reads it for every row.
                    tableTipoDoc = BaseApp.Current.LocaleDataSet.Tables("TipoDoc")
                End If

                ' Building the script also runs the event queries and sets iTotEvents, which the
                ' subtitle needs.
                Dim scriptContent As String = proGenerateScript()
                ' An empty result, caused by an exception while building, leaves
                ' CalendarScriptPath unchanged and no custom script is emitted.
                If Not String.IsNullOrEmpty(scriptContent) Then
                    If String.IsNullOrEmpty(CalendarScriptPath) Then
                        ' The first write uses the base name "admincalendar" with a ".js"
                        ' extension; the returned path is stored for reuse.
                        CalendarScriptPath = Parent.Resources.WriteResource(scriptContent, "admincalendar", ".js")
                    Else
                        ' Later writes reuse the stored path with no extra extension, so the same
                        ' resource is overwritten instead of adding a new file.
                        CalendarScriptPath = Parent.Resources.WriteResource(scriptContent, CalendarScriptPath, String.Empty)
                    End If
                End If

                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Esegue le operazioni durante il reindirizzamento alla tabella
        ''' </summary>
        ''' <param name="body"></param>
        ''' <returns></returns>
        Protected Overrides Function proAppendBodyScript(ByRef body As tagBody) As Boolean
            ' The scripts are appended only when the base body scripts succeeded, and their order
            ' matters: moment first, then the FullCalendar core before its plugins and locales,
            ' then the generated script that uses them all.
            If MyBase.proAppendBodyScript(body) Then

                'baseadminlte components
                Using New tagScript(body, Path.Combine(VendorsPath, "moment\moment.min.js"))
                    'content
                End Using

                'fullcalendar
                Using New tagScript(body, Path.Combine(VendorsPath, "fullcalendar\main.min.js"))
                    'content
                End Using
                ' Each FullCalendar plugin script must come after the core main.min.js it
                ' registers with.
                Using New tagScript(body, Path.Combine(VendorsPath, "fullcalendar-daygrid\main.min.js"))
                    'content
                End Using
                Using New tagScript(body, Path.Combine(VendorsPath, "fullcalendar-timegrid\main.min.js"))
                    'content
                End Using
                Using New tagScript(body, Path.Combine(VendorsPath, "fullcalendar-interaction\main.min.js"))
                    'content
                End Using
                Using New tagScript(body, Path.Combine(VendorsPath, "fullcalendar-bootstrap\main.min.js"))
                    'content
                End Using
                ' Loads every FullCalendar locale, so the template can pick the language at run
                ' time.
                Using New tagScript(body, Path.Combine(VendorsPath, "fullcalendar\locales-all.js"))
                    'content
                End Using

                'custom
                If Not String.IsNullOrEmpty(CalendarScriptPath) Then
                    ' Added last, after all libraries, and only when Init managed to write the
                    ' script.
                    Using New tagScript(body, CalendarScriptPath)
                        'content
                    End Using
                End If

                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Generazione dell'intestazione prima dei contenuti
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub pageToolsCalendar_GeneratingContentHeader(sender As INavajoTag, e As Events.AdGeneratingContentHeaderCancelEventArgs(Of tagDiv)) Handles MyClass.GeneratingContentHeader

            ' The title, subtitle and breadcrumb all come from the localized string table.
            e.Header = BaseApp.GetString("Calendario")
            ' Exactly one event uses the singular text; 0 or 2 and more use the "{0} eventi" form.
            ' With iTotEvents = 3 the subtitle reads "3 eventi da" followed by the two short
            ' dates.
            If (iTotEvents = 1) Then
                e.SubHeader = BaseApp.GetStringFormat("Un evento da {0} a {1}", DateStart.ToShortDateString(), DateEnd.ToShortDateString())
            Else
                e.SubHeader = BaseApp.GetStringFormat("{0} eventi da {1} a {2}", iTotEvents, DateStart.ToShortDateString(), DateEnd.ToShortDateString())
            End If

            ' The breadcrumb is keyed by the localized header text and links back to this same
            ' page.
            e.BreadCrumbs(e.Header) = Parent.CreateDomainURL("/home/tools/calendar.html", BaseApp.GetString("Visualizza gli eventi e le scadenze"))
        End Sub

        ''' <summary>
        ''' Writes the calendar: the configured header (HTML) above the element that the FullCalendar
        ''' script (CalendarScriptPath, written in Init) fills with the events.
        ''' </summary>
        Private Sub pageToolsCalendar_GeneratingContent(sender As Object, e As Jallavik.Framework.CancelEventArgs(Of tagDiv))
            ' Nothing is written when another handler cancelled generation or there is no
            ' container to write into.
            If e.Cancel OrElse e.Value Is Nothing Then Exit Sub
            ' Builds a nested section, fluid container, card and card body; each Using closes its
            ' tag in reverse order.
            Using tagContent As New tagSection(e.Value, "content")
                Using tagContainer As New tagDiv(tagContent, "container-fluid")
                    Using tagCard As New tagDiv(tagContainer, "card card-primary")
                        ' The card header is left out entirely when no header is configured, so no
                        ' empty bar appears.
                        If Not String.IsNullOrEmpty(CalendarHeader) Then
                            Using tagHeader As New tagDiv(tagCard, "card-header")
                                tagHeader.Tags.Append(CalendarHeader, enStringContent.Clean)
                            End Using
                        End If
                        ' The body has no padding, so the calendar fills the card width.
                        Using tagBody As New tagDiv(tagCard, "card-body p-0")
                            ' The innermost div is left empty and only carries "calendar" as its
                            ' third argument; the browser script fills it with the events.
                            Using New tagDiv(tagBody, String.Empty, "calendar")
                            End Using
                        End Using
                    End Using
                End Using
            End Using
        End Sub

        ''' <summary>
        ''' Adds the FullCalendar stylesheets to the page head through the base class's
        ''' GeneratingHead event.
        ''' </summary>
        Private Sub pageToolsCalendar_GeneratingHead(sender As Object, e As Jallavik.Framework.CancelEventArgs(Of tagHead)) Handles MyBase.GeneratingHead
            ' A cancelled head generation adds no stylesheets.
            If e.Cancel Then Exit Sub

            'fullcalendar
            Using New tagLink(e.Value, enLinkRel.Stylesheet, Path.Combine(VendorsPath, "fullcalendar\main.min.css"))
                'content
            End Using
            ' Plugin stylesheets follow the core sheet, matching the order of the scripts in the
            ' body.
            Using New tagLink(e.Value, enLinkRel.Stylesheet, Path.Combine(VendorsPath, "fullcalendar-daygrid\main.min.css"))
                'content
            End Using
            Using New tagLink(e.Value, enLinkRel.Stylesheet, Path.Combine(VendorsPath, "fullcalendar-timegrid\main.min.css"))
                'content
            End Using
            Using New tagLink(e.Value, enLinkRel.Stylesheet, Path.Combine(VendorsPath, "fullcalendar-bootstrap\main.min.css"))
                'content
            End Using

        End Sub

        ''' <summary>
        ''' Genera lo script della tabella
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks> </remarks>
        Protected Function proGenerateScript() As String
            'genero lo script della tabella
            Dim scriptContent As String = String.Empty

            ' Any failure while reading the template or building events is logged and turns into
            ' an empty script, so the page still renders without a calendar.
            Try
                'content
                Dim template = BaseApp.GetString("ScriptFullCalendar")

                'events
                Dim events = proGenerateEventsArray()

                ' Every "%%EVENTS%%" placeholder in the template is replaced with the joined event
                ' text. A template without the placeholder is written unchanged.
                scriptContent = template.Replace("%%EVENTS%%", events)

            Catch ex As Exception
                scriptContent = String.Empty
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return scriptContent
        End Function

        ''' <summary>
        ''' Collects licence events and then document events into one list, stores how many there
        ''' are in iTotEvents, and joins their ToString text into one string. Returns an empty
        ''' string when there are no events or something fails.
        ''' </summary>
        Protected Function proGenerateEventsArray() As String
            Dim events As StringBuilder = Nothing
            Try

                ' Licence events come first in the list, then document events, in query order.
                Dim eventsTmp As New ArrayList

                'eventi di licenza
                Dim arNduja As ArrayList = proGetNdujaEvents()
                ' Each source returns Nothing on an error or when it has nothing, so one failing
                ' source does not stop the other.
                If arNduja IsNot Nothing AndAlso arNduja.Count > 0 Then
                    eventsTmp.AddRange(arNduja)
                End If

                'eventi di documenti
                Dim arDoc As ArrayList = proGetDocumentEvents(DateStart, DateEnd)
                If arDoc IsNot Nothing AndAlso arDoc.Count > 0 Then
                    eventsTmp.AddRange(arDoc)
                End If

                ' This count is what the content header later shows; it is set before the string
                ' join.
                iTotEvents = If(eventsTmp Is Nothing, 0, eventsTmp.Count)
                If iTotEvents > 0 Then
                    For Each item In eventsTmp
                        ' The first item starts the builder, and each later item is preceded by a
                        ' separator. Three events A, B and C give "A , ", "B", " , ", "C", each on
                        ' its own line.
                        If events Is Nothing Then
                            events = New StringBuilder(item.ToString())
                        Else
                            events.AppendLine(" , ")
                            events.AppendLine(item.ToString())
                        End If
                    Next
                End If

            Catch ex As Exception
                ' On an exception the partial text is dropped; iTotEvents keeps whatever value it
                ' had been given before the error.
                events = Nothing
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            If events IsNot Nothing Then Return events.ToString
            Return String.Empty
        End Function

        ''' <summary>
        ''' Returns the two licence-period events, start in green and end in red, or Nothing when
        ''' there is no licence information. Derived pages can override it.
        ''' </summary>
        Protected Overridable Function proGetNdujaEvents() As ArrayList
            Dim arNduja As ArrayList = Nothing

            Try

                ' Nothing is returned in public beta mode or when there is no TasteSpicy object.
                If Not BaseApp.Current.PublicBeta AndAlso BaseApp.Current.TasteSpicy IsNot Nothing Then

                    With BaseApp.Current.TasteSpicy

                        ' Paid licences read their dates from the licence row, and demo installs
                        ' read the trial start and end instead.
                        If Not .IsDemo Then

                            ' Without a licence row no events are made, and the method returns
                            ' Nothing.
                            Dim datasource = .GetLicenseValue(Of DataRow)(enNdujaValueType.LicenseRow, Nothing)
                            If datasource IsNot Nothing Then
                                ' A missing date comes back as Date.MinValue and is still turned
                                ' into an event.
                                arNduja = New ArrayList From {
                                            New clCalendarEvent(BaseApp.GetString(Nothing, "Data di inizio abbonamento", String.Empty),
                                                                .GetLicenseValue(Of Date)(enNdujaValueType.LicenseStartedAt, Date.MinValue, datasource),
                                                                "#28a745"),
                                            New clCalendarEvent(BaseApp.GetString(Nothing, "Data di fine abbonamento", String.Empty),
                                                                .GetLicenseValue(Of Date)(enNdujaValueType.LicenseExpiredAt, Date.MinValue, datasource),
                                                                "#dc3545")
                                             }
                            End If

                        Else

                            ' The demo branch needs no licence row; the trial dates are read
                            ' directly.
                            arNduja = New ArrayList From {
                                        New clCalendarEvent(BaseApp.GetString(Nothing, "Data inizio periodo di prova", String.Empty),
                                                            .GetLicenseValue(Of Date)(enNdujaValueType.DemoStartDate, Date.MinValue),
                                                            "#28a745"),
                                        New clCalendarEvent(BaseApp.GetString(Nothing, "Data termine periodo di prova", String.Empty),
                                                            .GetLicenseValue(Of Date)(enNdujaValueType.DemoEndDate, Date.MinValue),
                                                            "#dc3545")
                                         }

                        End If

                    End With

                End If

            Catch ex As Exception
                ' The error is logged and Nothing is returned, so the page continues with document
                ' events only.
                arNduja = Nothing
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return arNduja
        End Function

        ''' <summary>
        ''' Queries DocRelazione joined to Doc for the given window and turns each matching date of
        ''' each row into an event. A row can give up to four events: start, end, deadline and
        ''' delivery. Returns Nothing when no event falls in the window or the query fails.
        ''' </summary>
        Protected Overridable Function proGetDocumentEvents(dtStart As Date,
                                                            dtEnd As Date) As ArrayList
            Dim arEvents As ArrayList = Nothing

            Try

                ' Reads the connection string of the current connection key; an empty string skips
                ' the query and returns Nothing.
                Dim connString = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).MyConnection("pageAdminCalendar.proGetProjectEvents").ConnectionString

                If Not String.IsNullOrEmpty(connString) Then

                    ' The factory matches the configured database type, so the connection, command
                    ' and parameters below are created for that provider.
                    Dim factory = DataToolsFactory.Current(BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).DatabaseType)

                    ' A row is selected when its start, end or deadline date lies in the window.
                    ' The delivery date is not part of the filter, so it only shows when one of
                    ' the other three dates also matched. Both ends of the window are included.
                    Dim sqlString As String = "SELECT Doc.GUID, Doc.dtDoc, Doc.CI, Doc.Tipo, Doc.DS, DocRelazione.C_dtInizio AS dtInizio, DocRelazione.C_dtFine AS dtFine, DocRelazione.C_dtScadenza AS dtScadenza, DocRelazione.C_dtConsegnaDirezione as dtConsegnaDirezione " &
    "FROM DocRelazione INNER JOIN Doc ON DocRelazione.GUIDP_Doc = Doc.GUID " &
    "WHERE (DocRelazione.C_dtInizio >= @dtStart AND DocRelazione.C_dtInizio <= @dtEnd) OR " &
    "(DocRelazione.C_dtFine >= @dtStart AND DocRelazione.C_dtFine <= @dtEnd) OR " &
    "(DocRelazione.C_dtScadenza >= @dtStart AND DocRelazione.C_dtScadenza <= @dtEnd) "

                    ' The factory builds the connection from the connection string, and the Using
                    ' disposes it even when an error occurs.
                    Using conn As DbConnection = factory.Activate(Of DbConnection)(New Object() {connString})

                        conn.Open()

                        Using cmd As DbCommand = factory.Activate(Of DbCommand)(New Object() {sqlString, conn})

                            ' The window limits are passed as parameters, not pasted into the SQL
                            ' text.
                            Dim parColl As Array = {factory.Activate(Of DbParameter)(New Object() {"@dtStart", dtStart}),
                                                    factory.Activate(Of DbParameter)(New Object() {"@dtEnd", dtEnd})
                                                   }
                            cmd.Parameters.AddRange(parColl)

                            'eseguo la query
                            Using reader As DbDataReader = cmd.ExecuteReader

                                ' Each row is read in turn; a NULL column is replaced by the
                                ' fallback given to NotNull.
                                While reader.Read

                                    ' Single quotes are removed from the document code before it
                                    ' goes into the event titles and the generated script text.
                                    Dim doc_ci = BaseApp.NotNull(Of Object)(reader("CI"), String.Empty).ToString.Replace("'", String.Empty)
                                    Dim doc_tipo As String = BaseApp.NotNull(Of Object)(reader("Tipo"), String.Empty)
                                    Dim doc_dtDoc As Date = BaseApp.NotNull(Of Object)(reader("dtDoc"), Date.MinValue)

                                    ' A missing start date falls back to the document date, so a
                                    ' row matched on its end or deadline can still show a start
                                    ' event on dtDoc.
                                    Dim doc_dtInizio As Date = BaseApp.NotNull(Of Object)(reader("dtInizio"), doc_dtDoc)
                                    ' The other dates fall back to Date.MinValue, which is always
                                    ' before dtStart, so a missing date never makes an event.
                                    Dim doc_dtFine As Date = BaseApp.NotNull(Of Object)(reader("dtFine"), Date.MinValue)
                                    Dim doc_dtScadenza As Date = BaseApp.NotNull(Of Object)(reader("dtScadenza"), Date.MinValue)
                                    Dim doc_dtConsegnaDirezione As Date = BaseApp.NotNull(Of Object)(reader("dtConsegnaDirezione"), Date.MinValue)

                                    ' Rows.Find needs a primary key on TipoDoc. An unknown type,
                                    ' or no TipoDoc table, falls back to the generic "documento"
                                    ' label.
                                    Dim rowTipoDoc As DataRow = If(tableTipoDoc Is Nothing, Nothing, tableTipoDoc.Rows.Find(doc_tipo))
                                    ' The type description is lower-cased to fit mid-sentence in
                                    ' the title, as in "Inizio" followed by the description and
                                    ' the document code.
                                    Dim tdescr As String = If(rowTipoDoc Is Nothing, BaseApp.GetString("documento"), rowTipoDoc("DS").ToString.ToLowerInvariant)

                                    ' Each date is checked again in memory, because the row may
                                    ' have matched the query through a different date.
                                    If doc_dtInizio >= dtStart And doc_dtInizio <= dtEnd Then
                                        Dim evs = New clCalendarEvent(BaseApp.GetStringFormat("Inizio {0} {1}", tdescr, doc_ci),
                                                                      doc_dtInizio, "#007bff")
                                        ' The list is created only when the first event is found,
                                        ' so no events means Nothing is returned.
                                        If arEvents Is Nothing Then
                                            arEvents = New ArrayList From {evs}
                                        Else
                                            arEvents.Add(evs)
                                        End If
                                    End If

                                    ' End dates are shown in green.
                                    If doc_dtFine >= dtStart And doc_dtFine <= dtEnd Then
                                        Dim evs = New clCalendarEvent(BaseApp.GetStringFormat("Fine {0} {1}", tdescr, doc_ci),
                                                                      doc_dtFine, "#28a745")
                                        If arEvents Is Nothing Then
                                            arEvents = New ArrayList From {evs}
                                        Else
                                            arEvents.Add(evs)
                                        End If
                                    End If

                                    ' Deadlines are shown in red.
                                    If doc_dtScadenza >= dtStart And doc_dtScadenza <= dtEnd Then
                                        Dim evs = New clCalendarEvent(BaseApp.GetStringFormat("Scadenza {0} {1}", tdescr, doc_ci),
                                                                      doc_dtScadenza, "#dc3545")
                                        If arEvents Is Nothing Then
                                            arEvents = New ArrayList From {evs}
                                        Else
                                            arEvents.Add(evs)
                                        End If
                                    End If

                                    ' Delivery dates are shown in grey.
                                    If doc_dtConsegnaDirezione >= dtStart And doc_dtConsegnaDirezione <= dtEnd Then
                                        Dim evs = New clCalendarEvent(BaseApp.GetStringFormat("Consegna {0} {1}", tdescr, doc_ci),
                                                                      doc_dtConsegnaDirezione, "#6c757d")
                                        If arEvents Is Nothing Then
                                            arEvents = New ArrayList From {evs}
                                        Else
                                            arEvents.Add(evs)
                                        End If
                                    End If

                                End While

                            End Using

                        End Using

                        ' Closes the connection explicitly before the Using block disposes it.
                        conn.Close()

                    End Using

                End If

            Catch ex As Exception
                ' The error is logged and any events found so far are discarded, so the calendar
                ' shows no document events.
                arEvents = Nothing
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return arEvents
        End Function

#End Region

    End Class

End Namespace
