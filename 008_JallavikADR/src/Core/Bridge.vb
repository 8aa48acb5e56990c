' Shared entry points that link the help file and navigation events to the form manager. ShowHelp
' opens the application's help file, either at its default page or at the page named by the topic
' plus ".htm". The two WinManager handlers read the sObject and gGUID parameters, open a form
' through FormManager.Current and show failure by setting e.Cancel.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Core.Events
Imports System.Windows.Forms

Namespace Core
	Public NotInheritable Class Bridge

		Public Shared Sub ShowHelp()
			Help.ShowHelp(clThreadSafeCalls.MainForm, BaseApp.HelpFile)
		End Sub

		Public Shared Sub ShowHelp(ByVal sTopic As String)
			Help.ShowHelp(clThreadSafeCalls.MainForm, BaseApp.HelpFile, HelpNavigator.Topic, sTopic & ".htm")
		End Sub

		Public Shared Sub WinManager_Open(sender As clNavajoFakeWebServer, e As NavigatingDelegateCancelEventArgs(Of Object))
			' A missing or empty sObject leaves e.Cancel as it was and opens nothing.
			Dim sObject As String = If(e.Parameters.ContainsKey("sObject"), e.Parameters("sObject"), String.Empty)
			If String.IsNullOrEmpty(sObject) Then Exit Sub

			' Guid.Parse throws on a malformed value; if the parameter is absent, Guid.Empty picks
			' the constructors without a GUID.
			Dim gGUID As System.Guid = If(e.Parameters.ContainsKey("gGUID"), System.Guid.Parse(e.Parameters("gGUID")), System.Guid.Empty)
			' This check is case-sensitive, so ".DOC" goes down the OpenPRO path.
			If (sObject.EndsWith(".doc")) Then
				Dim arg As New FormManager.Events.OpenDocFormEventArgs(sObject)
				If (gGUID <> System.Guid.Empty) Then arg = New FormManager.Events.OpenDocFormEventArgs(sObject, gGUID)
				' Item1 of the returned tuple is the success flag, so a failed open cancels the
				' navigation.
				e.Cancel = Not FormManager.FormManager.Current.OpenDOC(arg).Item1
			Else
				Dim arg = If(gGUID = System.Guid.Empty, New FormManager.Events.OpenProFormEventArgs(sObject), New FormManager.Events.OpenProFormEventArgs(sObject, gGUID))
				e.Cancel = Not FormManager.FormManager.Current.OpenPRO(arg).Item1
			End If
			' Forms are reloaded only after a successful open; the manager handler below does not
			' reload.
			If Not (e.Cancel) Then FormManager.FormManager.Current.OnReload()
		End Sub

		Public Shared Sub WinManager_OpenManager(sender As clNavajoFakeWebServer, e As NavigatingDelegateCancelEventArgs(Of Object))
			Dim sObject As String = If(e.Parameters.ContainsKey("sObject"), e.Parameters("sObject"), String.Empty)
			If String.IsNullOrEmpty(sObject) Then Exit Sub
			' Always opens "DocManager", with the GUID registered for that name and sObject as the
			' second argument.
			Dim arg As New FormManager.Events.OpenProFormEventArgs("DocManager", sObject, BaseApp.Current.GlobalGUID("DocManager"))
			e.Cancel = Not FormManager.FormManager.Current.OpenDOC(arg).Item1
		End Sub

		Private Sub New()
		End Sub

	End Class

End Namespace
