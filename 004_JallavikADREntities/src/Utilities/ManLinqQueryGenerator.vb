Imports Jallavik.Framework.Data.Entities
Imports Jallavik.ADR.Entities.Main

Namespace Utilities

	Public Class ManLinqQueryGenerator
		Inherits LinqQueryGenerator(Of adrman)

		Public Sub New(cParentNEW As adrman)

			MyBase.New(cParentNEW)

		End Sub

		Public Overrides Function GenerateQueries() As List(Of System.Collections.IEnumerable)

			' Nothing picks proGenerateQueryAll; any non-Nothing Parameters, even an empty one,
			' picks proGenerateQuerySome.
			If Parameters Is Nothing Then
				Return proGenerateQueryAll(Name)
			Else
				Return proGenerateQuerySome(Name)
			End If

		End Function

	End Class

End Namespace
