' Links a page, through GUIDP_Doc and Doc, to a document entity of the given type.
Namespace Main.Interfaces

	Public Interface IDocumentPageEntity(Of TDocumentEntity As IDocumentEntity)

#Region " Properties "
		Property GUIDP_Doc As Guid
		Property Ordine As Byte
		Property Doc As TDocumentEntity

#End Region

	End Interface

End Namespace
