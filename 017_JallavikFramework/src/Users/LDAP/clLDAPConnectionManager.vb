' Keeps a set of LDAP connection profiles in an in-memory DataSet, lets one of them be the current
' profile, and returns that profile's settings with defaults filled in. The DataSet is built on
' first use of ProfileDataset, and each Current* property finds the row by its CI key on every
' read, so edits made straight to the table show up at once. Profiles are saved as XML of the
' Profiles table encrypted by clTripleDES with a caller-supplied GUID. LoadProfiles reverses this
' and then calls priSetActiveProfile to choose the current profile. The isModi and isTested flags
' track unsaved changes and whether the profiles still need testing.
Imports Jallavik.Framework.Core

Namespace Jallavik.Framework.Users.LDAP
    Public Class clLDAPConnectionManager

#Region "Costanti"
        ''' <summary>
        ''' Table names are used for every lookup through Tables(...). The dataset name is used only
        ''' when the DataSet is created.
        ''' </summary>
        Public Const CONFIG_DATASET_NAME As String = "LDAPConnectionManager"
        Public Const PROFILES_DATATABLE_NAME As String = "Profiles"
        Public Const AUTHMODES_DATATABLE_NAME As String = "AuthModes"
#End Region '#### Costanti ####

#Region "Variabili"
        ''' <summary>
        ''' CI of the current profile. Empty means no profile is current, and then every Current*
        ''' property and the default property return their fallback value.
        ''' </summary>
        Private sCurrentProfileCI As String = String.Empty
        ''' <summary>
        ''' Stays Nothing until ProfileDataset is first read, so ProfilesCount and Clear can check
        ''' it without building the tables.
        ''' </summary>
        Private dsProfileDataset As DataSet = Nothing
        ''' <summary>
        ''' Set True by add, activate, deactivate and Clear. Set False only after a successful load
        ''' of non-empty data or a save with at least one profile.
        ''' </summary>
        Private flModi As Boolean = False
        ''' <summary>
        ''' Set True by load, save and Clear, and set False by AddEmptyProfile and by setting isModi
        ''' to True. ActivateProfile and DeactivateProfile write flModi directly, so they leave this
        ''' flag unchanged.
        ''' </summary>
        Private flTested As Boolean = True
#End Region '#### Variabili ####

#Region "Proprietà"
        Public ReadOnly Property ProfilesCount() As Integer
            Get
                ' Reads the field rather than the property, so asking for the count does not force
                ' the DataSet to be created.
                If (dsProfileDataset Is Nothing) Then
                    Return 0
                Else
                    Return Me.ProfileDataset.Tables(PROFILES_DATATABLE_NAME).Rows.Count
                End If
            End Get
        End Property

        Public ReadOnly Property CurrentProfileCI() As String
            Get
                Return sCurrentProfileCI
            End Get
        End Property

        Public ReadOnly Property ProfileDataset() As DataSet
            Get
                ' Lazy build: each later call returns the same DataSet with the same two tables.
                If (dsProfileDataset Is Nothing) Then
                    '1 - inizializzo il dataset
                    dsProfileDataset = New DataSet(CONFIG_DATASET_NAME)

                    '2 - inizializzo le tabelle
                    Dim dtProfili As DataTable = New DataTable(PROFILES_DATATABLE_NAME)
                    ' CI is the profile name and the primary key. Rows.Find works by name, a null
                    ' name is rejected, and adding a second row with an existing name throws a
                    ' ConstraintException.
                    Dim dColProfili_CI As DataColumn = dtProfili.Columns.Add("CI", GetType(String))
                    dtProfili.Columns.Add("flAttivo", GetType(Boolean))
                    dtProfili.Columns.Add("Host", GetType(String))
                    dtProfili.Columns.Add("Porta", GetType(Integer))
                    dtProfili.Columns.Add("BaseDN", GetType(String))
                    dtProfili.Columns.Add("Autenticazione", GetType(Integer))
                    dtProfili.Columns.Add("Nomeutente", GetType(String))
                    dtProfili.Columns.Add("Password", GetType(String))
                    ' One Boolean per accepted password encoding, read by the default property
                    ' isEncodingSupported.
                    dtProfili.Columns.Add("flPwdEmpty", GetType(Boolean))
                    dtProfili.Columns.Add("flPwdPlain", GetType(Boolean))
                    dtProfili.Columns.Add("flPwdCrypt", GetType(Boolean))
                    dtProfili.Columns.Add("flPwdMD5", GetType(Boolean))
                    dtProfili.Columns.Add("flPwdSHA1", GetType(Boolean))
                    dtProfili.Columns.Add("flPwdSMD5", GetType(Boolean))
                    dtProfili.Columns.Add("flPwdSSHA1", GetType(Boolean))
                    dtProfili.Columns.Add("dtCreazione", GetType(DateTime))
                    dtProfili.Columns.Add("UserField", GetType(String))
                    dtProfili.Columns.Add("PassField", GetType(String))
                    ' AddEmptyProfile never sets this column, so new profiles keep DBNull here and
                    ' isEncodingSupported("SASL") returns False for them.
                    dtProfili.Columns.Add("flPwdSASL", GetType(Boolean))
                    dColProfili_CI.AllowDBNull = False
                    dtProfili.PrimaryKey = New DataColumn() {dColProfili_CI}

                    ' Fixed list of authentication mode IDs with labels, filled here and not
                    ' changed anywhere else in the class.
                    Dim dtAuthModes As DataTable = New DataTable(AUTHMODES_DATATABLE_NAME)
                    Dim dColAuthModes_ID As DataColumn = dtAuthModes.Columns.Add("ID", GetType(Integer))
                    dtAuthModes.Columns.Add("CI", GetType(String)).AllowDBNull = False
                    dColAuthModes_ID.AllowDBNull = False
                    dtAuthModes.PrimaryKey = New DataColumn() {dColAuthModes_ID}

                    dtAuthModes.Rows.Add(New Object() {0, "Basic authentication"})
                    dtAuthModes.Rows.Add(New Object() {16, "Anonymous"})
                    dtAuthModes.Rows.Add(New Object() {256, "Domain authentication"})
                    dtAuthModes.Rows.Add(New Object() {512, "Bind"})

                    ' Only the Profiles table is ever written or read as XML. AuthModes is rebuilt
                    ' here each time the DataSet is created.
                    dsProfileDataset.Tables.AddRange(New DataTable() {dtProfili, dtAuthModes})
                End If

                Return dsProfileDataset
            End Get
        End Property

        Public ReadOnly Property CurrentHost() As String
            Get
                Dim sHost As String = String.Empty

                ' Same pattern in every Current* property: no current CI, no row for that CI, or a
                ' null column all fall back to the default in the local variable.
                If Not (sCurrentProfileCI = String.Empty) Then
                    Dim drProfile As DataRow = ProfileDataset.Tables(PROFILES_DATATABLE_NAME).Rows.Find(sCurrentProfileCI)
                    If Not (drProfile Is Nothing) Then
                        If Not (drProfile.IsNull("Host")) Then
                            sHost = drProfile("Host").ToString
                        End If

                    End If

                End If

                Return sHost
            End Get
        End Property

        Public ReadOnly Property CurrentPort() As Integer
            Get
                ' Stays 389, the usual LDAP port, unless the profile row has a non-null Porta.
                Dim nPort As Integer = 389

                If Not (sCurrentProfileCI = String.Empty) Then
                    Dim drProfile As DataRow = ProfileDataset.Tables(PROFILES_DATATABLE_NAME).Rows.Find(sCurrentProfileCI)
                    If Not (drProfile Is Nothing) Then
                        If Not (drProfile.IsNull("Porta")) Then
                            nPort = CInt(drProfile("Porta"))
                        End If
                    End If
                End If

                Return nPort
            End Get
        End Property

        Public ReadOnly Property CurrentBaseDN() As String
            Get
                Dim sBaseDN As String = String.Empty

                If Not (sCurrentProfileCI = String.Empty) Then
                    Dim drProfile As DataRow = ProfileDataset.Tables(PROFILES_DATATABLE_NAME).Rows.Find(sCurrentProfileCI)
                    If Not (drProfile Is Nothing) Then
                        If Not (drProfile.IsNull("BaseDN")) Then
                            sBaseDN = drProfile("BaseDN").ToString
                        End If
                    End If
                End If

                Return sBaseDN
            End Get
        End Property

        Public ReadOnly Property CurrentServerURL() As String
            Get
                Dim sServerURL As String = String.Empty

                If Not (sCurrentProfileCI = String.Empty) Then
                    Dim drProfile As DataRow = ProfileDataset.Tables(PROFILES_DATATABLE_NAME).Rows.Find(sCurrentProfileCI)
                    If Not (drProfile Is Nothing) Then
                        sServerURL = "LDAP://{0}:{1}"
                        Dim sHost As String = String.Empty
                        Dim nPort As Integer = 389
                        Dim sBaseDN As String = String.Empty

                        If Not (drProfile.IsNull("Host")) Then
                            sHost = drProfile("Host").ToString
                        End If
                        If Not (drProfile.IsNull("Porta")) Then
                            nPort = CInt(drProfile("Porta"))
                        End If
                        If Not (drProfile.IsNull("BaseDN")) Then
                            sBaseDN = drProfile("BaseDN").ToString
                        End If

                        ' Replaces the {0} and {1} placeholders set above with the host and the
                        ' port text.
                        sServerURL = String.Format(sServerURL, sHost, nPort.ToString)
                        If Not (sBaseDN = String.Empty) Then
                            sServerURL &= "/" & sBaseDN
                        End If

                    End If
                End If

                Return sServerURL
            End Get
        End Property

        Public ReadOnly Property CurrentServerUserName() As String
            Get
                Dim sUserName As String = String.Empty

                If Not (sCurrentProfileCI = String.Empty) Then
                    Dim drProfile As DataRow = ProfileDataset.Tables(PROFILES_DATATABLE_NAME).Rows.Find(sCurrentProfileCI)
                    If Not (drProfile Is Nothing) Then
                        If Not (drProfile.IsNull("Nomeutente")) Then
                            sUserName = drProfile("Nomeutente").ToString
                        End If
                    End If
                End If

                Return sUserName
            End Get
        End Property

        ''' <summary>
        ''' Returns the stored column value as it is; nothing here transforms it.
        ''' </summary>
        Public ReadOnly Property CurrentServerPassword() As String
            Get
                Dim sPassword As String = String.Empty
                If Not (sCurrentProfileCI = String.Empty) Then
                    Dim drProfile As DataRow = ProfileDataset.Tables(PROFILES_DATATABLE_NAME).Rows.Find(sCurrentProfileCI)
                    If Not (drProfile Is Nothing) Then
                        If Not (drProfile.IsNull("Password")) Then
                            sPassword = drProfile("Password").ToString
                        End If
                    End If
                End If

                Return sPassword
            End Get
        End Property

        Public ReadOnly Property CurrentServerAuthentication() As Integer
            Get
                ' Fallback 0 matches the ID labelled Basic authentication in AuthModes.
                Dim nAuthentication As Integer = 0
                If Not (sCurrentProfileCI = String.Empty) Then
                    Dim drProfile As DataRow = ProfileDataset.Tables(PROFILES_DATATABLE_NAME).Rows.Find(sCurrentProfileCI)
                    If Not (drProfile Is Nothing) Then
                        If Not (drProfile.IsNull("Autenticazione")) Then
                            nAuthentication = CInt(drProfile("Autenticazione"))
                        End If
                    End If
                End If

                Return nAuthentication
            End Get
        End Property

        Public ReadOnly Property CurrentServerUserField() As String
            Get
                ' "uid" is returned both when the column is null and when it holds an empty
                ' string.
                Dim sUserField As String = "uid"
                If Not (sCurrentProfileCI = String.Empty) Then
                    Dim drProfile As DataRow = ProfileDataset.Tables(PROFILES_DATATABLE_NAME).Rows.Find(sCurrentProfileCI)
                    If Not (drProfile Is Nothing) Then
                        If Not (drProfile.IsNull("UserField")) Then
                            ' The IsNull test above keeps CStr from ever receiving DBNull.
                            sUserField = If(String.IsNullOrEmpty(CStr(drProfile("UserField"))), sUserField, drProfile("UserField").ToString())
                        End If
                    End If
                End If

                Return sUserField
            End Get
        End Property

        Public ReadOnly Property CurrentServerPassField() As String
            Get
                ' Same double fallback as the user field: null or empty both give "userPassword".
                Dim sPassField As String = "userPassword"
                If Not (sCurrentProfileCI = String.Empty) Then
                    Dim drProfile As DataRow = ProfileDataset.Tables(PROFILES_DATATABLE_NAME).Rows.Find(sCurrentProfileCI)
                    If Not (drProfile Is Nothing) Then
                        If Not (drProfile.IsNull("PassField")) Then
                            sPassField = If(String.IsNullOrEmpty(CStr(drProfile("PassField"))), sPassField, drProfile("PassField").ToString())
                        End If
                    End If
                End If

                Return sPassField
            End Get
        End Property

        ''' <summary>
        ''' Default property, so an instance can be indexed as mgr("MD5"). It returns the stored
        ''' flag for the named encoding. It returns False when no profile is current, when the flag
        ''' is null, or when the name matches no case.
        ''' </summary>
        Default Public ReadOnly Property isEncodingSupported(ByVal sEncoding As String) As Boolean
            Get
                Dim flEncoding As Boolean = False

                If Not (sCurrentProfileCI = String.Empty) Then
                    Dim drProfile As DataRow = ProfileDataset.Tables(PROFILES_DATATABLE_NAME).Rows.Find(sCurrentProfileCI)
                    If Not (drProfile Is Nothing) Then
                        Select Case sEncoding
                            ' The literal text "NULL" selects the empty-password flag. This case
                            ' is different from the empty string below.
                            Case "NULL"
                                If Not drProfile.IsNull("flPwdEmpty") Then
                                    flEncoding = CBool(drProfile("flPwdEmpty"))
                                End If

                            ' The empty string selects the plain-text flag. Under VB string
                            ' comparison, Nothing equals String.Empty, so passing Nothing also
                            ' lands here.
                            Case String.Empty
                                If Not drProfile.IsNull("flPwdPlain") Then
                                    flEncoding = CBool(drProfile("flPwdPlain"))
                                End If

                            ' Both spellings map to the same flag.
                            Case "CRYPT", "CRYPTO"
                                If Not drProfile.IsNull("flPwdCrypt") Then
                                    flEncoding = CBool(drProfile("flPwdCrypt"))
                                End If

                            Case "MD5"
                                If Not drProfile.IsNull("flPwdMD5") Then
                                    flEncoding = CBool(drProfile("flPwdMD5"))
                                End If

                            Case "SHA1"
                                If Not drProfile.IsNull("flPwdSHA1") Then
                                    flEncoding = CBool(drProfile("flPwdSHA1"))
                                End If

                            Case "SMD5"
                                If Not drProfile.IsNull("flPwdSMD5") Then
                                    flEncoding = CBool(drProfile("flPwdSMD5"))
                                End If

                            Case "SSHA1"
                                If Not drProfile.IsNull("flPwdSSHA1") Then
                                    flEncoding = CBool(drProfile("flPwdSSHA1"))
                                End If

                            Case "SASL"
                                If Not drProfile.IsNull("flPwdSASL") Then
                                    flEncoding = CBool(drProfile("flPwdSASL"))
                                End If

                            Case Else
                                flEncoding = False

                        End Select

                    End If
                End If

                Return flEncoding
            End Get
        End Property

        ''' <summary>
        ''' Setting True also clears isTested. Setting False leaves isTested as it was.
        ''' </summary>
        Public Property isModi() As Boolean
            Get
                Return flModi
            End Get
            Set(ByVal bModi As Boolean)
                If Not (bModi = flModi) Then
                    flModi = bModi
                End If
                If (flModi) Then
                    flTested = False
                End If
            End Set
        End Property

        Public ReadOnly Property isTested() As Boolean
            Get
                Return flTested
            End Get
        End Property
#End Region '#### Proprietà ####

#Region "Metodi"
        Public Function AddEmptyProfile() As Boolean
            ' The default name is "LDAP n" with n = ProfilesCount + 1, so two existing profiles
            ' give "LDAP 3". If a row with that name already exists, the add fails and returns
            ' False.
            Return AddEmptyProfile("LDAP " & CStr(ProfilesCount + 1))
        End Function

        Public Function AddEmptyProfile(ByVal sProfileName As String) As Boolean
            Dim flAdded As Boolean = False
            Try
                Dim drProfile As DataRow = ProfileDataset.Tables(PROFILES_DATATABLE_NAME).NewRow
                drProfile("CI") = sProfileName
                ' The first profile added to an empty table becomes active and current at once.
                ' Later profiles start inactive.
                drProfile("flAttivo") = (Me.ProfilesCount = 0)
                If (drProfile("flAttivo") = True) Then
                    ' Set before the row is added. If Rows.Add then throws, the current CI names a
                    ' row that does not exist and the Current* properties return their defaults.
                    sCurrentProfileCI = sProfileName
                End If
                drProfile("Host") = String.Empty
                drProfile("Porta") = 389
                drProfile("BaseDN") = String.Empty
                ' 16 is the AuthModes entry labelled Anonymous.
                drProfile("Autenticazione") = 16
                drProfile("Nomeutente") = String.Empty
                drProfile("Password") = String.Empty
                ' New profiles accept empty, plain, MD5 and SHA1 passwords. Crypt and the two
                ' salted encodings are off, and SASL is left null.
                drProfile("flPwdEmpty") = True
                drProfile("flPwdPlain") = True
                drProfile("flPwdCrypt") = False
                drProfile("flPwdMD5") = True
                drProfile("flPwdSHA1") = True
                drProfile("flPwdSMD5") = False
                drProfile("flPwdSSHA1") = False
                drProfile("dtCreazione") = Now()
                drProfile("UserField") = "uid"
                drProfile("PassField") = "userPassword"

                ' Rows.Add enforces the CI primary key; a duplicate name throws here and goes to
                ' the Catch.
                ProfileDataset.Tables(PROFILES_DATATABLE_NAME).Rows.Add(drProfile)

                flModi = True
                flTested = False
                flAdded = True
            Catch ex As Exception
                ' Reports the exception through the application's event manager and returns False
                ' instead of rethrowing.
                App.BaseApp.Current.EventMan.Generate(9619, ex)
                flAdded = False
            End Try

            Return flAdded
        End Function

        ''' <summary>
        ''' Returns False, leaving everything unchanged, when no row has that name. Otherwise it
        ''' deactivates all rows first so that only this row has flAttivo True. The variable
        ''' flDeactivated holds the success result.
        ''' </summary>
        Public Function ActivateProfile(ByVal sProfileName As String) As Boolean
            Dim flDeactivated As Boolean = False
            Try
                Dim drProfile As DataRow = ProfileDataset.Tables(PROFILES_DATATABLE_NAME).Rows.Find(sProfileName)
                If Not (drProfile Is Nothing) Then
                    DeactivateAll()

                    drProfile("flAttivo") = True
                    sCurrentProfileCI = sProfileName

                    flModi = True
                    flDeactivated = True
                End If
            Catch ex As Exception
                App.BaseApp.Current.EventMan.Generate(9619, ex)
                flDeactivated = False
            End Try
            Return flDeactivated
        End Function

        ''' <summary>
        ''' Activates the table's first row by index. If the table is empty, it creates a default
        ''' profile, which AddEmptyProfile already makes active because the count was 0.
        ''' </summary>
        Public Function ActivateProfile() As Boolean
            Dim flDeactivated As Boolean = False
            Try
                If (ProfilesCount = 0) Then
                    flDeactivated = AddEmptyProfile()
                Else
                    ' Rows(0) exists whenever the count is above 0, so this check never fails in
                    ' practice.
                    Dim drProfile As DataRow = ProfileDataset.Tables(PROFILES_DATATABLE_NAME).Rows(0)
                    If Not (drProfile Is Nothing) Then
                        DeactivateAll()

                        drProfile("flAttivo") = True
                        sCurrentProfileCI = CStr(drProfile("CI"))

                        flModi = True
                        flDeactivated = True
                    End If
                End If
            Catch ex As Exception
                App.BaseApp.Current.EventMan.Generate(9619, ex)
                flDeactivated = False
            End Try
            Return flDeactivated
        End Function

        ''' <summary>
        ''' Clears the row flag only if the row exists. The current CI is cleared whenever the name
        ''' matches it, even with no row. The profiles are marked modified even if nothing changed,
        ''' and any exception is swallowed silently.
        ''' </summary>
        Public Sub DeactivateProfile(ByVal sProfileName As String)
            Try
                Dim drProfile As DataRow = ProfileDataset.Tables(PROFILES_DATATABLE_NAME).Rows.Find(sProfileName)
                If Not (drProfile Is Nothing) Then
                    drProfile("flAttivo") = False
                End If
                If (sProfileName = sCurrentProfileCI) Then
                    Me.sCurrentProfileCI = String.Empty
                End If

                flModi = True
            Catch ex As Exception
            End Try
        End Sub

        Public Sub DeactivateAll()
            Try
                ' The filter expression matches only rows whose flAttivo is True; rows with a null
                ' flag are not returned.
                Dim arDrs() As DataRow = ProfileDataset.Tables(PROFILES_DATATABLE_NAME).Select("flAttivo = True")
                If Not (arDrs Is Nothing) AndAlso (arDrs.Length > 0) Then
                    For Each drRow In arDrs
                        drRow("flAttivo") = False
                    Next
                End If

                ' Cleared even when no row was active, so afterwards no profile is current until
                ' one is activated.
                sCurrentProfileCI = String.Empty

                flModi = True
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Clear runs first, so a failed decrypt or read leaves an empty table and no current
        ''' profile. A null or empty sValue counts as success with no profiles. In that case flModi
        ''' stays True from Clear.
        ''' </summary>
        Public Function LoadProfiles(ByVal gGUID As Guid, ByVal sValue As String) As Boolean
            Dim flLoaded As Boolean = False
            Try
                Clear()
                If Not (String.IsNullOrEmpty(sValue)) Then
                    ' Built the same way in SaveProfiles, so the GUID is the only caller-supplied
                    ' input to the encryption.
                    Dim tdes As New clTripleDES("ENCRYPTION_KEY_PLACEHOLDER", gGUID)
                    Dim sXML As String = tdes.Decrypt(sValue)
                    Using srReader As New IO.StringReader(sXML)
                        ' ReadXml fills the existing table. The XML is written without a schema,
                        ' so column types come from the definitions in ProfileDataset. A duplicate
                        ' CI in the data throws and is reported by the Catch.
                        Me.ProfileDataset.Tables(PROFILES_DATATABLE_NAME).ReadXml(srReader)
                        srReader.Close()
                    End Using

                    ' Loaded data may mark several or no rows active; this step picks at most one
                    ' current profile.
                    priSetActiveProfile()
                    flModi = False
                    flTested = True
                    flLoaded = True
                Else
                    flLoaded = True
                End If
            Catch ex As Exception
                App.BaseApp.Current.EventMan.Generate(9619, ex)
                flLoaded = False
            End Try

            Return flLoaded
        End Function

        ''' <summary>
        ''' Returns an empty string both when there are no profiles and when encryption fails. The
        ''' flags change only on success.
        ''' </summary>
        Public Function SaveProfiles(ByVal gGUID As Guid) As String
            Dim sValue As String = String.Empty

            Try
                If Me.ProfilesCount > 0 Then
                    Dim tdes As New clTripleDES("ENCRYPTION_KEY_PLACEHOLDER", gGUID)
                    Using swWriter As New IO.StringWriter()
                        ' IgnoreSchema writes data only; LoadProfiles relies on the table built in
                        ' ProfileDataset for column types.
                        Me.ProfileDataset.Tables(PROFILES_DATATABLE_NAME).WriteXml(swWriter, XmlWriteMode.IgnoreSchema)
                        sValue = tdes.Encrypt(swWriter.ToString)
                        swWriter.Close()
                    End Using
                    flModi = False
                    flTested = True
                End If
            Catch ex As Exception
                App.BaseApp.Current.EventMan.Generate(9619, ex)
                sValue = String.Empty
            End Try
            Return sValue
        End Function

        Public Sub Clear()
            ' Checks the count first so that clearing a manager that was never used does not build
            ' the DataSet.
            If Me.ProfilesCount > 0 Then
                Me.ProfileDataset.Tables(PROFILES_DATATABLE_NAME).Clear()
            End If
            sCurrentProfileCI = String.Empty

            ' Counts as a change needing a save, but it also resets isTested to True.
            flModi = True
            flTested = True
        End Sub

        ''' <summary>
        ''' The first row returned by the flAttivo = True filter becomes current, and every other
        ''' active row is switched off. For example, loading A and B both active makes A current and
        ''' B inactive. With no active row the current CI stays empty, and errors are swallowed.
        ''' </summary>
        Public Sub priSetActiveProfile()

            Try
                sCurrentProfileCI = String.Empty
                Dim arDrs() As DataRow = ProfileDataset.Tables(PROFILES_DATATABLE_NAME).Select("flAttivo = True")
                Dim nProfCount As Integer = 0
                If Not (arDrs Is Nothing) AndAlso (arDrs.Length > 0) Then
                    For Each drRow In arDrs
                        If (nProfCount = 0) Then
                            sCurrentProfileCI = drRow("CI").ToString
                        Else
                            ' Does not set flModi; LoadProfiles clears it right after anyway.
                            drRow("flAttivo") = False
                        End If

                        nProfCount += 1
                    Next
                End If

            Catch ex As Exception

            End Try
        End Sub
#End Region '#### Metodi ####

#Region "Inizializzazione e distruzione"
        ''' <summary>
        ''' Does nothing; the DataSet is created lazily on first access to ProfileDataset.
        ''' </summary>
        Public Sub New()
        End Sub
#End Region '#### Inizializzazione e distruzione ####

    End Class

End Namespace
