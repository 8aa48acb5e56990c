' The ISpicyGUI members that absBaseSpicyGUI lacked (the ones the callers use through
' BaseApp.TasteSpicy and that the older licence windows implement), written in terms of its own.
Imports Jallavik.Framework.Security

Namespace Jallavik.Framework.Nduja.Core

    Partial Public MustInherit Class absBaseSpicyGUI

        Public ReadOnly Property LeftDays(ByVal sType As String) As Integer Implements ISpicyGUI.LeftDays
            Get
                Return Me.LeftDays(CType([Enum].Parse(GetType(enNdujaIntervalType), sType, True), enNdujaIntervalType))
            End Get
        End Property

        Public Overridable ReadOnly Property LicenceRow As DataRow Implements ISpicyGUI.LicenceRow
            Get
                Return Nothing
            End Get
        End Property

        Public Overridable ReadOnly Property LicenceDetailedDescription As String Implements ISpicyGUI.LicenceDetailedDescription
            Get
                Return String.Empty
            End Get
        End Property

        Public Property ForceAdvice As Boolean Implements ISpicyGUI.ForceAdvice

        Public Property ForceEventDisplay As Boolean Implements ISpicyGUI.ForceEventDisplay

        ''' <summary>
        ''' A licence state from the server: an empty one or one starting with "OK" shows the advice
        ''' (ShowAdvice decides whether the program goes on); any other state is reported as revoked.
        ''' </summary>
        Public Overridable Function CheckStatus(ByVal sStatus As String) As Boolean Implements ISpicyGUI.CheckStatus
            Dim sCurrent As String = If(sStatus, String.Empty).Replace(ControlChars.Quote, String.Empty)
            If sCurrent.Length = 0 OrElse sCurrent.StartsWith("OK", StringComparison.OrdinalIgnoreCase) Then
                OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.OKClassic)
                Return Me.ShowAdvice()
            End If
            OnCheckOnlineNdujaKeyStatusCompleted(enNdujaKeyStatus.Revoked)
            Return False
        End Function

        ''' <summary>Nothing runs in the background here, so there is no service to stop.</summary>
        Public Overridable Function IgnoreAndKillService() As Boolean Implements ISpicyGUI.IgnoreAndKillService
            Return True
        End Function

        Public Overridable Function CheckUpdates() As Boolean Implements ISpicyGUI.CheckUpdates
            Return Me.CheckUpdates(Nothing)
        End Function

    End Class

    Partial Public MustInherit Class absBaseSpicyGUI(Of TNduja As {New, absNduja})

        Public Overrides ReadOnly Property LicenceRow As DataRow
            Get
                Return If(Me.Nduja Is Nothing, Nothing, Me.Nduja.LicenseRow)
            End Get
        End Property

        Public Overrides ReadOnly Property LicenceDetailedDescription As String
            Get
                Return Me.LicenseDetailedDescription
            End Get
        End Property

    End Class

End Namespace
