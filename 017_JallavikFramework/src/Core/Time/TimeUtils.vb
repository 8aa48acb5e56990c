' Turns dates and time differences into localized phrases, and converts between DateTime and Unix
' timestamps in seconds. DateDS describes a date relative to the local clock as today, yesterday,
' tomorrow, a nearby weekday or a short date; its overloads supply the placeholder text and the
' time-suffix flag. TimeSpanDS describes the distance from now as a list of units joined by commas
' and a final conjunction, with a before/after word. Every word comes from App.BaseApp.GetString
' keys, and Date.MinValue means "no date" to both formatters.
Namespace Jallavik.Framework.Core.Time

    Public Class TimeUtils

        ''' <summary>
        ''' Risoltore la data in formato stringa parlata
        ''' </summary>
        ''' <param name="dtSource">Oggetto DateTime</param>
        ''' <param name="sRimpiazzo">Nuova stringa in cui sostituire N.D</param>
        Public Overloads Shared Function DateDS(ByVal dtSource As Date, ByVal boUsaDataRelativa As Boolean, ByVal sRimpiazzo As String, ByVal boAggiungiTempo As Boolean) As String

            ' Date.MinValue stands for "no date" and yields the sRimpiazzo text.
            Dim sFrase As String = sRimpiazzo
            If dtSource = Date.MinValue Then
                'RESTITUISCE
                Return sFrase
            End If
            ' The relative form compares calendar days only. The absolute form below always prints
            ' date and time and ignores boAggiungiTempo.
            If boUsaDataRelativa Then
                'CALCOLA LA DATA RELATIVA
                Dim dt As Date = DateSerial(dtSource.Year, dtSource.Month, dtSource.Day)
                ' DateSerial drops the time of day on both sides, so 23:59 yesterday against 00:01
                ' today counts as exactly one day.
                Dim dtNOW As Date = DateSerial(Now.Year, Now.Month, Now.Day)
                Dim sPostfix As String = If(boAggiungiTempo, ", " + dtSource.ToShortTimeString(), String.Empty)
                ' The result is positive for past dates and negative for future ones: a source on
                ' the 3rd with today the 5th gives 2.
                Dim lng As Long = DateDiff(DateInterval.Day, dt, dtNOW, FirstDayOfWeek.Monday, FirstWeekOfYear.Jan1)
                ' Differences of 0, 1 and -1 get their own words; everything else falls to the
                ' weekday or short-date branch.
                If lng = 0 Then
                    sFrase = App.BaseApp.GetString("Oggi") & sPostfix
                ElseIf lng = 1 Then
                    sFrase = App.BaseApp.GetString("Ieri") & sPostfix
                ElseIf lng = -1 Then
                    sFrase = App.BaseApp.GetString("Domani") & sPostfix
                Else
                    Dim boProssimo As Boolean = False
                    ' A negative difference marks a future date; the sign is kept in boProssimo
                    ' and lng becomes its absolute value.
                    If lng < 0 Then
                        boProssimo = True
                        lng *= -1
                    Else
                        boProssimo = False
                    End If
                    ' Dates 2 to 7 days away in either direction show the weekday text plus the
                    ' day of month. A future Monday the 10th seen from Wednesday the 5th gives the
                    ' Lunedì text, then 10, then the lower-cased Prossimo marker in parentheses.
                    If lng <= 7 Then
                        Select Case dtSource.DayOfWeek
                            Case DayOfWeek.Monday
                                sFrase = App.BaseApp.GetString("Lunedì") & " " & dtSource.Day
                            Case DayOfWeek.Tuesday
                                sFrase = App.BaseApp.GetString("Martedì") & " " & dtSource.Day
                            Case DayOfWeek.Wednesday
                                sFrase = App.BaseApp.GetString("Mercoledì") & " " & dtSource.Day
                            Case DayOfWeek.Thursday
                                sFrase = App.BaseApp.GetString("Giovedì") & " " & dtSource.Day
                            Case DayOfWeek.Friday
                                sFrase = App.BaseApp.GetString("Venerdì") & " " & dtSource.Day
                            Case DayOfWeek.Saturday
                                sFrase = App.BaseApp.GetString("Sabato") & " " & dtSource.Day
                            Case DayOfWeek.Sunday
                                sFrase = App.BaseApp.GetString("Domenica") & " " & dtSource.Day
                        End Select
                        ' The time suffix goes after the day number and before any Prossimo
                        ' marker.
                        sFrase &= sPostfix
                        If boProssimo = True Then
                            sFrase &= " (" & App.BaseApp.GetString("Prossimo").ToLower() & ")"
                        End If
                    Else
                        'DATA NORMALE
                        sFrase = dtSource.ToShortDateString & sPostfix
                    End If
                End If
            Else
                sFrase = dtSource.ToShortDateString & " - " & dtSource.ToShortTimeString
            End If

            'RESTITUISCE
            Return sFrase
        End Function

        ''' <summary>
        ''' Uses the N.D. text as placeholder and turns the time suffix on.
        ''' </summary>
        Public Overloads Shared Function DateDS(ByVal dtSource As Date, ByVal boUsaDataRelativa As Boolean) As String
            Return DateDS(dtSource, boUsaDataRelativa, App.BaseApp.GetString("N.D."), True)
        End Function

        ''' <summary>
        ''' Keeps the caller's placeholder and turns the time suffix on.
        ''' </summary>
        Public Overloads Shared Function DateDS(ByVal dtSource As Date, ByVal boUsaDataRelativa As Boolean, ByVal sRimpiazzo As String) As String
            Return DateDS(dtSource, boUsaDataRelativa, sRimpiazzo, True)
        End Function

        ''' <summary>
        ''' Uses the N.D. text as placeholder and keeps the caller's time-suffix choice.
        ''' </summary>
        Public Overloads Shared Function DateDS(ByVal dtSource As Date, ByVal boUsaDataRelativa As Boolean, ByVal boAggiungiTempo As Boolean) As String
            Return DateDS(dtSource, boUsaDataRelativa, App.BaseApp.GetString("N.D."), boAggiungiTempo)
        End Function

        ''' <summary>
        ''' Risoltore della data in formato stringa
        ''' </summary>
        ''' <param name="dtIN">Oggetto DateTime</param>
        Public Shared Function TimeSpanDS(ByVal dtIN As DateTime) As String

            'INIZIALIZZAZIONE VALORI DI DEFAULT
            Dim sFrase As String = String.Empty
            ' voTS is dtIN minus Now, so it is positive for future moments and negative for past
            ' ones.
            Dim voTS As TimeSpan

            Try
                'REALIZZA UNO STACK DI GESTIONE DELLE STRINGHE
                Dim stkLog As New Stack(Of String)
                Dim sItem As String

                'INTERCETTA IL CASO IN CUI DTIN E' "NOTHING"
                If dtIN = Date.MinValue Then
                    sFrase = App.BaseApp.GetString("N.D.")
                Else
                    'CALCOLA LO SPAZIO TEMPORALE TRA DTIN E ADESSO
                    voTS = dtIN.Subtract(Now())
                    ' Drops sub-millisecond ticks toward zero, because VB Mod keeps the sign:
                    ' 12,345 ticks become 10,000 (1 ms) and -12,345 become -10,000. Anything under
                    ' 1 ms therefore reads as Adesso.
                    voTS = New TimeSpan(voTS.Ticks - (voTS.Ticks Mod TimeSpan.TicksPerMillisecond))

                    'INTERCETTA IL CASO IN CUI NON CI SIA DIFFERENZA TEMPORALE
                    If voTS.Ticks = 0 Then
                        sFrase = App.BaseApp.GetString("Adesso")
                    Else
                        'CALCOLA IL VIRTUALTIMESPAN
                        'SI NOTI PER I PRIMI 7 GIORNI VIENE UTILIZZATA L'INTERPOLAZIONE TRA UNITA' DI TEMPO INTERE CON AFFINAMENTO
                        'DI MINUTI, SECONDI E MILLISECONDI. OLTRE I 7 GIORNI SI LASCIA PERDERE AFFINAMENTO E "INFINITESIMI" DI TEMPO

                        If Math.Abs(voTS.Days) < 7 Then

                            ' Finer units are only added while every larger unit is zero.
                            ' Milliseconds need zero minutes, hours and days; seconds need zero
                            ' hours and days; minutes need zero days. Hours and days are added for
                            ' anything under 7 days.
                            If Math.Abs(voTS.Days) < 1 Then

                                If Math.Abs(voTS.Hours) < 1 Then

                                    ' Items are pushed smallest first so that popping yields the
                                    ' largest unit first. For 1 day, 3 hours and 20 minutes, only
                                    ' hours and days are pushed, and the phrase reads day,
                                    ' conjunction, hours.
                                    If Math.Abs(voTS.Minutes) < 1 Then
                                        If Math.Abs(voTS.Milliseconds) = 1 Then
                                            stkLog.Push(String.Format("{0} " & App.BaseApp.GetString("Millisecondo").ToLower, Math.Abs(voTS.Milliseconds)))
                                        ElseIf Math.Abs(voTS.Milliseconds) > 1 Then
                                            stkLog.Push(String.Format("{0} " & App.BaseApp.GetString("Millisecondi").ToLower, Math.Abs(voTS.Milliseconds)))
                                        End If
                                    End If

                                    If Math.Abs(voTS.Seconds) = 1 Then
                                        stkLog.Push(String.Format("{0} " & App.BaseApp.GetString("Secondo").ToLower, Math.Abs(voTS.Seconds)))
                                    ElseIf Math.Abs(voTS.Seconds) > 1 Then
                                        stkLog.Push(String.Format("{0} " & App.BaseApp.GetString("Secondi").ToLower, Math.Abs(voTS.Seconds)))
                                    End If
                                End If

                                If Math.Abs(voTS.Minutes) = 1 Then
                                    stkLog.Push(String.Format("{0} " & App.BaseApp.GetString("Minuto").ToLower, Math.Abs(voTS.Minutes)))
                                ElseIf Math.Abs(voTS.Minutes) > 1 Then
                                    stkLog.Push(String.Format("{0} " & App.BaseApp.GetString("Minuti").ToLower, Math.Abs(voTS.Minutes)))
                                End If
                            End If

                            If Math.Abs(voTS.Hours) = 1 Then
                                stkLog.Push(String.Format("{0} " & App.BaseApp.GetString("Ora").ToLower, Math.Abs(voTS.Hours)))
                            ElseIf Math.Abs(voTS.Hours) > 1 Then
                                stkLog.Push(String.Format("{0} " & App.BaseApp.GetString("Ore").ToLower, Math.Abs(voTS.Hours)))
                            End If

                            If Math.Abs(voTS.Days) = 1 Then
                                stkLog.Push(String.Format("{0} " & App.BaseApp.GetString("Giorno").ToLower, Math.Abs(voTS.Days)))
                            ElseIf Math.Abs(voTS.Days) > 1 Then
                                stkLog.Push(String.Format("{0} " & App.BaseApp.GetString("Giorni").ToLower, Math.Abs(voTS.Days)))
                            End If
                        Else
                            'CONTROLLA SE IL PERIODO DATESTART-DATEEND E' ABBASTANZA LUNGO DA INTERPRETATO DETERMINANDOE GLI ANNI
                            'ED LE SETTIMANE

                            Dim lngArrYY As Integer = Math.Abs(voTS.Days) \ 365
                            Dim lngArrMM As Integer = (Math.Abs(voTS.Days) - (365 * lngArrYY)) \ 30
                            Dim lngArrWW As Integer = (Math.Abs(voTS.Days) - (365 * lngArrYY) - (30 * lngArrMM)) \ 7
                            Dim lngArrDD As Integer = Math.Abs(voTS.Days) - (365 * lngArrYY) - (30 * lngArrMM) - (7 * lngArrWW)

                            If lngArrDD = 1 Then
                                stkLog.Push(String.Format("{0} " & App.BaseApp.GetString("Giorno").ToLower, lngArrDD))
                            ElseIf lngArrDD > 1 Then
                                stkLog.Push(String.Format("{0} " & App.BaseApp.GetString("Giorni").ToLower, lngArrDD))
                            End If

                            If lngArrWW = 1 Then
                                stkLog.Push(String.Format("{0} " & App.BaseApp.GetString("Settimana").ToLower, lngArrWW))
                            ElseIf lngArrWW > 1 Then
                                stkLog.Push(String.Format("{0} " & App.BaseApp.GetString("Settimane").ToLower, lngArrWW))
                            End If

                            If lngArrMM = 1 Then
                                stkLog.Push(String.Format("{0} " & App.BaseApp.GetString("Mese").ToLower, lngArrMM))
                            ElseIf lngArrMM > 1 Then
                                stkLog.Push(String.Format("{0} " & App.BaseApp.GetString("Mesi").ToLower, lngArrMM))
                            End If

                            If lngArrYY = 1 Then
                                stkLog.Push(String.Format("{0} " & App.BaseApp.GetString("Anno").ToLower, lngArrYY))
                            ElseIf lngArrYY > 1 Then
                                stkLog.Push(String.Format("{0} " & App.BaseApp.GetString("Anni").ToLower, lngArrYY))
                            End If
                        End If

                        'COMPILA LA STRINGA in base all'ordine in cui sono messi all'interno del vettore
                        Do While stkLog.Count
                            sItem = stkLog.Pop()
                            ' The first popped item starts the phrase and the last one is joined
                            ' with the E conjunction. Any items in between are joined with a
                            ' comma, so three items read "A, B e C".
                            If sFrase = vbNullString Then
                                sFrase = sItem
                            ElseIf stkLog.Count = 0 Then
                                sFrase &= String.Format(" {0} {1}", App.BaseApp.GetString("E").ToLower, sItem)
                            Else
                                sFrase &= String.Format(", {1}", stkLog.Count, sItem)
                            End If
                        Loop
                    End If
                    ' A past moment gets the Fa word appended and a future one gets the Tra word
                    ' prepended. A zero span, as with Adesso, gets neither.
                    If voTS.Ticks < 0 Then
                        sFrase &= " " & App.BaseApp.GetString("Fa").ToLowerInvariant
                    ElseIf voTS.Ticks > 0 Then
                        sFrase = App.BaseApp.GetString("Tra") & " " & sFrase
                    End If

                End If
            Catch ex As Exception
                ' If an exception occurs, a phrase that is already partly built is kept; otherwise
                ' dtIN.ToString is returned. The exception always goes to the global logger.
                If sFrase = String.Empty Then      'INTERCETTA L'ECCEZIONE
                    sFrase = dtIN.ToString
                End If
                App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return sFrase

        End Function

        ''' <summary>
        ''' Adds the seconds to the Unix epoch in UTC, so 86400 gives one day after the epoch and
        ''' negative values give earlier moments. The result always has DateTimeKind.Utc.
        ''' </summary>
        Public Shared Function FromUTCUnixTimeStampToUTCDateTime(ByVal lngIncrement As Long) As DateTime
            Return New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddSeconds(lngIncrement)
        End Function

        ''' <summary>
        ''' Restituisce un Long relativo in secondi alla data UTCDateTime.
        ''' </summary>
        ''' <param name="dtOriginalDateTime">Valore DateTime corrente (non UTC) da convertire</param>
        ''' <returns>Long</returns>
        ''' <remarks>I valori calcolati devono comunque sommarsi o sottrarsi ad un valore di base, si consiglia di verificare 
        ''' il risultato del tipo restituito se negativo dalla chiamata della function</remarks>
        Public Shared Function FromDateTimeToUTCUnixTimeStamp(ByVal dtOriginalDateTime As DateTime) As Long
            ' ToUniversalTime treats Local and Unspecified values as local time and leaves Utc
            ' values as they are. CLng rounds the fractional seconds to the nearest whole number,
            ' and moments before the epoch give negative results.
            Return CLng((dtOriginalDateTime.ToUniversalTime() - New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds)
        End Function

        ''' <summary>
        ''' All members are Shared, and the protected constructor lets only derived classes create
        ''' instances.
        ''' </summary>
        Protected Sub New()

        End Sub

    End Class

End Namespace
