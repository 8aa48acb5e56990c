' Defines a contract for moving an entity under a new parent, with an overload that also takes a
' DataSet source selection.
Option Explicit On
Option Strict On
Namespace Jallavik.Framework.Data.Entities
   Public Interface ISupportEditCutEntity(Of TParentEntity As Class)


      Function Cut(ByVal cParentNew As TParentEntity, _
                     ByVal dsSourceSelection As DataSet _
                  ) As Boolean

      Function Cut(ByVal cParentNew As TParentEntity) As Boolean

   End Interface


End Namespace
