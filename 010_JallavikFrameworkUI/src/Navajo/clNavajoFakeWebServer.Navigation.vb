' Members of clNavajoFakeWebServer and how the programs use them: the
' browser windows of the programs (frmNavajoBrowser of 005 and 008) hand every address to Navigate,
' show what the Navigating event gives them (a page's HTML, or with no sender an address that
' leaves the program), handle RefreshingNode, EvokingScript and AuthenticatingUser, write pages
' through Resources and walk back and forth through Chronology; the pages of 002 and 021 build
' their links with CreateDelegateURL, CreateBridgeURLFor* and CreateRedirectURL and patch a node of
' the shown page through OnRefreshingNode*, as clNavajoBackgroundTasks does.
Imports System.Reflection
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Navajo.Core.Events
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Navajo.Uri

Namespace Navajo.Core.Events

    ''' <summary>Handler of the server's RefreshingNode event.</summary>
    Public Delegate Sub RefreshingNodeEventHandler(Of T As EventArgs)(ByVal sender As clNavajoFakeWebServer, ByVal e As T)

    ''' <summary>Handler of the server's EvokingScript event.</summary>
    Public Delegate Sub EvokingScriptEventHandler(Of T As EventArgs)(ByVal sender As clNavajoFakeWebServer, ByVal e As T)

    ''' <summary>Handler of the server's AuthenticatingUser event.</summary>
    Public Delegate Sub AuthenticatingUserEventHandler(Of T As EventArgs)(ByVal sender As clNavajoFakeWebServer, ByVal e As T)

    ''' <summary>What a link made by CreateDelegateURL runs when it is followed; e.Cancel reports a failure.</summary>
    Public Delegate Sub NavigatingDelegateEventHandler(Of T)(ByVal sender As clNavajoFakeWebServer, ByVal e As NavigatingDelegateCancelEventArgs(Of T))

End Namespace

Namespace Navajo

    <System.Runtime.InteropServices.ComVisible(True)>
    Partial Public Class clNavajoFakeWebServer

        ' The paths of the links on BRIDGE_DOMAIN
        Private Const DELEGATE_PATH As String = "delegate/"
        Private Const SHARED_METHOD_PATH As String = "shared/"
        Private Const SHARED_PROPERTY_PATH As String = "property/"
        Private Const REDIRECT_PATH As String = "redirect"

        ''' <summary>
        ''' A page is to be shown (sender: the page, e.Value: its HTML), or, with no sender, the
        ''' address e.Value leaves the program. A handler sets e.Cancel when it can't.
        ''' </summary>
        Public Event Navigating As EventHandler(Of NavigatingCancelEventArgs)
        ''' <summary>Asks the browser to replace the content (or the whole) of one element of the shown page.</summary>
        Public Event RefreshingNode As RefreshingNodeEventHandler(Of RefreshingNodeCancelEventArgs)
        ''' <summary>Asks the browser to run a script in the shown page; the handler sets e.Result.</summary>
        Public Event EvokingScript As EvokingScriptEventHandler(Of EvokingScriptCancelEventArgs)
        ''' <summary>Asks the user for credentials; e.Cancel stays True unless the user confirms.</summary>
        Public Event AuthenticatingUser As AuthenticatingUserEventHandler(Of AuthenticatingUserCancelEventArgs)

        Private cChronology As clNavajoNavigationChronology
        Private cBackgroundTasks As clNavajoBackgroundTasks
        Private cResources As clNavajoResources
        ' What the links made by CreateDelegateURL run, by the key in their path
        Private ReadOnly dicDelegates As New Dictionary(Of String, Func(Of System.Uri, Dictionary(Of String, String), Boolean))

#Region " Parts "
        ''' <summary>The pages visited, for going back and forth.</summary>
        Public ReadOnly Property Chronology As clNavajoNavigationChronology
            Get
                If cChronology Is Nothing Then cChronology = New clNavajoNavigationChronology(Me)
                Return cChronology
            End Get
        End Property

        ''' <summary>The background jobs of the pages, which refresh nodes of the page as they go.</summary>
        Public ReadOnly Property BackgroundTasks As clNavajoBackgroundTasks
            Get
                If cBackgroundTasks Is Nothing Then cBackgroundTasks = New clNavajoBackgroundTasks(Me)
                Return cBackgroundTasks
            End Get
        End Property

        ''' <summary>The files (pages, images, icons) written for the browser.</summary>
        Public ReadOnly Property Resources As clNavajoResources
            Get
                If cResources Is Nothing Then cResources = New clNavajoResources(Me)
                Return cResources
            End Get
        End Property
#End Region

#Region " Navigation "
        ''' <summary>The address a page's script hands on (window.external.Navigate).</summary>
        Public Function Navigate(ByVal sURL As String) As Boolean
            Dim uURL As System.Uri = Nothing
            If String.IsNullOrEmpty(sURL) OrElse Not System.Uri.TryCreate(sURL, UriKind.Absolute, uURL) Then Return False
            Return Me.Navigate(uURL)
        End Function

        ''' <summary>Shows the current page again, generated anew (005's bridge, after a window a link opened has changed the data).</summary>
        Public Function ReloadCurrentPage() As Boolean
            If Me.Chronology.CurrentURL Is Nothing Then Return False
            Return Me.Navigate(Me.Chronology.CurrentURL)
        End Function

        ''' <summary>The page named by the path of uURL on this server's domain, with the query as its parameters.</summary>
        Protected Overridable Function proNavigatePage(ByVal uURL As System.Uri) As Boolean
            Dim PAG As INavajoPage = Me.CreatePage(proPageName(uURL), proParseQuery(uURL))
            If PAG Is Nothing Then Return False
            PAG.CurrentURL = uURL
            Return Me.Navigate(PAG)
        End Function

        ''' <summary>Generates the page and hands its HTML to the browser; the page's URL goes into the chronology.</summary>
        Protected Overridable Function proShowPage(ByVal page As INavajoPage) As Boolean
            If page Is Nothing Then Return False
            If page.Parent Is Nothing Then page.Parent = Me
            Dim uRequested As System.Uri = page.CurrentURL
            If Not page.Init() Then Return False
            ' A page whose Init moved it to another address (the search manager's start: the results page) hands on to it.
            If uRequested IsNot Nothing AndAlso page.CurrentURL IsNot Nothing AndAlso page.CurrentURL.ToString() <> uRequested.ToString() Then Return Me.Navigate(page.CurrentURL)
            Dim e As New NavigatingCancelEventArgs(page.Generate())
            RaiseEvent Navigating(page, e)
            If e.Cancel Then Return False
            If page.CurrentURL IsNot Nothing Then Me.Chronology.SetCurrent(page.CurrentURL)
            Return True
        End Function

        ''' <summary>An address that leaves the program: the browser opens it outside (Navigating with no sender).</summary>
        Protected Overridable Function proNavigateOutside(ByVal sURL As String) As Boolean
            Dim e As New NavigatingCancelEventArgs(sURL)
            RaiseEvent Navigating(Nothing, e)
            Return Not e.Cancel
        End Function

        ''' <summary>Runs what a link on BRIDGE_DOMAIN names: a delegate, a shared method, a method of a shared property, a redirect.</summary>
        Protected Overridable Function proNavigateBridge(ByVal uURL As System.Uri) As Boolean
            Dim sPath As String = System.Uri.UnescapeDataString(uURL.AbsolutePath).Trim("/"c)
            Dim dicParameters As Dictionary(Of String, String) = proParseQuery(uURL)
            Dim sParts() As String = sPath.Split("/"c)
            Try
                If sPath.StartsWith(DELEGATE_PATH) AndAlso sParts.Length = 2 Then
                    Dim fnRun As Func(Of System.Uri, Dictionary(Of String, String), Boolean) = Nothing
                    Return Me.dicDelegates.TryGetValue(sParts(1), fnRun) AndAlso fnRun(uURL, dicParameters)
                ElseIf sPath.StartsWith(SHARED_METHOD_PATH) AndAlso sParts.Length = 3 Then
                    Dim tTarget As Type = proFindType(sParts(1))
                    Return tTarget IsNot Nothing AndAlso proInvoke(tTarget, Nothing, sParts(2), dicParameters)
                ElseIf sPath.StartsWith(SHARED_PROPERTY_PATH) AndAlso sParts.Length = 4 Then
                    Dim tOwner As Type = proFindType(sParts(1))
                    Dim piShared As PropertyInfo = If(tOwner Is Nothing, Nothing, tOwner.GetProperty(sParts(2), BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy))
                    Dim objTarget As Object = If(piShared Is Nothing, Nothing, piShared.GetValue(Nothing, Nothing))
                    Return objTarget IsNot Nothing AndAlso proInvoke(objTarget.GetType(), objTarget, sParts(3), dicParameters)
                ElseIf sPath = REDIRECT_PATH AndAlso dicParameters.ContainsKey("url") Then
                    Return Me.proNavigateOutside(dicParameters("url"))
                End If
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return False
        End Function

        ''' <summary>The error page iErrorCode for an address that could not be served.</summary>
        Public Overridable Function CreateErrorPage(ByVal uURL As System.Uri, ByVal iErrorCode As Integer) As INavajoPage
            Dim PAG As INavajoPage = Me.ErrorPage(iErrorCode, If(uURL Is Nothing, Nothing, proParseQuery(uURL)))
            If PAG IsNot Nothing Then PAG.CurrentURL = uURL
            Return PAG
        End Function
#End Region

#Region " Links "
        ''' <summary>
        ''' A link that runs deleHandler when it is followed, with the link's parameters and tValue in
        ''' its NavigatingDelegateCancelEventArgs.
        ''' </summary>
        Public Overridable Function CreateDelegateURL(Of T)(ByVal deleHandler As NavigatingDelegateEventHandler(Of T), ByVal sDescription As String,
                                                         Optional ByVal dicParameters As clDictionaryResolver = Nothing, Optional ByVal tValue As T = Nothing) As System.Uri
            Dim sKey As String = Guid.NewGuid().ToString("N")
            Me.dicDelegates(sKey) = Function(uURL As System.Uri, dicValues As Dictionary(Of String, String))
                                        Dim e As New NavigatingDelegateCancelEventArgs(Of T)(uURL, dicValues, tValue)
                                        deleHandler(Me, e)
                                        Return Not e.Cancel
                                    End Function
            Return New System.Uri(Me.proCreateURL(BRIDGE_DOMAIN, DELEGATE_PATH & sKey, sDescription, dicParameters))
        End Function

        ''' <summary>A link that calls the shared method sMethodName of sTypeName, its arguments taken by name from the parameters.</summary>
        Public Overridable Function CreateBridgeURLForSharedMethod(ByVal sTypeName As String, ByVal sMethodName As String, ByVal sDescription As String,
                                                                   Optional ByVal dicParameters As clDictionaryResolver = Nothing) As System.Uri
            Return New System.Uri(Me.proCreateURL(BRIDGE_DOMAIN, String.Concat(SHARED_METHOD_PATH, sTypeName, "/", sMethodName), sDescription, dicParameters))
        End Function

        ''' <summary>A link that calls the method sMethodName of the object in the shared property sPropertyName of sTypeName.</summary>
        Public Overridable Function CreateBridgeURLForPublicMethodInSharedProperty(ByVal sTypeName As String, ByVal sPropertyName As String, ByVal sMethodName As String,
                                                                                   ByVal sDescription As String, Optional ByVal dicParameters As clDictionaryResolver = Nothing) As System.Uri
            Return New System.Uri(Me.proCreateURL(BRIDGE_DOMAIN, String.Concat(SHARED_PROPERTY_PATH, sTypeName, "/", sPropertyName, "/", sMethodName), sDescription, dicParameters))
        End Function

        ''' <summary>A link to an address outside the program, which the browser window opens outside.</summary>
        Public Overridable Function CreateRedirectURL(ByVal sLink As String) As System.Uri
            Return New System.Uri(Me.proCreateURL(BRIDGE_DOMAIN, REDIRECT_PATH, String.Empty, New clDictionaryResolver() From {{"url", sLink}}))
        End Function
#End Region

#Region " Page changes "
        ''' <summary>Replaces the inner HTML of the element sID; False when a handler cancels.</summary>
        Public Overridable Function OnRefreshingNode(ByVal sID As String, ByVal sInnerHTML As String) As Boolean
            Return OnRefreshingNodeInnerHTML(sID, sInnerHTML)
        End Function

        Public Overridable Function OnRefreshingNodeInnerHTML(ByVal sID As String, ByVal sInnerHTML As String) As Boolean
            Return OnRefreshingNode(New RefreshingNodeCancelEventArgs(sID, sInnerHTML))
        End Function

        ''' <summary>Replaces the whole element sID with sOuterHTML; False when a handler cancels.</summary>
        Public Overridable Function OnRefreshingNodeOuterHTML(ByVal sID As String, ByVal sOuterHTML As String) As Boolean
            Dim e As New RefreshingNodeCancelEventArgs(sID, String.Empty)
            e.OuterHTML = sOuterHTML
            Return OnRefreshingNode(e)
        End Function

        Protected Overridable Function OnRefreshingNode(ByVal e As RefreshingNodeCancelEventArgs) As Boolean
            RaiseEvent RefreshingNode(Me, e)
            Return Not e.Cancel
        End Function

        ''' <summary>Runs sScript in the shown page and returns its result (Nothing when nobody runs it or a handler cancels).</summary>
        Public Overridable Function OnEvokingScript(ByVal sScript As String) As Object
            Dim e As New EvokingScriptCancelEventArgs(sScript)
            RaiseEvent EvokingScript(Me, e)
            Return If(e.Cancel, Nothing, e.Result)
        End Function

        ''' <summary>Asks for credentials; Nothing when the user cancels or nobody answers.</summary>
        Public Overridable Function OnAuthenticatingUser(ByVal e As AuthenticatingUserCancelEventArgs) As AuthenticatingUserCancelEventArgs
            e.Cancel = True
            RaiseEvent AuthenticatingUser(Me, e)
            Return If(e.Cancel, Nothing, e)
        End Function
#End Region

#Region " Helpers "
        ''' <summary>The page name of an address: its path without the leading slashes ("home" when empty).</summary>
        Protected Shared Function proPageName(ByVal uURL As System.Uri) As String
            Dim sName As String = System.Uri.UnescapeDataString(uURL.AbsolutePath).TrimStart("/"c)
            Return If(String.IsNullOrEmpty(sName), "home", sName)
        End Function

        ''' <summary>The query of an address as name and value pairs (unescaped; a later name wins).</summary>
        Protected Shared Function proParseQuery(ByVal uURL As System.Uri) As Dictionary(Of String, String)
            Dim dicRet As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each sPair As String In uURL.Query.TrimStart("?"c).Split("&"c)
                If sPair.Length = 0 Then Continue For
                Dim iEqual As Integer = sPair.IndexOf("="c)
                Dim sKey As String = System.Uri.UnescapeDataString(If(iEqual < 0, sPair, sPair.Substring(0, iEqual)))
                dicRet(sKey) = If(iEqual < 0, String.Empty, System.Uri.UnescapeDataString(sPair.Substring(iEqual + 1).Replace("+", " ")))
            Next
            Return dicRet
        End Function

        ''' <summary>The parameters of a query string ("?a=1&amp;b=2") as name and value pairs (the pages' managers read them).</summary>
        Public Function GetURLQueryParameters(ByVal sQuery As String) As Dictionary(Of String, String)
            Return proParseQuery(New System.Uri("http://localhost/" & If(sQuery, String.Empty)))
        End Function

        ''' <summary>A type by its full name, in any assembly the program has loaded.</summary>
        Protected Shared Function proFindType(ByVal sTypeName As String) As Type
            For Each asm As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                Dim tFound As Type = asm.GetType(sTypeName, False, True)
                If tFound IsNot Nothing Then Return tFound
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Calls the public method sMethodName of tTarget (shared when objTarget is Nothing) whose
        ''' parameters all have a value by name in dicParameters or are optional, the one that takes
        ''' the most values; True unless it returns False.
        ''' </summary>
        Protected Shared Function proInvoke(ByVal tTarget As Type, ByVal objTarget As Object, ByVal sMethodName As String, ByVal dicParameters As Dictionary(Of String, String)) As Boolean
            Dim bfFlags As BindingFlags = BindingFlags.Public Or BindingFlags.IgnoreCase Or If(objTarget Is Nothing, BindingFlags.Static Or BindingFlags.FlattenHierarchy, BindingFlags.Instance)
            Dim miBest As MethodInfo = Nothing
            Dim objBestArgs() As Object = Nothing
            Dim iBestMatched As Integer = -1
            For Each mi As MethodInfo In tTarget.GetMethods(bfFlags)
                If Not String.Equals(mi.Name, sMethodName, StringComparison.OrdinalIgnoreCase) OrElse mi.IsGenericMethodDefinition Then Continue For
                Dim piParams() As ParameterInfo = mi.GetParameters()
                Dim objArgs(piParams.Length - 1) As Object
                Dim iMatched As Integer = 0
                Dim boFits As Boolean = True
                For i As Integer = 0 To piParams.Length - 1
                    Dim sValue As String = Nothing
                    If dicParameters IsNot Nothing AndAlso dicParameters.TryGetValue(piParams(i).Name, sValue) Then
                        Dim cConverter As System.ComponentModel.TypeConverter = System.ComponentModel.TypeDescriptor.GetConverter(piParams(i).ParameterType)
                        If piParams(i).ParameterType Is GetType(String) Then
                            objArgs(i) = sValue
                        ElseIf cConverter IsNot Nothing AndAlso cConverter.CanConvertFrom(GetType(String)) Then
                            objArgs(i) = cConverter.ConvertFromInvariantString(sValue)
                        Else
                            boFits = False
                            Exit For
                        End If
                        iMatched += 1
                    ElseIf piParams(i).IsOptional Then
                        objArgs(i) = piParams(i).DefaultValue
                    Else
                        boFits = False
                        Exit For
                    End If
                Next
                If boFits AndAlso iMatched > iBestMatched Then
                    miBest = mi
                    objBestArgs = objArgs
                    iBestMatched = iMatched
                End If
            Next
            If miBest Is Nothing Then Return False
            Dim objResult As Object = miBest.Invoke(objTarget, objBestArgs)
            Return Not (TypeOf objResult Is Boolean AndAlso Not CBool(objResult))
        End Function
#End Region

    End Class

End Namespace
