Imports System.ComponentModel

Namespace Jallavik.Framework.Users.Events
	''' <summary>
	''' Indica argomenti che modificano o richiedono informazioni su una prossima variazione di una impostazione di configurazione prima che 
	''' questa variazione venga applicata nel sistema utente
	''' </summary>
	Public Class ChangingConfigurationCancelEventArgs
		Inherits CancelEventArgs


		Private sKey As String
		Private objNewValue As Object

		''' <summary>
		''' Restituisce e/o inizializza la chiave della configurazione interessata
		''' </summary>
		Public Overridable Property Key() As String
			Get
				Return sKey
			End Get
			Protected Set(ByVal value As String)
				sKey = value
			End Set
		End Property

		''' <summary>
		''' Indica se è richiesto (in lettura) o forzato (in scrittura) il valore successivo che sarà attribuito alla variabile di configurazione
		''' </summary>
		Public Overridable Property NewValue() As Object
			Get
				Return objNewValue
			End Get
			Set(ByVal value As Object)
				objNewValue = value
			End Set
		End Property

		''' <summary>
		''' Inizializza gli argomenti passati all'evento
		''' </summary>
		''' <param name="sKeyNEW">chiave configurazione sotto verifica</param>
		Public Sub New(ByVal sKeyNEW As String)
			' NewValue starts as Nothing when no value is given.
			Me.New(sKeyNEW, Nothing)
		End Sub

		''' <summary>
		''' Inizializza gli argomenti passati all'evento indicando la chiave relativa della configurazione interessata e il nuovo valore che si vuole impostare all'utente
		''' </summary>
		''' <param name="sKeyNEW">la chiave nella table delle configurazioni a cui il cambiamento è riferito</param>
		''' <param name="objNewValueNEW">il nuovo valore da impostare all'utente</param>
		Public Sub New(ByVal sKeyNEW As String, ByVal objNewValueNEW As Object)
			MyBase.New()
			' Cancel starts False, so the change goes ahead unless a handler sets it to True.
			Cancel = False
			sKey = sKeyNEW
			objNewValue = objNewValueNEW
		End Sub

	End Class
End Namespace
