' Holds the proxy settings for outgoing web requests, persists them in the application's user
' settings and builds an IWebProxy from them. The constructor applies defaults and then loads
' saved values, so a new instance reflects what SaveSetting last stored. User name and password
' are encrypted in settings and plain in memory. GetProxy reads the current fields on each call
' and may prompt for credentials. Loading, saving and building catch their exceptions and log them
' through BaseApp.Current.GlobalLogger.
Imports System.Net
Imports System.Net.Sockets
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.UI

Namespace Jallavik.Framework.App
    ''' <summary>
    ''' Every field is NonSerialized, so serializing an instance carries none of these values;
    ''' persistence goes through My.Settings instead.
    ''' </summary>
    <Serializable()>
    Public Class clProxy
        <NonSerialized()>
        Dim boUseDefaultWindowsProxy As Boolean
        Public Property UseDefaultWindowsProxy() As Boolean
            Get
                Return boUseDefaultWindowsProxy
            End Get
            Set(ByVal value As Boolean)
                boUseDefaultWindowsProxy = value
            End Set
        End Property

        <NonSerialized()>
        Dim uProxyAddress As Uri
        Public Property ProxyAddress() As Uri
            Get
                Return uProxyAddress
            End Get
            Set(ByVal value As Uri)
                uProxyAddress = value
            End Set
        End Property

        <NonSerialized()>
        Dim boProxyNeedCredentials As Boolean
        Public Property ProxyNeedCredentials() As Boolean
            Get
                Return boProxyNeedCredentials
            End Get
            Set(ByVal value As Boolean)
                boProxyNeedCredentials = value
            End Set
        End Property

        <NonSerialized()>
        Dim boProxyUseDefaultCredentials As Boolean
        Public Property ProxyUseDefaultCredentials() As Boolean
            Get
                Return boProxyUseDefaultCredentials
            End Get
            Set(ByVal value As Boolean)
                boProxyUseDefaultCredentials = value
            End Set
        End Property

        <NonSerialized()>
        Dim sUserName As String = String.Empty
        Public Property ProxyUserName() As String
            Get
                Return sUserName
            End Get
            Set(ByVal value As String)
                sUserName = value
            End Set
        End Property

        <NonSerialized()>
        Dim sPassword As String = String.Empty
        Public Property ProxyPassword() As String
            Get
                Return sPassword
            End Get
            Set(ByVal value As String)
                sPassword = value
            End Set
        End Property

        Public Sub DefaultSetting()
            Me.UseDefaultWindowsProxy = True
            Me.ProxyAddress = Nothing
            Me.ProxyNeedCredentials = False
            Me.ProxyUseDefaultCredentials = False
            Me.ProxyUserName = String.Empty
            Me.ProxyPassword = String.Empty
        End Sub

        ''' <summary>
        ''' Copies the saved values in order and returns True only if every step succeeds. On an
        ''' exception it logs and returns False: fields read before the failure keep their loaded
        ''' values, and the rest keep what they held.
        ''' </summary>
        Public Function LoadSetting() As Boolean
            Dim boResult As Boolean = False
            Try
                Me.UseDefaultWindowsProxy = My.Settings.UseDefaultWindowsProxy
                ' An address never saved reads back (under Mono) as an empty relative Uri: that is no address
                Me.ProxyAddress = If(My.Settings.ProxyAddress IsNot Nothing AndAlso My.Settings.ProxyAddress.IsAbsoluteUri, My.Settings.ProxyAddress, Nothing)
                Me.ProxyNeedCredentials = My.Settings.ProxyNeedCredentials
                Me.ProxyUseDefaultCredentials = My.Settings.ProxyUseDefaultCredentials
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                Dim cTripleDES As clTripleDES =
                    New clTripleDES("ENCRYPTION_KEY_PLACEHOLDER", New Guid("00000000-0000-0000-0000-000000000000"))
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If (Not String.IsNullOrEmpty(My.Settings.ProxyUserName)) Then
                    ' Stored values come from SaveSetting's encryption with the same clTripleDES
                    ' setup. An empty stored value is never decrypted and becomes an empty string.
                    Me.ProxyUserName = cTripleDES.Decrypt(My.Settings.ProxyUserName)
                Else
                    Me.ProxyUserName = String.Empty
                End If
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If (Not String.IsNullOrEmpty(My.Settings.ProxyPassword)) Then
                    Me.ProxyPassword = cTripleDES.Decrypt(My.Settings.ProxyPassword)
                Else
                    Me.ProxyPassword = String.Empty
                End If
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                boResult = True
            Catch ex As Exception
                ' Failure is reported by the return value and the log rather than thrown, so the
                ' constructor still completes.
                boResult = False
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                BaseApp.Current.GlobalLogger.Append(ex)
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            End Try
            Return boResult
        End Function

        ''' <summary>
        ''' Mirrors LoadSetting. User name and password are encrypted only when non-empty, so
        ''' LoadSetting's empty check reads them back as empty strings.
        ''' </summary>
        Public Function SaveSetting() As Boolean
            Dim boResult As Boolean = False
            Try
                My.Settings.UseDefaultWindowsProxy = Me.UseDefaultWindowsProxy
                My.Settings.ProxyAddress = Me.ProxyAddress
                My.Settings.ProxyNeedCredentials = Me.ProxyNeedCredentials
                My.Settings.ProxyUseDefaultCredentials = Me.ProxyUseDefaultCredentials
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                Dim cTripleDES As clTripleDES =
                    New clTripleDES("ENCRYPTION_KEY_PLACEHOLDER", New Guid("00000000-0000-0000-0000-000000000000"))
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If (Not String.IsNullOrEmpty(Me.ProxyUserName)) Then
                    My.Settings.ProxyUserName = cTripleDES.Encrypt(Me.ProxyUserName)
                Else
                    My.Settings.ProxyUserName = String.Empty
                End If
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If (Not String.IsNullOrEmpty(Me.ProxyPassword)) Then
                    My.Settings.ProxyPassword = cTripleDES.Encrypt(Me.ProxyPassword)
                Else
                    My.Settings.ProxyPassword = String.Empty
                End If
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                My.Settings.Save()
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                boResult = True
            Catch ex As Exception
                boResult = False
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                BaseApp.Current.GlobalLogger.Append(ex)
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            End Try
            Return boResult
        End Function

        ''' <summary>
        ''' Builds a new proxy object from the current fields on every call. Errors are caught and
        ''' logged instead of propagated.
        ''' </summary>
        Public Function GetProxy() As IWebProxy

            Dim iwResult As IWebProxy = Nothing
            Try
                ' With UseDefaultWindowsProxy, the system default proxy is used and ProxyAddress
                ' is ignored. Otherwise a WebProxy for ProxyAddress is created with bypassOnLocal
                ' True, so local addresses skip the proxy.
                iwResult =
                    If(Me.UseDefaultWindowsProxy, WebRequest.DefaultWebProxy, New WebProxy(Me.ProxyAddress, True))
                ' If the default proxy has been set to Nothing, no credentials are attached and
                ' Nothing is returned.
                If (Me.ProxyNeedCredentials AndAlso (iwResult IsNot Nothing)) Then
                    Dim ngCredentials As ICredentials = Nothing

                    If (Me.ProxyUseDefaultCredentials = True) Then
                        ' Uses the credentials of the user running the process; the stored name
                        ' and password are not consulted.
                        ngCredentials = CredentialCache.DefaultCredentials
                    Else
                        ' The dialog appears only when both name and password are empty; a partly
                        ' filled pair is sent as it is.
                        If (String.IsNullOrEmpty(Me.ProxyUserName) AndAlso String.IsNullOrEmpty((Me.ProxyPassword))) Then
                            Using frmAccess As New frmGenericCredentials()
                            frmAccess.Prompt = BaseApp.GetString("Inserisci le credenziali d'accesso per il proxy:")
                            ' If the dialog is cancelled, the fields stay empty and an empty
                            ' NetworkCredential is still attached. On OK, the entries stay in this
                            ' instance, so later calls do not prompt again, but they persist only
                            ' if SaveSetting is called.
                            If (frmAccess.ShowDialog() = DialogResult.OK) Then
                                Me.ProxyUserName = frmAccess.UserName
                                Me.ProxyPassword = frmAccess.Password
                            End If
                            End Using
                        End If
                        ngCredentials = New NetworkCredential(Me.ProxyUserName, Me.ProxyPassword)
                    End If

                    iwResult.Credentials = ngCredentials
                End If
            Catch ex As Exception
                ' Falls back to the system default proxy only when nothing was built yet. If the
                ' failure came after the proxy was created, that proxy is returned, possibly
                ' without credentials.
                If (iwResult Is Nothing) Then
                    iwResult = WebRequest.DefaultWebProxy
                End If

                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return iwResult

        End Function

        ''' <summary>
        ''' Defaults come first, so any value LoadSetting fails to read keeps its default; the load
        ''' result is not checked.
        ''' </summary>
        Public Sub New()

            Me.DefaultSetting()
            Me.LoadSetting()

        End Sub

    End Class

End Namespace
