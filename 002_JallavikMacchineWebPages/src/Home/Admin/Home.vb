' Builds the administration pages of the home area: a calendar, a main page, a sessions page and a
' settings page, each registered under one path with an Italian and an English title. The calendar
' page collects events from the licence or trial state and from project dates in the Progetto
' table, all within a window around the current time. It turns them into a FullCalendar
' initialisation script during Init and stores that script as a resource. It then links the vendor
' libraries and that resource into the page body, and the FullCalendar styles into the head. The
' main page replaces its admin content with an access-denied alert for users whose role is below
' Configuratore.
Imports System.IO
Imports System.Text
Imports System.Data.Common
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Nduja.Core.Enums
Imports Jallavik.Framework.Security
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI.Navajo.Attributes
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Macchine.Web.Core

Namespace Home.Admin

    <NAVPage("/home/admin/calendar.html", "Home | Calendario", "it")>
    <NAVPage("/home/admin/calendar.html", "Home | Calendar", "en")>
    Partial Public Class pageAdminCalendar
        Inherits pageHomeEmpty

        ''' <summary>
        ''' Configuration keys for the calendar share this prefix; the header key is looked up first
        ''' in the current user's configuration and then in the application strings.
        ''' </summary>
        Protected Const CFG_CALENDAR_PREFIX As String = "navajo.fws.config.home.admin.calendar."
        Protected Const CFG_CALENDAR_HEADER As String = CFG_CALENDAR_PREFIX & "header"

        ''' <summary>
        ''' Number of events written into the last generated script; set by proGenerateEventsArray.
        ''' </summary>
        Private iTotEvents As Integer = 0
        Private sCalendarScriptPath As String = String.Empty
        Private sCalendarHeader As String = String.Empty
        ''' <summary>
        ''' MinValue in the date and interval fields means "not yet computed", so the getters below
        ''' fill them in lazily.
        ''' </summary>
        Private tsInterval As TimeSpan = TimeSpan.MinValue
        Private dtDateStart As Date = Date.MinValue
        Private dtDateEnd As Date = Date.MinValue

        Public Sub New()
            MyBase.New
            ' Subscribes the content handler at construction, so it is in place before the base
            ' class raises GeneratingContent.
            AddHandler GeneratingContent, AddressOf pageAdminCalendar_GeneratingContent
        End Sub

        ''' <summary>
        ''' Only Init assigns this, with the path returned by WriteResource; while it is empty,
        ''' proAppendBodyScript emits no page script tag.
        ''' </summary>
        Public Property CalendarScriptPath As String
            Get
                Return sCalendarScriptPath
            End Get
            Protected Set(value As String)
                sCalendarScriptPath = value
            End Set
        End Property

        Public Property CalendarHeader As String
            Get
                ' Resolution order: cached value, then the user's configuration, then the
                ' application string for the same key.
                If String.IsNullOrEmpty(sCalendarHeader) Then
                    sCalendarHeader = clUtente.CurrentUser.Configurazione(CFG_CALENDAR_HEADER)
                    If String.IsNullOrEmpty(sCalendarHeader) Then
                        sCalendarHeader = BaseApp.GetString(CFG_CALENDAR_HEADER)
                        ' A string lookup that gives back the key itself is treated as having no
                        ' value, so no header option is emitted.
                        If sCalendarHeader = CFG_CALENDAR_HEADER Then
                            sCalendarHeader = String.Empty
                        End If
                    End If
                End If
                Return sCalendarHeader
            End Get
            Set(value As String)
                ' Writing a different value also saves it to the current user's configuration, so
                ' it becomes that user's first lookup next time.
                If sCalendarHeader <> value Then
                    sCalendarHeader = value
                    clUtente.CurrentUser.Configurazione(CFG_CALENDAR_HEADER) = sCalendarHeader
                End If
            End Set
        End Property

        Public Property Interval As TimeSpan
            Get
                If tsInterval = TimeSpan.MinValue Then
                    ' Defaults to 180 days, so with no assignment the window runs from 180 days
                    ' before to 180 days after the moment of first read.
                    tsInterval = New TimeSpan(180, 0, 0, 0)
                End If
                Return tsInterval
            End Get
            Set(value As TimeSpan)
                If value <> tsInterval Then
                    tsInterval = value
                End If
            End Set
        End Property

        Public Property DateStart As Date
            Get
                If dtDateStart = Date.MinValue Then
                    ' Cached on first read, so a later change to Interval no longer moves an
                    ' already computed start date; the same holds for DateEnd.
                    dtDateStart = Now.Subtract(Interval)
                End If
                Return dtDateStart
            End Get
            Protected Set(value As Date)
                If dtDateStart <> value Then
                    dtDateStart = value
                End If
            End Set
        End Property

        Public Property DateEnd As Date
            Get
                If dtDateEnd = Date.MinValue Then
                    dtDateEnd = Now.Add(Interval)
                End If
                Return dtDateEnd
            End Get
            Protected Set(value As Date)
                If dtDateEnd <> value Then
                    dtDateEnd = value
                End If
            End Set
        End Property

        Public Overrides Function Init() As Boolean
            If MyBase.Init() Then
                ' The script is produced once here, so the events reflect the data at Init time,
                ' not at render time.
                Dim sScript As String = proGenerateScript()
                If Not String.IsNullOrEmpty(sScript) Then
                    ' The first write names the resource "admincalendar" with a ".js" extension;
                    ' later writes pass the stored path back with no extension so the same
                    ' resource is reused.
                    If String.IsNullOrEmpty(CalendarScriptPath) Then
                        CalendarScriptPath = Me.Parent.Resources.WriteResource(sScript, "admincalendar", ".js")
                    Else
                        CalendarScriptPath = Me.Parent.Resources.WriteResource(sScript, CalendarScriptPath, String.Empty)
                    End If
                End If
                ' A failed or empty script does not fail Init; the page simply renders without the
                ' calendar script.
                Return True
            Else
                Return False
            End If
        End Function

        Protected Overrides Function proAppendBodyScript(ByRef body As tagBody) As Boolean
            If MyBase.proAppendBodyScript(body) Then
                ' Order matters: moment and jQuery UI are loaded before FullCalendar, its locales
                ' follow it, and the generated script comes last so every library it calls already
                ' exists.
                Using New tagScript(body, Path.Combine(VendorsPath, "moment\min\moment.min.js"))
                End Using
                Using New tagScript(body, Path.Combine(VendorsPath, "jquery\dist\jquery-ui.min.js"))
                End Using
                Using New tagScript(body, Path.Combine(VendorsPath, "fullcalendar\dist\fullcalendar.min.js"))
                End Using
                Using New tagScript(body, Path.Combine(VendorsPath, "fullcalendar\dist\locale-all.js"))
                End Using
                If Not String.IsNullOrEmpty(CalendarScriptPath) Then
                    Using New tagScript(body, CalendarScriptPath)
                    End Using
                End If
                Return True
            Else
                Return False
            End If
        End Function

        Private Sub pageAdminCalendar_GeneratingHead(sender As Object, e As CancelEventArgs(Of tagHead)) Handles MyBase.GeneratingHead
            ' Skips the FullCalendar styles when another handler has cancelled head generation.
            If Not e.Cancel Then
                Using New tagLink(e.Value, enLinkRel.stylesheet, Path.Combine(VendorsPath, "fullcalendar\dist\fullcalendar.min.css"))
                End Using
                ' The print stylesheet is bound to the "print" media, so it only applies when
                ' printing.
                Using New tagLink(e.Value, enLinkRel.stylesheet, Path.Combine(VendorsPath, "fullcalendar\dist\fullcalendar.print.css"), "print")
                End Using
            End If
        End Sub

        Protected Function proGenerateScript() As String
            Dim sResult As String = String.Empty
            ' The whole configuration runs inside a jQuery ready handler, so it waits for the
            ' #calendar element to exist.
            Dim sb As New StringBuilder("$(document).ready(function() {")
            Try
                Dim sEvents As String = proGenerateEventsArray()
                ' Returns early in the browser when the FullCalendar plugin is not loaded, rather
                ' than throwing on the missing function.
                sb.AppendLine("if( typeof ($.fn.fullCalendar) === 'undefined'){ return; }")
                sb.AppendLine("console.log('Inizializzazione calendario');")
                sb.AppendLine("var calendar = $('#calendar').fullCalendar({")
                ' The locale falls back to "it" when the application has no localisation;
                ' otherwise it is lower-cased, e.g. "EN" becomes "en".
                sb.AppendFormat("locale: '{0}',", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant()))
                If Not String.IsNullOrEmpty(CalendarHeader) Then
                    ' The header value is inserted verbatim as a JavaScript value, so the
                    ' configured text must already be a valid object literal.
                    sb.AppendFormat("header:{0},", CalendarHeader)
                End If
                sb.AppendLine("selectable: false,")
                sb.AppendLine("selectHelper: false,")
                ' This option has no trailing comma, which is why the events option below starts
                ' with its own leading comma.
                sb.AppendLine("editable: false")
                If Not String.IsNullOrEmpty(sEvents) Then
                    sb.AppendFormat(", events: [ {0} ] ", sEvents)
                End If
                sb.AppendLine("});")
                sb.AppendLine("});")
                sResult = sb.ToString()
            Catch ex As Exception
                ' Any failure yields an empty script, so Init writes no resource and no page
                ' script is linked.
                sResult = String.Empty
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return sResult
        End Function

        Protected Function proGenerateEventsArray() As String
            Dim sb As StringBuilder = Nothing
            Dim aEvents, aPart As ArrayList
            Try
                aEvents = New ArrayList()
                ' Licence or trial events come first, followed by project events within
                ' DateStart..DateEnd; a Nothing or empty part is skipped.
                aPart = proGetNdujaEvents()
                If aPart IsNot Nothing AndAlso aPart.Count > 0 Then
                    aEvents.AddRange(aPart)
                End If
                aPart = proGetProjectEvents(DateStart, DateEnd)
                If aPart IsNot Nothing AndAlso aPart.Count > 0 Then
                    aEvents.AddRange(aPart)
                End If
                iTotEvents = If(aEvents Is Nothing, 0, aEvents.Count)
                If iTotEvents > 0 Then
                    ' Each event's ToString output is taken as one array element; the first starts
                    ' the builder and later ones are separated by " , " lines, so three events
                    ' give "a , b , c" without a trailing separator.
                    For Each oEvent As Object In aEvents
                        If sb Is Nothing Then
                            sb = New StringBuilder(oEvent.ToString())
                        Else
                            sb.AppendLine(" , ")
                            sb.AppendLine(oEvent.ToString())
                        End If
                    Next
                End If
            Catch ex As Exception
                ' On failure the partial text is dropped and an empty string is returned, which
                ' leaves the events option out of the script.
                sb = Nothing
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            If sb IsNot Nothing Then
                Return sb.ToString()
            End If
            Return String.Empty
        End Function

        Protected Overridable Function proGetNdujaEvents() As ArrayList
            Dim aEvents As ArrayList = Nothing
            Try
                ' Nothing is produced in public beta or when no licence component is available;
                ' the result is then Nothing.
                If Not BaseApp.Current.PublicBeta AndAlso BaseApp.Current.TasteSpicy IsNot Nothing Then
                    Dim oSpicy As ISpicyGUI = BaseApp.Current.TasteSpicy
                    If Not oSpicy.IsDemo Then
                        ' For a full licence both events need the licence row; without it the
                        ' result stays Nothing. A missing date falls back to Date.MinValue.
                        Dim drLicense As DataRow = oSpicy.GetLicenseValue(Of DataRow)(enNdujaValueType.LicenseRow, Nothing)
                        If drLicense IsNot Nothing Then
                            aEvents = New ArrayList From {
                                New Gentelella.Core.clCalendarEvent(BaseApp.GetString(Nothing, "Data di inizio abbonamento", String.Empty), oSpicy.GetLicenseValue(Of Date)(enNdujaValueType.LicenseStartedAt, Date.MinValue, drLicense), "#337AB7"),
                                New Gentelella.Core.clCalendarEvent(BaseApp.GetString(Nothing, "Data di fine abbonamento", String.Empty), oSpicy.GetLicenseValue(Of Date)(enNdujaValueType.LicenseExpiredAt, Date.MinValue, drLicense), "#D9534F")
                            }
                        End If
                    Else
                        ' In demo mode the trial start and end dates are shown instead, with the
                        ' same start and end colours as the licence events.
                        aEvents = New ArrayList From {
                            New Gentelella.Core.clCalendarEvent(BaseApp.GetString(Nothing, "Data inizio periodo di prova", String.Empty), oSpicy.GetLicenseValue(Of Date)(enNdujaValueType.DemoStartDate, Date.MinValue), "#337AB7"),
                            New Gentelella.Core.clCalendarEvent(BaseApp.GetString(Nothing, "Data termine periodo di prova", String.Empty), oSpicy.GetLicenseValue(Of Date)(enNdujaValueType.DemoEndDate, Date.MinValue), "#D9534F")
                        }
                    End If
                End If
            Catch ex As Exception
                ' Errors are logged and reported as Nothing, which the caller treats the same as
                ' having no events.
                aEvents = Nothing
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return aEvents
        End Function

        Protected Overridable Function proGetProjectEvents(dtStart As Date, dtEnd As Date) As ArrayList
            Dim aEvents As ArrayList = Nothing
            Try
                ' The connection string is requested with this method's name as the caller; an
                ' empty string skips the query and returns Nothing.
                Dim sConnString As String = BaseApp.Current.ConnectionMan.MyConnection("pageAdminCalendar.proGetProjectEvents").ConnectionString
                If Not String.IsNullOrEmpty(sConnString) Then
                    ' The factory for the configured database type creates the connection, command
                    ' and parameters, so this code names no specific provider.
                    Dim oFactory As DataToolsFactory = DataToolsFactory.Current(BaseApp.Current.ConnectionMan.DatabaseType)
                    ' A project is selected when any one of its start, end or due dates falls
                    ' inside the range, with both bounds inclusive.
                    Dim sSql As String = "SELECT GUID, CI, DS, dtInizio, dtFine, dtScadenza FROM Progetto WHERE (dtInizio >= @dtStart AND dtInizio <= @dtEnd) OR (dtFine >= @dtStart AND dtFine <= @dtEnd) OR (dtScadenza >= @dtStart AND dtScadenza <= @dtEnd) "
                    Using cn As DbConnection = oFactory.Activate(Of DbConnection)(New Object() {sConnString})
                        cn.Open()
                        Using cmd As DbCommand = oFactory.Activate(Of DbCommand)(New Object() {sSql, cn})
                            Dim aParams As Array = New DbParameter() {
                                oFactory.Activate(Of DbParameter)(New Object() {"@dtStart", dtStart}),
                                oFactory.Activate(Of DbParameter)(New Object() {"@dtEnd", dtEnd})
                            }
                            cmd.Parameters.AddRange(aParams)
                            Using dr As DbDataReader = cmd.ExecuteReader()
                                While dr.Read()
                                    ' A null CI becomes an empty string, and single quotes are
                                    ' removed before the value goes into the event titles.
                                    Dim sCI As String = BaseApp.NotNull(Of Object)(dr("CI"), String.Empty).ToString().Replace("'", String.Empty)
                                    ' Null dates become Date.MinValue, which lies before any
                                    ' DateStart computed from the current time, so such dates
                                    ' produce no event.
                                    Dim dtInizio As Date = CDate(BaseApp.NotNull(Of Object)(dr("dtInizio"), Date.MinValue))
                                    Dim dtFine As Date = CDate(BaseApp.NotNull(Of Object)(dr("dtFine"), Date.MinValue))
                                    Dim dtScadenza As Date = CDate(BaseApp.NotNull(Of Object)(dr("dtScadenza"), Date.MinValue))
                                    ' Each date is checked again, because a row matched by one
                                    ' date may have its other dates outside the range; one row
                                    ' gives zero to three events.
                                    If dtInizio >= dtStart And dtInizio <= dtEnd Then
                                        ' Colours mark the kind of date: blue for start, green for
                                        ' end and red for due date.
                                        Dim oEventStart As New Gentelella.Core.clCalendarEvent(BaseApp.GetStringFormat("Inizio del progetto {0}", sCI), dtInizio, "#337AB7")
                                        ' The list is only created on the first match, so a query
                                        ' with no matching dates returns Nothing instead of an
                                        ' empty list.
                                        If aEvents Is Nothing Then
                                            aEvents = New ArrayList From {oEventStart}
                                        Else
                                            aEvents.Add(oEventStart)
                                        End If
                                    End If
                                    If dtFine >= dtStart And dtFine <= dtEnd Then
                                        Dim oEventEnd As New Gentelella.Core.clCalendarEvent(BaseApp.GetStringFormat("Fine del progetto {0}", sCI), dtFine, "#5CB85C")
                                        If aEvents Is Nothing Then
                                            aEvents = New ArrayList From {oEventEnd}
                                        Else
                                            aEvents.Add(oEventEnd)
                                        End If
                                    End If
                                    If dtScadenza >= dtStart And dtScadenza <= dtEnd Then
                                        Dim oEventDue As New Gentelella.Core.clCalendarEvent(BaseApp.GetStringFormat("Scadenza del progetto {0}", sCI), dtScadenza, "#D9534F")
                                        If aEvents Is Nothing Then
                                            aEvents = New ArrayList From {oEventDue}
                                        Else
                                            aEvents.Add(oEventDue)
                                        End If
                                    End If
                                End While
                            End Using
                        End Using
                        cn.Close()
                    End Using
                End If
            Catch ex As Exception
                ' On any database error, events already collected are discarded and Nothing is
                ' returned after logging.
                aEvents = Nothing
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return aEvents
        End Function

    End Class

    <NAVPage("/home/admin/main.html", "Home | Amministrazione", "it")>
    <NAVPage("/home/admin/main.html", "Home | Administration", "en")>
    Partial Public Class pageAdminMain
        Inherits pageHomeEmpty

        Public Sub New()
            MyBase.New
            AddHandler GeneratingContent, AddressOf pageAdminMain_GeneratingContent
        End Sub

        Public Overrides Function Init() As Boolean

            If MyBase.Init() Then
                Dim CU As clUtente = clUtente.CurrentUser
                ' Roles below Configuratore are denied, but Init still returns True, so the page
                ' renders with the alert instead of its admin content.
                If CU.Ruolo < enRuoliUtente.Configuratore Then

                    Dim bsAlert = New Bootstrap.Components.tagBsDivAlert(Bootstrap.Core.Enums.enBsAlertOptions.alert_danger)

                    ' VB names are case-insensitive, so the later uses of p refer to this same
                    ' paragraph.
                    Dim P = New tagP

                    Dim bsH = New tagH(4)
                    Dim iconWarn = New Gentelella.Base.tagGnFAwesome(Gentelella.Core.Enums.enSymbolsAwesome.fa_exclamation_circle)
                    bsH.Tags.Add(iconWarn)

                    ' The heading is added before the paragraph, so the alert shows the icon and
                    ' title above the message.
                    bsAlert.Tags.AddRange({bsH, p}, False)
                    With p
                        ' The message names the user through their CI field value.
                        .Tags.Append(String.Format("L'utente '{0}' non dispone di adeguate autorizzazioni per accedere a questa pagina.", CU.Campi("CI")))

                    End With

                    With bsH
                        ' The leading space separates the title text from the icon added before
                        ' it.
                        .Tags.Append(" " & BaseApp.GetString("Accesso negato"))
                    End With

                    ' Puts the alert in the page's "admin" slot.
                    Me("admin") = bsAlert
                End If
                Return True
            Else
                Return False
            End If
        End Function

    End Class
    ''' <summary>
    ''' Registers the sessions page in both languages; it declares no members of its own and renders
    ''' only what pageHomeEmpty provides.
    ''' </summary>
    <NAVPage("/home/admin/sessions.html", "Home | Sessioni", "it")>
    <NAVPage("/home/admin/sessions.html", "Home | Sessions", "en")>
    Public Class pageAdminSessions
        Inherits pageHomeEmpty

    End Class

    <NAVPage("/home/admin/settings.html", "Home | Impostazioni", "it")>
    <NAVPage("/home/admin/settings.html", "Home | Settings", "en")>
    Partial Public Class pageAdminSettings
        Inherits pageHomeEmpty

        Public Sub New()
            MyBase.New
            ' Subscribes the settings content handler at construction, so it is attached before
            ' the base class raises GeneratingContent.
            AddHandler GeneratingContent, AddressOf pageAdminSettings_GeneratingContent
        End Sub

    End Class
End Namespace
