Imports System.Text

Namespace Gentelella.Core

    ''' <summary>
    ''' Informazioni da pubblicare in un calendario come evento singolo
    ''' </summary>
    Public Class clCalendarEvent
#Region " <Properties> "
        ''' <summary>
        ''' Titolo da pubblicare nell'evento
        ''' </summary>
        Public Property Title As String = String.Empty

        ''' <summary>
        ''' Data o data e ora di inizio dell'evento
        ''' </summary>
        Public Property Start As Date = Date.MinValue

        ''' <summary>
        ''' Indica se l'evento dura per tutto il giorno
        ''' </summary>
        Public Property AllDay As Boolean = False

        ''' <summary>
        ''' Colore da attribuire al testo
        ''' </summary>
        Public Property Color As String = String.Empty
#End Region 'Properties

#Region " Conversione in stringa Javascript "

        ''' <summary>
        ''' Restituisce una stringa corrispondente all'istanza corrente e formattata come oggetto Javascript
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sbResult As New StringBuilder("{ ")
            ' Single quotes are removed because the title sits inside a single-quoted JavaScript
            ' string; "L'officina" becomes "Lofficina". Backslashes and line breaks are escaped.
            sbResult.AppendFormat("title: '{0}'", Me.Title.Replace("\", "\\").Replace("'", String.Empty).Replace(vbCr, "\r").Replace(vbLf, "\n"))
            ' JavaScript Date months run from 0 to 11, so month 3 is written as 2. Timed events
            ' keep only hour and minute; seconds are dropped and allDay is omitted.
            If Me.AllDay Then
                'month is 0-based
                sbResult.AppendFormat(", start: new Date({0}, {1}, {2}), allDay: true", Me.Start.Year, Me.Start.Month - 1, Me.Start.Day)
            Else
                'month is 0-based
                sbResult.AppendFormat(", start: new Date({0}, {1}, {2}, {3}, {4})", Me.Start.Year, Me.Start.Month - 1, Me.Start.Day, Me.Start.Hour, Me.Start.Minute)
            End If
            ' The color key is left out entirely when no color is set.
            If Not String.IsNullOrEmpty(Me.Color) Then
                sbResult.AppendFormat(", color: '{0}'", Me.Color)
            End If
            sbResult.Append(" }")

            Return sbResult.ToString
        End Function
#End Region 'Conversione in stringa Javascript

#Region " <Constructor> "

        ''' <summary>
        ''' Crea una nuova istanza corrispondente ad un oggetto clCalendarEvent
        ''' </summary>
        Protected Sub New()
            ' Protected, so code outside subclasses must supply at least a title and a start.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Crea una nuova istanza corrispondente ad un oggetto clCalendarEvent
        ''' </summary>
        ''' <param name="sTitleNEW">Titolo da pubblicare nell'evento</param>
        ''' <param name="dtStartNEW">Data o data e ora di inizio dell'evento</param>
        Public Sub New(sTitleNEW As String, dtStartNEW As Date)
            ' The two- and three-argument constructors always make all-day events; only the
            ' four-argument one can create a timed event.
            Me.New(sTitleNEW, dtStartNEW, String.Empty, True)
        End Sub

        ''' <summary>
        ''' Crea una nuova istanza corrispondente ad un oggetto clCalendarEvent
        ''' </summary>
        ''' <param name="sTitleNEW">Titolo da pubblicare nell'evento</param>
        ''' <param name="dtStartNEW">Data o data e ora di inizio dell'evento</param>
        ''' <param name="sColorNEW">Colore da attribuire al testo</param>
        Public Sub New(sTitleNEW As String, dtStartNEW As Date, sColorNEW As String)
            Me.New(sTitleNEW, dtStartNEW, sColorNEW, True)
        End Sub

        ''' <summary>
        ''' Crea una nuova istanza corrispondente ad un oggetto clCalendarEvent
        ''' </summary>
        ''' <param name="sTitleNEW">Titolo da pubblicare nell'evento</param>
        ''' <param name="dtStartNEW">Data o data e ora di inizio dell'evento</param>
        ''' <param name="sColorNEW">Colore da attribuire al testo</param>
        ''' <param name="boAllDayNEW">Indica se l'evento dura per tutto il giorno</param>
        Public Sub New(sTitleNEW As String, dtStartNEW As Date, sColorNEW As String, boAllDayNEW As Boolean)
            Me.New()
            Me.Title = sTitleNEW
            Me.Start = dtStartNEW
            Me.AllDay = boAllDayNEW
            Me.Color = sColorNEW
        End Sub
#End Region 'Constructor
    End Class

End Namespace
