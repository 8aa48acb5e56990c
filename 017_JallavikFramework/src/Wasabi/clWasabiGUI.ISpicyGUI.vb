' The ISpicyGUI members that the Wasabi licence window lacked, written in terms of its Wasabi key.
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Nduja.Core.Enums
Imports Jallavik.Framework.Security

Namespace Jallavik.Framework.Wasabi

    Partial Public Class clWasabiGUI

        Public Property DisplaySeverity As enGlobalLoggerSeverity = enGlobalLoggerSeverity.Warning Implements ISpicyGUI.DisplaySeverity

        Public Property ForceEventDisplay As Boolean Implements ISpicyGUI.ForceEventDisplay

        ''' <summary>A Wasabi key has no activation through the Nduja service: these events are never raised.</summary>
        Public Event NdujaActivationCompleted As EventHandler(Of System.EventArgs) Implements ISpicyGUI.NdujaActivationCompleted
        Public Event CheckOnlineNdujaKeyStatusCompleted As EventHandler(Of EventArgs(Of enNdujaKeyStatus)) Implements ISpicyGUI.CheckOnlineNdujaKeyStatusCompleted

        Public ReadOnly Property LeftDays(ByVal byIntervalType As enNdujaIntervalType) As Integer Implements ISpicyGUI.LeftDays
            Get
                Return Me.LeftDays(byIntervalType.ToString())
            End Get
        End Property

        Public ReadOnly Property LicenceDetailedDescription As String Implements ISpicyGUI.LicenceDetailedDescription
            Get
                Return If(Me.Wasabi Is Nothing, String.Empty, Me.Wasabi.WADescrizioneAbbonamento)
            End Get
        End Property

        Public Function GetLicenseValue(Of T)(ByVal byType As enNdujaValueType, ByVal objDefaultValue As T) As T Implements ISpicyGUI.GetLicenseValue
            Return GetLicenseValue(byType, objDefaultValue, Nothing)
        End Function

        ''' <summary>The values of the Wasabi key that stand for the licence values; objDefaultValue for the others.</summary>
        Public Function GetLicenseValue(Of T)(ByVal byType As enNdujaValueType, ByVal objDefaultValue As T, ByVal rowLicenseExternal As DataRow) As T Implements ISpicyGUI.GetLicenseValue
            Dim w As clWasabi = Me.Wasabi
            If w Is Nothing Then Return objDefaultValue
            Select Case byType
                Case enNdujaValueType.PurchaseAccessCode : Return CType(CObj(w.WACodiceAccesso), T)
                Case enNdujaValueType.LicenseKey : Return CType(CObj(w.WACodiceWasabi), T)
                Case enNdujaValueType.ProductCode, enNdujaValueType.LicenseProductVersion : Return CType(CObj(w.WACodiceProdotto), T)
                Case enNdujaValueType.LicenseStartedAt, enNdujaValueType.LicenseActivatedAt : Return CType(CObj(w.WADataAbbInizio), T)
                Case enNdujaValueType.LicenseExpiredAt : Return CType(CObj(w.WADataAbbScadenza), T)
                Case enNdujaValueType.LicenseDetailedDescription : Return CType(CObj(w.WADescrizioneAbbonamento), T)
                Case Else : Return objDefaultValue
            End Select
        End Function

        ''' <summary>The Wasabi advice takes no message of the caller: it is the same advice.</summary>
        Public Function ShowAdvice(ByVal sCustomInformationMessage As String, ByVal boIsModal As Boolean) As Boolean Implements ISpicyGUI.ShowAdvice
            Return Me.ShowAdvice()
        End Function

        ''' <summary>A Wasabi key is checked on this machine, not with a server state: the check is the activation check.</summary>
        Public Function CheckStatus(ByVal sStatus As String) As Boolean Implements ISpicyGUI.CheckStatus
            Return Me.CheckActivation()
        End Function

        ''' <summary>A Wasabi window runs no licence service.</summary>
        Public Function IgnoreAndKillService() As Boolean Implements ISpicyGUI.IgnoreAndKillService
            Return True
        End Function

        Public Function CheckUpdates(ByVal frm As Form) As Boolean Implements ISpicyGUI.CheckUpdates
            Return Me.CheckUpdates()
        End Function

    End Class

End Namespace
