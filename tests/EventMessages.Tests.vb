Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log

Namespace Jallavik.Tests

    ''' <summary>
    ''' The events that the programs raise find their own messages: EventMan.Generate reads the EventType rows of the
    ''' program's localisation data (the LocalDataSet resource that each program loads at its start), formats the
    ''' arguments of the call into the prompt, and a required field left empty finds its message in the same data.
    ''' </summary>
    Public Class EventMessagesTests

        ''' <summary>Runs a check with the given program's localisation data as the current one, as its start loads it.</summary>
        Private Shared Sub WithLocalisation(tProgram As Type, check As Action(Of clEvent))
            BaseApp.Current(GetType(FrameworkTestApp)).Start(New String() {})
            Dim dsBefore As DataSet = BaseApp.Current.LocaleDataSet
            Try
                BaseApp.Current.LocaleDataSet = BaseApp.GetResource(Of DataSet)(tProgram.Assembly, "LocalDataSet")
                check(BaseApp.Current.EventMan)
            Finally
                BaseApp.Current.LocaleDataSet = dsBefore
            End Try
        End Sub

        ''' <summary>
        ''' ADR: the connection test's failure (130, the framework's) shows the connection and the exception, and the
        ''' removal of an address (11042, ADR's) asks about the address named.
        ''' </summary>
        <Fact>
        Public Sub ADRsEventsFindTheirMessages()
            WithLocalisation(GetType(Global.Jallavik.ADR.App.ADRApp),
                Sub(ev)
                    Assert.True(ev.Generate(130, New InvalidOperationException("Connessione rifiutata"), "Data Source=127.0.0.1,9"))
                    Assert.Equal(130, ev.LastError.IDRif)
                    Assert.Equal("Connessione non riuscita", ev.LastError.TitlePrompt)
                    Assert.Contains("Connessione: Data Source=127.0.0.1,9", ev.LastError.DisplayedPrompt)
                    Assert.Contains("Connessione rifiutata", ev.LastError.DisplayedPrompt)
                    Assert.Equal(enMsgBoxStyle.Critical, ev.LastError.WinStyle)

                    Assert.True(ev.Generate(11042, "Via Roma 1"))
                    Assert.Equal("Eliminare l'indirizzo 'Via Roma 1'?", ev.LastError.DisplayedPrompt)
                    Assert.Equal(enMsgBoxStyle.YesNo Or enMsgBoxStyle.Question, ev.LastError.WinStyle)
                End Sub)
        End Sub

        ''' <summary>
        ''' The machinery program: a failed backup (1409, the framework's) and a company saved with an empty name, whose
        ''' required-field message (ValidateField) reaches the company window's validation event (11060).
        ''' </summary>
        <Fact>
        Public Sub TheMachineryProgramsEventsFindTheirMessages()
            WithLocalisation(GetType(Global.Jallavik.Macchine.App.CEMApp),
                Sub(ev)
                    Assert.True(ev.Generate(1409))
                    Assert.Equal("Backup non riuscito", ev.LastError.TitlePrompt)
                    Assert.StartsWith("Non è stato possibile eseguire il backup del database.", ev.LastError.DisplayedPrompt)

                    Dim sRequired As String = ev.ValidateField(True, "Azienda", "RagioneSociale", enFieldErrorType.NullValue)
                    Assert.Equal("Indicare la ragione sociale dell'azienda.", sRequired)
                    Assert.Equal(String.Empty, ev.ValidateField(False, "Azienda", "RagioneSociale", enFieldErrorType.NullValue))

                    Assert.True(ev.Generate(11060, sRequired))
                    Assert.Equal("Dati non validi", ev.LastError.TitlePrompt)
                    Assert.Equal("Controllare i dati inseriti:" & Environment.NewLine & Environment.NewLine & sRequired, ev.LastError.DisplayedPrompt)
                End Sub)
        End Sub

    End Class

End Namespace
