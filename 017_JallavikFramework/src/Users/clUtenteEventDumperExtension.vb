' Writes the current user's identity and authorization list, plus the system user's rules, into an
' event dump when framework users are enabled. As in the configuration extension, WriteHandler
' exposes EventDumper_Write only while Order is positive, and Order reports 10 in that mode. The
' current user's authorizations are sorted by value into three separate buffers and appended
' afterwards in a fixed order. The system user's rules are written directly as padded name and
' value lines.
Imports System.Text
Imports Jallavik.Framework.Core.Log.EventDumper

Namespace Jallavik.Framework.Users
	Public Class clUtenteEventDumperExtension
		Inherits absEventDumperExtensionBase

		Private Function EventDumper_Write(ByRef sbTarget As StringBuilder) As Boolean
			Dim bRet As Boolean = True

			Try
				If App.BaseApp.Current.EventMan.UseFrameworkUsers Then
					'stampa utente corrente
					If (Not IsNothing(clUtente.CurrentUser) AndAlso clUtente.CurrentUser.IsSync) Then
						Parent.AppendDumpTitle(sbTarget, "Jallavik Framework User Data", NameOf(clUtenteEventDumperExtension))

						Parent.AppendDumpData(sbTarget, "GUID", clUtente.CurrentUser.UserGUID.ToString)
						Parent.AppendDumpData(sbTarget, "Owner GUID", clUtente.CurrentUser.OwnerGUID.ToString)
						Parent.AppendDumpData(sbTarget, "Is Logged", clUtente.CurrentUser.IsLogged)
						Parent.AppendDumpData(sbTarget, "Username", clUtente.CurrentUser("CI", String.Empty))
						Parent.AppendDumpData(sbTarget, "Role", clUtente.CurrentUser.Ruolo.ToString)
						' The concatenation with " " makes the indexer's result go in as text
						' whatever its type, and a Nothing result still yields a single space.
						Parent.AppendDumpData(sbTarget, "Is Internal", clUtente.CurrentUser("SYS", String.Empty) & " ")
						Parent.AppendDumpData(sbTarget, "Name", clUtente.CurrentUser("Nominativo", String.Empty) & " ")
						Parent.AppendDumpData(sbTarget, "Login Date", clUtente.CurrentUser.UltimoAccesso.ToString)

						' Each buffer stays Nothing until the first authorization of its kind
						' arrives, so an empty category adds neither a title nor entries.
						Dim sbGranted As System.Text.StringBuilder = Nothing
						Dim sbDeniedd As System.Text.StringBuilder = Nothing
						Dim sbMissing As System.Text.StringBuilder = Nothing

						'stampa lista autorizzazioni
						For Each clCurrentAuth As clAutorizzazioneUtente In clUtente.CurrentUser.ListaAutorizzazioni
							Select Case clCurrentAuth.Valore
								Case enValoreAutorizzazione.Consenti
									If (sbGranted Is Nothing) Then
										' The title is written as the buffer's first content, so
										' once the buffer is copied into sbTarget the heading sits
										' just before its entries.
										sbGranted = New StringBuilder(1024)
										Parent.AppendDumpTitle(sbGranted, "Authorizations GRANTED")
									End If

									Parent.AppendDumpData(sbGranted, clCurrentAuth.ToString)
								Case enValoreAutorizzazione.Nega
									If (sbDeniedd Is Nothing) Then
										sbDeniedd = New StringBuilder(1024)
										Parent.AppendDumpTitle(sbDeniedd, "Authorizations DENIED")
									End If

									Parent.AppendDumpData(sbDeniedd, clCurrentAuth.ToString)
								' An authorization whose Valore is none of these three cases is
								' left out of the dump.
								Case enValoreAutorizzazione.NonApplicato
									If (sbMissing Is Nothing) Then
										sbMissing = New StringBuilder(1024)
										Parent.AppendDumpTitle(sbMissing, "Authorizations NOT APPLIED")
									End If

									Parent.AppendDumpData(sbMissing, clCurrentAuth.ToString)
							End Select
						Next

						'ordinamento autorizzazioni: prima le negate, poi le consentite e poi le non applicate
						If (Not IsNothing(sbDeniedd)) Then sbTarget.Append(sbDeniedd.ToString)
						If (Not IsNothing(sbGranted)) Then sbTarget.Append(sbGranted.ToString)
						If (Not IsNothing(sbMissing)) Then sbTarget.Append(sbMissing.ToString)

					End If


					'stampa autorizzazioni di sistema
					If (Not IsNothing(clUtente.SystemUser) AndAlso clUtente.SystemUser.IsSync) Then
						Parent.AppendDumpTitle(sbTarget, "Jallavik Framework System Rules")

						'stampo lista autorizzazioni di sistema
						For Each clCurrentAuth As clAutorizzazioneUtente In clUtente.SystemUser.ListaAutorizzazioni
							' Example: ToString "Export" with Valore Consenti gives "Export"
							' padded with spaces to 100 characters, then a space, then "CONSENTI".
							' Longer names are kept whole and push the value further right.
							Parent.AppendDumpData(sbTarget, String.Format(
																	"{0} {1}",
																	clCurrentAuth.ToString.PadRight(100),
																	clCurrentAuth.Valore.ToString.ToUpper))
						Next
					End If
				End If
			Catch ex As Exception
				' If the failure happens while the three buffers are being filled, their content
				' is lost, because they are copied into sbTarget only after the loop ends.
				Parent.AppendDumpException(sbTarget, ex, "Jallavik Framework User Dumper Extension Exception")
				bRet = False
			End Try

			' torna esito al sistema
			Return bRet
		End Function

		Public Sub New(cParentNEW As clEventDumper)
			MyBase.New(cParentNEW)
		End Sub

		''' <summary>
		''' Restituisce Il numero che identifica l'ordine di esecuzione tra i diversi dump
		''' 0 significa non partecipa al dump
		''' </summary>
		Public Overrides ReadOnly Property Order As Integer
			Get
				' 10 is one lower than the configuration extension's 11, which gives the two
				' extensions distinct positions in the dump order.
				If (App.BaseApp.Current.EventMan.UseFrameworkUsers) Then
					Return 10
				Else
					Return MyBase.Order
				End If
			End Get
		End Property

		Public Overrides ReadOnly Property WriteHandler As EventDumperWriteHandler
			Get
				If (Order > 0) Then
					Return AddressOf EventDumper_Write
				Else
					Return MyBase.WriteHandler
				End If
			End Get
		End Property
	End Class
End Namespace
