Imports System.Text
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core.Enums

Namespace Gentelella.Base
    ''' <summary>
    ''' Represents a little <a href="http://fontawesome.io/">Font Awesome</a> icon
    ''' </summary>
    Public Class tagGnFAwesome
        Inherits tagF


        ''' <summary>
        ''' Builds a string that corresponds to the "class" HTML property for the icon.
        ''' </summary>
        Public Shared Function GetClassName(ByVal iSymbol As enSymbolsAwesome) As String
            ' Same result as the two-argument form with no additional classes.
            Return GetClassName(iSymbol, String.Empty)
        End Function

        ''' <summary>
        ''' Builds a string that corresponds to the "class" HTML property for the icon
        ''' </summary>
        ''' <param name="sClass">Additional classes (FontAwesome or others) to be appled to the icon</param>
        Public Shared Function GetClassName(ByVal iSymbol As enSymbolsAwesome, ByVal sClass As String) As String
            ' For example, fa_clock_o with "fa-lg" gives "fa fa-clock-o fa-lg", and fa_book alone
            ' gives "fa fa-book". With none, only sClass is returned, so no "fa" base class is
            ' emitted and the result may be empty.
            Dim sRet As String

            If (iSymbol = enSymbolsAwesome.none) Then
                sRet = sClass

            Else
                Dim sVal As New StringBuilder("fa ")
                ' Relies on each enum member name matching the Font Awesome class name, with
                ' hyphens written as underscores because identifiers cannot contain hyphens.
                sVal.Append(iSymbol.ToString.Replace("_"c, "-"c))

                If (Not String.IsNullOrEmpty(sClass)) Then
                    sVal.Append(" ")
                    sVal.Append(sClass)

                End If

                sRet = sVal.ToString

            End If

            Return sRet

        End Function

        ''' <summary>
        ''' Readonly. Indicates whether the tag is a self-closing one ("no closing tag") or if it must be closed with a closing tag.
        ''' </summary>
        ''' <returns>Always returns <see cref="enClosingTag.ClosingTag" />, since it's a container object.</returns>
        Public Overrides ReadOnly Property Closing As enClosingTag
            Get
                ' Overrides the base value so the icon element is always written with a separate
                ' closing tag, even when it has no content.
                Return enClosingTag.ClosingTag

            End Get
        End Property

        ''' <summary>
        ''' Setting this property, will automagically set the <see cref="INavajoTag.Class" /> for the icon
        ''' </summary>
        Public Property Symbol() As enSymbolsAwesome
            Get
                Return iSymbol

            End Get
            Set(iSymbolNEW As enSymbolsAwesome)
                ' Rebuilds Class from the symbol alone, so any additional classes given to a
                ' constructor are lost. HTML is cleared as well. Nothing changes when the same
                ' symbol is assigned again.
                If (iSymbol <> iSymbolNEW) Then
                    iSymbol = iSymbolNEW
                    ' The one-argument overload is used, so only "fa" and the symbol class remain.
                    [Class] = tagGnFAwesome.GetClassName(iSymbol)
                    Me.HTML = String.Empty

                End If

            End Set
        End Property
        ''' <summary>
        ''' Holds the enum's default value until the constructor assigns it.
        ''' </summary>
        Protected iSymbol As enSymbolsAwesome

        ''' <summary>
        ''' Initializes a new instance (of type <see cref="tagGnFAwesome"/>) that inherits a specific parent tag. Automagically sets <see cref="INavajoTag.Class" />
        ''' </summary>
        ''' <param name="cParentTagNEW">The <see cref="INavajoTag"/> object to inherit from</param>
        ''' <param name="iSymbol">The <see cref="enSymbolsAwesome"/>to be set for the icon</param>
        Public Sub New(iSymbol As enSymbolsAwesome, ByRef cParentTagNEW As INavajoTag)
            ' Every overload forwards to the last constructor. Omitted strings become
            ' String.Empty, omitted attributes become Nothing, and the style becomes
            ' enFStyle.None. cParentTagNEW is passed ByRef but only forwarded on.
            MyClass.New(iSymbol, enFStyle.None, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)

        End Sub

        ''' <summary>
        ''' Initializes a new instance (of type <see cref="tagGnFAwesome"/>) that inherits a specific parent tag. Automagically sets <see cref="INavajoTag.Class" />
        ''' </summary>
        ''' <param name="iSymbol">The <see cref="enSymbolsAwesome"/>to be set for the icon</param>
        ''' <param name="cParentTagNEW">The <see cref="INavajoTag"/> object to inherit from</param>
        ''' <param name="sClassNEW">Additional classes (FontAwesome or others) to be appled to the icon</param>
        Public Sub New(iSymbol As enSymbolsAwesome, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String)
            ' sClassNEW is appended after the symbol class, so it can add Font Awesome modifiers
            ' or any other class.
            MyClass.New(iSymbol, enFStyle.None, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)

        End Sub

        ''' <summary>
        ''' Initializes a new instance (of type <see cref="tagGnFAwesome"/>) that inherits a specific parent tag. Automagically sets <see cref="INavajoTag.Class" />
        ''' </summary>
        ''' <param name="iSymbol">The <see cref="enSymbolsAwesome"/>to be set for the icon</param>
        ''' <param name="cParentTagNEW">The <see cref="INavajoTag"/> object to inherit from</param>
        ''' <param name="sClassNEW">Additional classes (FontAwesome or others) to be appled to the icon</param>
        ''' <param name="sIDNEW">Unique ID for the icon (usually, it's used for <see cref="JS"/>)</param>
        Public Sub New(iSymbol As enSymbolsAwesome, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String)
            ' No style and no attributes. The ID is passed through unchanged.
            MyClass.New(iSymbol, enFStyle.None, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)

        End Sub

        ''' <summary>
        ''' Initializes a new instance (of type <see cref="tagGnFAwesome"/>) that inherits a specific parent tag. Automagically sets <see cref="INavajoTag.Class" />
        ''' </summary>
        ''' <param name="iSymbol">The <see cref="enSymbolsAwesome"/>to be set for the icon</param>
        ''' <param name="cParentTagNEW">The <see cref="INavajoTag"/> object to inherit from</param>
        ''' <param name="sClassNEW">Additional classes (FontAwesome or others) to be appled to the icon</param>
        ''' <param name="sIDNEW">Unique ID for the icon (usually, it's used for <see cref="JS"/>)</param>
        ''' <param name="sStyleNEW">Inline CSS style that will be applied ONLY to the icon</param>
        Public Sub New(iSymbol As enSymbolsAwesome, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String)
            ' Inline style goes only on this icon element. The size still comes from
            ' enFStyle.None.
            MyClass.New(iSymbol, enFStyle.None, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)

        End Sub


        ''' <summary>
        ''' Initializes a new instance (of type <see cref="tagGnFAwesome"/>) that inherits a specific parent tag
        ''' </summary>
        ''' <param name="iSymbol">The <see cref="enSymbolsAwesome"/>to be set for the icon</param>
        ''' <param name="cParentTagNEW">The <see cref="INavajoTag"/> object to inherit from</param>
        ''' <param name="cAttributesNEW">Array of attributes to set <see cref="INavajoTag.Attributes"/> to.</param>
        Public Sub New(iSymbol As enSymbolsAwesome, ByRef cParentTagNEW As INavajoTag, ByVal cAttributesNEW() As clNavajoTagAttribute)
            ' An attribute array in third place selects this overload instead of the one taking
            ' additional classes.
            MyClass.New(iSymbol, enFStyle.None, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)

        End Sub

        ''' <summary>
        ''' Initializes a new instance (of type <see cref="tagGnFAwesome"/>) that inherits a specific parent tag
        ''' </summary>
        ''' <param name="iSymbol">The <see cref="enSymbolsAwesome"/>to be set for the icon</param>
        ''' <param name="cParentTagNEW">The <see cref="INavajoTag"/> object to inherit from</param>
        ''' <param name="sClassNEW">Additional classes (FontAwesome or others) to be appled to the icon</param>
        ''' <param name="cAttributesNEW">Array of attributes to set <see cref="INavajoTag.Attributes"/> to.</param>
        Public Sub New(iSymbol As enSymbolsAwesome, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            ' No ID or inline style is set, only classes and attributes.
            MyClass.New(iSymbol, enFStyle.None, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)

        End Sub

        ''' <summary>
        ''' Initializes a new instance (of type <see cref="tagGnFAwesome"/>) that inherits a specific parent tag
        ''' </summary>
        ''' <param name="iSymbol">The <see cref="enSymbolsAwesome"/>to be set for the icon</param>
        ''' <param name="cParentTagNEW">The <see cref="INavajoTag"/> object to inherit from</param>
        ''' <param name="sClassNEW">Additional classes (FontAwesome or others) to be appled to the icon</param>
        ''' <param name="sIDNEW">Unique ID for the icon (usually, it's used for <see cref="JS"/>)</param>
        ''' <param name="cAttributesNEW">Array of attributes to set <see cref="INavajoTag.Attributes"/> to.</param>
        Public Sub New(iSymbol As enSymbolsAwesome, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            ' Same as above, plus an ID.
            MyClass.New(iSymbol, enFStyle.None, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)

        End Sub

        ''' <summary>
        ''' Initializes a new instance (of type <see cref="tagGnFAwesome"/>) that inherits a specific parent tag
        ''' </summary>
        ''' <param name="iSymbol">The <see cref="enSymbolsAwesome"/>to be set for the icon</param>
        ''' <param name="cParentTagNEW">The <see cref="INavajoTag"/> object to inherit from</param>
        ''' <param name="sClassNEW">Additional classes (FontAwesome or others) to be appled to the icon</param>
        ''' <param name="sIDNEW">Unique ID for the icon (usually, it's used for <see cref="JS"/>)</param>
        ''' <param name="sStyleNEW">Inline CSS style that will be applied ONLY to the icon</param>
        ''' <param name="cAttributesNEW">Array of attributes to set <see cref="INavajoTag.Attributes"/> to.</param>
        Public Sub New(iSymbol As enSymbolsAwesome, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            ' Sets every option except the size style, which stays enFStyle.None.
            MyClass.New(iSymbol, enFStyle.None, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)

        End Sub

        ''' <summary>
        ''' Initializes a new instance (of type <see cref="tagGnFAwesome"/>) that inherits a specific parent tag. Automagically sets <see cref="INavajoTag.Class" />
        ''' </summary>
        ''' <param name="iSymbolNEW">The <see cref="enSymbolsAwesome"/>to be set for the icon</param>
        ''' <param name="iStyle">Defines if the symbol will be visualized at normal size, big, small or tiny</param>
        ''' <param name="cParentTagNEW">The <see cref="INavajoTag"/> object to inherit from</param>
        Public Sub New(iSymbolNEW As enSymbolsAwesome, ByVal iStyle As enFStyle, ByRef cParentTagNEW As INavajoTag)
            ' The overloads from here on take the size style second. They differ from the ones
            ' above only in the type of their second argument.
            MyClass.New(iSymbolNEW, iStyle, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)

        End Sub

        ''' <summary>
        ''' Initializes a new instance (of type <see cref="tagGnFAwesome"/>) that inherits a specific parent tag. Automagically sets <see cref="INavajoTag.Class" />
        ''' </summary>
        ''' <param name="iSymbolNEW">The <see cref="enSymbolsAwesome"/>to be set for the icon</param>
        ''' <param name="iStyle">Defines if the symbol will be visualized at normal size, big, small or tiny</param>
        ''' <param name="cParentTagNEW">The <see cref="INavajoTag"/> object to inherit from</param>
        ''' <param name="sClassNEW">Additional classes (FontAwesome or others) to be appled to the icon</param>
        Public Sub New(iSymbolNEW As enSymbolsAwesome, ByVal iStyle As enFStyle, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String)
            ' Size style plus additional classes, with no ID, inline style or attributes.
            MyClass.New(iSymbolNEW, iStyle, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)

        End Sub

        ''' <summary>
        ''' Initializes a new instance (of type <see cref="tagGnFAwesome"/>) that inherits a specific parent tag. Automagically sets <see cref="INavajoTag.Class" />
        ''' </summary>
        ''' <param name="iSymbolNEW">The <see cref="enSymbolsAwesome"/>to be set for the icon</param>
        ''' <param name="iStyle">Defines if the symbol will be visualized at normal size, big, small or tiny</param>
        ''' <param name="cParentTagNEW">The <see cref="INavajoTag"/> object to inherit from</param>
        ''' <param name="sClassNEW">Additional classes (FontAwesome or others) to be appled to the icon</param>
        ''' <param name="sIDNEW">Unique ID for the icon (usually, it's used for <see cref="JS"/>)</param>
        Public Sub New(iSymbolNEW As enSymbolsAwesome, ByVal iStyle As enFStyle, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String)
            ' Size style, classes and ID, with no inline style.
            MyClass.New(iSymbolNEW, iStyle, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)

        End Sub

        ''' <summary>
        ''' Initializes a new instance (of type <see cref="tagGnFAwesome"/>) that inherits a specific parent tag. Automagically sets <see cref="INavajoTag.Class" />
        ''' </summary>
        ''' <param name="iSymbolNEW">The <see cref="enSymbolsAwesome"/>to be set for the icon</param>
        ''' <param name="iStyle">Defines if the symbol will be visualized at normal size, big, small or tiny</param>
        ''' <param name="cParentTagNEW">The <see cref="INavajoTag"/> object to inherit from</param>
        ''' <param name="sClassNEW">Additional classes (FontAwesome or others) to be appled to the icon</param>
        ''' <param name="sIDNEW">Unique ID for the icon (usually, it's used for <see cref="JS"/>)</param>
        ''' <param name="sStyleNEW">Inline CSS style that will be applied ONLY to the icon</param>
        Public Sub New(iSymbolNEW As enSymbolsAwesome, ByVal iStyle As enFStyle, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String)
            ' All string options with a size style, but no attributes.
            MyClass.New(iSymbolNEW, iStyle, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)

        End Sub


        ''' <summary>
        ''' Initializes a new instance (of type <see cref="tagGnFAwesome"/>) that inherits a specific parent tag
        ''' </summary>
        ''' <param name="iSymbolNEW">The <see cref="enSymbolsAwesome"/>to be set for the icon</param>
        ''' <param name="iStyle">Defines if the symbol will be visualized at normal size, big, small or tiny</param>
        ''' <param name="cParentTagNEW">The <see cref="INavajoTag"/> object to inherit from</param>
        ''' <param name="cAttributesNEW">Array of attributes to set <see cref="INavajoTag.Attributes"/> to.</param>
        Public Sub New(iSymbolNEW As enSymbolsAwesome, ByVal iStyle As enFStyle, ByRef cParentTagNEW As INavajoTag, ByVal cAttributesNEW() As clNavajoTagAttribute)
            ' Size style and attributes only. No extra classes, so Class is just "fa" and the
            ' symbol class.
            MyClass.New(iSymbolNEW, iStyle, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)

        End Sub

        ''' <summary>
        ''' Initializes a new instance (of type <see cref="tagGnFAwesome"/>) that inherits a specific parent tag
        ''' </summary>
        ''' <param name="iSymbolNEW">The <see cref="enSymbolsAwesome"/>to be set for the icon</param>
        ''' <param name="iStyle">Defines if the symbol will be visualized at normal size, big, small or tiny</param>
        ''' <param name="cParentTagNEW">The <see cref="INavajoTag"/> object to inherit from</param>
        ''' <param name="sClassNEW">Additional classes (FontAwesome or others) to be appled to the icon</param>
        ''' <param name="cAttributesNEW">Array of attributes to set <see cref="INavajoTag.Attributes"/> to.</param>
        Public Sub New(iSymbolNEW As enSymbolsAwesome, ByVal iStyle As enFStyle, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            ' Size style, classes and attributes, with no ID or inline style.
            MyClass.New(iSymbolNEW, iStyle, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)

        End Sub

        ''' <summary>
        ''' Initializes a new instance (of type <see cref="tagGnFAwesome"/>) that inherits a specific parent tag
        ''' </summary>
        ''' <param name="iSymbolNEW">The <see cref="enSymbolsAwesome"/>to be set for the icon</param>
        ''' <param name="iStyle">Defines if the symbol will be visualized at normal size, big, small or tiny</param>
        ''' <param name="cParentTagNEW">The <see cref="INavajoTag"/> object to inherit from</param>
        ''' <param name="sClassNEW">Additional classes (FontAwesome or others) to be appled to the icon</param>
        ''' <param name="sIDNEW">Unique ID for the icon (usually, it's used for <see cref="JS"/>)</param>
        ''' <param name="cAttributesNEW">Array of attributes to set <see cref="INavajoTag.Attributes"/> to.</param>
        Public Sub New(iSymbolNEW As enSymbolsAwesome, ByVal iStyle As enFStyle, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            ' Inline style stays empty. Everything else is passed through.
            MyClass.New(iSymbolNEW, iStyle, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)

        End Sub

        ''' <summary>
        ''' Initializes a new instance (of type <see cref="tagGnFAwesome"/>) that inherits a specific parent tag
        ''' </summary>
        ''' <param name="iSymbolNEW">The <see cref="enSymbolsAwesome"/>to be set for the icon</param>
        ''' <param name="iStyle">Defines if the symbol will be visualized at normal size, big, small or tiny</param>
        ''' <param name="cParentTagNEW">The <see cref="INavajoTag"/> object to inherit from</param>
        ''' <param name="sClassNEW">Additional classes (FontAwesome or others) to be appled to the icon</param>
        ''' <param name="sIDNEW">Unique ID for the icon (usually, it's used for <see cref="JS"/>)</param>
        ''' <param name="sStyleNEW">Inline CSS style that will be applied ONLY to the icon</param>
        ''' <param name="cAttributesNEW">Array of attributes to set <see cref="INavajoTag.Attributes"/> to.</param>
        Public Sub New(iSymbolNEW As enSymbolsAwesome, ByVal iStyle As enFStyle, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            ' The class is computed once, from the symbol and the extra classes together. iSymbol
            ' is then assigned directly, not through Symbol, so the extra classes survive and HTML
            ' is not cleared.
            MyBase.New(iStyle, cParentTagNEW, GetClassName(iSymbolNEW, sClassNEW), sIDNEW, sStyleNEW, cAttributesNEW)

            ' Assigned after MyBase.New, so anything run during the base constructor still sees
            ' the default symbol.
            iSymbol = iSymbolNEW

        End Sub

    End Class

End Namespace
