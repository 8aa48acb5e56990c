' Maps a company-address link row and builds its display text from the link's own label and the
' linked Indirizzo. GUIDP_Entita and Entita keep the company key and company object in private
' fields for IRelEntitaIndirizzo(Of Azienda). Only GUIDP_Entita is marked as a key.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Text
Imports System.Xml.Serialization
Imports Jallavik.ADR.Entities.Main.Interfaces

Namespace Main
	''' <summary>
	''' Entità per la gestione della relazione azienda-indirizzo
	''' </summary>
	<Table("relAziendaIndirizzo")>
	Public Class relAziendaIndirizzo
		Implements IRelEntitaIndirizzo(Of Azienda)

		Private _GUIDP_Azienda As Guid
		Private _Azienda As Azienda

		<Key()>
		<Column(Order:=0)>
		Public Property GUIDP_Entita As Guid Implements IRelEntitaIndirizzo(Of Azienda).GUIDP_Entita
			Get
				Return _GUIDP_Azienda
			End Get
			Set(value As Guid)
				_GUIDP_Azienda = value
			End Set
		End Property

		Public Property GUIDP_Indirizzo As Guid Implements IRelEntitaIndirizzo(Of Azienda).GUIDP_Indirizzo

		Public Property DS As String Implements IRelEntitaIndirizzo(Of Azienda).DS

		''' <summary>
		''' Ordine is a Byte, so it only holds values from 0 to 255.
		''' </summary>
		Public Property Ordine As Byte Implements IRelEntitaIndirizzo(Of Azienda).Ordine

		Public ReadOnly Property DSComplete As String Implements IRelEntitaIndirizzo(Of Azienda).DSComplete

			Get

				Dim sb As StringBuilder = Nothing
				' The address part becomes the literal "<null>" when Indirizzo is missing or its
				' text is empty, so the result is never blank.
				Dim s As String = If(Indirizzo Is Nothing, String.Empty, Indirizzo.DSComplete)
				If String.IsNullOrEmpty(s) Then s = "<null>"

				' DS counts only when it is not blank after trimming. For example, DS " Sede "
				' with address text "A" gives "Sede: A", while a blank DS gives just "A".
				If Not DS Is Nothing AndAlso Not String.IsNullOrEmpty(DS.Trim()) Then
					sb = New StringBuilder(DS.Trim())
					sb.Append(": ")
				End If

				If sb Is Nothing Then
					sb = New StringBuilder(s)
				Else
					sb.Append(s)
				End If

				If Not sb Is Nothing Then Return sb.ToString()

				Return String.Empty

			End Get

		End Property

		'--- foreign entities
		<XmlIgnore>
		Public Overridable Property Entita As Azienda Implements IRelEntitaIndirizzo(Of Azienda).Entita
			Get
				Return _Azienda
			End Get
			Set(value As Azienda)
				_Azienda = value
			End Set
		End Property

		Public Overridable Property Indirizzo As Indirizzo Implements IRelEntitaIndirizzo(Of Azienda).Indirizzo

	End Class

End Namespace
