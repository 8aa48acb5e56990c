' Holds one calendar entry (title, start, all-day flag, color) and serializes it through ToString
' as a JavaScript object literal, using single-quoted strings and new Date(...) for the start.
Imports System.Text

Namespace AdminLTE.Core

    Public Class clCalendarEvent

#Region " Members "
        Private sTitle As String
        Private dtStart As Date
        Private boAllDay As Boolean
        Private sColor As String
#End Region

#Region " Constructors "

        ''' <summary>
        ''' Initializes a new instance of <see cref="clCalendarEvent"/> object.
        ''' </summary>
        Protected Sub New()
            ' Defaults for a derived class that calls this constructor directly. The public
            ' overloads run it first and then overwrite every field through the properties.
            Me.sTitle = String.Empty
            Me.dtStart = Date.MinValue
            Me.boAllDay = False
            Me.sColor = String.Empty
        End Sub

        Public Sub New(ByVal sTitleNEW As String,
                       ByVal dtStartNEW As Date)
            ' The shorter overloads default to an all-day event with no color, which makes
            ' ToString omit both the time of day and the color entry.
            Me.New(sTitleNEW, dtStartNEW, String.Empty, True)
        End Sub

        Public Sub New(ByVal sTitleNEW As String,
                       ByVal dtStartNEW As Date,
                       ByVal sColorNEW As String)
            Me.New(sTitleNEW, dtStartNEW, sColorNEW, True)
        End Sub

        Public Sub New(ByVal sTitleNEW As String,
                       ByVal dtStartNEW As Date,
                       ByVal sColorNEW As String,
                       ByVal boAllDayNEW As Boolean)
            Me.New()

            Me.Title = sTitleNEW
            Me.Start = dtStartNEW
            Me.AllDay = boAllDayNEW
            Me.Color = sColorNEW
        End Sub

#End Region

#Region " Properties "

        Public Property Title As String
            Get
                Return Me.sTitle
            End Get
            Set(value As String)
                Me.sTitle = value
            End Set
        End Property

        Public Property Start As Date
            Get
                Return Me.dtStart
            End Get
            Set(value As Date)
                Me.dtStart = value
            End Set
        End Property

        Public Property AllDay As Boolean
            Get
                Return Me.boAllDay
            End Get
            Set(value As Boolean)
                Me.boAllDay = value
            End Set
        End Property

        Public Property Color As String
            Get
                Return Me.sColor
            End Get
            Set(value As String)
                Me.sColor = value
            End Set
        End Property

#End Region

#Region " Methods "

        Public Overrides Function ToString() As String
            Dim sbEvent As StringBuilder = New StringBuilder("{ ")

            ' Title must not be Nothing. Single quotes are dropped, not escaped, so "it's" becomes
            ' "its" inside the quoted string. Backslashes and line breaks are escaped.
            sbEvent.AppendFormat("title: '{0}'", Me.Title.Replace("\", "\\").Replace("'", String.Empty).Replace(vbCr, "\r").Replace(vbLf, "\n"))

            ' JavaScript Date months are zero-based, hence Month - 1, so a Start in month 12 is
            ' written as 11. All-day events emit only year, month and day; the timed form adds
            ' hour and minute but never seconds.
            If Me.AllDay Then
                sbEvent.AppendFormat(", start: new Date({0}, {1}, {2}), allDay: true", Me.Start.Year, Me.Start.Month - 1, Me.Start.Day)
            Else
                sbEvent.AppendFormat(", start: new Date({0}, {1}, {2}, {3}, {4})", Me.Start.Year, Me.Start.Month - 1, Me.Start.Day, Me.Start.Hour, Me.Start.Minute)
            End If

            ' An empty or Nothing color omits the key entirely, while a non-empty one is written
            ' between single quotes exactly as stored.
            If Not String.IsNullOrEmpty(Me.Color) Then
                sbEvent.AppendFormat(", color: '{0}'", Me.Color)
            End If

            sbEvent.Append(" }")

            Return sbEvent.ToString
        End Function

#End Region

    End Class

End Namespace
