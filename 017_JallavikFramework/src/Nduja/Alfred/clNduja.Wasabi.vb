' WasabiActivationCheck, which the Legacy licence window asks of the licence engine: the state of
' the older Wasabi key of this machine, read with the Wasabi engine of this part.
Imports Jallavik.Framework.Nduja.Legacy

Namespace Jallavik.Framework.Nduja.Alfred

    Partial Public Class clNduja

        ''' <summary>
        ''' State of the Wasabi key stored on this machine; sWasabiKey receives its code when one is
        ''' found.
        ''' </summary>
        Public Function WasabiActivationCheck(ByRef sWasabiKey As String) As enWasabiKeyStatus
            Try
                Dim w As New Jallavik.Framework.Wasabi.clWasabi()
                If Not w.LoadFileChiavi() OrElse Not w.TrovaChiave() Then Return enWasabiKeyStatus.NotFound
                sWasabiKey = w.WACodiceWasabi
                If w.CheckChiave() Then Return If(w.WADemo, enWasabiKeyStatus.OKDemo, enWasabiKeyStatus.OKClassic)
                Return If(w.WADataAbbScadenza < Date.Now, enWasabiKeyStatus.Expired, enWasabiKeyStatus.Revoked)
            Catch ex As Exception
                Return enWasabiKeyStatus.Exception
            End Try
        End Function

    End Class

End Namespace
