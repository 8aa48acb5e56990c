' Implements the license and token handling of the base nduja class against JSON returned by a web
' service. It turns login responses into token rows, activates, updates and checks a stored
' license, and renders license and update lists as event messages with link text. Parsed license
' rows pass through priParseSingleLicenseItem into the inherited LicenseTable, are persisted with
' SaveFiles and read back once by LoadFiles, whose success is cached in IsLoaded. Status and error
' identifiers are resolved to an event code and a message through the lazily built ErrorTable,
' filtered by scope, and raised through BaseApp.Current.EventMan. Web service errors not already
' in that table are parsed, resolved from string resources and added to it.
Imports System.IO
Imports System.Text
Imports Jallavik.Framework.Nduja.Core.Enums
Imports Jallavik.Framework.Core.Time.TimeUtils
Imports Jallavik.Framework.Data.JSON
Imports System.Windows.Forms
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log

Namespace Jallavik.Framework.Nduja.Alfred

    ''' <summary>
    ''' Subclass of absNduja that supplies this product's file markers, key material, token storage
    ''' location, table layouts and error catalogue through overrides. License and version dates
    ''' coming from the web service are Unix timestamps converted to UTC. Most public members catch
    ''' their own exceptions, log them under AREA and set LastException, so callers learn of
    ''' failures from the return value and the raised events.
    ''' </summary>
    Public Class clNduja
        Inherits Core.absNduja

#Region " Constant "

        ''' <summary>
        ''' Logger area for every error logged here, and also one segment of the token folder path
        ''' built in proInit, so changing it also changes where the token file is looked for.
        ''' </summary>
        Private Const AREA As String = "Alfred"

#End Region

#Region " Members "

        ''' <summary>
        ''' Becomes True once LoadFiles has succeeded. While it is True, LoadFiles returns without
        ''' reading the files again, so rows that ActivationCheck clears from LicenseTable in memory
        ''' stay cleared until something sets IsLoaded back to False.
        ''' </summary>
        Private boIsLoaded As Boolean
        ''' <summary>
        ''' Error catalogue, created on the first ErrorTable access by proInitErrorTable. Its
        ''' messages are fetched with BaseApp.GetString at that moment and kept as plain strings, so
        ''' BaseApp.Current must be ready before the first lookup. A Lazy(Of T) built from a factory
        ''' alone initialises in thread-safe mode.
        ''' </summary>
        Private ReadOnly cErrorTableRef As New Lazy(Of DataTable)(AddressOf proInitErrorTable)

#End Region

#Region " Constructor "

        Public Sub New()
            boIsLoaded = False
        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' Time left for an interval type. Valid gives expired_at minus now, and Pending extends
        ''' that by pending_days. The result goes negative once the limit has passed. Example: with
        ''' expired_at on 10 Jan 00:00 UTC, pending_days 15 and now on 20 Jan 00:00 UTC, Valid
        ''' returns minus 10 days and Pending returns plus 5 days.
        ''' </summary>
        Public Overloads Overrides ReadOnly Property LeftTimeSpan(ByVal byIntervalType As enNdujaIntervalType,
                                                                  ByVal dtNow As Date) As TimeSpan
            Get
                Dim tsLeft As TimeSpan

                Try
                    ' Stored expired_at values come from UTC timestamps, so the caller's time is
                    ' moved to UTC before subtracting. A Date whose Kind is Utc is left unchanged,
                    ' and an Unspecified one is treated as local time.
                    Dim dtNowUTC As Date = dtNow.ToUniversalTime

                    Select Case byIntervalType

                        Case enNdujaIntervalType.Valid

                            ' ----------------------------------------------------------------
                            ' Abbiamo a che fare con una licenza valida
                            ' ----------------------------------------------------------------
                            Dim rowLicense As DataRow = LicenseRow
                            ' With no license row the answer is zero rather than negative, so this
                            ' value alone does not separate a missing license from one expiring
                            ' exactly now.
                            If (rowLicense Is Nothing) Then
                                tsLeft = TimeSpan.Zero
                                Exit Select
                            End If

                            ' A null expired_at makes Field(Of Date) throw. The Catch below then
                            ' turns the result into TimeSpan.MinValue.
                            Dim expired_at As Date = rowLicense.Field(Of Date)("expired_at")
                            tsLeft = (expired_at - dtNowUTC)

                        Case enNdujaIntervalType.Pending

                            ' ----------------------------------------------------------------
                            ' Abbiamo a che fare con una licenza in pending
                            ' ----------------------------------------------------------------
                            Dim rowLicense As DataRow = LicenseRow
                            If (rowLicense Is Nothing) Then
                                tsLeft = TimeSpan.Zero
                                Exit Select
                            End If

                            Dim expired_at As Date = rowLicense.Field(Of Date)("expired_at")
                            Dim pending_days As Integer = rowLicense.Field(Of Integer)("pending_days")
                            ' AddDays works on the UTC expiry, so the grace period counts whole
                            ' 24-hour days from the exact expiry instant.
                            tsLeft = expired_at.AddDays(pending_days) - dtNowUTC

                        ' Default has its own empty branch, and VB Case blocks never fall through.
                        ' Default therefore returns the zero TimeSpan, and only the remaining
                        ' values reach the base implementation.
                        Case enNdujaIntervalType.Default

                        Case Else

                            ' ----------------------------------------------------------------
                            ' Calcoliamo il tempo rimanente di validità delle informazioni di
                            ' licenza
                            ' ----------------------------------------------------------------
                            tsLeft = MyBase.LeftTimeSpan(byIntervalType, dtNow)

                    End Select

                Catch ex As Exception
                    App.BaseApp.Current.GlobalLogger.Append(AREA, enGlobalLoggerSeverity.Error, ex)
                    ' MinValue marks a failure, distinct from the zero used when there is no
                    ' license row.
                    tsLeft = TimeSpan.MinValue
                End Try

                Return tsLeft
            End Get
        End Property

        ''' <summary>
        ''' Looks up the message stored in ErrorTable for an identifier such as license_state_EXP.
        ''' Rows are kept only when their scope fits CurrentScope, and then only when their id
        ''' equals the argument exactly. WebServiceErrorCode and priParseErrorMessage repeat the
        ''' same scope filter, so a change to the rules must be made in all three.
        ''' </summary>
        Public Overloads Overrides ReadOnly Property WebServiceErrorMessage(ByVal sJSON As String) As String
            Get
                Dim enuRowErrors As EnumerableRowCollection(Of DataRow)
                enuRowErrors = ErrorTable.AsEnumerable.Where(Function(rowError As DataRow) As Boolean
                                                                 Dim boLevelOK As Boolean = False
                                                                 ' Reading a field of a deleted row throws
                                                                 ' DeletedRowInaccessibleException, so deleted
                                                                 ' entries are skipped before any field is touched.
                                                                 If (rowError.RowState <> DataRowState.Deleted) Then
                                                                     Select Case (CurrentScope)
                                                                         Case enNdujaScope.None
                                                                             ' With no current scope, only entries meant for
                                                                             ' every scope or for no scope apply.
                                                                             boLevelOK = (rowError.Field(Of enNdujaScope)("scope") = enNdujaScope.All OrElse
                                                                                          rowError.Field(Of enNdujaScope)("scope") = enNdujaScope.None)
                                                                         Case Else
                                                                             If (CurrentScope = enNdujaScope.All) Then
                                                                                 ' With CurrentScope All, every entry except those
                                                                                 ' scoped None applies, including ones limited to a
                                                                                 ' single scope such as CheckUpdates.
                                                                                 boLevelOK = (rowError.Field(Of enNdujaScope)("scope") <> enNdujaScope.None)
                                                                             Else
                                                                                 ' For a single scope, the row's scope must contain
                                                                                 ' all of its flag bits or be All. For example, with
                                                                                 ' CurrentScope Activation a row scoped Activation or
                                                                                 ' All matches.
                                                                                 boLevelOK = (rowError.Field(Of enNdujaScope)("scope").HasFlag(CurrentScope) OrElse
                                                                                              rowError.Field(Of enNdujaScope)("scope") = enNdujaScope.All)
                                                                             End If
                                                                     End Select
                                                                 End If

                                                                 Return boLevelOK
                                                             End Function).Where(Function(rowError As DataRow) rowError.Field(Of String)("id") = sJSON)

                ' The first surviving row wins, and the empty string means no match. Ids can
                ' repeat under different scopes, for example the two Revoked key status rows, so
                ' both the scope filter and the order in which rows were added decide which
                ' message is returned.
                Return enuRowErrors.Select(Function(rowError As DataRow) rowError.Field(Of String)("message")).DefaultIfEmpty(String.Empty).First
            End Get
        End Property

        ''' <summary>
        ''' Same scope and id lookup as WebServiceErrorMessage, but it returns the numeric event
        ''' code of the first matching row.
        ''' </summary>
        Public Overloads Overrides ReadOnly Property WebServiceErrorCode(ByVal sJSON As String) As Integer
            Get
                Dim enuRowErrors As EnumerableRowCollection(Of DataRow)
                enuRowErrors = ErrorTable.AsEnumerable.Where(Function(rowError As DataRow) As Boolean
                                                                 Dim boLevelOK As Boolean = False
                                                                 If (rowError.RowState <> DataRowState.Deleted) Then
                                                                     Select Case (CurrentScope)
                                                                         Case enNdujaScope.None
                                                                             boLevelOK = (rowError.Field(Of enNdujaScope)("scope") = enNdujaScope.All OrElse
                                                                                          rowError.Field(Of enNdujaScope)("scope") = enNdujaScope.None)
                                                                         Case Else
                                                                             If (CurrentScope = enNdujaScope.All) Then
                                                                                 boLevelOK = (rowError.Field(Of enNdujaScope)("scope") <> enNdujaScope.None)
                                                                             Else
                                                                                 boLevelOK = (rowError.Field(Of enNdujaScope)("scope").HasFlag(CurrentScope) OrElse
                                                                                              rowError.Field(Of enNdujaScope)("scope") = enNdujaScope.All)
                                                                             End If
                                                                     End Select
                                                                 End If

                                                                 Return boLevelOK
                                                             End Function).Where(Function(rowError As DataRow) rowError.Field(Of String)("id") = sJSON)

                ' Integer.MinValue means there is no entry for this id in this scope, and
                ' ActivationCheck sends it to its Case Else branch. A code of 0, such as the one
                ' for license_state_RUN, is a real entry that means no error.
                Return enuRowErrors.Select(Function(rowError As DataRow) rowError.Field(Of Integer)("code")).DefaultIfEmpty(Integer.MinValue).First
            End Get
        End Property

        ''' <summary>
        ''' Version string that proGetKey and proGetIV compare against to choose their own key
        ''' material, and a segment of the token folder path. Changing it affects both the key and
        ''' IV choice and the file location.
        ''' </summary>
        Public Overrides ReadOnly Property NdujaVersion As String
            Get
                Return "2.0"
            End Get
        End Property

        ''' <summary>
        ''' Permission name that ParseTokens requires among the returned tokens before it replaces
        ''' the token table.
        ''' </summary>
        Public Overrides ReadOnly Property NdujaOwnedPermission() As String
            Get
                Return "nduja.owned"
            End Get
        End Property

        Friend Overrides ReadOnly Property TokenHeader() As String
            Get
                Return "X-Jallavik-Token"
            End Get
        End Property

        ''' <summary>
        ''' Anyone can read it, but only code in this assembly can set it. Setting it to False is
        ''' the only way shown here to make LoadFiles read the files again.
        ''' </summary>
        Public Property IsLoaded As Boolean
            Get
                Return boIsLoaded
            End Get
            Friend Set(value As Boolean)
                boIsLoaded = value
            End Set
        End Property

#End Region

#Region " Property Protected "

        ''' <summary>
        ''' Start marker written before an encrypted token or license file. The base value is
        ''' preferred, and this class's templates are used only when the base returns nothing.
        ''' </summary>
        Protected Overloads Overrides ReadOnly Property FileHeader(ByVal sFileName As String,
                                                                  ByVal sFileEncryption As String) As String
            Get
                Dim sOut As String = MyBase.FileHeader(sFileName, sFileEncryption)
                ' A file name matching neither TokenFileName nor LicenseFileName keeps the base
                ' value, which then must not be Nothing for the Contains call below.
                If (String.IsNullOrEmpty(sOut)) Then
                    If (sFileName = TokenFileName) Then
                        sOut = "-----BEGIN ALFRED{0}-----{1}"
                    ElseIf (sFileName = LicenseFileName) Then
                        sOut = "-----BEGIN NDJ{0}-----{1}"
                    End If
                End If

                ' The encryption name gets a leading space only when present. Example: for the
                ' token file with encryption name ENC the header becomes "-----BEGIN ALFRED
                ' ENC-----" plus a newline, and with no name it becomes "-----BEGIN ALFRED-----"
                ' plus a newline. A base header containing a brace is formatted the same way.
                If (sOut.Contains("{")) Then
                    If (Not String.IsNullOrEmpty(sFileEncryption)) Then
                        sFileEncryption = " " & sFileEncryption
                    End If
                    sOut = String.Format(sOut, sFileEncryption, Environment.NewLine)
                End If

                Return sOut
            End Get
        End Property

        ''' <summary>
        ''' End marker for the same files, chosen the same way: the base value first, then the
        ''' ALFRED or NDJ template.
        ''' </summary>
        Protected Overloads Overrides ReadOnly Property FileFooter(ByVal sFileName As String) As String
            Get
                Dim sOut As String = MyBase.FileFooter(sFileName)
                If (String.IsNullOrEmpty(sOut)) Then
                    If (sFileName = TokenFileName) Then
                        sOut = "{0}-----END ALFRED-----"
                    ElseIf (sFileName = LicenseFileName) Then
                        sOut = "{0}-----END NDJ-----"
                    End If
                End If

                ' Only the {0} placeholder is filled, with a newline, so the end marker starts on
                ' its own line after the encoded content.
                If (sOut.Contains("{0}")) Then
                    sOut = String.Format(sOut, Environment.NewLine)
                End If

                Return sOut
            End Get
        End Property

        ''' <summary>
        ''' Overridable, so a subclass can supply its own catalogue, although the Lazy field still
        ''' builds this class's table on first access.
        ''' </summary>
        Protected Overridable ReadOnly Property ErrorTable As DataTable
            Get
                Return cErrorTableRef.Value
            End Get
        End Property

#End Region

#Region " Method Public "

        ''' <summary>
        ''' Reads a login response into the token table, but only when the base parser did not
        ''' already accept it. It expects a user object with a positive id and a username, plus an
        ''' alfred_tokens object mapping permission names to tokens. The table is replaced only if
        ''' the owned permission is among those tokens.
        ''' </summary>
        Public Overloads Overrides Function ParseTokens(ByVal sJSON As String) As Boolean
            ' A True result from the base is returned unchanged, and the parsing below is skipped
            ' entirely.
            Dim boOut As Boolean = MyBase.ParseTokens(sJSON)

            If (Not boOut) Then
                Try
                    Dim tableTokens As DataTable = TokenTable
                    Dim dicInternal2Rows As Dictionary(Of String, DataRow) = Nothing
                    Dim boHasOwnPermision As Boolean = False

                    '----------------------------------------------------------------------------------------
                    ' Reperisci le informazioni del dispositivo
                    '----------------------------------------------------------------------------------------
                    Dim dicMessages As Dictionary(Of String, Object) = TryCast(JSON.Instance.Parse(sJSON), Dictionary(Of String, Object))
                    ' A response that is not a JSON object, or an empty one, leaves
                    ' dicInternal2Rows as Nothing and ends in the invalid credentials event.
                    If ((dicMessages IsNot Nothing) AndAlso
                        (dicMessages.Count > 0)) Then
                        Dim value As Object = Nothing

                        ' The user object is looked up under its fully qualified entity key, so
                        ' the key must match character for character.
                        If (dicMessages.TryGetValue("CodeIgniter\Shield\Entities\User", value)) Then
                            Dim dicUser As Dictionary(Of String, Object) = TryCast(value, Dictionary(Of String, Object))
                            If ((dicUser IsNot Nothing) AndAlso
                                (dicUser.Count > 0)) Then
                                Dim intUserId As Integer = Integer.MinValue
                                Dim strUserName As String = String.Empty

                                ' Passing a typed variable ByRef to an Object parameter makes VB
                                ' convert the value on return, and that copy-back also happens
                                ' when the key is missing. That is why the default is restored
                                ' whenever TryGetValue fails. A value that cannot be converted
                                ' throws into the outer Catch.
                                If (Not dicUser.TryGetValue("id", intUserId)) Then intUserId = Integer.MinValue
                                If (Not dicUser.TryGetValue("username", strUserName)) Then strUserName = String.Empty

                                ' A user without a name, or with a zero, negative or missing id,
                                ' gets no token rows at all.
                                If (Not String.IsNullOrEmpty(strUserName) AndAlso
                                    intUserId > 0) Then
                                    '-----------------------------------------------------------------------
                                    ' Recupera i permessi specificati per l'utente indicato
                                    '-----------------------------------------------------------------------
                                    Dim tokenPermissions As Object = Nothing
                                    ' Each entry of alfred_tokens pairs a permission name (key)
                                    ' with its token (value).
                                    If (dicMessages.TryGetValue("alfred_tokens", tokenPermissions)) Then
                                        Dim dicPermissions As Dictionary(Of String, Object) = TryCast(tokenPermissions, Dictionary(Of String, Object))
                                        If ((dicPermissions IsNot Nothing) AndAlso
                                            (dicPermissions.Count > 0)) Then

                                            Dim strPermission As String
                                            Dim strToken As String

                                            For Each kvp As KeyValuePair(Of String, Object) In dicPermissions
                                                ' Both sides are trimmed, and pairs where either is
                                                ' blank are skipped, so a permission with a null
                                                ' token is ignored.
                                                strPermission = kvp.Key.Trim
                                                strToken = If(kvp.Value Is Nothing,
                                                                   String.Empty,
                                                                   kvp.Value.ToString.Trim)

                                                If (Not String.IsNullOrEmpty(strPermission) AndAlso
                                                    Not String.IsNullOrEmpty(strToken)) Then

                                                    '-----------------------------------------------------------------------
                                                    ' Aggiunge o sovrascrive le informazioni del token
                                                    '-----------------------------------------------------------------------
                                                    Dim rowToken As DataRow = tableTokens.NewRow
                                                    rowToken("user_id") = intUserId
                                                    rowToken("permission") = strPermission
                                                    rowToken("token") = strToken
                                                    rowToken("username") = strUserName
                                                    ' created_at uses local time, unlike the license
                                                    ' dates, which are kept in UTC.
                                                    rowToken("created_at") = Now

                                                    ' Only an exact match of the trimmed key with
                                                    ' NdujaOwnedPermission sets the flag. Case and
                                                    ' spacing inside the name matter.
                                                    If (Not boHasOwnPermision AndAlso
                                                        strPermission = NdujaOwnedPermission) Then boHasOwnPermision = True

                                                    ' Rows are keyed by permission, so if two keys trim
                                                    ' to the same name, the later row replaces the
                                                    ' earlier one. For example, "nduja.owned" and "
                                                    ' nduja.owned " leave a single row holding the
                                                    ' second token.
                                                    If (dicInternal2Rows Is Nothing) Then
                                                        dicInternal2Rows = New Dictionary(Of String, DataRow) From {
                                                                    {strPermission, rowToken}
                                                                }
                                                    Else
                                                        If (dicInternal2Rows.ContainsKey(strPermission)) Then
                                                            dicInternal2Rows(strPermission) = rowToken
                                                        Else
                                                            dicInternal2Rows.Add(strPermission, rowToken)
                                                        End If
                                                    End If
                                                End If
                                            Next

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    '--------------------------------------------------------------------------------------------
                    ' Se abbiamo trovato dei token, quindi un'utenza specificata in base ai permessi, memorizza
                    ' le informazioni e commit cache
                    '--------------------------------------------------------------------------------------------
                    If ((dicInternal2Rows IsNot Nothing) AndAlso
                        (dicInternal2Rows.Count > 0) AndAlso
                        (boHasOwnPermision <> False)) Then
                        '------------------------------------------------------------------------------------
                        ' Sostituiamo le informazioni
                        '------------------------------------------------------------------------------------
                        tableTokens.Rows.Clear()
                        ' The new rows were made with NewRow on this same table and are still
                        ' detached, so adding them after the Clear replaces the whole token set.
                        ' When the owned permission is missing, the table is left untouched and
                        ' the previous tokens survive a failed login.
                        For Each rowToken As DataRow In dicInternal2Rows.Values
                            tableTokens.Rows.Add(rowToken)
                        Next

                        '------------------------------------------------------------------------------------
                        ' Leggeremo i tokens a partire dalla cache
                        '------------------------------------------------------------------------------------
                        boOut = True
                    Else
                        ' Raised for every case that reached no commit, from unparseable JSON to a
                        ' user without the owned permission; boOut stays False.
                        BaseApp.Current.EventMan.Generate(88116, BaseApp.GetString("Le credenziali di accesso specificate non sono valide."))
                    End If
                Catch ex As Exception
                    ' Any exception also counts as a failed parse, and the token table may already
                    ' have been cleared if the failure came while adding rows.
                    boOut = False
                    BaseApp.Current.GlobalLogger.Append(AREA, enGlobalLoggerSeverity.Error, ex)
                    LastException = ex
                End Try
            End If

            Return boOut
        End Function

        ''' <summary>
        ''' Activates the product from a JSON object whose numeric keys hold license objects. The
        ''' first license that can be parsed is checked against the current product key, the product
        ''' code, a non-empty key and the key secret. Only when all four pass does it replace
        ''' LicenseTable and save the files. Each failing check raises its own Revoked error under
        ''' the Activation scope.
        ''' </summary>
        Public Overloads Overrides Function Activate(ByVal sJSON As String) As Boolean
            Dim boOut As Boolean = False

            Try
                Dim tableLicenses As DataTable = LicenseTable
                Dim rowLicense As DataRow = Nothing

                '--------------------------------------------------------------------------------------
                ' Ottieni le informazioni di licenza ed epura quelle non valide
                '--------------------------------------------------------------------------------------
                Dim dicMessages As Dictionary(Of String, Object) = TryCast(JSON.Instance.Parse(sJSON), Dictionary(Of String, Object))
                ' Only entries with numeric keys and object values are treated as licenses; any
                ' other top-level members are ignored.
                If ((dicMessages IsNot Nothing) AndAlso (dicMessages.Count > 0)) Then
                    For Each kvpMessage As KeyValuePair(Of String, Object) In dicMessages
                        If (IsNumeric(kvpMessage.Key) AndAlso
                            (kvpMessage.Value IsNot Nothing)) Then
                            Dim dicLicense As Dictionary(Of String, Object) = TryCast(kvpMessage.Value,
                                                                                      Dictionary(Of String, Object))
                            If ((dicLicense IsNot Nothing) AndAlso
                                (dicLicense.Count > 0)) Then
                                ' The table overload builds a new detached row in LicenseTable's
                                ' layout. Nothing is added to the table yet, so a license that
                                ' fails the checks below leaves the stored license untouched.
                                rowLicense = priParseSingleLicenseItem(dicLicense, tableLicenses)
                            End If
                        End If

                        ' A non-empty license object always yields a row, so the loop stops at the
                        ' first usable entry and ignores any further licenses in the response.
                        If (rowLicense IsNot Nothing) Then Exit For
                    Next
                End If

                If ((rowLicense IsNot Nothing)) Then
                    ' The license must belong to this product (product_key) and to this exact
                    ' build (version_version compared with ProductCode). Null columns become empty
                    ' strings, which never match.
                    Dim strProductKey As String = GetCurrentProductKey()
                    Dim strKeyProductKey As String
                    Dim strVersion As String

                    strKeyProductKey = If(rowLicense.IsNull("product_key"),
                                            String.Empty,
                                            rowLicense.Field(Of String)("product_key"))
                    strVersion = If(rowLicense.IsNull("version_version"),
                                    String.Empty,
                                    rowLicense.Field(Of String)("version_version"))

                    If ((strProductKey = strKeyProductKey) AndAlso
                        (ProductCode = strVersion)) Then
                        Dim strKey As String

                        strKey = If(rowLicense.IsNull("key"),
                                    String.Empty,
                                    rowLicense.Field(Of String)("key"))

                        ' An empty key fails before the secret is derived, so
                        ' proGetLicenseKeySecret is never called with an empty string here.
                        If (Not String.IsNullOrEmpty(strKey)) Then
                            Dim strKeySecret As String
                            Dim proKeySecret As String

                            strKeySecret = If(rowLicense.IsNull("key_secret"),
                                              String.Empty,
                                              rowLicense.Field(Of String)("key_secret"))
                            ' The secret stored with the license must equal the one
                            ' proGetLicenseKeySecret derives from the key. Any difference is
                            ' treated as a revoked key.
                            proKeySecret = proGetLicenseKeySecret(strKey)

                            If (strKeySecret = proKeySecret) Then
                                '------------------------------------------------------------------------------------
                                ' Sostituiamo le informazioni
                                '------------------------------------------------------------------------------------
                                tableLicenses.Rows.Clear()
                                ' Only one license is kept: the table is emptied and holds just
                                ' the activated row before SaveFiles writes it out.
                                tableLicenses.Rows.Add(rowLicense)

                                '------------------------------------------------------------------------------------
                                ' Salva i file
                                '------------------------------------------------------------------------------------
                                If (SaveFiles()) Then
                                    ' The success message is extended with the update window only
                                    ' when expired_at lies in the future. A missing expiry becomes
                                    ' Date.MinValue and suppresses that sentence.
                                    Dim strMessage As String = BaseApp.GetString("Il prodotto è stato attivato con successo.")
                                    ' Dates are stored in UTC and moved to local time here, both
                                    ' for the comparison with Now and for the short date strings
                                    ' shown to the user.
                                    Dim dtExpiredAt As Date = If(rowLicense.IsNull("expired_at"),
                                                                    Date.MinValue,
                                                                    rowLicense.Field(Of Date)("expired_at").ToLocalTime)
                                    If (dtExpiredAt > Now) Then
                                        Dim dtStartedAt As Date = If(rowLicense.IsNull("started_at"),
                                                                     Date.MinValue,
                                                                     rowLicense.Field(Of Date)("started_at").ToLocalTime)

                                        strMessage &= " " & BaseApp.GetStringFormat("Potrai scaricare ed installare tutti gli aggiornamenti rilasciati da Jallavik dalla data {0} alla data {1}.",
                                                                                    dtStartedAt.ToShortDateString,
                                                                                    dtExpiredAt.ToShortDateString)
                                    End If
                                    ' 88164 is the success event. boOut becomes True only on this
                                    ' path, after the files were saved.
                                    BaseApp.Current.EventMan.Generate(88164, strMessage)
                                    boOut = True
                                Else
                                    ' The license row has already replaced the table in memory
                                    ' even though saving failed, so later code in this session
                                    ' sees the new license.
                                    BaseApp.Current.EventMan.Generate(88116, BaseApp.GetString("Non è stato possibile salvare le informazioni di licenza."))
                                End If
                            Else
                                ' The id is built from the enum's type name and member name,
                                ' giving "enNdujaKeyStatus.Revoked.key_secret". That entry is
                                ' registered for all scopes with code 88116 and a message about
                                ' the wrong unlock code.
                                GenerateWebServiceError(String.Format("{0}.{1}.key_secret", enNdujaKeyStatus.Revoked.GetType.Name, enNdujaKeyStatus.Revoked), enNdujaScope.Activation)
                            End If
                        Else
                            GenerateWebServiceError(String.Format("{0}.{1}.key", enNdujaKeyStatus.Revoked.GetType.Name, enNdujaKeyStatus.Revoked), enNdujaScope.Activation)
                        End If
                    Else
                        ' The .key and .product_key failures follow the same pattern. All three
                        ' Revoked.* ids sit in the All scope, so they match even though Activation
                        ' is passed.
                        GenerateWebServiceError(String.Format("{0}.{1}.product_key", enNdujaKeyStatus.Revoked.GetType.Name, enNdujaKeyStatus.Revoked), enNdujaScope.Activation)
                    End If
                Else
                    ' Reached when no numeric entry holding a non-empty object was found in the
                    ' response.
                    BaseApp.Current.EventMan.Generate(88116, BaseApp.GetString("Non è stato possibile eseguire il parsing della licenza restituita dal server."))
                End If
            Catch ex As Exception
                ' An exception at any step, including inside SaveFiles, makes activation fail
                ' without raising an event; the exception is only logged and kept in
                ' LastException.
                boOut = False
                BaseApp.Current.GlobalLogger.Append(AREA, enGlobalLoggerSeverity.Error, ex)
                LastException = ex
            End Try

            Return boOut
        End Function

        ''' <summary>
        ''' Refreshes the stored license from a JSON object keyed by license id. A renewal key in
        ''' the entry wins and returns OKRenewed along with that key. Otherwise, a newer updated_at
        ''' re-parses the entry into the stored row and saves it. Whenever no definite status was
        ''' set, the result comes from ActivationCheck in the Finally block.
        ''' </summary>
        Public Overrides Function UpdateLicense(ByVal sJSON As String,
                                                ByRef sLicenseRenewedByKey As String) As enNdujaKeyStatus
            Dim enuOut As enNdujaKeyStatus = enNdujaKeyStatus.Unknown

            Try
                ' Only the first stored license is considered, matching Activate, which keeps a
                ' single row.
                Dim rowLicense As DataRow = (If(LicenseTable.Rows.Count > 0,
                                                LicenseTable.Rows(0),
                                                Nothing))
                ' The ByRef output is cleared before any check, so callers never see a value left
                ' over from an earlier call.
                sLicenseRenewedByKey = String.Empty
                If ((rowLicense IsNot Nothing)) Then
                    Dim dicLicenses As Dictionary(Of String, Object) = TryCast(JSON.Instance.Parse(sJSON), Dictionary(Of String, Object))
                    If ((dicLicenses IsNot Nothing) AndAlso
                        (dicLicenses.Count > 0)) Then
                        ' The id is turned into text so that a stored Integer id such as 42 can
                        ' find the JSON key "42".
                        Dim strId As String = If(rowLicense.IsNull("id"),
                                                 String.Empty,
                                                 rowLicense.Item("id").ToString)
                        Dim value As Object = Nothing

                        ' A response without this license's id, or with a non-object value for it,
                        ' changes nothing and leaves the status Unknown for the fallback in
                        ' Finally.
                        If (dicLicenses.TryGetValue(strId, value)) Then
                            Dim dicLicense As Dictionary(Of String, Object) = TryCast(value,
                                                                                                Dictionary(Of String, Object))
                            If ((dicLicense IsNot Nothing) AndAlso
                                (dicLicense.Count > 0)) Then

                                Dim objUpdated As Object = Nothing

                                ' A non-null license_renewed_by_key takes priority over
                                ' updated_at, and in that case the stored row is not modified at
                                ' all.
                                If (dicLicense.TryGetValue("license_renewed_by_key",
                                                           objUpdated) AndAlso
                                    (objUpdated IsNot Nothing)) Then
                                    '-----------------------------------------------------------------------
                                    ' Licenza rinnovata
                                    '-----------------------------------------------------------------------
                                    sLicenseRenewedByKey = objUpdated.ToString
                                    enuOut = enNdujaKeyStatus.OKRenewed
                                ElseIf (dicLicense.TryGetValue("updated_at", objUpdated) AndAlso
                                        (objUpdated IsNot Nothing)) Then
                                    '-----------------------------------------------------------------------
                                    ' Aggiornamento delle informazioni di licenza
                                    '-----------------------------------------------------------------------
                                    Dim dtLicenseUpdated As Date = FromUTCUnixTimeStampToUTCDateTime(If(IsNumeric(objUpdated),
                                                                                                    CType(objUpdated, Long),
                                                                                                    0))
                                    ' Estraiamo la data di modifica dalla correttiva od aggiorniamo con la data
                                    ' attuale se non esiste una correttiva
                                    Dim dtUpdatedAt As Date = If(rowLicense.IsNull("updated_at"),
                                                                    dtLicenseUpdated,
                                                                    rowLicense.Field(Of Date)("updated_at"))

                                    ' Only a strictly newer server timestamp triggers a refresh. A
                                    ' stored row with a null updated_at compares equal to the
                                    ' incoming value and is not refreshed, and a non-numeric
                                    ' incoming value is converted as 0, which is never newer.
                                    ' Example: stored 1 March and incoming 5 March re-parse the
                                    ' row, while equal dates do not.
                                    If (dtLicenseUpdated > dtUpdatedAt) Then
                                        ' The row overload writes into the existing row. Keys
                                        ' absent from the JSON keep their current values, and
                                        ' validity_days, started_at and expired_at start from the
                                        ' stored values.
                                        rowLicense = priParseSingleLicenseItem(dicLicense, rowLicense)
                                        If ((rowLicense IsNot Nothing)) Then
                                            '------------------------------------------------------------------------------------
                                            ' Salva i file
                                            '------------------------------------------------------------------------------------
                                            SaveFiles()
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                Else
                    enuOut = enNdujaKeyStatus.NotFound
                    ' Without any stored license there is nothing to update; NotFound is reported
                    ' through the single-argument GenerateWebServiceError overload.
                    GenerateWebServiceError(String.Format("{0}.{1}", enNdujaKeyStatus.NotFound.GetType.Name, enuOut))
                End If

            Catch ex As Exception
                ' Exception is a definite status, so the Finally block does not replace it with an
                ' ActivationCheck result.
                enuOut = enNdujaKeyStatus.Exception
                BaseApp.Current.GlobalLogger.Append(AREA, enGlobalLoggerSeverity.Error, ex)
                LastException = ex
            Finally
                ' Unknown covers every path that set no status: no matching entry, an entry
                ' without renewal or update data, or a refresh that was applied or skipped.
                If (enuOut = enNdujaKeyStatus.Unknown) Then
                    enuOut = ActivationCheck()
                End If
            End Try

            Return enuOut
        End Function

        ''' <summary>
        ''' Validates the stored license and returns its status, raising events for anything other
        ''' than success. It builds a state key either from alfred_state (for revoked states) or
        ''' from the state column as license_state_XXX. It then asks ErrorTable for that key's event
        ''' code and branches on the code. Code 0 leads to the local checks of secret, version,
        ''' product key and expiry dates. For older builds, dtProductBuildDateToCheck decides
        ''' whether a license that expired after that build still counts.
        ''' </summary>
        Public Overloads Overrides Function ActivationCheck(ByVal dtProductBuildDateToCheck As Date) As enNdujaKeyStatus
            Dim enuOut As enNdujaKeyStatus = enNdujaKeyStatus.Unknown

            '-----------------------------------------------------------------------
            ' Se dtProductBuildDateToCheck è != Nothing, allora infondo dovremo
            ' iniziare le elaborazioni relative al check delle licenze perpetue.
            ' Il check varia in ragione con quello che è specificato dalla logica.
            '-----------------------------------------------------------------------
            Dim tableTokens As DataTable = TokenTable
            ' Both tables are taken before the Try so that the Finally block can clear
            ' LicenseTable even when the body throws.
            Dim tableLicenses As DataTable = LicenseTable

            Try
                Dim strSystemErrorCode As String = String.Empty

                ' LoadFiles reads the files only on its first success. Both a license row and at
                ' least one token row are required, otherwise the result is NotFound.
                If (
                    LoadFiles() AndAlso
                    (tableLicenses.Rows.Count > 0) AndAlso
                    (tableTokens.Rows.Count > 0)
                        ) Then
                    Dim intEventCode As Integer
                    ' Only the first license row is examined, the single row that Activate stores.
                    Dim rowLicense As DataRow = tableLicenses.Rows(0)
                    Dim strLicenseKey As String = If(rowLicense.IsNull("key"),
                                                     String.Empty,
                                                     rowLicense.Field(Of String)("key"))
                    ' A null alfred_state counts as Unknown. That is not NotFound, so it passes
                    ' the check below and the state column decides.
                    Dim enuState As enNdujaKeyStatus = If(rowLicense.IsNull("alfred_state"),
                                                          enNdujaKeyStatus.Unknown,
                                                          rowLicense.Field(Of enNdujaKeyStatus)("alfred_state"))

                    ' An empty key or an explicit NotFound state gives NotFound without consulting
                    ' the error catalogue for the state.
                    If (Not String.IsNullOrEmpty(strLicenseKey) AndAlso
                        enuState <> enNdujaKeyStatus.NotFound) Then

                        Dim strStateKey As String = String.Empty

                        ' The expiry is moved to local time because every comparison below uses
                        ' Now, which is local. A null expiry becomes Date.MinValue and therefore
                        ' counts as expired.
                        Dim dtExpiredAt As Date = If(rowLicense.IsNull("expired_at"),
                                                     Date.MinValue,
                                                     rowLicense.Field(Of Date)("expired_at").ToLocalTime)

                        ' Missing values fall back to type DKT and state ERR. Only type TIME
                        ' changes behaviour in the code below, and state ERR resolves to code 322.
                        Dim strLicenseType As String = If(rowLicense.IsNull("type"),
                                                             "DKT",
                                                             rowLicense.Field(Of String)("type"))

                        Dim strState As String = If(rowLicense.IsNull("state"),
                                                    "ERR",
                                                    rowLicense.Field(Of String)("state"))

                        If (enuState = enNdujaKeyStatus.Revoked Or
                            enuState = enNdujaKeyStatus.RevokedAndExit) Then
                            ' Revoked states use the enum-based id instead of the state column.
                            ' For "enNdujaKeyStatus.Revoked", a CurrentScope of None skips the
                            ' CheckUpdates row coded 322 and finds the All row coded 88116, which
                            ' reaches Case Else. With CurrentScope All, the earlier 322 row wins.
                            strStateKey = String.Format("{0}.{1}", GetType(enNdujaKeyStatus).Name, enuState)
                        Else
                            '---------------------------------------------------------------
                            ' Eseguiamo questa correzione nel caso il webservice risponda
                            ' in maniera positiva prima della fine della validità della licenza
                            ' ma che, nel frattempo la licenza sia scaduta
                            '---------------------------------------------------------------
                            If (
                                (strLicenseType = "TIME") AndAlso
                                (strState <> "REV") AndAlso
                                (Now > dtExpiredAt)
                                     ) Then
                                ' Example: a TIME license reported as RUN but whose expiry was
                                ' yesterday becomes REV, resolves to code 88117, and the check
                                ' ends as Revoked. Other license types keep their state after
                                ' expiry, and the Case 0 branch then checks their dates.
                                strState = "REV"
                            End If

                            ' The state names in the catalogue are RUN, PEN, EXP, CRE, ERR and
                            ' REV. Any other value finds no row and ends in Case Else with
                            ' Integer.MinValue.
                            strStateKey = String.Concat("license_state_", strState)
                        End If

                        ' Resolved under CurrentScope, so the same state can map to different
                        ' codes depending on the active scope.
                        intEventCode = WebServiceErrorCode(strStateKey)

                        Select Case intEventCode
                            ' Code 0 (license_state_RUN) means the server has no objection, so the
                            ' local checks decide. The stored secret must match, and then either
                            ' the exact product code or the same product key with an expiry at or
                            ' after the build date.
                            Case 0
                                Dim strLicenseKeySecret As String = If(rowLicense.IsNull("key_secret"),
                                                                       String.Empty,
                                                                       rowLicense.Field(Of String)("key_secret"))
                                Dim strGeneratedLicenseKeySecret = proGetLicenseKeySecret(strLicenseKey)
                                ' A secret mismatch gives Revoked with the .key_secret error, and
                                ' the Finally block then clears the license rows.
                                If (strLicenseKeySecret = strGeneratedLicenseKeySecret) Then
                                    Dim strKeyVersionVersion As String = If(rowLicense.IsNull("version_version"),
                                                                            String.Empty,
                                                                            rowLicense.Field(Of String)("version_version"))

                                    ' For the exact build the only condition is the expiry. An
                                    ' expiry that has passed gives Expired plus the
                                    ' license_state_EXP error, and Expired is not cleared by
                                    ' Finally.
                                    If (ProductCode = strKeyVersionVersion) Then
                                        enuOut = If(dtExpiredAt >= Now,
                                                    enNdujaKeyStatus.OKClassic,
                                                    enNdujaKeyStatus.Expired)

                                        If (enuOut = enNdujaKeyStatus.Expired) Then
                                            strSystemErrorCode = "license_state_EXP"
                                        End If
                                    Else
                                        Dim strCurrentProductKey As String = GetCurrentProductKey()
                                        Dim strKeyProductKey As String = If(rowLicense.IsNull("product_key"),
                                                                         String.Empty,
                                                                         rowLicense.Field(Of String)("product_key"))

                                        If (strCurrentProductKey = strKeyProductKey) Then
                                            ' A different build of the same product is allowed
                                            ' while its build date is not later than the expiry.
                                            ' Example: an expiry of 30 June with a build date of 1
                                            ' July gives Revoked with alfred_410_is_expired_error,
                                            ' while a build date of 1 June falls through to the
                                            ' usual Now comparison.
                                            If (dtExpiredAt >= dtProductBuildDateToCheck) Then
                                                enuOut = If(dtExpiredAt >= Now,
                                                            enNdujaKeyStatus.OKClassic,
                                                            enNdujaKeyStatus.Expired)

                                                If (enuOut = enNdujaKeyStatus.Expired) Then
                                                    strSystemErrorCode = "license_state_EXP"
                                                End If
                                            Else
                                                ' Genera un'errore di licenza
                                                enuOut = enNdujaKeyStatus.Revoked
                                                strSystemErrorCode = "alfred_410_is_expired_error"
                                            End If
                                        Else
                                            enuOut = enNdujaKeyStatus.Revoked
                                            strSystemErrorCode = String.Format("{0}.{1}.product_key", GetType(enNdujaKeyStatus).Name, enuOut)
                                        End If
                                    End If
                                Else
                                    enuOut = enNdujaKeyStatus.Revoked
                                    strSystemErrorCode = String.Format("{0}.{1}.key_secret", GetType(enNdujaKeyStatus).Name, enuOut)
                                End If

                            ' Code 322 comes from the PEN, EXP, CRE and ERR states and from the
                            ' CheckUpdates-scoped key status ids. The event is raised only when
                            ' the catalogue holds a message for it, and with an empty message the
                            ' status stays Unknown.
                            Case 322
                                '----------------------------------------------------------------------------------
                                ' alfred_checkstatus_result_expired / alfred_checkstatus_result_revoked / alfred_checkstatus_result_revokedandexit / alfred_checkstatus_result_notfound
                                ' Le licenze create più di 21 giorni prima della chiave di scadenza riportano
                                ' questo codice.  Le licenze classiche scadute, se restituite dal webservice
                                ' riportano questo codice indipendentemente dalla scaduta della data di scadenza
                                '----------------------------------------------------------------------------------
                                Dim strEventMsg As String = WebServiceErrorMessage(strStateKey)

                                If ((Not String.IsNullOrEmpty(strEventMsg))) Then
                                    ' CRE and ERR states become WebServiceError, which the Finally
                                    ' block clears, while every other state reaching 322 is
                                    ' reported as Expired.
                                    enuOut = If(strState = "ERR" OrElse strState = "CRE",
                                                enNdujaKeyStatus.WebServiceError,
                                                enNdujaKeyStatus.Expired)
                                    BaseApp.Current.EventMan.Generate(intEventCode, strEventMsg)
                                End If
                            ' Code 88117 comes from license_state_REV, and in the All scope also
                            ' from the RevokedAndExit id. The event is raised in every case, with
                            ' or without a message.
                            Case 88117
                                '----------------------------------------------------------------------------------
                                ' license_state_REV
                                ' Le licenze revocate, restituite dal webservice riportano questo codice
                                ' indipendentemente dalla scaduta della data di scadenza
                                '----------------------------------------------------------------------------------
                                Dim strEventMsg As String = WebServiceErrorMessage(strStateKey)

                                '----------------------------------------------------------------------------------
                                ' Controlla gli alert relativi al codice di stato interno
                                ' Ovviamente la descrizione delle informazioni messe in out a seguito dell'anlisi
                                '----------------------------------------------------------------------------------
                                If (Not String.IsNullOrEmpty(strEventMsg)) Then
                                    ' A {0} in the message is filled from the license's
                                    ' status_message. If that is empty and the license is of type
                                    ' TIME, a standard text is built from the resources
                                    ' license_type_state, license_type_TIME and the state key in
                                    ' lower case. For other types an empty string fills the
                                    ' placeholder.
                                    If (strEventMsg.Contains("{0}")) Then
                                        '----------------------------------------------------------------------------------
                                        ' Il messaggio, cod webservice, deve essere compeltato.  Arrivano messaggi 
                                        ' specifici dal client
                                        '----------------------------------------------------------------------------------
                                        Dim jsonMessagesValue As String = If(rowLicense.IsNull("status_message"),
                                                                                    String.Empty,
                                                                                    rowLicense.Field(Of String)("status_message"))
                                        If (String.IsNullOrEmpty(jsonMessagesValue) AndAlso strLicenseType = "TIME") Then
                                            '----------------------------------------------------------------------------------
                                            ' Completa automaticamente con delle informazioni standard
                                            '----------------------------------------------------------------------------------
                                            jsonMessagesValue = BaseApp.GetStringFormat("license_type_state",
                                                                                BaseApp.GetString(String.Concat("license_type_", strLicenseType)),
                                                                                BaseApp.GetString(strStateKey).ToLowerInvariant)
                                        End If
                                        BaseApp.Current.EventMan.Generate(intEventCode, String.Format(strEventMsg, jsonMessagesValue))
                                    Else
                                        BaseApp.Current.EventMan.Generate(intEventCode, strEventMsg)
                                    End If
                                Else
                                    BaseApp.Current.EventMan.Generate(intEventCode)
                                End If

                                ' TIME licenses become Revoked and their row is cleared in
                                ' Finally. Other types become RevokedAndExit, which is not in the
                                ' Finally list, so that row stays in LicenseTable.
                                enuOut = If(strLicenseType = "TIME",
                                            enNdujaKeyStatus.Revoked,
                                            enNdujaKeyStatus.RevokedAndExit)

                            ' Covers Integer.MinValue (no catalogue entry) and codes such as
                            ' 88116. A message present in the catalogue turns the result into
                            ' Revoked; without one the status stays Unknown and no event is
                            ' raised.
                            Case Else
                                Dim strEventMsg As String = WebServiceErrorMessage(strStateKey)
                                '----------------------------------------------------------------------------------
                                ' Se il messaggio è presente, allora si tratta di una condizione da gestire
                                ' personalizzatamente (Esempio: license_state_EXP)
                                '----------------------------------------------------------------------------------
                                If (Not String.IsNullOrEmpty(strEventMsg)) Then
                                    enuOut = enNdujaKeyStatus.Revoked
                                    BaseApp.Current.EventMan.Generate(intEventCode, strEventMsg)
                                End If
                        End Select

                    Else
                        ' A license with no key, or already marked NotFound, reports NotFound
                        ' through the error catalogue, and its row is then cleared.
                        enuOut = enNdujaKeyStatus.NotFound
                        strSystemErrorCode = String.Format("{0}.{1}", GetType(enNdujaKeyStatus).Name, enuOut)
                    End If
                Else
                    ' Also reached when LoadFiles fails, or when either table is empty after
                    ' loading.
                    enuOut = enNdujaKeyStatus.NotFound
                    strSystemErrorCode = String.Format("{0}.{1}", GetType(enNdujaKeyStatus).Name, enuOut)
                End If

                '----------------------------------------------------------------------------------
                ' Genera la proprietà con lo stato d'errore
                '----------------------------------------------------------------------------------
                If (Not String.IsNullOrEmpty(strSystemErrorCode)) Then
                    ' The single-argument overload is used, so any scope choice is left to the
                    ' base class. License_state_EXP and the other ids set above are all present in
                    ' the catalogue.
                    GenerateWebServiceError(strSystemErrorCode)
                End If

            Catch ex As Exception
                enuOut = enNdujaKeyStatus.Exception
                BaseApp.Current.GlobalLogger.Append(AREA, enGlobalLoggerSeverity.Error, ex)
                LastException = ex
            Finally
                '-------------------------------------------------------------------------
                ' Se il risultato deriva da un eccezione, una rivocazione o dalla non 
                ' trovata di una licenza, elimina il file della licenza dalla cache delle
                ' informazioni.  Questa condizione se si vieta l'utilizzo delle informazioni
                ' salvate dalla cache
                '-------------------------------------------------------------------------
                Select Case enuOut
                    ' Only the in-memory rows are cleared, and this method saves nothing. Because
                    ' IsLoaded stays True, the next ActivationCheck gets True from LoadFiles but
                    ' finds no license row, and reports NotFound until the files are read again.
                    Case enNdujaKeyStatus.Exception, enNdujaKeyStatus.Revoked, enNdujaKeyStatus.NotFound, enNdujaKeyStatus.WebServiceError
                        tableLicenses.Rows.Clear()
                End Select
            End Try

            Return enuOut
        End Function

        ''' <summary>
        ''' Builds a DataSet of all licenses in a JSON object keyed by numeric ids. Licenses with
        ''' activated greater than 0 go to the activated table, the rest to the table named nduja.
        ''' Each license with a purchase id, type and start date is also counted in a purchase table
        ''' keyed by those three values.
        ''' </summary>
        Public Overloads Overrides Function ParseLicenseList(ByVal sJSON As String) As DataSet
            Dim dsOut As DataSet = Nothing

            Try
                ' The purchase layout has only purchase columns plus the three counters, and its
                ' primary key is purchase_id, type and started_at.
                Dim tablePurchases As DataTable = proInitTable("purchase")
                Dim tableSelected As DataTable = New DataTable("selected")
                ' The selected table holds DataRow references, and nothing here fills it.
                tableSelected.Columns.Add("row", GetType(DataRow)).AllowDBNull = False

                dsOut = New DataSet("Licenses")
                ' priParseSingleLicenseItem looks for tables named activated and nduja, so the
                ' base's default table name must be nduja for non-activated licenses to be kept.
                dsOut.Tables.Add(proInitTable())
                dsOut.Tables.Add(proInitTable("activated"))
                dsOut.Tables.Add(tablePurchases)
                dsOut.Tables.Add(tableSelected)

                ' An empty input still returns the DataSet with its four empty tables, whereas a
                ' parse exception returns Nothing.
                If (Not String.IsNullOrEmpty(sJSON)) Then
                    Dim dicLicenses As Dictionary(Of String, Object) = TryCast(JSON.Instance.Parse(sJSON), Dictionary(Of String, Object))

                    If ((dicLicenses IsNot Nothing) AndAlso
                        (dicLicenses.Count > 0)) Then
                        For Each kvpLicense As KeyValuePair(Of String, Object) In dicLicenses
                            If (IsNumeric(kvpLicense.Key) AndAlso
                            kvpLicense.Value IsNot Nothing) Then
                                Dim dicLicense As Dictionary(Of String, Object) = TryCast(kvpLicense.Value,
                                                                                          Dictionary(Of String, Object))
                                If ((dicLicense IsNot Nothing) AndAlso
                                    (dicLicense.Count > 0)) Then
                                    ' The row comes back detached, in the table chosen from its
                                    ' activated value, or as Nothing when no table named nduja
                                    ' exists.
                                    Dim rowLicense As DataRow = priParseSingleLicenseItem(dicLicense, dsOut)

                                    If ((rowLicense IsNot Nothing)) Then
                                        '--------------------------------------------------------------------------
                                        ' Aggiorna il log degli acquisti
                                        '--------------------------------------------------------------------------
                                        rowLicense.Table.Rows.Add(rowLicense)

                                        ' Licenses without a positive purchase id, a type, or a
                                        ' real start date are listed but not counted.
                                        ' priParseSingleLicenseItem writes Date.MinValue when
                                        ' started_at is absent, so such licenses fail the check
                                        ' below.
                                        Dim intPurchaseId As Integer = If(rowLicense.IsNull("purchase_id"),
                                                                          Integer.MinValue,
                                                                          rowLicense.Field(Of Integer)("purchase_id"))
                                        Dim strType As String = If(rowLicense.IsNull("type"),
                                                                   String.Empty,
                                                                   rowLicense.Field(Of String)("type"))
                                        Dim dtStartedAt As Date = If(rowLicense.IsNull("started_at"),
                                                                     Date.MinValue,
                                                                     rowLicense.Field(Of Date)("started_at"))
                                        If (intPurchaseId > 0 AndAlso
                                            Not String.IsNullOrEmpty(strType) AndAlso
                                            dtStartedAt > Date.MinValue) Then
                                            ' Find takes the key values in primary key order:
                                            ' purchase_id, type, started_at.
                                            Dim rowPurchase As DataRow = tablePurchases.Rows.Find({intPurchaseId, strType, dtStartedAt})
                                            ' The counter depends on the table the row landed in,
                                            ' so the column name is never empty and the check
                                            ' below always passes.
                                            Dim strTotColumnName As String = If(rowLicense.Table.TableName = "activated", "tot_activated", "tot_valid")

                                            If (rowPurchase Is Nothing) Then
                                                rowPurchase = tablePurchases.NewRow
                                                rowPurchase("purchase_id") = intPurchaseId
                                                rowPurchase("purchase_access_code") = If(rowLicense.IsNull("purchase_access_code"),
                                                                                         intPurchaseId.ToString,
                                                                                         rowLicense.Field(Of String)("purchase_access_code"))
                                                rowPurchase("type") = strType
                                                rowPurchase("started_at") = dtStartedAt
                                                rowPurchase("tot_valid") = 0
                                                rowPurchase("tot_renews") = 0
                                                rowPurchase("tot_activated") = 0
                                            End If
                                            If (Not String.IsNullOrEmpty(strTotColumnName)) Then
                                                ' Late-bound addition on the Object value of the
                                                ' Integer column. It works because new rows start at
                                                ' 0. Example: two unactivated licenses from purchase
                                                ' 7 with the same type and start, one of them
                                                ' carrying licence_renews_id, leave tot_valid 2,
                                                ' tot_renews 1 and tot_activated 0.
                                                rowPurchase(strTotColumnName) += 1

                                                If (strTotColumnName = "tot_valid" AndAlso
                                                    Not rowLicense.IsNull("licence_renews_id")) Then rowPurchase("tot_renews") += 1
                                            End If

                                            ' A new purchase row is added only once. Later
                                            ' licenses of the same purchase find it with Rows.Find
                                            ' and only increment its counters.
                                            If (rowPurchase.RowState = DataRowState.Detached) Then tablePurchases.Rows.Add(rowPurchase)
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If

            Catch ex As Exception
                ' On any failure the partially filled DataSet is dropped, so callers get either
                ' every table or Nothing.
                dsOut = Nothing
                BaseApp.Current.GlobalLogger.Append(AREA, enGlobalLoggerSeverity.Error, ex)
                LastException = ex
            End Try

            Return dsOut
        End Function

        ''' <summary>
        ''' Renders a DataSet from ParseLicenseList as text. Available licenses are grouped by
        ''' purchase access code, and each activated license is listed with its key, type and dates.
        ''' The text becomes the LinkData of the links in the event raised from Finally. The event
        ''' 88103 is raised even when the DataSet is missing or incomplete, in which case it reports
        ''' zero totals.
        ''' </summary>
        Public Overloads Overrides Function InfoLicenseList(ByVal dsLicenses As System.Data.DataSet) As Boolean
            Dim boOut As Boolean = True
            Dim intTotValid As Integer = 0
            Dim intTotActivated As Integer = 0
            Dim sbInfo As New StringBuilder(1024)

            Try
                ' Without the activated and purchase tables the report stays empty, but the
                ' Finally block still raises the event.
                If (
                    (dsLicenses IsNot Nothing) AndAlso
                    dsLicenses.Tables.Contains("activated") AndAlso
                    dsLicenses.Tables.Contains("purchase")
                  ) Then

                    Dim strValidTitle As String = BaseApp.GetString("Licenze disponibili")
                    Dim strActivedTitle As String = BaseApp.GetString("Licenze utilizzate")

                    ' Each title is framed by dash lines as long as its localised text.
                    sbInfo.AppendLine(New String("-"c, strValidTitle.Length))
                    sbInfo.AppendLine(strValidTitle)
                    sbInfo.AppendLine(New String("-"c, strValidTitle.Length))

                    '------------------------------------------------------------------------------------------------
                    ' Prepara la lista degli acquisti
                    '------------------------------------------------------------------------------------------------
                    Dim tablePurchases As DataTable = dsLicenses.Tables("purchase")
                    Dim intPurchaseId As Integer
                    Dim strPurchaseAccessCode As String
                    Dim strType As String
                    Dim intTotValidByPurchase As Integer
                    If (tablePurchases.Rows.Count > 0) Then
                        ' Sorting by access code keeps each purchase's rows together, which the
                        ' header logic below relies on. Within a code, the start date shown is
                        ' taken from the first row in this order.
                        Dim rowPurchases() As DataRow = tablePurchases.Select(String.Empty,
                                                                              "purchase_access_code ASC, purchase_id ASC, type DESC")
                        Dim strPurchaseAccessCodeCMP As String = String.Empty
                        Dim strCurrentPurchaseAccessDate As String
                        For Each rowPurchase As DataRow In rowPurchases
                            intPurchaseId = rowPurchase.Field(Of Integer)("purchase_id")
                            strPurchaseAccessCode = If(rowPurchase.IsNull("purchase_access_code"),
                                                       intPurchaseId.ToString,
                                                       rowPurchase.Field(Of String)("purchase_access_code"))
                            strType = If(rowPurchase.IsNull("type"),
                                         String.Empty,
                                         rowPurchase.Field(Of String)("type"))
                            intTotValidByPurchase = rowPurchase.Field(Of Integer)("tot_valid")

                            ' A header is written only when the access code changes. A blank line
                            ' separates groups, except before the first one.
                            If (strPurchaseAccessCode <> strPurchaseAccessCodeCMP) Then
                                strCurrentPurchaseAccessDate = If(rowPurchase.IsNull("started_at"),
                                                                  "<null>",
                                                                  rowPurchase.Field(Of Date)("started_at").ToLocalTime.ToShortDateString)

                                If (Not String.IsNullOrEmpty(strPurchaseAccessCodeCMP)) Then
                                    sbInfo.AppendLine()
                                End If

                                sbInfo.AppendLine(BaseApp.GetStringFormat("Ordine con codice di acquisto {0} evaso in data {1}",
                                                                          strPurchaseAccessCode,
                                                                          strCurrentPurchaseAccessDate))
                            End If

                            ' A purchase with no unactivated licenses still prints its header but
                            ' no line. Only these positive counts add to the valid total.
                            If (intTotValidByPurchase > 0) Then
                                sbInfo.AppendLine(BaseApp.GetStringFormat("Disponibili {0} licenze di tipo '{1}'",
                                                                          intTotValidByPurchase,
                                                                          strType))
                                ' Aggiunge il totale delle licenze di tipo valido
                                intTotValid += intTotValidByPurchase
                            End If

                            ' Aggiorna il marcatore di acquisto
                            strPurchaseAccessCodeCMP = strPurchaseAccessCode
                        Next

                    Else
                        sbInfo.AppendLine(BaseApp.GetString("Nessuna licenza disponibile"))
                    End If

                    sbInfo.AppendLine()

                    sbInfo.AppendLine(New String("-"c, strActivedTitle.Length))
                    sbInfo.AppendLine(strActivedTitle)
                    sbInfo.AppendLine(New String("-"c, strActivedTitle.Length))

                    '------------------------------------------------------------------------------------------------
                    ' Prepara la lista delle licenze utilizzate
                    '------------------------------------------------------------------------------------------------
                    Dim tableActivated As DataTable = dsLicenses.Tables("activated")
                    ' Every activated row counts toward the activated total, whether or not it has
                    ' a purchase id.
                    intTotActivated = tableActivated.Rows.Count
                    Dim strKey As String
                    Dim strLicenseType As String
                    Dim strActivatedAt As String
                    Dim strCheckedAt As String
                    Dim strUpdatedAt As String
                    Dim strActivatedBy As String

                    If (intTotActivated = 0) Then
                        sbInfo.AppendLine(BaseApp.GetString("Nessuna licenza utilizzata"))
                    Else

                        ' Here rows are sorted by start date first, so licenses from one purchase
                        ' can be split by others and get their header again. Example: codes A in
                        ' March, B in February and A in January produce the headers A, B, A.
                        Dim rowLicenses() As DataRow = tableActivated.Select(String.Empty,
                                                                             "started_at DESC, purchase_access_code ASC, purchase_id ASC, type DESC")
                        Dim strPurchaseAccessCodeCMP As String = String.Empty
                        For Each rowLicense As DataRow In rowLicenses
                            intPurchaseId = (If(rowLicense.IsNull("purchase_id"),
                                                0,
                                                rowLicense.Field(Of Integer)("purchase_id")))

                            strPurchaseAccessCode = If(rowLicense.IsNull("purchase_access_code"),
                                                       intPurchaseId.ToString,
                                                       rowLicense.Field(Of String)("purchase_access_code"))

                            If (strPurchaseAccessCode <> strPurchaseAccessCodeCMP) Then
                                Dim strCurrentPurchaseAccessDate As String = (If(rowLicense.IsNull("started_at"),
                                                                                 "<null>",
                                                                                 rowLicense.Field(Of Date)("started_at").ToLocalTime.ToShortDateString))

                                If (Not String.IsNullOrEmpty(strPurchaseAccessCodeCMP)) Then
                                    sbInfo.AppendLine()
                                End If
                                sbInfo.AppendLine(BaseApp.GetStringFormat("Ordine con codice di acquisto {0} evaso in data {1}",
                                                                          strPurchaseAccessCode,
                                                                          strCurrentPurchaseAccessDate))

                                sbInfo.AppendLine()
                            End If

                            ' Null columns appear as <null>, and dates appear in local time as
                            ' short dates.
                            strKey = If(rowLicense.IsNull("key"),
                                        "<null>",
                                        rowLicense.Field(Of String)("key"))

                            strLicenseType = If(rowLicense.IsNull("type"),
                                                "<null>",
                                                rowLicense.Field(Of String)("type"))

                            strActivatedAt = If(rowLicense.IsNull("activated_at"),
                                                "<null>",
                                                rowLicense.Field(Of Date)("activated_at").ToLocalTime.ToShortDateString)

                            strCheckedAt = If(rowLicense.IsNull("checked_at"),
                                              "<null>",
                                              rowLicense.Field(Of Date)("checked_at").ToLocalTime.ToShortDateString)

                            strUpdatedAt = If(rowLicense.IsNull("updated_at"),
                                              "<null>",
                                              rowLicense.Field(Of Date)("updated_at").ToLocalTime.ToShortDateString)

                            strActivatedBy = If(rowLicense.IsNull("activated_by"),
                                                "<null>",
                                                rowLicense.Field(Of String)("activated_by"))

                            sbInfo.AppendLine(BaseApp.GetStringFormat("Chiave: {0}",
                                                                      strKey))

                            sbInfo.AppendLine(BaseApp.GetStringFormat("Tipo: {0}",
                                                                      strLicenseType))

                            sbInfo.AppendLine(BaseApp.GetStringFormat("Data attivazione: {0}",
                                                                      strActivatedAt))

                            sbInfo.AppendLine(BaseApp.GetStringFormat("Data ultimo utilizzo: {0}",
                                                                      strCheckedAt))

                            sbInfo.AppendLine(BaseApp.GetStringFormat("Data ultimo aggiornamento: {0}",
                                                                      strUpdatedAt))

                            sbInfo.AppendLine(BaseApp.GetStringFormat("Dettagli sistema: {0}",
                                                                      strActivatedBy))

                            sbInfo.AppendLine()

                            strPurchaseAccessCodeCMP = strPurchaseAccessCode
                        Next
                    End If

                End If

            Catch ex As Exception
                ' The exception text goes into the report itself, so the user sees it through the
                ' link.
                sbInfo.AppendLine(ex.ToString)
                BaseApp.Current.GlobalLogger.Append(AREA, enGlobalLoggerSeverity.Error, ex)

            Finally
                ' The event is raised in Finally so that it appears even after an exception. Its
                ' own Try keeps a failure here from escaping the method, turning it into a False
                ' result instead.
                Try
                    '-----------------------------------------------------------------------
                    ' Comunica con l'utente per l'operazione da compiere
                    '-----------------------------------------------------------------------
                    boOut = BaseApp.Current.EventMan.Generate(88103,
                                                               (intTotValid + intTotActivated).ToString,
                                                               intTotActivated.ToString,
                                                               BaseApp.GetString("fai click qui"))
                    ' The first argument is the total of available and activated licenses, and the
                    ' second is the activated count. boOut takes the event result, which replaces
                    ' its initial True.
                    If (boOut AndAlso
                        (BaseApp.Current.EventMan.LinkPara IsNot Nothing) AndAlso
                        (sbInfo IsNot Nothing)) Then
                        ' Every link of the event gets the same full report text.
                        For Each link As LinkLabel.Link In BaseApp.Current.EventMan.LinkPara
                            link.LinkData = sbInfo.ToString
                        Next
                    End If
                Catch ex As Exception
                    boOut = False
                    BaseApp.Current.GlobalLogger.Append(AREA, enGlobalLoggerSeverity.Error, ex)
                End Try
            End Try

            Return boOut
        End Function

        ''' <summary>
        ''' Builds a DataSet of available versions and their localised changelogs from a JSON object
        ''' keyed by numeric version ids. Each entry is parsed inside its own Try, so a bad entry is
        ''' logged and skipped without losing the others. An empty input gives the two empty tables,
        ''' and an outer failure gives Nothing.
        ''' </summary>
        Public Overloads Overrides Function ParseUpdateList(ByVal sJSON As String) As DataSet
            Dim dsOut As DataSet = Nothing

            Try
                dsOut = New DataSet("updates")

                Dim tableVersion As DataTable = New DataTable("version")
                ' The id is required and unique. An entry without an id member keeps a null id,
                ' its Rows.Add fails, and that entry is skipped.
                Dim columnId As New DataColumn("id", GetType(Integer)) With {.AllowDBNull = False, .Unique = True}

                tableVersion.Columns.Add(columnId)
                tableVersion.Columns.Add("product_id", GetType(Integer))
                tableVersion.Columns.Add("version", GetType(String))
                tableVersion.Columns.Add("type", GetType(String))
                tableVersion.Columns.Add("version_public", GetType(String))
                tableVersion.Columns.Add("released_at", GetType(Date))
                ' Version rows are keyed by id, which must hold the outer JSON key.
                tableVersion.PrimaryKey = {columnId}

                Dim tableChangeLog As DataTable = New DataTable("changelog")
                Dim columns() As DataColumn = {
                    New DataColumn("version_id", GetType(Integer)) With {.AllowDBNull = False},
                    New DataColumn("localisation", GetType(String)) With {.AllowDBNull = False}
                                              }
                tableChangeLog.Columns.AddRange(columns)
                tableChangeLog.Columns.Add("changelog", GetType(String))
                ' A changelog is identified by version and localisation together, so one text
                ' exists per language per version.
                tableChangeLog.PrimaryKey = columns

                dsOut.Tables.AddRange({tableVersion, tableChangeLog})
                ' Adding the relation also creates a foreign key constraint, so a changelog row
                ' can only be added after its version row exists.
                dsOut.Relations.Add("UpdateChangeLogFk", columnId, columns(0))

                If (Not String.IsNullOrEmpty(sJSON)) Then
                    Dim dicUpdates As Dictionary(Of String, Object) = TryCast(JSON.Instance.Parse(sJSON), Dictionary(Of String, Object))

                    If ((dicUpdates IsNot Nothing) AndAlso
                        (dicUpdates.Count > 0)) Then
                        For Each kvpUpdates As KeyValuePair(Of String, Object) In dicUpdates
                            ' Only numeric keys whose values are objects count as versions; any
                            ' other member of the response is ignored.
                            If (IsNumeric(kvpUpdates.Key) AndAlso
                                kvpUpdates.Value IsNot Nothing AndAlso
                                TypeOf kvpUpdates.Value Is Dictionary(Of String, Object)) Then
                                Dim dicUpdate As Dictionary(Of String, Object) = TryCast(kvpUpdates.Value,
                                                                                      Dictionary(Of String, Object))
                                If ((dicUpdate IsNot Nothing) AndAlso
                                    (dicUpdate.Count > 0)) Then
                                    Try
                                        '-----------------------------------------------------------------------------------
                                        ' Aggiunge le informazioni di versione
                                        '-----------------------------------------------------------------------------------
                                        Dim rowVersion As DataRow = tableVersion.NewRow
                                        Dim listOfChangeLogRow As List(Of DataRow) = Nothing

                                        For Each kvpUpdate As KeyValuePair(Of String, Object) In dicUpdate
                                            Dim strColumnName As String = kvpUpdate.Key
                                            Dim objColumnValue As Object = kvpUpdate.Value

                                            ' Members named like a version column fill that
                                            ' column. The changelog member is handled separately,
                                            ' and anything else is ignored.
                                            If (tableVersion.Columns.Contains(strColumnName)) Then
                                                '-----------------------------------------------------------------------------------
                                                ' Aggiorna la versione del prodotto da rilasciare
                                                '-----------------------------------------------------------------------------------
                                                Dim columnVersion As DataColumn = tableVersion.Columns(strColumnName)
                                                If (objColumnValue Is Nothing) Then
                                                    rowVersion(columnVersion) = DBNull.Value
                                                Else
                                                    Select Case (strColumnName)

                                                        ' The id always comes from the outer key, whatever
                                                        ' value the inner id holds. Only the presence of the
                                                        ' inner member matters, because it is what triggers
                                                        ' this assignment.
                                                        Case "id"
                                                            rowVersion(columnVersion) = CType(kvpUpdates.Key, Integer)

                                                        Case "product_id"
                                                            ' A non-numeric product_id is stored as 0 rather
                                                            ' than null.
                                                            rowVersion(columnVersion) = (If(IsNumeric(objColumnValue),
                                                                                            CType(objColumnValue, Integer),
                                                                                            0))
                                                        Case "released_at"
                                                            ' The release date is a UTC timestamp. A non-numeric
                                                            ' value is converted as 0 instead of being rejected.
                                                            rowVersion(columnVersion) = (FromUTCUnixTimeStampToUTCDateTime(If(IsNumeric(objColumnValue),
                                                                                                                              CType(objColumnValue, Long),
                                                                                                                              0)))

                                                        Case Else
                                                            ' The remaining columns (version, type,
                                                            ' version_public) store the value's text form.
                                                            rowVersion(columnVersion) = objColumnValue.ToString

                                                    End Select
                                                End If
                                            ElseIf (strColumnName = "changelog") Then
                                                '-----------------------------------------------------------------------------------
                                                ' Gestione della tabella contenente le informazioni di changelog
                                                '------------------------------------------------------------------------------------
                                                If ((objColumnValue IsNot Nothing) AndAlso
                                                    TypeOf objColumnValue Is Dictionary(Of String, Object)) Then
                                                    ' The changelog member maps language codes to texts.
                                                    ' Both are trimmed, and empty pairs are skipped.
                                                    Dim dicChangeLog As Dictionary(Of String, Object) = TryCast(objColumnValue,
                                                                                          Dictionary(Of String, Object))
                                                    If ((dicChangeLog IsNot Nothing) AndAlso
                                                        (dicChangeLog.Count > 0)) Then
                                                        For Each kvpChangeLog As KeyValuePair(Of String, Object) In dicChangeLog
                                                            ' Language codes that differ only in surrounding
                                                            ' spaces trim to the same key. The second row then
                                                            ' breaks the changelog primary key after the version
                                                            ' row has been added, and the remaining changelog
                                                            ' rows of that entry are lost.
                                                            Dim strChangeLog As String = kvpChangeLog.Key.Trim
                                                            Dim strValueChanged As String = (If(kvpChangeLog.Value Is Nothing,
                                                                                                String.Empty,
                                                                                                kvpChangeLog.Value.ToString.Trim))

                                                            If (Not String.IsNullOrEmpty(strChangeLog) AndAlso
                                                                Not String.IsNullOrEmpty(strValueChanged)) Then
                                                                Dim rowChangeLog As DataRow = tableChangeLog.NewRow

                                                                ' Changelog rows reuse the outer key as version_id,
                                                                ' the same value stored in the version row's id.
                                                                rowChangeLog("version_id") = (CType(kvpUpdates.Key, Integer))
                                                                rowChangeLog("localisation") = strChangeLog
                                                                rowChangeLog("changelog") = strValueChanged

                                                                If (listOfChangeLogRow Is Nothing) Then
                                                                    listOfChangeLogRow = New List(Of DataRow) From {
                                                                        rowChangeLog
                                                                    }
                                                                Else
                                                                    listOfChangeLogRow.Add(rowChangeLog)
                                                                End If
                                                            End If
                                                        Next
                                                    End If
                                                End If
                                            Else
                                                ' Non gestita o informazione da non tenere in dovuta considerazione
                                            End If
                                        Next

                                        '------------------------------------------------------------------------------------------------
                                        ' Abbiamo dei dati sicuramente validi.  Inizia il processo di generazione e verifiche
                                        '------------------------------------------------------------------------------------------------
                                        tableVersion.Rows.Add(rowVersion)

                                        ' Changelog rows are collected first and added only after
                                        ' the version row, which satisfies the foreign key. If
                                        ' Rows.Add of the version row throws, none of that entry's
                                        ' changelogs are added.
                                        If ((listOfChangeLogRow IsNot Nothing) AndAlso
                                            (listOfChangeLogRow.Count > 0)) Then
                                            '------------------------------------------------------------------------------------------------
                                            ' Aggiungiamo sicuramente le informazioni rinvenute
                                            '------------------------------------------------------------------------------------------------
                                            For Each rowChangeLog As DataRow In listOfChangeLogRow
                                                tableChangeLog.Rows.Add(rowChangeLog)
                                            Next
                                        End If

                                    Catch ex As Exception
                                        ' A failed entry is only logged; the loop continues with
                                        ' the next version.
                                        BaseApp.Current.GlobalLogger.Append(AREA, enGlobalLoggerSeverity.Error, ex)
                                    End Try
                                End If
                            End If
                        Next
                    End If
                End If
            Catch ex As Exception
                ' Only failures outside the per-entry handling, such as building the tables,
                ' return Nothing.
                dsOut = Nothing
                BaseApp.Current.GlobalLogger.Append(AREA, enGlobalLoggerSeverity.Error, ex)
            End Try

            Return dsOut
        End Function

        ''' <summary>
        ''' Shows the versions from ParseUpdateList as event 300, with one headline per version.
        ''' Each link is then given the full changelog of the version at the same position. With no
        ''' versions it raises event 308 instead and returns False.
        ''' </summary>
        Public Overloads Overrides Function InfoUpdateList(ByVal dsUpdates As DataSet) As Boolean
            Dim boOut As Boolean = False

            Try
                If (dsUpdates IsNot Nothing AndAlso
                    dsUpdates.Tables.Contains("version") AndAlso
                    dsUpdates.Tables.Contains("changelog")) Then
                    '-------------------------------------------------------------------------------------------------
                    ' Prepare la lista degli aggiornamenti
                    '-------------------------------------------------------------------------------------------------
                    Dim sbUpdates As StringBuilder = Nothing
                    Dim tableVersions As DataTable = dsUpdates.Tables("version")
                    Dim tableChangeLog As DataTable = dsUpdates.Tables("changelog")
                    ' Changelog texts are collected in version table order, and the link loop
                    ' relies on that order.
                    Dim lstStringCharged As New ArrayList(tableVersions.Rows.Count)

                    If (tableVersions.Rows.Count > 0) Then
                        Dim localisation As String()
                        Dim strVersionPublic As String
                        Dim strReleasedAt As String
                        Dim strUpdate As String
                        Dim rowChangeLog As DataRow
                        Dim sbChangeLog As StringBuilder

                        sbUpdates = New StringBuilder(1024)
                        For Each rowVersion As DataRow In tableVersions.Rows
                            ' The changelog key is the version id plus the current localisation in
                            ' upper case, or IT when none is set. There is no fallback to another
                            ' language.
                            localisation = {
                                            rowVersion.Field(Of Integer)("id"),
                                            (If(String.IsNullOrEmpty(BaseApp.Localisation),
                                                "IT",
                                                BaseApp.Localisation.ToUpperInvariant))
                                           }
                            ' A version without a public name uses the localised (senzanome) text,
                            ' and a missing date is shown as <null>.
                            strVersionPublic = If(rowVersion.IsNull("version_public"),
                                                  BaseApp.GetString("(senzanome)"),
                                                  rowVersion.Field(Of String)("version_public"))
                            strReleasedAt = If(rowVersion.IsNull("released_at"),
                                               "<null>",
                                               rowVersion.Field(Of Date)("released_at").ToLocalTime.ToShortDateString)
                            strUpdate = BaseApp.GetStringFormat("{0} - rilasciato in data {1}", strVersionPublic, strReleasedAt)

                            sbUpdates.AppendLine(strUpdate)

                            ' When no changelog exists for this language, the link text holds only
                            ' the headline and the localised "no information" message.
                            rowChangeLog = tableChangeLog.Rows.Find(localisation)
                            sbChangeLog = New StringBuilder(1024)
                            sbChangeLog.AppendLine(strUpdate)
                            sbChangeLog.AppendLine()
                            If (rowChangeLog IsNot Nothing AndAlso
                                Not rowChangeLog.IsNull("changelog")) Then
                                sbChangeLog.Append(rowChangeLog("changelog").ToString)
                            Else
                                sbChangeLog.Append(BaseApp.GetString("Nessuna informazione disponibile!"))
                            End If

                            lstStringCharged.Add(sbChangeLog.ToString)
                        Next
                    End If

                    ' sbUpdates exists only when at least one version row exists. Event 300 is
                    ' raised with the joined headlines, and its result becomes the return value.
                    If (sbUpdates IsNot Nothing) Then
                        '-----------------------------------------------------------------------
                        ' Lancio l'evento
                        '-----------------------------------------------------------------------
                        boOut = BaseApp.Current.EventMan.Generate(300, sbUpdates.ToString)
                        If (boOut AndAlso
                            (BaseApp.Current.EventMan.LinkPara IsNot Nothing)) Then
                            Dim intVersionIdx As Integer = 0
                            For Each link As LinkLabel.Link In BaseApp.Current.EventMan.LinkPara
                                ' Links and versions are paired by position. Extra links get no
                                ' data, and extra versions get no link.
                                If (intVersionIdx < lstStringCharged.Count) Then link.LinkData = lstStringCharged(intVersionIdx).ToString
                                intVersionIdx += 1
                            Next
                        End If
                    Else
                        ' Event 308 is raised when there is nothing to update, and boOut stays
                        ' False.
                        BaseApp.Current.EventMan.Generate(308)
                    End If

                End If

            Catch ex As Exception
                boOut = False
                BaseApp.Current.GlobalLogger.Append(AREA, enGlobalLoggerSeverity.Error, ex)
            End Try

            Return boOut
        End Function

        ''' <summary>
        ''' Picks a download address from a JSON object mapping version strings to URLs. The entry
        ''' for sVersion is used, or the first non-empty one when no version is given. Only absolute
        ''' http or https addresses are returned. Every other outcome returns Nothing and raises
        ''' event 322 with the version-not-found message.
        ''' </summary>
        Public Overridable Function ParseUpdateUrl(ByVal sVersion As String,
                                                   ByVal sJSON As String) As Uri
            Dim uriOut As Uri = Nothing

            Try
                Dim strValueUrl As String = String.Empty

                If (Not String.IsNullOrEmpty(sJSON)) Then
                    Dim dicUpdates As Dictionary(Of String, Object) = TryCast(JSON.Instance.Parse(sJSON), Dictionary(Of String, Object))

                    If ((dicUpdates IsNot Nothing) AndAlso
                        (dicUpdates.Count > 0)) Then
                        Dim value As Object = Nothing

                        ' A requested version that is missing from the object gives no URL; there
                        ' is no fallback to another entry.
                        If (Not String.IsNullOrEmpty(sVersion)) Then
                            If (Not dicUpdates.TryGetValue(sVersion, value)) Then
                                value = Nothing
                            End If

                        Else
                            ' Esamina il primo assieme
                            For Each kvpUpdates As KeyValuePair(Of String, Object) In dicUpdates
                                ' Without a requested version, the first member with a non-empty
                                ' key and a non-null value wins, in the order the parser produced.
                                If (Not String.IsNullOrEmpty(kvpUpdates.Key) AndAlso
                                    kvpUpdates.Value IsNot Nothing) Then
                                    value = kvpUpdates.Value
                                    Exit For
                                End If
                            Next
                        End If

                        If (value IsNot Nothing) Then strValueUrl = value.ToString.Trim
                    End If
                End If

                If (Not String.IsNullOrEmpty(strValueUrl)) Then
                    Dim uriPre As Uri = Nothing

                    ' Relative addresses and other schemes, such as file or ftp, are rejected.
                    If (Uri.TryCreate(strValueUrl, UriKind.Absolute, uriPre) AndAlso
                        uriPre IsNot Nothing) Then
                        If (uriPre.Scheme = Uri.UriSchemeHttp OrElse
                            uriPre.Scheme = Uri.UriSchemeHttps) Then
                            uriOut = uriPre
                        End If
                    End If
                End If

            Catch ex As Exception
                uriOut = Nothing
                BaseApp.Current.GlobalLogger.Append(AREA, enGlobalLoggerSeverity.Error, ex)
            Finally
                ' The event is raised from Finally, so a parse exception also reports version not
                ' found.
                If (uriOut Is Nothing) Then
                    BaseApp.Current.EventMan.Generate(322,
                                                       BaseApp.GetString("alfred_404_version_not_found_error"))
                End If
            End Try

            Return uriOut
        End Function

#End Region

#Region " Method Overrides "

        ''' <summary>
        ''' Calls the base loader only until it succeeds once, then returns the cached True. A
        ''' failed load is retried on the next call.
        ''' </summary>
        Public Overrides Function LoadFiles() As Boolean
            If (Not IsLoaded) Then
                IsLoaded = MyBase.LoadFiles
            End If

            Return IsLoaded
        End Function

        ''' <summary>
        ''' Resolves an error identifier or raw JSON error into a code and message for the given
        ''' scope, then raises the event. Codes of 0 or less raise nothing and return 0. Example:
        ''' "enNdujaKeyStatus.Revoked.key" with scope Activation matches the All-scope entry, raises
        ''' 88116 with its message and returns 88116.
        ''' </summary>
        Public Overloads Overrides Function GenerateWebServiceError(ByVal sJSON As String,
                                                                    ByVal byScope As enNdujaScope) As Integer
            Dim intOut As Integer = 0

            Try
                Dim intCodeMessage As Tuple(Of Integer, String) = priParseErrorMessage(sJSON, byScope)
                If ((intCodeMessage IsNot Nothing) AndAlso
                    (intCodeMessage.Item1 > 0)) Then
                    intOut = intCodeMessage.Item1

                    If (Not String.IsNullOrEmpty(intCodeMessage.Item2)) Then
                        App.BaseApp.Current.EventMan.Generate(intOut, intCodeMessage.Item2)
                    Else
                        App.BaseApp.Current.EventMan.Generate(intOut)
                    End If
                End If
            Catch ex As Exception
                App.BaseApp.Current.GlobalLogger.Append(AREA, enGlobalLoggerSeverity.Error, ex)
                LastException = ex
            End Try

            Return intOut
        End Function

        ''' <summary>
        ''' For the current NdujaVersion the key bytes come from this class's own constant. Any
        ''' other version string is resolved by the base implementation.
        ''' </summary>
        Protected Overrides Function proGetKey(ByVal sVersion As String) As Byte()
            If (sVersion = NdujaVersion) Then
                Return Convert.FromBase64String("PLACEHOLDERKEYBASE64PLACEHOLDER0")
            Else
                Return MyBase.proGetKey(sVersion)
            End If
        End Function

        ''' <summary>
        ''' Same selection as proGetKey: for the current NdujaVersion this class returns its own
        ''' eight-byte IV, and other versions defer to the base.
        ''' </summary>
        Protected Overrides Function proGetIV(ByVal sVersion As String) As Byte()
            If (sVersion = NdujaVersion) Then
                Return {
                        &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0
                       }
            Else
                Return MyBase.proGetIV(sVersion)
            End If
        End Function

        Protected Overrides Function proGetProductCode(ByVal sProductCodeFinale As String) As String
            Dim strProductInternalCode As String = BaseApp.Current.ProductInternalCode.Substring(0, 3).ToUpperInvariant
            Dim strMajor As String = My.Application.Info.Version.Major.ToString("00")
            Dim strMinor As String = My.Application.Info.Version.Minor.ToString("00")
            Dim strBuild As String = My.Application.Info.Version.Build.ToString("00")
            Dim strRevision As String = My.Application.Info.Version.Revision.ToString("00")
            ' The letter is taken from the full revision text before it is shortened. C marks a
            ' revision ending in 0 and P any other revision, so 20 and 120 both give C.
            Dim strVersionPrivate As String = If(strRevision.EndsWith("0"),
                                                 "C",
                                                 "P")

            ' The "00" format pads to at least two digits but never shortens, so longer parts keep
            ' only their last two digits; for example, 405 becomes 05.
            If (strMajor.Length > 2) Then strMajor = strMajor.Substring(strMajor.Length - 2)
            If (strMinor.Length > 2) Then strMinor = strMinor.Substring(strMinor.Length - 2)
            If (strBuild.Length > 2) Then strBuild = strBuild.Substring(strBuild.Length - 2)
            If (strRevision.Length > 2) Then strRevision = strRevision.Substring(strRevision.Length - 2)

            Return String.Format("{0}{1}{2}{3}{4}{5}{6}",
                                 strProductInternalCode,
                                 strMajor,
                                 strMinor,
                                 strBuild,
                                 strRevision,
                                 strVersionPrivate,
                                 sProductCodeFinale)
        End Function

#End Region

#Region " Method Private "

        ''' <summary>
        ''' Parses into a new row of the given table, the form Activate uses.
        ''' </summary>
        Private Overloads Function priParseSingleLicenseItem(ByVal dicLicense As Dictionary(Of String, Object),
                                                             ByRef tableLicenses As DataTable) As DataRow
            Return priParseSingleLicenseItem(dicLicense, tableLicenses, Nothing, Nothing)
        End Function

        ''' <summary>
        ''' Picks the activated or nduja table of the DataSet from the license's activated value,
        ''' the form ParseLicenseList uses.
        ''' </summary>
        Private Overloads Function priParseSingleLicenseItem(ByVal dicLicense As Dictionary(Of String, Object),
                                                             ByVal dsLicenses As DataSet) As DataRow
            Return priParseSingleLicenseItem(dicLicense, Nothing, dsLicenses, Nothing)
        End Function

        ''' <summary>
        ''' Updates an existing row in place, the form UpdateLicense uses. The row's own table
        ''' provides the columns.
        ''' </summary>
        Private Overloads Function priParseSingleLicenseItem(ByVal dicLicense As Dictionary(Of String, Object),
                                                             ByVal rowLicense As DataRow) As DataRow
            Return priParseSingleLicenseItem(dicLicense, rowLicense.Table, Nothing, rowLicense)
        End Function

        ''' <summary>
        ''' Fills a license row from one JSON license object, taking only keys that are named like
        ''' columns of the target table. Dates arrive as UTC timestamps. validity_days, started_at
        ''' and expired_at are gathered first and written at the end. A new row is returned
        ''' detached, and the caller decides whether to add it. An empty object or no table returns
        ''' the row argument unchanged.
        ''' </summary>
        Private Overloads Function priParseSingleLicenseItem(ByVal dicLicense As Dictionary(Of String, Object),
                                                             ByRef tableLicenses As DataTable, ByVal dsLicenses As DataSet,
                                                             ByVal rowLicense As DataRow) As DataRow
            If ((dicLicense IsNot Nothing) AndAlso
                (dicLicense.Count > 0)) Then
                ' The DataSet is consulted only when no table was passed. Because the table is
                ' ByRef, the caller's variable receives the chosen table.
                If (tableLicenses Is Nothing AndAlso
                   dsLicenses IsNot Nothing) Then
                    Dim value As Object = 0
                    ' A failed TryGetValue sets value to Nothing, so 0 is restored. A missing or
                    ' non-numeric activated value sends the license to the nduja table.
                    If (Not dicLicense.TryGetValue("activated", value)) Then value = 0

                    Dim intActivated As Integer = If(IsNumeric(value),
                                                        CType(value, Integer),
                                                        0)

                    tableLicenses = (If(intActivated > 0,
                                        dsLicenses.Tables("activated"),
                                        dsLicenses.Tables("nduja")))
                End If

                If ((tableLicenses IsNot Nothing)) Then
                    '--------------------------------------------------------------------------------
                    ' Estraggo le informazioni custom da calcolare
                    '--------------------------------------------------------------------------------
                    Dim intValidityDays As Integer = If(rowLicense Is Nothing,
                                                        365, rowLicense.Field(Of Integer)("validity_days"))
                    ' New rows start from 365 validity days and Date.MinValue dates, while
                    ' existing rows start from their stored values. Updating therefore requires
                    ' those three columns to be non-null, which holds for rows produced here
                    ' because they are always written at the end.
                    Dim dtStartedAt As Date = If(rowLicense Is Nothing,
                                                 Date.MinValue, rowLicense.Field(Of Date)("started_at"))
                    Dim dtExpiredAt As Date = If(rowLicense Is Nothing,
                                                 Date.MinValue, rowLicense.Field(Of Date)("expired_at"))

                    ' Only rows created here are detached, which is what the missing-key handling
                    ' below tests.
                    rowLicense = If(rowLicense Is Nothing,
                                    tableLicenses.NewRow,
                                    rowLicense)

                    ' Driving the loop from the table's columns means extra JSON keys are ignored
                    ' and every column gets a chance to be filled.
                    For Each col As DataColumn In tableLicenses.Columns
                        Dim strColumnName As String = col.ColumnName
                        Dim objColumnValue As Object = Nothing

                        If (dicLicense.TryGetValue(strColumnName,
                                                   objColumnValue)) Then
                            Select Case (strColumnName)

                                Case "validity_days"
                                    ' A non-numeric validity_days is ignored and the seeded value
                                    ' is kept, 365 or the stored value.
                                    If (Not IsNumeric(objColumnValue)) Then Continue For
                                    intValidityDays = CType(objColumnValue, Integer)

                                Case "pending_days"
                                    ' Unlike validity_days, a non-numeric pending_days is written
                                    ' as 0 right away.
                                    rowLicense(col) = If(IsNumeric(objColumnValue),
                                                                        CType(objColumnValue, Integer),
                                                                        0)

                                Case "started_at"
                                    ' A non-numeric start or expiry is converted as timestamp 0
                                    ' rather than kept as null.
                                    dtStartedAt = FromUTCUnixTimeStampToUTCDateTime(If(IsNumeric(objColumnValue),
                                                                                      CType(objColumnValue, Long),
                                                                                      0))

                                Case "expired_at"
                                    dtExpiredAt = FromUTCUnixTimeStampToUTCDateTime(If(IsNumeric(objColumnValue),
                                                                                      CType(objColumnValue, Long),
                                                                                      0))

                                Case "activated_at", "checked_at"
                                    If ((objColumnValue IsNot Nothing AndAlso
                                        IsNumeric(objColumnValue))) Then
                                        ' Activation and check dates become null when the value is
                                        ' not numeric, unlike updated_at just below.
                                        rowLicense(col) = (FromUTCUnixTimeStampToUTCDateTime(CType(objColumnValue, Long)))
                                    Else
                                        rowLicense(col) = DBNull.Value
                                    End If

                                Case "updated_at"
                                    ' updated_at always receives a date, the one from timestamp 0
                                    ' when the value is not numeric. UpdateLicense compares
                                    ' against this value.
                                    rowLicense(col) = FromUTCUnixTimeStampToUTCDateTime(If(IsNumeric(objColumnValue),
                                                                                          CType(objColumnValue, Long),
                                                                                          0))

                                Case Else
                                    If ((objColumnValue IsNot Nothing)) Then
                                        ' Other columns take the JSON value converted to the
                                        ' column's type. A value that cannot be converted throws
                                        ' out to the caller's Catch, which discards the whole
                                        ' parse.
                                        rowLicense(col) = Convert.ChangeType(objColumnValue, col.DataType)
                                    Else
                                        rowLicense(col) = DBNull.Value
                                    End If

                            End Select
                        Else
                            ' A missing key blanks the column only on a new row. An existing row
                            ' keeps its value, so partial updates do not erase data.
                            If ((rowLicense.RowState = DataRowState.Detached)) Then rowLicense(col) = DBNull.Value
                        End If
                    Next

                    '--------------------------------------------------------------------------------
                    ' Completiamo le informazioni custom
                    '--------------------------------------------------------------------------------
                    rowLicense("validity_days") = intValidityDays
                    ' The collected values are written last, so a missing started_at or expired_at
                    ' on a new row is stored as Date.MinValue rather than null. ParseLicenseList
                    ' relies on that value to skip such rows in its purchase counts.
                    rowLicense("started_at") = dtStartedAt
                    rowLicense("expired_at") = dtExpiredAt
                End If
            End If

            Return rowLicense
        End Function

        ''' <summary>
        ''' Uses the current scope when the caller gives none.
        ''' </summary>
        Private Overloads Function priParseErrorMessage(ByVal sJSON As String) As Tuple(Of Integer, String)
            Return priParseErrorMessage(sJSON, CurrentScope)
        End Function

        ''' <summary>
        ''' Resolves an error identifier to a code and message. ErrorTable is tried first, with the
        ''' same scope rules as WebServiceErrorMessage. Failing that, text containing a brace is
        ''' read as a JSON error with status and error members, looked up in string resources
        ''' through a cascade of aliases, and then stored in ErrorTable under the raw text and
        ''' scope. The next identical response is then answered from the table.
        ''' </summary>
        Private Overloads Function priParseErrorMessage(ByVal sJSON As String,
                                                        ByVal byScope As enNdujaScope) As Tuple(Of Integer, String)
            Dim tupleOut As Tuple(Of Integer, String) = Nothing
            ' Stays True only on the JSON path, so a result that already came from ErrorTable is
            ' not added a second time.
            Dim boAutoRemove As Boolean = True

            Try
                Dim enuRowErrors As EnumerableRowCollection(Of DataRow)
                enuRowErrors = ErrorTable.AsEnumerable.Where(Function(rowError As DataRow) As Boolean
                                                                 Dim boLevelOK As Boolean = False

                                                                 If (rowError.RowState <> DataRowState.Deleted) Then
                                                                     Select Case (byScope)
                                                                         Case enNdujaScope.None
                                                                             boLevelOK = (rowError.Field(Of enNdujaScope)("scope") = enNdujaScope.All OrElse
                                                                                          rowError.Field(Of enNdujaScope)("scope") = enNdujaScope.None)
                                                                         Case Else
                                                                             If (byScope = enNdujaScope.All) Then
                                                                                 boLevelOK = (rowError.Field(Of enNdujaScope)("scope") <> enNdujaScope.None)
                                                                             Else
                                                                                 boLevelOK = (rowError.Field(Of enNdujaScope)("scope").HasFlag(byScope) OrElse
                                                                                              rowError.Field(Of enNdujaScope)("scope") = enNdujaScope.All)
                                                                             End If
                                                                     End Select
                                                                 End If

                                                                 Return boLevelOK
                                                             End Function).Where(Function(rowError As DataRow) rowError.Field(Of String)("id") = sJSON)

                ' The first row in table order wins, as in the property lookups, and no match
                ' gives Nothing.
                tupleOut = enuRowErrors.Select(Function(rowError As DataRow) Tuple.Create(Of Integer, String)(
                                                   rowError.Field(Of Integer)("code"),
                                                   rowError.Field(Of String)("message"))
                                               ).FirstOrDefault

                ' A plain identifier that is not in the table gives Nothing, and
                ' GenerateWebServiceError then raises no event.
                If ((tupleOut Is Nothing) AndAlso
                    sJSON.Contains("{")) Then
                    '-----------------------------------------------------------------------
                    ' Tenta il parsing personalizzato delle informazioni di errore JSON
                    '-----------------------------------------------------------------------
                    Dim dicMessage As Dictionary(Of String, Object) = TryCast(JSON.Instance.Parse(sJSON), Dictionary(Of String, Object))

                    If ((dicMessage IsNot Nothing) AndAlso
                        (dicMessage.Count > 0)) Then
                        Dim strStatus As String = String.Empty
                        Dim strError As String = String.Empty
                        Dim intCodeInternal As Integer = Integer.MinValue
                        Dim strMessageInternal As String = String.Empty

                        ' Both status and error must be present. With only one of them no tuple is
                        ' built, but the raw response is still logged.
                        If (dicMessage.TryGetValue("status", strStatus) AndAlso
                            dicMessage.TryGetValue("error", strError)) Then
                            '-----------------------------------------------------------------------
                            ' Costruisce le informazioni alert per estrarre correttamente gli
                            ' elementi generando gestiti con quelli specifici.
                            '-----------------------------------------------------------------------
                            Dim lstAlias As New List(Of String) From {
                                                                        String.Concat("alfred_", strStatus, "_", strError)
                                                                     }

                            If ((byScope = enNdujaScope.Activation) Or
                                (byScope = enNdujaScope.CheckStatus) Or
                                (byScope = enNdujaScope.CheckUpdates)) Then
                                ' For Activation, CheckStatus and CheckUpdates, scope-specific
                                ' names come first. Example: scope Activation, status 400 and
                                ' error EL09 are tried in this order: alfred_activation_400_EL09,
                                ' alfred_400_EL09, alfred_activation_400_unsupported,
                                ' alfred_unsupported.
                                lstAlias.Insert(0, String.Concat("alfred_", byScope.ToString.ToLowerInvariant, "_", strStatus, "_", strError))
                                lstAlias.Add(String.Concat("alfred_", byScope.ToString.ToLowerInvariant, "_", strStatus, "_unsupported"))
                            End If

                            ' The generic catch-all alias is always tried last.
                            lstAlias.Add(String.Concat("alfred_unsupported"))

                            '-----------------------------------------------------------------------
                            ' Scansiona la lista degli elementi a cascata e prende decisione su 
                            ' quale siano gli elementi da utilizzare.  Gli elementi accumulati sono
                            ' preferiti rispetto a quelli specifici.  Il messaggio genera deve avere
                            ' un solo parametro (se non 0) pari al codice/messaggio specifico passato
                            '
                            ' Esempio:
                            '   alfred_wbs_EL09_code=88116
                            '   alfred_wbs_EL09_error=Il codice di licenza immesso risulta revocato. Contattare Jallavik per avere informazioni.
                            '-----------------------------------------------------------------------
                            For Each strAlias As String In lstAlias
                                ' The code and the message are taken independently: each comes
                                ' from the first alias that defines it, so they may come from
                                ' different aliases.
                                If (intCodeInternal = Integer.MinValue) Then
                                    Dim strCodeName As String = String.Concat(strAlias, "_code")
                                    Dim strCodeValue As String = BaseApp.GetString(strCodeName)
                                    ' A resource counts as missing when GetString returns the name
                                    ' itself. A code must also be numeric to be used.
                                    If ((strCodeValue <> strCodeName AndAlso
                                        IsNumeric(strCodeValue))) Then
                                        intCodeInternal = CType(strCodeValue, Integer)
                                    End If
                                End If

                                If (String.IsNullOrEmpty(strMessageInternal)) Then
                                    Dim strMessageName As String = String.Concat(strAlias, "_error")
                                    Dim strMessageValue As String = BaseApp.GetString(strMessageName)
                                    If ((strMessageValue <> strMessageName AndAlso
                                        Not String.IsNullOrEmpty(strMessageValue))) Then
                                        strMessageInternal = strMessageValue
                                    End If
                                End If
                            Next

                            ' Without any resource the code falls back to 88116, and the message
                            ' to a bare {0}, which is filled in below.
                            If (intCodeInternal = Integer.MinValue) Then intCodeInternal = 88116
                            If (String.IsNullOrEmpty(strMessageInternal)) Then strMessageInternal = "{0}"

                        End If

                        '-----------------------------------------------------------------------
                        ' Completa la messaggistica se gestita
                        '-----------------------------------------------------------------------
                        If ((intCodeInternal > 0) AndAlso
                            (Not String.IsNullOrEmpty(strMessageInternal))) Then
                            ' A placeholder is filled with the non-empty values of the messages
                            ' object, one per line, or else with the status and error joined by a
                            ' space. Example: messages holding "Key revoked" and "Contact support"
                            ' with template {0} give those two lines.
                            If (strMessageInternal.Contains("{")) Then
                                Dim sbMessages As StringBuilder = Nothing

                                Dim objValue As Object = Nothing
                                If (dicMessage.TryGetValue("messages",
                                                           objValue)) Then
                                    Dim dicMessages As Dictionary(Of String, Object) = TryCast(objValue, Dictionary(Of String, Object))
                                    If ((dicMessages IsNot Nothing) AndAlso
                                        (dicMessages.Count > 0)) Then
                                        ' The loop variable is a String, so each value is
                                        ' converted on the way. A value that cannot be converted,
                                        ' such as a nested object, throws and the result becomes
                                        ' Nothing.
                                        For Each value As String In dicMessages.Values
                                            If (Not String.IsNullOrEmpty(value)) Then

                                                If (sbMessages Is Nothing) Then
                                                    sbMessages = New StringBuilder(value)
                                                Else
                                                    sbMessages.AppendLine()
                                                    sbMessages.Append(value)
                                                End If
                                            End If
                                        Next
                                    End If
                                End If

                                strMessageInternal = String.Format(strMessageInternal, (If(sbMessages Is Nothing,
                                                                                       strStatus & " " & strError,
                                                                                       sbMessages.ToString)))
                            End If

                            tupleOut = (New Tuple(Of Integer, String)(intCodeInternal,
                                                                      strMessageInternal))

                        End If

                        '-----------------------------------------------------------------------
                        ' Registra la comunicazione in ogni caso
                        '-----------------------------------------------------------------------
                        App.BaseApp.Current.GlobalLogger.AppendLine(AREA, enGlobalLoggerSeverity.Error, sJSON)
                    End If
                Else
                    boAutoRemove = False
                End If
            Catch ex As Exception
                tupleOut = Nothing
                BaseApp.Current.GlobalLogger.Append(AREA, enGlobalLoggerSeverity.Error, ex)

            Finally
                If ((tupleOut IsNot Nothing)) Then
                    If ((boAutoRemove)) Then
                        ' The positional values follow the column order of proInitErrorTable (id,
                        ' code, message, scope). The entry is cached under the scope it was
                        ' resolved for, so another scope may resolve the same response again.
                        ErrorTable.Rows.Add(sJSON, tupleOut.Item1, tupleOut.Item2, byScope)
                    End If
                End If
            End Try

            Return tupleOut
        End Function

#End Region

#Region " Method Protected "

        ''' <summary>
        ''' After a successful base initialisation, the token file is placed in a machine-wide
        ''' application data folder. The file is therefore shared by all users of the computer and
        ''' separated by area, NdujaVersion and internal product code.
        ''' </summary>
        Protected Overrides Function proInit(ByVal sProductCodeFinale As String) As Boolean
            Dim boOut As Boolean = MyBase.proInit(sProductCodeFinale)

            If (boOut) Then
                TokenFolderPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData),
                                               "Jallavik s.r.l",
                                               AREA,
                                               NdujaVersion,
                                               BaseApp.Current.ProductInternalCode)
                ' The token file name is a full path, so FileHeader and FileFooter compare against
                ' the full path as well.
                TokenFileName = Path.Combine(TokenFolderPath, "AllUsers.alfred")
            End If

            Return boOut
        End Function

        ''' <summary>
        ''' Adds the license or purchase layout only when the base returned a table without columns,
        ''' so a base that defines its own columns keeps them. The purchase table gets only the
        ''' purchase columns and the three counters, and every other name gets the full license
        ''' layout keyed by id.
        ''' </summary>
        Protected Overrides Function proInitTable(ByVal sTableName As String) As DataTable
            Dim tableOut As DataTable = MyBase.proInitTable(sTableName)

            If (tableOut.Columns.Count = 0) Then
                Dim columns As New List(Of DataColumn)(23)

                columns.Add(New DataColumn("purchase_id", GetType(Integer)) With {.AllowDBNull = False})
                columns.Add(New DataColumn("purchase_access_code", GetType(String)))
                If (sTableName <> "purchase") Then
                    ' id is inserted at position 0, ahead of the purchase columns already in the
                    ' list.
                    columns.Insert(0, New DataColumn("id", GetType(Integer)) With {.AllowDBNull = False})
                    columns.Add(New DataColumn("product_id", GetType(Integer)))
                    columns.Add(New DataColumn("product_key", GetType(String)))
                    columns.Add(New DataColumn("product_type_id", GetType(Integer)))
                    columns.Add(New DataColumn("key", GetType(String)))
                    columns.Add(New DataColumn("state", GetType(String)))
                End If
                columns.Add(New DataColumn("type", GetType(String)))
                If (sTableName <> "purchase") Then
                    columns.Add(New DataColumn("activated", GetType(Integer)))
                    columns.Add(New DataColumn("activated_by", GetType(String)))
                    columns.Add(New DataColumn("validity_days", GetType(Integer)))
                    columns.Add(New DataColumn("pending_days", GetType(Integer)))
                    columns.Add(New DataColumn("licence_renews_id", GetType(Integer)))
                    columns.Add(New DataColumn("key_secret", GetType(String)))
                    columns.Add(New DataColumn("status_message", GetType(String)))
                    columns.Add(New DataColumn("license_renewed_by_id", GetType(Integer)))
                    columns.Add(New DataColumn("license_renewed_by_key", GetType(String)))
                    columns.Add(New DataColumn("version_version", GetType(String)))
                End If
                columns.Add(New DataColumn("started_at", GetType(Date)))
                If (sTableName <> "purchase") Then
                    columns.Add(New DataColumn("expired_at", GetType(Date)))
                    columns.Add(New DataColumn("activated_at", GetType(Date)))
                    columns.Add(New DataColumn("checked_at", GetType(Date)))
                    columns.Add(New DataColumn("updated_at", GetType(Date)))
                    ' alfred_state defaults to Unknown for new rows, which ActivationCheck treats
                    ' like a missing state.
                    columns.Add(New DataColumn("alfred_state", GetType(enNdujaKeyStatus)) With {.AllowDBNull = True, .DefaultValue = enNdujaKeyStatus.Unknown})
                Else
                    columns.Add(New DataColumn("tot_valid", GetType(Integer)) With {.AllowDBNull = False})
                    columns.Add(New DataColumn("tot_renews", GetType(Integer)) With {.AllowDBNull = False})
                    columns.Add(New DataColumn("tot_activated", GetType(Integer)) With {.AllowDBNull = False})
                End If

                tableOut.Columns.AddRange(columns.ToArray)
                If (sTableName <> "purchase") Then
                    ' License tables are keyed by id alone, so one license id can appear only once
                    ' per table.
                    tableOut.PrimaryKey = {
                                   tableOut.Columns("id")
                               }
                Else
                    ' Purchases are keyed by the three values ParseLicenseList passes to
                    ' Rows.Find, in this order.
                    tableOut.PrimaryKey = {
                                   tableOut.Columns("purchase_id"),
                                   tableOut.Columns("type"),
                                   tableOut.Columns("started_at")
                               }
                End If
            End If

            Return tableOut
        End Function

        ''' <summary>
        ''' Builds the error catalogue that maps identifiers to event codes and messages per scope.
        ''' MyBase.proInitTable is called directly, so the license columns of this class's
        ''' proInitTable are not added. The table is filled only when it comes back without columns.
        ''' </summary>
        Protected Overridable Function proInitErrorTable() As DataTable
            Dim tableOut As DataTable = MyBase.proInitTable("errors")

            If (tableOut.Columns.Count = 0) Then
                Dim columns() As DataColumn = {
                                                New DataColumn("id", GetType(String)) With {.AllowDBNull = False},
                                                New DataColumn("code", GetType(Integer)) With {.AllowDBNull = False, .DefaultValue = 0},
                                                New DataColumn("message", GetType(String)) With {.AllowDBNull = False, .DefaultValue = String.Empty},
                                                New DataColumn("scope", GetType(enNdujaScope)) With {.AllowDBNull = False, .DefaultValue = enNdujaScope.None}
                                              }

                ' Rows are added with positional values in this column order, both here and in
                ' priParseErrorMessage, so the order must not change.
                tableOut.Columns.AddRange(columns)

                ' Activation-only entries match when the current scope includes Activation or is
                ' All.
                tableOut.Rows.Add("alfred_activation_204_no_content_error", 88105, BaseApp.GetString("alfred_activation_204_no_content_error"), enNdujaScope.Activation)
                tableOut.Rows.Add("alfred_user_cancel", 88100, BaseApp.GetString("alfred_user_cancel"), enNdujaScope.Activation)

                ' Key status ids scoped to CheckUpdates are added before the All-scope rows with
                ' the same ids. Whenever both match, these come first and yield code 322.
                tableOut.Rows.Add(String.Format("{0}.{1}", GetType(enNdujaKeyStatus).Name, enNdujaKeyStatus.Expired), 322, BaseApp.GetString("alfred_checkstatus_result_expired"), enNdujaScope.CheckUpdates)
                tableOut.Rows.Add(String.Format("{0}.{1}", GetType(enNdujaKeyStatus).Name, enNdujaKeyStatus.Revoked), 322, BaseApp.GetString("alfred_checkstatus_result_revoked"), enNdujaScope.CheckUpdates)
                tableOut.Rows.Add(String.Format("{0}.{1}", GetType(enNdujaKeyStatus).Name, enNdujaKeyStatus.RevokedAndExit), 322, BaseApp.GetString("alfred_checkstatus_result_revokedandexit"), enNdujaScope.CheckUpdates)
                tableOut.Rows.Add(String.Format("{0}.{1}", GetType(enNdujaKeyStatus).Name, enNdujaKeyStatus.NotFound), 322, BaseApp.GetString("alfred_checkstatus_result_notfound"), enNdujaScope.CheckUpdates)
                ' RUN maps to code 0, which sends ActivationCheck into its local checks. PEN, EXP,
                ' CRE and ERR map to 322, and REV maps to 88117.
                tableOut.Rows.Add("license_state_RUN", 0, String.Empty, enNdujaScope.All)
                tableOut.Rows.Add("license_state_PEN", 322, BaseApp.GetString("alfred_checkstatus_result_expired"), enNdujaScope.All)
                tableOut.Rows.Add("license_state_EXP", 322, BaseApp.GetString("alfred_checkstatus_result_expired"), enNdujaScope.All)
                tableOut.Rows.Add("license_state_CRE", 322, BaseApp.GetString("alfred_checkstatus_result_revokedandexit"), enNdujaScope.All)
                tableOut.Rows.Add("license_state_ERR", 322, BaseApp.GetString("alfred_checkstatus_result_revokedandexit"), enNdujaScope.All)
                tableOut.Rows.Add("license_state_REV", 88117, BaseApp.GetString("license_state_REV_status_message"), enNdujaScope.All)
                tableOut.Rows.Add("alfred_410_is_expired_error", 88116, BaseApp.GetString("alfred_410_is_expired_error"), enNdujaScope.All)

                ' Second rows for the Revoked and NotFound ids, valid in every scope with code
                ' 88116. They answer when the scope filter excludes the CheckUpdates rows above,
                ' for example when the current scope is None.
                tableOut.Rows.Add(String.Format("{0}.{1}", GetType(enNdujaKeyStatus).Name, enNdujaKeyStatus.Revoked), 88116, BaseApp.GetString("alfred_checkstatus_result_revoked"), enNdujaScope.All)
                tableOut.Rows.Add(String.Format("{0}.{1}.key", GetType(enNdujaKeyStatus).Name, enNdujaKeyStatus.Revoked), 88116, BaseApp.GetString("La chiave della licenza non è completa."), enNdujaScope.All)
                tableOut.Rows.Add(String.Format("{0}.{1}.key_secret", GetType(enNdujaKeyStatus).Name, enNdujaKeyStatus.Revoked), 88116, BaseApp.GetString("Il codice di sblocco della licenza non è corretto."), enNdujaScope.All)
                tableOut.Rows.Add(String.Format("{0}.{1}.product_key", GetType(enNdujaKeyStatus).Name, enNdujaKeyStatus.Revoked), 88116, BaseApp.GetString("Il codice del prodotto non è corretto."), enNdujaScope.All)
                tableOut.Rows.Add(String.Format("{0}.{1}", GetType(enNdujaKeyStatus).Name, enNdujaKeyStatus.NotFound), 88116, BaseApp.GetString("Non è stato possibile caricare le informazioni di licenza."), enNdujaScope.All)
                tableOut.Rows.Add(String.Format("{0}.{1}", GetType(enNdujaKeyStatus).Name, enNdujaKeyStatus.RevokedAndExit), 88117, BaseApp.GetString("license_state_REV_status_message"), enNdujaScope.All)

            End If

            Return tableOut
        End Function

#End Region

    End Class

End Namespace
