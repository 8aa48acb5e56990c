' Maps a vehicle row to the "Veicolo" table and adds display, state, copy and move behaviour on
' top of EntityBase. DSComplete, GetIconIndex, GetStatus and DeleteErrorCode derive their results
' from Stato, CI and Targa. DefaultDelegate builds a copy handler on first read and keeps it in
' deleDefaultDelegate. That handler appends the copy index to CI or Targa and can attach the copy
' to a new company. Both Cut overloads end in the two-argument version, which only rewrites
' GUIDP_Azienda.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Xml.Serialization
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.Data.Entities.Events
Imports Jallavik.ADR.Entities.Main.Interfaces

Namespace Main
	''' <summary>
	''' Entità per la gestione dell'aanagrafica veicoli
	''' </summary>
	<Table("Veicolo")>
	Public Class Veicolo
		Inherits EntityBase
		Implements IStateEntity
		Implements ISupportEditCopyEntity
		Implements ISupportEditCutEntity(Of Azienda)

		''' <summary>
		''' Base icon index, to which GetIconIndex adds 1 to 4 by state; for example "OUS" gives 117
		''' + 3 = 120.
		''' </summary>
		Public Const BASE_ICONINDEX As Integer = 117

		Public Sub New()
			' Starts the collection empty, so rows can be added to a new vehicle without a null
			' check.
			Me.TrasportoRiga = New HashSet(Of TrasportoRiga)
		End Sub

		'--- ForeignKey identificativi
		Public Property GUIDP_Azienda As Guid

		''' <summary>
		''' GetIconIndex and GetStatus compare this code against INS, INU, OUS and DEL ignoring
		''' case, while DeleteErrorCode compares it with "DEL" exactly.
		''' </summary>
		Public Property Stato As String Implements IStateEntity.Stato

		<StringLength(50)>
		Public Property CI As String

		Public Property GUID_TipoVeicolo As Guid

		Public Property dtCreazione As Date?

		Public Property dtInizio As Date?

		Public Property dtFine As Date?

		<StringLength(150)>
		Public Property Marca As String

		<StringLength(1024)>
		Public Property DS As String

		''' <summary>
		''' The copy delegate passes this same limit of 10 when it appends the copy index to the
		''' plate.
		''' </summary>
		<StringLength(10)>
		Public Property Targa As String

		<NotMapped()>
		Public Overrides ReadOnly Property DSComplete As String

			Get

				' Nothing or an empty value falls through to the next field, CI ahead of
				' Targa.
				If Not String.IsNullOrEmpty(CI) Then Return CI
				If Not String.IsNullOrEmpty(Targa) Then Return Targa

				' When both CI and Targa are empty, the text comes from EntityBase instead.
				Return MyBase.DSComplete

			End Get

		End Property

		<NotMapped()>
		Public ReadOnly Property DeleteErrorCode As Integer Implements IStateEntity.DeleteErrorCode

			Get

				' This comparison is case-sensitive, unlike GetIconIndex, so a state of "del" gets
				' 20531.
				If Stato = "DEL" Then Return 20532

				Return 20531

			End Get

		End Property

		<NotMapped()>
		Public Property UseDefaultDelegate As Boolean Implements ISupportEditCopyEntity.UseDefaultDelegate
			Get
				Return boUseDefaultDelegate
			End Get
			Set(value As Boolean)
				boUseDefaultDelegate = value
			End Set
		End Property

		<NotMapped()>
		Public Property DefaultDelegate As SupportEditCopyEntityDelegate Implements ISupportEditCopyEntity.DefaultDelegate
			Get

				' The handler is built once and cached. A value assigned through the setter
				' replaces it, and assigning Nothing makes the next read build the default again.
				If deleDefaultDelegate Is Nothing Then
					deleDefaultDelegate = Sub(sender As Object, args As SupportEditCopyEntityEventArgs)

											  ' Only one identifier changes per copy: CI when it
											  ' has a value, otherwise Targa. Each is passed its
											  ' own column limit, 50 or 10.
											  If Not String.IsNullOrEmpty(CI) Then
												  CI = proAppendField(CI, args.CopyIndex, 50)
											  Else
												  Targa = proAppendField(Targa, args.CopyIndex, 10)
											  End If

											  ' NewParent may be either a bare Guid or an Azienda.
											  ' Nothing or any other type leaves GUIDP_Azienda as
											  ' copied.
											  If Not args.NewParent Is Nothing Then

												  If TypeOf args.NewParent Is Guid Then
													  GUIDP_Azienda = DirectCast(args.NewParent, Guid)
												  ElseIf TypeOf args.NewParent Is Azienda Then
													  Dim parent As Azienda = DirectCast(args.NewParent, Azienda)
													  GUIDP_Azienda = parent.GUID
												  End If

											  End If

										  End Sub

				End If

				Return deleDefaultDelegate

			End Get
			Set(value As SupportEditCopyEntityDelegate)
				deleDefaultDelegate = value
			End Set
		End Property
		Private boUseDefaultDelegate As Boolean
		Private deleDefaultDelegate As SupportEditCopyEntityDelegate

		''' <summary>
		''' Gestisce lo SPOSTAMENTO dell'entità
		''' </summary>
		''' <param name="cParentNew">Riferimento al nuovo padre da collegare</param>
		Public Function Cut(cParentNew As Azienda) As Boolean Implements ISupportEditCutEntity(Of Azienda).Cut
			' Calls the overload without a source DataSet and returns its result, which is always
			' True.
			Return Cut(cParentNew, Nothing)
		End Function

		''' <summary>
		''' Gestisce lo SPOSTAMENTO dell'entità
		''' </summary>
		''' <param name="cParentNew">Riferimento al nuovo padre da collegare</param>
		''' <param name="dsSourceSelection">Set di dati originale con la totalità degli oggetti da spostare</param>
		Public Function Cut(cParentNew As Azienda, dsSourceSelection As DataSet) As Boolean Implements ISupportEditCutEntity(Of Azienda).Cut

			' Passing Nothing stores the default Guid in GUIDP_Azienda and does not raise an
			' error.
			If Not cParentNew Is Nothing Then
				GUIDP_Azienda = cParentNew.GUID
			Else
				GUIDP_Azienda = Nothing
			End If

			' Always reports success, whatever the new parent is.
			Return True

		End Function

		'--- Foreign Entities
		<XmlIgnore>
		Public Overridable Property Azienda As Azienda
		<XmlIgnore>
		Public Overridable Property TipoVeicolo As TipoVeicolo
		<XmlIgnore>
		Public Overridable Property TrasportoRiga As ICollection(Of TrasportoRiga)

		Public Overrides Function GetIconIndex() As Integer

			GetIconIndex = BASE_ICONINDEX

			' A missing or empty state keeps the base index of 117.
			If String.IsNullOrEmpty(Stato) Then Return GetIconIndex

			' Upper-casing lets "ins" match "INS". Any unknown code falls out of the Select, and
			' the value already assigned, 117, is returned.
			Select Case Stato.ToUpperInvariant()
				Case "INS" : Return GetIconIndex + 1
				Case "INU" : Return GetIconIndex + 2
				Case "OUS" : Return GetIconIndex + 3
				Case "DEL" : Return GetIconIndex + 4
			End Select

		End Function

		Public Overrides Function GetStatus() As String

			' Starts from the EntityBase status, so an empty or unknown state returns that text
			' unchanged.
			GetStatus = MyBase.GetStatus()
			If String.IsNullOrEmpty(Stato) Then Return GetStatus

			Select Case Stato.ToUpperInvariant()
				Case "INS" : Return "In sede"
				Case "INU" : Return "Prenotato"
				Case "OUS" : Return "Fuori sede"
				Case "DEL" : Return "Dismesso"
			End Select

		End Function

	End Class

End Namespace
