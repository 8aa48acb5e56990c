' Lets an entity hold a default copy delegate and a flag for whether to use it.
Imports Jallavik.Framework.Data.Entities.Events

Namespace Entities
	Public Interface ISupportEditCopyEntity

		Property UseDefaultDelegate As Boolean
		Property DefaultDelegate As SupportEditCopyEntityDelegate

	End Interface
End Namespace
