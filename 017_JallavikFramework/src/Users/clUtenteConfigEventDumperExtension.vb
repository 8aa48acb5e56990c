' Writes the framework's current-user and system-user configuration into an event dump, but only
' when framework users are enabled. The dumper gets EventDumper_Write through WriteHandler, which
' hands it out only while Order is positive. Order reports 11 in that mode, against 10 for the
' user-data extension. The write method handles the current user first and then the system user,
' each only when it is set and synchronised, and adds one titled entry per exported configuration
' row.
Imports System.Text
Imports Jallavik.Framework.Core.Log.EventDumper

Namespace Jallavik.Framework.Users
	Public Class clUtenteConfigEventDumperExtension
		Inherits absEventDumperExtensionBase

		Private Function EventDumper_Write(ByRef sbTarget As StringBuilder) As Boolean
			Dim bRet As Boolean = True

			Try
				' When framework users are off, nothing is appended and the method still returns
				' True.
				If App.BaseApp.Current.EventMan.UseFrameworkUsers Then
					' se utente corrente impostato
					If (Not IsNothing(clUtente.CurrentUser) AndAlso clUtente.CurrentUser.IsSync) Then
						' recupero lista configurazioni
						Dim r() As DataRow = clUtente.CurrentUser.EsportaConfigurazione(String.Empty, DataViewRowState.None)

						' A missing or empty export adds no section title, so the dump never shows
						' an empty configuration header.
						If ((Not IsNothing(r)) AndAlso (Not r.Count = 0)) Then
							Parent.AppendDumpTitle(sbTarget, "Jallavik Framework User Configuration", NameOf(clUtenteConfigEventDumperExtension))

							For Each row As DataRow In r
								' Each row becomes a title of ID and Dato, for example "5 -
								' Theme", followed by its Valore as data; a DBNull field turns
								' into an empty string here and does not fail.
								Parent.AppendDumpTitle(sbTarget, row("ID").ToString & " - " & row("Dato").ToString)
								Parent.AppendDumpData(sbTarget, row("Valore").ToString)
							Next
						End If
					End If

					'stampa configurazione sistema
					If (Not IsNothing(clUtente.SystemUser) AndAlso clUtente.SystemUser.IsSync) Then
						' This section does not depend on the current user: it is written even
						' when the current user is absent or not synchronised.
						Dim r() As DataRow = clUtente.SystemUser.EsportaConfigurazione(String.Empty, DataViewRowState.None)

						If ((Not IsNothing(r)) AndAlso (Not r.Count = 0)) Then
							Parent.AppendDumpTitle(sbTarget, "Jallavik Framework System Configuration", NameOf(clUtenteConfigEventDumperExtension))

							For Each row As DataRow In r
								Parent.AppendDumpTitle(sbTarget, row("ID").ToString & " - " & row("Dato").ToString)
								Parent.AppendDumpData(sbTarget, row("Valore").ToString)
							Next
						End If
					End If
				End If
			Catch ex As Exception
				' An exception in either section is recorded in the dump itself and makes the
				' method return False; anything already appended to sbTarget stays there.
				Parent.AppendDumpException(sbTarget, ex, "Jallavik Framework User Configuration Dumper Extension Exception")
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
				If (App.BaseApp.Current.EventMan.UseFrameworkUsers) Then
					Return 11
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
