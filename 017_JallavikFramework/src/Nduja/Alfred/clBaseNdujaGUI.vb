' Connects a licensing front end to a remote web service over HTTP and drives the sign-in, license
' activation, status check and product update flows. A lazily built HttpClient carries shared
' headers for every request, and each async method sends one request, hands the response body to
' the Nduja object for parsing and temporarily changes the active scope. GetLicenseValue and
' SetLicenseValue are the single access point for license-row fields and user credentials, and the
' async flows read tokens, keys and versions through them. CheckUpdates attaches the status and
' update delegates to a form, and the form can then call them. Results of status checks are saved
' back to the license row, and they also set the reason shown when auto-update is blocked.
Imports System.ComponentModel
Imports System.Data
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports System.Threading.Tasks
Imports Jallavik.Framework.App
Imports Jallavik.Framework.AutoUpdater.Alfred
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.JSON
Imports Jallavik.Framework.Nduja.Core
Imports Jallavik.Framework.Nduja.Core.Enums
Imports Jallavik.Framework.Nduja.Core.Events
Imports Jallavik.Framework.Nduja.Core.Interfaces

Namespace Jallavik.Framework.Nduja.Alfred
	Public MustInherit Class clBaseNdujaGUI
		Inherits absBaseSpicyGUI(Of clNduja)
		Implements IAsyncNdujaCheckSupport, IDisposable

		''' <summary>
		''' Created on first use of Service, so the endpoint, proxy and Referer are fixed from the
		''' configuration and license key as they are at that moment; later key changes do not reach
		''' the headers.
		''' </summary>
		Private ReadOnly cServiceRef As Lazy(Of HttpClient)
		''' <summary>
		''' Created on demand by ParametersJSON and reused for every JSON serialisation done by this
		''' instance.
		''' </summary>
		Private cParametersJSON As JSONParameters
		''' <summary>
		''' Set in Dispose's Finally block, so it becomes True even if cleanup throws; from then on
		''' Service raises ObjectDisposedException.
		''' </summary>
		Private disposedValue As Boolean

#Region "IDisposable Support"

		Public ReadOnly Property Service As HttpClient
			Get
				If disposedValue Then
					Throw New ObjectDisposedException(Me.[GetType]().FullName)
				End If
				Return cServiceRef.Value
			End Get
		End Property

#End Region

#Region "Nduja Members"

		''' <summary>
		''' Returns Nothing, so this class supplies no exception handler of its own to the base.
		''' </summary>
		Friend Overrides ReadOnly Property NdujaExceptionThrownDelegate As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs)
			Get
				Return Nothing
			End Get
		End Property

		''' <summary>
		''' Overridable so a subclass can supply different serialiser settings; the default instance
		''' is built once and cached in cParametersJSON.
		''' </summary>
		Protected Overridable ReadOnly Property ParametersJSON As JSONParameters
			Get
				If cParametersJSON Is Nothing Then cParametersJSON = New JSONParameters
				Return cParametersJSON
			End Get
		End Property

		''' <summary>
		''' Gets the Licence General Value.
		''' Please Override to add more parameters
		''' </summary>
		''' <typeparam name="T">The Value type</typeparam>
		''' <param name="byType">The value type</param>
		''' <param name="objDefaultValue">Default value</param>
		''' <param name="rowLicenseExternal">Row currently under work</param>
		''' <returns>Licence general Value</returns>
		Public Overrides Function GetLicenseValue(Of T)(ByVal byType As enNdujaValueType, ByVal objDefaultValue As T, rowLicenseExternal As DataRow) As T
			' Starts as the default so every path that finds no value, or a null column, returns
			' what the caller passed in.
			Dim objValue As T = objDefaultValue

			If Nduja IsNot Nothing Then
				' Value types numbered 2 through 14 are read from a license row; the external row
				' wins over Nduja.LicenseRow when given. A missing row leaves the default.
				If CInt(byType) >= 2 AndAlso CInt(byType) < 15 Then
					Dim rowLicense As DataRow = If(rowLicenseExternal Is Nothing, Nduja.LicenseRow, rowLicenseExternal)

					If rowLicense IsNot Nothing Then
						Select Case byType
							Case enNdujaValueType.PurchaseAccessCode
								objValue = If(rowLicense.IsNull("purchase_access_code"), objDefaultValue, rowLicense.Field(Of T)("purchase_access_code"))
							Case enNdujaValueType.LicenseKey
								' Keys and states are uppercased, so callers compare and build
								' resource names against uppercase text.
								objValue = If(rowLicense.IsNull("key"), objDefaultValue, rowLicense.Field(Of String)("key").ToUpperInvariant)
							Case enNdujaValueType.LicenseState
								objValue = If(rowLicense.IsNull("state"), objDefaultValue, rowLicense.Field(Of String)("state").ToUpperInvariant)
							Case enNdujaValueType.LicenseLastState
								' When a string is asked for, the stored status is turned into its
								' enum name; a missing value gives the default's text, or an empty
								' string when the default is Nothing.
								If GetType(T) Is GetType(String) Then
									objValue = CType(CObj(If(rowLicense.IsNull("alfred_state"), If(objDefaultValue Is Nothing, String.Empty, objDefaultValue.ToString), rowLicense.Field(Of enNdujaKeyStatus)("alfred_state").ToString)), T)
								Else
									objValue = If(rowLicense.IsNull("alfred_state"), objDefaultValue, rowLicense.Field(Of T)("alfred_state"))
								End If
							Case enNdujaValueType.LicenseStateLocale
								' Recurses for the uppercased state and looks it up as a resource.
								' For example a stored state "active" becomes "ACTIVE" and the
								' text of "license_state_ACTIVE" is returned; an empty state keeps
								' the default.
								Dim sState As String = GetLicenseValue(Of String)(enNdujaValueType.LicenseState, String.Empty, rowLicense)
								If String.IsNullOrEmpty(sState) = False Then objValue = CType(CObj(BaseApp.GetString("license_state_" & sState)), T)
							Case enNdujaValueType.LicenseType
								objValue = If(rowLicense.IsNull("type"), objDefaultValue, rowLicense("type").ToUpperInvariant)
							Case enNdujaValueType.LicenseTypeLocale
								Dim sType As String = GetLicenseValue(Of String)(enNdujaValueType.LicenseType, String.Empty, rowLicense)
								If String.IsNullOrEmpty(sType) = False Then
									' A non-null licence_renews_id marks the license as a renewal,
									' so " (Update)" is appended to the localised type name.
									If rowLicense.IsNull("licence_renews_id") Then
										objValue = CType(CObj(BaseApp.GetString("license_type_" & sType)), T)
									Else
										objValue = CType(CObj(String.Concat(BaseApp.GetString("license_type_" & sType), " (Update)")), T)
									End If
								End If
							Case enNdujaValueType.LicenseValidityDays
								objValue = If(rowLicense.IsNull("validity_days"), objDefaultValue, rowLicense.Field(Of T)("validity_days"))
							Case enNdujaValueType.LicensePendingDays
								objValue = If(rowLicense.IsNull("pending_days"), objDefaultValue, rowLicense.Field(Of T)("pending_days"))
							Case enNdujaValueType.LicenseProductVersion
								objValue = If(rowLicense.IsNull("version_version"), objDefaultValue, rowLicense.Field(Of T)("version_version"))
							Case enNdujaValueType.LicenseStartedAt
								' The three timestamp columns are converted to local time before
								' being returned, so T must accept a Date.
								objValue = If(rowLicense.IsNull("started_at"), objDefaultValue, CObj(rowLicense.Field(Of Date)("started_at").ToLocalTime))
							Case enNdujaValueType.LicenseExpiredAt
								objValue = If(rowLicense.IsNull("expired_at"), objDefaultValue, CObj(rowLicense.Field(Of Date)("expired_at").ToLocalTime))
							Case enNdujaValueType.LicenseActivatedAt
								objValue = If(rowLicense.IsNull("activated_at"), objDefaultValue, CObj(rowLicense.Field(Of Date)("activated_at").ToLocalTime))
							Case Else
								objValue = MyBase.GetLicenseValue(byType, objDefaultValue, rowLicenseExternal)
						End Select
					End If
				ElseIf byType >= enNdujaValueType.NdujaUser AndAlso byType <= enNdujaValueType.NdujaUserAccessToken Then
					Select Case byType
						Case enNdujaValueType.NdujaUser
							Dim tokens As Tuple(Of Integer, String, String) = Nduja.AccessToken
							Dim sUserId As String = Configuration("UserId")
							Dim sAccessToken As String = Configuration("AccessToken")
							Dim objUser As Tuple(Of Integer, String, String) = Nothing

							If tokens IsNot Nothing Then
								' Configuration overrides the stored tokens piece by piece. For
								' example tokens (7, "t", "r") with UserId "12" and an empty
								' AccessToken give (12, "t", "r"); the third item always comes
								' from the tokens.
								objUser = New Tuple(Of Integer, String, String)(If(String.IsNullOrEmpty(sUserId) = False AndAlso IsNumeric(sUserId), CType(sUserId, Integer), tokens.Item1), If(String.IsNullOrEmpty(sAccessToken) = False, sAccessToken, tokens.Item2), tokens.Item3)
							Else
								' Without stored tokens a user is produced only when both a
								' numeric UserId and an AccessToken are configured, and the third
								' item is then empty.
								If String.IsNullOrEmpty(sUserId) = False AndAlso IsNumeric(sUserId) AndAlso String.IsNullOrEmpty(sAccessToken) = False Then objUser = New Tuple(Of Integer, String, String)(CInt(sUserId), sAccessToken, String.Empty)
							End If

							If objUser IsNot Nothing Then
								objValue = DirectCast(CObj(objUser), T)
							End If
						Case enNdujaValueType.NdujaUserId
							Dim sUserId As String = Configuration("UserId")
							If String.IsNullOrEmpty(sUserId) = False AndAlso IsNumeric(sUserId) Then
								' DirectCast of a boxed String, so callers must ask for String (or
								' Object) here; the base class answers when the configured id is
								' empty or not numeric.
								objValue = DirectCast(CObj(sUserId), T)
							Else
								objValue = MyBase.GetLicenseValue(byType, objDefaultValue, rowLicenseExternal)
							End If
						Case enNdujaValueType.NdujaUserAccessToken
							Dim sAccessToken As String = Configuration("AccessToken")
							If String.IsNullOrEmpty(sAccessToken) = False Then
								objValue = DirectCast(CObj(sAccessToken), T)
							Else
								objValue = MyBase.GetLicenseValue(byType, objDefaultValue, rowLicenseExternal)
							End If
						Case Else
							objValue = MyBase.GetLicenseValue(byType, objDefaultValue, rowLicenseExternal)
					End Select
				Else
					objValue = MyBase.GetLicenseValue(byType, objDefaultValue, rowLicenseExternal)
				End If
			Else
				objValue = MyBase.GetLicenseValue(byType, objDefaultValue, rowLicenseExternal)
			End If

			Return objValue
		End Function

		Public Overrides Function ShowAdvice() As Boolean
			Return ShowAdvice(String.Empty, True)
		End Function

		Public Overrides Function ChooseLicense(ByVal dsLicenses As DataSet) As Boolean
			' The default choice never picks a license: it reports a no-content error in the user
			' scope and returns False, so the credentials flow stops after listing unless a
			' subclass overrides this.
			Nduja.GenerateWebServiceError("alfred_activation_204_no_content_error", enNdujaScope.User)
			Return False
		End Function

		Public Overrides Function CheckActivation() As Boolean
			Dim bCheckUpdates As Boolean = False

			Try
				Dim result As enNdujaKeyStatus = Nduja.ActivationCheck()

				' Statuses below 128 count as usable and go straight on to update checking, as
				' does a web service error.
				If CInt(result) < 128 Or result = enNdujaKeyStatus.WebServiceError Then
					bCheckUpdates = True
				ElseIf result = enNdujaKeyStatus.Revoked Then
					' A revoked license only shows the queued message; control then falls through
					' to the activation wizard below.
					BaseApp.Current.EventMan.Display()
				ElseIf result = enNdujaKeyStatus.RevokedAndExit Then
					BaseApp.Current.EventMan.Display()
					Return False
				ElseIf CInt(result) > 129 AndAlso Nduja.DecodeDemoStartTimeStamp(Configuration("DemoStartTimeStamp")) Then
					IsDemo = True
					bCheckUpdates = ShowAdvice()
					If bCheckUpdates Then bCheckUpdates = Me(enNdujaIntervalType.Demo) > 0
				End If

				' Any path that did not approve updating offers the activation wizard, whose
				' result becomes the return value.
				If bCheckUpdates = False Then bCheckUpdates = ActivationWizard()
			Catch ex As Exception
				' An exception logs and returns False, so the caller treats activation as failed.
				bCheckUpdates = False
				BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Exception, ex)
			End Try

			Return bCheckUpdates
		End Function

		Public Overrides Function CheckUpdates(ByVal frm As Form) As Boolean
			Dim bRet As Boolean = True
			Try
				' A configured block reason is copied to the application only when none is set
				' yet, so an earlier reason is kept.
				Dim sReason As String = Configuration("AutoUpdateServiceBlockedReason").Trim

				If String.IsNullOrEmpty(sReason) = False AndAlso String.IsNullOrEmpty(BaseApp.Current.AutoUpdateServiceBlockedReason) Then
					BaseApp.Current.AutoUpdateServiceBlockedReason = sReason
				End If

				' The updater is created once, and only while the update service is not blocked; a
				' blocked start leaves AutoUpdater as Nothing.
				If AutoUpdater Is Nothing AndAlso BaseApp.Current.AutoUpdateServiceBlocked = False Then
					AutoUpdater = New clAutoUpdater(Me)
				End If

				' Only forms that implement the async check interface get the delegates. The
				' update delegate is handed over only when an updater exists, so
				' proNdujaCheckUpdatesAsync is never wired without one.
				If frm IsNot Nothing AndAlso TypeOf frm Is IAsyncNdujaCheckSupport Then
					Dim checkSupport As IAsyncNdujaCheckSupport = CType(frm, IAsyncNdujaCheckSupport)
					checkSupport.NdujaCheckStatusAsyncDelegate = NdujaCheckStatusAsyncDelegate

					If AutoUpdater IsNot Nothing Then
						checkSupport.NdujaCheckUpdatesAsyncDelegate = NdujaCheckUpdatesAsyncDelegate
					End If
				End If

			Catch ex As Exception
				bRet = False
				BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSeverity.Exception, ex)
			End Try
			' True unless an exception was logged; it does not report whether a form was wired.
			Return bRet
		End Function

		Protected Function proInitService() As HttpClient
			Dim sConfigEndpointAddress As String = Configuration("EndpointAddress")
			Dim sEndpointAddress As String = "https://api.licensing.example/alfred/"
			' A configured EndpointAddress replaces the built-in base address. Relative request
			' paths in the async methods resolve against whichever is chosen.
			Dim sBaseAddress As String = If(String.IsNullOrEmpty(sConfigEndpointAddress), sEndpointAddress, sConfigEndpointAddress)
			' Cookies are off, so each request carries its own authorization headers. The
			' application's proxy replaces the default Windows proxy when configured to.
			Dim clientHandler As New HttpClientHandler With {.UseCookies = False, .UseProxy = True}

			If BaseApp.Current.MyProxy.UseDefaultWindowsProxy = False Then
				clientHandler.Proxy = BaseApp.Current.MyProxy.GetProxy
			End If

			Dim client As New HttpClient(clientHandler) With {.BaseAddress = New Uri(sBaseAddress), .Timeout = TimeSpan.FromMinutes(20), .MaxResponseContentBufferSize = Int32.MaxValue}
			' The key arrives uppercased from GetLicenseValue and is lowercased again for the
			' Referer host.
			Dim sProductCode As String = GetLicenseValue(Of String)(enNdujaValueType.LicenseKey, String.Empty)
			Dim sLicenseReferer As String = String.Empty

			If String.IsNullOrEmpty(sProductCode) = False Then
				' The Referer host is key.product.localisation, all lowercase; without a key the
				' first label is dropped and only product.localisation is used.
				sLicenseReferer = String.Format("http://{0}.{1}.{2}", sProductCode.ToLowerInvariant(), BaseApp.Current.ProductInternalCode.ToLowerInvariant(), BaseApp.Localisation.ToLowerInvariant())
			Else
				sLicenseReferer = String.Format("http://{0}.{1}", BaseApp.Current.ProductInternalCode.ToLowerInvariant(), BaseApp.Localisation.ToLowerInvariant())
			End If

			client.DefaultRequestHeaders.Referrer = New Uri(sLicenseReferer)
			client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
			' Accept and Accept-Language are set once here and apply to every request sent through
			' Service.
			client.DefaultRequestHeaders.AcceptLanguage.Add(New StringWithQualityHeaderValue(BaseApp.Localisation.ToLowerInvariant()))

			Dim sUserAgent As String = BaseApp.Current.DefaultUserAgent

			If String.IsNullOrWhiteSpace(sUserAgent) = False Then client.DefaultRequestHeaders.UserAgent.ParseAdd(sUserAgent)

			Return client
		End Function

		''' <summary>
		''' Sets the License General Value.
		''' </summary>
		''' <typeparam name="T">The Value type</typeparam>
		''' <param name="byType">The value type</param>
		''' <param name="objNewValue">New value</param>
		''' <param name="rowLicenseExternal">Row currently under work</param>
		''' <returns>Licence General Value</returns>
		Protected Overrides Function SetLicenseValue(Of T)(ByVal byType As enNdujaValueType, ByVal objNewValue As T, rowLicenseExternal As DataRow) As T
			Dim objValue As T = objNewValue

			If Nduja IsNot Nothing Then
				If byType = enNdujaValueType.LicenseLastState AndAlso GetType(T) Is GetType(enNdujaKeyStatus) Then
					Dim rowLicense As DataRow = If(rowLicenseExternal Is Nothing, Nduja.LicenseRow, rowLicenseExternal)

					If rowLicense IsNot Nothing Then
						' 255 is passed as the default, so a row with no stored state compares as
						' 255 and any real status counts as a change.
						Dim byState As enNdujaKeyStatus = GetLicenseValue(Of enNdujaKeyStatus)(byType, 255, rowLicense)

						' The field is written and the files saved only when the status differs,
						' which avoids saving again on repeated checks. For example stored
						' OKClassic and new Revoked writes Revoked and saves.
						If CType(CObj(objNewValue), enNdujaKeyStatus) = byState = False Then
							rowLicense.SetField(Of T)("alfred_state", objNewValue)

							Select Case CType(CObj(objNewValue), enNdujaKeyStatus)
								Case enNdujaKeyStatus.OKClassic
								Case enNdujaKeyStatus.Revoked
							End Select

							Nduja.SaveFiles()
						End If

						' Returns the status that was stored before the call, not the new one;
						' with no license row the new value comes back unchanged.
						objValue = CType(CObj(byState), T)
					End If

				Else
					' Every other value type, and LicenseLastState with a non-status T, is handled
					' by the base class.
					objValue = MyBase.SetLicenseValue(byType, objNewValue, rowLicenseExternal)
				End If
			Else
				objValue = MyBase.SetLicenseValue(byType, objNewValue, rowLicenseExternal)
			End If

			Return objValue
		End Function

		Protected Function proSetAutoUpdateServiceBlockedReason(byLicenseLastState As enNdujaKeyStatus) As String
			Dim sResourceKey As String = String.Empty

			' Statuses 3 through 252 use their own lowercased name in the resource key. Statuses
			' of 253 and above all share the web service error key,
			' "alfred_checkstatus_result_webserviceerror".
			If CInt(byLicenseLastState) >= 3 AndAlso CInt(byLicenseLastState) <= 252 Then
				sResourceKey = "alfred_" & enNdujaScope.CheckStatus.ToString.ToLowerInvariant & "_result_" & byLicenseLastState.ToString.ToLowerInvariant
			ElseIf CInt(byLicenseLastState) >= 253 Then
				sResourceKey = "alfred_" & enNdujaScope.CheckStatus.ToString.ToLowerInvariant & "_result_" & enNdujaKeyStatus.WebServiceError.ToString.ToLowerInvariant
			End If

			' Statuses 0 to 2 produce no key and leave the current block reason untouched; the
			' empty string is then returned.
			If String.IsNullOrEmpty(sResourceKey) = False Then BaseApp.Current.AutoUpdateServiceBlockedReason = BaseApp.GetString(sResourceKey)

			Return sResourceKey
		End Function

#End Region

#Region "Constructors/Destructor"

		Protected Sub New()
			Me.New(String.Empty, String.Empty)
		End Sub

		Protected Sub New(ByVal sAuthenticationCodeNEW As String)
			Me.New(sAuthenticationCodeNEW, String.Empty)
		End Sub

		Protected Sub New(ByVal sAuthenticationCodeNEW As String, ByVal sProductCodeFinaleNEW As String)
			MyBase.New(sAuthenticationCodeNEW, sProductCodeFinaleNEW)
			' Only the factory is stored here; no client or connection exists until Service is
			' first read.
			cServiceRef = New Lazy(Of HttpClient)(AddressOf proInitService)
		End Sub

#End Region

#Region "Async Nduja Delegates"

		''' <summary>
		''' Runs the status check with this instance as sender and returns the status the handler
		''' left in the event args.
		''' </summary>
		Protected Overridable Function OnNdujaCheckStatusAsync() As Task(Of enNdujaKeyStatus) Implements IAsyncNdujaCheckSupport.OnNdujaCheckStatusAsync
			Return OnNdujaCheckStatusAsync(Me)
		End Function

		Protected Overridable Property NdujaCheckStatusAsyncDelegate As NdujaCheckStatusAsyncCancelEventHandler(Of CancelEventArgs(Of enNdujaKeyStatus)) Implements IAsyncNdujaCheckSupport.NdujaCheckStatusAsyncDelegate
			Get
				' Always hands out proNdujaCheckStatusAsync, which CheckUpdates copies into
				' supporting forms.
				Return AddressOf proNdujaCheckStatusAsync
			End Get
			Set(value As NdujaCheckStatusAsyncCancelEventHandler(Of CancelEventArgs(Of enNdujaKeyStatus)))
			End Set
		End Property

		Protected Overridable Function OnNdujaCheckUpdatesAsync() As Task(Of Boolean) Implements IAsyncNdujaCheckSupport.OnNdujaCheckUpdatesAsync
			Return OnNdujaCheckUpdatesAsync(Me)
		End Function

		Protected Overridable Property NdujaCheckUpdatesAsyncDelegate As NdujaCheckUpdatesAsyncCancelEventHandler(Of CancelEventArgs) Implements IAsyncNdujaCheckSupport.NdujaCheckUpdatesAsyncDelegate
			Get
				' Always hands out proNdujaCheckUpdatesAsync, the handler that fetches and starts
				' an update download.
				Return AddressOf proNdujaCheckUpdatesAsync
			End Get
			Set(value As NdujaCheckUpdatesAsyncCancelEventHandler(Of CancelEventArgs))
			End Set
		End Property

#End Region

#Region "IDisposable Support"

		' IDisposable
		Protected Overridable Sub Dispose(disposing As Boolean)
			' Disposes the updater and, only if it was ever created, the HTTP client; checking
			' IsValueCreated avoids building a client just to dispose it.
			Try
				If disposedValue = False Then
					If disposing Then
						If AutoUpdater IsNot Nothing AndAlso TypeOf AutoUpdater Is IDisposable Then
							CType(AutoUpdater, IDisposable).Dispose()
						End If

						If cServiceRef.IsValueCreated Then
							cServiceRef.Value.Dispose()
						End If
					End If
				End If

			Catch ex As Exception
				' ignored
			Finally
				disposedValue = True
			End Try
		End Sub

		Public Sub Dispose() Implements IDisposable.Dispose
			' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
			Dispose(True)
			' Stops the finalizer from running after explicit disposal.
			GC.SuppressFinalize(Me)
		End Sub

#End Region

		''' <summary>
		''' Signs in, lists licenses, lets ChooseLicense pick one and then activates or revokes it.
		''' Progress text is cleared at the end whether or not a step failed.
		''' </summary>
		Protected Overridable Async Function proNdujaActivationWithCredentialsAsync(sender As Object, e As StartCheckNdujaCredentialsEventArgs) As Task(Of Boolean)
			Dim bWorked As Boolean = False

			' Nothing is attempted unless the Nduja files test succeeds, and False is returned.
			If Nduja.TestFiles Then
				OnOperationChanged(BaseApp.GetString("alfred_begin_post_utente_sessione"))

				If Await proCheckUserCredentialsAsync(e.UserName, e.Password) Then
					OnOperationChanged(BaseApp.GetString("alfred_begin_get_nduja_utente_versione"))

					Dim dsLicenses As DataSet = Await proGetLicenseListAsync()

					If ChooseLicense(dsLicenses) Then
						' ChooseLicense is expected to leave a "selected" table whose first row
						' holds, in column "row", the chosen license row.
						Dim tb As DataTable = dsLicenses.Tables("selected")
						Dim row As DataRow = If(tb.Rows.Count > 0, tb.Rows(0), Nothing)
						Dim rowKey As DataRow = If(row Is Nothing, Nothing, row.Field(Of DataRow)("row"))
						Dim sLicenseKey As String = If(rowKey Is Nothing, String.Empty, rowKey.Field(Of String)("key"))

						' A license taken from the "activated" table is revoked; a license from
						' any other table is activated.
						If rowKey.Table.TableName = "activated" Then
							OnOperationChanged(BaseApp.GetString("alfred_begin_delete_nduja_versione"))
							bWorked = Await proRevokeLicenseAsync(sLicenseKey)
						Else
							OnOperationChanged(BaseApp.GetString("alfred_begin_put_nduja_versione"))
							bWorked = Await proActivateLicenseAsync(sLicenseKey)
						End If
					End If
				End If

				OnOperationChanged(String.Empty)
			End If

			Return bWorked
		End Function

		''' <summary>
		''' Posts email and password as JSON to the session endpoint and lets Nduja.ParseTokens
		''' store the returned tokens. Empty inputs return False without a request.
		''' </summary>
		Protected Overridable Async Function proCheckUserCredentialsAsync(sUsername As String, sPassword As String) As Task(Of Boolean)
			Dim bOK As Boolean = False

			If String.IsNullOrEmpty(sUsername) = False AndAlso String.IsNullOrEmpty(sPassword) = False Then
				Dim oData As New Dictionary(Of String, String)
				Dim sContent As String

				oData.Add("email", sUsername)
				oData.Add("password", sPassword)

				sContent = JSON.Instance.ToJSON(oData, ParametersJSON)

				If String.IsNullOrEmpty(sContent) = False Then
					' The value returned here is kept and written back after the request, so the
					' user scope holds only for this call.
					Dim enScope As enNdujaScope = SetLicenseValue(Of enNdujaScope)(enNdujaValueType.ActiveScope, enNdujaScope.User)

					Using req As New HttpRequestMessage(HttpMethod.Post, "utente/0/sessione")
						req.Content = New StringContent(sContent, Encoding.UTF8, "application/json")

						Using resp As HttpResponseMessage = Await Service.SendAsync(req).ConfigureAwait(False)
							Dim sResponse As String = Await resp.Content.ReadAsStringAsync().ConfigureAwait(False)

							' A success status with an empty body still counts as failure;
							' failures pass the body to GenerateWebServiceError.
							If resp.IsSuccessStatusCode AndAlso String.IsNullOrEmpty(sResponse) = False Then
								bOK = Nduja.ParseTokens(sResponse)
							Else
								Nduja.GenerateWebServiceError(sResponse)
							End If
						End Using
					End Using

					SetLicenseValue(Of enNdujaScope)(enNdujaValueType.ActiveScope, enScope)
				End If
			End If

			Return bOK
		End Function

		''' <summary>
		''' Lists the licenses for the signed-in user and the current product version. It returns
		''' Nothing when the user, token or version is missing or the service refuses.
		''' </summary>
		Protected Overridable Async Function proGetLicenseListAsync() As Task(Of DataSet)
			Dim dsLicenses As DataSet = Nothing
			Dim objNdujaUser As Tuple(Of Integer, String, String) = GetLicenseValue(Of Tuple(Of Integer, String, String))(enNdujaValueType.NdujaUser, Nothing)

			If objNdujaUser IsNot Nothing Then
				Dim iUserId As Integer = objNdujaUser.Item1
				Dim sAccessToken As String = objNdujaUser.Item2
				Dim sProductVersion As String = GetLicenseValue(Of String)(enNdujaValueType.LicenseProductVersion, String.Empty)

				' The user id must be positive and both the token and the product version
				' non-empty before any request is sent.
				If iUserId > 0 AndAlso String.IsNullOrEmpty(sAccessToken) = False AndAlso String.IsNullOrEmpty(sProductVersion) = False Then
					Dim enScope As enNdujaScope = SetLicenseValue(Of enNdujaScope)(enNdujaValueType.ActiveScope, enNdujaScope.User)

					Using req As New HttpRequestMessage(HttpMethod.Get, String.Format("nduja/utente/{0}/versione/{1}", iUserId, sProductVersion))
						req.Headers.Authorization = New AuthenticationHeaderValue("Bearer", sAccessToken)
						' The token goes out as a Bearer header and also under Nduja.TokenHeader
						' when that header name is set; the other requests in this class do the
						' same.
						If String.IsNullOrEmpty(Nduja.TokenHeader) = False Then req.Headers.Add(Nduja.TokenHeader, sAccessToken)

						Using resp As HttpResponseMessage = Await Service.SendAsync(req).ConfigureAwait(False)
							Dim sResponse As String = If(resp.StatusCode = System.Net.HttpStatusCode.NoContent, Nothing, Await resp.Content.ReadAsStringAsync().ConfigureAwait(False))

							If resp.StatusCode = System.Net.HttpStatusCode.NoContent Then
								' A 204 reply is parsed as an empty list, so the caller gets a
								' DataSet rather than Nothing.
								dsLicenses = Nduja.ParseLicenseList(String.Empty)
							ElseIf resp.IsSuccessStatusCode Then
								dsLicenses = Nduja.ParseLicenseList(sResponse)
							Else
								Nduja.GenerateWebServiceError(sResponse)
							End If
						End Using
					End Using

					SetLicenseValue(Of enNdujaScope)(enNdujaValueType.ActiveScope, enScope)
				End If
			End If
			Return dsLicenses
		End Function

		''' <summary>
		''' Activates a license key for the current product version by PUT, sending the cached
		''' system information as the JSON body.
		''' </summary>
		Protected Overridable Async Function proActivateLicenseAsync(sLicenseKey As String) As Task(Of Boolean)
			Dim bWorked As Boolean = False

			If String.IsNullOrEmpty(sLicenseKey) = False Then
				Dim sAccessToken As String = GetLicenseValue(Of String)(enNdujaValueType.NdujaUserAccessToken, String.Empty)
				Dim sProductVersion As String = GetLicenseValue(Of String)(enNdujaValueType.LicenseProductVersion, String.Empty)

				If String.IsNullOrEmpty(sAccessToken) = False AndAlso String.IsNullOrEmpty(sProductVersion) = False Then
					Dim enScope As enNdujaScope = SetLicenseValue(Of enNdujaScope)(enNdujaValueType.ActiveScope, enNdujaScope.User)

					Using req As New HttpRequestMessage(HttpMethod.Put, String.Format("nduja/{0}/versione/{1}", sLicenseKey, sProductVersion))
						req.Headers.Authorization = New AuthenticationHeaderValue("Bearer", sAccessToken)
						If String.IsNullOrEmpty(Nduja.TokenHeader) = False Then req.Headers.Add(Nduja.TokenHeader, sAccessToken)
						req.Content = New StringContent(SystemInformationCache, Encoding.UTF8, "application/json")

						Using resp As HttpResponseMessage = Await Service.SendAsync(req).ConfigureAwait(False)
							Dim sResponse As String = Await resp.Content.ReadAsStringAsync().ConfigureAwait(False)

							If resp.IsSuccessStatusCode AndAlso String.IsNullOrEmpty(sResponse) = False Then
								' A successful activation clears demo mode; a failed one leaves
								' IsDemo as it was.
								bWorked = Nduja.Activate(sResponse)
								If bWorked Then IsDemo = False
							Else
								Nduja.GenerateWebServiceError(sResponse)
							End If
						End Using
					End Using

					SetLicenseValue(Of enNdujaScope)(enNdujaValueType.ActiveScope, enScope)
				End If
			End If

			Return bWorked
		End Function

		''' <summary>
		''' Sends a DELETE for the key and version with the system information body; a good reply is
		''' still passed to Nduja.Activate, and success clears demo mode.
		''' </summary>
		Protected Overridable Async Function proRevokeLicenseAsync(sLicenseKey As String) As Task(Of Boolean)
			Dim bWorked As Boolean = False

			If String.IsNullOrEmpty(sLicenseKey) = False Then
				Dim sAccessToken As String = GetLicenseValue(Of String)(enNdujaValueType.NdujaUserAccessToken, String.Empty)
				Dim sProductVersion As String = GetLicenseValue(Of String)(enNdujaValueType.LicenseProductVersion, String.Empty)

				If String.IsNullOrEmpty(sAccessToken) = False AndAlso String.IsNullOrEmpty(sProductVersion) = False Then
					Dim enScope As enNdujaScope = SetLicenseValue(Of enNdujaScope)(enNdujaValueType.ActiveScope, enNdujaScope.User)

					Using req As New HttpRequestMessage(HttpMethod.Delete, String.Format("nduja/{0}/versione/{1}", sLicenseKey, sProductVersion))
						req.Headers.Authorization = New AuthenticationHeaderValue("Bearer", sAccessToken)
						If String.IsNullOrEmpty(Nduja.TokenHeader) = False Then req.Headers.Add(Nduja.TokenHeader, sAccessToken)
						req.Content = New StringContent(SystemInformationCache, Encoding.UTF8, "application/json")

						Using resp As HttpResponseMessage = Await Service.SendAsync(req).ConfigureAwait(False)
							Dim sResponse As String = Await resp.Content.ReadAsStringAsync().ConfigureAwait(False)

							If resp.IsSuccessStatusCode AndAlso String.IsNullOrEmpty(sResponse) = False Then
								bWorked = Nduja.Activate(sResponse)
								If bWorked Then IsDemo = False
							Else
								Nduja.GenerateWebServiceError(sResponse)
							End If
						End Using
					End Using

					SetLicenseValue(Of enNdujaScope)(enNdujaValueType.ActiveScope, enScope)
				End If
			End If

			Return bWorked
		End Function

		''' <summary>
		''' Checks the stored license with the service, follows a renewal by activating the new key,
		''' and saves the outcome. It also sets the update-block reason.
		''' </summary>
		Protected Overridable Async Function proNdujaCheckStatusAsync(sender As Object, e As CancelEventArgs(Of enNdujaKeyStatus)) As Task(Of Boolean)
			Dim bWorked As Boolean = False
			Dim rowLicense As DataRow = GetLicenseValue(Of DataRow)(enNdujaValueType.QueryLicense, Nothing)
			Dim sLicenseKey As String = If(rowLicense Is Nothing, String.Empty, GetLicenseValue(Of String)(enNdujaValueType.LicenseKey, String.Empty, rowLicense))

			If rowLicense IsNot Nothing AndAlso String.IsNullOrEmpty(sLicenseKey) = False Then
				' When no request is made the download returns Unknown with an empty activation
				' key.
				Dim objActivated As Tuple(Of enNdujaKeyStatus, String) = Await proDownloadLicenseAsync(sLicenseKey)

				e.Value = objActivated.Item1

				' A renewal is kept only if the new key is activated; with no key or a failed
				' activation the status becomes Exception.
				If e.Value = enNdujaKeyStatus.OKRenewed Then
					If String.IsNullOrEmpty(objActivated.Item2) = False Then
						bWorked = Await proActivateLicenseAsync(objActivated.Item2)
					End If

					If bWorked = False Then e.Value = enNdujaKeyStatus.Exception
				End If

				' The result is True exactly when the final status is below 128, the same
				' threshold CheckActivation uses.
				bWorked = CInt(e.Value) < 128

			Else
				' No license row or an empty key records NotFound and reports it as an error named
				' after the status.
				e.Value = enNdujaKeyStatus.NotFound
				Nduja.GenerateWebServiceError(String.Format("{0}.{1}", NameOf(enNdujaKeyStatus), e.Value))
			End If

			' The final status is saved as the last known state, which proNdujaCheckUpdatesAsync
			' later reads to decide whether updates are allowed.
			SetLicenseValue(Of enNdujaKeyStatus)(enNdujaValueType.LicenseLastState, e.Value)
			proSetAutoUpdateServiceBlockedReason(e.Value)

			Return bWorked
		End Function

		''' <summary>
		''' Fetches the license state and returns the resulting status together with any activation
		''' key that Nduja.UpdateLicense supplies through its second argument.
		''' </summary>
		Protected Overridable Async Function proDownloadLicenseAsync(sLicenseKey As String) As Task(Of Tuple(Of enNdujaKeyStatus, String))
			Dim byResult As enNdujaKeyStatus = enNdujaKeyStatus.Unknown
			Dim sActivationKey As String = String.Empty

			If String.IsNullOrEmpty(sLicenseKey) = False Then
				Dim sAccessToken As String = GetLicenseValue(Of String)(enNdujaValueType.NdujaUserAccessToken, String.Empty)
				Dim sProductVersion As String = GetLicenseValue(Of String)(enNdujaValueType.LicenseProductVersion, String.Empty)

				If String.IsNullOrEmpty(sAccessToken) = False AndAlso String.IsNullOrEmpty(sProductVersion) = False Then
					Dim enScope As enNdujaScope = SetLicenseValue(Of enNdujaScope)(enNdujaValueType.ActiveScope, enNdujaScope.CheckStatus)

					Using req As New HttpRequestMessage(HttpMethod.Get, String.Format("nduja/{0}/versione/{1}", sLicenseKey, sProductVersion))
						req.Headers.Authorization = New AuthenticationHeaderValue("Bearer", sAccessToken)
						If String.IsNullOrEmpty(Nduja.TokenHeader) = False Then req.Headers.Add(Nduja.TokenHeader, sAccessToken)

						Using resp As HttpResponseMessage = Await Service.SendAsync(req).ConfigureAwait(False)
							Dim sResponse As String = Await resp.Content.ReadAsStringAsync().ConfigureAwait(False)

							If resp.IsSuccessStatusCode AndAlso String.IsNullOrEmpty(sResponse) = False Then
								byResult = Nduja.UpdateLicense(sResponse, sActivationKey)
							Else
								' Service error codes returned by GenerateWebServiceError map to
								' statuses: 88105 to NotFound, 88106 and 88107 to Revoked, 88117
								' to RevokedAndExit, anything else to WebServiceError.
								Select Case Nduja.GenerateWebServiceError(sResponse)
									Case 88105
										byResult = enNdujaKeyStatus.NotFound
									Case 88106, 88107
										byResult = enNdujaKeyStatus.Revoked
									Case 88117
										byResult = enNdujaKeyStatus.RevokedAndExit
									Case Else
										byResult = enNdujaKeyStatus.WebServiceError
								End Select
							End If
						End Using
					End Using

					SetLicenseValue(Of enNdujaScope)(enNdujaValueType.ActiveScope, enScope)
				End If
			End If

			Return New Tuple(Of enNdujaKeyStatus, String)(byResult, sActivationKey)
		End Function

		''' <summary>
		''' Runs only for a license last seen as OKClassic or OKRenewed, then lists updates, asks
		''' which to take, fetches its address and starts the download.
		''' </summary>
		Protected Overridable Async Function proNdujaCheckUpdatesAsync(sender As Object, e As CancelEventArgs) As Task(Of Boolean)
			Dim bWorked As Boolean = False
			Dim byState As enNdujaKeyStatus = enNdujaKeyStatus.Unknown
			Dim rowLicense As DataRow = GetLicenseValue(Of DataRow)(enNdujaValueType.QueryLicense, Nothing)
			Dim sLicenseKey As String = If(rowLicense Is Nothing, String.Empty, GetLicenseValue(Of String)(enNdujaValueType.LicenseKey, String.Empty, rowLicense))

			If rowLicense IsNot Nothing AndAlso String.IsNullOrEmpty(sLicenseKey) = False Then
				byState = GetLicenseValue(Of enNdujaKeyStatus)(enNdujaValueType.LicenseLastState, 255, rowLicense)

				' The last state is read with a default of 255, so a license that was never
				' checked is refused here and an error is raised in the update scope.
				If byState = enNdujaKeyStatus.OKClassic Or byState = enNdujaKeyStatus.OKRenewed Then
					Dim dsUpdates As DataSet = Await proGetUpdatesListAsync(sLicenseKey)
					Dim objUpdate As Tuple(Of String, Date) = Await proChooseUpdateAsync(dsUpdates)
					If objUpdate IsNot Nothing Then
						Dim uriUpdate As Uri = Await proGetUpdateUrlAsync(sLicenseKey, objUpdate.Item1)

						If uriUpdate IsNot Nothing Then
							Dim updater As clAutoUpdater = TryCast(If(AutoUpdater Is Nothing, Nothing, TryCast(AutoUpdater, clAutoUpdater)), clAutoUpdater)

							If updater IsNot Nothing Then
								' True only when an updater of the expected type exists and
								' StartDownload accepts the address, version and release date.
								bWorked = updater.StartDownload(uriUpdate.AbsoluteUri, objUpdate.Item1, objUpdate.Item2)
							End If
						End If
					Else
						' When nothing is chosen, the call still succeeds as long as the update
						' list was fetched.
						bWorked = dsUpdates IsNot Nothing
					End If

				Else
					Nduja.GenerateWebServiceError(String.Format("{0}.{1}", NameOf(enNdujaKeyStatus), byState), enNdujaScope.ProductUpdate)
				End If
			Else
				byState = enNdujaKeyStatus.NotFound
				Nduja.GenerateWebServiceError(String.Format("{0}.{1}", NameOf(enNdujaKeyStatus), byState), enNdujaScope.ProductUpdate)
			End If

			' The reason is set from the last state even when the check succeeds; a missing
			' license sets it from NotFound.
			proSetAutoUpdateServiceBlockedReason(byState)

			Return bWorked
		End Function

		''' <summary>
		''' Lists available updates for the key and version in the product-update scope. A 204 reply
		''' gives an empty parsed list, and a refusal gives Nothing.
		''' </summary>
		Protected Overridable Async Function proGetUpdatesListAsync(sLicenseKey As String) As Task(Of DataSet)
			Dim dsUpdates As DataSet = Nothing

			If String.IsNullOrEmpty(sLicenseKey) = False Then
				Dim sAccessToken As String = GetLicenseValue(Of String)(enNdujaValueType.NdujaUserAccessToken, String.Empty)
				Dim sProductVersion As String = GetLicenseValue(Of String)(enNdujaValueType.LicenseProductVersion, String.Empty)

				If String.IsNullOrEmpty(sAccessToken) = False AndAlso String.IsNullOrEmpty(sProductVersion) = False Then
					Dim enScope As enNdujaScope = SetLicenseValue(Of enNdujaScope)(enNdujaValueType.ActiveScope, enNdujaScope.ProductUpdate)

					Using req As New HttpRequestMessage(HttpMethod.Get, String.Format("nduja/{0}/update/{1}", sLicenseKey, sProductVersion))
						req.Headers.Authorization = New AuthenticationHeaderValue("Bearer", sAccessToken)
						If String.IsNullOrEmpty(Nduja.TokenHeader) = False Then req.Headers.Add(Nduja.TokenHeader, sAccessToken)

						Using resp As HttpResponseMessage = Await Service.SendAsync(req).ConfigureAwait(False)
							Dim sResponse As String = If(resp.StatusCode = System.Net.HttpStatusCode.NoContent, Nothing, Await resp.Content.ReadAsStringAsync().ConfigureAwait(False))

							If resp.StatusCode = System.Net.HttpStatusCode.NoContent Then
								dsUpdates = Nduja.ParseUpdateList(String.Empty)
							ElseIf resp.IsSuccessStatusCode Then
								dsUpdates = Nduja.ParseUpdateList(sResponse)
							Else
								Nduja.GenerateWebServiceError(sResponse)
							End If
						End Using
					End Using

					SetLicenseValue(Of enNdujaScope)(enNdujaValueType.ActiveScope, enScope)
				End If
			End If

			Return dsUpdates
		End Function

		Protected Overridable Async Function proChooseUpdateAsync(dsUpdates As DataSet) As Task(Of Tuple(Of String, Date))
			Dim objUpdate As Tuple(Of String, Date) = Nothing

			' When Nduja.InfoUpdateList approves the list, the user is asked to confirm. Otherwise
			' the queued message is shown only when the display severity is at least Information.
			If Nduja.InfoUpdateList(dsUpdates) Then
				If dsUpdates IsNot Nothing AndAlso dsUpdates.Tables.Contains("version") Then
					Dim tbUpdate As DataTable = dsUpdates.Tables("version")

					' The question is asked only when the "version" table has rows, and only a Yes
					' answer picks the first row's version and release date.
					If tbUpdate.Rows.Count > 0 AndAlso Await BaseApp.Current.EventMan.DisplayAsync() = enMsgBoxResult.Yes Then
						Dim rowUpdate As DataRow = tbUpdate.Rows(0)

						objUpdate = New Tuple(Of String, Date)(rowUpdate.Field(Of String)("version"), rowUpdate.Field(Of Date)("released_at"))
					End If
				End If
			Else
				If DisplaySeverity >= enGlobalLoggerSeverity.Information Then Await BaseApp.Current.EventMan.DisplayAsync()
			End If
			Return objUpdate
		End Function

		''' <summary>
		''' Asks the service for the download address of the chosen version by POST with the system
		''' information body; sProductCode carries the version picked in proChooseUpdateAsync.
		''' </summary>
		Protected Overridable Async Function proGetUpdateUrlAsync(sLicenseKey As String, sProductCode As String) As Task(Of Uri)
			Dim uriUpdate As Uri = Nothing

			If String.IsNullOrEmpty(sLicenseKey) = False Then
				Dim sAccessToken As String = GetLicenseValue(Of String)(enNdujaValueType.NdujaUserAccessToken, String.Empty)

				If String.IsNullOrEmpty(sAccessToken) = False AndAlso String.IsNullOrEmpty(sProductCode) = False Then
					Dim enScope As enNdujaScope = SetLicenseValue(Of enNdujaScope)(enNdujaValueType.ActiveScope, enNdujaScope.ProductUpdate)

					Using req As New HttpRequestMessage(HttpMethod.Post, String.Format("nduja/{0}/update/{1}", sLicenseKey, sProductCode))
						req.Headers.Authorization = New AuthenticationHeaderValue("Bearer", sAccessToken)
						If String.IsNullOrEmpty(Nduja.TokenHeader) = False Then req.Headers.Add(Nduja.TokenHeader, sAccessToken)
						req.Content = New StringContent(SystemInformationCache, Encoding.UTF8, "application/json")

						Using resp As HttpResponseMessage = Await Service.SendAsync(req).ConfigureAwait(False)
							Dim sResponse As String = If(resp.StatusCode = System.Net.HttpStatusCode.NoContent, Nothing, Await resp.Content.ReadAsStringAsync().ConfigureAwait(False))

							If resp.StatusCode = System.Net.HttpStatusCode.NoContent Then
								' A 204 reply is still passed to ParseUpdateUrl with an empty
								' body, which decides the resulting address.
								uriUpdate = Nduja.ParseUpdateUrl(sProductCode, String.Empty)
							ElseIf resp.IsSuccessStatusCode Then
								uriUpdate = Nduja.ParseUpdateUrl(sProductCode, sResponse)
							Else
								Nduja.GenerateWebServiceError(sResponse)
							End If
						End Using
					End Using

					SetLicenseValue(Of enNdujaScope)(enNdujaValueType.ActiveScope, enScope)
				End If
			End If
			Return uriUpdate
		End Function

		Protected Overridable Async Function OnNdujaCheckStatusAsync(sender As Object) As Task(Of enNdujaKeyStatus)
			If NdujaCheckStatusAsyncDelegate IsNot Nothing Then
				' Starts at 255, so a handler that never sets a value leaves 255 as the returned
				' status.
				Dim e As New CancelEventArgs(Of enNdujaKeyStatus)(255)

				e.Cancel = False

				Await NdujaCheckStatusAsyncDelegate.Invoke(sender, e)

				Return e.Value
			Else
				Return enNdujaKeyStatus.Unknown
			End If
		End Function

		Protected Overridable Async Function OnNdujaCheckUpdatesAsync(sender As Object) As Task(Of Boolean)
			If NdujaCheckUpdatesAsyncDelegate IsNot Nothing Then
				Dim e As New CancelEventArgs(False)

				' Returns the handler's own Boolean result; the cancel args start uncancelled.
				Return Await NdujaCheckUpdatesAsyncDelegate.Invoke(sender, e)
			Else
				Return False
			End If
		End Function

	End Class
End Namespace
