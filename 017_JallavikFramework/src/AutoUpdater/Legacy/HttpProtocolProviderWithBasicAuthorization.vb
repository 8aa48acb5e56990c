' Supplies HTTP response streams and remote file metadata to the downloader framework.
' CreateStream and GetFileInfo build each request with GetRequest, then call priFillHeaders and
' priFillCredentials, in that order, before sending it. CreateStream adds a byte range so a
' download can resume. GetFileInfo reads metadata from the response and also returns its body
' stream through a ByRef parameter. The class also changes process-wide state: the shared
' constructor replaces the global certificate callback, and priFillCredentials may replace the
' default proxy.
Option Strict On
Option Explicit On
Option Infer On
Imports Jallavik.Framework.Exceptions
Imports Jallavik.Framework.Configurations
Imports System.Net
Imports System.IO
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Web
Imports Jallavik.Framework.App
Imports Jallavik.Framework.App.Extensions
Imports System.Net.Security

Namespace Jallavik.Framework.AutoUpdater.Legacy
Public Class HttpProtocolProviderWithBasicAuthorization
    Inherits MyDownloader.Extension.Protocols.BaseProtocolProvider
    Implements MyDownloader.Core.IProtocolProvider

    ''' <summary>
    ''' Runs once before the first use of this class. It sets the certificate check for every
    ''' HttpWebRequest in the process, not only for requests made by this provider.
    ''' </summary>
    Shared Sub New()
        ServicePointManager.ServerCertificateValidationCallback = AddressOf certificateCallBack
    End Sub

    ''' <summary>
    ''' Accepts a server certificate only when the chain, name and availability checks all report no
    ''' errors.
    ''' </summary>
    Private Shared Function certificateCallBack(sender As Object, certificate As X509Certificate, chain As X509Chain, policyErrors As SslPolicyErrors) As Boolean
        Return policyErrors = SslPolicyErrors.None
    End Function

    ''' <summary>
    ''' Every exception is swallowed, so a missing or failing value only leaves the header unset and
    ''' never stops a download.
    ''' </summary>
    Private Sub priFillHeaders(request As HttpWebRequest)
        Try
            'Default user-agent is applied on this provider by default
            request.UserAgent = BaseApp.Current.DefaultUserAgent()

            'Better be safe than sorry
            If Not BaseApp.Current.PublicBeta Then
                Dim spicy = BaseApp.Current.TasteSpicy
                If spicy IsNot Nothing AndAlso Not spicy.IsDemo Then
                    Dim Host As String = spicy.GetLicenseValue(Of String)(Nduja.Core.Enums.enNdujaValueType.IDInstallazione, String.Empty)
                    If Not String.IsNullOrEmpty(Host) Then
                        Dim riferimento As String = String.Format("http://{0}.{1}.{2}", Host.ToLowerInvariant, BaseApp.Current.ProductInternalCode.ToLowerInvariant, BaseApp.Localisation.ToLowerInvariant)
                        request.Referer = riferimento
                    End If
                End If
            End If

        Catch ex As Exception
            'Nothing
        End Try
    End Sub

    Private Sub priFillCredentials(request As HttpWebRequest, rl As MyDownloader.Core.ResourceLocation)
        ' The timeout is in milliseconds, so 3600000 allows one hour.
        request.Timeout = 3600000

        If Not BaseApp.Current.MyProxy.UseDefaultWindowsProxy Then
            ' This assignment changes the default proxy for the whole process, not just for this
            ' request.
            WebRequest.DefaultWebProxy = BaseApp.Current.MyProxy.GetProxy
        End If
        ' When Authenticate is False, only the login is sent, Base64-encoded, and the password is
        ' not used. For example, "user" is sent as "dXNlcg==".
        If rl.Authenticate = False Then
            'Add the NDJ-Auth header used for remote authentication
            If Not String.IsNullOrEmpty(rl.Login) Then
                Dim login As String = rl.Login
                login = Convert.ToBase64String(New System.Text.UTF8Encoding().GetBytes(login))
                request.Headers.Add("NDJ-Auth", login)
            End If
        Else
            'Add credentials for windows authentication
            Dim login As String = rl.Login
            Dim logindomain As String = String.Empty
            Dim sepPos As Integer = login.IndexOf("\"c)
            If sepPos >= 0 Then
                logindomain = login.Substring(0, sepPos)
                login = login.Substring(sepPos + 1)
            End If
            Dim MyCredientials = New NetworkCredential(login, rl.Password)
            MyCredientials.Domain = logindomain
            request.Credentials = MyCredientials
        End If
    End Sub

    Public Overridable Sub Initialize(downloader As MyDownloader.Core.Downloader) Implements MyDownloader.Core.IProtocolProvider.Initialize
        'Allowed for extension only
    End Sub

    ''' <summary>
    ''' Upload is not handled by this provider, so this overload does nothing.
    ''' </summary>
    Public Sub Initialize(uploader As MyDownloader.Core.Uploader) Implements MyDownloader.Core.IProtocolProvider.Initialize
        'Not supported
    End Sub

    Public Sub Finalize() Implements MyDownloader.Core.IProtocolProvider.Finalize
        'Allowed for extension only
    End Sub

    Public Overridable Function CreateStream(rl As MyDownloader.Core.ResourceLocation, initialPosition As Long, endPosition As Long) As Stream Implements MyDownloader.Core.IProtocolProvider.CreateStream
        Dim request As HttpWebRequest = DirectCast(GetRequest(rl), HttpWebRequest)
        priFillHeaders(request)
        priFillCredentials(request, rl)

        ' A range is added only when initialPosition is non-zero. A start of 0 therefore fetches
        ' the whole resource, even when endPosition is set.
        If initialPosition <> 0 Then
            If endPosition = 0 Then
                ' Without an end position the range is open, "bytes=N-". Positions are
                ' passed as Long, so they may exceed Integer.MaxValue.
                request.AddRange(initialPosition)
            Else
                request.AddRange(initialPosition, endPosition)
            End If
        End If

        ' GetResponse throws a WebException for error status codes. The caller owns the returned
        ' stream, and closing it releases the response.
        Dim response As HttpWebResponse = CType(request.GetResponse, HttpWebResponse)

        Return response.GetResponseStream
    End Function

    Public Overridable Function GetFileInfo(rl As MyDownloader.Core.ResourceLocation, ByRef stream As Stream) As MyDownloader.Core.RemoteFileInfo Implements MyDownloader.Core.IProtocolProvider.GetFileInfo
        Dim request As HttpWebRequest = DirectCast(GetRequest(rl), HttpWebRequest)
        priFillHeaders(request)
        priFillCredentials(request, rl)
        Dim response As HttpWebResponse = CType(request.GetResponse, HttpWebResponse)

        Dim fi As New MyDownloader.Core.RemoteFileInfo
        fi.MimeType = response.ContentType
        fi.LastModified = response.LastModified
        ' ContentLength is -1 when the server sends no length.
        fi.FileSize = response.ContentLength
        ' The comparison ignores case. A missing header gives Nothing, which sorts before "bytes",
        ' so AcceptRanges is False.
        fi.AcceptRanges = String.Compare(response.Headers("Accept-Ranges"), "bytes", True) = 0

        stream = response.GetResponseStream
        Return fi
    End Function


End Class
End Namespace
