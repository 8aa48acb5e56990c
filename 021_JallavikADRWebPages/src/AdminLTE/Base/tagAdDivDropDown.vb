' Renders a div whose inner content can come from a caller-supplied provider delegate instead of
' child tags. The provider is consulted only while there are no child tags, as reported by
' Closing. In that case each read of HTML or InnerHTML invokes it through OnValueProviding, which
' stores the result in LastValue. proAppendInnerHTML then writes LastValue into the output,
' expanding a tag collection item by item or otherwise appending its ToString. Because LastValue
' is overwritten on every invocation, the provider runs once per read.
Imports System.Text
Imports Jallavik.ADR.Web.Core.Bootstrap.Core.Events
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports System

Namespace AdminLTE.Base

    ''' <summary>
    ''' An expandable drop down that can be displayed using the <see cref="tagDiv"/> tag..
    ''' </summary>
    ''' <typeparam name="T">The type of return value.</typeparam>
    Partial Public Class tagAdDivDropDown(Of T)
        Inherits tagDiv

        ''' <summary>
        ''' Result of the most recent OnValueProviding call. It is reset to Nothing whenever there
        ''' is no provider, the handler cancels, or it returns no value, so proAppendInnerHTML does
        ''' not render content from an earlier call.
        ''' </summary>
        Private objLastValue As T
        Private deleValueProvider As BsTagValueProviderEventHandler(Of T)

        Public Overridable Property LastValue As T
            Get
                Return Me.objLastValue
            End Get
            Protected Set(value As T)
                Me.objLastValue = value
            End Set
        End Property

        Public Overridable Property ValueProvider As BsTagValueProviderEventHandler(Of T)
            Protected Get
                Return Me.deleValueProvider
            End Get
            Set(value As BsTagValueProviderEventHandler(Of T))
                ' Assigning Nothing drops every handler at once. Any other value is added to the
                ' existing invocation list instead of replacing it, so assigning twice makes both
                ' handlers run in assignment order on the same args object, and the last one's
                ' Cancel and Value decide the outcome.
                If value Is Nothing Then
                    Me.deleValueProvider = Nothing
                ElseIf Me.deleValueProvider Is Nothing Then
                    Me.deleValueProvider = value
                Else
                    Me.deleValueProvider = DirectCast([Delegate].Combine(Me.deleValueProvider, value), BsTagValueProviderEventHandler(Of T))
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property Closing As enClosingTag
            Get
                ' Start only when a provider exists and there are no child tags (Tags is Nothing
                ' or empty). With one child tag, or with no provider, Empty is returned; HTML and
                ' InnerHTML then skip the provider and proAppendInnerHTML appends nothing.
                Return If(Me.ValueProvider IsNot Nothing AndAlso (Me.Tags Is Nothing OrElse Me.Tags.Count = 0), enClosingTag.Start, enClosingTag.Empty)
            End Get
        End Property

        ''' <summary>
        ''' The render mode is fixed: the setter ignores the value passed and stores Dynamic.
        ''' </summary>
        Public Overrides Property RenderMode As enTagRenderMode
            Get
                Return enTagRenderMode.Dynamic
            End Get
            Set(value As enTagRenderMode)
                MyBase.RenderMode = enTagRenderMode.Dynamic
            End Set
        End Property

        Public Overrides Property HTML As String
            Get
                ' Refreshes LastValue before the base class builds the markup, so content produced
                ' during that build comes from a fresh provider call. Each read of this property
                ' calls the provider again.
                If Me.Closing <> enClosingTag.Empty Then
                    Me.OnValueProviding(False)
                End If

                Return MyBase.HTML
            End Get
            Protected Set(value As String)
                MyBase.HTML = value
            End Set
        End Property

        Public Overrides ReadOnly Property InnerHTML As String
            Get
                ' Same refresh as in HTML, so reading InnerHTML also triggers one provider call
                ' per read.
                If Me.Closing <> enClosingTag.Empty Then
                    Me.OnValueProviding(False)
                End If

                Return MyBase.InnerHTML
            End Get
        End Property

        ''' <summary>
        ''' Writes LastValue as inner content and returns True only when LastValue was written. A
        ''' Nothing builder is handed to the base implementation instead, and a Nothing LastValue
        ''' yields False with nothing written.
        ''' </summary>
        Protected Overrides Function proAppendInnerHTML(ByRef sbSource As StringBuilder) As Boolean
            Dim boRet As Boolean = False

            If Me.Closing <> enClosingTag.Empty Then
                Dim cTags As INavajoTagCollection

                If sbSource IsNot Nothing Then
                    If Me.LastValue IsNot Nothing Then
                        If TypeOf (Me.LastValue) Is INavajoTagCollection Then
                            cTags = DirectCast(Me.LastValue, INavajoTagCollection)

                            ' Example: a collection holding a tag, the string "x" and Nothing
                            ' appends the tag's HTML, passes "x" through proAppendInnerLine, and
                            ' skips the Nothing item.
                            For Each TMP In cTags
                                If TMP IsNot Nothing Then
                                    If TypeOf (TMP) Is INavajoTag Then
                                        sbSource.Append(DirectCast(TMP, INavajoTag).HTML)
                                    Else
                                        Me.proAppendInnerLine(sbSource, TMP.ToString)
                                    End If
                                End If
                            Next
                        Else
                            ' Any other value, such as a string or number, is written through its
                            ' ToString as is.
                            sbSource.Append(Me.LastValue.ToString)
                        End If

                        boRet = True
                    End If
                Else
                    boRet = MyBase.proAppendInnerHTML(sbSource)
                End If
            End If

            Return boRet
        End Function

        ''' <summary>
        ''' Invokes the provider and returns True only when it neither cancels nor leaves Value as
        ''' Nothing. boExtended selects BsTagValueProviderCancelEventArgs(Of T), built with this
        ''' tag, over plain CancelEventArgs(Of T); the HTML and InnerHTML getters pass False.
        ''' </summary>
        Protected Function OnValueProviding(boExtended As Boolean) As Boolean
            Dim boRet As Boolean = False
            Dim objVal As Object = Nothing

            If Me.ValueProvider IsNot Nothing Then
                ' crea il tipo corretto per il valore.
                Dim objArgs As CancelEventArgs(Of T) = If(Not boExtended, New CancelEventArgs(Of T),
                                                            New BsTagValueProviderCancelEventArgs(Of T)(Me)
                                                         )

                ' Cleared before the call so that a handler must set Cancel explicitly to reject
                ' the value.
                objArgs.Cancel = False
                Me.ValueProvider.Invoke(Me, objArgs)

                boRet = (Not objArgs.Cancel) AndAlso (Not objArgs.Value Is Nothing)
                objVal = If(boRet, objArgs.Value, Nothing)

                If boRet Then
                    objVal = objArgs.Value

                    ' The handler's class, id and style replace this tag's own only when the args
                    ' object implements INavajoGlobalAttributes and the call succeeded; a
                    ' cancelled call leaves them untouched.
                    If TypeOf objArgs Is INavajoGlobalAttributes Then
                        Dim objAttributes As INavajoGlobalAttributes = DirectCast(objArgs, INavajoGlobalAttributes)

                        ' sovrascrive gli attributi globali dalla risposta dell'evento.
                        Me.[class] = objAttributes.[class]
                        Me.id = objAttributes.id
                        Me.style = objAttributes.style
                    End If
                End If
            End If

            ' Runs on every path, including when no provider is set, so LastValue mirrors this
            ' call's outcome rather than an earlier one.
            Me.LastValue = objVal

            Return boRet
        End Function

        ''' <summary>
        ''' Initializes a new instance of <see cref="tagAdDivDropDown(Of T)"/> object.
        ''' </summary>
        ''' <param name="cParentTagNEW">The parent tag.</param>
        Public Sub New(ByRef cParentTagNEW As INavajoTag)
            ' Overloads without a provider pass Nothing, so Closing stays Empty and no provider
            ' call happens until ValueProvider is assigned. Omitted class, id and style default to
            ' empty strings, and omitted attributes default to Nothing.
            Me.New(Nothing, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag,
                       ByVal sClassNEW As String)
            Me.New(Nothing, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag,
                       ByVal sClassNEW As String,
                       ByVal sIDNEW As String)
            Me.New(Nothing, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag,
                       ByVal sClassNEW As String,
                       ByVal sIDNEW As String,
                       ByVal sStyleNEW As String)
            Me.New(Nothing, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag,
                       ByVal cAttributesNEW() As clNavajoTagAttribute)
            Me.New(Nothing, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag,
                       ByVal sClassNEW As String,
                       ByVal cAttributesNEW() As clNavajoTagAttribute)
            Me.New(Nothing, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag,
                       ByVal sClassNEW As String,
                       ByVal sIDNEW As String,
                       ByVal cAttributesNEW() As clNavajoTagAttribute)
            Me.New(Nothing, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag,
                       ByVal sClassNEW As String,
                       ByVal sIDNEW As String,
                       ByVal sStyleNEW As String,
                       ByVal cAttributesNEW() As clNavajoTagAttribute)
            Me.New(Nothing, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)
        End Sub

        ''' <summary>
        ''' Initializes a new instance of <see cref="tagAdDivDropDown(Of T)"/> object.
        ''' </summary>
        ''' <param name="deleValueProviderNEW">The <see cref="BsTagValueProviderEventHandler(Of T)">delegate</see> managing the value.</param>
        ''' <param name="cParentTagNEW">The parent tag.</param>
        Public Sub New(ByVal deleValueProviderNEW As BsTagValueProviderEventHandler(Of T),
                       ByRef cParentTagNEW As INavajoTag)
            ' Provider overloads mirror the ones above, passing the delegate through instead of
            ' Nothing.
            Me.New(deleValueProviderNEW, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal deleValueProviderNEW As BsTagValueProviderEventHandler(Of T),
                       ByRef cParentTagNEW As INavajoTag,
                       ByVal sClassNEW As String)
            Me.New(deleValueProviderNEW, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal deleValueProviderNEW As BsTagValueProviderEventHandler(Of T),
                       ByRef cParentTagNEW As INavajoTag,
                       ByVal sClassNEW As String,
                       ByVal sIDNEW As String)
            Me.New(deleValueProviderNEW, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal deleValueProviderNEW As BsTagValueProviderEventHandler(Of T),
                       ByRef cParentTagNEW As INavajoTag,
                       ByVal sClassNEW As String,
                       ByVal sIDNEW As String,
                       ByVal sStyleNEW As String)
            Me.New(deleValueProviderNEW, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
        End Sub

        Public Sub New(ByVal deleValueProviderNEW As BsTagValueProviderEventHandler(Of T),
                       ByRef cParentTagNEW As INavajoTag,
                       ByVal cAttributesNEW() As clNavajoTagAttribute)
            Me.New(deleValueProviderNEW, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByVal deleValueProviderNEW As BsTagValueProviderEventHandler(Of T),
                       ByRef cParentTagNEW As INavajoTag,
                       ByVal sClassNEW As String,
                       ByVal cAttributesNEW() As clNavajoTagAttribute)
            Me.New(deleValueProviderNEW, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByVal deleValueProviderNEW As BsTagValueProviderEventHandler(Of T),
                       ByRef cParentTagNEW As INavajoTag,
                       ByVal sClassNEW As String,
                       ByVal sIDNEW As String,
                       ByVal cAttributesNEW() As clNavajoTagAttribute)
            Me.New(deleValueProviderNEW, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
        End Sub

    End Class

End Namespace
