' Defines copy support as a flag plus a default delegate of the copy-handler type.
Imports Jallavik.Framework.Data.Entities.Events

Namespace Jallavik.Framework.Data.Entities


   Public Interface ISupportEditCopyEntity


      Property UseDefaultDelegate() As Boolean

      Property DefaultDelegate() As SupportEditCopyEntityDelegate


   End Interface


End Namespace
