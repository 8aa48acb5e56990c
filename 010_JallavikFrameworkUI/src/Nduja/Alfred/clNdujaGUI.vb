Imports Jallavik.Framework.Nduja.Core.Enums
Imports Jallavik.Framework.Nduja.Core.Events
Imports Jallavik.Framework.Nduja.Core.Interfaces
Imports Jallavik.Framework.Nduja.Alfred
Imports Jallavik.Framework.UI.Nduja.Alfred
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.Icons
Imports System.Drawing.Drawing2D
Imports Jallavik.Framework.UI.HtmlRenderer
Imports Jallavik.Framework.UI.HtmlRenderer.Core.Entities

Namespace Nduja.Alfred
Partial Public Class clNdujaGUI
	Inherits clBaseNdujaGUI
	Implements IBaseHtmlRenderEventSupport

#Region " Private "

	''' <summary>
	''' Use default html handling to add built in image support.
	''' If we want to handle differently custom images, we can handle it
	''' </summary>
	''' <param name="e">Extra information inserted at the moment of document generation</param>
	Friend Sub OnImageLoad(ByVal sender As Object, ByVal e As HtmlImageLoadEventArgs) Implements IBaseHtmlRenderEventSupport.OnImageLoad

		' The shared helper gets the first chance. Only images it leaves unhandled are looked up
		' among this object's resources.
		BaseHtmlRenderingHelper.Current.OnImageLoad(sender, e)

		If e.Handled = False Then
			' Retrieve the resource object
			Dim oRes As Object = Me.Resource(e.Src)

			'Be sure that the resource found is an image
			If Not oRes Is Nothing AndAlso TypeOf oRes Is Image Then
				' Marking the event handled stops the renderer from trying any other source for
				' this image.
				e.Callback(CType(oRes, Image))
				e.Handled = True
			End If
		End If

	End Sub

	''' <summary>
	''' Use default html handling to add css style support.
	'''	We want here handle only CSS stylesheet defined external to the Html Document
	''' </summary>
	''' <param name="e">Extra information inserted at the moment of document generation</param>
	''' <remarks>
	'''	In Nduja Framework, two or more CSS stylesheet are supported:
	'''		1)	CSS stylesheet attached to the document with the tag &lt.style type="text/css"&gt
	'''		2)	External CSS stylesheet referenced with tag &lt.link rel="stylesheet" type="text/css" href="*extension*" /gt
	''' </remarks>
	Friend Sub OnStylesheetLoad(ByVal sender As Object, ByVal e As HtmlStylesheetLoadEventArgs) Implements IBaseHtmlRenderEventSupport.OnStylesheetLoad

		' Retrieve the resource object
		Dim oRes As Object = Me.Resource(e.Src)

		' With no matching resource the stylesheet is left unset.
		If Not oRes Is Nothing Then

			Dim sStyle As String = oRes.ToString

			Try
				' A major version above 5 means Windows Vista or later, where Verdana is swapped
				' for the system message box font. On failure the text is used unchanged.
				If Environment.OSVersion.Version.Major > 5 Then
					sStyle = sStyle.Replace("Verdana", SystemFonts.MessageBoxFont.Name)
				End If
			Catch ex As Exception
				'In Mono OS compatibility don't implemented 
				sStyle = oRes.ToString
			End Try

			e.SetStyleSheet = sStyle

		End If

	End Sub

	''' <summary>
	''' Handles the links clicked inside the html documents
	''' </summary>
	''' <param name="e">Extra information about the clicked link</param>
	Friend Async Sub OnLinkClicked(ByVal sender As Object, ByVal e As HtmlLinkClickedEventArgs) Implements IBaseHtmlRenderEventSupport.OnLinkClicked

		BaseHtmlRenderingHelper.Current.OnLinkClicked(sender, e)

		If e.Handled = False Then

			Select Case e.Link

				Case "AlfredCheckUpdates"

					' Set before the first await so the renderer sees the link as handled.
					e.Handled = True

					' This text also marks who set the blocked reason. The Finally block clears
					' the reason only if it still holds this exact value, so a reason set
					' elsewhere is kept.
					Dim sBlockedReason As String = BaseApp.GetString("Verifica degli aggiornamenti in corso...")

					Try

						Try

							If TypeOf sender Is Control Then
								DirectCast(sender, Control).FindForm().Close()
							End If

							' Raised to User so the status and update handlers below show their
							' events to the user.
							Me.DisplaySeverity = enGlobalLoggerSeverity.User

							Dim enStatus As enNdujaKeyStatus = Await OnNdujaCheckStatusAsync(sender)

							If (AutoUpdater IsNot Nothing) AndAlso (BaseApp.Current.AutoUpdateServiceBlocked = False) Then

								BaseApp.Current.AutoUpdateServiceBlockedReason = sBlockedReason

								If AutoUpdater.CheckUpdates() Then
									If Await AutoUpdater.AskApplyPatchAsync() = enMsgBoxResult.Apply Then
										AutoUpdater.StartUpdate()
									End If
								ElseIf enStatus < enNdujaKeyStatus.ID_KEY_IS_ALMOST_OVER Then
									Await OnNdujaCheckUpdatesAsync(sender)
								End If

							End If

							RefreshToolStripItem()

						Catch ex As Exception
							BaseApp.Current.EventMan.Generate(322, ex, New String() {})
							If DisplaySeverity = enGlobalLoggerSeverity.User Then
								BaseApp.Current.EventMan.Display()
							End If
						End Try

					Finally
						If BaseApp.Current.AutoUpdateServiceBlockedReason = sBlockedReason Then
							BaseApp.Current.AutoUpdateServiceBlockedReason = String.Empty
						End If
						' Set in Finally so the link is consumed even when the check fails. Other
						' link names stay unhandled.
						e.Handled = True
					End Try

			End Select

		End If

	End Sub

#End Region

#Region " Protected "

	''' <summary>
	''' Event Raised during Nduja Check status
	''' </summary>
	''' <param name="e"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Protected Overloads Overrides Async Function proNdujaCheckStatusAsync(sender As Object, e As CancelEventArgs(Of enNdujaKeyStatus)) As Task(Of Boolean)

		' The base check runs first and its result is returned unchanged. The cases below only add
		' user interaction.
		Dim boRes As Boolean = Await MyBase.proNdujaCheckStatusAsync(sender, e)

		Select Case e.Value

			' If the notice returns False, the activation wizard opens instead.
			Case enNdujaKeyStatus.ID_KEY_IS_MISSING_NEED_ACTIVATION
				If ShowAdvice() = False Then
					ActivationWizard()
				End If

			Case enNdujaKeyStatus.ID_KEY_IS_RENEWED
				ShowAdvice(BaseApp.GetString("Grazie per aver rinnovato la licenza di aggiornamento!"), False)

			Case enNdujaKeyStatus.ID_KEY_IS_ALMOST_OVER
				If DisplaySeverity >= enGlobalLoggerSeverity.User Then
					Framework.App.BaseApp.Current.EventMan.Display()
				End If
				If ShowAdvice() = False Then
					ActivationWizard()
				End If

			' A software error shows pending events and then exits the application.
			Case enNdujaKeyStatus.ID_ALFRED_SOFTWARE_ERROR
				Framework.App.BaseApp.Current.EventMan.Display()
				Framework.App.BaseApp.Current.Exit(False)

			Case Else
				If DisplaySeverity >= enGlobalLoggerSeverity.User Then
					Framework.App.BaseApp.Current.EventMan.Display()
				End If

		End Select

		Return boRes

	End Function
	Protected Overloads Overrides Async Function proNdujaCheckUpdatesAsync(sender As Object, e As System.ComponentModel.CancelEventArgs) As Task(Of Boolean)

		Dim boRes As Boolean = Await MyBase.proNdujaCheckUpdatesAsync(sender, e)

		If (boRes = False) AndAlso (DisplaySeverity >= enGlobalLoggerSeverity.User) Then
			Await Framework.App.BaseApp.Current.EventMan.DisplayAsync()
		End If

		Return boRes

	End Function

#End Region

End Class
End Namespace
