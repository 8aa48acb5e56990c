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

#End Region

    End Interface

End Namespace
