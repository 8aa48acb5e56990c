' Represents a user whose identity and password come from an LDAP directory, extending clUtente.
' Sync runs first: it either checks the credentials with a direct bind, or searches the directory
' for the user and copies the account name and stored password into the user's fields. It sets
' IsSync, and Login depends on that flag. Login then checks a candidate password against the
' stored value using its {scheme} prefix. Users not marked LDAP fall back to the base login. All
' server settings come from one shared connection manager, and failures are reported through
' EventMan rather than thrown.
Imports System.DirectoryServices
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.Utility
Imports Ldap = System.DirectoryServices.Protocols

Namespace Jallavik.Framework.Users.LDAP
Public Class clUtenteLDAP
  Inherits clUtente

  ''' <summary>
  ''' Created on first access and then shared by every instance, so all users read the same current
  ''' profile and server settings.
  ''' </summary>
  Private Shared cConnectionMan As clLDAPConnectionManager = Nothing

  Public Shared ReadOnly Property ConnectionMan() As clLDAPConnectionManager
    Get
      If cConnectionMan Is Nothing Then
        cConnectionMan = New clLDAPConnectionManager()
      End If

      Return cConnectionMan
    End Get
  End Property

#Region "Methods: Override"
  ''' <summary>
  ''' Returns True when the user was found or bound. The Finally block copies that result into
  ''' IsSync, so a failed or skipped sync always leaves IsSync False.
  ''' </summary>
  Public Overloads Function Sync(sUid As String, sPwd As String) As Boolean
    Dim bResult As Boolean = False

    Try
      ' Cleared first so a failed re-sync cannot leave an earlier login standing.
      Me.IsLogged = False

      ' With no current profile nothing is attempted: the result stays False and IsSync becomes
      ' False.
      If Not String.IsNullOrEmpty(ConnectionMan.CurrentProfileCI) Then
        Dim enAuth As AuthenticationTypes = ConnectionMan.CurrentServerAuthentication

        ' In ServerBind mode a successful bind is the proof of identity. No password is kept, and
        ' the user is marked logged in right away, which Login later honours through its IsLogged
        ' check.
        If enAuth.HasFlag(AuthenticationTypes.ServerBind) Then
          Me("LDAP") = "TRUE"

          ' Bind throws when the server rejects the credentials. The outer Catch turns that into a
          ' False result.
          bResult = Bind(sUid, sPwd)

          If bResult Then
            Me("CI") = sUid
            Me("PasswordNULL") = "NULL"
            Me("Password") = Nothing

            Me.IsLogged = bResult
          End If
        Else
          ' Both the searcher and its root entry are disposed here, because priGetSearcher hands
          ' over ownership of both.
          Using oSearcher As DirectorySearcher = priGetSearcher(sUid, sPwd), oRoot As DirectoryEntry = oSearcher.SearchRoot
          Dim oSearchResult As SearchResult = Nothing
          Dim sCIField As String = ConnectionMan.CurrentServerUserField
          Dim sPasswordField As String = ConnectionMan.CurrentServerPassField
          ' The user id is escaped before use. For example, field "uid" and id "a*b" give
          ' "(uid=a\2ab)", so the id cannot widen the search.
          Dim sFilter As String = String.Format("({0}={1})", sCIField, priEscapeFilter(sUid))

          oSearcher.PropertiesToLoad.Add(sCIField)
          oSearcher.PropertiesToLoad.Add(sPasswordField)
          oSearcher.PageSize = 1
          oSearcher.Filter = sFilter

          oSearchResult = oSearcher.FindOne()

          If oSearchResult IsNot Nothing Then
            Me("LDAP") = "TRUE"

            Using oDB As DirectoryEntry = oSearchResult.GetDirectoryEntry()

            ' If the entry lacks this attribute, the call throws and the Catch reports it, so Sync
            ' returns False.
            Dim sCI As String = oDB.Properties(sCIField).Value.ToString()

            If sCI IsNot Nothing AndAlso Not DBNull.Value.Equals(sCI) Then
              Me("CI") = sCI
            End If
            ' The password attribute must hold a byte array. Any other type throws and ends up in
            ' the Catch.
            Dim baPassword As Byte() = DirectCast(oDB.Properties(sPasswordField).Value, Byte())

            If baPassword Is Nothing OrElse DBNull.Value.Equals(baPassword) OrElse baPassword.Length = 0 Then
              Me("PasswordNULL") = "NULL"
              Me("Password") = Nothing
            Else
              Me("PasswordNULL") = Nothing
              ' Stored decoded with the system default encoding so that Login can read its
              ' {scheme} prefix and compare it as text.
              Me("Password") = Encoding.Default.GetString(baPassword)
            End If

            bResult = True
            End Using
          Else
            BaseApp.Current.GlobalLogger.AppendFormatLine("User;Sync", enGlobalLoggerSeverity.DBGWarning, "LDAP user not found (filter: {0})", sFilter)
            BaseApp.Current.EventMan.Generate(9606, sUid)
            bResult = False
          End If
          End Using
        End If
      End If
    Catch oEX As Exception
      BaseApp.Current.EventMan.Generate(9619, oEX)
      bResult = False
    Finally
      Me.IsSync = bResult
    End Try

    Return bResult
  End Function

  ''' <summary>
  ''' Hashes the UTF-8 bytes and returns "{SCHEME}" followed by the Base64 hash, e.g. "{MD5}" plus
  ''' 24 Base64 characters, matching the stored format that FindEncoding parses.
  ''' </summary>
  Public Function EncryptPassword(sPassIN As String, sEncoding As String) As String
    Dim sResult As String = String.Empty

    Try
      Dim oHash As HashAlgorithm = Nothing

      Select Case sEncoding
        Case "MD5"
          oHash = New MD5CryptoServiceProvider
        Case "SHA1"
          oHash = New SHA1Managed
      End Select

      If oHash IsNot Nothing Then
        Dim baPassIN As Byte() = Encoding.UTF8.GetBytes(sPassIN)
        Dim baPassOUT As Byte() = oHash.ComputeHash(baPassIN)
        Dim sPassOUT As String = Convert.ToBase64String(baPassOUT)

        sResult = "{" & sEncoding & "}" & sPassOUT
      Else
        ' An empty or "NULL" scheme returns the input unchanged. Any other unsupported scheme
        ' returns an empty string, which will not match a stored value that is not empty.
        sResult = If(String.IsNullOrEmpty(sEncoding) OrElse sEncoding = "NULL", sPassIN, String.Empty)
      End If
    Catch ex As Exception
      BaseApp.Current.EventMan.Generate(9619, ex)
      sResult = String.Empty
    End Try

    Return sResult
  End Function

  ''' <summary>
  ''' Sets IsLogged and UltimoAccesso only on success, in the Finally block. Any exception is
  ''' reported and counts as failure.
  ''' </summary>
  Public Overrides Function Login(sPassCheck As String) As Boolean
    Dim bResult As Boolean = False

    Try
      If Me("LDAP", String.Empty) <> "TRUE" Then
        bResult = MyBase.Login(sPassCheck)
      Else
        ' Already true after a ServerBind sync, so no second check is made.
        If Me.IsLogged Then
          bResult = True
        ElseIf Me.IsSync Then ' IsSync This user exists in Server
          Dim bCheck As Boolean = True

          ' An empty password is refused unless the connection manager returns True for the "NULL"
          ' key.
          If String.IsNullOrEmpty(sPassCheck) AndAlso Not ConnectionMan("NULL") Then
            bCheck = False
          End If

          If bCheck Then
            ' In Delegation mode the directory accepted the user's own credentials during Sync, so
            ' no comparison is made here.
            If ConnectionMan.CurrentServerAuthentication <> AuthenticationTypes.Delegation Then
              ' FindEncoding returns "" when the stored value has no brace prefix, "NULL" when it
              ' is empty, and otherwise the scheme name.
              Dim sEncoding As String = FindEncoding(Me("Password", String.Empty))
              Dim sPasswordCheck As String = sPassCheck

              ' A scheme is only used when the connection manager returns True for its name.
              ' Otherwise the login fails with event 9609.
              If ConnectionMan(sEncoding) Then
                If String.IsNullOrEmpty(sEncoding) Then
                  ' An empty scheme means the stored password has no prefix, so it is compared as
                  ' plain text.
                  bResult = sPassCheck = Me("Password", String.Empty)
                ElseIf sEncoding = "SASL" Then
                  bResult = Bind(Me("CI", String.Empty).ToString, sPassCheck)
                Else
                  ' The candidate is hashed with the same scheme and compared prefix and all. With
                  ' a stored "NULL" scheme it passes through unchanged and only matches an empty
                  ' stored value.
                  sPasswordCheck = EncryptPassword(sPassCheck, sEncoding)

                  bResult = sPasswordCheck = Me("Password", String.Empty)
                End If

                If Not bResult Then
                  BaseApp.Current.GlobalLogger.AppendFormatLine("User;Login", enGlobalLoggerSeverity.DBGWarning, "LDAP user authentication failed (current encoding: {0})", sEncoding)
                  BaseApp.Current.EventMan.Generate(9601, Me("CI", String.Empty).ToString)
                End If
              Else
                bResult = False

                If String.IsNullOrEmpty(sEncoding) Then
                  sEncoding = "plain-text"
                End If

                BaseApp.Current.EventMan.Generate(9609, sEncoding)
              End If
            Else
              bResult = True
            End If
          Else
            bResult = False
            BaseApp.Current.EventMan.Generate(9608)
          End If
        Else
          BaseApp.Current.EventMan.Generate(9601, "<unsync>")
        End If
      End If
    Catch oEX As Exception
      BaseApp.Current.EventMan.Generate(9619, oEX)
      bResult = False
    Finally
      If bResult Then
        Me.IsLogged = True
        Me.UltimoAccesso = Now
      End If
    End Try

    Return bResult
  End Function
#End Region

#Region "Methods: LDAP"
  ''' <summary>
  ''' Returns True only if the server accepts the bind. A rejection throws out of this method, so
  ''' callers must catch.
  ''' </summary>
  Public Function Bind(sUid As String, sPassCheck As String) As Boolean
    If String.IsNullOrEmpty(sPassCheck) Then
      Return False
    End If

    Dim sIUserField As String = ConnectionMan.CurrentServerUserField
    Dim oLDAP As New System.DirectoryServices.Protocols.LdapDirectoryIdentifier(ConnectionMan.CurrentHost, ConnectionMan.CurrentPort, True, False)

    Using oConn = New System.DirectoryServices.Protocols.LdapConnection(oLDAP)
      ' Builds the DN from the user field, the id and the base DN, e.g.
      ' "uid=jdoe,dc=example,dc=org".
      Dim sDN As String = $"{sIUserField}={sUid},{ConnectionMan.CurrentBaseDN}"
      Dim oCredential As New System.Net.NetworkCredential(sDN, sPassCheck)
      Dim enAuth As System.DirectoryServices.Protocols.AuthType = System.DirectoryServices.Protocols.AuthType.Basic

      oConn.Credential = oCredential
      oConn.AuthType = enAuth

      oConn.SessionOptions.SecureSocketLayer = False
      oConn.SessionOptions.ProtocolVersion = 3

      oConn.Bind()

      Return True
    End Using
  End Function

  ''' <summary>
  ''' Returns "&lt;unknown&gt;" when the value starts with "{" but has no "}" after the first
  ''' character. An unlisted scheme is cut from between the braces, e.g. "{X9}abc" gives "X9".
  ''' </summary>
  Public Function FindEncoding(sOriginalPassword As String) As String
    Dim sResult As String = "<unknown>"

    Try
      If String.IsNullOrEmpty(sOriginalPassword) Then
        sResult = "NULL"
      ElseIf sOriginalPassword.StartsWith("{") Then
        If sOriginalPassword.StartsWith("{MD5}") Then
          sResult = "MD5"
        ElseIf sOriginalPassword.StartsWith("{SHA1}") Then
          sResult = "SHA1"
        ElseIf sOriginalPassword.StartsWith("{SMD5}") Then
          sResult = "SMD5"
        ElseIf sOriginalPassword.StartsWith("{SSHA1}") Then
          sResult = "SSHA1"
        ElseIf sOriginalPassword.StartsWith("{CRYPTO}") Then
          sResult = "CRYPTO"
        ElseIf sOriginalPassword.StartsWith("{SASL}") Then
          sResult = "SASL"
        Else
          Dim iIndex As Integer = sOriginalPassword.IndexOf("}")

          If iIndex > 0 Then
            sResult = sOriginalPassword.Substring(1, iIndex - 1)
          End If
        End If
      Else
        sResult = String.Empty
      End If
    Catch ex As Exception
      BaseApp.Current.EventMan.Generate(9619, ex)
    End Try

    Return sResult
  End Function

  ''' <summary>
  ''' Replaces the five filter metacharacters with a backslash and two hex digits, e.g. "a(b)"
  ''' becomes "a\28b\29". Null becomes an empty string.
  ''' </summary>
  Private Shared Function priEscapeFilter(sValue As String) As String
    If sValue Is Nothing Then
      Return String.Empty
    End If

    Dim oSB As New StringBuilder()

    For Each [cChar] As Char In sValue
      Select Case [cChar]
        Case "\"c
          oSB.Append("\5c")
        Case "*"c
          oSB.Append("\2a")
        Case "("c
          oSB.Append("\28")
        Case ")"c
          oSB.Append("\29")
        Case ChrW(0)
          oSB.Append("\00")
        Case Else
          oSB.Append([cChar])
      End Select
    Next

    Return oSB.ToString()
  End Function

#Region "Methods: Directory Server Access"
  ''' <summary>
  ''' Returns 0 when no profile is selected and -1 on any error, so callers can tell an error apart
  ''' from an empty directory.
  ''' </summary>
  Public Function CountUsers() As Integer
    Dim iResult As Integer = 0

    Try
      If Not String.IsNullOrEmpty(ConnectionMan.CurrentProfileCI) Then
        Using oSearcher As DirectorySearcher = priGetSearcher(), oRoot As DirectoryEntry = oSearcher.SearchRoot
        Dim sCIField As String = ConnectionMan.CurrentServerUserField

        oSearcher.PropertiesToLoad.Add(sCIField)
        ' A page size above zero makes FindAll page through all results instead of stopping at the
        ' server's single-response limit.
        oSearcher.PageSize = Integer.MaxValue
        ' A presence filter such as "(uid=*)" matches every entry that has the user attribute.
        oSearcher.Filter = String.Format("({0}=*)", sCIField)

        Using oResults As SearchResultCollection = oSearcher.FindAll()
          iResult = oResults.Count
        End Using
        End Using
      End If
    Catch oEX As Exception
      BaseApp.Current.EventMan.Generate(9619, oEX)
      iResult = -1
    End Try

    Return iResult
  End Function

  ''' <summary>
  ''' Uses the service account unless the auth type is exactly Anonymous. The caller disposes both
  ''' the searcher and its SearchRoot.
  ''' </summary>
  Private Function priGetSearcher() As DirectorySearcher
    Dim sURL As String = ConnectionMan.CurrentServerURL
    Dim sNomeUtente As String = String.Empty
    Dim sPassword As String = String.Empty
    Dim enAuth As AuthenticationTypes = CType(ConnectionMan.CurrentServerAuthentication, AuthenticationTypes)

    If enAuth <> AuthenticationTypes.Anonymous Then
      sNomeUtente = ConnectionMan.CurrentServerUserName
      sPassword = ConnectionMan.CurrentServerPassword
    End If

    Dim oDB As New DirectoryEntry(sURL, sNomeUtente, sPassword, enAuth)
    Dim oSearcher As New DirectorySearcher(oDB)

    Return oSearcher
  End Function

  ''' <summary>
  ''' Only in Delegation mode are the caller's credentials kept. The user name gets the domain from
  ''' the service account, e.g. "CORP\svc" and "jdoe" give "CORP\jdoe". Every other non-Anonymous
  ''' value, including combined flags, replaces them with the service account.
  ''' </summary>
  Private Function priGetSearcher(sNomeUtente As String, sPassword As String) As DirectorySearcher
    Dim sURL As String = ConnectionMan.CurrentServerURL
    Dim enAuth As AuthenticationTypes = CType(ConnectionMan.CurrentServerAuthentication, AuthenticationTypes)

    Select Case enAuth
      Case AuthenticationTypes.Anonymous
        sNomeUtente = String.Empty
        sPassword = String.Empty
      Case AuthenticationTypes.Delegation
        If ConnectionMan.CurrentServerUserName.Contains("\") Then
          sNomeUtente = ConnectionMan.CurrentServerUserName.Split("\"c)(0) & "\" & sNomeUtente
        End If
      Case Else
        sNomeUtente = ConnectionMan.CurrentServerUserName
        sPassword = ConnectionMan.CurrentServerPassword
    End Select

    Dim oDB As New DirectoryEntry(sURL, sNomeUtente, sPassword, enAuth)
    Dim oSearcher As New DirectorySearcher(oDB)

    Return oSearcher
  End Function
#End Region
#End Region
End Class
End Namespace
