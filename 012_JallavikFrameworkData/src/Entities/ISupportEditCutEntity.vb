' Declares Cut overloads taking a new parent, one also a DataSet source selection, each returning
' a Boolean.
Imports System.Data

Namespace Entities
	Public Interface ISupportEditCutEntity(Of TParentEntity As Class)

		Function Cut(ByVal cParentNew As TParentEntity) As Boolean
		Function Cut(ByVal cParentNew As TParentEntity, ByVal dsSourceSelection As DataSet) As Boolean

	End Interface
End Namespace
