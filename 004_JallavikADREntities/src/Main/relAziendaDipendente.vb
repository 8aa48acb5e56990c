' Maps one row of the company-employee link table, keyed first by GUIDP_Azienda and then by
' GUIDP_Entita. GUIDP_Entita and Entita hold the employee key and the employee object in private
' fields, so IRelAziendaEntita(Of Dipendente) can reach them under generic names.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Xml.Serialization
Imports Jallavik.ADR.Entities.Main.Interfaces

Namespace Main
	''' <summary>
	''' Entità per la gestione della relazione azienda-dipendenti
	''' </summary>
	<Table("relAziendaDipendente")>
	Public Class relAziendaDipendente
		Implements IRelAziendaEntita(Of Dipendente)

		Private _GUIDP_Dipendente As Guid
		Private _Dipendente As Dipendente

		' The key is the company and the employee (Find(company, employee)).
		<Key()>
		<Column(Order:=0)>
		Public Property GUIDP_Azienda As Guid

		<Key()>
		<Column(Order:=1)>
		Public Property GUIDP_Entita As Guid Implements IRelAziendaEntita(Of Dipendente).GUIDP_Entita
			Get
				Return _GUIDP_Dipendente
			End Get
			Set(value As Guid)
				_GUIDP_Dipendente = value
			End Set
		End Property

		Public Property dtInizio As Date?

		Public Property dtFine As Date?

		''' <summary>
		''' FormazioneBase is stored per company link, so one employee can have a different value in
		''' each company.
		''' </summary>
		<StringLength(255)>
		Public Property FormazioneBase As String

		'--- Foreign Entities
		Public Overridable Property Azienda As Azienda

		<XmlIgnore>
		Public Overridable Property Entita As Dipendente Implements IRelAziendaEntita(Of Dipendente).Entita
			Get
				Return _Dipendente
			End Get
			Set(value As Dipendente)
				_Dipendente = value
			End Set
		End Property

	End Class

End Namespace
