' The ISpicyGUI members that this older licence window lacked, written in terms of its own: the
' licence values are the columns of its licence row, as the other licence windows read them.
Imports Jallavik.Framework.Core.Log

Namespace Jallavik.Framework.Nduja

    Partial Public MustInherit Class clBaseNdujaGUI

        ''' <summary>
        ''' Warning by default, so a level at or above it is what the window shows unless the caller
        ''' changes it.
        ''' </summary>
        Public Property DisplaySeverity As enGlobalLoggerSeverity = enGlobalLoggerSeverity.Warning Implements Security.ISpicyGUI.DisplaySeverity

        ''' <summary>
        ''' Bridges the enum form to the string form through the member name that ToString gives.
        ''' </summary>
        Public ReadOnly Property LeftDays(ByVal byIntervalType As enNdujaIntervalType) As Integer Implements Security.ISpicyGUI.LeftDays
            Get
                Return Me.LeftDays(byIntervalType.ToString())
            End Get
        End Property

        ''' <summary>
        ''' The form is not used; the call goes straight to the parameterless check.
        ''' </summary>
        Public Function CheckUpdates(ByVal frm As Form) As Boolean Implements Security.ISpicyGUI.CheckUpdates
            Return Me.CheckUpdates()
        End Function

        Public Function GetLicenseValue(Of T)(ByVal byType As enNdujaValueType, ByVal objDefaultValue As T) As T Implements Security.ISpicyGUI.GetLicenseValue
            ' Nothing as the external row makes the full overload fall back to the current licence
            ' row.
            Return GetLicenseValue(byType, objDefaultValue, Nothing)
        End Function

        ''' <summary>A value of the licence row (the given one, else the current one); objDefaultValue when there is none.</summary>
        Public Overridable Function GetLicenseValue(Of T)(ByVal byType As enNdujaValueType, ByVal objDefaultValue As T, ByVal rowLicenseExternal As DataRow) As T Implements Security.ISpicyGUI.GetLicenseValue
            Dim row As DataRow = If(rowLicenseExternal, Me.LicenceRow)
            If row Is Nothing Then Return objDefaultValue
            Dim sColumn As String
            Select Case byType
                ' The whole row is returned, cast to T, so T must be DataRow or a type that
                ' DataRow converts to.
                Case enNdujaValueType.LicenseRow : Return CType(CObj(row), T)
                Case enNdujaValueType.PurchaseAccessCode : sColumn = "CODICEACCESSO"
                Case enNdujaValueType.LicenseKey : sColumn = "CHIAVE"
                ' State and last state read the same column, so both give the same value here.
                Case enNdujaValueType.LicenseState, enNdujaValueType.LicenseLastState : sColumn = "ULTIMO_GET_STATUS_001"
                Case enNdujaValueType.LicenseType : sColumn = "TIPO"
                Case enNdujaValueType.LicenseValidityDays : sColumn = "GIORNI_VALIDITA"
                Case enNdujaValueType.LicensePendingDays : sColumn = "GIORNI_RINNOVABILITA"
                Case enNdujaValueType.LicenseProductVersion : sColumn = "CODICE_PRODOTTO"
                ' Start and activation dates share one column.
                Case enNdujaValueType.LicenseStartedAt, enNdujaValueType.LicenseActivatedAt : sColumn = "DATA_ATTIVAZIONE"
                Case enNdujaValueType.LicenseExpiredAt : sColumn = "DATA_SCADENZA"
                ' The description comes from the window, not from the row.
                Case enNdujaValueType.LicenseDetailedDescription : Return CType(CObj(Me.LicenceDetailedDescription), T)
                Case Else : Return objDefaultValue
            End Select
            ' A column that is missing or holds DBNull gives the default instead of an error.
            If Not row.Table.Columns.Contains(sColumn) OrElse row.IsNull(sColumn) Then Return objDefaultValue
            ' CType converts the stored value to T, so T must be a type that the column's value
            ' can convert to.
            Return CType(row(sColumn), T)
        End Function

    End Class

End Namespace
