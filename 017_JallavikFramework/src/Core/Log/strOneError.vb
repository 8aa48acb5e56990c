' Holds the data for one logged error or message box as a value-type structure, and Reset returns
' most of its fields to defaults so it can be reused.
Namespace Jallavik.Framework.Core.Log
Public Structure strOneError

  Public dtStamp As Date

  Public IDRif As Integer

  Public TitleWIN As String
  Public TitlePrompt As String

  Public OriginalPrompt As String
  Public DisplayedPrompt As String

  Public Para() As String
  Public DS As String

  Public DebugInfo As String
  Public LastException As Exception

  Public WinStyle As enMsgBoxStyle

  Public Severity As enGlobalLoggerSeverity

  Public IsInternal As Boolean


  '' Valori impostati al momento della visualizzazione
  Public CustomButtons() As String
  Public SecurityAuthorization As Users.clAutorizzazioneUtente
  ''' <summary>
  ''' One-shot flag: when True, the next Reset keeps DebugInfo and LastException and then sets the
  ''' flag back to False itself.
  ''' </summary>
  Public DoNotResetException As Boolean

  Public Area As String
  Public ButtonPressed As enMsgBoxResult
  Public AppCI As String
  Public ComputerCI As String
  Public UserWIN As String

  ''' <summary>
  ''' Leaves ButtonPressed, AppCI, ComputerCI and UserWIN unchanged, so they keep their previous
  ''' values.
  ''' </summary>
  Public Sub Reset()

    dtStamp = Now

    IDRif = Integer.MinValue

    TitleWIN = String.Empty
    TitlePrompt = String.Empty
    OriginalPrompt = String.Empty
    DisplayedPrompt = String.Empty

    Para = Nothing

    DS = String.Empty

    ' When the flag is False, DebugInfo gets the stack trace at the moment Reset runs, which
    ' includes the call into Reset, and LastException is cleared.
    If Me.DoNotResetException = False Then

      '' Get information from the stack 
      DebugInfo = Environment.StackTrace

      LastException = Nothing
    Else
      ' Reset to default value for next use
      Me.DoNotResetException = False

    End If

    WinStyle = enMsgBoxStyle.ApplicationModal

    Severity = enGlobalLoggerSeverity.DBGDebug

    IsInternal = False

    CustomButtons = Nothing

    SecurityAuthorization = Nothing

    Area = String.Empty

  End Sub

End Structure
End Namespace
