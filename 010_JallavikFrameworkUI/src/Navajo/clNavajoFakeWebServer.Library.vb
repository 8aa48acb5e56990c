' Members of clNavajoFakeWebServer that the home pages of 002 and 021 use: Library keeps the tags a page builds once (the side bar, the top bar, the
' brand link) under a key, and CreateTag makes the tag class that carries that key in its NAVPage
' attribute (e.g. "/*/*.*:AsideSidebar"), from the loaded assemblies.
Imports System.Reflection
Imports Jallavik.Framework.UI.Navajo.Attributes

Namespace Navajo

    Partial Public Class clNavajoFakeWebServer

        Private dicLibrary As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>The object kept under the key, or Nothing; setting Nothing removes it.</summary>
        Public Property Library(ByVal sKey As String) As Object
            Get
                Dim oRet As Object = Nothing
                dicLibrary.TryGetValue(sKey, oRet)
                Return oRet
            End Get
            Set(value As Object)
                If value Is Nothing Then
                    dicLibrary.Remove(sKey)
                Else
                    dicLibrary(sKey) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Creates the class of type T whose NAVPage attribute names sKey, with the given arguments;
        ''' a constructor parameter marked NAVParent that the arguments leave out gets Nothing (the
        ''' caller places the tag). Nothing when no such class is loaded.
        ''' </summary>
        Public Overridable Function CreateTag(Of T)(ByVal sKey As String, ByVal ParamArray oArgs() As Object) As T
            Dim cKey As New NAVPageAttribute(sKey)
            If oArgs Is Nothing Then oArgs = New Object() {}
            For Each ASM As Assembly In AppDomain.CurrentDomain.GetAssemblies
                Dim oTypes As Type()
                Try
                    oTypes = ASM.GetTypes
                Catch ex As ReflectionTypeLoadException
                    oTypes = ex.Types
                Catch ex As Exception
                    Continue For
                End Try
                For Each oTYP As Type In oTypes
                    If oTYP Is Nothing OrElse oTYP.IsAbstract OrElse Not GetType(T).IsAssignableFrom(oTYP) Then Continue For
                    Dim boFound As Boolean = False
                    For Each ATT As NAVPageAttribute In Attribute.GetCustomAttributes(oTYP, GetType(NAVPageAttribute), False)
                        If String.Equals(ATT.Name, cKey.Name, StringComparison.OrdinalIgnoreCase) Then boFound = True
                    Next
                    If Not boFound Then Continue For
                    For Each ctor As ConstructorInfo In oTYP.GetConstructors
                        Dim oValues As Object() = proMatchArguments(ctor.GetParameters, oArgs)
                        If oValues IsNot Nothing Then Return CType(ctor.Invoke(oValues), T)
                    Next
                Next
            Next
            Return Nothing
        End Function

        ' The arguments in order, with Nothing for a NAVParent parameter they leave out; Nothing when they don't fit.
        Private Shared Function proMatchArguments(ByVal pars As ParameterInfo(), ByVal oArgs As Object()) As Object()
            Dim boSkipParent As Boolean = (pars.Length = oArgs.Length + 1)
            If Not boSkipParent AndAlso pars.Length <> oArgs.Length Then Return Nothing
            Dim oValues(pars.Length - 1) As Object
            Dim iArg As Integer = 0
            For i As Integer = 0 To pars.Length - 1
                Dim tPar As Type = If(pars(i).ParameterType.IsByRef, pars(i).ParameterType.GetElementType, pars(i).ParameterType)
                If boSkipParent AndAlso pars(i).IsDefined(GetType(NAVParentAttribute), False) Then
                    boSkipParent = False
                    oValues(i) = Nothing
                    Continue For
                End If
                If iArg >= oArgs.Length Then Return Nothing
                Dim oArg As Object = oArgs(iArg)
                If oArg IsNot Nothing AndAlso Not tPar.IsInstanceOfType(oArg) Then Return Nothing
                If oArg Is Nothing AndAlso tPar.IsValueType Then Return Nothing
                oValues(i) = oArg
                iArg += 1
            Next
            If boSkipParent OrElse iArg <> oArgs.Length Then Return Nothing
            Return oValues
        End Function

        ' A link made by proCreateURL as a Uri, Nothing when none was made.
        Private Shared Function proToUri(ByVal sURL As String) As System.Uri
            If String.IsNullOrEmpty(sURL) Then Return Nothing
            ' proCreateURL puts "/" before page names that begin with one ("/home/search/results.html"): the path
            ' keeps one slash, as the pages read it back (LocalPath = "/home/search/results.html").
            Dim iPath As Integer = sURL.IndexOf("/"c, sURL.IndexOf("://") + 3)
            If iPath > 0 Then sURL = sURL.Substring(0, iPath) & "/" & sURL.Substring(iPath).TrimStart("/"c)
            Return New System.Uri(sURL)
        End Function

    End Class

End Namespace
