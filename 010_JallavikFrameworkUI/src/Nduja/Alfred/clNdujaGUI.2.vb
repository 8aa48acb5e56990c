' Extends the base license GUI with the dialogs and status images shown around license activation.
' ShowAdvice picks a demo, rebuy, renew or custom notice from the current license values.
' ActivationWizard runs the registration dialog and lends it an asynchronous credential-activation
' callback. ChooseLicense reads a license DataSet, picks one row through dialogs and
' confirmations, and stores that row in its "selected" table. RefreshToolStripItem chooses a
' remaining-days count and visibility for a toolbar item, then asks GenerateLeftDaysImage to draw
' that count as a badge.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Imports Jallavik.Framework.Nduja.Core.Enums
Imports Jallavik.Framework.Nduja.Core.Events
Imports Jallavik.Framework.Nduja.Core.Interfaces
Imports Jallavik.Framework.Nduja.Core.WebService
Imports Jallavik.Framework.Nduja.Alfred
Imports Jallavik.Framework.Nduja.Bravo
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.Bravo
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.Nduja.Alfred
Imports Jallavik.Framework.UI.HtmlRenderer

Namespace Nduja.Alfred
Partial Public Class clNdujaGUI
	Inherits clBaseNdujaGUI

    ''' <summary>
    ''' Shows a license notice and returns False only when the final feedback is AbortClick. An
    ''' empty message selects the built-in notices, and a non-empty one is shown as a custom notice.
    ''' </summary>
    Public Overrides Function ShowAdvice(ByVal sCustomInformationMessage As String, ByVal boIsModal As Boolean) As Boolean

		Dim boRes As Boolean = False
		' Starts from the same value the Catch assigns, so a branch that shows no form leaves this
		' value in place.
		Dim enRes As enNdujaUserFeedbackAfterMessage = CType(255, enNdujaUserFeedbackAfterMessage)

		Try

			'Existing license
			If String.IsNullOrEmpty(sCustomInformationMessage) Then

				If IsDemo Then

					enRes = frmRegistraAvviso.ShowDemoMessageForm(Me)

				Else

					' Without an activated license row there is nothing to renew, so the result is
					' forced to AbortClick and the method returns False.
					Dim dr As DataRow = GetLicenseValue(Of DataRow)(enNdujaValueType.ActivatedLicense, Nothing)
					If dr Is Nothing Then
						enRes = enNdujaUserFeedbackAfterMessage.AbortClick
					Else

						' A "TIME" license is offered a rebuy form, and every other type gets the
						' renew form.
						If GetLicenseValue(Of String)(enNdujaValueType.LicenseType, String.Empty, dr) = "TIME" Then
							enRes = frmRegistraAvviso.ShowReBuyMessageForm(Me)
						Else
							enRes = frmRegistraAvviso.ShowReNewMessageForm(Me)
						End If

					End If

				End If

			Else
				If boIsModal Then
					enRes = frmRegistraAvviso.ShowCustomMessageForm(Me, sCustomInformationMessage)
				Else
					enRes = frmRegistraAvviso.ShowCustomMessageFormNotModal(Me, sCustomInformationMessage)
				End If
			End If

		Catch ex As Exception
			enRes = CType(255, enNdujaUserFeedbackAfterMessage)
			BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Error, ex)
		Finally
			' Set in Finally, so the normal path and the exception path both derive the result
			' from this one comparison.
			boRes = enRes <> enNdujaUserFeedbackAfterMessage.AbortClick
		End Try

		Return boRes

	End Function

	''' <summary>
	'''		Embedded method for asking activation wizard
	''' </summary>
	''' <returns>
	'''		True if Nduja activation success or false on case of failure or user abort
	''' </returns>
	''' <remarks></remarks>
    Public Overrides Function ActivationWizard() As Boolean

		Dim boRes As Boolean = False
		' Created outside the Try so the Finally can always detach the activation delegate from
		' it.
		Dim dlgFrmRegistra As New frmRegistra(Me)

		Try

			' A username already stored in the license is used to prefill the dialog, and an empty
			' one leaves the field as it is.
			Dim sProposedUsername As String = GetLicenseValue(Of String)(enNdujaValueType.Username, String.Empty)

			dlgFrmRegistra.TitleLogo = DirectCast(Me.Resource("logo32"), Image)
			dlgFrmRegistra.LinkForgot = BaseApp.Current.EventMan.Constants("Nduja.RegisterLink")
			dlgFrmRegistra.Welcome = CType(Me.Resource("WelcomeText"), String)
			dlgFrmRegistra.WasabiIsAllowed = False

			If String.IsNullOrEmpty(sProposedUsername) = False Then
				dlgFrmRegistra.UserName = sProposedUsername
			End If

			' The dialog can run activation through proNdujaActivationWithCredentialsAsync, so
			' success depends on the dialog closing with OK.
			If TypeOf dlgFrmRegistra Is IAsyncNdujaActivationSupport Then
				DirectCast(dlgFrmRegistra, IAsyncNdujaActivationSupport).NdujaActivationWithCredentialsAsyncDelegate = AddressOf proNdujaActivationWithCredentialsAsync
			End If

			If dlgFrmRegistra.ShowDialog = DialogResult.OK Then
				boRes = True
			End If

		Catch ex As Exception
			boRes = False
			BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Error, ex)
			MyBase.Nduja.LastException = ex
		Finally
			' Detaches the callback whether the dialog succeeded, failed or threw, so the dialog
			' no longer holds a reference to this object's method.
			dlgFrmRegistra.NdujaActivationWithCredentialsAsyncDelegate = Nothing
		End Try

		Return boRes

	End Function

    ''' <summary>
    ''' Returns True only after exactly one row is written into the "selected" table. Missing input
    ''' or a missing table ends the method early with False, and in that case enMsgRes is still
    ''' None, so no cancel error is reported.
    ''' </summary>
    Public Overrides Function ChooseLicense(ByVal dsLicenses As DataSet) As Boolean

        Dim boRes As Boolean = False
        Dim enMsgRes As enMsgBoxResult = enMsgBoxResult.None

        Try
            Dim drActivationCandidate As DataRow = Nothing

            If dsLicenses Is Nothing Then
                Exit Try
            End If

            If dsLicenses.Tables.Contains("activated") = False Then
                Exit Try
            End If

            If dsLicenses.Tables.Contains("purchase") = False Then
                Exit Try
            End If

            If dsLicenses.Tables.Contains("nduja") = False Then
                Exit Try
            End If

            If dsLicenses.Tables.Contains("selected") = False Then
                Exit Try
            End If

            Dim dtWaitingForActivation As DataTable = dsLicenses.Tables("nduja")
            Dim dtAlreadyActivated As DataTable = dsLicenses.Tables("activated")

            ' A single pending license needs no user choice and becomes the candidate directly.
            If dtWaitingForActivation.Rows.Count = 1 Then
                drActivationCandidate = dtWaitingForActivation.Rows(0)

            ElseIf dtWaitingForActivation.Rows.Count > 1 Then

                'Generamento delle auto registrazioni in ogni licenza 
                If dsLicenses.Tables("purchase").Rows.Count = 1 Then
                    ' With one purchase the default answer is Yes, and it changes only if
                    ' InfoLicenseList queued a message that the user then answered.
                    enMsgRes = enMsgBoxResult.Yes

                    If MyBase.Nduja.InfoLicenseList(dsLicenses) Then
                        OnOperationChanged(BaseApp.GetString("WAIT_USER"))
                        enMsgRes = Framework.App.BaseApp.Current.EventMan.Display()
                    End If

                    If enMsgRes = enMsgBoxResult.Yes Then
                        ' Rows with no licence_renews_id are new activations rather than renewals,
                        ' so they are preferred, and the first pending row is the fallback.
                        Dim drNewSiteActivationCandidate() As DataRow = dtWaitingForActivation.Select("licence_renews_id IS NULL")
                        If (drNewSiteActivationCandidate IsNot Nothing) AndAlso (drNewSiteActivationCandidate.Length > 0) Then
                            drActivationCandidate = drNewSiteActivationCandidate(0)
                        Else
                            drActivationCandidate = dtWaitingForActivation.Rows(0)
                        End If
                    End If

                Else
                    'Evita richiesta licenza con codice di accesso non valido!
                    OnOperationChanged(BaseApp.GetString("WAIT_USER"))

                    Dim drResult() As DataRow = Nothing
                    Dim sLicenceType As String = String.Empty
                    Dim dtLicenceStartedAt As DateTime = DateTime.MinValue

                    Dim dlgFrmScegliLicenza As New frmScegliLicenza
                    dlgFrmScegliLicenza.Licenses = dsLicenses

                    enMsgRes = dlgFrmScegliLicenza.ShowDialog

                    'Scelta licenze da abilitare
                    If enMsgRes = enMsgBoxResult.Yes Then

                        sLicenceType = dlgFrmScegliLicenza.PreferredType
                        dtLicenceStartedAt = dlgFrmScegliLicenza.PreferredStartedAt

                        ' Matches the access code typed in the dialog, first among non-renewal
                        ' rows and then among all rows with that code.
                        drResult = dtWaitingForActivation.Select(String.Format("purchase_access_code = '{0}' AND licence_renews_id IS NULL", dlgFrmScegliLicenza.AccessCode))
                        If (drResult Is Nothing) OrElse (drResult.Count = 0) Then
                            drResult = dtWaitingForActivation.Select(String.Format("purchase_access_code = '{0}'", dlgFrmScegliLicenza.AccessCode))
                        End If

                        'Scelta licenze da revocare
                    ElseIf (enMsgRes = enMsgBoxResult.Do) Then
                        If (dtAlreadyActivated.Rows.Count > 0) Then
                            Dim dlgFrmRevocaLicenza As New frmRevocaLicenza
                            dlgFrmRevocaLicenza.Licenses = dsLicenses
                            dlgFrmRevocaLicenza.AccessCodeFilter = dlgFrmScegliLicenza.AccessCode
                            enMsgRes = dlgFrmRevocaLicenza.ShowDialog
                            If enMsgRes = enMsgBoxResult.Yes Then
                                drResult = dtAlreadyActivated.Select(String.Format("key = '{0}'", dlgFrmRevocaLicenza.LicenseKey))
                            End If
                        End If
                    End If

                    If (drResult IsNot Nothing) AndAlso (drResult.Length > 0) Then
                        ' Several matches are narrowed by the preferred type and start date. When
                        ' both are given, both must match. When only one is given, matching either
                        ' one is enough.
                        If (drResult.Length > 1) AndAlso ((String.IsNullOrEmpty(sLicenceType) = False) Or (dtLicenceStartedAt > DateTime.MinValue)) Then
                            For Each drCandidate As DataRow In drResult
                                ' Null cells become an empty string or MinValue, so the
                                ' comparisons never read a DBNull.
                                Dim sTempType As String = If(drCandidate.IsNull("type"), String.Empty, drCandidate.Field(Of String)("type"))
                                Dim dtTempStartedAt As DateTime = If(drCandidate.IsNull("started_at"), DateTime.MinValue, drCandidate.Field(Of DateTime)("started_at"))
                                If (String.IsNullOrEmpty(sLicenceType) = False) AndAlso (dtLicenceStartedAt > DateTime.MinValue) Then
                                    drActivationCandidate = If((sLicenceType = sTempType) AndAlso (dtLicenceStartedAt = dtTempStartedAt), drCandidate, Nothing)
                                Else
                                    drActivationCandidate = If((sLicenceType = sTempType) Or (dtLicenceStartedAt = dtTempStartedAt), drCandidate, Nothing)
                                End If
                                If drActivationCandidate IsNot Nothing Then
                                    Exit For
                                End If
                            Next
                        End If
                        ' If no row passes the preference filter, or the filter was skipped, the
                        ' first match is used.
                        If drActivationCandidate Is Nothing Then
                            drActivationCandidate = drResult(0)
                        End If
                    End If

                End If
            Else
                ' With no pending licenses, the only choice left is to pick an activated license
                ' through the revoke dialog.
                If dtAlreadyActivated.Rows.Count > 0 Then

                    OnOperationChanged(BaseApp.GetString("WAIT_USER"))

                    Dim dlgFrmRevocaLicenza As New frmRevocaLicenza
                    dlgFrmRevocaLicenza.Licenses = dsLicenses
                    enMsgRes = dlgFrmRevocaLicenza.ShowDialog
                    If enMsgRes = enMsgBoxResult.Yes Then
                        Dim drCandidate() As DataRow = dtAlreadyActivated.Select(String.Format("key = '{0}'", dlgFrmRevocaLicenza.LicenseKey))
                        If (drCandidate IsNot Nothing) AndAlso (drCandidate.Length > 0) Then
                            drActivationCandidate = drCandidate(0)
                        End If
                    End If

                Else
                    ' With neither pending nor activated rows, the base implementation decides.
                    ' Its result is returned as it is, and since enMsgRes is still None, the
                    ' Finally adds no cancel error.
                    boRes = MyBase.ChooseLicense(dsLicenses)
                    Return boRes
                End If
            End If

            ' A pending renewal row whose type is not "SITE" needs an extra confirmation. If event
            ' 88120 is generated with the access code and the answer is anything but Yes, the
            ' candidate is dropped.
            If (drActivationCandidate IsNot Nothing) AndAlso (drActivationCandidate.Table Is dtWaitingForActivation) AndAlso (drActivationCandidate.IsNull("licence_renews_id") = False) AndAlso (drActivationCandidate.Field(Of String)("type") <> "SITE") Then
                If BaseApp.Current.EventMan.Generate(88120, New String() {drActivationCandidate.Field(Of String)("purchase_access_code")}) = True Then
                    enMsgRes = BaseApp.Current.EventMan.Display
                    If enMsgRes <> enMsgBoxResult.Yes Then
                        drActivationCandidate = Nothing
                    End If
                End If
            End If

            If drActivationCandidate IsNot Nothing Then
                Dim dtSelectedLicence As DataTable = dsLicenses.Tables("selected")

                Dim drSelectedLicence As DataRow = dtSelectedLicence.NewRow
                ' The "row" column receives the DataRow object itself, not a copy of its values,
                ' so callers can reach the chosen row and its table.
                drSelectedLicence("row") = drActivationCandidate

                ' Clearing first keeps the "selected" table at exactly one row, even if the method
                ' runs more than once.
                dtSelectedLicence.Rows.Clear()
                dtSelectedLicence.Rows.Add(drSelectedLicence)

                boRes = True
            End If

        Catch ex As Exception
            boRes = False
            BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Error, ex)
        Finally
            ' A cancel is reported only if the user was actually asked something, which shows up
            ' as enMsgRes having left None, and no row was selected.
            If (boRes = False) AndAlso (enMsgRes <> enMsgBoxResult.None) Then
                Nduja.GenerateWebServiceError("alfred_user_cancel", enNdujaScope.GUI)
            End If
        End Try

        Return boRes

    End Function

    ''' <summary>
    ''' Starts from the base count and then overrides it. For example, 45 licensed days with the
    ''' license not renewed shows a "-45" badge, 61 or more days hides the item, and 0 or fewer days
    ''' keeps the item visible with a badge only while reminder days remain.
    ''' </summary>
    Public Overrides Function RefreshToolStripItem(ByVal cItem As ToolStripItem, ByVal iImageSize As UInt16, ByVal sResource As String) As Integer
        Dim iLeftDays As Integer = MyBase.RefreshToolStripItem(cItem, iImageSize, sResource)

        If cItem IsNot Nothing Then
            Try
                If IsDemo() = True Then

                    ' A demo always shows the item, counting the demo interval instead of the
                    ' licensed one.
                    iLeftDays = LeftDays(enNdujaIntervalType.Demo)

                    cItem.Image = GenerateLeftDaysImage(iLeftDays, cItem.BackColor, cItem.Font, iImageSize, sResource)
                    cItem.Visible = True

                Else

                    iLeftDays = LeftDays(enNdujaIntervalType.ActivedLicence)
                    If iLeftDays <= 0 Then

                        If LeftDays(enNdujaIntervalType.Reminder) > 0 Then
                            ' With zero days the badge reads "-0". With negative days
                            ' GenerateLeftDaysImage returns Nothing, so the item is visible but
                            ' shows no image.
                            cItem.Image = GenerateLeftDaysImage(iLeftDays, cItem.BackColor, cItem.Font, iImageSize, sResource)
                        Else
                            cItem.Image = Nothing
                        End If

                        cItem.Visible = True

                    Else

                        If iLeftDays < 61 Then

                            ' A renewed key hides the countdown even when it is under 61 days.
                            If GetLicenseValue(Of enNdujaKeyStatus)(enNdujaValueType.ActivationStatus, CType(255, enNdujaKeyStatus)) <> enNdujaKeyStatus.ID_KEY_IS_RENEWED Then

                                cItem.Image = GenerateLeftDaysImage(iLeftDays, cItem.BackColor, cItem.Font, iImageSize, sResource)
                                cItem.Visible = True

                            Else

                                cItem.Image = Nothing
                                cItem.Visible = False

                            End If

                        Else

                            cItem.Image = Nothing
                            cItem.Visible = False

                        End If

                    End If

                End If

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

        End If

        ' If an exception occurs, the count from the base or from whichever LeftDays call already
        ' ran is still returned.
        Return iLeftDays

    End Function

	''' <summary>
	''' Returns Nothing for negative counts or on failure. Otherwise it draws "-N" on a square
	''' bitmap. For example, 45 gives black 8-point text, 5 gives red 12-point text, and 150 gives
	''' black 6-point text.
	''' </summary>
	Public Overrides Function GenerateLeftDaysImage(ByVal iLeftDays As Integer, ByVal colBackGround As Color, ByVal fntFont As Font, ByVal iImageSize As UInt16, ByVal sResource As String) As Image

		Dim bmpRes As Image = Nothing
		Dim colHalf As Color
		Dim colNum As Color
		Dim rctRect As Rectangle
		Dim rctNum As Rectangle
		Dim iFontSize As Integer = 6

		Try

			If iLeftDays >= 0 Then

				'Create Bitmap 
				bmpRes = New Bitmap(iImageSize, iImageSize, Imaging.PixelFormat.Format32bppArgb)

				'Create graphic from the bitmap
				Using g As Graphics = Graphics.FromImage(bmpRes)

					'Make some drawing params
					colHalf = Color.FromArgb(128, colBackGround)
					' Seven or fewer remaining days switch the number to red as a warning.
					colNum = If(iLeftDays > 7, Color.Black, Color.Red)
					' The rectangle is one pixel smaller than the bitmap so the right and bottom
					' edges of the 1-pixel border stay inside it.
					rctRect = New Rectangle(0, 0, CInt(iImageSize - 1), CInt(iImageSize - 1))
					rctNum = rctRect

					' Be sure to draw a background
					Dim boDoDraw As Boolean = String.IsNullOrEmpty(sResource)

					' Clear bmp with pure black (to avoid some effect outside the white band)
					g.Clear(Color.Black)
					' Fills the bitmap with the background color at alpha 128.
					g.Clear(colHalf)

					' An unsupported size falls back to the 32x32 icon. When the icon loads, the
					' number goes into a fixed 28x20 area at (2,9), whatever the image size.
					If String.IsNullOrEmpty(sResource) = False Then
						' Get requested iconsize
						Dim enSize As enIconSize = If(System.Enum.IsDefined(GetType(enIconSize), iImageSize) = False, enIconSize.Size32x32, CType(iImageSize, enIconSize))

						' Get icon from the resource
						Dim imgIcon As Image = absIconManager.Current.GetSingleResourceImage(sResource, enSize)
						If imgIcon IsNot Nothing Then
							' Draw it
							g.DrawImage(imgIcon, rctRect)

							' Plan number over the left part of the image
							rctNum = New Rectangle(2, 9, 28, 20)
						Else
							' No icon don't generated
							boDoDraw = True

						End If
					End If

					' The border is drawn only when no resource was asked for or the icon could
					' not be loaded, so it stands in for the missing icon.
					If boDoDraw = True Then

						Using penTemp As New Pen(colNum, 1)
							g.DrawRectangle(penTemp, rctRect)
						End Using

					End If

					' Fewer digits get a larger font: 12 points below 10, 8 points below 100, and
					' the default 6 points from 100 up.
					If iLeftDays < 10 Then
						iFontSize = 12
					ElseIf iLeftDays < 100 Then
						iFontSize = 8
					End If

					'Make Font for left days text
					Using fToDraw As New Font(fntFont.FontFamily, iFontSize)

						'Define text area
						Using sfToDraw As New StringFormat()
							sfToDraw.Alignment = StringAlignment.Center
							sfToDraw.LineAlignment = StringAlignment.Center
							sfToDraw.Trimming = StringTrimming.EllipsisWord
							sfToDraw.FormatFlags = StringFormatFlags.LineLimit
							' Single-bit grid-fit rendering draws the text without antialiasing,
							' so no partly transparent edge pixels are blended over the
							' half-transparent background.
							g.TextRenderingHint = Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit

							Using bBrush As New SolidBrush(colNum)
								g.DrawString("-" & iLeftDays.ToString, fToDraw, bBrush, rctNum, sfToDraw)
							End Using

						End Using

					End Using

				End Using

			End If

		Catch ex As Exception
			bmpRes = Nothing
			BaseApp.Current.GlobalLogger.Append(ex)
		End Try

		Return bmpRes

	End Function

#Region " Constructors "

	''' <summary>
	''' Passes an empty authentication code to the base constructor.
	''' </summary>
	Public Sub New()
		MyBase.New(String.Empty)
	End Sub

	Public Sub New(ByVal sAuthenticationCodeNEW As String)
		MyBase.New(sAuthenticationCodeNEW)
	End Sub

	Public Sub New(ByVal sAuthenticationCodeNEW As String, ByVal sProductCodeFinaleNEW As String)
		MyBase.New(sAuthenticationCodeNEW, sProductCodeFinaleNEW)
	End Sub

#End Region

End Class
End Namespace
