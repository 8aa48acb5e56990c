Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Xml.Serialization
Imports Jallavik.ADR.Entities.Main.Interfaces

Namespace Main
	''' <summary>
	''' Entità per la gestione della relazione azienda-consulente
	''' </summary>
	<Table("relAziendaConsulente")>
	Public Class relAziendaConsulente
		Implements IRelAziendaEntita(Of Consulente)

		Private _GUIDP_Consulente As Guid
		Private _Consulente As Consulente

		' The key is the company and the consultant (Find(company, consultant)): a consultant works for several companies.
		<Key()>
		<Column(Order:=0)>
		Public Property GUIDP_Azienda As Guid

		''' <summary>
		''' GUIDP_Entita holds the consultant id under the interface's generic name.
		''' </summary>
		<Key()>
		<Column(Order:=1)>
		Public Property GUIDP_Entita As Guid Implements IRelAziendaEntita(Of Consulente).GUIDP_Entita
			Get
				Return _GUIDP_Consulente
			End Get
			Set(value As Guid)
				_GUIDP_Consulente = value
			End Set
		End Property

		''' <summary>
		''' A null date leaves that end of the period unset.
		''' </summary>
		Public Property dtInizio As Date?

		Public Property dtFine As Date?

		Public Property flagInterno As Boolean

		'--- Foreign Entities
		Public Overridable Property Azienda As Azienda

		''' <summary>
		''' XmlSerializer skips the consultant object, so the link carries only its id.
		''' </summary>
		<XmlIgnore>
		Public Overridable Property Entita As Consulente Implements IRelAziendaEntita(Of Consulente).Entita
			Get
				Return _Consulente
			End Get
			Set(value As Consulente)
				_Consulente = value
			End Set
		End Property

	End Class

End Namespace
