Imports Jallavik.Framework.Nduja.Core.Enums


Namespace Jallavik.Framework.Security

    Public Interface ISpicyGUI

#Region " PROPERTIES "

        Property Configuration(ByVal sKey As String) As String

        Property DisplaySeverity As Jallavik.Framework.Core.Log.enGlobalLoggerSeverity

        ''' <summary>
        ''' Remaining days are requested per interval type, so Demo, Valid and Pending can differ.
        ''' </summary>
        ReadOnly Property LeftDays(ByVal byIntervalType As enNdujaIntervalType) As Integer

        ' The members below are the ones the callers use through BaseApp.TasteSpicy, and the ones
        ' every licence window implements.

        ''' <summary>Remaining days for an interval type given by name (a member of enNdujaIntervalType).</summary>
        ReadOnly Property LeftDays(ByVal sType As String) As Integer

        ReadOnly Property AutoUpdater As Jallavik.Framework.AutoUpdater.Core.absAutoUpdater

        Property Resource(ByVal sKey As String) As Object

        ReadOnly Property IsDemo As Boolean

        ReadOnly Property LicenceRow As DataRow

        ReadOnly Property LicenceDetailedDescription As String

        Property ForceAdvice As Boolean

        Property ForceEventDisplay As Boolean

        Event NdujaActivationCompleted As EventHandler(Of System.EventArgs)

        Event CheckOnlineNdujaKeyStatusCompleted As EventHandler(Of EventArgs(Of enNdujaKeyStatus))

#End Region

#Region " METHODS "

        ''' <summary>
        ''' T is inferred from objDefaultValue, so a typed default picks the return type.
        ''' </summary>
        Overloads Function GetLicenseValue(Of T)(ByVal byType As enNdujaValueType, ByVal objDefaultValue As T) As T

        ''' <summary>
        ''' Same lookup, with the license row supplied by the caller.
        ''' </summary>
        Overloads Function GetLicenseValue(Of T)(ByVal byType As enNdujaValueType, ByVal objDefaultValue As T, ByVal rowLicenseExternal As DataRow) As T

        ''' <summary>
        ''' Esegue un check sullo stato della licenza
        ''' </summary>
        Function ShowAdvice() As Boolean

        ''' <summary>
        ''' Same check with a message of the caller, modal or not
        ''' </summary>
        Function ShowAdvice(ByVal sCustomInformationMessage As String, ByVal boIsModal As Boolean) As Boolean

        ''' <summary>
        ''' Handles a licence state read from the server; True when the program may go on
        ''' </summary>
        Function CheckStatus(ByVal sStatus As String) As Boolean

        ''' <summary>
        ''' Stops the licence service and lets the program go on without it
        ''' </summary>
        Function IgnoreAndKillService() As Boolean


        ''' <summary>
        ''' Esegue l'activation wizard di Nduja in caso d'assenza di licenza
        ''' o in caso di licenza in stato di revoca (anche per piu' di 60 giorni)
        ''' </summary>
        Function ActivationWizard() As Boolean

        ''' <summary>
        ''' Esegue un check sullo stato della licenza e gestisce gli stati E RESTITUISCE TRUE o FALSE
        ''' </summary>
        Function CheckActivation() As Boolean

        ''' <summary>
        ''' Esegue un check aggiornamenti
        ''' </summary>
        Function CheckUpdates(ByVal frm As System.Windows.Forms.Form) As Boolean

        ''' <summary>
        ''' Esegue un check aggiornamenti senza finestra di riferimento
        ''' </summary>
        Function CheckUpdates() As Boolean

#End Region

    End Interface

    ''' <summary>
    ''' A licence window driven by a licence engine of type TNduja.
    ''' </summary>
    Public Interface ISpicyGUI(Of TNduja)
        Inherits ISpicyGUI

        ReadOnly Property Nduja As TNduja

        ReadOnly Property LicenseDetailedDescription As String

    End Interface

End Namespace
