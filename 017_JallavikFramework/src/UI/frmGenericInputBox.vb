' Shows a themed modal dialog with a prompt, a secondary prompt and a text box, and returns the
' text typed. Each property reads or writes a control directly, so the controls hold all the
' state. Every shared ShowModal overload funnels into the five-argument version, which sets the
' properties, runs ShowDialog and disposes the form before returning.
Imports Jallavik.Framework.App

Namespace Jallavik.Framework.UI
Public Class frmGenericInputBox
	Implements IAppWinStyle

	Public Property InputReadOnly As Boolean
		Get
			Return Me.txtInput.ReadOnly
		End Get
		Set(value As Boolean)
			Me.txtInput.ReadOnly = value
		End Set
	End Property

	Public Property Prompt As String
		Get
			Return labJunk.Text
		End Get
		Set(ByVal Value As String)
			labJunk.Text = Value
		End Set
	End Property

	Public Property MorePrompt As String
		Get
			Return labMorePrompt.Text
		End Get
		Set(ByVal Value As String)
			labMorePrompt.Text = Value
		End Set
	End Property

	Public Property Response As String
		Get
			Return Me.txtInput.Text
		End Get
		Set(ByVal Value As String)
			Me.txtInput.Text = Value
		End Set
	End Property

	Public Property ResponseMaxLength As Integer
		Get
			Return Me.txtInput.MaxLength
		End Get
		Set(Value As Integer)
			Me.txtInput.MaxLength = Value
		End Set
	End Property

	''' <summary>
	''' Exposes panTitolo as the only title-area control for IAppWinStyle.
	''' </summary>
	Public ReadOnly Property TitleControls() As Control() Implements IAppWinStyle.TitleControls
		Get
			Return New Control() {panTitolo}
		End Get
	End Property

	Public Sub New()
		Me.InitializeComponent()
		' Styling is skipped when the application has no theme manager.
		If App.BaseApp.Current.ThemeMan IsNot Nothing Then
			App.BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
		End If
	End Sub

	Public Shared Shadows Function ShowModal(ByVal sPrompt As String, ByVal sMorePrompt As String, ByVal sTitle As String, ByVal sDefault As String, ByVal iMaxLength As Integer) As String
		Using Wnd As New frmGenericInputBox
		Dim sTxt As String = String.Empty
		With Wnd
			.Prompt = sPrompt
			.MorePrompt = sMorePrompt
			.Text = sTitle
			.Response = sDefault
			' A negative length keeps the text box's own maximum. The shorter overloads pass 0,
			' which passes this test and is written to MaxLength.
			If iMaxLength >= 0 Then
				.ResponseMaxLength = iMaxLength
			End If
			' Any result other than OK returns an empty string, not sDefault.
			If .ShowDialog() = Windows.Forms.DialogResult.OK Then
				sTxt = .Response
			End If
		End With
		Return sTxt
		End Using
	End Function

	Public Shared Shadows Function ShowModal(ByVal sPrompt As String, ByVal sTitle As String) As String
		' Uses sPrompt for both the prompt and the secondary prompt, with no default text.
		Return frmGenericInputBox.ShowModal(sPrompt, sPrompt, sTitle, String.Empty, 0)
	End Function

	Public Shared Shadows Function ShowModal(ByVal sPrompt As String, ByVal sMorePrompt As String, ByVal sTitle As String, ByVal sDefault As String) As String
		Return frmGenericInputBox.ShowModal(sPrompt, sMorePrompt, sTitle, sDefault, 0)
	End Function

	Public Shared Shadows Function ShowModal(ByVal sPrompt As String, ByVal sMorePrompt As String, ByVal sTitle As String) As String
		Return frmGenericInputBox.ShowModal(sPrompt, sMorePrompt, sTitle, String.Empty, 0)
	End Function

	Public Shared Shadows Function ShowModal(ByVal sPrompt As String, ByVal sMorePrompt As String, ByVal sTitle As String, ByVal iMaxLength As Integer) As String
		Return frmGenericInputBox.ShowModal(sPrompt, sMorePrompt, sTitle, String.Empty, iMaxLength)
	End Function

End Class
End Namespace
