Imports System.ComponentModel

Namespace Jallavik.Framework.Users.Events
	''' <summary>
	''' Indica i parametri necessari per attivare la procedura di elevate authorization all'interno dell'applicazione
	''' </summary>
	Public Class RequestUserAuthorizationCancelEventArgs
		Inherits CancelEventArgs

#Region "Proprietà Pubbliche"


		Private byUserFeedBack As enAutorizzazioneElevata
		''' <summary>
		''' Restituisce e riceve l'indicazione di che tipo di autorizzazione è stata rilasciata o negata dall'utente che cerca di autorizzare
		''' </summary>
		Public Property UserFeedBack() As enAutorizzazioneElevata
			Get
				Return byUserFeedBack
			End Get
			Set(ByVal value As enAutorizzazioneElevata)
				byUserFeedBack = value
			End Set
		End Property

		Private cUserAuthorizing As clUtente
		''' <summary>
		''' Rappresenta l'utente che viene richiesto per l'autorizzazione dell'operazione
		''' </summary>
		Public Property UserAuthorizing() As clUtente
			Get
				Return cUserAuthorizing
			End Get
			Set(ByVal value As clUtente)
				cUserAuthorizing = value
			End Set
		End Property

		''' <summary>
		''' There is no setter, so the required authorization is fixed at construction.
		''' </summary>
		Private cRequiredAuthorization As clAutorizzazioneUtente
		''' <summary>
		''' Rappresenta l'autorizzazione necessaria per l'utente per effettuare correttamente l'operazione richiesta
		''' </summary>
		Public ReadOnly Property RequiredAuthorization() As clAutorizzazioneUtente
			Get
				Return cRequiredAuthorization
			End Get
		End Property
#End Region

#Region "Costruttore"
		''' <summary>
		''' Costruttore che imposta solo l'autorizzazione scelta
		''' </summary>
		Public Sub New(ByVal cAut As clAutorizzazioneUtente)
			' UserAuthorizing is left as Nothing here; a handler can set it later through the
			' public property.
			Me.New(cAut, Nothing)
		End Sub

		''' <summary>
		''' Costruttore che imposta l'autorizzazione scelta e l'utente che andrà ad autorizzare
		''' </summary>
		Public Sub New(ByVal cAut As clAutorizzazioneUtente, ByVal cUser As clUtente)
			MyBase.New()

			cRequiredAuthorization = cAut
			cUserAuthorizing = cUser
			' Feedback starts as NonApplicato, so if no handler sets it the request reads as not
			' applied rather than granted or denied.
			byUserFeedBack = enAutorizzazioneElevata.NonApplicato
		End Sub

#End Region

	End Class
End Namespace
