Imports Jallavik.ADR.Web.Pages.AdminLTE.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports System.Text

Namespace AdminLTE.Base

    ''' <summary>
    ''' Info Box.
    ''' </summary>
    ''' <remarks>AdminLTE Component.</remarks>
    Public Class tagAdDivInfoBox
        Inherits tagDiv

        Private iFontAwesome As enSymbolsAwesome
        Private sHeader As String
        Private sNumericValue As String
        Private byNumericPercentuage As Byte
        Private sDescription As String

        ''' <summary>
        ''' Gets the class name of <see cref="tagAdDivInfoBox"/>.
        ''' </summary>
        ''' <param name="iVariants">The variants.</param>
        Public Shared Function GetClassName(iVariants As enAdCardVariants) As String
            ' Builds the outer box class: "info-box" plus at most one colour class, and only when
            ' the variants carry both a colour and a background flag.
            Dim sbClass As StringBuilder = New StringBuilder("info-box")

            If iVariants > 0 Then
                ' The low four bits hold the colour. Only 1 to 7 produce a class, named after the
                ' enum value, so 0 and 8 to 15 leave the plain "info-box".
                Dim iVariantsColor As enAdCardVariants = iVariants And CType(15, enAdCardVariants)
                Dim sVariants As String = If(iVariantsColor >= 1 And iVariantsColor <= 7, iVariantsColor.ToString, String.Empty)

                If Not String.IsNullOrEmpty(sVariants) Then
                    ' The plain background flag is tested first, so with both background flags set
                    ' the box gets "bg-" and never "bg-gradient-".
                    If iVariants.HasFlag(enAdCardVariants.background) Then
                        sbClass.AppendFormat(" bg-{0}", sVariants)
                    ElseIf iVariants.HasFlag(enAdCardVariants.background_gradient) Then
                        sbClass.AppendFormat(" bg-gradient-{0}", sVariants)
                    End If
                End If
            End If

            Return sbClass.ToString
        End Function

        ''' <summary>
        ''' Gets the class name of embedded tag.
        ''' </summary>
        ''' <param name="sClass">The class name.</param>
        ''' <param name="iVariants">The variants.</param>
        Public Shared Function GetClassNameInternal(ByVal sClass As String, ByVal iVariants As enAdCardVariants) As String
            ' Elevation 0 adds no elevation class.
            Return GetClassNameInternal(sClass, iVariants, 0)
        End Function

        ''' <summary>
        ''' Gets the class name of embedded tag.
        ''' </summary>
        ''' <param name="sClass">The class name.</param>
        ''' <param name="iVariants">The variants.</param>
        ''' <param name="byElevation">The elevation.</param>
        Public Shared Function GetClassNameInternal(ByVal sClass As String, ByVal iVariants As enAdCardVariants, byElevation As Byte) As String
            ' Mirror of GetClassName: the inner element takes the colour only when the box has
            ' neither background flag. The colour therefore lands on the box or on its icon and
            ' bar, never on both.
            Dim sbClass As StringBuilder = New StringBuilder(sClass)

            If iVariants > 0 Then
                Dim iVariantsColor As enAdCardVariants = iVariants And CType(15, enAdCardVariants)
                Dim sVariants As String = If(iVariantsColor >= 1 And iVariantsColor <= 7, iVariantsColor.ToString, String.Empty)

                If Not String.IsNullOrEmpty(sVariants) _
                 AndAlso Not iVariants.HasFlag(enAdCardVariants.background) _
                 AndAlso Not iVariants.HasFlag(enAdCardVariants.background_gradient) Then
                    sbClass.AppendFormat(" bg-{0}", sVariants)

                    ' Elevation is written only together with a colour. For example, a colour with
                    ' elevation 1 gives "info-box-icon bg-{name} elevation-1".
                    If byElevation > 0 Then
                        sbClass.AppendFormat(" elevation-{0}", byElevation)
                    End If
                End If
            End If

            Return sbClass.ToString
        End Function

        ''' <summary>
        ''' Gets the <see cref="enSymbolsAwesome">FontAwesome</see> code that describes the symbol.
        ''' </summary>
        Public Overridable Property FontAwesome As enSymbolsAwesome
            Get
                Return Me.iFontAwesome
            End Get
            Protected Set(value As enSymbolsAwesome)
                Me.iFontAwesome = value
            End Set
        End Property

        ''' <summary>
        ''' Gets the header.
        ''' </summary>
        Public Overridable Property Header As String
            Get
                Return Me.sHeader
            End Get
            Protected Set(value As String)
                Me.sHeader = value
            End Set
        End Property

        ''' <summary>
        ''' Gets the numeric value.
        ''' </summary>
        Public Overridable Property NumericValue As String
            Get
                Return Me.sNumericValue
            End Get
            Protected Set(value As String)
                Me.sNumericValue = value
            End Set
        End Property

        ''' <summary>
        ''' Gets the numeric percentuage.
        ''' </summary>
        Public Overridable Property NumericPercentuage As Byte
            Get
                Return Me.byNumericPercentuage
            End Get
            Protected Set(value As Byte)
                Me.byNumericPercentuage = value
            End Set
        End Property

        ''' <summary>
        ''' Gets the description.
        ''' </summary>
        Public Overridable Property Description As String
            Get
                Return Me.sDescription
            End Get
            Protected Set(value As String)
                Me.sDescription = value
            End Set
        End Property

        ''' <summary>
        ''' Gets the information box footer.
        ''' </summary>
        ''' <param name="uTarget">The <see cref="Uri">URL</see> of target.</param>
        Public Overridable Function GetFooter(ByVal uTarget As Uri) As tagA
            Return GetFooter(uTarget, String.Empty)
        End Function

        ''' <summary>
        ''' Gets the information box footer.
        ''' </summary>
        ''' <param name="uTarget">The <see cref="Uri">URL</see> of target.</param>
        ''' <param name="sClass">The class of footer.</param>
        Public Overridable Function GetFooter(ByVal uTarget As Uri, ByVal sClass As String) As tagA
            ' The footer anchor gets this box as its parent tag. An empty sClass still leaves a
            ' trailing space in the class attribute.
            Return New tagA(uTarget, Me, $"small-box-footer {sClass}")
        End Function

        ''' <summary>
        ''' Builds the child tags in a fixed order: the icon span, then one content div holding the
        ''' header, number, progress bar and description. It is called from the constructor, so an
        ''' override runs before a derived class's own constructor body.
        ''' </summary>
        Protected Overridable Sub proInitHeader(ByVal iVariants As enAdCardVariants)
            ' A symbol of 0 means no icon span is added at all.
            If Me.FontAwesome <> 0 Then
                ' crea il tag per il symbolo.
                Dim tagIcon As tagSpan = New tagSpan(GetClassNameInternal("info-box-icon", iVariants, 1))
                Dim tagSymbol As tagAdFAwesome = New tagAdFAwesome(Me.FontAwesome)

                tagIcon.Tags.Add(tagSymbol)
                Me.Tags.Add(tagIcon)
            End If

            ' crea il tag per il contenuto.
            Dim tagContent As tagDiv = New tagDiv($"info-box-content {If(Me.NumericPercentuage > 100, "info-box-content-fix", String.Empty)}")

            ' The header, number and description are each skipped when Nothing or empty, so the
            ' content div may hold only the progress bar, or nothing.
            If Not String.IsNullOrEmpty(Me.Header) Then
                ' crea il tag per il testo di intestazione.
                Dim tagHeader As tagSpan = New tagSpan("info-box-text")

                tagHeader.Tags.Append(Me.Header)
                tagContent.Tags.Add(tagHeader)
            End If

            If Not String.IsNullOrEmpty(Me.NumericValue) Then
                ' crea il tag per il valore numerico.
                Dim tagValue As tagSpan = New tagSpan("info-box-number")

                tagValue.Tags.Append(Me.NumericValue)
                tagContent.Tags.Add(tagValue)
            End If

            ' Values 0 to 100 draw a bar of that width; for example, 40 gives "width: 40%;".
            ' Values 101 to 255 omit the bar and add "info-box-content-fix" to the content div
            ' instead. The constructors without a percentage pass 255.
            If Me.NumericPercentuage <= 100 Then
                ' crea il tag progress.
                Dim tagProgress As tagDiv = New tagDiv("progress")
                ' crea il tag bar.
                Dim tagBar As tagDiv = New tagDiv(GetClassNameInternal("progress-bar", iVariants), String.Empty, $"width: {Me.NumericPercentuage}%;")

                tagProgress.Tags.Add(tagBar)
                tagContent.Tags.Add(tagProgress)
            End If

            If Not String.IsNullOrEmpty(Me.Description) Then
                ' crea il tag per la descrizione.
                Dim tagDesc As tagSpan = New tagSpan

                ' The description span carries no class.
                tagDesc.Tags.Append(Me.Description)
                tagContent.Tags.Add(tagDesc)
            End If

            ' aggiunge il contenuto al tag principale.
            Me.Tags.Add(tagContent)
        End Sub

        ''' <summary>
        ''' Initializes a new instance of <see cref="tagAdDivInfoBox"/> object.
        ''' </summary>
        ''' <param name="iFontAwesomeNEW">The <see cref="enSymbolsAwesome">FontAwesome</see> code that describes the symbol.</param>
        ''' <param name="cParentTagNEW">The parent tag.</param>
        ''' <param name="sHeaderNEW">The header.</param>
        ''' <param name="sNumericValueNEW">The numeric value.</param>
        Public Sub New(ByVal iFontAwesomeNEW As enSymbolsAwesome,
                       ByRef cParentTagNEW As INavajoTag,
                       ByVal sHeaderNEW As String,
                       ByVal sNumericValueNEW As String)
            ' Defaults are no variant, so no colour classes, and percentage 255, so no progress
            ' bar.
            Me.New(enAdCardVariants.none, iFontAwesomeNEW, cParentTagNEW, sHeaderNEW, sNumericValueNEW, 255, String.Empty)
        End Sub

        Public Sub New(ByVal iFontAwesomeNEW As enSymbolsAwesome,
                       ByRef cParentTagNEW As INavajoTag,
                       ByVal sHeaderNEW As String,
                       ByVal sNumericValueNEW As String,
                       byNumericPercentuageNEW As Byte)
            Me.New(enAdCardVariants.none, iFontAwesomeNEW, cParentTagNEW, sHeaderNEW, sNumericValueNEW, byNumericPercentuageNEW, String.Empty)
        End Sub

        Public Sub New(ByVal iFontAwesomeNEW As enSymbolsAwesome,
                       ByRef cParentTagNEW As INavajoTag,
                       ByVal sHeaderNEW As String,
                       ByVal sNumericValueNEW As String,
                       byNumericPercentuageNEW As Byte,
                       sDescriptionNEW As String)
            Me.New(enAdCardVariants.none, iFontAwesomeNEW, cParentTagNEW, sHeaderNEW, sNumericValueNEW, byNumericPercentuageNEW, sDescriptionNEW)
        End Sub

        ''' <summary>
        ''' Initializes a new instance of <see cref="tagAdDivInfoBox"/> object.
        ''' </summary>
        ''' <param name="iVariants">The variants.</param>
        ''' <param name="iFontAwesomeNEW">The <see cref="enSymbolsAwesome">FontAwesome</see> code that describes the symbol.</param>
        ''' <param name="cParentTagNEW">The parent tag.</param>
        ''' <param name="sHeaderNEW">The header.</param>
        ''' <param name="sNumericValueNEW">The numeric value.</param>
        Public Sub New(ByVal iVariants As enAdCardVariants,
                       ByVal iFontAwesomeNEW As enSymbolsAwesome,
                       ByRef cParentTagNEW As INavajoTag,
                       ByVal sHeaderNEW As String,
                       ByVal sNumericValueNEW As String)
            Me.New(iVariants, iFontAwesomeNEW, cParentTagNEW, sHeaderNEW, sNumericValueNEW, 255, String.Empty)
        End Sub

        Public Sub New(ByVal iVariants As enAdCardVariants,
                       ByVal iFontAwesomeNEW As enSymbolsAwesome,
                       ByRef cParentTagNEW As INavajoTag,
                       ByVal sHeaderNEW As String,
                       ByVal sNumericValueNEW As String,
                       byNumericPercentuageNEW As Byte)
            Me.New(iVariants, iFontAwesomeNEW, cParentTagNEW, sHeaderNEW, sNumericValueNEW, byNumericPercentuageNEW, String.Empty)
        End Sub

        Public Sub New(ByVal iVariants As enAdCardVariants,
                       ByVal iFontAwesomeNEW As enSymbolsAwesome,
                       ByRef cParentTagNEW As INavajoTag,
                       ByVal sHeaderNEW As String,
                       ByVal sNumericValueNEW As String,
                       byNumericPercentuageNEW As Byte,
                       sDescriptionNEW As String)
            ' The base gets its class before any child is built. The fields below must be set
            ' before proInitHeader, which reads them through the properties.
            MyBase.New(cParentTagNEW, GetClassName(iVariants))

            Me.iFontAwesome = iFontAwesomeNEW
            Me.sHeader = sHeaderNEW
            Me.sNumericValue = sNumericValueNEW
            Me.byNumericPercentuage = byNumericPercentuageNEW
            Me.sDescription = sDescriptionNEW

            ' Children are built only here, and the setters are protected. Changing a property
            ' afterwards does not change the tags already added.
            Me.proInitHeader(iVariants)
        End Sub

    End Class

End Namespace
