' Manages product licensing state for a host application through an abstract base that keeps a
' license table and a token table in memory, saves them as XML to files in a shared
' application-data folder, and exposes demo-period and access-token lookups. Init must run first,
' because it sets the license folder and file name, the product code and the build date that
' ActivationCheck and the file methods read. Subclasses supply the version, the owned permission,
' the token paths and the parsing and activation logic. Saving goes from table to XML to
' proSetFileContent, which encrypts the text and frames it with an optional header and footer, and
' loading reverses that path through proGetFileContent. Most failures are logged through the
' global logger and returned as False or an empty result.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Security.AccessControl
Imports System.Security.Cryptography
Imports System.Security.Principal
Imports System.Text

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Data.JSON
Imports Jallavik.Framework.Nduja.Core.Enums

Namespace Jallavik.Framework.Nduja.Core
''' <summary>
''' Provides a base class for product licensing control management
''' </summary>
Public MustInherit Class absNduja

    ''' <summary>
    ''' Lookup grid of 16 rows by 32 columns, read only by proGetLicenseKeySecret: the row is the
    ''' hexadecimal value of a key character and the column is its position among the hex characters
    ''' seen so far.
    ''' </summary>
    Private sDigits(,) As String = _
    {{"5", "3", "1", "F", "B", "9", "A", "1", "8", "1", "2", "C", "4", "7", "D", "E", "1", "6", "F", "5", "2", "3", "B", "8", "1", "9", "5", "C", "A", "7", "0", "0"}, _
     {"2", "F", "0", "C", "7", "3", "9", "0", "5", "8", "4", "6", "2", "D", "9", "A", "7", "3", "B", "8", "4", "F", "6", "9", "0", "3", "7", "A", "2", "5", "1", "1"}, _
     {"1", "0", "9", "5", "F", "C", "7", "4", "1", "7", "D", "9", "1", "4", "B", "6", "3", "5", "E", "4", "8", "3", "C", "3", "6", "0", "A", "9", "1", "4", "2", "2"}, _
     {"F", "B", "2", "0", "5", "2", "1", "7", "4", "6", "1", "B", "D", "9", "2", "5", "4", "D", "5", "2", "0", "4", "1", "4", "8", "A", "B", "6", "8", "2", "3", "3"}, _
     {"9", "1", "6", "E", "3", "5", "2", "1", "5", "E", "4", "2", "7", "B", "0", "3", "5", "7", "B", "1", "9", "F", "A", "5", "A", "8", "C", "3", "9", "0", "4", "4"}, _
     {"3", "4", "8", "3", "5", "9", "A", "5", "1", "7", "6", "E", "E", "8", "C", "4", "1", "9", "5", "2", "3", "0", "9", "A", "1", "0", "D", "E", "B", "8", "5", "5"}, _
     {"C", "2", "F", "7", "8", "5", "0", "6", "9", "B", "6", "0", "1", "0", "2", "9", "6", "3", "6", "9", "1", "7", "A", "8", "3", "D", "E", "2", "A", "3", "6", "6"}, _
     {"4", "5", "9", "6", "2", "A", "4", "F", "E", "4", "6", "B", "0", "5", "3", "7", "C", "B", "4", "E", "1", "A", "7", "1", "7", "3", "F", "0", "6", "C", "7", "7"}, _
     {"0", "E", "3", "4", "5", "7", "8", "9", "5", "0", "F", "9", "3", "9", "7", "6", "E", "0", "8", "1", "A", "2", "0", "3", "5", "7", "0", "6", "5", "4", "8", "8"}, _
     {"B", "7", "5", "F", "A", "8", "C", "3", "3", "F", "2", "4", "7", "3", "4", "3", "5", "7", "1", "A", "B", "6", "9", "5", "8", "0", "1", "3", "1", "7", "9", "9"}, _
     {"3", "1", "B", "C", "5", "4", "2", "1", "4", "9", "E", "8", "A", "1", "0", "1", "1", "2", "A", "0", "6", "8", "6", "4", "E", "1", "E", "1", "F", "0", "A", "A"}, _
     {"7", "C", "2", "7", "9", "6", "3", "C", "1", "2", "3", "2", "9", "4", "E", "F", "0", "A", "2", "F", "3", "9", "3", "E", "8", "F", "9", "7", "9", "E", "B", "B"}, _
     {"6", "9", "3", "2", "6", "5", "4", "0", "B", "5", "0", "1", "5", "9", "8", "C", "A", "0", "3", "6", "5", "E", "0", "1", "3", "9", "1", "B", "6", "1", "C", "C"}, _
     {"E", "6", "A", "8", "0", "B", "7", "E", "6", "C", "D", "7", "0", "7", "2", "A", "9", "C", "7", "3", "7", "3", "5", "0", "6", "C", "3", "B", "3", "9", "D", "D"}, _
     {"0", "1", "D", "3", "2", "E", "5", "2", "0", "4", "9", "6", "2", "9", "A", "0", "2", "F", "0", "E", "4", "0", "2", "D", "1", "7", "6", "E", "0", "7", "E", "E"}, _
     {"2", "E", "0", "7", "4", "2", "B", "1", "9", "2", "5", "3", "6", "A", "2", "C", "B", "E", "9", "2", "D", "1", "6", "C", "8", "A", "2", "6", "7", "3", "F", "F"}}

    ''' <summary>
    ''' Backing store for the custom ExceptionThrown event, so handlers live in this list rather
    ''' than in a compiler-generated delegate field.
    ''' </summary>
    Protected ReadOnly Events As New System.ComponentModel.EventHandlerList

#Region " Constant "

    ''' <summary>
    ''' Three-letter codes for the storage encodings; FileHeader(name, code) turns them into
    ''' headers, and proGetFileContent and proSetFileContent switch on them to pick the cipher.
    ''' </summary>
    Protected Const ENCRYPTION_BASE64 As String = "B64"
    Protected Const ENCRYPTION_WINDOWS_CURRENTUSER As String = "WCU"
    Protected Const ENCRYPTION_WINDOWS_LOCALMACHINE As String = "WLM"
    Protected Const ENCRYPTION_TRIPLEDES As String = "3DS"

#End Region

#Region " Abstract - Information "

    ''' <summary>
    ''' Selects the TripleDES key and IV in proGetKey/proGetIV and is also a folder segment of the
    ''' license path, so changing it changes both where files live and how they decrypt.
    ''' </summary>
    Public MustOverride ReadOnly Property NdujaVersion As String
    ''' <summary>
    ''' When empty, the token file is skipped by every save, load, delete, test and folder-creation
    ''' method, and ParseTokens returns True.
    ''' </summary>
    Public MustOverride ReadOnly Property NdujaOwnedPermission As String

#End Region

#Region " Shared - Product Key - Information "

    ''' <summary>
    ''' Two internal product codes get a fixed key; every other product uses the GUID attribute of
    ''' the entry assembly, and returns an empty string if that lookup fails for any reason.
    ''' </summary>
    Friend Shared Function GetCurrentProductKey() As String

        Dim sProductKey As String = String.Empty

        If BaseApp.Current.ProductInternalCode = "CEMFUL" Then

            'Do NOT change the following Product Key.

            sProductKey = "<PRODUCT_KEY_CEMFUL>"

        ElseIf BaseApp.Current.ProductInternalCode = "ADRFUL" Then

            'Do NOT change the following Product Key.

            sProductKey = "<PRODUCT_KEY_ADRFUL>"

        Else
            'Get the Product Key of the product from the GUID attribute of the entry assembly.
            Try

                ' Indexing (0) throws when the assembly has no GuidAttribute, and GetEntryAssembly
                ' can be Nothing in some hosts; both cases land in the Catch below and yield an
                ' empty key.
                Dim objAssemblyGUID As GuidAttribute = Assembly.GetEntryAssembly.GetCustomAttributes(GetType(GuidAttribute), True)(0)

                If Not objAssemblyGUID Is Nothing Then sProductKey = objAssemblyGUID.Value

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
                sProductKey = String.Empty
            End Try

        End If

        Return sProductKey

    End Function

    ''' <summary>
    ''' Empty until proInit fills it from proGetProductCode; subclasses may also set it through the
    ''' protected setter.
    ''' </summary>
    Public Overridable Property ProductCode As String
        Get
            Return sProductCode
        End Get
        Protected Set(ByVal value As String)
            sProductCode = value
        End Set
    End Property
    Private sProductCode As String = String.Empty

    ''' <summary>
    ''' Date.MinValue until proInit reads the executable's link timestamp; ActivationCheck() passes
    ''' this value to the abstract overload.
    ''' </summary>
    Public Overridable Property ProductBuildDate As Date
        Get
            Return dtProductBuildDate
        End Get
        Protected Set(ByVal value As Date)
            dtProductBuildDate = value
        End Set
    End Property
    Private dtProductBuildDate As Date = Date.MinValue

#End Region

#Region " Shared - Token - Information "

    ''' <summary>
    ''' Shortcut that looks up the token for the instance's own permission.
    ''' </summary>
    Public Overridable ReadOnly Property AccessToken() As Tuple(Of Integer, String, String)
        Get
            Return Me.AccessToken(Me.NdujaOwnedPermission)
        End Get
    End Property

    ''' <summary>
    ''' Returns (user id, token, username) from the newest valid token row for the permission, or
    ''' Nothing when no row qualifies; a null or empty permission falls back to
    ''' NdujaOwnedPermission.
    ''' </summary>
    Public Overridable ReadOnly Property AccessToken( _
                                            ByVal sPermission As String _
                                        ) As Tuple(Of Integer, String, String)

        Get
            Dim value As Tuple(Of Integer, String, String) = Nothing

            If String.IsNullOrEmpty(sPermission) Then sPermission = Me.NdujaOwnedPermission

            If Not String.IsNullOrEmpty(sPermission) Then

                Dim objTable As DataTable = TokenTable

                If Not objTable Is Nothing AndAlso objTable.Rows.Count > 0 Then

                    ' Single quotes are doubled as the DataTable filter syntax requires, so a
                    ' permission such as O'Neil becomes permission = 'O''Neil'; rows are sorted
                    ' newest first so the loop stops at the latest usable token.
                    Dim objRows() As DataRow = objTable.Select(String.Format("permission = '{0}'", sPermission.Replace("'", "''")), "created_at DESC")

                    For Each objRow As DataRow In objRows

                        If Not objRow.IsNull("token") AndAlso Not objRow.IsNull("user_id") Then

                            ' A non-numeric user_id becomes Int32.MinValue, which then fails the
                            ' iUserID > 0 test below, so that row is skipped rather than throwing.
                            Dim iUserID As Integer = If(IsNumeric(objRow("user_id")), objRow.Field(Of Int32)("user_id"), Int32.MinValue)
                            Dim sToken As String = objRow.Field(Of String)("token").Trim
                            Dim sUsername As String = If(objRow.IsNull("username"), String.Empty, objRow.Field(Of String)("username").ToString())

                            ' A row needs both a non-blank token after trimming and a positive
                            ' user id; otherwise the loop moves on to the next older row.
                            If Not String.IsNullOrEmpty(sToken) AndAlso iUserID > 0 Then

                                value = New Tuple(Of Integer, String, String)(iUserID, sToken, sUsername)

                                Exit For

                            End If

                        End If

                    Next

                End If

            End If

            Return value
        End Get
    End Property

#End Region

#Region " Shared - Last Exception - Information "

    Private exLastException As Exception = Nothing

    ''' <summary>
    ''' Handlers are combined and removed by hand under the key "ExceptionThrown"; EventHandlerList
    ''' compares keys by reference, and identical string literals are interned, so every accessor
    ''' finds the same entry.
    ''' </summary>
    Public Custom Event ExceptionThrown As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs)
        AddHandler(ByVal value As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            ' The first subscriber creates the list entry, and later ones are chained onto the
            ' existing delegate with Delegate.Combine.
            Dim objHandler As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = CType(Me.Events("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            If objHandler Is Nothing Then
                Me.Events.AddHandler("ExceptionThrown", value)
            Else
                Me.Events("ExceptionThrown") = CType([Delegate].Combine(objHandler, value), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            ' Delegate.Remove returns Nothing once the last handler goes, which leaves the entry
            ' set to Nothing, so LastException then goes back to throwing.
            Dim objHandler As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = CType(Me.Events("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            If objHandler Is Nothing Then
                Me.Events.RemoveHandler("ExceptionThrown", value)
            Else
                Me.Events("ExceptionThrown") = CType([Delegate].Remove(objHandler, value), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As ExceptionThrownEventArgs)
            Dim objHandler As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) = CType(Me.Events("ExceptionThrown"), ExceptionThrownEventHandler(Of ExceptionThrownEventArgs))
            If objHandler IsNot Nothing Then
                objHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Setting a non-null exception either notifies subscribers or, if there are none, rethrows it
    ''' at the caller of the setter; setting Nothing only clears the stored value.
    ''' </summary>
    Public Overridable Property LastException() As Exception
        Get
            Return exLastException
        End Get
        Set(ByVal value As Exception)

            exLastException = value

            If Not value Is Nothing Then

                ' With no handler attached, the assignment itself throws exLastException, so a
                ' caller that expects the value to be stored quietly needs a subscriber first.
                If Not Me.Events("ExceptionThrown") Is Nothing Then

                    RaiseEvent ExceptionThrown(Me, New Jallavik.Framework.Core.ExceptionThrownEventArgs(exLastException))

                Else : Throw exLastException
                End If

            End If

        End Set
    End Property

#End Region

#Region " Shared - Demo Information "

    ''' <summary>
    ''' Date.MinValue means unset; DecodeDemoStartTimeStamp fills both demo dates in UTC, and
    ''' LeftTimeSpan treats a MinValue on either as no demo.
    ''' </summary>
    Public Overridable Property DemoStartDate As Date
        Get
            Return dtDemoStartDate
        End Get
        Protected Set(ByVal value As Date)
            dtDemoStartDate = value
        End Set
    End Property
    Private dtDemoStartDate As Date = Date.MinValue

    Public Overridable Property DemoEndDate As Date
        Get
            Return dtDemoEndDate
        End Get
        Protected Set(ByVal value As Date)
            dtDemoEndDate = value
        End Set
    End Property
    Private dtDemoEndDate As Date = Date.MinValue

    ''' <summary>
    ''' Uses the local clock; the overload below converts it to UTC before comparing.
    ''' </summary>
    Public Overridable ReadOnly Property LeftTimeSpan(ByVal byIntervalType As enNdujaIntervalType) As TimeSpan
        Get
            Return Me.LeftTimeSpan(byIntervalType, Now)
        End Get
    End Property

    ''' <summary>
    ''' Returns the demo time remaining at dtNow, or zero when the interval type is not Demo, the
    ''' dates are unset or reversed, or dtNow lies outside the demo window.
    ''' </summary>
    Public Overridable ReadOnly Property LeftTimeSpan(ByVal byIntervalType As enNdujaIntervalType, _
                                                      ByVal dtNow As Date) _
                                        As TimeSpan
        Get
            Try

                ' The demo dates are stored in UTC, so the reference time is converted first; Date
                ' comparisons ignore Kind, so skipping this would shift the window by the local
                ' offset.
                Dim dtUTCNow As Date = dtNow.ToUniversalTime

                Select Case byIntervalType

                    Case enNdujaIntervalType.Demo

                        ' Or (not OrElse) evaluates both sides, which is harmless here because
                        ' they are plain property reads.
                        If DemoStartDate = Date.MinValue Or DemoEndDate = Date.MinValue Then Return TimeSpan.Zero

                        If DemoStartDate > dtUTCNow Then Return TimeSpan.Zero

                        If dtUTCNow > DemoEndDate Then Return TimeSpan.Zero
                        If DemoStartDate > DemoEndDate Then Return TimeSpan.Zero

                        ' For example, a demo ending 23:59:59 UTC with now at 12:00:00 UTC of the
                        ' same day yields 11:59:59.
                        Return DemoEndDate - dtUTCNow

                    Case Else

                        Return TimeSpan.Zero

                End Select

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
                ' Nothing converts to the default TimeSpan, which is zero, so callers see an error
                ' as no time left.
                Return Nothing
            End Try
        End Get
    End Property

#End Region

#Region " Shared - File Paths "

    ''' <summary>
    ''' Set only by proInit, so it is empty before Init succeeds, and the file methods then work on
    ''' an empty path.
    ''' </summary>
    Friend Overridable ReadOnly Property LicenseFileName As String
        Get
            Return sLicenseFileName
        End Get
    End Property
    Dim sLicenseFileName As String = String.Empty

    Friend Overridable ReadOnly Property LicenseFolderPath As String
        Get
            Return sLicenseFolderPath
        End Get
    End Property
    Dim sLicenseFolderPath As String = String.Empty

    ''' <summary>
    ''' Not set by this class; a subclass must assign it through the protected setter before any
    ''' token file operation.
    ''' </summary>
    Public Overridable Property TokenFolderPath As String
        Get
            Return sTokenFolderPath
        End Get
        Protected Set(ByVal value As String)
            sTokenFolderPath = value
        End Set
    End Property
    Private sTokenFolderPath As String = String.Empty

    Public Overridable Property TokenFileName As String
        Get
            Return sTokenFileName
        End Get
        Protected Set(ByVal value As String)
            sTokenFileName = value
        End Set
    End Property
    Private sTokenFileName As String = String.Empty

#End Region

#Region " Shared - File Headers "

    Friend Overridable ReadOnly Property TokenHeader() As String
        Get
            Return String.Empty
        End Get
    End Property

#End Region

#Region " Shared - Product Key - Webservice - Access Token - Licensing "

    ''' <summary>
    ''' Default scope used by the one-argument GenerateWebServiceError.
    ''' </summary>
    Friend Overridable Property CurrentScope As enNdujaScope = enNdujaScope.None

#End Region

#Region " Shared - License - Information "

    ''' <summary>
    ''' Built on first access through proInitTable(), which creates an empty table named "nduja"
    ''' with no columns.
    ''' </summary>
    Private ReadOnly cLicenseTableRef As New Lazy(Of DataTable)(AddressOf proInitTable)

    Protected Overridable ReadOnly Property LicenseTable As DataTable
        Get
            Return cLicenseTableRef.Value
        End Get
    End Property
    ''' <summary>
    ''' Returns the first license row, or Nothing when the table is empty.
    ''' </summary>
    Public Overridable ReadOnly Property LicenseRow As DataRow
        Get
            Dim value As DataRow = Nothing

            Dim objTable As DataTable = LicenseTable

            If Not objTable Is Nothing AndAlso objTable.Rows.Count > 0 Then

                value = objTable.Rows(0)

            End If

            Return value
        End Get
    End Property

    Public MustOverride Function Activate(ByVal sJSON As String) As Boolean

    Public MustOverride Function UpdateLicense(ByVal sJSON As String, _
                                               ByRef sLicenseRenewedByKey As String) _
                                As enNdujaKeyStatus

    Public MustOverride Function ActivationCheck(ByVal dtProductBuildDateToCheck As Date) As enNdujaKeyStatus

    Public MustOverride Function ParseLicenseList(ByVal sJSON As String) As DataSet

    Public MustOverride Function InfoLicenseList(ByVal dsLicenses As DataSet) As Boolean

    Public MustOverride Function ParseUpdateList(ByVal sJSON As String) As DataSet

    Public MustOverride Function InfoUpdateList(ByVal dsUpdates As DataSet) As Boolean

#End Region

#Region " Shared - File Workspace "

    Private tableToken As DataTable = Nothing

    ''' <summary>
    ''' Created on first access with the token schema from proInitTable("token"), then kept for the
    ''' life of the instance.
    ''' </summary>
    Protected Overridable ReadOnly Property TokenTable As DataTable
        Get
            If tableToken Is Nothing Then

                tableToken = proInitTable("token")

            End If

            Return tableToken
        End Get
    End Property

#End Region

#Region " Functions "

    ''' <summary>
    ''' Maps the token file to the DPAPI machine header and the license file to the TripleDES
    ''' header; any other name asks for a header with an empty encryption code.
    ''' </summary>
    Protected Overridable ReadOnly Property FileHeader(ByVal sFileName As String) As String
        Get
            If sFileName = Me.TokenFileName Then Return Me.FileHeader(sFileName, ENCRYPTION_WINDOWS_LOCALMACHINE)
            If sFileName = Me.LicenseFileName Then Return Me.FileHeader(sFileName, ENCRYPTION_TRIPLEDES)
            Return Me.FileHeader(sFileName, String.Empty)
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string in the base class, so no header is written or expected unless a
    ''' subclass overrides it.
    ''' </summary>
    Protected Overridable ReadOnly Property FileHeader(ByVal sFileName As String, _
                                                       ByVal sFileEncryption As String) _
                                     As String
        Get
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Empty in the base class; when an override returns text, it is appended on write and stripped
    ''' on read.
    ''' </summary>
    Protected Overridable ReadOnly Property FileFooter(ByVal sFileName As String) As String
        Get
            Return String.Empty
        End Get
    End Property

    Dim desTripleDesEngine As clTripleDES = Nothing

    ''' <summary>
    ''' Created once from the key and IV for the current NdujaVersion; a later change to the version
    ''' does not rebuild it.
    ''' </summary>
    Protected ReadOnly Property TripleDesEngine As clTripleDES
        Get
            If desTripleDesEngine Is Nothing Then desTripleDesEngine = New clTripleDES(Me.proGetKey, Me.proGetIV)
            Return desTripleDesEngine
        End Get
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' The base class reports success only when no token permission is owned, meaning there is
    ''' nothing to parse.
    ''' </summary>
    Public Overridable Function ParseTokens(ByVal sJSON As String) As Boolean
        Return String.IsNullOrEmpty(NdujaOwnedPermission)
    End Function

    ''' <summary>
    ''' Relies on ProductBuildDate, which is MinValue until Init has run.
    ''' </summary>
    Public Overridable Function ActivationCheck() As enNdujaKeyStatus
        Return Me.ActivationCheck(Me.ProductBuildDate)
    End Function

    ''' <summary>
    ''' Accepts the two encrypted JSON forms: a default key carrying DemoAvailableDays, which starts
    ''' the demo today, or the absolute start and end timestamps written by
    ''' EncodeDemoStartTimeStamp; it returns True once either form sets the dates.
    ''' </summary>
    Public Overridable Function DecodeDemoStartTimeStamp(ByVal sInput As String) As Boolean
        Dim boResult As Boolean = False

        Try

            If Not String.IsNullOrEmpty(sInput) Then

                Dim sJSON As String = Me.TripleDesEngine.Decrypt(sInput)
                Dim objObject As Object = JSON.Instance.Parse(sJSON)

                If Not objObject Is Nothing AndAlso TypeOf objObject Is Dictionary(Of String, Object) Then

                    Dim objJSONObjects As Dictionary(Of String, Object) = objObject
                    ' Starting value for the lookup; if DemoAvailableDays is absent, the Else
                    ' branch is taken instead.
                    Dim iDays As Integer = 30

                    If objJSONObjects.TryGetValue("DemoAvailableDays", iDays) Then

                        Dim dtUTCNow As Date = Now.ToUniversalTime

                        ' A zero or negative day count falls back to 30 days.
                        If iDays <= 0 Then iDays = 30

                        ' The minus one second ends the window at 23:59:59 of the last day: 30
                        ' days gives 2,591,999 seconds, ending just before midnight UTC 30 days
                        ' after today's start.
                        Dim iDuration As Integer = (iDays * 86400) - 1

                        ' Starts at midnight UTC of the current UTC day, not at the current time.
                        Me.DemoStartDate = New Date(dtUTCNow.Year, dtUTCNow.Month, dtUTCNow.Day, 0, 0, 0, DateTimeKind.Utc)
                        Me.DemoEndDate = Me.DemoStartDate.AddSeconds(iDuration)

                        boResult = True

                    Else
                        ' A missing key leaves its timestamp at 0, which is still converted and
                        ' stored, so the method returns True even when both dates are absent.
                        Dim lngDemoStartDate As Long = 0
                        Dim lngDemoEndDate As Long = 0

                        If Not objJSONObjects.TryGetValue("DemoStartDate", lngDemoStartDate) Then lngDemoStartDate = 0
                        If Not objJSONObjects.TryGetValue("DemoEndDate", lngDemoEndDate) Then lngDemoEndDate = 0

                        Me.DemoStartDate = Jallavik.Framework.Core.Time.TimeUtils.FromUTCUnixTimeStampToUTCDateTime(lngDemoStartDate)
                        Me.DemoEndDate = Jallavik.Framework.Core.Time.TimeUtils.FromUTCUnixTimeStampToUTCDateTime(lngDemoEndDate)

                        boResult = True
                    End If

                End If

            End If

        Catch ex As Exception
            boResult = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return boResult
    End Function

    ''' <summary>
    ''' Encodes the current demo window, which gives the absolute form that
    ''' DecodeDemoStartTimeStamp's second branch reads back.
    ''' </summary>
    Public Overridable Function EncodeDemoStartTimeStamp() As String
        Return Me.EncodeDemoStartTimeStamp(Me.DemoStartDate, Me.DemoEndDate)
    End Function

    Public Overridable Function EncodeDemoStartTimeStamp(ByVal dtStart As Date, _
                                                         ByVal dtEnd As Date) _
                                      As String

        Dim sEncodedTimeStamp As String = String.Empty

        Try

            ' An unset start date gives an empty string; the end date is not checked, so a
            ' MinValue end is still encoded.
            If dtStart <> Date.MinValue Then

                Dim lngDemoStartDate As Long = Jallavik.Framework.Core.Time.TimeUtils.FromDateTimeToUTCUnixTimeStamp(dtStart)
                Dim lngDemoEndDate As Long = Jallavik.Framework.Core.Time.TimeUtils.FromDateTimeToUTCUnixTimeStamp(dtEnd)

                Dim objJSONObjects As New Dictionary(Of String, Object)(2)

                objJSONObjects.Add("DemoStartDate", lngDemoStartDate)
                objJSONObjects.Add("DemoEndDate", lngDemoEndDate)

                Dim sJSON As String = JSON.Instance.ToJSON(objJSONObjects)

                sEncodedTimeStamp = Me.TripleDesEngine.Encrypt(sJSON)

            End If

        Catch ex As Exception
            sEncodedTimeStamp = String.Empty
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return sEncodedTimeStamp

    End Function

    Public Overridable Function EncodeDemoDefaultKey() As String
        Return Me.EncodeDemoDefaultKey(30)
    End Function
    ''' <summary>
    ''' Builds the relative form, the encrypted {"DemoAvailableDays": n}; zero or negative days
    ''' become 30, and failures return an empty string.
    ''' </summary>
    Public Overridable Function EncodeDemoDefaultKey(ByVal iDays As Integer) As String

        Dim sEncodedDemoDefaultKey As String = String.Empty

        Try

            If iDays <= 0 Then iDays = 30

            Dim objJSONObjects As New Dictionary(Of String, Object) From {{"DemoAvailableDays", iDays}}
            Dim sJSON As String = JSON.Instance.ToJSON(objJSONObjects)

            sEncodedDemoDefaultKey = Me.TripleDesEngine.Encrypt(sJSON)
        Catch ex As Exception
            sEncodedDemoDefaultKey = String.Empty
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return sEncodedDemoDefaultKey

    End Function

    ''' <summary>
    ''' Checks that both storage folders can be created, written and read back, by round-tripping a
    ''' random GUID through a test.txt file in each; any failure or exception raises application
    ''' event 88116 with the reason.
    ''' </summary>
    Public Overridable Function TestFiles() As Boolean

        Dim boResult As Boolean = False

        ' Fallback text for the event message when the check fails without an exception.
        Dim sException As String = BaseApp.GetString("<errore sconosciuto>")

        Try

            Dim sTestContent As String = Guid.NewGuid.ToString

            Dim boOK As Boolean = True

            ' With boThrow set, folder errors escape to the Catch here instead of being logged and
            ' hidden inside proCreateFolder.
            proCreateFolders(boThrow:=True)

            If Not String.IsNullOrEmpty(Me.NdujaOwnedPermission) Then

                ' test.txt matches neither the token nor the license file name, so it gets the
                ' non-token encoding choice, TripleDES in the base class.
                Dim sTokenFileName As String = Path.Combine(Me.TokenFolderPath, "test.txt")

                If Me.proSetFileContent(sTestContent, sTokenFileName, boThrow:=True) Then

                    Dim sEncryptedContent As String = Me.proGetFileContent(sTokenFileName, boThrow:=True)

                    boOK = (sTestContent = sEncryptedContent)

                End If

            End If

            ' The license check runs only when the token check passed or was skipped.
            If boOK Then

                Dim sLicenseFileName As String = Path.Combine(Me.LicenseFolderPath, "test.txt")
                Dim objEngine As clTripleDES = Me.TripleDesEngine

                If Me.proSetFileContent(sTestContent, sLicenseFileName, boThrow:=True) Then

                    Dim sEncryptedContent As String = Me.proGetFileContent(sLicenseFileName, boThrow:=True)

                    boResult = (sTestContent = sEncryptedContent)

                End If

            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            sException = ex.Message
            boResult = False
        Finally

            ' Runs on every path, including exceptions, so any failed check or error produces one
            ' event.
            If Not boResult Then

                BaseApp.Current.EventMan.Generate( _
                    88116, _
                    BaseApp.GetStringFormat("Non è possibile salvare le informazioni di licenza. Maggiori dettagli: {0}", sException))

            End If

        End Try

        Return boResult

    End Function

    ''' <summary>
    ''' Writes the token table (only when a permission is owned) and then the license table, each as
    ''' XML through proSetFileContent; the license is written only if the token write succeeded, and
    ''' the result reflects the license write.
    ''' </summary>
    Public Overridable Function SaveFiles() As Boolean

        Dim boResult As Boolean = False

        Try

            Dim boOK As Boolean = True

            If Not String.IsNullOrEmpty(Me.NdujaOwnedPermission) Then

                Dim sTokenContent As String = String.Empty
                Dim objTokenTable As DataTable = TokenTable

                Using objTokenTableWriter As StringWriter = New StringWriter

                    ' WriteXml is called without a schema, so reloading depends on LoadFiles
                    ' reading into tables that already have their columns.
                    objTokenTable.WriteXml(objTokenTableWriter)
                    sTokenContent = objTokenTableWriter.ToString
                    objTokenTableWriter.Close()

                End Using

                ' The return value is ignored; if the folder is still missing, proSetFileContent
                ' fails and returns False.
                Me.proCreateFolder(Me.TokenFolderPath)

                boOK = Me.proSetFileContent(sTokenContent, Me.TokenFileName)

            End If

            If boOK Then

                Dim sLicenseContent As String = String.Empty
                Dim objLicenseTable As DataTable = LicenseTable

                Using objLicenseTableWriter As StringWriter = New StringWriter

                    objLicenseTable.WriteXml(objLicenseTableWriter)
                    sLicenseContent = objLicenseTableWriter.ToString
                    objLicenseTableWriter.Close()

                End Using

                Me.proCreateFolder(Me.LicenseFolderPath)

                boResult = Me.proSetFileContent(sLicenseContent, Me.LicenseFileName)

            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            boResult = False
        End Try

        Return boResult

    End Function

    ''' <summary>
    ''' Returns True only when the license file existed and was deleted; the token file's presence
    ''' and deletion do not affect the result.
    ''' </summary>
    Public Overridable Function DeleteFiles() As Boolean
        Dim boResult As Boolean = False

        Try

            If Not String.IsNullOrEmpty(Me.NdujaOwnedPermission) AndAlso File.Exists(Me.TokenFileName) Then

                File.Delete(Me.TokenFileName)

            End If

            If File.Exists(Me.LicenseFileName) Then

                File.Delete(Me.LicenseFileName)

                boResult = True

            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            boResult = False
        End Try

        Return boResult
    End Function

    ''' <summary>
    ''' Replaces both tables' rows with the contents of their files; the result is True when at
    ''' least one file had content and no exception occurred.
    ''' </summary>
    Public Overridable Function LoadFiles() As Boolean
        Dim boResult As Boolean = False

        Try

            Dim boOK As Boolean = True

            If Not String.IsNullOrEmpty(Me.NdujaOwnedPermission) Then

                Dim sTokenContent As String = Me.proGetFileContent(Me.TokenFileName)
                Dim objTokenTable As DataTable = TokenTable

                ' Rows are cleared even when the file is missing or unreadable, because
                ' proGetFileContent returns an empty string in those cases.
                objTokenTable.Rows.Clear()

                If Not String.IsNullOrEmpty(sTokenContent) Then

                    Using objTokenTableReader As StringReader = New StringReader(sTokenContent)

                        ' ReadXml fills the existing table, so it needs the columns created by
                        ' proInitTable.
                        objTokenTable.ReadXml(objTokenTableReader)
                        objTokenTableReader.Close()

                    End Using

                    boResult = True

                End If

            End If

            If boOK Then
                Dim sLicenseContent As String = Me.proGetFileContent(Me.LicenseFileName)
                Dim objLicenseTable As DataTable = LicenseTable

                objLicenseTable.Rows.Clear()

                If Not String.IsNullOrEmpty(sLicenseContent) Then

                    Using objLicenseTableReader As StringReader = New StringReader(sLicenseContent)

                        objLicenseTable.ReadXml(objLicenseTableReader)
                        objLicenseTableReader.Close()

                    End Using

                    boResult = True

                End If
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            boResult = False
        End Try

        Return boResult

    End Function

    ''' <summary>
    ''' Uses CurrentScope as the default scope.
    ''' </summary>
    Public Overridable Function GenerateWebServiceError(ByVal sJSON As String) As Integer
        Return Me.GenerateWebServiceError(sJSON, Me.CurrentScope)
    End Function

    Public MustOverride Function GenerateWebServiceError(ByVal sJSON As String, _
                                                         ByVal byScope As enNdujaScope) _
                                    As Integer

    Public MustOverride ReadOnly Property WebServiceErrorMessage(ByVal sJSON As String) As String
    Public MustOverride ReadOnly Property WebServiceErrorCode(ByVal sJSON As String) As Integer

#End Region

#Region " Protected Functions "

    Protected Overridable Function proCreateFolders() As Boolean
        Return Me.proCreateFolders(boThrow:=False)
    End Function
    ''' <summary>
    ''' Creates the license folder and, only if that succeeded and a permission is owned, the token
    ''' folder.
    ''' </summary>
    Protected Overridable Function proCreateFolders(ByVal boThrow As Boolean) As Boolean

        Dim boResult As Boolean = Me.proCreateFolder(Me.LicenseFolderPath, boThrow)

        If boResult AndAlso Not String.IsNullOrEmpty(Me.NdujaOwnedPermission) Then

            boResult = Me.proCreateFolder(Me.TokenFolderPath, boThrow)

        End If

        Return boResult

    End Function

    Protected Overridable Function proCreateFolder(ByVal sFullPath As String) As Boolean
        Return Me.proCreateFolder(sFullPath, False)
    End Function
    ''' <summary>
    ''' Returns True when the folder exists or was created; a new folder also gets a full-control
    ''' Allow rule for the Everyone SID that applies to the files and subfolders inside it.
    ''' </summary>
    Protected Overridable Function proCreateFolder(ByVal sFullPath As String, _
                                                   ByVal boThrow As Boolean) _
                                    As Boolean

        Dim boResult As Boolean = False

        'Permette di scrivere sempre sui file nonostante problemi di riscrittura dello stesso su aggiornamenti applicativi.

        Try

            If Not Directory.Exists(sFullPath) Then

                Directory.CreateDirectory(sFullPath)

                boResult = True

                ' WorldSid is the well-known Everyone group.
                Dim objWorldSID As New SecurityIdentifier(WellKnownSidType.WorldSid, Nothing)
                Dim objDirectoryInfo As New System.IO.DirectoryInfo(sFullPath)
                Dim objDirectorySecurity As DirectorySecurity = objDirectoryInfo.GetAccessControl

                ' InheritOnly together with ContainerInherit and ObjectInherit makes the rule
                ' apply to children, not to the folder itself.
                objDirectorySecurity.AddAccessRule(New FileSystemAccessRule(objWorldSID, FileSystemRights.FullControl, InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, PropagationFlags.InheritOnly, AccessControlType.Allow))

                objDirectoryInfo.SetAccessControl(objDirectorySecurity)

            Else : boResult = True

            End If

        Catch ex As Exception When Not boThrow

            ' This filter catches only when boThrow is False; with boThrow True the exception
            ' propagates unchanged.
            BaseApp.Current.GlobalLogger.Append(ex)

            boResult = False

        End Try

        Return boResult

    End Function

    Protected Overridable Function proGetFileContent(ByVal sFileName As String) As String
        sFileName = Me.proGetFileContent(sFileName, boThrow:=False)
        Return sFileName
    End Function
    ''' <summary>
    ''' Returns the decoded file text, or an empty string when the file is missing or empty, or when
    ''' decoding fails and boThrow is False.
    ''' </summary>
    Protected Overridable Function proGetFileContent(ByVal sFileName As String, _
                                                     ByVal boThrow As Boolean) _
                                    As String

        Dim sResult As String = String.Empty

        Try

            If File.Exists(sFileName) Then

                Dim sContent As String = String.Empty

                Using objFileStream As StreamReader = New StreamReader(sFileName)

                    sContent = objFileStream.ReadToEnd
                    objFileStream.Close()

                End Using

                If Not String.IsNullOrEmpty(sContent) Then

                    ' Default guess from the name: the token file uses DPAPI machine scope, and
                    ' every other file uses TripleDES; a recognised header below can override it.
                    Dim sFileEncryption As String = If(sFileName = Me.TokenFileName, ENCRYPTION_WINDOWS_LOCALMACHINE, ENCRYPTION_TRIPLEDES)
                    Dim sFileFooter As String = Me.FileFooter(sFileName)

                    ' Headers are checked only when the name-level header is non-empty, so with
                    ' the base class's empty headers the name-based default always decides.
                    If Not String.IsNullOrEmpty(Me.FileHeader(sFileName)) Then

                        Select Case True

                            Case sContent.StartsWith(Me.FileHeader(sFileName, ENCRYPTION_WINDOWS_LOCALMACHINE))

                                sFileEncryption = ENCRYPTION_WINDOWS_LOCALMACHINE
                                sContent = sContent.Replace(Me.FileHeader(sFileName, ENCRYPTION_WINDOWS_LOCALMACHINE), String.Empty)

                            Case sContent.StartsWith(Me.FileHeader(sFileName, ENCRYPTION_WINDOWS_CURRENTUSER))

                                sFileEncryption = ENCRYPTION_WINDOWS_CURRENTUSER
                                sContent = sContent.Replace(Me.FileHeader(sFileName, ENCRYPTION_WINDOWS_CURRENTUSER), String.Empty)

                            Case sContent.StartsWith(Me.FileHeader(sFileName, ENCRYPTION_BASE64))

                                sFileEncryption = ENCRYPTION_BASE64
                                sContent = sContent.Replace(Me.FileHeader(sFileName, ENCRYPTION_BASE64), String.Empty)

                            Case sContent.StartsWith(Me.FileHeader(sFileName, ENCRYPTION_TRIPLEDES))

                                sFileEncryption = ENCRYPTION_TRIPLEDES
                                sContent = sContent.Replace(Me.FileHeader(sFileName, ENCRYPTION_TRIPLEDES), String.Empty)

                        End Select

                    End If

                    ' The footer is removed only when the content ends with it.
                    If Not String.IsNullOrEmpty(sFileFooter) Then

                        If sContent.EndsWith(sFileFooter) Then

                            sContent = sContent.Replace(sFileFooter, String.Empty)

                        End If

                    End If

                    ' Must mirror the encoding choice in proSetFileContent, or files written by
                    ' one will not decode in the other.
                    Select Case sFileEncryption
                        Case ENCRYPTION_WINDOWS_LOCALMACHINE

                            ' Base64 decoding ignores the line breaks that the writer inserted
                            ' with InsertLineBreaks.
                            Dim bytCipherData() As Byte = Convert.FromBase64String(sContent)
                            ' proGetIV's bytes serve as DPAPI optional entropy, so the same
                            ' version's IV is needed to unprotect.
                            Dim bytPlainData() As Byte = ProtectedData.Unprotect(bytCipherData, Me.proGetIV, DataProtectionScope.LocalMachine)

                            sResult = Encoding.UTF8.GetString(bytPlainData)

                        Case ENCRYPTION_WINDOWS_CURRENTUSER

                            Dim bytCipherData() As Byte = Convert.FromBase64String(sContent)
                            Dim bytPlainData() As Byte = ProtectedData.Unprotect(bytCipherData, Me.proGetIV, DataProtectionScope.CurrentUser)

                            sResult = Encoding.UTF8.GetString(bytPlainData)

                        Case ENCRYPTION_BASE64

                            Dim bytPlainData() As Byte = Convert.FromBase64String(sContent)

                            sResult = Encoding.UTF8.GetString(bytPlainData)

                        Case Else

                            sResult = Me.TripleDesEngine.Decrypt(sContent)

                    End Select

                End If

            End If

        Catch ex As Exception When Not boThrow
            BaseApp.Current.GlobalLogger.Append(ex)
            sResult = String.Empty
        End Try

        Return sResult

    End Function

    Protected Overridable Function proSetFileContent(ByVal sInput As String, _
                                                     ByVal sFileName As String) _
                                    As Boolean
        Return Me.proSetFileContent(sInput, sFileName, boThrow:=False)
    End Function
    ''' <summary>
    ''' Encodes sInput with the method implied by the file's header (or its name when there is no
    ''' header) and writes header + ciphertext + footer, overwriting the file.
    ''' </summary>
    Protected Overridable Function proSetFileContent(ByVal sInput As String, _
                                                     ByVal sFileName As String, _
                                                     ByVal boThrow As Boolean) _
                                    As Boolean

        Dim boResult As Boolean = False

        Try

            Dim sEncrypted As String = String.Empty
            ' The header written to the file is also the one the Select below compares against
            ' each encoding's header to infer the method.
            Dim sFileHeader As String = Me.FileHeader(sFileName)
            Dim sFileEncryption As String = If(sFileName = Me.TokenFileName, ENCRYPTION_WINDOWS_LOCALMACHINE, ENCRYPTION_TRIPLEDES)

            If Not String.IsNullOrEmpty(sFileHeader) Then

                ' There is no TripleDES case, so a TripleDES header keeps the name-based default.
                Select Case sFileHeader

                    Case Me.FileHeader(sFileName, ENCRYPTION_WINDOWS_LOCALMACHINE)

                        sFileEncryption = ENCRYPTION_WINDOWS_LOCALMACHINE

                    Case Me.FileHeader(sFileName, ENCRYPTION_WINDOWS_CURRENTUSER)

                        sFileEncryption = ENCRYPTION_WINDOWS_CURRENTUSER

                    Case Me.FileHeader(sFileName, ENCRYPTION_BASE64)

                        sFileEncryption = ENCRYPTION_BASE64

                End Select

            End If


            ' LocalMachine protection can be undone by any account on the same machine, while
            ' CurrentUser protection can be undone only by the same Windows user.
            Select Case sFileEncryption
                Case ENCRYPTION_WINDOWS_LOCALMACHINE

                    Dim bytPlainData() As Byte = Encoding.UTF8.GetBytes(sInput)
                    Dim bytCipherData() As Byte = ProtectedData.Protect(bytPlainData, Me.proGetIV, DataProtectionScope.LocalMachine)

                    sEncrypted = Convert.ToBase64String(bytCipherData, Base64FormattingOptions.InsertLineBreaks)

                Case ENCRYPTION_WINDOWS_CURRENTUSER

                    Dim bytPlainData() As Byte = Encoding.UTF8.GetBytes(sInput)
                    Dim bytCipherData() As Byte = ProtectedData.Protect(bytPlainData, Me.proGetIV, DataProtectionScope.CurrentUser)

                    sEncrypted = Convert.ToBase64String(bytCipherData, Base64FormattingOptions.InsertLineBreaks)

                Case ENCRYPTION_BASE64

                    Dim bytPlainData() As Byte = Encoding.UTF8.GetBytes(sInput)

                    sEncrypted = Convert.ToBase64String(bytPlainData, Base64FormattingOptions.InsertLineBreaks)

                Case Else

                    sEncrypted = Me.TripleDesEngine.Encrypt(sInput)

            End Select

            ' When the encryption yields an empty string, nothing is written and any existing file
            ' is left as it was.
            If Not String.IsNullOrEmpty(sEncrypted) Then

                Dim sFileFooter As String = Me.FileFooter(sFileName)

                Using objFileStream As StreamWriter = New StreamWriter(sFileName, False)

                    If Not String.IsNullOrEmpty(sFileHeader) Then

                        objFileStream.Write(sFileHeader)

                    End If

                    objFileStream.Write(sEncrypted)

                    If Not String.IsNullOrEmpty(sFileFooter) Then

                        objFileStream.Write(sFileFooter)

                    End If

                    objFileStream.Close()

                End Using

            End If

            ' Reached for both a write and a skipped write, so True does not by itself mean the
            ' file changed.
            boResult = True

        Catch ex As Exception When Not boThrow
            BaseApp.Current.GlobalLogger.Append(ex)
            boResult = False
        End Try

        Return boResult

    End Function

    Protected Function proGetKey() As Byte()
        Return Me.proGetKey(Me.NdujaVersion)
    End Function
    ''' <summary>
    ''' Picks a Base64-encoded TripleDES key by version string; "1.5.0" and "Wasabi 1.5.0" share one
    ''' key, and every other version, including unknown ones, uses the other.
    ''' </summary>
    Protected Overridable Function proGetKey(ByVal sVersion As String) As Byte()

        Dim sKey As String

        Select Case sVersion
            Case "1.5.0"
                sKey = "<TRIPLEDES_KEY_A_BASE64>"
            Case "Wasabi 1.0.0"
                sKey = "<TRIPLEDES_KEY_B_BASE64>"
            Case "Wasabi 1.5.0"
                sKey = "<TRIPLEDES_KEY_A_BASE64>"
            Case Else
                sKey = "<TRIPLEDES_KEY_B_BASE64>"
        End Select

        Return Convert.FromBase64String(sKey)

    End Function

    Protected Function proGetIV() As Byte()
        Return Me.proGetIV(Me.NdujaVersion)
    End Function
    ''' <summary>
    ''' Returns an 8-byte array selected by version; it is used both as the TripleDES IV and as the
    ''' DPAPI entropy.
    ''' </summary>
    Protected Overridable Function proGetIV(ByVal sVersion As String) As Byte()

        Dim bytIV() As Byte

        Select Case sVersion
            Case "1.5.0"
                bytIV = New Byte() {0, 0, 0, 0, 0, 0, 0, 0}
            Case "Wasabi 1.0.0"
                bytIV = New Byte() {0, 0, 0, 0, 0, 0, 0, 0}
            Case "Wasabi 1.5.0"
                bytIV = New Byte() {0, 0, 0, 0, 0, 0, 0, 0}
            Case Else
                bytIV = New Byte() {0, 0, 0, 0, 0, 0, 0, 0}
        End Select

        Return bytIV

    End Function

    ''' <summary>
    ''' Reads the link timestamp from the file's PE header and returns MinValue if the file cannot
    ''' be read or parsed.
    ''' </summary>
    Protected Overridable Function proGetBuildDate(ByVal sFileName As String) As Date

        Dim dtResult As Date = Date.MinValue
        Dim bytBuffer(2047) As Byte

        Try

            Dim iPEHeaderAbsolutePosition As Int32

            Using objFileStream As FileStream = New FileStream(sFileName, FileMode.Open, FileAccess.Read)

                objFileStream.Read(bytBuffer, 0, 2048)
                objFileStream.Close()

            End Using

            ' Offset 0x3C of the DOS header holds the position of the PE signature.
            iPEHeaderAbsolutePosition = BitConverter.ToInt32(bytBuffer, &H3C)

            ' The COFF TimeDateStamp sits 8 bytes after the signature (4-byte signature, 2-byte
            ' machine, 2-byte section count); a position beyond the 2048-byte buffer throws and
            ' yields MinValue.
            dtResult = Jallavik.Framework.Core.Time.TimeUtils.FromUTCUnixTimeStampToUTCDateTime(BitConverter.ToInt32(bytBuffer, iPEHeaderAbsolutePosition + 8))

        Catch ex As Exception
            dtResult = Date.MinValue
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return dtResult

    End Function

    Protected Overridable Function proGetProductCode(ByVal sProductCodeFinale As String) As String

        Dim value As String = BaseApp.Current.ProductInternalCode.Substring(0, 1).ToUpperInvariant

        Dim sMajorVersion As String = My.Application.Info.Version.Major.ToString("00")
        Dim sMinorVersion As String = My.Application.Info.Version.Minor.ToString("00")
        Dim sBuildVersion As String = My.Application.Info.Version.Build.ToString("00")
        Dim sRevisionVersion As String = My.Application.Info.Version.Revision.ToString("00")

        ' C when the revision ends in 0, otherwise P; taken before trimming, which keeps the last
        ' digit anyway.
        Dim sReleaseLetter As String = If(sRevisionVersion.EndsWith("0"), "C", "P")

        ' A leading C is reported as M.
        If value = "C" Then value = "M"

        ' Values of three or more digits keep only their last two, so 123 becomes 23.
        If sMajorVersion.Length > 2 Then sMajorVersion = sMajorVersion.Substring(sMajorVersion.Length - 2)
        If sMinorVersion.Length > 2 Then sMinorVersion = sMinorVersion.Substring(sMinorVersion.Length - 2)
        If sBuildVersion.Length > 2 Then sBuildVersion = sBuildVersion.Substring(sBuildVersion.Length - 2)
        If sRevisionVersion.Length > 2 Then sRevisionVersion = sRevisionVersion.Substring(sRevisionVersion.Length - 2)

        Return value + sMajorVersion + sMinorVersion + sBuildVersion + sRevisionVersion + sReleaseLetter + sProductCodeFinale

    End Function

    ''' <summary>
    ''' Maps each hex character of the key through sDigits, upper-casing first, keeps hyphens as
    ''' they are, and turns any other character into "?".
    ''' </summary>
    Protected Overridable Function proGetLicenseKeySecret(ByVal sLicenseKey As String) As String

        Dim sResult As String = String.Empty
        Dim iDigitPosition As Integer = 0

        For idx As Integer = 0 To sLicenseKey.Length - 1

            Dim sLetter As String = sLicenseKey.Substring(idx, 1).ToUpper
            Dim sDigit As String = String.Empty

            Select Case sLetter

                Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"

                    ' Only hex characters advance the column, so hyphens and invalid characters do
                    ' not shift the lookup; a key with more than 32 hex characters throws
                    ' IndexOutOfRangeException, which is not caught here.
                    sDigit = Me.sDigits(CInt(sLetter), iDigitPosition)
                    iDigitPosition += 1

                Case "A"

                    sDigit = Me.sDigits(10, iDigitPosition)
                    iDigitPosition += 1

                Case "B"

                    sDigit = Me.sDigits(11, iDigitPosition)
                    iDigitPosition += 1

                Case "C"

                    sDigit = Me.sDigits(12, iDigitPosition)
                    iDigitPosition += 1

                Case "D"

                    sDigit = Me.sDigits(13, iDigitPosition)
                    iDigitPosition += 1

                Case "E"

                    sDigit = Me.sDigits(14, iDigitPosition)
                    iDigitPosition += 1

                Case "F"

                    sDigit = Me.sDigits(15, iDigitPosition)
                    iDigitPosition += 1

                Case "-"

                    sDigit = sLetter

                Case Else

                    sDigit = "?"

            End Select

            sResult += sDigit

        Next

        Return sResult

    End Function

#End Region

#Region " Overridable Methods "

    ''' <summary>
    ''' Becomes True only after a successful proInit; a False result leaves it unset, so the next
    ''' Init call tries again.
    ''' </summary>
    Private boInit As Boolean = False
    Public Function Init() As Boolean
        Return Me.Init(String.Empty)
    End Function
    ''' <summary>
    ''' Runs proInit at most once successfully; later calls return the cached True without touching
    ''' the paths, even with a different suffix.
    ''' </summary>
    Public Function Init(ByVal sProductCodeFinale As String) As Boolean
        If Not boInit Then
            boInit = Me.proInit(sProductCodeFinale)
        End If
        Return boInit
    End Function
    ''' <summary>
    ''' Sets the license folder and file name, the product code and the build date; the token paths
    ''' are left to subclasses.
    ''' </summary>
    Protected Overridable Function proInit(ByVal sProductCodeFinale As String) As Boolean
        Dim boResult As Boolean = True

        ' The folder is nested under the all-users application data folder by vendor, the Nduja
        ' segment, NdujaVersion and the product internal code, so each version and product has its
        ' own license file.
        sLicenseFolderPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Jallavik s.r.l",
                                   "Nduja",
                                   Me.NdujaVersion,
                                   BaseApp.Current.ProductInternalCode)
        sLicenseFileName = Path.Combine(Me.sLicenseFolderPath, "AllUsers.nduja")
        sProductCode = proGetProductCode(sProductCodeFinale)
        ' Uses the running executable's path, so the build date is that of the host program.
        dtProductBuildDate = proGetBuildDate(System.Windows.Forms.Application.ExecutablePath)
        Return boResult
    End Function

    Protected Overridable Function proInitTable() As DataTable
        Return Me.proInitTable("nduja")
    End Function
    ''' <summary>
    ''' Any name other than "token" gives an empty table with no columns.
    ''' </summary>
    Protected Overridable Function proInitTable(ByVal sTableName As String) As DataTable

        Dim objTable As New DataTable(sTableName)

        If sTableName = "token" Then
            Dim objPrimaryKeys(2) As DataColumn

            'user id
            objPrimaryKeys(0) = New DataColumn("user_id", GetType(Integer)) With {.AllowDBNull = False}

            'permission
            objPrimaryKeys(1) = New DataColumn("permission", GetType(String)) With {.AllowDBNull = False}

            'cipher data
            objPrimaryKeys(2) = New DataColumn("token", GetType(String)) With {.AllowDBNull = False}

            objTable.Columns.AddRange(objPrimaryKeys)

            'username
            objTable.Columns.Add("username", GetType(String)).AllowDBNull = False

            'creation date
            objTable.Columns.Add("created_at", GetType(Date)).AllowDBNull = False

            ' The key is the triple (user_id, permission, token), so the same token for the same
            ' user and permission cannot be added twice; username and created_at are required but
            ' not part of the key.
            objTable.PrimaryKey = objPrimaryKeys
        End If
        Return objTable

    End Function

#End Region

End Class
End Namespace
