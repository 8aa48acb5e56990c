' Parts of a document point to their owning Doc, which the query generator lists and filters in
' their place.
Imports System.ComponentModel.DataAnnotations

Namespace Main.Interfaces

	Public Interface IDocumentEntity

#Region " Properties "
		Property GUID As Guid
		Property GUIDP_Doc As Guid
		<StringLength(2)> Property Localizzazione As String
		Property Doc As Doc

#End Region

#Region " Abstract methods "
		Function GetSupportedLocalisation() As String

#End Region

	End Interface

End Namespace
