' Two div wrappers for Bootstrap tab markup: a container whose class always starts with
' "tab-content", and a panel that can only be built under such a container. Every container
' overload chains to its five-argument constructor, which adds the prefix before calling the base
' tagDiv constructor. Panel overloads call tagDiv directly and leave their class unchanged.
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums

Namespace Components
	Public Class tagBsDivTabContent : Inherits tagDiv

		'-
		Public Sub New(ByRef cParentTagNEW As INavajoTag)
			' Missing arguments become String.Empty or Nothing, so this gives a class of
			' "tab-content " with a trailing space.
			Me.New(cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
		End Sub
		Public Sub New(ByRef cParentTagNEW As INavajoTag, sClassNEW As String)
			Me.New(cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
		End Sub
		Public Sub New(ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String)
			Me.New(cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
		End Sub
		Public Sub New(ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
			Me.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
		End Sub
		Public Sub New(ByRef cParentTagNEW As INavajoTag, cAttributesNEW() As clNavajoTagAttribute)
			Me.New(cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
		End Sub
		Public Sub New(ByRef cParentTagNEW As INavajoTag, sClassNEW As String, cAttributesNEW() As clNavajoTagAttribute)
			Me.New(cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
		End Sub
		Public Sub New(ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, cAttributesNEW() As clNavajoTagAttribute)
			Me.New(cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
		End Sub
		Public Sub New(ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String, cAttributesNEW() As clNavajoTagAttribute)
			' The caller's class is joined after the fixed prefix with a space. For example, "fade
			' in" gives "tab-content fade in", and an empty class gives "tab-content ".
			MyBase.New(cParentTagNEW, "tab-content " & sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)
		End Sub
	End Class     'tagBsDivTabContent
	''' <summary>
	''' Every panel overload takes its parent typed as tagBsDivTabContent and needs an ID. Unlike
	''' the container, the panel adds no class of its own: sClassNEW reaches tagDiv exactly as
	''' given.
	''' </summary>
	Public Class tagBsDivTabPanel : Inherits tagDiv

		'-
		Public Sub New(ByRef cParentTagNEW As tagBsDivTabContent, sIDNEW As String)
			MyBase.New(cParentTagNEW, String.Empty, sIDNEW, String.Empty, Nothing)
		End Sub
		Public Sub New(ByRef cParentTagNEW As tagBsDivTabContent, sClassNEW As String, sIDNEW As String)
			MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
		End Sub
		Public Sub New(ByRef cParentTagNEW As tagBsDivTabContent, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
			MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
		End Sub
		Public Sub New(ByRef cParentTagNEW As tagBsDivTabContent, sIDNEW As String, cAttributesNEW() As clNavajoTagAttribute)
			MyBase.New(cParentTagNEW, String.Empty, sIDNEW, String.Empty, cAttributesNEW)
		End Sub
		Public Sub New(ByRef cParentTagNEW As tagBsDivTabContent, sClassNEW As String, sIDNEW As String, cAttributesNEW() As clNavajoTagAttribute)
			MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
		End Sub

	End Class     'tagBsDivTabPanel
End Namespace
