' Maps a consultant-address link row. DSComplete joins the trimmed DS label and the text of the
' linked Indirizzo into one display string. GUIDP_Entita and Entita store the consultant key and
' consultant object in private fields, so IRelEntitaIndirizzo(Of Consulente) sees them under
' shared names. The key attribute is on GUIDP_Entita alone.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Text
Imports System.Xml.Serialization
Imports Jallavik.ADR.Entities.Main.Interfaces

Namespace Main
	''' <summary>
	''' Entità per la gestione della relazione consulente-indirizzo
	''' </summary>
	<Table("relConsulenteIndirizzo")>
	Public Class relConsulenteIndirizzo
		Implements IRelEntitaIndirizzo(Of Consulente)

		Private _GUIDP_Consulente As Guid
		Private _Consulente As Consulente

		<Key()>
		<Column(Order:=0)>
		Public Property GUIDP_Entita As Guid Implements IRelEntitaIndirizzo(Of Consulente).GUIDP_Entita
			Get
				Return _GUIDP_Consulente
			End Get
			Set(value As Guid)
				_GUIDP_Consulente = value
			End Set
		End Property

		Public Property GUIDP_Indirizzo As Guid Implements IRelEntitaIndirizzo(Of Consulente).GUIDP_Indirizzo

		Public Property DS As String Implements IRelEntitaIndirizzo(Of Consulente).DS

		''' <summary>
		''' Ordine is a Byte, limited to 0 through 255.
		''' </summary>
		Public Property Ordine As Byte Implements IRelEntitaIndirizzo(Of Consulente).Ordine

		Public ReadOnly Property DSComplete As String Implements IRelEntitaIndirizzo(Of Consulente).DSComplete

			Get

				Dim sb As StringBuilder = Nothing
				' A missing Indirizzo and one with empty text both produce the placeholder
				' "<null>".
				Dim s As String = If(Indirizzo Is Nothing, String.Empty, Indirizzo.DSComplete)
				If String.IsNullOrEmpty(s) Then s = "<null>"

				' Whitespace-only DS is treated as absent. For example, "  " with address "B"
				' yields "B", and "Casa" with address "B" yields "Casa: B".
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
		Public Overridable Property Entita As Consulente Implements IRelEntitaIndirizzo(Of Consulente).Entita
			Get
				Return _Consulente
			End Get
			Set(value As Consulente)
				_Consulente = value
			End Set
		End Property

		Public Overridable Property Indirizzo As Indirizzo Implements IRelEntitaIndirizzo(Of Consulente).Indirizzo

	End Class

End Namespace
