' Lookup types with a nullable Byte ID, description, state and localisation.
Namespace Main.Interfaces

	Public Interface ITypeEntity

#Region " Properties "
		Property Stato As String
		Property ID As Byte?
		Property DS As String
		Property Localizzazione As String

#End Region

	End Interface

End Namespace
