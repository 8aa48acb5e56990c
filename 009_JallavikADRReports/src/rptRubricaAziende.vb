' Adds extended report functions to the rptRubricaAziende partial class through
' IReportWithExtendedFunctions. Translation and parameter access go to a clReportClassHelper,
' which is created on first use and bound to this report. The query and custom-method entry points
' return False.
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Interfaces

Partial Public Class rptRubricaAziende
    Implements IReportWithExtendedFunctions

#Region " Class Members "

    Private cHelper As clReportClassHelper = Nothing

#End Region

#Region " Public READ-ONLY Properties "

    ''' <summary>
    ''' Lazily creates the helper on first access and reuses the same instance afterwards.
    ''' </summary>
    Public ReadOnly Property Helper() As clReportClassHelper
      Get
        If (cHelper Is Nothing) Then
          cHelper = New clReportClassHelper(Me)
        End If
        Return cHelper
      End Get
    End Property

#End Region

#Region " Public Methods "

    Public Function AutoTranslate() As Boolean Implements IReportWithExtendedFunctions.AutoTranslate
      Return Me.Helper.TranslateReport
    End Function

    ''' <summary>
    ''' Always returns False and runs no query.
    ''' </summary>
    Public Function ExecuteQuery() As Boolean Implements IReportWithExtendedFunctions.ExecuteQuery
      Return False
    End Function

#End Region

#Region " Public Parameter Properties "

    ''' <summary>
    ''' Both get and set pass sName straight to the helper, which owns the parameter lookup.
    ''' </summary>
    Public Property Parameter(ByVal sName As String) As Object Implements IReportWithExtendedFunctions.Parameter
      Get
        Return Me.Helper.ReportParameter(sName)
      End Get
      Set(ByVal value As Object)
        Me.Helper.ReportParameter(sName) = value
      End Set
    End Property

#End Region

    Public ReadOnly Property SupportedFunctions() As enReportExtendedFunctionType Implements IReportWithExtendedFunctions.SupportedFunctions
      Get
        ' Combines two flag values with Or, so callers can test each capability separately.
        Return enReportExtendedFunctionType.AutoTranslate Or enReportExtendedFunctionType.QueryGenerator
      End Get
    End Property

    ''' <summary>
    ''' Returns False for any method name without dispatching anything.
    ''' </summary>
    Public Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean Implements IReportWithExtendedFunctions.EvokeCustomMethod
      Return False
    End Function
End Class
