' Holds a vehicle type with an optional byte ID, a description, a state and a required
' two-character localization. It exposes the vehicles of this type and implements the shared state
' and type interfaces.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Xml.Serialization
Imports Jallavik.ADR.Entities.Main.Interfaces

Namespace Main

<Table("TipoVeicolo")> _
Public Class TipoVeicolo
    Inherits Jallavik.Framework.Data.Entities.EntityBase
    Implements IStateEntity, ITypeEntity

	''' <summary>
	''' Veicolo starts as an empty set, so vehicles can be added before any are loaded.
	''' </summary>
	Public Sub New()
		Me.Veicolo = New HashSet(Of Veicolo)
	End Sub

	Public Property ID As Nullable(Of Byte) Implements ITypeEntity.ID

	<StringLength(150)> _
	Public Property DS As String Implements ITypeEntity.DS

	<NotMapped()> _
	Public Overrides ReadOnly Property DSComplete As String
		Get
			' The ID is shown only when both ID and DS are present, for example 3 and "Cisterna"
			' give "3 - Cisterna". Otherwise DS is returned unchanged, which may be Nothing.
			Dim strComplete As String
			If ID.HasValue AndAlso DS IsNot Nothing Then
				strComplete = ID & " - " & DS
			Else
				strComplete = DS
			End If
			Return strComplete
		End Get
	End Property

	Public ReadOnly Property DeleteErrorCode As Integer Implements IStateEntity.DeleteErrorCode
		Get
			Select Case Stato
				Case "DEL"
					Return Nothing
				Case Else
					Return Nothing
			End Select
		End Get
	End Property

	<Required(),
	 StringLength(2)> _
	Public Property Localizzazione As String Implements ITypeEntity.Localizzazione

	<XmlIgnore()> _
	Public Overridable Property Veicolo As ICollection(Of Veicolo)

	Public Property Stato As String Implements IStateEntity.Stato, ITypeEntity.Stato
End Class
End Namespace
