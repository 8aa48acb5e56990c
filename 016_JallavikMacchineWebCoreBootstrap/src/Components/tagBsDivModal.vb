' Builds the HTML tag tree of a Bootstrap modal on top of the Navajo tag classes. The tree has an
' outer div carrying the modal classes and dialog attributes, an inner dialog div, a content div,
' and header, title, body and footer sections created on demand under the content div. Every
' constructor funnels into one full constructor, which computes the class strings with
' GetClassName and the attribute array with GetAttributes before creating the dialog and content
' divs. The section properties share the lazily filled child fields. Reading Body or Footer for
' the first time disposes the sections above it, so callers fill the header, then the body, then
' the footer, in that order.
Imports System.Text
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums
Imports Jallavik.Macchine.Web.Core.Bootstrap.Javascript

Namespace Components
  ''' <summary>
  ''' The outer modal element is this div itself. ModalDialog and ModalContent are fixed for the
  ''' instance's life, while Header, HeaderH4, Body and Footer stay Nothing until first read.
  ''' </summary>
  Public Class tagBsDivModal
    Inherits tagDiv

    ''' <summary>The id of the modal's title, from the modal's id (Bootstrap's "myModalLabel").</summary>
    Private Const TITLE_LABEL_MASK As String = "{0}Label"
    ''' <summary>
    ''' Set after Dispose has attempted its child cleanup, so a later Dispose call skips the
    ''' children and only reaches the base Dispose again.
    ''' </summary>
    Private disposedValue As Boolean

    ''' <summary>
    ''' Shorthand that always asks for the fade class; for example sClass "wide" gives "modal fade
    ''' wide".
    ''' </summary>
    Public Shared Function GetClassName(ByVal sClass As String) As String
      Return GetClassName(enBsModalFade.fade, sClass)
    End Function
    ''' <summary>
    ''' Builds the outer div's class list from "modal", then the fade member's name, then the
    ''' caller's classes. With enBsModalFade.none and "x" the result is "modal x"; with fade and an
    ''' empty or null sClass it is "modal fade".
    ''' </summary>
    Public Shared Function GetClassName(ByVal byFade As enBsModalFade, ByVal sClass As String) As String
      Dim sb As New StringBuilder("modal")
      ' Compares underlying enum values, so none, and any member whose value is not above none,
      ' adds nothing to the list.
      If byFade > enBsModalFade.none Then
        sb.Append(" ")
        ' The enum member name becomes the CSS class once underscores turn into hyphens, which
        ' identifiers cannot contain; a member named a_b would give "a-b".
        sb.Append(byFade.ToString.Replace("_"c, "-"c))
      End If
      ' Null and empty both skip the separator, so no trailing blank is produced.
      If Not String.IsNullOrEmpty(sClass) Then
        sb.Append(" ")
        sb.Append(sClass)
      End If
      Return sb.ToString
    End Function
    ''' <summary>
    ''' Class list for the inner dialog div, starting with "modal-dialog" and appending the vertical
    ''' alignment and then the size, each name converted the same way; with both set to none the
    ''' result is just "modal-dialog".
    ''' </summary>
    Public Shared Function GetClassName(ByVal byVerticalAlign As enBsModalVerticalAlign, ByVal bySize As enBsModalSizes) As String
      Dim sb As New StringBuilder("modal-dialog")
      If byVerticalAlign > enBsModalVerticalAlign.none Then
        sb.Append(" ")
        sb.Append(byVerticalAlign.ToString.Replace("_"c, "-"c))
      End If
      If bySize > enBsModalSizes.none Then
        sb.Append(" ")
        sb.Append(bySize.ToString.Replace("_"c, "-"c))
      End If
      Return sb.ToString
    End Function
    ''' <summary>
    ''' Built on first read and then the same instance goes into every modal's attribute array, so
    ''' any change to it would show on every modal. A tabindex of -1 lets script focus the element
    ''' without putting it in keyboard tab order.
    ''' </summary>
    Protected Shared ReadOnly Property TabIndex As clNavajoTagAttribute
      Get
        If attrTabIndex Is Nothing Then attrTabIndex = New clNavajoTagAttribute("tabindex", "-1")
        Return attrTabIndex
      End Get
    End Property : Private Shared attrTabIndex As clNavajoTagAttribute
    ''' <summary>
    ''' Role for the outer div, built once and shared in the same way as TabIndex.
    ''' </summary>
    Protected Shared ReadOnly Property RoleDialog As clNavajoTagAttribute
      Get
        If attrRoleDialog Is Nothing Then attrRoleDialog = New clNavajoTagAttribute("role", "dialog")
        Return attrRoleDialog
      End Get
    End Property : Private Shared attrRoleDialog As clNavajoTagAttribute
    ''' <summary>
    ''' Goes on the inner modal-dialog div, not the outer one; built once and shared.
    ''' </summary>
    Protected Shared ReadOnly Property RoleDocument As clNavajoTagAttribute
      Get
        If attrRoleDocument Is Nothing Then attrRoleDocument = New clNavajoTagAttribute("role", "document")
        Return attrRoleDocument
      End Get
    End Property : Private Shared attrRoleDocument As clNavajoTagAttribute

    ''' <summary>
    ''' Shortcut that marks the modal hidden and adds no extra attributes.
    ''' </summary>
    Protected Shared Function GetAttributes(ByVal sID As String) As clNavajoTagAttribute()
      Return GetAttributes(sID, True, Nothing)
    End Function
    ''' <summary>
    ''' Same as the full overload with no caller attributes.
    ''' </summary>
    Protected Shared Function GetAttributes(ByVal sID As String,
                                            ByVal isHidden As Boolean) As clNavajoTagAttribute()
      Return GetAttributes(sID, isHidden, Nothing)
    End Function
    ''' <summary>
    ''' Assembles the outer div's attributes in a fixed order: tabindex, role, aria-labelledby when
    ''' an id is given, aria-hidden when isHidden is set, then the caller's own attributes. For id
    ''' "dlg" with isHidden True and no extras the array holds four entries, the third being
    ''' aria-labelledby "dlgLabel".
    ''' </summary>
    Protected Shared Function GetAttributes(ByVal sID As String,
                                            ByVal isHidden As Boolean,
                                            ByVal cAttributesNEW() As clNavajoTagAttribute) As clNavajoTagAttribute()
      Dim cTARRAY As New List(Of clNavajoTagAttribute) From {TabIndex, RoleDialog}
      ' Uses the same mask as HeaderH4, so the attribute names the title heading's id; with no id
      ' there is nothing to point at and the attribute is left out.
      If Not String.IsNullOrEmpty(sID) Then cTARRAY.Add(New clNavajoTagAttribute("aria-labelledby",
                                                                                String.Format(TITLE_LABEL_MASK, sID)))
      ' Added before the caller's attributes, so those always come last.
      If isHidden Then cTARRAY.Add(jsBsModals.AriaHidden)
      ' A null or empty array adds nothing; otherwise entries are appended as given, with no check
      ' against the built-in ones above.
      If cAttributesNEW IsNot Nothing AndAlso
      Not (cAttributesNEW.Length = 0) Then
        cTARRAY.AddRange(cAttributesNEW)
      End If
      Return cTARRAY.ToArray
    End Function
    ''' <summary>
    ''' Created on first read as a "modal-header" div inside the content div; reading HeaderH4 also
    ''' creates it. Once Body or Footer has been created this field is Nothing again, and a later
    ''' read makes a new header div.
    ''' </summary>
    Public Overridable ReadOnly Property Header As tagDiv
      Get
        If tagDivModalHeader Is Nothing Then tagDivModalHeader = New tagDiv(ModalContent, "modal-header")
        Return tagDivModalHeader
      End Get
    End Property : Private tagDivModalHeader As tagDiv
    ''' <summary>
    ''' Level-4 heading with class "modal-title" placed inside Header. Its id matches the
    ''' aria-labelledby that GetAttributes sets: for modal id "dlg" the heading id is "dlgLabel",
    ''' and with no modal id it gets an empty id.
    ''' </summary>
    Public Overridable ReadOnly Property HeaderH4 As tagH
      Get
        If tagH4Header Is Nothing Then
          tagH4Header = New tagH(4, Header, "modal-title",
                                 If(String.IsNullOrEmpty(id), String.Empty,
                                    String.Format(TITLE_LABEL_MASK, id)))
        End If
        Return tagH4Header
      End Get
    End Property : Private tagH4Header As tagH
    ''' <summary>
    ''' Created on first read as a "modal-body" div inside the content div.
    ''' </summary>
    Public Overridable ReadOnly Property Body As tagDiv
      Get
        ' The first creation disposes the title heading and then the header div, child before
        ' parent, and clears both fields. Everything for the header therefore has to be written
        ' before Body is first read; later reads return the existing body without touching the
        ' header.
        If tagDivModalBody Is Nothing Then
          If tagH4Header IsNot Nothing Then
            tagH4Header.Dispose()
            tagH4Header = Nothing
          End If
          If tagDivModalHeader IsNot Nothing Then
            tagDivModalHeader.Dispose()
            tagDivModalHeader = Nothing
          End If

          ' Parented to the content div, the same as the header and footer, so the three sections
          ' are siblings.
          tagDivModalBody = New tagDiv(ModalContent, "modal-body")
        End If
        Return tagDivModalBody
      End Get
    End Property : Private tagDivModalBody As tagDiv
    ''' <summary>
    ''' Created on first read as a "modal-footer" div inside the content div, so it must be the last
    ''' section filled. After it exists, reading Header or Body again creates new divs because their
    ''' fields are cleared here.
    ''' </summary>
    Public Overridable ReadOnly Property Footer As tagDiv
      Get
        ' Each earlier section is disposed and cleared only if it was created, so a footer can be
        ' made without any header or body.
        If tagDivModalFooter Is Nothing Then
          If tagH4Header IsNot Nothing Then
            tagH4Header.Dispose()
            tagH4Header = Nothing
          End If
          If tagDivModalHeader IsNot Nothing Then
            tagDivModalHeader.Dispose()
            tagDivModalHeader = Nothing
          End If
          ' The body is closed last among the earlier sections, after the header it follows.
          If tagDivModalBody IsNot Nothing Then
            tagDivModalBody.Dispose()
            tagDivModalBody = Nothing
          End If

          tagDivModalFooter = New tagDiv(ModalContent, "modal-footer")
        End If
        Return tagDivModalFooter
      End Get
    End Property : Private tagDivModalFooter As tagDiv
    ''' <summary>
    ''' Inner div holding the dialog classes and role document, created by the constructor as a
    ''' direct child of this modal and never replaced.
    ''' </summary>
    Protected Overridable ReadOnly Property ModalDialog As tagDiv
      Get
        Return tagDivModalDialog
      End Get
    End Property : Private ReadOnly tagDivModalDialog As tagDiv
    ''' <summary>
    ''' Div with class "modal-content" inside ModalDialog; parent of every header, body and footer
    ''' div that the section properties create.
    ''' </summary>
    Protected Overridable ReadOnly Property ModalContent As tagDiv
      Get
        Return tagDivModalContent
      End Get
    End Property : Private ReadOnly tagDivModalContent As tagDiv

    ''' <summary>
    ''' Disposes in nesting order: the heading before its header, then body and footer, then the
    ''' content div before the dialog div, and only then the base div. This way each child is
    ''' disposed before the tag that contains it.
    ''' </summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
      Try
        ' A repeat call skips this block, but the flag and the base Dispose below still run on
        ' every call.
        If (Not Me.disposedValue) Then

          ' Child tags are disposed whether disposing is True or False.
          If tagH4Header IsNot Nothing Then tagH4Header.Dispose()
          If tagDivModalHeader IsNot Nothing Then tagDivModalHeader.Dispose()
          If tagDivModalBody IsNot Nothing Then tagDivModalBody.Dispose()
          If tagDivModalFooter IsNot Nothing Then tagDivModalFooter.Dispose()
          tagDivModalContent.Dispose()
          tagDivModalDialog.Dispose()
        End If
      Catch ex As Exception
      End Try

      ' Reached even when a child's Dispose threw, because the catch above swallows the exception;
      ' any children after the one that threw are left undisposed.
      Me.disposedValue = True
      ' Called last, after the children, so the outer div is the final tag disposed.
      MyBase.Dispose(disposing)
    End Sub


    ''' <summary>
    ''' Constructors without a parent tag route through the seven-argument overload, which passes
    ''' Nothing as the parent. The defaults here are size none, vertical alignment none and fade, so
    ''' class "x" with id "dlg" gives an outer class of "modal fade x".
    ''' </summary>
    Public Sub New(ByVal sClassNEW As String,
                   ByVal sIDNEW As String)
      Me.New(enBsModalSizes.none, enBsModalVerticalAlign.none, enBsModalFade.fade,
             sClassNEW, sIDNEW, String.Empty, Nothing)
    End Sub
    ''' <summary>
    ''' This group of overloads takes a parent and fills any missing class, id or style with empty
    ''' strings and any missing attributes with Nothing; size, alignment and fade keep their
    ''' defaults.
    ''' </summary>
    Public Sub New(ByRef cParentTagNEW As INavajoTag)
      Me.New(enBsModalSizes.none, enBsModalVerticalAlign.none, enBsModalFade.fade,
             cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
    End Sub
    Public Sub New(ByRef cParentTagNEW As INavajoTag,
                   ByVal sClassNEW As String)
      Me.New(enBsModalSizes.none, enBsModalVerticalAlign.none, enBsModalFade.fade,
             cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
    End Sub
    Public Sub New(ByRef cParentTagNEW As INavajoTag,
                   ByVal sClassNEW As String, ByVal sIDNEW As String)
      Me.New(enBsModalSizes.none, enBsModalVerticalAlign.none, enBsModalFade.fade,
             cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
    End Sub
    Public Sub New(ByRef cParentTagNEW As INavajoTag,
                   ByVal sClassNEW As String, ByVal sIDNEW As String,
                   ByVal sStyleNEW As String)
      Me.New(enBsModalSizes.none, enBsModalVerticalAlign.none, enBsModalFade.fade,
             cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
    End Sub
    Public Sub New(ByRef cParentTagNEW As INavajoTag,
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
      Me.New(enBsModalSizes.none, enBsModalVerticalAlign.none, enBsModalFade.fade,
             cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
    End Sub
    Public Sub New(ByRef cParentTagNEW As INavajoTag,
                   ByVal sClassNEW As String,
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
      Me.New(enBsModalSizes.none, enBsModalVerticalAlign.none, enBsModalFade.fade,
             cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
    End Sub
    Public Sub New(ByRef cParentTagNEW As INavajoTag,
                   ByVal sClassNEW As String, ByVal sIDNEW As String,
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
      Me.New(enBsModalSizes.none, enBsModalVerticalAlign.none, enBsModalFade.fade,
             cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
    End Sub
    Public Sub New(ByRef cParentTagNEW As INavajoTag,
                   ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String,
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
      Me.New(enBsModalSizes.none, enBsModalVerticalAlign.none, enBsModalFade.fade,
             cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)
    End Sub

    ''' <summary>
    ''' Same overload pattern with an explicit size; vertical alignment stays none and fade stays
    ''' on.
    ''' </summary>
    Public Sub New(ByVal bySize As enBsModalSizes,
                   ByVal sClassNEW As String,
                   ByVal sIDNEW As String)
      Me.New(bySize, enBsModalVerticalAlign.none, enBsModalFade.fade,
             sClassNEW, sIDNEW, String.Empty, Nothing)
    End Sub
    Public Sub New(ByVal bySize As enBsModalSizes,
                   ByRef cParentTagNEW As INavajoTag)
      Me.New(bySize, enBsModalVerticalAlign.none, enBsModalFade.fade,
             cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
    End Sub
    Public Sub New(ByVal bySize As enBsModalSizes,
                   ByRef cParentTagNEW As INavajoTag,
                   ByVal sClassNEW As String)
      Me.New(bySize, enBsModalVerticalAlign.none, enBsModalFade.fade,
             cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
    End Sub
    Public Sub New(ByVal bySize As enBsModalSizes,
                   ByRef cParentTagNEW As INavajoTag,
                   ByVal sClassNEW As String, ByVal sIDNEW As String)
      Me.New(bySize, enBsModalVerticalAlign.none, enBsModalFade.fade,
             cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
    End Sub
    Public Sub New(ByVal bySize As enBsModalSizes,
                   ByRef cParentTagNEW As INavajoTag,
                   ByVal sClassNEW As String, ByVal sIDNEW As String,
                   ByVal sStyleNEW As String)
      Me.New(bySize, enBsModalVerticalAlign.none, enBsModalFade.fade,
             cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
    End Sub
    Public Sub New(ByVal bySize As enBsModalSizes,
                   ByRef cParentTagNEW As INavajoTag,
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
      Me.New(bySize, enBsModalVerticalAlign.none, enBsModalFade.fade,
             cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
    End Sub
    Public Sub New(ByVal bySize As enBsModalSizes,
                   ByRef cParentTagNEW As INavajoTag,
                   ByVal sClassNEW As String,
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
      Me.New(bySize, enBsModalVerticalAlign.none, enBsModalFade.fade,
             cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
    End Sub
    Public Sub New(ByVal bySize As enBsModalSizes,
                   ByRef cParentTagNEW As INavajoTag,
                   ByVal sClassNEW As String, ByVal sIDNEW As String,
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
      Me.New(bySize, enBsModalVerticalAlign.none, enBsModalFade.fade,
             cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
    End Sub
    Public Sub New(ByVal bySize As enBsModalSizes,
                   ByRef cParentTagNEW As INavajoTag,
                   ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String,
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
      Me.New(bySize, enBsModalVerticalAlign.none, enBsModalFade.fade,
             cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)
    End Sub

    ''' <summary>
    ''' Adds an explicit vertical alignment; fade still defaults to on.
    ''' </summary>
    Public Sub New(ByVal bySize As enBsModalSizes, ByVal byVerticalAlign As enBsModalVerticalAlign,
                   ByVal sClassNEW As String, ByVal sIDNEW As String)
      Me.New(bySize, byVerticalAlign, enBsModalFade.fade,
             sClassNEW, sIDNEW, String.Empty, Nothing)
    End Sub
    Public Sub New(ByVal bySize As enBsModalSizes, ByVal byVerticalAlign As enBsModalVerticalAlign,
                   ByRef cParentTagNEW As INavajoTag)
      Me.New(bySize, byVerticalAlign, enBsModalFade.fade,
             cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
    End Sub
    Public Sub New(ByVal bySize As enBsModalSizes, ByVal byVerticalAlign As enBsModalVerticalAlign,
                   ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String)
      Me.New(bySize, byVerticalAlign, enBsModalFade.fade,
             cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
    End Sub
    Public Sub New(ByVal bySize As enBsModalSizes, ByVal byVerticalAlign As enBsModalVerticalAlign,
                   ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String)
      Me.New(bySize, byVerticalAlign, enBsModalFade.fade,
             cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
    End Sub
    Public Sub New(ByVal bySize As enBsModalSizes, ByVal byVerticalAlign As enBsModalVerticalAlign,
                   ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String,
                   ByVal sStyleNEW As String)
      Me.New(bySize, byVerticalAlign, enBsModalFade.fade,
             cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
    End Sub
    Public Sub New(ByVal bySize As enBsModalSizes, ByVal byVerticalAlign As enBsModalVerticalAlign,
                   ByRef cParentTagNEW As INavajoTag, ByVal cAttributesNEW() As clNavajoTagAttribute)
      Me.New(bySize, byVerticalAlign, enBsModalFade.fade,
             cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
    End Sub
    Public Sub New(ByVal bySize As enBsModalSizes, ByVal byVerticalAlign As enBsModalVerticalAlign,
                   ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String,
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
      Me.New(bySize, byVerticalAlign, enBsModalFade.fade,
             cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
    End Sub
    Public Sub New(ByVal bySize As enBsModalSizes, ByVal byVerticalAlign As enBsModalVerticalAlign,
                   ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String,
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
      Me.New(bySize, byVerticalAlign, enBsModalFade.fade,
             cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
    End Sub
    Public Sub New(ByVal bySize As enBsModalSizes, ByVal byVerticalAlign As enBsModalVerticalAlign,
                   ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String,
                   ByVal sStyleNEW As String,
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
      Me.New(bySize, byVerticalAlign, enBsModalFade.fade,
             cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)
    End Sub

    ''' <summary>
    ''' Fade is explicit from here on, so passing enBsModalFade.none drops the fade class and the
    ''' outer class becomes "modal" plus any caller class.
    ''' </summary>
    Public Sub New(ByVal bySize As enBsModalSizes, ByVal byVerticalAlign As enBsModalVerticalAlign, ByVal byFade As enBsModalFade,
                   ByVal sClassNEW As String, ByVal sIDNEW As String)
      Me.New(bySize, byVerticalAlign, byFade, sClassNEW, sIDNEW, String.Empty, Nothing)
    End Sub
    Public Sub New(ByVal bySize As enBsModalSizes, ByVal byVerticalAlign As enBsModalVerticalAlign, ByVal byFade As enBsModalFade,
                   ByRef cParentTagNEW As INavajoTag)
      Me.New(bySize, byVerticalAlign, byFade,
             cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
    End Sub
    Public Sub New(ByVal bySize As enBsModalSizes, ByVal byVerticalAlign As enBsModalVerticalAlign, ByVal byFade As enBsModalFade,
                   ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String)
      Me.New(bySize, byVerticalAlign, byFade,
             cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
    End Sub
    Public Sub New(ByVal bySize As enBsModalSizes, ByVal byVerticalAlign As enBsModalVerticalAlign, ByVal byFade As enBsModalFade,
                   ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String)
      Me.New(bySize, byVerticalAlign, byFade,
             cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
    End Sub
    Public Sub New(ByVal bySize As enBsModalSizes, ByVal byVerticalAlign As enBsModalVerticalAlign, ByVal byFade As enBsModalFade,
                   ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String)
      Me.New(bySize, byVerticalAlign, byFade,
             cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
    End Sub
    Public Sub New(ByVal bySize As enBsModalSizes, ByVal byVerticalAlign As enBsModalVerticalAlign, ByVal byFade As enBsModalFade,
                   ByRef cParentTagNEW As INavajoTag, ByVal cAttributesNEW() As clNavajoTagAttribute)
      Me.New(bySize, byVerticalAlign, byFade,
             cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
    End Sub
    Public Sub New(ByVal bySize As enBsModalSizes, ByVal byVerticalAlign As enBsModalVerticalAlign, ByVal byFade As enBsModalFade,
                   ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
      Me.New(bySize, byVerticalAlign, byFade,
             cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
    End Sub
    Public Sub New(ByVal bySize As enBsModalSizes, ByVal byVerticalAlign As enBsModalVerticalAlign, ByVal byFade As enBsModalFade,
                   ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
      Me.New(bySize, byVerticalAlign, byFade,
             cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
    End Sub
    ''' <summary>
    ''' Parentless full form that forwards Nothing as the parent to the constructor below.
    ''' </summary>
    Public Sub New(ByVal bySize As enBsModalSizes, ByVal byVerticalAlign As enBsModalVerticalAlign, ByVal byFade As enBsModalFade,
                   ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
      Me.New(bySize, byVerticalAlign, byFade, Nothing, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)
    End Sub
    ''' <summary>
    ''' Target of every other constructor; all tree setup happens here.
    ''' </summary>
    Public Sub New(ByVal bySize As enBsModalSizes, ByVal byVerticalAlign As enBsModalVerticalAlign, ByVal byFade As enBsModalFade,
                   ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
      ' The outer div always gets aria-hidden because isHidden is passed as True, and its
      ' aria-labelledby follows sIDNEW. GetClassName and GetAttributes are Shared, so they can run
      ' inside the MyBase.New argument list before the instance exists.
      MyBase.New(cParentTagNEW, GetClassName(byFade, sClassNEW), sIDNEW, sStyleNEW, GetAttributes(sIDNEW, True, cAttributesNEW))
      ' Created after the base call so Me can be its parent; with size and alignment both none its
      ' class is just "modal-dialog".
      tagDivModalDialog = New tagDiv(Me, GetClassName(byVerticalAlign, bySize), {RoleDocument})
      ' Sits under the dialog div, giving the fixed chain modal, modal-dialog, modal-content that
      ' the section properties build on.
      tagDivModalContent = New tagDiv(tagDivModalDialog, "modal-content")
      ' Sections start empty, and each one is created on its first property read.
      Me.tagDivModalHeader = Nothing
      Me.tagH4Header = Nothing
      Me.tagDivModalBody = Nothing
      Me.tagDivModalFooter = Nothing
    End Sub
  End Class
End Namespace
